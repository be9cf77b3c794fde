' Handles the main form's record, trigger-out and audio buttons for the active camera, plus a
' clock timer, profile save and load, settings-tree navigation, adding date schedules and choosing
' a recording folder. Each button's Click performs the action, and its mouse handlers repaint it
' through HandleBtnBitmap. A button is gray in setting mode, in lock mode or with no cameras;
' otherwise it shows a pressed or raised image that mirrors a flag on the camera. All handlers
' share the SysInfo, CamInfo and Cam arrays, indexed by SysInfo.ActiveCam or through the slot map
' m_iCamNo. Loading a profile stops every camera, resets all per-camera state, reads the file,
' then lists, configures and plays each camera in turn.
Option Strict Off
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Recoding feature"

    ''' <summary>
    ''' Toggles recording on the active camera. Stopping also checks whether all-record mode still
    ''' has any camera recording. Starting needs record space, and then either a successful recycle
    ''' or free folder space.
    ''' </summary>
    Private Sub cmdRecord_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRecord.Click
        Dim bHaveRecord As Boolean
        Dim I As Integer

        ' The same three conditions gray the button in every mouse handler below, so a click that
        ' does nothing always matches a gray button.
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then Exit Sub

        ' An unassigned active camera makes the click a no-op, with no message and no repaint.
        If CamInfo(SysInfo.ActiveCam).IsAssign Then
            If CamInfo(SysInfo.ActiveCam).IsRecord Then
                CamStopRecord(SysInfo.ActiveCam, 0, 0, 0)
                ' BTN_OVER rather than BTN_UP, because the pointer is still on the button;
                ' MouseLeave later switches it to BTN_UP.
                HandleBtnBitmap(cmdRecord, BTN_OVER)

                bHaveRecord = False
                ' Scans only the first CamCount slots through m_iCamNo and stops at the first
                ' assigned camera still recording. For example, with CamCount 3 and slot 1
                ' recording, the loop ends at I = 1 and all-record mode stays on.
                If SysInfo.IsAllRecord Then
                    For I = 0 To SysInfo.CamCount - 1
                        If CamInfo(m_iCamNo(I)).IsAssign Then
                            If CamInfo(m_iCamNo(I)).IsRecord Then
                                bHaveRecord = True
                                Exit For
                            End If
                        End If
                    Next I

                    ' Uses the same rule as tmrTime_Tick: all-record mode is switched off and its
                    ' button raised once no assigned camera records.
                    If Not bHaveRecord Then
                        SysInfo.IsAllRecord = False
                        HandleBtnBitmap(cmdAllRecord, BTN_UP)
                    End If
                End If

            Else
                ' When the space check fails, the user gets message 14 and the camera's status
                ' line shows "DiskFull"; recording is not started.
                If CheckOneCameraRecordSpace(SysInfo.ActiveCam) Then

                    ' With recycling enabled, recording starts only if DoRecycle returns True.
                    ' Without it, the folder-space result must be positive. A failed recycle or
                    ' zero space leaves the button unchanged and shows no message.
                    If CamInfo(SysInfo.ActiveCam).EnableRecycle Then
                        If DoRecycle(SysInfo.ActiveCam, 0) Then
                            CamStartRecord(SysInfo.ActiveCam, 0, 0, 0)
                            HandleBtnBitmap(cmdRecord, BTN_DOWNOVER)
                        End If
                    Else
                        If CheckOneCameraFolderSpace(SysInfo.ActiveCam) > 0 Then
                            CamStartRecord(SysInfo.ActiveCam, 0, 0, 0)
                            HandleBtnBitmap(cmdRecord, BTN_DOWNOVER)
                        End If
                    End If
                Else
                    MsgBox(m_sMessage(14), MsgBoxStyle.Information)
                    PutStatusText(CamInfo(SysInfo.ActiveCam).Index, "Record", "DiskFull")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' MouseDown and MouseUp only force the gray image when the button is disabled. Otherwise they
    ''' leave the image alone, and Click and the hover or leave handlers set it.
    ''' </summary>
    Private Sub cmdRecord_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdRecord.MouseDown
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
            HandleBtnBitmap(cmdRecord, BTN_GRAY)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Hovering shows BTN_DOWNOVER while the active camera records and BTN_OVER otherwise;
    ''' MouseLeave uses BTN_DOWN and BTN_UP for the same two states.
    ''' </summary>
    Private Sub cmdRecord_MouseHover(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmdRecord.MouseHover

        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
            HandleBtnBitmap(cmdRecord, BTN_GRAY)
            Exit Sub
        End If

        If CamInfo(SysInfo.ActiveCam).IsRecord Then
            HandleBtnBitmap(cmdRecord, BTN_DOWNOVER)
        Else
            HandleBtnBitmap(cmdRecord, BTN_OVER)
        End If
    End Sub

    Private Sub cmdRecord_MouseLeave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmdRecord.MouseLeave

        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
            HandleBtnBitmap(cmdRecord, BTN_GRAY)
            Exit Sub
        End If

        If CamInfo(SysInfo.ActiveCam).IsRecord Then
            HandleBtnBitmap(cmdRecord, BTN_DOWN)
        Else
            HandleBtnBitmap(cmdRecord, BTN_UP)
        End If
    End Sub

    Private Sub cmdRecord_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdRecord.MouseUp

        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
            HandleBtnBitmap(cmdRecord, BTN_GRAY)
            Exit Sub
        End If

    End Sub

#End Region

#Region "Trigger out"

    ''' <summary>
    ''' Toggles the camera's TriggerOut0 GPIO line through a CGI parameter update and flips the
    ''' cached TriggerOut flag. The flag changes whatever GetCGICmd returns in sReturn. Click itself
    ''' never repaints; the image follows the flag through the mouse handlers.
    ''' </summary>
    Private Sub cmdTriggerOut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTriggerOut.Click
        Dim sReturn As String

        ' Every condition must hold: not in setting or lock mode, at least one camera, and the
        ' active camera assigned and supporting trigger out.
        If Not SysInfo.SettingMode And Not SysInfo.LockMode And SysInfo.CamCount > 0 And CamInfo(SysInfo.ActiveCam).IsAssign And CamInfo(SysInfo.ActiveCam).SupportTriggerOut Then

            ' The cached flag decides the direction: True is taken to mean the line is high, so
            ' the next click sends low, and the reverse.
            If CamInfo(SysInfo.ActiveCam).TriggerOut Then
                sReturn = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=low")
                CamInfo(SysInfo.ActiveCam).TriggerOut = False
            Else
                sReturn = Cam(SysInfo.ActiveCam).GetCGICmd("/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=high")
                CamInfo(SysInfo.ActiveCam).TriggerOut = True
            End If

        End If

    End Sub

    Private Sub cmdTriggerOut_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdTriggerOut.MouseDown

        ' Unlike the record button, trigger out is also gray for an unassigned camera or one
        ' without trigger-out support.
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportTriggerOut Then
            HandleBtnBitmap(cmdTriggerOut, BTN_GRAY)
            Exit Sub
        End If

        ' MouseDown, MouseUp and MouseHover all show the hovered image, pressed when the line is
        ' high. MouseLeave shows the plain pressed or raised image instead.
        If CamInfo(SysInfo.ActiveCam).TriggerOut Then
            HandleBtnBitmap(cmdTriggerOut, BTN_DOWNOVER)
        Else
            HandleBtnBitmap(cmdTriggerOut, BTN_OVER)
        End If

    End Sub

    Private Sub cmdTriggerOut_MouseHover(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmdTriggerOut.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportTriggerOut Then
            HandleBtnBitmap(cmdTriggerOut, BTN_GRAY)
            Exit Sub
        End If

        If CamInfo(SysInfo.ActiveCam).TriggerOut Then
            HandleBtnBitmap(cmdTriggerOut, BTN_DOWNOVER)
        Else
            HandleBtnBitmap(cmdTriggerOut, BTN_OVER)
        End If
    End Sub

    Private Sub cmdTriggerOut_MouseLeave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmdTriggerOut.MouseLeave

        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportTriggerOut Then
            HandleBtnBitmap(cmdTriggerOut, BTN_GRAY)
            Exit Sub
        End If

        If CamInfo(SysInfo.ActiveCam).TriggerOut Then
            HandleBtnBitmap(cmdTriggerOut, BTN_DOWN)
        Else
            HandleBtnBitmap(cmdTriggerOut, BTN_UP)
        End If

    End Sub

    Private Sub cmdTriggerOut_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdTriggerOut.MouseUp

        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Or Not CamInfo(SysInfo.ActiveCam).IsAssign Or Not CamInfo(SysInfo.ActiveCam).SupportTriggerOut Then
            HandleBtnBitmap(cmdTriggerOut, BTN_GRAY)
            Exit Sub
        End If

        If CamInfo(SysInfo.ActiveCam).TriggerOut Then
            HandleBtnBitmap(cmdTriggerOut, BTN_DOWNOVER)
        Else
            HandleBtnBitmap(cmdTriggerOut, BTN_OVER)
        End If

    End Sub

#End Region

#Region "Audio"

    ''' <summary>
    ''' Toggles listening on the active camera only when it has audio, supports listening, the form
    ''' is not in setting or lock mode, there is a camera, and it is assigned. IsListen and
    ''' Cam.FocusCamera are always set to the same value, so the two stay in step.
    ''' </summary>
    Private Sub cmdAudio_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAudio.Click

        If CamInfo(SysInfo.ActiveCam).Audio Then
            If CamInfo(SysInfo.ActiveCam).SupportListen Then
                If Not SysInfo.SettingMode And Not SysInfo.LockMode Then
                    If SysInfo.CamCount > 0 Then
                        If CamInfo(SysInfo.ActiveCam).IsAssign Then
                            If CamInfo(SysInfo.ActiveCam).IsListen Then
                                CamInfo(SysInfo.ActiveCam).IsListen = False
                                Cam(SysInfo.ActiveCam).FocusCamera = False
                                HandleBtnBitmap(cmdAudio, BTN_OVER)
                            Else
                                CamInfo(SysInfo.ActiveCam).IsListen = True
                                Cam(SysInfo.ActiveCam).FocusCamera = True
                                HandleBtnBitmap(cmdAudio, BTN_DOWNOVER)
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub cmdAudio_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdAudio.MouseDown
        ' For a camera without audio or listen support, none of the audio mouse handlers repaints,
        ' so the button keeps whatever image it last had.
        If CamInfo(SysInfo.ActiveCam).SupportListen And CamInfo(SysInfo.ActiveCam).Audio Then
            If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
                HandleBtnBitmap(cmdAudio, BTN_GRAY)
                Exit Sub
            End If

        End If

    End Sub

    Private Sub cmdAudio_MouseHover(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmdAudio.MouseHover

        If CamInfo(SysInfo.ActiveCam).SupportListen And CamInfo(SysInfo.ActiveCam).Audio Then
            If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
                HandleBtnBitmap(cmdAudio, BTN_GRAY)
                Exit Sub
            End If

            ' The pressed image needs both an assigned camera and IsListen; either one false gives
            ' the raised image.
            If CamInfo(SysInfo.ActiveCam).IsAssign And CamInfo(SysInfo.ActiveCam).IsListen Then
                HandleBtnBitmap(cmdAudio, BTN_DOWNOVER)
            Else
                HandleBtnBitmap(cmdAudio, BTN_OVER)
            End If
        End If

    End Sub

    Private Sub cmdAudio_MouseLeave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmdAudio.MouseLeave

        If CamInfo(SysInfo.ActiveCam).SupportListen And CamInfo(SysInfo.ActiveCam).Audio Then
            If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
                HandleBtnBitmap(cmdAudio, BTN_GRAY)
                Exit Sub
            End If

            If CamInfo(SysInfo.ActiveCam).IsAssign And CamInfo(SysInfo.ActiveCam).IsListen Then
                HandleBtnBitmap(cmdAudio, BTN_DOWN)
            Else
                HandleBtnBitmap(cmdAudio, BTN_UP)
            End If
        End If

    End Sub

    Private Sub cmdAudio_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdAudio.MouseUp

        If CamInfo(SysInfo.ActiveCam).SupportListen And CamInfo(SysInfo.ActiveCam).Audio Then
            If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
                HandleBtnBitmap(cmdAudio, BTN_GRAY)
                Exit Sub
            End If
        End If

    End Sub

#End Region

#Region "Time"

    ''' <summary>
    ''' Refreshes the clock label on each tick. It then repeats the all-record check from
    ''' cmdRecord_Click, so all-record mode is cleared even when recordings stop by some other path
    ''' than the record button.
    ''' </summary>
    Private Sub tmrTime_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrTime.Tick
        Dim I As Integer
        Dim bHaveRecord As Boolean


        ' Option Strict Off lets the Date convert implicitly to text in the current culture's
        ' format.
        lblTime.Text = Now

        bHaveRecord = False
        If SysInfo.IsAllRecord Then
            For I = 0 To SysInfo.CamCount - 1
                If CamInfo(m_iCamNo(I)).IsAssign Then
                    If CamInfo(m_iCamNo(I)).IsRecord Then
                        bHaveRecord = True
                        Exit For
                    End If
                End If
            Next I

            If Not bHaveRecord Then
                SysInfo.IsAllRecord = False
                HandleBtnBitmap(cmdAllRecord, BTN_UP)
            End If
        End If

    End Sub

#End Region

#Region "Load and save"

    Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click

        ' A return of -1 is treated as success; any other value shows message 5.
        If WriteCameraSettingFile() <> -1 Then MsgBox(m_sMessage(5), MsgBoxStyle.Exclamation)

    End Sub

    ''' <summary>
    ''' The chosen path becomes SysInfo.Profile before the write. The path and the label both keep
    ''' the new name even when the write reports failure.
    ''' </summary>
    Private Sub btnSaveAs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSaveAs.Click

        SaveFileDialog.Filter = "INI File(*.ini)|*.ini"
        SaveFileDialog.FileName = "Temp.ini"

        If SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SysInfo.Profile = SaveFileDialog.FileName

            If WriteCameraSettingFile() <> -1 Then MsgBox(m_sMessage(5), MsgBoxStyle.Exclamation)
            lblProfile.Text = SysInfo.Profile
        End If

    End Sub

    ''' <summary>
    ''' Loads a profile. It validates the file first, then stops and resets all cameras, reads the
    ''' settings, and finally restarts each configured camera.
    ''' </summary>
    Private Sub btnLoad_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnLoad.Click
        Dim I, R As Integer


        OpenFileDialog.Filter = "INI File(*.ini)|*.ini"
        OpenFileDialog.FileName = "Temp.ini"

        If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' Validation runs before any camera is stopped, so a rejected file leaves the running
            ' cameras alone. -1 continues; 0 and 1 show message 15; 2 shows message 16; any other
            ' value also continues.
            R = TestCameraSettingFile(OpenFileDialog.FileName)

            Select Case R
                Case -1

                Case 0
                    MsgBox(m_sMessage(15), MsgBoxStyle.Exclamation)
                    Exit Sub

                Case 1
                    MsgBox(m_sMessage(15), MsgBoxStyle.Exclamation)
                    Exit Sub

                Case 2
                    MsgBox(m_sMessage(16), MsgBoxStyle.Exclamation)
                    Exit Sub

            End Select

            ' Stops every slot up to MAX_NUMBER_OF_CAMERAS, not just the CamCount in use, since
            ' the old profile may have used a different count.
            For I = 0 To MAX_NUMBER_OF_CAMERAS - 1
                CamStop(I)
            Next


            ' Sleep blocks the UI thread for one second; the wait cursor is the only feedback
            ' during that time.
            Me.Cursor = Cursors.WaitCursor
            Sleep(1000)
            Me.Cursor = Cursors.Default

            For I = 0 To MAX_NUMBER_OF_CAMERAS - 1
                ClearCamera(I)
                m_iCamNo(I) = I
                CamInfo(I).Index = I

                m_iTotalDatesSch(I) = 0
            Next I

            ' Both schedule arrays are flat, with a fixed block per camera. There are
            ' MAX_NUMBER_OF_DATES date pairs per camera and MAX_NUMBER_OF_DAYS × 7 day flags per
            ' camera. For example, 10 dates and 4 cameras give date indices 0 to 39.
            For I = 0 To MAX_NUMBER_OF_DATES * MAX_NUMBER_OF_CAMERAS - 1
                m_dStartDate(I) = Now
                m_dStopDate(I) = Now
            Next I
            For I = 0 To MAX_NUMBER_OF_DAYS * 7 * MAX_NUMBER_OF_CAMERAS - 1
                m_bDaysSch(I) = False
            Next I

            lvAllCameraStatus.Items.Clear()
            lvCamList.Items.Clear()

            ' ReadCameraSettingFile takes no argument, so the profile path must be stored before
            ' the call.
            SysInfo.Profile = OpenFileDialog.FileName
            R = ReadCameraSettingFile()

            ' -1 is success; 0 fails silently; 1 shows message 15; 2 and 3 show message 16. On any
            ' failure the cameras stay stopped and the lists stay empty, although SysInfo.Profile
            ' already names the new file.
            Select Case R
                Case -1
                    lblProfile.Text = SysInfo.Profile

                    If SysInfo.CamCount > 0 Then
                        ' For each camera, it first adds the camera to the lists, then copies
                        ' connection settings, and only then starts playback, so the host and
                        ' credentials are set before playing. The 100 ms pause per camera blocks
                        ' the UI, about 0.4 s for four cameras.
                        For I = 0 To SysInfo.CamCount - 1

                            ListCamera(I)


                            PutSettingToCamera(I)

                            CamPlay(I)

                            Sleep(100)
                        Next I
                    End If

                Case 0

                Case 1
                    MsgBox(m_sMessage(15), MsgBoxStyle.Exclamation)

                Case 2
                    MsgBox(m_sMessage(16), MsgBoxStyle.Exclamation)

                Case 3
                    MsgBox(m_sMessage(16), MsgBoxStyle.Exclamation)

            End Select


        End If


    End Sub

    ''' <summary>
    ''' Copies the connection, recording and credential settings from CamInfo and SysInfo onto the
    ''' camera control. The proxy address, port and bypass setting are copied, but the proxy is
    ''' always left disabled.
    ''' </summary>
    Private Sub PutSettingToCamera(ByVal iCam As Object)

        Cam(iCam).RemoteHost = CamInfo(iCam).RemoteHost
        Cam(iCam).RemotePort = CamInfo(iCam).Port
        Cam(iCam).RecFileSize = SysInfo.FileSize
        Cam(iCam).EnableProxyServer = False
        Cam(iCam).ProxyServerAddress = SysInfo.ProxyServerHost
        Cam(iCam).ProxyServerPort = SysInfo.ProxyServerPort
        Cam(iCam).BypassLocalIP = SysInfo.BypassLocalIP
        Cam(iCam).UserName = CamInfo(iCam).UserName
        Cam(iCam).Password = CamInfo(iCam).Password

        ' Stream type 0 is chosen when MPEG-4 is supported and 1 otherwise. The cached value and
        ' the control are set together so they match.
        If CamInfo(iCam).SupportMPEG4 Then
            CamInfo(iCam).VideoStreamType = 0
            Cam(iCam).VideoStreamType = 0
        Else
            CamInfo(iCam).VideoStreamType = 1
            Cam(iCam).VideoStreamType = 1
        End If
    End Sub

#End Region

#Region "Tree view"

    ''' <summary>
    ''' Picks a settings page by comparing the selected node's text, first match wins. Most pages
    ''' compare against m_sNodeString entries, but Tools, Proxy, SMS and Audio compare against fixed
    ''' English text. Text that matches nothing changes no page.
    ''' </summary>
    Private Sub tvSetting_AfterSelect(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles tvSetting.AfterSelect
        Dim sSelect As String

        sSelect = eventArgs.Node.Text

        If sSelect = m_sNodeString(0) Then
            PageOfCameraList()
        ElseIf sSelect = m_sNodeString(2) Then
            PageOfRecord()
        ElseIf sSelect = "Tools" Then
            PageOfTools()
        ElseIf sSelect = m_sNodeString(7) Then
            PageOfOther()
        ElseIf sSelect = m_sNodeString(8) Then
            PageOfAbout()
        ElseIf sSelect = "Proxy Server Configuration" Then
            PageOfProxyServer()
        ElseIf sSelect = m_sNodeString(4) Then
            PageOfMotion()
        ElseIf sSelect = m_sNodeString(5) Then
            PageOfEmail()
        ElseIf sSelect = "SMS Configuration" Then
            PageOfSMS()
        ElseIf sSelect = m_sNodeString(3) Then
            PageOfSchedule()
        ElseIf sSelect = m_sNodeString(6) Then
            PageOfAccount()
        ElseIf sSelect = "Audio" Then
            PageOfAudio()
        ElseIf sSelect = m_sNodeString(1) Then
            PageOfCameraConfig()
        End If


    End Sub

#End Region

#Region "Schedule"
    ''' <summary>
    ''' Adds a row to the date schedule list from the values frmAddDateSchedule leaves in the m_New*
    ''' fields. The flag is cleared before the dialog opens, so a cancelled dialog adds nothing.
    ''' When the list already holds MAX_NUMBER_OF_DATES rows, a message is shown instead.
    ''' </summary>
    Private Sub BtnAddDateSchedule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnAddDatesSchedule.Click
        Dim dStart, dStop As Date
        Dim sHour, sMinute As String


        If lvDatesSchedule.Items.Count < MAX_NUMBER_OF_DATES Then

            m_bAddNewDatesSchedule = False

            frmAddDateSchedule.ShowDialog()

            If m_bAddNewDatesSchedule Then

                ' The row label is the new row's 1-based position. Str puts a leading space before
                ' positive numbers, which Trim removes.
                lvDatesSchedule.Items.Add(Trim(Str(lvDatesSchedule.Items.Count + 1)))

                ' Pads hours and minutes to two digits; for example, hour 7 and minute 5 become
                ' "07:05:00", while 12 stays "12".
                If m_iNewStartHour > 9 Then
                    sHour = Trim(Str(m_iNewStartHour))
                Else
                    sHour = "0" & Trim(Str(m_iNewStartHour))
                End If

                If m_iNewStartMinute > 9 Then
                    sMinute = Trim(Str(m_iNewStartMinute))
                Else
                    sMinute = "0" & Trim(Str(m_iNewStartMinute))
                End If
                ' CDate parses the joined date and time text using the current culture, and the
                ' list shows the result through Date.ToString in that same culture.
                dStart = CDate(m_dNewStartDate & " " & sHour & ":" & sMinute & ":00")
                lvDatesSchedule.Items(lvDatesSchedule.Items.Count - 1).SubItems.Add(dStart.ToString)

                If m_iNewStopHour > 9 Then
                    sHour = Trim(Str(m_iNewStopHour))
                Else
                    sHour = "0" & Trim(Str(m_iNewStopHour))
                End If

                If m_iNewStopMinute > 9 Then
                    sMinute = Trim(Str(m_iNewStopMinute))
                Else
                    sMinute = "0" & Trim(Str(m_iNewStopMinute))
                End If
                dStop = CDate(m_dNewStopDate & " " & sHour & ":" & sMinute & ":00")
                lvDatesSchedule.Items(lvDatesSchedule.Items.Count - 1).SubItems.Add(dStop.ToString)

            End If

        Else
            MsgBox(m_sMessage(17), MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If
    End Sub
#End Region

#Region "Recording folder"

    ''' <summary>
    ''' Starts browsing at the application folder. It shows the chosen path and the free space on
    ''' its drive in whole megabytes, using integer division by 1048576 (1024 × 1024). For example,
    ''' 5,368,709,120 free bytes show as "5120  MB", after the leading space that Str adds.
    ''' </summary>
    Private Sub btnRecodPathBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnRecodPathBrowse.Click
        FolderDialog.SelectedPath = My.Application.Info.DirectoryPath
        If FolderDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblRecordPath.Text = FolderDialog.SelectedPath
            Dim diLogicalDisk As IO.DriveInfo = My.Computer.FileSystem.GetDriveInfo(FolderDialog.SelectedPath)
            lblFreeSpace.Text = Str(diLogicalDisk.AvailableFreeSpace \ 1048576) & "  MB"
        End If
    End Sub

#End Region

End Class
