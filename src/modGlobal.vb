''' <summary>
''' Program-wide state shared by all forms and modules. Per-camera arrays hold one entry for each
''' camera position from 0 to MAX_NUMBER_OF_CAMERAS-1. The schedule arrays store several entries per
''' camera in one flat block, and the remaining fields hold a pending new schedule, login details,
''' language strings and display settings.
''' </summary>
Module modGlobal

    Public SysInfo As stSysInfo
    Public CamBg(MAX_NUMBER_OF_CAMERAS - 1) As PictureBox

    '-- for camera information
    Public CamInfo(MAX_NUMBER_OF_CAMERAS - 1) As stCamInfo
    Public TmpCamInfo As stCamInfo
    Public m_iCamNo(MAX_NUMBER_OF_CAMERAS - 1) As Object
    '-- Record Schedule Information
    Public m_bRefreshList As Boolean
    ''' <summary>
    ''' 80 slots, five date ranges for each camera, used together with m_iTotalDatesSch, which holds
    ''' one count per camera.
    ''' </summary>
    Public m_dStartDate(MAX_NUMBER_OF_DATES * MAX_NUMBER_OF_CAMERAS - 1) As System.DateTime
    Public m_dStopDate(MAX_NUMBER_OF_DATES * MAX_NUMBER_OF_CAMERAS - 1) As System.DateTime
    Public m_iTotalDatesSch(MAX_NUMBER_OF_CAMERAS - 1) As Integer
    ''' <summary>
    ''' 48*7*16 = 5376 flags in one flat array; m_bTmpDays holds a single block of 48.
    ''' </summary>
    Public m_bDaysSch(MAX_NUMBER_OF_DAYS * 7 * MAX_NUMBER_OF_CAMERAS - 1) As Boolean
    Public m_bTmpDays(MAX_NUMBER_OF_DAYS - 1) As Boolean
    Public m_bAddNewDatesSchedule As Boolean

    Public m_dNewStartDate As System.DateTime
    Public m_dNewStopDate As System.DateTime
    Public m_iNewStartHour As Integer
    Public m_iNewStopHour As Integer
    Public m_iNewStartMinute As Integer
    Public m_iNewStopMinute As Integer
    Public m_sLoginID As String 
    Public m_sLoginPWD As String

    '-- for default schedule recording setting
    Public ScheduleInfo(MAX_NUMBER_OF_CAMERAS - 1) As stScheduleRecordingInfo

    Public m_bBypassActive As Boolean

    '------------ Lanuage  --------------------------
    Public m_sStatusString(10) As String
    Public m_sNodeString(8) As String
    Public m_sMessage(30) As String

    Public m_sCameraString As String
    Public m_Language As Boolean

    Public OEM_MODEL As String = GENERAL_OEM_MODEL
	Public m_iFrmBackColor As Integer
	''' <summary>
	''' Holds 29 entries, the same count as MAX_NUMBER_OF_CMD_BTN.
	''' </summary>
	Public m_iColorKey(28) As Integer
End Module
