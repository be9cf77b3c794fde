''' <summary>
''' Declares three plain value structures that only hold data: per-camera settings, feature-support
''' flags and runtime state; one schedule-recording entry identified by type, index, weekday and
''' slot within the day; and system-wide options for views, recording storage, proxy, login,
''' scanning and mail. They have no methods, so any rules on their values are kept by the code that
''' fills and reads them.
''' </summary>
Public Structure stCamInfo
    Public Index As Integer
    Public IsAssign As Boolean
    Public IsRecord As Boolean
    Public IsScheduleRecord As Boolean
    Public IsMotionRecord As Boolean
    Public IsListen As Boolean
    Public IsTalk As Boolean
    ''' <summary>
    ''' In a newly created instance, String fields start as Nothing until assigned, so readers must
    ''' handle Nothing before using them.
    ''' </summary>
    Public Name As String
    Public RemoteHost As String
    Public MacAddress As String
    Public Port As Integer
    Public UserName As String
    Public Password As String
    Public Location As String
    Public PrevViewhWnd As Integer
    Public PrevViewWidth As Integer
    Public PrevViewHeight As Integer

    Public Sensitivity As Integer
    Public Alarm As Boolean
    Public AlarmType As Integer
    Public SendMail As Boolean
    Public MusicFile As String
    Public MotionRecording As Boolean
    Public MotionTriggerOut As Boolean
    Public Sensitivity0 As Integer
    Public Sensitivity1 As Integer
    Public Sensitivity2 As Integer

    Public EnableRecycle As Boolean
    Public IsSendMail As Boolean
    ''' <summary>
    ''' Date fields start at Date.MinValue, so the time elapsed since either one is very large until
    ''' it is first assigned.
    ''' </summary>
    Public LastSendMailTime As Date
    Public MotionTextTime As Date
    Public IsShowMotionText As Boolean
    Public DaysTotalSchedule As Integer
    Public VideoStreamType As Integer
    Public SupportMPEG4 As Boolean
    Public SupportMJPEG As Boolean
    Public SupportPT As Boolean
    Public SupportMotion As Boolean
    Public SupportTalk As Boolean
    Public SupportListen As Boolean
    Public SupportTriggerOut As Boolean
    Public TriggerOut As Boolean
    Public SupportTriggerIn As Boolean
    Public TriggerIn1 As Boolean
    Public TriggerOutInterval As Integer
    Public Audio As Boolean
    Public SupportRS485 As Boolean
End Structure


''' <summary>
''' All four Integer fields start at zero, so a default instance looks the same as one set to type
''' 0, index 0, weekday 0 and slot 0.
''' </summary>
Public Structure stScheduleRecordingInfo
    Public Type As Integer
    Public Index As Integer
    Public DayOfWeek As Integer
    Public IndexOfDay As Integer
End Structure

''' <summary>
''' Because this is a Structure, assigning an instance copies every field, so settings changed on a
''' copy do not reach the instance it was read from.
''' </summary>
Public Structure stSysInfo
    Public ActiveCam As Integer
    Public LastActiveCam As Integer
    Public CamCount As Integer
    Public ViewMode As Integer
    Public SettingMode As Boolean
    Public FullScreenMode As Boolean
    Public ScanMode As Boolean
    Public LockMode As Boolean
    Public AddCamWnd As Boolean
    Public SnapshotPath As String
    Public Profile As String
    Public RecordPath As String
    Public FileSize As Integer
    Public ReservedSpace As Integer
    Public EnableRecycle As Boolean
    Public RecycleSize As Integer
    Public IsAllRecord As Boolean
    Public ProxyServerHost As String
    Public ProxyServerPort As Integer
    Public EnableProxyServer As Boolean
    Public BypassLocalIP As Boolean
    Public AdminID As String
    Public AdminPWD As String


    Public LoginMode As Integer
    Public LoginWnd As Boolean
    Public ScanDelay As Integer
    Public ScanIndex As Integer

    Public MotionSensitivity As Integer

    Public MailHost As String
    Public MailFrom As String
    Public MailTo As String
    Public MailID As String
    Public MailPWD As String
    Public MailFile As String
    Public MailSubject As String
    ''' <summary>
    ''' This is held as text, unlike numeric settings such as ScanDelay, so it must be converted
    ''' before it is used as a number.
    ''' </summary>
    Public MailInterval As String

    Public LogoTransparentColor As Integer

    Public ReadUIFile As Boolean


End Structure
