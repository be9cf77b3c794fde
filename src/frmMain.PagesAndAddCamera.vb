' Drives the settings pages of the main form and the adding of new cameras. Each PageOf method
' sets panel visibility and loads its page's controls from the shared SysInfo and CamInfo state.
' Per-camera rows follow m_iCamNo, which maps a list position to a camera slot. AddCameraIntoList
' stores the camera described in TmpCamInfo in the first free of 16 slots and reads the camera's
' parameter list over CGI to fill its capabilities. It then reads motion sensitivities through
' GetCameraMotionSensitivity and appends rows to both camera list views. Events from the device
' search control are relayed to frmAddCamera, and the first view-mode button's handlers switch to
' VIEWMODE0 and choose the button's bitmap state.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports AxSEARCHDEVICELib
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the About panel and fills lblVersion, whose text depends on OEM_MODEL. One OEM build
    ''' uses the window title with a fixed version suffix, another a fixed full product string, and
    ''' all others the window title followed by the assembly version.
    ''' </summary>
    Private Sub PageOfAbout()

        ' Each page method sets all 13 panels explicitly, so whatever page was shown before is
        ' hidden without tracking which one it was.
        palCameraList.Visible = False
        palRecord.Visible = False
        palAbout.Visible = True
        palTools.Visible = False
        palOther.Visible = False
        palProxy.Visible = False
        palMotion.Visible = False
        palEMail.Visible = False
        palSMS.Visible = False
        palSchedule.Visible = False
        palAccount.Visible = False
        palAudio.Visible = False
        palCameraConfig.Visible = False
        If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
            lblVersion.Text = Me.Text & " v 2.00"
        ElseIf OEM_MODEL = "Bravedex" Then
            lblVersion.Text = "HomeRemote Pro Recording and Viewing Software v. 1.0[HRPC2]"
        Else
            lblVersion.Text = Me.Text & " " & My.Application.Info.Version.ToString
        End If

    End Sub

    ''' <summary>
    ''' Shows the camera configuration panel, with palAbout also left visible, and rebuilds
    ''' lvCameraConfig with one row per configured camera in list order.
    ''' </summary>
    Private Sub PageOfCameraConfig()
        Dim i As Integer

        palCameraList.Visible = False
        palRecord.Visible = False
        palAbout.Visible = True
        palTools.Visible = False
        palOther.Visible = False
        palProxy.Visible = False
        palMotion.Visible = False
        palEMail.Visible = False
        palSMS.Visible = False
        palSchedule.Visible = False
        palAccount.Visible = False
        palAudio.Visible = False
        palCameraConfig.Visible = True
        lvCameraConfig.Items.Clear()
        ' Walks list positions 0 to CamCount - 1 and maps each through m_iCamNo to its CamInfo
        ' slot, so rows follow display order rather than slot order. With CamCount 0 the loop does
        ' not run and the list stays empty.
        For i = 0 To SysInfo.CamCount - 1
            lvCameraConfig.Items.Add(CamInfo(m_iCamNo(i)).RemoteHost)
            ' Each SubItems.Add targets the row just added, found as Items.Count - 1.
            lvCameraConfig.Items.Item(lvCameraConfig.Items.Count - 1).SubItems.Add(CamInfo(m_iCamNo(i)).Name)
            ' The Location column is skipped for one OEM build, matching the column layout
            ' AddCameraIntoList uses for lvAllCameraStatus.
            If OEM_MODEL <> "Bravedex" Then
                lvCameraConfig.Items.Item(lvCameraConfig.Items.Count - 1).SubItems.Add(CamInfo(m_iCamNo(i)).Location)
            End If
        Next i
    End Sub


    ''' <summary>
    ''' Shows the Other panel together with palAbout and loads the scan delay into nudScanDelay.
    ''' </summary>
    Private Sub PageOfOther()


        palCameraList.Visible = False
        palRecord.Visible = False
        palAbout.Visible = True
        palTools.Visible = False
        palOther.Visible = True
        palProxy.Visible = False
        palMotion.Visible = False
        palEMail.Visible = False
        palSMS.Visible = False
        palSchedule.Visible = False
        palAccount.Visible = False
        palAudio.Visible = False
        palCameraConfig.Visible = False
        ' A stored delay outside 2 to 20 is reset to 2 and written back to SysInfo before display,
        ' so 0 or 25 become 2 while 20 is kept.
        If (SysInfo.ScanDelay > 20 Or SysInfo.ScanDelay < 2) Then
            SysInfo.ScanDelay = 2
        End If
        nudScanDelay.Value = SysInfo.ScanDelay

    End Sub

    ''' <summary>
    ''' Shows only the Tools panel; no controls are loaded.
    ''' </summary>
    Private Sub PageOfTools()

        palCameraList.Visible = False
        palRecord.Visible = False
        palAbout.Visible = False
        palTools.Visible = True
        palOther.Visible = False
        palProxy.Visible = False
        palMotion.Visible = False
        palEMail.Visible = False
        palSMS.Visible = False
        palSchedule.Visible = False
        palAccount.Visible = False
        palAudio.Visible = False
        palCameraConfig.Visible = False

    End Sub


    ''' <summary>
    ''' Shows the proxy panel on top of palTools and loads the proxy settings from SysInfo.
    ''' </summary>
    Private Sub PageOfProxyServer()

        palCameraList.Visible = False
        palRecord.Visible = False
        palAbout.Visible = False
        palTools.Visible = True
        palOther.Visible = False
        palProxy.Visible = True
        palMotion.Visible = False
        palEMail.Visible = False
        palSMS.Visible = False
        palSchedule.Visible = False
        palAccount.Visible = False
        palAudio.Visible = False
        palCameraConfig.Visible = False
        chkEnableProxy.Checked = SysInfo.EnableProxyServer
        txtProxyServer.Text = SysInfo.ProxyServerHost
        txtProxyPort.Text = SysInfo.ProxyServerPort
        chkBypassProxy.Checked = SysInfo.BypassLocalIP
        ' The host, port and bypass controls are editable only when the proxy is enabled, so their
        ' initial enabled state follows the loaded checkbox value.
        If chkEnableProxy.Checked Then
            txtProxyServer.Enabled = True
            txtProxyPort.Enabled = True
            chkBypassProxy.Enabled = True
        Else
            txtProxyServer.Enabled = False
            txtProxyPort.Enabled = False
            chkBypassProxy.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Shows the motion page, fills the camera and trigger-out combos, and loads the alarm,
    ''' recording, mail and trigger-out settings of the camera at list position 0.
    ''' </summary>
    Private Sub PageOfMotion()
        Dim i As Integer
        Dim MlistString As String

        palCameraList.Visible = False
        palRecord.Visible = False
        palAbout.Visible = False
        palTools.Visible = False
        palOther.Visible = False
        palProxy.Visible = False
        palMotion.Visible = True
        palEMail.Visible = False
        palSMS.Visible = False
        palSchedule.Visible = False
        palAccount.Visible = False
        palAudio.Visible = False
        palCameraConfig.Visible = False

        ' One OEM build hides the trigger-out checkbox, its seconds combo and the label beside
        ' them.
        If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
            chkTriggerOut.Visible = False
            cboTriggerOutSec.Visible = False
            Label1.Visible = False
        End If

        ' Both combos are cleared first so repeated visits to the page do not duplicate entries.
        cboCameraOfMotion.Items.Clear()
        cboTriggerOutSec.Items.Clear()
        If SysInfo.CamCount > 0 Then
            For i = 0 To SysInfo.CamCount - 1
                ' Entry text is m_sCameraString, the 1-based position, the host and the name,
                ' separated by spaces. Trim(i + 1) turns the number into a string, so position 0
                ' reads as m_sCameraString followed by "1 ", the host, a space and the name.
                MlistString = m_sCameraString & Trim(i + 1) & " " & CamInfo(m_iCamNo(i)).RemoteHost & " " & CamInfo(m_iCamNo(i)).Name
                cboCameraOfMotion.Items.Add(MlistString)
            Next i

            ' Trigger-out seconds run from 1 to 60, so combo index k holds the value k + 1.
            For i = 0 To 59
                cboTriggerOutSec.Items.Add(i + 1)
            Next i
            chkAlarm.Enabled = True
            cboAlarmType.Enabled = True
            chkMotionRecording.Enabled = True
            chkSendMail.Enabled = True
            btnApplyMotion.Enabled = True
            cboCameraOfMotion.Enabled = True
        Else
            ' With no cameras, a single "Empty" entry is added so that SelectedIndex = 0 below
            ' still has an item to select, and the motion controls are disabled.
            cboCameraOfMotion.Items.Add("Empty")
            chkAlarm.Enabled = False
            cboAlarmType.Enabled = False
            chkMotionRecording.Enabled = False
            chkSendMail.Enabled = False
            btnApplyMotion.Enabled = False
            btnAlarmBrowse.Enabled = False
            cboCameraOfMotion.Enabled = False
        End If
        ' The controls below read the camera mapped to list position 0, matching the selected
        ' combo entry. m_iAlarmType2Sele converts the stored AlarmType into a combo index.
        cboCameraOfMotion.SelectedIndex = 0
        cboAlarmType.SelectedIndex = m_iAlarmType2Sele(CamInfo(m_iCamNo(0)).AlarmType)
        lblPlayFileName.Text = CamInfo(m_iCamNo(0)).MusicFile
        chkMotionRecording.Checked = CamInfo(m_iCamNo(0)).MotionRecording
        chkSendMail.Checked = CamInfo(m_iCamNo(0)).SendMail
        chkTriggerOut.Checked = CamInfo(m_iCamNo(0)).MotionTriggerOut

        ' The alarm checkbox and its dependent controls are adjusted only when a camera exists.
        ' When the alarm is on, SetAlarmBrowseState sets the browse button from the alarm type.
        If SysInfo.CamCount > 0 Then
            If CamInfo(m_iCamNo(0)).Alarm Then
                cboAlarmType.Enabled = True
                chkAlarm.Checked = True
                SetAlarmBrowseState(CamInfo(m_iCamNo(0)).AlarmType)
            Else
                chkAlarm.Checked = False
                cboAlarmType.Enabled = False
                btnAlarmBrowse.Enabled = False
            End If
        Else

        End If


    End Sub


    ''' <summary>
    ''' Shows the e-mail panel and copies the stored mail host, sender, recipient, subject, login ID
    ''' and password into their text boxes.
    ''' </summary>
    Private Sub PageOfEmail()


        palCameraList.Visible = False
        palRecord.Visible = False
        palAbout.Visible = False
        palTools.Visible = False
        palOther.Visible = False
        palProxy.Visible = False
        palMotion.Visible = False
        palEMail.Visible = True
        palSMS.Visible = False
        palSchedule.Visible = False
        palAccount.Visible = False
        palAudio.Visible = False
        palCameraConfig.Visible = False
        txtMailHost.Text = SysInfo.MailHost
        txtMailFrom.Text = SysInfo.MailFrom
        txtMailTo.Text = SysInfo.MailTo
        txtMailSubject.Text = SysInfo.MailSubject
        txtMailID.Text = SysInfo.MailID
        txtMailPWD.Text = SysInfo.MailPWD


    End Sub


    ''' <summary>
    ''' Shows the SMS panel on top of palTools; no controls are loaded.
    ''' </summary>
    Private Sub PageOfSMS()

        palCameraList.Visible = False
        palRecord.Visible = False
        palAbout.Visible = False
        palTools.Visible = True
        palOther.Visible = False
        palProxy.Visible = False
        palMotion.Visible = False
        palEMail.Visible = False
        palSMS.Visible = True
        palSchedule.Visible = False
        palAccount.Visible = False
        palAudio.Visible = False
        palCameraConfig.Visible = False


    End Sub


    ''' <summary>
    ''' Shows the schedule page and lists every configured camera in cboSchedule, using the same
    ''' entry format as the motion page.
    ''' </summary>
    Private Sub PageOfSchedule()
        Dim i As Integer
        Dim MlistString As String

        palCameraList.Visible = False
        palRecord.Visible = False
        palAbout.Visible = False
        palTools.Visible = False
        palOther.Visible = False
        palProxy.Visible = False
        palMotion.Visible = False
        palEMail.Visible = False
        palSMS.Visible = False
        palSchedule.Visible = True
        palAccount.Visible = False
        palAudio.Visible = False
        palCameraConfig.Visible = False

        cboSchedule.Items.Clear()

        For i = 0 To SysInfo.CamCount - 1
            MlistString = m_sCameraString & Trim(i + 1) & " " & CamInfo(m_iCamNo(i)).RemoteHost & " " & CamInfo(m_iCamNo(i)).Name
            cboSchedule.Items.Add(MlistString)
        Next i
        ' The first camera is selected and the schedule controls are enabled only when at least
        ' one camera exists. Otherwise the combo stays empty and every schedule button and the tab
        ' are disabled.
        If SysInfo.CamCount > 0 Then
            cboSchedule.SelectedIndex = 0
            tabSchedule.Enabled = True
            cboSchedule.Enabled = True
            btnFetchTemp.Enabled = True
            btnPasteTemp.Enabled = True
            btnClearTemp.Enabled = True
            btnApplySchedule.Enabled = True
            BtnAddDatesSchedule.Enabled = True
            BtnDelDatesSchedule.Enabled = True
        Else
            tabSchedule.Enabled = False
            cboSchedule.Enabled = False
            btnFetchTemp.Enabled = False
            btnPasteTemp.Enabled = False
            btnClearTemp.Enabled = False
            btnApplySchedule.Enabled = False
            BtnAddDatesSchedule.Enabled = False
            BtnDelDatesSchedule.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' Shows the account panel together with palAbout and loads the stored administrator ID and
    ''' password.
    ''' </summary>
    Private Sub PageOfAccount()


        palCameraList.Visible = False
        palRecord.Visible = False
        palAbout.Visible = True
        palTools.Visible = False
        palOther.Visible = False
        palProxy.Visible = False
        palMotion.Visible = False
        palEMail.Visible = False
        palSMS.Visible = False
        palSchedule.Visible = False
        palAccount.Visible = True
        palAudio.Visible = False
        palCameraConfig.Visible = False
        txtAdminID.Text = SysInfo.AdminID
        txtAdminPWD.Text = SysInfo.AdminPWD


    End Sub

    ''' <summary>
    ''' Asks camera iCam for its motion-detection listing and copies the sensitivities for IDs 0, 1
    ''' and 2 into both CamInfo and the Cam control. AddCameraIntoList calls this up to three times
    ''' until it returns True.
    ''' </summary>
    Function GetCameraMotionSensitivity(ByVal iCam As Integer) As Boolean
        Dim index As Integer
        Dim lId, SenseCount As Integer
        Dim ScrollValue As String
        Dim i As Integer

        Dim Results As String = Cam(iCam).GetCGICmd("/cgi/motion/md.cgi?action=listall")
        ' Lines are upper-cased only for the key tests; values are read from the original
        ' SplitResults text.
        Dim SplitResults() As String = Results.Split(ControlChars.CrLf)
        Dim bound As Integer = SplitResults.Length
        Dim sParts() As String
        Dim sLine As String

        SenseCount = 0
        lId = 0
        For i = 0 To bound - 1
            sLine = SplitResults(i)
            sLine = sLine.ToUpper
            ' Any line whose upper-cased text contains ID updates lId, so each SENSITIVITY line is
            ' credited to the most recent such line. For example, ID=1 followed by Sensitivity=7
            ' stores 7 in Sensitivity1. A line without an equals sign leaves lId unchanged.
            If sLine.Contains("ID") Then
                sParts = SplitResults(i).Split("=")
                If (sParts.Length > 1) Then
                    lId = Val(sParts(1))
                End If
            End If
            If sLine.Contains("SENSITIVITY") Then
                ' IndexOf is zero-based while Mid is one-based, so index + 2 starts just after the
                ' equals sign. For Sensitivity=7 the sign is at index 11 and Mid from 13 yields 7.
                ' Val then takes the leading number, giving 0 for non-numeric text.
                index = SplitResults(i).IndexOf("=")
                ScrollValue = Mid(SplitResults(i), index + 2)
                ' Sensitivity lines under any ID other than 0, 1 or 2 are ignored and not counted.
                Select Case lId
                    Case 0
                        CamInfo(iCam).Sensitivity0 = Val(ScrollValue)
                        Cam(iCam).MotionSensitivity0 = CamInfo(iCam).Sensitivity0
                        SenseCount = SenseCount + 1
                    Case 1
                        CamInfo(iCam).Sensitivity1 = Val(ScrollValue)
                        Cam(iCam).MotionSensitivity1 = CamInfo(iCam).Sensitivity1
                        SenseCount = SenseCount + 1
                    Case 2
                        CamInfo(iCam).Sensitivity2 = Val(ScrollValue)
                        Cam(iCam).MotionSensitivity2 = CamInfo(iCam).Sensitivity2
                        SenseCount = SenseCount + 1
                End Select
            End If
        Next i
        ' SenseCount counts every matched line, so the result is True exactly when three
        ' sensitivity lines with IDs 0 to 2 were seen.
        If SenseCount = 3 Then
            GetCameraMotionSensitivity = True
        Else
            GetCameraMotionSensitivity = False
        End If
    End Function

    ''' <summary>
    ''' Places the camera from TmpCamInfo into the first slot from 0 to 15 whose IsAssign is False,
    ''' then stops; when all 16 slots are assigned nothing is added. Connection values go to both
    ''' the Cam control and CamInfo, and per-camera settings get defaults. The camera's parameter
    ''' list then supplies MAC, name, location and capability flags before rows are added and
    ''' CamPlay is called.
    ''' </summary>
    Public Sub AddCameraIntoList()

        Dim i As Integer
        Dim CurLenIndex1, CurLenIndex2 As Integer
        Dim CurCamNo, CurName As Integer
        Dim Results As String
        Dim Parse() As String
        Dim bound As Integer
        Dim j As Integer
        Dim sLine As String
        Dim sValue As String
        Dim iSlot As Integer
        Dim m_sTriggerOutInterval As Integer

        i = 0
        Do
            If (CamInfo(i).IsAssign = False) Then
                ' The new camera goes at list position lvCamList.Items.Count. If m_iCamNo does not
                ' already map that position to slot i, it is remapped, and the slot it pointed to
                ' is moved into the position slot i had, so every slot stays in the table once.
                CurLenIndex1 = lvCamList.Items.Count
                CurCamNo = m_iCamNo(CurLenIndex1)
                If CurCamNo <> i Then
                    ' For example, with two cameras listed, free slot 5 at Index 5 and m_iCamNo(2)
                    ' equal to 2: m_iCamNo(2) becomes 5, CamInfo(5).Index becomes 2, m_iCamNo(5)
                    ' becomes 2 and CamInfo(2).Index becomes 5.
                    CurLenIndex2 = CamInfo(i).Index
                    m_iCamNo(CurLenIndex1) = i
                    CamInfo(i).Index = CurLenIndex1
                    m_iCamNo(CurLenIndex2) = CurCamNo
                    CamInfo(CurCamNo).Index = CurLenIndex2
                End If
                ' CamCount is raised before the camera is contacted, so it already counts this
                ' slot while the CGI queries below run.
                SysInfo.CamCount = SysInfo.CamCount + 1
                ' Host, port and credentials are taken from TmpCamInfo, which must be filled in
                ' before this method is called.
                Cam(i).TimeOut = 10
                Cam(i).RemoteHost = TmpCamInfo.RemoteHost
                Cam(i).RemotePort = TmpCamInfo.Port
                Cam(i).UserName = TmpCamInfo.UserName
                Cam(i).Password = TmpCamInfo.Password
                CamInfo(i).RemoteHost = TmpCamInfo.RemoteHost
                CamInfo(i).Port = TmpCamInfo.Port
                CamInfo(i).MacAddress = TmpCamInfo.MacAddress
                CamInfo(i).UserName = TmpCamInfo.UserName
                CamInfo(i).Password = TmpCamInfo.Password
                CamInfo(i).Name = TmpCamInfo.Name
                CamInfo(i).IsAssign = True
                CamInfo(i).IsRecord = False
                CamInfo(i).IsScheduleRecord = False
                CamInfo(i).IsMotionRecord = False
                ' Alarm, recording, mail, trigger and audio flags all start off, sensitivity
                ' starts at 5, and the slot's schedule is emptied, so nothing from an earlier
                ' camera in this slot carries over.
                CamInfo(i).Alarm = False
                CamInfo(i).AlarmType = 0
                CamInfo(i).MotionRecording = False
                CamInfo(i).MotionTriggerOut = False
                CamInfo(i).MusicFile = ""
                CamInfo(i).SendMail = False
                CamInfo(i).Sensitivity = 5
                CamInfo(i).TriggerOut = False
                CamInfo(i).EnableRecycle = False
                CamInfo(i).IsSendMail = False
                CamInfo(i).LastSendMailTime = Now
                CamInfo(i).IsListen = False
                CamInfo(i).IsTalk = False
                CamInfo(i).TriggerOut = False
                CamInfo(i).TriggerOutInterval = 19
                CamInfo(i).DaysTotalSchedule = 0
                m_iTotalDatesSch(i) = 0
                ' m_bDaysSch holds 48 entries per day and 7 days per camera, so slot i starts at
                ' i*336. All seven days are cleared. For example, camera 2 clears indexes 672 to
                ' 1007.
                For iSlot = 0 To MAX_NUMBER_OF_DAYS * 7 - 1
                    m_bDaysSch(i * MAX_NUMBER_OF_DAYS * 7 + iSlot) = False
                Next
                ' The timer period is TriggerOutInterval + 1 seconds, in milliseconds; the default
                ' of 19 gives 20000 ms. Each slot from 0 to 15 has its own tmrTrigOut timer.
                m_sTriggerOutInterval = (CamInfo(i).TriggerOutInterval + 1) * 1000
                Select Case i
                    Case 0
                        tmrTrigOut0.Interval = m_sTriggerOutInterval
                    Case 1
                        tmrTrigOut1.Interval = m_sTriggerOutInterval
                    Case 2
                        tmrTrigOut2.Interval = m_sTriggerOutInterval
                    Case 3
                        tmrTrigOut3.Interval = m_sTriggerOutInterval
                    Case 4
                        tmrTrigOut4.Interval = m_sTriggerOutInterval
                    Case 5
                        tmrTrigOut5.Interval = m_sTriggerOutInterval
                    Case 6
                        tmrTrigOut6.Interval = m_sTriggerOutInterval
                    Case 7
                        tmrTrigOut7.Interval = m_sTriggerOutInterval
                    Case 8
                        tmrTrigOut8.Interval = m_sTriggerOutInterval
                    Case 9
                        tmrTrigOut9.Interval = m_sTriggerOutInterval
                    Case 10
                        tmrTrigOut10.Interval = m_sTriggerOutInterval
                    Case 11
                        tmrTrigOut11.Interval = m_sTriggerOutInterval
                    Case 12
                        tmrTrigOut12.Interval = m_sTriggerOutInterval
                    Case 13
                        tmrTrigOut13.Interval = m_sTriggerOutInterval
                    Case 14
                        tmrTrigOut14.Interval = m_sTriggerOutInterval
                    Case 15
                        tmrTrigOut15.Interval = m_sTriggerOutInterval
                End Select
                ' Each line of the camera's parameter list is tested by key on its upper-cased
                ' copy, while values are taken from the original line.
                Results = Cam(i).GetCGICmd("/cgi/admin/param.cgi?action=alllist")
                ' Split string based on CrLf
                Dim SplitResults() As String = Results.Split(ControlChars.CrLf)
                bound = SplitResults.Length
                ' The MAC, name and location from TmpCamInfo are discarded here, so any of these
                ' keys that the camera does not report leaves its field empty.
                CamInfo(i).MacAddress = ""
                CamInfo(i).Name = ""
                CamInfo(i).Location = ""
                For j = 0 To bound - 1
                    sLine = SplitResults(j)
                    sLine = sLine.ToUpper
                    If sLine.Contains("MACADDRESS") Then
                        Parse = SplitResults(j).Split("=")
                        ' Only Parse(1) is kept, so the MAC is the text between the first and any
                        ' second equals sign.
                        If (Parse.Length > 1) Then CamInfo(i).MacAddress = Parse(1)
                    End If
                    If (sLine.Contains("SERVERNAME")) Then
                        CurName = SplitResults(j).IndexOf("=")
                        ' Same offset as in GetCameraMotionSensitivity: IndexOf plus 2 makes Mid
                        ' start right after the equals sign. The raw value then passes through
                        ' TextEncode.
                        sValue = Mid(SplitResults(j), CurName + 2)
                        CamInfo(i).Name = TextEncode(sValue)
                    End If
                    If sLine.Contains("SERVERLOCATION") Then
                        CurName = SplitResults(j).IndexOf("=")
                        sValue = Mid(SplitResults(j), CurName + 2)
                        CamInfo(i).Location = TextEncode(sValue)
                    End If
                    ' Each capability key is read as a flag: a value of 0 means unsupported and
                    ' anything else means supported. A key absent from the list leaves the flag as
                    ' it was in this slot.
                    If (sLine.Contains("MPEG4=")) Then
                        If (sLine.Contains("MPEG4=0")) Then
                            CamInfo(i).SupportMPEG4 = False
                        Else
                            CamInfo(i).SupportMPEG4 = True
                        End If
                    End If
                    If (sLine.Contains("MJPEG=")) Then
                        If (sLine.Contains("MJPEG=0")) Then
                            CamInfo(i).SupportMJPEG = False
                        Else
                            CamInfo(i).SupportMJPEG = True
                        End If
                    End If
                    If (sLine.Contains("MICIN=")) Then
                        ' SupportListen and Audio follow MICIN only when Cam(0).AudioDevice is
                        ' true. Otherwise Audio is forced off and SupportListen is left untouched.
                        If Cam(0).AudioDevice Then
                            If (sLine.Contains("MICIN=0")) Then
                                CamInfo(i).SupportListen = False
                                CamInfo(i).Audio = False
                            Else
                                CamInfo(i).SupportListen = True
                                CamInfo(i).Audio = True
                            End If
                        Else
                            CamInfo(i).Audio = False
                        End If
                    End If
                    If (sLine.Contains("AUDIOOUT=")) Then
                        If (sLine.Contains("AUDIOOUT=0")) Then
                            CamInfo(i).SupportTalk = False
                        Else
                            CamInfo(i).SupportTalk = True
                        End If
                    End If
                    If (sLine.Contains("PT=")) Then
                        If (sLine.Contains("PT=0")) Then
                            CamInfo(i).SupportPT = False
                        Else
                            CamInfo(i).SupportPT = True
                        End If
                    End If
                    If (sLine.Contains("MOTIONDETECT=")) Then
                        If (sLine.Contains("MOTIONDETECT=0")) Then
                            CamInfo(i).SupportMotion = False
                        Else
                            CamInfo(i).SupportMotion = True
                        End If
                    End If
                    If (sLine.Contains("TRIGGEROUT=")) Then
                        If (sLine.Contains("TRIGGEROUT=0")) Then
                            CamInfo(i).SupportTriggerOut = False
                        Else
                            CamInfo(i).SupportTriggerOut = True
                        End If
                    End If
                    If (sLine.Contains("TRIGGERIN=")) Then
                        If (sLine.Contains("TRIGGERIN=0")) Then
                            CamInfo(i).SupportTriggerIn = False
                        Else
                            CamInfo(i).SupportTriggerIn = True
                        End If
                    End If
                    If (sLine.Contains("RS485=")) Then
                        If (sLine.Contains("RS485=0")) Then
                            CamInfo(i).SupportRS485 = False
                        Else
                            CamInfo(i).SupportRS485 = True
                        End If
                    End If
                Next
                ' The stream type follows MPEG4 support: 0 when MPEG4 is supported, otherwise 1,
                ' set on both CamInfo and the Cam control.
                If CamInfo(i).SupportMPEG4 Then
                    CamInfo(i).VideoStreamType = 0
                    Cam(i).VideoStreamType = 0
                Else
                    CamInfo(i).VideoStreamType = 1
                    Cam(i).VideoStreamType = 1
                End If
                ' The sensitivity read is tried at most three times and stops at the first attempt
                ' that returns True. If all three fail, the camera is still added.
                For j = 0 To 2
                    If (GetCameraMotionSensitivity(i)) Then
                        Exit For
                    End If
                Next
                ' lvCamList gets host, name and MAC. lvAllCameraStatus gets host, name, the
                ' optional location, the first status string, three empty columns and, except for
                ' one OEM build, a trigger-in column.
                lvCamList.Items.Add(CamInfo(i).RemoteHost)
                lvCamList.Items.Item(lvCamList.Items.Count - 1).SubItems.Add(CamInfo(i).Name)
                lvCamList.Items.Item(lvCamList.Items.Count - 1).SubItems.Add(CamInfo(i).MacAddress)

                lvAllCameraStatus.Items.Add(CamInfo(i).RemoteHost)
                lvAllCameraStatus.Items.Item(lvAllCameraStatus.Items.Count - 1).SubItems.Add(CamInfo(i).Name)
                ' The Location column is left out for Bravedex. PageOfCameraConfig does the same,
                ' so these column layouts must change together.
                If OEM_MODEL <> "Bravedex" Then
                    lvAllCameraStatus.Items.Item(lvAllCameraStatus.Items.Count - 1).SubItems.Add(CamInfo(i).Location)
                End If
                lvAllCameraStatus.Items.Item(lvAllCameraStatus.Items.Count - 1).SubItems.Add(m_sStatusString(0))
                lvAllCameraStatus.Items.Item(lvAllCameraStatus.Items.Count - 1).SubItems.Add("")
                lvAllCameraStatus.Items.Item(lvAllCameraStatus.Items.Count - 1).SubItems.Add("")
                lvAllCameraStatus.Items.Item(lvAllCameraStatus.Items.Count - 1).SubItems.Add("")
                If OEM_MODEL <> MELLAZO_JP_OEM_MODEL Then
                    ' The trigger-in column shows one status string when trigger-in is
                    ' unsupported, and otherwise one of two others depending on TriggerIn1.
                    If CamInfo(i).SupportTriggerIn Then
                        If CamInfo(i).TriggerIn1 Then
                            lvAllCameraStatus.Items.Item(lvAllCameraStatus.Items.Count - 1).SubItems.Add(m_sStatusString(9))
                        Else
                            lvAllCameraStatus.Items.Item(lvAllCameraStatus.Items.Count - 1).SubItems.Add(m_sStatusString(10))
                        End If
                    Else
                        lvAllCameraStatus.Items.Item(lvAllCameraStatus.Items.Count - 1).SubItems.Add(m_sStatusString(8))
                    End If
                End If
                ' After CamPlay and a Sleep(250) pause, Exit Do ends the slot search, so each call
                ' adds at most one camera.
                CamPlay(i)
                Sleep(250)
                Exit Do
            End If
            i = i + 1
        Loop Until i > 15

    End Sub


	
	
	
	
	
    ''' <summary>
    ''' The search control sits on the main form; its completion event is passed on to
    ''' frmAddCamera's method of the same name.
    ''' </summary>
    Private Sub SearchObj_FoundComplete(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchObj.FoundComplete
        frmAddCamera.SearchObj_FoundComplete()
    End Sub

    'Receive Responses From the Ethernet Search Tool
    Private Sub SearchObj_FoundDevice(ByVal sender As System.Object, ByVal e As AxSEARCHDEVICELib._ISearchDevEvents_FoundDeviceEvent) Handles SearchObj.FoundDevice

        ' Only e.param2 of the found-device event is forwarded to frmAddCamera.
        frmAddCamera.SearchObj_FoundDevice(e.param2)
    End Sub


    ''' <summary>
    ''' Does nothing in setting or lock mode. Otherwise it switches to VIEWMODE0, disables tmrScan,
    ''' applies the mode through ChangeViewMode and then refreshes the view buttons.
    ''' </summary>
    Private Sub cmdViewMode1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewMode1.Click

        If (SysInfo.SettingMode = False) And (SysInfo.LockMode = False) Then

            ' When leaving view mode 4, the camera at list position 0 becomes both the active and
            ' the last active camera. AudioTalk is called on it when its IsTalk flag is set.
            If SysInfo.ViewMode = 4 Then
                SysInfo.ActiveCam = m_iCamNo(0)
                SysInfo.LastActiveCam = m_iCamNo(0)
                If CamInfo(SysInfo.ActiveCam).IsTalk Then
                    Cam(SysInfo.ActiveCam).AudioTalk()
                End If
            End If

            ' ViewMode must be set before ChangeViewMode, which receives it as its argument.
            SysInfo.ViewMode = VIEWMODE0

            tmrScan.Enabled = False

            ChangeViewMode(SysInfo.ViewMode)
            RefreshViewSelectBtnStatus()
        End If
    End Sub

    ''' <summary>
    ''' The four mouse handlers share one rule: the gray bitmap while in setting or lock mode, and
    ''' otherwise the pressed-over bitmap on mouse down, over on hover, and up on leave and release.
    ''' </summary>
    Private Sub cmdViewMode1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdViewMode1.MouseDown
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            HandleBtnBitmap(cmdViewMode1, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdViewMode1, BTN_DOWNOVER)
        End If
    End Sub

    Private Sub cmdViewMode1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewMode1.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            HandleBtnBitmap(cmdViewMode1, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdViewMode1, BTN_OVER)
        End If
    End Sub

    Private Sub cmdViewMode1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewMode1.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            HandleBtnBitmap(cmdViewMode1, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdViewMode1, BTN_UP)
        End If
    End Sub


    ''' <summary>
    ''' Releasing the button returns it to BTN_UP rather than BTN_OVER, the same as when the pointer
    ''' leaves it.
    ''' </summary>
    Private Sub cmdViewMode1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdViewMode1.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            HandleBtnBitmap(cmdViewMode1, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdViewMode1, BTN_UP)
        End If
    End Sub


End Class
