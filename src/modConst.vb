''' <summary>
''' Constants shared by the whole program: capacity limits, OEM model and title strings, button
''' drawing states, view modes, alarm types and message codes. The command button set comes in two
''' parallel groups: NUMBER_OF_ constants give each button a position from 0 to 28, and NAME_OF_
''' constants give the control name with the same suffix, so code can go from position to control
''' name. MAX_NUMBER_OF_CMD_BTN is the size of that set. The camera, day and date limits set the
''' sizes of the per-camera arrays in modGlobal, so changing one here resizes that shared state.
''' </summary>
Module modConst
    ''' <summary>
    ''' Every per-camera array in modGlobal is declared up to this value minus one, so camera
    ''' positions run from 0 to 15.
    ''' </summary>
    Public Const MAX_NUMBER_OF_CAMERAS As Integer = 16        ' dlg
    ''' <summary>
    ''' Number of flags per weekday in the day schedule; m_bDaysSch holds 48*7 = 336 flags for each
    ''' camera, 5376 in all.
    ''' </summary>
    Public Const MAX_NUMBER_OF_DAYS As Integer = 48           ' Schedule ci - view

    ''' <summary>
    ''' Date ranges allowed per camera; m_dStartDate and m_dStopDate each hold 5*16 = 80 entries.
    ''' </summary>
    Public Const MAX_NUMBER_OF_DATES As Integer = 5          ' Schedule ci - view

    ''' <summary>
    ''' FT_OK is -1, which is VB's True as an Integer, and FT_ERROR is 0, False, so CBool of either
    ''' gives the matching Boolean.
    ''' </summary>
    Public Const FT_OK As Integer = -1
    Public Const FT_ERROR As Integer = 0

    ''' <summary>
    ''' OEM_MODEL in modGlobal starts as GENERAL_OEM_MODEL, and it is these exact strings that
    ''' identify a model.
    ''' </summary>
    Public Const GENERAL_OEM_MODEL As String = "General"
    Public Const MELLAZO_JP_OEM_MODEL As String = "NC Monitor JP"
    Public Const HAWKING_OEM_MODEL As String = "Hawking"
    Public Const MINOLOR_OEM_MODEL As String = "Minolor"
    Public Const Calritra_OEM_MODEL As String = "Calritra101 SkyIPCam View"

    '-- General usage
    Public Const BTN_UP As Integer = 0
    ''' <summary>
    ''' The five drawing states run consecutively from BTN_UP at 0 to BTN_GRAY at 4.
    ''' </summary>
    Public Const BTN_OVER As Integer = 1
    Public Const BTN_DOWN As Integer = 2
    Public Const BTN_DOWNOVER As Integer = 3
    Public Const BTN_GRAY As Integer = 4

    '-- View modes: 1, 4, 9 and 16 cameras; ViewMode 4 is the scan
    Public Const VIEWMODE0 As Integer = 0
    ''' <summary>
    ''' Only the values 0 to 3 are named here.
    ''' </summary>
    Public Const VIEWMODE1 As Integer = 1
    Public Const VIEWMODE2 As Integer = 2
    Public Const VIEWMODE3 As Integer = 3

    '-- Show all video command buttons' cmd index
    Public Const NUMBER_OF_cmdSetting As Integer = 0
    Public Const NUMBER_OF_cmdPlay As Integer = 1
    Public Const NUMBER_OF_cmdLock As Integer = 2
    Public Const NUMBER_OF_cmdViewMode1 As Integer = 3
    Public Const NUMBER_OF_cmdViewMode4 As Integer = 4
    Public Const NUMBER_OF_cmdViewMode9 As Integer = 5
    Public Const NUMBER_OF_cmdViewMode16 As Integer = 6
    Public Const NUMBER_OF_cmdViewModeFull As Integer = 7
    Public Const NUMBER_OF_cmdScan As Integer = 8
    Public Const NUMBER_OF_cmdPrev As Integer = 9
    Public Const NUMBER_OF_cmdNext As Integer = 10
    Public Const NUMBER_OF_cmdAudio As Integer = 11
    Public Const NUMBER_OF_cmdTalk As Integer = 12
    Public Const NUMBER_OF_cmdSnapshot As Integer = 13
    Public Const NUMBER_OF_cmdAllSnapshot As Integer = 14
    Public Const NUMBER_OF_cmdRecord As Integer = 15
    Public Const NUMBER_OF_cmdAllRecord As Integer = 16
    Public Const NUMBER_OF_cmdLeft As Integer = 17
    Public Const NUMBER_OF_cmdHome As Integer = 18
    Public Const NUMBER_OF_cmdTop As Integer = 19
    Public Const NUMBER_OF_cmdBottom As Integer = 20
    Public Const NUMBER_OF_cmdRight As Integer = 21
    Public Const NUMBER_OF_cmdSwing As Integer = 22
    Public Const NUMBER_OF_cmdTriggerOut As Integer = 23
    Public Const NUMBER_OF_cmdLeftTop As Integer = 24
    Public Const NUMBER_OF_cmdLeftBottom As Integer = 25
    Public Const NUMBER_OF_cmdRightTop As Integer = 26
    Public Const NUMBER_OF_cmdRightBottom As Integer = 27
    Public Const NUMBER_OF_cmdZOOM As Integer = 28
    ''' <summary>
    ''' The positions above run with no gaps from 0 to 28, so 29 is both their count and a safe
    ''' array length.
    ''' </summary>
    Public Const MAX_NUMBER_OF_CMD_BTN As Integer = 29

    '-- Name of video command buttons
    Public Const NAME_OF_cmdSetting = "cmdSetting"
    Public Const NAME_OF_cmdPlay = "cmdPlay"
    Public Const NAME_OF_cmdLock = "cmdLock"
    Public Const NAME_OF_cmdViewMode1 = "cmdViewMode1"
    Public Const NAME_OF_cmdViewMode4 = "cmdViewMode4"
    Public Const NAME_OF_cmdViewMode9 = "cmdViewMode9"
    Public Const NAME_OF_cmdViewMode16 = "cmdViewMode16"
    Public Const NAME_OF_cmdViewModeFull As String = "cmdViewModeFull"
    Public Const NAME_OF_cmdScan As String = "cmdScan"
    Public Const NAME_OF_cmdPrev As String = "cmdPrev"
    Public Const NAME_OF_cmdNext As String = "cmdNext"
    Public Const NAME_OF_cmdAudio As String = "cmdAudio"
    Public Const NAME_OF_cmdTalk As String = "cmdTalk"
    Public Const NAME_OF_cmdSnapshot = "cmdSnapshot"
    Public Const NAME_OF_cmdAllSnapshot As String = "cmdAllSnapshot"
    Public Const NAME_OF_cmdRecord = "cmdRecord"
    Public Const NAME_OF_cmdAllRecord As String = "cmdAllRecord"
    ''' <summary>
    ''' Unlike every other name in this group, cmdAllRecordC has no NUMBER_OF_ position.
    ''' </summary>
    Public Const NAME_OF_cmdAllRecordC As String = "cmdAllRecordC"
    Public Const NAME_OF_cmdLeft = "cmdLeft"
    Public Const NAME_OF_cmdHome = "cmdHome"
    Public Const NAME_OF_cmdTop = "cmdTop"
    Public Const NAME_OF_cmdBottom = "cmdBottom"
    Public Const NAME_OF_cmdRight = "cmdRight"
    Public Const NAME_OF_cmdSwing = "cmdSwing"
    Public Const NAME_OF_cmdTriggerOut = "cmdTriggerOut"
    Public Const NAME_OF_cmdLeftTop = "cmdLeftTop"
    Public Const NAME_OF_cmdLeftBottom = "cmdLeftBottom"
    Public Const NAME_OF_cmdRightTop = "cmdRightTop"
    Public Const NAME_OF_cmdRightBottom = "cmdRightBottom"
    Public Const NAME_OF_cmdZOOM = "cmdZOOM"

    '-- Error Code
    Public Const MSG_NOTSET_MUSIC = 24
    ''' <summary>
    ''' MSG_MAX_NUMBER equals the last code, 27, so it is the highest code and not a count;
    ''' m_sMessage in modGlobal has 31 slots, enough for every code.
    ''' </summary>
    Public Const MSG_NOTFIND_MUSIC = 25
    Public Const MSG_ERR_TONEWCAMERA = 26
    Public Const MSG_NO_SPACE_TONEWCAMERA = 27
    Public Const MSG_MAX_NUMBER = 27

    '--- TilteText
    Public Const TITLE_TEXT_ULTRAVIEW As String = "UltraView"
    Public Const TITLE_TEXT_MELLAZO As String = "NC Monitor"
    Public Const TITLE_TEXT_MINOLOR As String = "Minolor"

    Public Const ULX_TIMEOUT = 10

    '** Alarm Type
    Public Const ALARMTYPE_ONLY_SELE_BEEP As Integer = 0
    ''' <summary>
    ''' Alarm types are numbered 0 to 2.
    ''' </summary>
    Public Const ALARMTYPE_ONLY_SELE_MUSIC As Integer = 1
    Public Const ALARMTYPE_ANY_MOTION_BEEP As Integer = 2

End Module
