Option Strict Off
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Form"

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        Cam = New AxULVIEWACTIVEXLib.AxULV() {Cam0, Cam1, Cam2, Cam3, Cam4, Cam5, Cam6, Cam7, Cam8, Cam9, Cam10, Cam11, Cam12, Cam13, Cam14, Cam15}
        Cambg = New Panel() {vpCam0, vpCam1, vpCam2, vpCam3, vpCam4, vpCam5, vpCam6, vpCam7, vpCam8, vpCam9, vpCam10, vpCam11, vpCam12, vpCam13, vpCam14, vpCam15}
        skCam = New AxACTIVESKINLib.AxSkinForm() {AxSkinForm0, AxSkinForm1, AxSkinForm2, AxSkinForm3, AxSkinForm4, AxSkinForm5, AxSkinForm6, AxSkinForm7, AxSkinForm8, AxSkinForm9, AxSkinForm10, AxSkinForm11, AxSkinForm12, AxSkinForm13, AxSkinForm14, AxSkinForm15}
        For i = 0 To MAX_NUMBER_OF_CAMERAS - 1
            m_iCamNo(i) = i
            CamInfo(i).Index = i
            skCam(i).SkinPath = My.Application.Info.DirectoryPath & "\Camera.skn"
        Next

        palCam.Visible = False
        palSetting.Visible = False
        palView.Visible = True

        ReadLanguageFile()
        ReadUIFile()
        ReadMainSettingFile()
        If SysInfo.Profile = "" Then SysInfo.Profile = My.Application.Info.DirectoryPath & "\Camera.ini"
        lblProfile.Text = SysInfo.Profile
        If ReadCameraSettingFile() = -1 Then
            For i = 0 To SysInfo.CamCount - 1
                ListCamera(i)
            Next
        End If

        ' One row for each half hour of the day tab.
        For i = 0 To MAX_NUMBER_OF_DAYS - 1
            lvDaysSchedule.Items.Add(Format(i \ 2, "00") & ":" & Format((i Mod 2) * 30, "00"))
        Next

        tmrScan.Interval = SysInfo.ScanDelay * 1000
        m_bFirst = True
        m_bFirstStart = True
        tmrStart.Enabled = True
        tmrTime.Enabled = True
        tmrMotionText.Enabled = True
    End Sub

    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        PutViewHWnd()
        ' A scan that was on at the last close goes on; as in cmdSetting, it needs two cameras.
        If SysInfo.ViewMode = 4 And SysInfo.CamCount < 2 Then SysInfo.ViewMode = VIEWMODE0
        ChangeViewMode(SysInfo.ViewMode)
        tmrScan.Enabled = (SysInfo.ViewMode = 4)
        RefreshViewSelectBtnStatus()
        If SysInfo.CamCount > 0 Then lvAllCameraStatus.Items(CamInfo(SysInfo.ActiveCam).Index).Selected = True
    End Sub

    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The buttons get their pictures on the first activation only.
        If m_bFirst Then
            m_bFirst = False
            LockButton(True)
            RefreshCamStatus(SysInfo.ActiveCam)
            lvAllCameraStatus.Focus()
        End If
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer

        ' Set first, so that the camera events that the stops below raise are dropped.
        m_bClose = True
        For Each oTimer As Object In components.Components
            If TypeOf oTimer Is Timer Then oTimer.Enabled = False
        Next
        For i = 0 To MAX_NUMBER_OF_CAMERAS - 1
            Cam(i).StopAudioTalk()
            Cam(i).StopAudioListen()
            Cam(i).StopRecord()
            Cam(i).StopMotionRecord()
            CamStop(i)
        Next
        WriteMainSettingFile()
    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmFullScreen.Close()
    End Sub

#End Region

#Region "Camera list"

    Private Sub btnAddCamera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCamera.Click
        If SysInfo.CamCount >= MAX_NUMBER_OF_CAMERAS Then
            MsgBox(m_sMessage(MSG_NO_SPACE_TONEWCAMERA), MsgBoxStyle.Exclamation)
        Else
            frmAddCamera.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected camera. The positions after it move up one, and its slot goes to the
    ''' last position, so m_iCamNo keeps every slot once.
    ''' </summary>
    Private Sub btnDeleteCamera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteCamera.Click
        Dim i, iPos, iCam As Integer

        If lvCamList.SelectedItems.Count < 1 Then Exit Sub
        iPos = lvCamList.SelectedItems(0).Index
        iCam = m_iCamNo(iPos)

        m_bCameraReset = True
        ClearCamera(iCam)
        lvCamList.Items.RemoveAt(iPos)
        lvAllCameraStatus.Items.RemoveAt(iPos)
        For i = iPos To 14
            m_iCamNo(i) = m_iCamNo(i + 1)
            CamInfo(m_iCamNo(i)).Index = i
        Next
        m_iCamNo(15) = iCam
        CamInfo(iCam).Index = 15
        SysInfo.CamCount = SysInfo.CamCount - 1
        If SysInfo.ActiveCam = iCam Then SysInfo.ActiveCam = m_iCamNo(0)
        m_bCameraReset = False

        ChangeViewMode(SysInfo.ViewMode)
    End Sub

    ''' <summary>
    ''' Adds the rows of the camera at list position I to both camera lists.
    ''' </summary>
    Private Sub ListCamera(ByVal I As Integer)
        lvAllCameraStatus.Items.Add(CamInfo(m_iCamNo(I)).RemoteHost)
        lvAllCameraStatus.Items(lvAllCameraStatus.Items.Count - 1).SubItems.Add(CamInfo(m_iCamNo(I)).Name)

        ' The number of sub-items depends on OEM_MODEL. "Hawking" drops the
        ' location column and "NC Monitor JP" drops the last status column.
        If OEM_MODEL <> HAWKING_OEM_MODEL Then
            lvAllCameraStatus.Items(lvAllCameraStatus.Items.Count - 1).SubItems.Add(CamInfo(m_iCamNo(I)).Location)
        End If

        lvAllCameraStatus.Items(lvAllCameraStatus.Items.Count - 1).SubItems.Add(m_sStatusString(1))
        lvAllCameraStatus.Items(lvAllCameraStatus.Items.Count - 1).SubItems.Add("")
        lvAllCameraStatus.Items(lvAllCameraStatus.Items.Count - 1).SubItems.Add("")
        lvAllCameraStatus.Items(lvAllCameraStatus.Items.Count - 1).SubItems.Add("")
        If OEM_MODEL <> MELLAZO_JP_OEM_MODEL Then
            lvAllCameraStatus.Items(lvAllCameraStatus.Items.Count - 1).SubItems.Add(m_sStatusString(8))
        End If

        lvCamList.Items.Add(CamInfo(m_iCamNo(I)).RemoteHost)
        lvCamList.Items(lvCamList.Items.Count - 1).SubItems.Add(CamInfo(m_iCamNo(I)).Name)
        lvCamList.Items(lvCamList.Items.Count - 1).SubItems.Add(CamInfo(m_iCamNo(I)).MacAddress)
    End Sub

#End Region

#Region "Camera control"

    ''' <summary>
    ''' Gives the control the camera's connection, record folders and sizes, shows it in its panel
    ''' and starts the live view.
    ''' </summary>
    Public Sub CamPlay(ByVal iCam As Integer)
        Dim sCamPath As String = SysInfo.RecordPath.TrimEnd("\"c) & "\" & CamInfo(iCam).RemoteHost & "_" & CamInfo(iCam).Port.ToString

        PutSettingToCamera(iCam)
        ' An RS485 camera steers through its RS485 port only while the camera has it enabled.
        If CamInfo(iCam).SupportRS485 Then RefreshCamRS485Status(iCam)
        Cam(iCam).TimeOut = ULX_TIMEOUT
        Cam(iCam).RecordPath = sCamPath & "\NormalRecordingFile"
        Cam(iCam).MotionRecordPath = sCamPath & "\MotionRecordingFile"
        Cam(iCam).PreviewHWND = Cambg(iCam).Handle
        Cam(iCam).Play()
    End Sub

    Public Sub CamStop(ByVal iCam As Integer)
        Cam(iCam).Stop()
    End Sub

    ''' <summary>
    ''' iType 0 is manual, 1 schedule and 2 motion recording; motion goes into MotionRecordPath, the
    ''' other two share the normal recording.
    ''' </summary>
    Public Sub CamStartRecord(ByVal iCam As Integer, ByVal iType As Integer, ByVal iParam1 As Integer, ByVal iParam2 As Integer)
        Select Case iType
            Case 0
                CamInfo(iCam).IsRecord = True
                Cam(iCam).StartRecord()
            Case 1
                CamInfo(iCam).IsScheduleRecord = True
                Cam(iCam).StartRecord()
            Case 2
                CamInfo(iCam).IsMotionRecord = True
                Cam(iCam).StartMotionRecord()
        End Select
        PutStatusText(CamInfo(iCam).Index, "Record", "On")
    End Sub

    ''' <summary>
    ''' The normal recording goes on while the other of manual and schedule recording still needs
    ''' it.
    ''' </summary>
    Public Sub CamStopRecord(ByVal iCam As Integer, ByVal iType As Integer, ByVal iParam1 As Integer, ByVal iParam2 As Integer)
        Select Case iType
            Case 0
                CamInfo(iCam).IsRecord = False
            Case 1
                CamInfo(iCam).IsScheduleRecord = False
            Case 2
                CamInfo(iCam).IsMotionRecord = False
                Cam(iCam).StopMotionRecord()
        End Select
        If iType <> 2 And Not CamInfo(iCam).IsRecord And Not CamInfo(iCam).IsScheduleRecord Then
            Cam(iCam).StopRecord()
        End If
    End Sub

#End Region

#Region "View"

    ''' <summary>
    ''' Modes 0 to 3 show 1, 4, 9 or 16 cameras from the page that holds the active camera; mode 4,
    ''' the scan, shows the camera at ScanIndex alone.
    ''' </summary>
    Public Sub ChangeViewMode(ByVal iMode As Integer)
        Select Case iMode
            Case VIEWMODE0 To VIEWMODE3
                ViewLayout(SysInfo.ActiveCam, iMode + 1)
            Case 4
                ViewLayout(m_iCamNo(SysInfo.ScanIndex), 1)
        End Select
        PutActiveBorder(SysInfo.ActiveCam)
    End Sub

    ''' <summary>
    ''' Lays out iColumns x iColumns panels over palView: the page of that many list positions that
    ''' holds iCam, mapped to slots through m_iCamNo. A page past position 15 wraps to 0, so the
    ''' 9-camera page at 9 shows positions 9 to 15, 0 and 1.
    ''' </summary>
    Private Sub ViewLayout(ByVal iCam As Integer, ByVal iColumns As Integer)
        Dim i, iNewNo, iStart As Integer
        Dim iNewWidth As Integer = palView.ClientSize.Width \ iColumns
        Dim iNewHeight As Integer = palView.ClientSize.Height \ iColumns

        For i = 0 To MAX_NUMBER_OF_CAMERAS - 1
            Cambg(i).Visible = False
        Next
        iStart = (CamInfo(iCam).Index \ (iColumns * iColumns)) * iColumns * iColumns
        For i = 0 To iColumns * iColumns - 1
            iNewNo = m_iCamNo((iStart + i) Mod 16)
            Cambg(iNewNo).SetBounds((i Mod iColumns) * iNewWidth, (i \ iColumns) * iNewHeight, iNewWidth, iNewHeight)
            CamInfo(iNewNo).PrevViewWidth = iNewWidth
            CamInfo(iNewNo).PrevViewHeight = iNewHeight
            Cam(iNewNo).PreviewWidth = iNewWidth
            Cam(iNewNo).PreviewHeight = iNewHeight
            Cambg(iNewNo).Visible = True
        Next
    End Sub

    ''' <summary>
    ''' Highlights the frame of iCam; the single view and the scan show no highlight. As in
    ''' frmFullScreen, talk stops on the camera that was active before, and only the active camera
    ''' can keep the sound.
    ''' </summary>
    Public Sub PutActiveBorder(ByVal iCam As Integer)
        Dim i As Integer
        Dim szActive As String

        If m_bBypassActive Then
            m_bBypassActive = False
            Exit Sub
        End If

        For i = 0 To MAX_NUMBER_OF_CAMERAS - 1
            If i = iCam And SysInfo.ViewMode <> VIEWMODE0 And SysInfo.ViewMode <> 4 Then
                szActive = "BgColor 255 -"
            Else
                szActive = "BgColor 0 -"
            End If
            skCam(i).SkinObject.FindObject("Top").ExecuteScript(szActive)
            skCam(i).SkinObject.FindObject("Bottom").ExecuteScript(szActive)
            skCam(i).SkinObject.FindObject("Left").ExecuteScript(szActive)
            skCam(i).SkinObject.FindObject("Right").ExecuteScript(szActive)

            If i = iCam Then
                If i <> SysInfo.LastActiveCam Then Cam(SysInfo.LastActiveCam).StopAudioTalk()
                Cam(i).FocusCamera = CamInfo(i).IsListen
            Else
                Cam(i).FocusCamera = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Points every camera's preview back at frmMain's panels.
    ''' </summary>
    Public Sub PutViewHWnd()
        Dim i As Integer
        For i = 0 To MAX_NUMBER_OF_CAMERAS - 1
            Cam(i).PreviewHWND = Cambg(i).Handle
        Next
    End Sub

    ''' <summary>
    ''' Draws the view-select buttons for the current mode: the chosen layout latched, the others as
    ''' their MouseLeave handlers draw them; in the scan the paging buttons are grey.
    ''' </summary>
    Private Sub RefreshViewSelectBtnStatus()
        Dim i As Integer
        Dim picMode() As PictureBox = {cmdViewMode1, cmdViewMode4, cmdViewMode9, cmdViewMode16}

        For i = 0 To 3
            If SysInfo.SettingMode Or SysInfo.LockMode Then
                HandleBtnBitmap(picMode(i), BTN_GRAY)
            ElseIf i = SysInfo.ViewMode Then
                HandleBtnBitmap(picMode(i), BTN_DOWN)
            Else
                HandleBtnBitmap(picMode(i), BTN_UP)
            End If
        Next
        cmdViewModeFull_MouseLeave(cmdViewModeFull, EventArgs.Empty)
        cmdScan_MouseLeave(cmdScan, EventArgs.Empty)
        cmdPrev_MouseLeave(cmdPrev, EventArgs.Empty)
        cmdNext_MouseLeave(cmdNext, EventArgs.Empty)
        If SysInfo.ViewMode = 4 Then
            HandleBtnBitmap(cmdPrev, BTN_GRAY)
            HandleBtnBitmap(cmdNext, BTN_GRAY)
        End If
    End Sub

    ''' <summary>
    ''' Draws the active camera's buttons from its flags, by the rules of their MouseLeave handlers;
    ''' listen and talk are grey for a camera without them, as LockButton draws them.
    ''' </summary>
    Private Sub RefreshCamStatus(ByVal iCam As Integer)
        Dim e As EventArgs = EventArgs.Empty

        cmdRecord_MouseLeave(cmdRecord, e)
        cmdTriggerOut_MouseLeave(cmdTriggerOut, e)
        cmdLeftTop_MouseLeave(cmdLeftTop, e)
        cmdTop_MouseLeave(cmdTop, e)
        cmdRightTop_MouseLeave(cmdRightTop, e)
        cmdLeft_MouseLeave(cmdLeft, e)
        cmdHome_MouseLeave(cmdHome, e)
        cmdRight_MouseLeave(cmdRight, e)
        cmdLeftBottom_MouseLeave(cmdLeftBottom, e)
        cmdBottom_MouseLeave(cmdBottom, e)
        cmdRightBottom_MouseLeave(cmdRightBottom, e)
        cmdSwing_MouseLeave(cmdSwing, e)
        If CamInfo(iCam).SupportListen And CamInfo(iCam).Audio And CamInfo(iCam).IsAssign Then
            cmdAudio_MouseLeave(cmdAudio, e)
        Else
            HandleBtnBitmap(cmdAudio, BTN_GRAY)
        End If
        If CamInfo(iCam).SupportTalk And CamInfo(iCam).Audio And CamInfo(iCam).IsAssign Then
            cmdTalk_MouseLeave(cmdTalk, e)
        Else
            HandleBtnBitmap(cmdTalk, BTN_GRAY)
        End If
    End Sub

#End Region

#Region "Settings pages"

    Private Sub PageOfCameraList()
        palCameraList.Visible = True
        palRecord.Visible = False
        palAbout.Visible = False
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
        lblProfile.Text = SysInfo.Profile
    End Sub

    Private Sub PageOfRecord()
        Dim i As Integer
        Dim chkRecycle() As CheckBox = {chkRecycle1, chkRecycle2, chkRecycle3, chkRecycle4, chkRecycle5, chkRecycle6, chkRecycle7, chkRecycle8, chkRecycle9, chkRecycle10, chkRecycle11, chkRecycle12, chkRecycle13, chkRecycle14, chkRecycle15, chkRecycle16}

        palCameraList.Visible = False
        palRecord.Visible = True
        palAbout.Visible = False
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

        lblRecordPath.Text = SysInfo.RecordPath
        ' The file sizes in MB that a recording file may reach.
        If cboFileSize.Items.Count = 0 Then cboFileSize.Items.AddRange(New Object() {1, 5, 10, 20, 50, 100})
        cboFileSize.SelectedItem = SysInfo.FileSize
        ' A stored size outside nudRecycleSize's range goes back to its minimum, which it would
        ' otherwise throw on.
        If SysInfo.RecycleSize < nudRecycleSize.Minimum Or SysInfo.RecycleSize > nudRecycleSize.Maximum Then
            SysInfo.RecycleSize = nudRecycleSize.Minimum
        End If
        nudRecycleSize.Value = SysInfo.RecycleSize
        For i = 0 To MAX_NUMBER_OF_CAMERAS - 1
            chkRecycle(i).Enabled = i < SysInfo.CamCount
            chkRecycle(i).Checked = i < SysInfo.CamCount AndAlso CamInfo(m_iCamNo(i)).EnableRecycle
        Next
        lblFreeSpace.Text = Str(My.Computer.FileSystem.GetDriveInfo(SysInfo.RecordPath).AvailableFreeSpace \ 1048576) & "  MB"
    End Sub

    Private Sub PageOfAudio()
        Dim i As Integer

        palCameraList.Visible = False
        palRecord.Visible = False
        palAbout.Visible = False
        palTools.Visible = False
        palOther.Visible = False
        palProxy.Visible = False
        palMotion.Visible = False
        palEMail.Visible = False
        palSMS.Visible = False
        palSchedule.Visible = False
        palAccount.Visible = False
        palAudio.Visible = True
        palCameraConfig.Visible = False

        cboCameraAudio.Items.Clear()
        For i = 0 To SysInfo.CamCount - 1
            cboCameraAudio.Items.Add(m_sCameraString & Trim(i + 1) & " " & CamInfo(m_iCamNo(i)).RemoteHost & " " & CamInfo(m_iCamNo(i)).Name)
        Next i
        cboCameraAudio.Enabled = SysInfo.CamCount > 0
        chkCameraAudio.Enabled = SysInfo.CamCount > 0
        btnApplyCameraAudio.Enabled = SysInfo.CamCount > 0
        If SysInfo.CamCount > 0 Then cboCameraAudio.SelectedIndex = 0
    End Sub

#End Region

#Region "Main setting file"

    ''' <summary>
    ''' The settings that only the Apply buttons set, kept beside the program in System.ini in the
    ''' format Camera.ini uses.
    ''' </summary>
    Public Sub WriteMainSettingFile()
        Dim gIni As String = "[System]" & vbNewLine

        gIni += PasteString("RecordPath", 1, SysInfo.RecordPath)
        gIni += PasteString("FileSize", 0, SysInfo.FileSize.ToString)
        gIni += PasteString("ReservedSpace", 0, SysInfo.ReservedSpace.ToString)
        gIni += PasteString("EnableRecycle", 2, SysInfo.EnableRecycle.ToString)
        gIni += PasteString("RecycleSize", 0, SysInfo.RecycleSize.ToString)
        gIni += PasteString("ScanDelay", 0, SysInfo.ScanDelay.ToString)
        gIni += PasteString("ViewMode", 0, SysInfo.ViewMode.ToString)
        gIni += PasteString("Profile", 1, SysInfo.Profile)
        gIni += PasteString("AdminID", 1, SysInfo.AdminID)
        gIni += PasteString("AdminPWD", 1, SysInfo.AdminPWD)
        gIni += PasteString("LoginMode", 0, SysInfo.LoginMode.ToString)
        gIni += PasteString("MailHost", 1, SysInfo.MailHost)
        gIni += PasteString("MailFrom", 1, SysInfo.MailFrom)
        gIni += PasteString("MailTo", 1, SysInfo.MailTo)
        gIni += PasteString("MailID", 1, SysInfo.MailID)
        gIni += PasteString("MailPWD", 1, SysInfo.MailPWD)
        gIni += PasteString("MailSubject", 1, SysInfo.MailSubject)
        gIni += PasteString("EnableProxyServer", 2, SysInfo.EnableProxyServer.ToString)
        gIni += PasteString("ProxyServerHost", 1, SysInfo.ProxyServerHost)
        gIni += PasteString("ProxyServerPort", 0, SysInfo.ProxyServerPort.ToString)
        gIni += PasteString("BypassLocalIP", 2, SysInfo.BypassLocalIP.ToString)
        My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & "\System.ini", gIni, False)
    End Sub

    ''' <summary>
    ''' Reads System.ini; a missing file or key gives a record folder beside the program and sizes
    ''' that let recording start.
    ''' </summary>
    Private Sub ReadMainSettingFile()
        Dim gIni As String = ""

        If My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\System.ini") Then
            gIni = My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath & "\System.ini")
        End If
        SysInfo.RecordPath = MainSetting(gIni, "RecordPath", 1, My.Application.Info.DirectoryPath & "\Record")
        SysInfo.FileSize = MainSetting(gIni, "FileSize", 0, "10")
        SysInfo.ReservedSpace = MainSetting(gIni, "ReservedSpace", 0, "0")
        SysInfo.EnableRecycle = MainSetting(gIni, "EnableRecycle", 2, "False")
        SysInfo.RecycleSize = MainSetting(gIni, "RecycleSize", 0, "1000")
        SysInfo.ScanDelay = MainSetting(gIni, "ScanDelay", 0, "2")
        SysInfo.ViewMode = MainSetting(gIni, "ViewMode", 0, "0")
        SysInfo.Profile = MainSetting(gIni, "Profile", 1, "")
        SysInfo.AdminID = MainSetting(gIni, "AdminID", 1, "")
        SysInfo.AdminPWD = MainSetting(gIni, "AdminPWD", 1, "")
        SysInfo.LoginMode = MainSetting(gIni, "LoginMode", 0, "0")
        SysInfo.MailHost = MainSetting(gIni, "MailHost", 1, "")
        SysInfo.MailFrom = MainSetting(gIni, "MailFrom", 1, "")
        SysInfo.MailTo = MainSetting(gIni, "MailTo", 1, "")
        SysInfo.MailID = MainSetting(gIni, "MailID", 1, "")
        SysInfo.MailPWD = MainSetting(gIni, "MailPWD", 1, "")
        SysInfo.MailSubject = MainSetting(gIni, "MailSubject", 1, "")
        SysInfo.EnableProxyServer = MainSetting(gIni, "EnableProxyServer", 2, "False")
        SysInfo.ProxyServerHost = MainSetting(gIni, "ProxyServerHost", 1, "")
        SysInfo.ProxyServerPort = MainSetting(gIni, "ProxyServerPort", 0, "0")
        SysInfo.BypassLocalIP = MainSetting(gIni, "BypassLocalIP", 2, "False")
    End Sub

    Private Function MainSetting(ByVal gIni As String, ByVal sID As String, ByVal nType As Integer, ByVal sDefault As String) As String
        MainSetting = Trim(FetchString(gIni, "System", sID, nType))
        If MainSetting = "" Then MainSetting = sDefault
    End Function

#End Region

End Class
