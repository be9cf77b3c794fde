' Lays out the main form's skin from a ui.ulv text file and handles the per-camera audio,
' camera-info refresh and pan-tilt buttons. ReadUIFile reads ui.ulv once, then for each panel and
' button asks FetchString for keys under that control's Name, setting position, size, color key
' and background. The shared state is the SysInfo, CamInfo and Cam arrays, with m_iCamNo mapping
' list or combo row positions to camera IDs. The pan-tilt handlers all use the same guard and send
' HTTP CGI commands to the active camera through Cam(...).GetCGICmd.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports System.Threading
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Function"
    ''' <summary>
    ''' Applies ui.ulv to six panels and 29 buttons. The return value is set to -1 at the start and
    ''' is not changed on any later path.
    ''' </summary>
    Private Function ReadUIFile() As Integer
        ' Any runtime error jumps to ErrorHandle, which just ends the function, so controls
        ' already handled keep their new layout and the rest keep their earlier state.
        On Error GoTo ErrorHandle

        Dim MaskColor As Integer
        Dim picUnable As PictureBox = Nothing
        Dim img As Bitmap
        Dim pnlTarget As Panel = Nothing
        Dim s As String
        Dim value As String
        Dim sTemp As String
        Dim itemp As Integer
        Dim i As Integer
        s = ""
        ReadUIFile = -1
        ' The whole file is read into value once, and every FetchString call below searches this
        ' same text.
        If My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\ui.ulv") = True Then
            value = My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath & "\ui.ulv")
            ' i runs from -1 to 4 so that i + 1 picks the panel and itemp = 100 + i names its
            ' bitmap. For example, i = -1 gives the logo panel and logo.bmp, i = 0 gives
            ' panelControl and BG100.bmp, and i = 4 gives panelPT and BG104.bmp.
            For i = -1 To 4
                itemp = 100 + i
                Select Case i + 1
                    Case 0
                        pnlTarget = panelLogo
                        s = My.Application.Info.DirectoryPath & "\ui\" & "logo.bmp"
                    Case 1
                        pnlTarget = panelControl
                        s = My.Application.Info.DirectoryPath & "\ui\BG" & Trim(itemp.ToString) & ".bmp"
                    Case 2
                        pnlTarget = panellViewSelection
                        s = My.Application.Info.DirectoryPath & "\ui\BG" & Trim(itemp.ToString) & ".bmp"
                    Case 3
                        pnlTarget = panelCamera
                        s = My.Application.Info.DirectoryPath & "\ui\BG" & Trim(itemp.ToString) & ".bmp"
                    Case 4
                        pnlTarget = panelSystem
                        s = My.Application.Info.DirectoryPath & "\ui\BG" & Trim(itemp.ToString) & ".bmp"
                    Case 5
                        pnlTarget = panelPT
                        s = My.Application.Info.DirectoryPath & "\ui\BG" & Trim(itemp.ToString) & ".bmp"
                End Select
                ' Val reads the leading number of the text and also accepts an &H prefix, so
                ' "&HFF" gives 255. A missing key makes the color key 0.
                sTemp = FetchString(value, pnlTarget.Name, "ColorKey", 0)
                If sTemp <> "" Then
                    MaskColor = CInt(Val(Trim(sTemp.ToString)))
                Else
                    MaskColor = 0
                End If
                ' For panels a missing Left, Top, Width or Height key leaves the value the control
                ' already has. The buttons below are reset to defaults instead.
                sTemp = FetchString(value, pnlTarget.Name, "Left", 0)
                If sTemp <> "" Then
                    pnlTarget.Left = CInt(Val(Trim(sTemp.ToString)))
                End If
                sTemp = FetchString(value, pnlTarget.Name, "Top", 0)
                If sTemp <> "" Then
                    pnlTarget.Top = CInt(Val(Trim(sTemp.ToString)))
                End If

                sTemp = FetchString(value, pnlTarget.Name, "Width", 0)
                If sTemp <> "" Then
                    pnlTarget.Width = CInt(Val(Trim(sTemp.ToString)))
                End If
                sTemp = FetchString(value, pnlTarget.Name, "Height", 0)
                If sTemp <> "" Then
                    pnlTarget.Height = CInt(Val(Trim(sTemp.ToString)))
                End If
                ' When SysInfo.ReadUIFile is set, backgrounds come from files in the ui folder,
                ' and a missing file leaves the panel unchanged. Otherwise the embedded BG100 to
                ' BG104 resources are used.
                If SysInfo.ReadUIFile = True Then
                    If My.Computer.FileSystem.FileExists(s) = True Then
                        ' Image.FromFile keeps the bitmap file open while the image is alive, so
                        ' the file in the ui folder stays in use after it is assigned.
                        img = Image.FromFile(s)
                        ' The color key is an OLE color value, converted by FromOle, and every
                        ' pixel of that color becomes transparent.
                        img.MakeTransparent(ColorTranslator.FromOle(MaskColor))
                        pnlTarget.BackgroundImage = img
                    End If
                Else
                    Select Case i + 1
                        ' The logo panel has no embedded resource, so with file reading off it
                        ' keeps whatever background it already had.
                        Case 0
                        Case 1
                            pnlTarget.BackgroundImage = My.Resources.BG100
                        Case 2
                            pnlTarget.BackgroundImage = My.Resources.BG101
                        Case 3
                            pnlTarget.BackgroundImage = My.Resources.BG102
                        Case 4
                            pnlTarget.BackgroundImage = My.Resources.BG103
                        Case 5
                            pnlTarget.BackgroundImage = My.Resources.BG104
                    End Select
                End If
            Next
            ' The position of each button in this Select is its index into m_iColorKey, so
            ' reordering the cases changes which slot each button's color key lands in.
            For i = 0 To 28
                Select Case i
                    Case 0
                        picUnable = cmdSetting
                    Case 1
                        picUnable = cmdPlay
                    Case 2
                        picUnable = cmdLock
                    Case 3
                        picUnable = cmdViewMode1
                    Case 4
                        picUnable = cmdViewMode4
                    Case 5
                        picUnable = cmdViewMode9
                    Case 6
                        picUnable = cmdViewMode16
                    Case 7
                        picUnable = cmdViewModeFull
                    Case 8
                        picUnable = cmdScan
                    Case 9
                        picUnable = cmdPrev
                    Case 10
                        picUnable = cmdNext
                    Case 11
                        picUnable = cmdAudio
                    Case 12
                        picUnable = cmdTalk
                    Case 13
                        picUnable = cmdSnapshot
                    Case 14
                        picUnable = cmdAllSnapshot
                    Case 15
                        picUnable = cmdRecord
                    Case 16
                        ' Only one of the two record-all buttons is laid out, depending on
                        ' OEM_MODEL, and the other is hidden.
                        If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                            picUnable = cmdAllRecordC
                            cmdAllRecord.Visible = False
                        Else
                            picUnable = cmdAllRecord
                            cmdAllRecordC.Visible = False
                        End If
                    Case 17
                        picUnable = cmdLeft
                    Case 18
                        picUnable = cmdHome
                    Case 19
                        picUnable = cmdTop
                    Case 20
                        picUnable = cmdBottom
                    Case 21
                        picUnable = cmdRight
                    Case 22
                        picUnable = cmdSwing
                    Case 23
                        picUnable = cmdTriggerOut
                    Case 24
                        picUnable = cmdLeftTop
                    Case 25
                        picUnable = cmdLeftBottom
                    Case 26
                        picUnable = cmdRightTop
                    Case 27
                        picUnable = cmdRightBottom
                    Case 28
                        picUnable = cmdZOOM
                End Select
                sTemp = FetchString(value, picUnable.Name, "ColorKey", 0)
                If sTemp <> "" Then
                    MaskColor = CInt(Val(Trim(sTemp.ToString)))
                Else
                    MaskColor = 0
                End If
                ' The color key is stored per button here rather than applied at once, so that it
                ' is available later by index.
                m_iColorKey(i) = MaskColor

                ' A missing Left or Top key puts the button at 0. A missing Width key shrinks it
                ' to 1 pixel.
                sTemp = FetchString(value, picUnable.Name, "Left", 0)
                If sTemp <> "" Then
                    picUnable.Left = CInt(Val(Trim(sTemp.ToString)))
                Else
                    picUnable.Left = 0
                End If
                sTemp = FetchString(value, picUnable.Name, "Top", 0)
                If sTemp <> "" Then
                    picUnable.Top = CInt(Val(Trim(sTemp.ToString)))
                Else
                    picUnable.Top = 0
                End If
                sTemp = FetchString(value, picUnable.Name, "Width", 0)
                If sTemp <> "" Then
                    picUnable.Width = CInt(Val(Trim(sTemp.ToString)))
                Else
                    picUnable.Width = 1
                End If
                ' A missing Height key is the one that also hides the button, so a button can be
                ' left out of a skin by omitting that key.
                sTemp = FetchString(value, picUnable.Name, "Height", 0)
                If sTemp <> "" Then
                    picUnable.Height = CInt(Val(Trim(sTemp.ToString)))
                Else
                    picUnable.Height = 1
                    picUnable.Visible = False
                End If
                ' BackColor is also an OLE color value. When the key is absent, the fixed &HCECECE
                ' value is used.
                sTemp = FetchString(value, picUnable.Name, "BackColor", 0)
                If sTemp <> "" Then
                    picUnable.BackColor = ColorTranslator.FromOle(CInt(Val(Trim(sTemp.ToString))))
                Else
                    picUnable.BackColor = ColorTranslator.FromOle(&HCECECE)
                End If
                ' HandleBtnBitmap is called only after the size, position and back color are set,
                ' passing the BTN_UP state.
                HandleBtnBitmap(picUnable, BTN_UP)
            Next
        Else
            ' With no ui.ulv the designer layout stays in place. The OEM model is forced to the
            ' general model, the alternate record-all button is hidden, the trigger and diagonal
            ' buttons are shown, and file-based skin loading is turned off.
            MsgBox("Not finder the ui.ulv!!!!", MsgBoxStyle.OkOnly, "Wrong")
            OEM_MODEL = GENERAL_OEM_MODEL
            cmdAllRecordC.Visible = False
            cmdTriggerOut.Visible = True
            cmdLeftTop.Visible = True
            cmdLeftBottom.Visible = True
            cmdRightTop.Visible = True
            cmdRightBottom.Visible = True
            SysInfo.ReadUIFile = False
        End If
        Exit Function
ErrorHandle:

    End Function
#End Region
#Region "Timer"


    ''' <summary>
    ''' On each tick, asks GetCameraMotionSensitivity for every camera from list position 0 to
    ''' CamCount - 1, mapping each position to its camera ID through m_iCamNo.
    ''' </summary>
    Private Sub tmrMotionSensitivity_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrMotionSensitivity.Tick
        Dim nCyc As Integer

        For nCyc = 0 To SysInfo.CamCount - 1 Step 1
            GetCameraMotionSensitivity(CInt(m_iCamNo(nCyc)))
        Next
    End Sub
#End Region
    ''' <summary>
    ''' Keeps the audio checkbox in step with the selected camera. It shows CamInfo(ID).Audio and is
    ''' enabled only when that camera supports listening; otherwise it is unchecked and disabled.
    ''' </summary>
    Private Sub cboCameraAudio_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboCameraAudio.SelectedIndexChanged
        Dim ID As Integer
        If cboCameraAudio.SelectedIndex > -1 Then
            ID = CInt(m_iCamNo(cboCameraAudio.SelectedIndex))
            If CamInfo(ID).SupportListen = True Then
                If CamInfo(ID).Audio = True Then
                    chkCameraAudio.Checked = True
                Else
                    chkCameraAudio.Checked = False
                End If
                chkCameraAudio.Enabled = True
            Else
                chkCameraAudio.Checked = False
                chkCameraAudio.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the checkbox to the selected camera. It does nothing when the combo is empty or
    ''' nothing is selected.
    ''' </summary>
    Private Sub btnApplyCameraAudio_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnApplyCameraAudio.Click
        Dim ID As Integer
        If cboCameraAudio.Items.Count > 0 Then
            If cboCameraAudio.SelectedIndex > -1 Then
                ' This check reads Cam(0).AudioDevice whatever camera is selected.
                If Cam(0).AudioDevice = True Then
                    ID = CInt(m_iCamNo(cboCameraAudio.SelectedIndex))
                    CamInfo(ID).Audio = chkCameraAudio.Checked
                    ' Turning audio on copies the flag to the live Cam object and calls
                    ' RecordChangeFile. Turning it off also clears the listen and talk flags and
                    ' stops audio talk.
                    If CamInfo(ID).Audio = True Then
                        Cam(ID).Audio = CamInfo(ID).Audio
                        Cam(ID).RecordChangeFile()
                    Else
                        Cam(ID).Audio = False
                        CamInfo(ID).IsListen = False
                        CamInfo(ID).IsTalk = False
                        Cam(ID).StopAudioTalk()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' For each camera in lvCamList, asks for credentials if needed, fetches the camera's parameter
    ''' list, and copies the name, location and MAC address into CamInfo and both list views. Row cg
    ''' in both list views is assumed to belong to camera m_iCamNo(cg).
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnRefresh.Click
        Dim ID As Integer
        Dim CmdRet As Integer
        Dim loginOK As Boolean
        Dim count As Integer
        Dim s() As String
        Dim ss As String
        Dim ni As Integer
        Dim s1 As String
        Dim sName As String
        Dim sLocation As String
        Dim cg As Integer
        Dim iEqual As Integer
        Dim Status As String
        Dim CamMacAddress As String

        ' The wait cursor is set only after this early exit, so an empty list leaves the cursor as
        ' it was.
        If lvCamList.Items.Count < 1 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        For cg = 0 To lvCamList.Items.Count - 1
            ID = CInt(m_iCamNo(cg))
            ' When OEM_MODEL is HAWKING_OEM_MODEL, the status text is read from column 2 instead
            ' of 3. In that case the location column is never written below.
            If OEM_MODEL <> HAWKING_OEM_MODEL Then
                Status = lvAllCameraStatus.Items(cg).SubItems(3).Text
            Else
                Status = lvAllCameraStatus.Items(cg).SubItems(2).Text
            End If
            ' A row showing status string 3 starts a login loop before the parameter fetch.
            ' Cancelling the dialog (SysInfo.LoginWnd False) ends the loop.
            If Status = m_sStatusString(3) Then
                loginOK = True
                Do Until loginOK = False
                    m_sLoginID = ""
                    m_sLoginPWD = ""
                    SysInfo.LoginMode = 2
                    frmLogin.m_sCameraHost = CamInfo(ID).RemoteHost
                    frmLogin.txtUserName.Text = ""
                    frmLogin.txtPwd.Text = ""
                    frmLogin.ShowDialog()
                    If SysInfo.LoginWnd = True Then
                        CamTest.RemoteHost = CamInfo(ID).RemoteHost
                        CamTest.RemotePort = CamInfo(ID).Port
                        CamTest.UserName = m_sLoginID
                        CamTest.Password = m_sLoginPWD
                        CamInfo(ID).UserName = m_sLoginID
                        CamInfo(ID).Password = m_sLoginPWD
                        Cam(ID).UserName = m_sLoginID
                        Cam(ID).Password = m_sLoginPWD
                        ' A result of -1 from CamTest.Test ends the loop with the new credentials
                        ' kept. 401 shows message 23 and prompts again, and any other result shows
                        ' message 3 and stops prompting.
                        CmdRet = CamTest.Test(CamInfo(ID).RemoteHost, CamInfo(ID).Port, m_sLoginID, m_sLoginPWD)
                        If CmdRet = -1 Then
                            loginOK = False
                        ElseIf CmdRet = 401 Then
                            'Unauthorized
                            MsgBox(m_sMessage(23), MsgBoxStyle.Exclamation)
                        Else
                            MsgBox(m_sMessage(3), MsgBoxStyle.Exclamation)
                            loginOK = False
                        End If
                    Else
                        loginOK = False
                    End If
                Loop
            End If
            ' This fetch runs for every camera, whether or not the earlier login step ran. The
            ' text "ERROR_401" starts a second prompt loop that stores the new credentials in both
            ' CamInfo and Cam before retrying.
            ss = Cam(ID).GetCGICmd("/cgi/admin/param.cgi?action=alllist")
            If ss = "ERROR_401" Then
                loginOK = True
            Else
                loginOK = False
            End If
            Do Until loginOK = False
                m_sLoginID = ""
                m_sLoginPWD = ""
                SysInfo.LoginMode = 2
                frmLogin.m_sCameraHost = CamInfo(ID).RemoteHost
                frmLogin.txtUserName.Text = ""
                frmLogin.txtPwd.Text = ""
                frmLogin.ShowDialog()
                If SysInfo.LoginWnd = True Then
                    CamInfo(ID).UserName = m_sLoginID
                    CamInfo(ID).Password = m_sLoginPWD
                    Cam(ID).UserName = m_sLoginID
                    Cam(ID).Password = m_sLoginPWD
                    ss = Cam(ID).GetCGICmd("/cgi/admin/param.cgi?action=alllist")
                    If ss = "ERROR_401" Then
                        MsgBox(m_sMessage(23), MsgBoxStyle.Exclamation)
                        loginOK = True
                    Else
                        loginOK = False
                    End If
                Else
                    loginOK = False
                End If
            Loop

            ' The response is split on carriage return only, so each piece after the first may
            ' still start with a line feed. The Mid arithmetic below copes with that.
            s = ss.Split(New Char() {Chr(13)})
            count = s.Length()
            For ni = 0 To count - 1
                s1 = s(ni)
                ' The uppercased copy is used only for matching, so key names match in any case
                ' while the values keep their original case. Contains matches the key anywhere in
                ' the line.
                s1 = s1.ToUpper()
                If s1.Contains("SERVERNAME") = True Then
                    iEqual = s(ni).IndexOf("=")
                    ' IndexOf is zero-based and Mid is one-based, so iEqual + 2 starts right after
                    ' "=". For "ServerName=Cam1", IndexOf gives 10 and Mid(s, 12) gives "Cam1". A
                    ' leading line feed left by the split shifts both by one and gives the same
                    ' result.
                    sName = Mid(s(ni), iEqual + 2)
                    ' The name is passed through TextEncode before it is stored and shown in both
                    ' list views.
                    CamInfo(ID).Name = TextEncode(sName)
                    lvCamList.Items(cg).SubItems(1).Text = CamInfo(ID).Name
                    lvAllCameraStatus.Items(cg).SubItems(1).Text = CamInfo(ID).Name
                End If
                If s1.Contains("SERVERLOCATION") = True Then
                    iEqual = s(ni).IndexOf("=")
                    sLocation = Mid(s(ni), iEqual + 2)
                    CamInfo(ID).Location = TextEncode(sLocation)
                End If
                ' This runs for every response line, not only the location line. It writes
                ' whatever CamInfo(ID).Location holds at that moment, so the stored location from
                ' before the refresh shows until the location line is reached.
                If OEM_MODEL <> HAWKING_OEM_MODEL Then
                    lvAllCameraStatus.Items(cg).SubItems(2).Text = CamInfo(ID).Location
                End If

                If s1.Contains("MACADDRESS") = True Then
                    iEqual = s(ni).IndexOf("=")
                    ' Unlike the name and location, the MAC address is stored without TextEncode.
                    CamMacAddress = Mid(s(ni), iEqual + 2)
                    CamInfo(ID).MacAddress = CamMacAddress
                End If
            Next
        Next
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Diagonal moves are sent as two single-axis commands, horizontal first and then vertical,
    ''' with Sleep(500) between them. The command results in CmdRet are not checked.
    ''' </summary>
    Private Sub cmdLeftTop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLeftTop.Click
        Dim CmdRet As String
        ' Every pan-tilt handler uses this guard: not in setting or lock mode, at least one
        ' camera, and an active camera that is assigned and supports pan-tilt. And evaluates every
        ' operand, so CamInfo(SysInfo.ActiveCam) is read even when CamCount is 0.
        If SysInfo.SettingMode = False And SysInfo.LockMode = False And SysInfo.CamCount > 0 And CamInfo(SysInfo.ActiveCam).IsAssign = True And CamInfo(SysInfo.ActiveCam).SupportPT = True Then
            ' RS-485 cameras get rs485ctl.cgi moves at Speed=6 with no stop first. Other cameras
            ' use ptctrl.cgi.
            If CamInfo(SysInfo.ActiveCam).SupportRS485 = True Then
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/rs485ctl.cgi?action=move&Cmd=left&Speed=6")
                Sleep(500)
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/rs485ctl.cgi?action=move&Cmd=up&Speed=6")
            Else
                ' On the ptctrl path a stop is sent first and the handler waits with Sleep(250),
                ' so the new direction does not run on top of a move already in progress.
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=stop")
                Sleep(250)
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=left")
                Sleep(500)
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=up")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Single-axis handlers such as this one send one move, preceded on the ptctrl path by the same
    ''' stop and Sleep(250).
    ''' </summary>
    Private Sub cmdTop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTop.Click
        Dim CmdRet As String

        If SysInfo.SettingMode = False And SysInfo.LockMode = False And SysInfo.CamCount > 0 And CamInfo(SysInfo.ActiveCam).IsAssign = True And CamInfo(SysInfo.ActiveCam).SupportPT = True Then
            If CamInfo(SysInfo.ActiveCam).SupportRS485 = True Then
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/rs485ctl.cgi?action=move&Cmd=up&Speed=6")
            Else
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=stop")
                Sleep(250)
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=up")
            End If
        End If
    End Sub

    Private Sub cmdRightTop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRightTop.Click
        Dim CmdRet As String

        If SysInfo.SettingMode = False And SysInfo.LockMode = False And SysInfo.CamCount > 0 And CamInfo(SysInfo.ActiveCam).IsAssign = True And CamInfo(SysInfo.ActiveCam).SupportPT = True Then
            If CamInfo(SysInfo.ActiveCam).SupportRS485 = True Then
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/rs485ctl.cgi?action=move&Cmd=right&Speed=6")
                Sleep(500)
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/rs485ctl.cgi?action=move&Cmd=up&Speed=6")
            Else
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=stop")
                Sleep(250)
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=right")
                Sleep(500)
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=up")
            End If
        End If
    End Sub

    Private Sub cmdLeft_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLeft.Click
        Dim CmdRet As String

        If SysInfo.SettingMode = False And SysInfo.LockMode = False And SysInfo.CamCount > 0 And CamInfo(SysInfo.ActiveCam).IsAssign = True And CamInfo(SysInfo.ActiveCam).SupportPT = True Then
            If CamInfo(SysInfo.ActiveCam).SupportRS485 = True Then
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/rs485ctl.cgi?action=move&Cmd=left&Speed=6")
            Else
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=stop")
                Sleep(250)
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=left")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Home follows the single-axis pattern, with Cmd=home on both the RS-485 and ptctrl paths.
    ''' </summary>
    Private Sub cmdHome_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHome.Click
        Dim CmdRet As String

        If SysInfo.SettingMode = False And SysInfo.LockMode = False And SysInfo.CamCount > 0 And CamInfo(SysInfo.ActiveCam).IsAssign = True And CamInfo(SysInfo.ActiveCam).SupportPT = True Then
            If CamInfo(SysInfo.ActiveCam).SupportRS485 = True Then
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/rs485ctl.cgi?action=move&Cmd=home&Speed=6")
            Else
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=stop")
                Sleep(250)
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=home")
            End If
        End If
    End Sub

    Private Sub cmdRight_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRight.Click
        Dim CmdRet As String

        If SysInfo.SettingMode = False And SysInfo.LockMode = False And SysInfo.CamCount > 0 And CamInfo(SysInfo.ActiveCam).IsAssign = True And CamInfo(SysInfo.ActiveCam).SupportPT = True Then
            If CamInfo(SysInfo.ActiveCam).SupportRS485 = True Then
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/rs485ctl.cgi?action=move&Cmd=right&Speed=6")
            Else
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=stop")
                Sleep(250)
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=right")
            End If
        End If
    End Sub

    Private Sub cmdLeftBottom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLeftBottom.Click
        Dim CmdRet As String

        If SysInfo.SettingMode = False And SysInfo.LockMode = False And SysInfo.CamCount > 0 And CamInfo(SysInfo.ActiveCam).IsAssign = True And CamInfo(SysInfo.ActiveCam).SupportPT = True Then
            If CamInfo(SysInfo.ActiveCam).SupportRS485 = True Then
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/rs485ctl.cgi?action=move&Cmd=left&Speed=6")
                Sleep(500)
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/rs485ctl.cgi?action=move&Cmd=down&Speed=6")
            Else
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=stop")
                Sleep(250)
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=left")
                Sleep(500)
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=down")
            End If
        End If
    End Sub

    Private Sub cmdBottom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBottom.Click
        Dim CmdRet As String

        If SysInfo.SettingMode = False And SysInfo.LockMode = False And SysInfo.CamCount > 0 And CamInfo(SysInfo.ActiveCam).IsAssign = True And CamInfo(SysInfo.ActiveCam).SupportPT = True Then
            If CamInfo(SysInfo.ActiveCam).SupportRS485 = True Then
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/rs485ctl.cgi?action=move&Cmd=down&Speed=6")
            Else
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=stop")
                Sleep(250)
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=down")
            End If
        End If
    End Sub

    Private Sub cmdRightBottom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRightBottom.Click
        Dim CmdRet As String

        If SysInfo.SettingMode = False And SysInfo.LockMode = False And SysInfo.CamCount > 0 And CamInfo(SysInfo.ActiveCam).IsAssign = True And CamInfo(SysInfo.ActiveCam).SupportPT = True Then
            If CamInfo(SysInfo.ActiveCam).SupportRS485 = True Then
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/rs485ctl.cgi?action=move&Cmd=right&Speed=6")
                Sleep(500)
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/rs485ctl.cgi?action=move&Cmd=down&Speed=6")
            Else
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=stop")
                Sleep(250)
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=right")
                Sleep(500)
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=down")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends autopatrol through ptctrl.cgi after the usual stop and pause.
    ''' </summary>
    Private Sub cmdSwing_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSwing.Click
        Dim CmdRet As String

        If SysInfo.SettingMode = False And SysInfo.LockMode = False And SysInfo.CamCount > 0 And CamInfo(SysInfo.ActiveCam).IsAssign = True And CamInfo(SysInfo.ActiveCam).SupportPT = True Then
            ' For RS-485 cameras this branch sends nothing, so the swing button has no effect on
            ' them.
            If CamInfo(SysInfo.ActiveCam).SupportRS485 = True Then
            Else
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=stop")
                Sleep(250)
                CmdRet = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/ptctrl.cgi?action=move&Cmd=autopatrol")
            End If
        End If
    End Sub
End Class
