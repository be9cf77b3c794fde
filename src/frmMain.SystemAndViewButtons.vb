' Handles clicks and mouse states for the main form's system and view buttons: settings, playback,
' record-all, lock, the 4/9/16 and full-screen layouts, scan and snapshot. Each button has a Click
' handler that does the work, plus MouseDown/Hover/Leave/Up handlers that pick a bitmap through
' HandleBtnBitmap. The bitmap handlers read the same SysInfo flags the Click handler tests, so the
' button's look matches whether a click would act. SysInfo.SettingMode and SysInfo.LockMode are
' shared state that gate the actions, and ViewMode 4 means scan mode, in which tmrScan cycles
' cameras. m_iCamNo maps list positions to camera numbers, and position 0 is the camera every mode
' change falls back to.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Data.OleDb

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Toggles between the settings panel and the live view. While LockMode is set, the click does
    ''' nothing in either direction, so settings can only be entered from an unlocked screen.
    ''' </summary>
    Private Sub cmdSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetting.Click
        If SysInfo.LockMode Then
            Exit Sub
        End If

        ' Leaving setting mode hides the settings and camera panels and shows the view panel
        ' again. The flag is cleared before the view is rebuilt so the handlers called below see
        ' normal mode.
        If SysInfo.SettingMode Then
            palCam.Visible = False
            palSetting.Visible = False
            palView.Visible = True
            SysInfo.SettingMode = False
            
            ' Settings are saved before the view is rebuilt. LockButton(True) is the same call
            ' cmdLock_Click makes when unlocking, and it undoes the LockButton(False) made on
            ' entry.
            Call WriteMainSettingFile()
            Call LockButton(True)

            ' The active camera is reset to the first mapped camera, so any selection made before
            ' entering settings is not restored.
            SysInfo.LastActiveCam = m_iCamNo(0)
            SysInfo.ActiveCam = m_iCamNo(0)


            ' When the saved layout was scan mode (ViewMode 4), scanning resumes only with at
            ' least two cameras. For example, with CamCount = 1 the mode drops to VIEWMODE0, and
            ' the layout and active camera are applied directly.
            If SysInfo.ViewMode = 4 Then

                ' ScanIndex 0 makes the resumed scan start again at m_iCamNo(0), the same camera
                ' just made active.
                SysInfo.ScanIndex = 0

                If SysInfo.CamCount > 1 Then
                    tmrScan.Enabled = True
                Else
                    SysInfo.ScanMode = False
                    SysInfo.ViewMode = VIEWMODE0
                    Call ChangeViewMode(SysInfo.ViewMode)
                    Call HandleActiveCamChange(SysInfo.ActiveCam, 0)
                End If
            Else
                Call ChangeViewMode(SysInfo.ViewMode)
                Call HandleActiveCamChange(SysInfo.ActiveCam, 0)
            End If
            ' Focus goes to the camera status list, and the status and view-button bitmaps are
            ' redrawn for the new active camera and view mode.
            lvAllCameraStatus.Focus()
            Call RefreshCamStatus(SysInfo.ActiveCam)

            Call RefreshViewSelectBtnStatus()
        Else
            ' Goto Setting Mode
            If SysInfo.ViewMode = 4 Then tmrScan.Enabled = False
            ' In scan mode the timer is stopped on the line above so it cannot switch cameras
            ' behind the settings panel. The panels then swap to show only the settings.
            palCam.Visible = False
            palSetting.Visible = True
            palView.Visible = False
            SysInfo.SettingMode = True
            ' Selecting the first tree node makes the settings panel open on its first page each
            ' time.
            tvSetting.SelectedNode = tvSetting.Nodes(0)
            ' LockButton(False) is the same call used when entering lock mode.
            Call LockButton(False)
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Bitmap choice for the settings button: SettingMode is tested first, so the button shows
    ''' pressed while in settings even though LockMode is also checked.
    ''' </summary>
    Private Sub cmdSetting_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdSetting.MouseDown
        If SysInfo.SettingMode Then
            Call HandleBtnBitmap(cmdSetting, BTN_DOWNOVER)
        ElseIf SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdSetting, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdSetting, BTN_OVER)
        End If
    End Sub

    ''' <summary>
    ''' Hover uses the same states as MouseDown: pressed-over in settings, gray when locked, over
    ''' otherwise.
    ''' </summary>
    Private Sub cmdSetting_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSetting.MouseHover
        If SysInfo.SettingMode Then
            Call HandleBtnBitmap(cmdSetting, BTN_DOWNOVER)
        ElseIf SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdSetting, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdSetting, BTN_OVER)
        End If
    End Sub

    ''' <summary>
    ''' On leave, the non-hover variants are used: BTN_DOWN while in settings, BTN_UP in normal
    ''' mode.
    ''' </summary>
    Private Sub cmdSetting_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSetting.MouseLeave
        If SysInfo.SettingMode Then
            Call HandleBtnBitmap(cmdSetting, BTN_DOWN)
        ElseIf SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdSetting, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdSetting, BTN_UP)
        End If

    End Sub

    ''' <summary>
    ''' After a release in normal mode the button returns to BTN_UP rather than the hover image.
    ''' </summary>
    Private Sub cmdSetting_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdSetting.MouseUp
        If SysInfo.SettingMode Then
            Call HandleBtnBitmap(cmdSetting, BTN_DOWNOVER)
        ElseIf SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdSetting, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdSetting, BTN_UP)
        End If

    End Sub

    ''' <summary>
    ''' Opens a recording chosen by the user with SearchObj.ShellFile, starting the dialog in
    ''' SysInfo.RecordPath. The dialog fields are reset before the mode check, but the dialog is not
    ''' shown in setting or lock mode.
    ''' </summary>
    Private Sub cmdPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlay.Click
        OpenFileDialog.FileName = ""
        OpenFileDialog.InitialDirectory = SysInfo.RecordPath
        OpenFileDialog.Title = "Select a recording file to playback"

        If SysInfo.SettingMode Or SysInfo.LockMode Then Exit Sub

        ' Only AVI and JPG recordings are offered.
        OpenFileDialog.Filter = "AVI File(*.avi)|*.avi|JPG File(*.jpg)|*.jpg"
        OpenFileDialog.FilterIndex = 0

        If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The existence check means a typed name for a file that is not there does nothing.
            If My.Computer.FileSystem.FileExists(OpenFileDialog.FileName) Then
                SearchObj.ShellFile(OpenFileDialog.FileName)
            End If
        End If


    End Sub
    ''' <summary>
    ''' The playback button is gray in setting or lock mode, matching the early exit in
    ''' cmdPlay_Click.
    ''' </summary>
    Private Sub cmdPlay_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdPlay.MouseDown
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdPlay, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdPlay, BTN_DOWNOVER)
        End If
    End Sub

    Private Sub cmdPlay_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPlay.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdPlay, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdPlay, BTN_OVER)
        End If
    End Sub

    Private Sub cmdPlay_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPlay.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdPlay, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdPlay, BTN_UP)
        End If
    End Sub

    Private Sub cmdPlay_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdPlay.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdPlay, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdPlay, BTN_UP)
        End If
    End Sub

    ''' <summary>
    ''' Toggles recording on every camera. Which picture box shows the toggle state depends on the
    ''' OEM model constant, while this handler is wired only to cmdAllRecord's click.
    ''' </summary>
    Private Sub cmdAllRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAllRecord.Click
        Dim Pic As PictureBox
        If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
            Pic = cmdAllRecordC
        Else
            Pic = cmdAllRecord
        End If

        ' Besides setting and lock mode, a click is ignored when there are no cameras.
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then Exit Sub

        Dim i As Integer
        Dim IsRecord As Boolean

        ' The flag is flipped first, and the loop below applies the new state to each camera. The
        ' button image changes at once, before any camera is started or stopped.
        If SysInfo.IsAllRecord Then
            SysInfo.IsAllRecord = False
            Call HandleBtnBitmap(Pic, BTN_OVER)
        Else
            SysInfo.IsAllRecord = True
            Call HandleBtnBitmap(Pic, BTN_DOWNOVER)
        End If

        ' Positions 0 to CamCount-1 are walked, and m_iCamNo(i) gives the camera number at each
        ' position.
        For i = 0 To SysInfo.CamCount - 1

            If SysInfo.IsAllRecord Then
                ' Each camera's record space is checked separately. A camera without space is not
                ' started and its status row i shows "DiskFull", while IsAllRecord stays True for
                ' the others.
                IsRecord = CheckOneCameraRecordSpace(CInt(m_iCamNo(i)))
                If IsRecord Then
                    Call CamStartRecord(CInt(m_iCamNo(i)), 0, 0, 0)

                    ' The single-camera record button mirrors only the active camera's state.
                    If m_iCamNo(i) = SysInfo.ActiveCam Then
                        Call HandleBtnBitmap(cmdRecord, BTN_DOWN)
                    End If
                Else
                    Call PutStatusText(i, "Record", "DiskFull")
                End If

            Else
                ' Stopping has no space check and runs for every camera position.
                Call CamStopRecord(CInt(m_iCamNo(i)), 0, 0, 0)

                If m_iCamNo(i) = SysInfo.ActiveCam Then
                    Call HandleBtnBitmap(cmdRecord, BTN_UP)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' On press, the button is repainted only when the action is unavailable. In normal mode the
    ''' image is left to cmdAllRecord_Click, which sets BTN_OVER or BTN_DOWNOVER.
    ''' </summary>
    Private Sub cmdAllRecord_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdAllRecord.MouseDown
        Dim Pic As PictureBox
        If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
            Pic = cmdAllRecordC
        Else
            Pic = cmdAllRecord
        End If

        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
            If SysInfo.IsAllRecord Then
                Call HandleBtnBitmap(Pic, BTN_GRAY)
            Else
                Call HandleBtnBitmap(Pic, BTN_GRAY)
            End If
        End If

    End Sub

    ''' <summary>
    ''' When enabled, hover shows pressed-over while all-record is on and plain over while it is
    ''' off. When disabled, it is gray either way.
    ''' </summary>
    Private Sub cmdAllRecord_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAllRecord.MouseHover
        Dim Pic As PictureBox
        If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
            Pic = cmdAllRecordC
        Else
            Pic = cmdAllRecord
        End If

        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
            If SysInfo.IsAllRecord Then
                Call HandleBtnBitmap(Pic, BTN_GRAY)
            Else
                Call HandleBtnBitmap(Pic, BTN_GRAY)
            End If
        Else
            If SysInfo.IsAllRecord Then
                Call HandleBtnBitmap(Pic, BTN_DOWNOVER)
            Else
                Call HandleBtnBitmap(Pic, BTN_OVER)
            End If
        End If
    End Sub

    ''' <summary>
    ''' On leave, the image goes to BTN_DOWN or BTN_UP depending on IsAllRecord, or to gray when the
    ''' action is unavailable.
    ''' </summary>
    Private Sub cmdAllRecord_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAllRecord.MouseLeave
        Dim Pic As PictureBox
        If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
            Pic = cmdAllRecordC
        Else
            Pic = cmdAllRecord
        End If

        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
            If SysInfo.IsAllRecord Then
                Call HandleBtnBitmap(Pic, BTN_GRAY)
            Else
                Call HandleBtnBitmap(Pic, BTN_GRAY)
            End If
        Else
            If SysInfo.IsAllRecord Then
                Call HandleBtnBitmap(Pic, BTN_DOWN)
            Else
                Call HandleBtnBitmap(Pic, BTN_UP)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Like MouseDown, the release only repaints the disabled state.
    ''' </summary>
    Private Sub cmdAllRecord_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdAllRecord.MouseUp
        Dim Pic As PictureBox
        If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
            Pic = cmdAllRecordC
        Else
            Pic = cmdAllRecord
        End If

        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
            If SysInfo.IsAllRecord Then
                Call HandleBtnBitmap(Pic, BTN_GRAY)
            Else
                Call HandleBtnBitmap(Pic, BTN_GRAY)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Toggles lock mode and is ignored while in settings. Unlocking asks for a login through
    ''' frmLogin when an AdminID is set, and unlocks directly otherwise.
    ''' </summary>
    Private Sub cmdLock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLock.Click
        If SysInfo.SettingMode Then Exit Sub
        If SysInfo.LockMode Then
            If SysInfo.AdminID <> "" Then
                ' LoginWnd is cleared before the modal dialog, so only a True value set while the
                ' dialog ran counts as a successful login. A stale True from an earlier login
                ' cannot unlock.
                SysInfo.LoginMode = 0
                SysInfo.LoginWnd = False
                ' The login fields are emptied so earlier credentials are not shown again.
                frmLogin.txtUserName.Text = ""
                frmLogin.txtPwd.Text = ""
                ' After an unlock, the next cmdLock_MouseUp runs in normal mode. This flag makes
                ' it skip its BTN_OVER repaint once, so the BTN_UP set below stays.
                m_bBypassButton = True
                frmLogin.ShowDialog()
                If SysInfo.LoginWnd Then
                    SysInfo.LockMode = False
                    Call LockButton(True)
                    lvAllCameraStatus.Focus()
                    Call RefreshViewSelectBtnStatus()
                End If
                ' BTN_UP is set whether or not the login succeeded.
                Call HandleBtnBitmap(cmdLock, BTN_UP)
            Else
                SysInfo.LockMode = False
                Call LockButton(True)
                lvAllCameraStatus.Focus()
                Call RefreshViewSelectBtnStatus()
            End If
        Else
            ' Goto Locked Mode
            SysInfo.LockMode = True
            ' Entering lock mode calls LockButton(False), as entering settings does. Every Click
            ' handler in this form that checks LockMode then does nothing.
            Call LockButton(False)
        End If
    End Sub

    ''' <summary>
    ''' The lock button is gray in settings, where its click is ignored, and shows pressed while
    ''' locked.
    ''' </summary>
    Private Sub cmdLock_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdLock.MouseDown
        If SysInfo.SettingMode Then
            Call HandleBtnBitmap(cmdLock, BTN_GRAY)
        ElseIf SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdLock, BTN_DOWNOVER)
        Else
            Call HandleBtnBitmap(cmdLock, BTN_OVER)
        End If
    End Sub

    Private Sub cmdLock_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLock.MouseHover
        If SysInfo.SettingMode Then
            Call HandleBtnBitmap(cmdLock, BTN_GRAY)
        ElseIf SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdLock, BTN_DOWNOVER)
        Else
            Call HandleBtnBitmap(cmdLock, BTN_OVER)
        End If
    End Sub

    ''' <summary>
    ''' On leave, the images are the non-hover ones: BTN_DOWN while locked, BTN_UP otherwise.
    ''' </summary>
    Private Sub cmdLock_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLock.MouseLeave

        If SysInfo.SettingMode Then
            Call HandleBtnBitmap(cmdLock, BTN_GRAY)
        ElseIf SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdLock, BTN_DOWN)
        Else
            Call HandleBtnBitmap(cmdLock, BTN_UP)
        End If
    End Sub

    Private Sub cmdLock_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdLock.MouseUp
        If SysInfo.SettingMode Then
            Call HandleBtnBitmap(cmdLock, BTN_GRAY)
        ElseIf SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdLock, BTN_DOWNOVER)
        Else
            ' The flag set by cmdLock_Click is consumed here, so only one release is skipped.
            If m_bBypassButton Then
                m_bBypassButton = False
            Else
                Call HandleBtnBitmap(cmdLock, BTN_OVER)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches to the VIEWMODE1 layout. Leaving scan mode resets the active camera to the first
    ''' one, and its talk audio is started again if CamInfo marks it IsTalk, because cmdScan_Click
    ''' stops talk audio on every camera.
    ''' </summary>
    Private Sub cmdViewMode4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewMode4.Click
        If SysInfo.SettingMode Or SysInfo.LockMode Then Exit Sub

        If SysInfo.ViewMode = 4 Then
            SysInfo.ActiveCam = m_iCamNo(0)
            SysInfo.LastActiveCam = m_iCamNo(0)
            If CamInfo(SysInfo.ActiveCam).IsTalk Then
                Cam(SysInfo.ActiveCam).AudioTalk()
            End If
        End If

        ' The scan timer is stopped whatever the previous mode was, so no later tick can change
        ' the new layout. The view buttons are then redrawn.
        SysInfo.ViewMode = VIEWMODE1
        tmrScan.Enabled = False
        Call ChangeViewMode(SysInfo.ViewMode)
        Call RefreshViewSelectBtnStatus()

    End Sub

    ''' <summary>
    ''' The view-layout buttons follow one pattern: gray in setting or lock mode, and otherwise
    ''' pressed-over on press, over on hover, and up on leave and release.
    ''' </summary>
    Private Sub cmdViewMode4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdViewMode4.MouseDown
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdViewMode4, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdViewMode4, BTN_DOWNOVER)
        End If
    End Sub

    Private Sub cmdViewMode4_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewMode4.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdViewMode4, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdViewMode4, BTN_OVER)
        End If
    End Sub

    Private Sub cmdViewMode4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewMode4.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdViewMode4, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdViewMode4, BTN_UP)
        End If
    End Sub

    Private Sub cmdViewMode4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdViewMode4.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdViewMode4, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdViewMode4, BTN_UP)
        End If
    End Sub

    ''' <summary>
    ''' Same as cmdViewMode4_Click but selects the VIEWMODE2 layout, including the reset to the
    ''' first camera and restart of talk audio when leaving scan mode.
    ''' </summary>
    Private Sub cmdViewMode9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewMode9.Click
        If SysInfo.SettingMode Or SysInfo.LockMode Then Exit Sub
        If SysInfo.ViewMode = 4 Then
            SysInfo.ActiveCam = m_iCamNo(0)
            SysInfo.LastActiveCam = m_iCamNo(0)
            If CamInfo(SysInfo.ActiveCam).IsTalk Then
                Cam(SysInfo.ActiveCam).AudioTalk()
            End If
        End If

        SysInfo.ViewMode = VIEWMODE2
        tmrScan.Enabled = False
        Call ChangeViewMode(SysInfo.ViewMode)
        Call RefreshViewSelectBtnStatus()

    End Sub
    Private Sub cmdViewMode9_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdViewMode9.MouseDown
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdViewMode9, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdViewMode9, BTN_DOWNOVER)
        End If
    End Sub

    Private Sub cmdViewMode9_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewMode9.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdViewMode9, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdViewMode9, BTN_OVER)
        End If
    End Sub

    Private Sub cmdViewMode9_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewMode9.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdViewMode9, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdViewMode9, BTN_UP)
        End If
    End Sub

    Private Sub cmdViewMode9_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdViewMode9.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdViewMode9, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdViewMode9, BTN_UP)
        End If
    End Sub

    ''' <summary>
    ''' Same as the other layout buttons with VIEWMODE3: it leaves scan mode, resets the camera,
    ''' stops the timer and redraws the view buttons.
    ''' </summary>
    Private Sub cmdViewMode16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewMode16.Click
        If SysInfo.SettingMode Or SysInfo.LockMode Then Exit Sub

        If SysInfo.ViewMode = 4 Then
            SysInfo.ActiveCam = m_iCamNo(0)
            SysInfo.LastActiveCam = m_iCamNo(0)
            If CamInfo(SysInfo.ActiveCam).IsTalk Then
                Cam(SysInfo.ActiveCam).AudioTalk()
            End If
        End If

        SysInfo.ViewMode = VIEWMODE3
        tmrScan.Enabled = False
        Call ChangeViewMode(SysInfo.ViewMode)
        Call RefreshViewSelectBtnStatus()

    End Sub
    Private Sub cmdViewMode16_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdViewMode16.MouseDown
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdViewMode16, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdViewMode16, BTN_DOWNOVER)
        End If

    End Sub

    Private Sub cmdViewMode16_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewMode16.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdViewMode16, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdViewMode16, BTN_OVER)
        End If
    End Sub

    Private Sub cmdViewMode16_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewMode16.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdViewMode16, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdViewMode16, BTN_UP)
        End If
    End Sub

    Private Sub cmdViewMode16_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdViewMode16.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdViewMode16, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdViewMode16, BTN_UP)
        End If
    End Sub

    ''' <summary>
    ''' Moves the view to frmFullScreen. The current ViewMode is handed over so the full-screen form
    ''' opens with the same layout, and the main form is then hidden.
    ''' </summary>
    Private Sub cmdViewModeFull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewModeFull.Click
        If SysInfo.SettingMode Or SysInfo.LockMode Then Exit Sub
        SysInfo.FullScreenMode = True
        frmFullScreen.Visible = True
        frmFullScreen.PutViewHWnd(1)
        frmFullScreen.ChangeViewMode(SysInfo.ViewMode)
        frmFullScreen.Show()
        Me.Visible = False
    End Sub
    Private Sub cmdViewModeFull_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdViewModeFull.MouseDown
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdViewModeFull, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdViewModeFull, BTN_DOWNOVER)
        End If
    End Sub
    Private Sub cmdViewModeFull_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewModeFull.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdViewModeFull, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdViewModeFull, BTN_OVER)
        End If

    End Sub
    Private Sub cmdViewModeFull_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewModeFull.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdViewModeFull, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdViewModeFull, BTN_UP)
        End If

    End Sub
    Private Sub cmdViewModeFull_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdViewModeFull.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdViewModeFull, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdViewModeFull, BTN_UP)
        End If
    End Sub
    ''' <summary>
    ''' Toggles scan mode. Entering needs at least two cameras; otherwise message 13 is shown and
    ''' the mode is unchanged. Leaving returns to VIEWMODE0.
    ''' </summary>
    Private Sub cmdScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdScan.Click
        Dim i As Integer

        If SysInfo.SettingMode Or SysInfo.LockMode Then Exit Sub

        If SysInfo.ViewMode <> 4 Then
            If SysInfo.CamCount > 1 Then

                ' Talk audio is stopped on every camera slot up to MAX_NUMBER_OF_CAMERAS, not just
                ' the CamCount cameras in use.
                For i = 0 To MAX_NUMBER_OF_CAMERAS - 1
                    Cam(i).StopAudioTalk()
                Next
                ' With ScanIndex 0, the active camera becomes m_iCamNo(0) and the layout is built
                ' around it before the timer starts moving on.
                SysInfo.ViewMode = 4
                SysInfo.ScanIndex = 0
                SysInfo.ActiveCam = m_iCamNo(SysInfo.ScanIndex)
                Call ViewLayout(m_iCamNo(SysInfo.ScanIndex), 1)

                tmrScan.Enabled = True
                ' The active border and the list selection are set for the first camera so the
                ' display matches before the first timer tick.
                PutActiveBorder(SysInfo.ActiveCam)
                ' ScanIndex is 0 here, so the first row of the status list is selected.
                lvAllCameraStatus.Items(SysInfo.ScanIndex).Selected = True
                Call HandleBtnBitmap(cmdScan, BTN_DOWNOVER)
            Else
                VB.MsgBox(m_sMessage(13), vbExclamation, My.Application.Info.Title)
            End If
        Else
            ' Leaving scan mode does not reset ActiveCam, unlike the layout buttons.
            SysInfo.ViewMode = VIEWMODE0
            tmrScan.Enabled = False
            Call ChangeViewMode(SysInfo.ViewMode)
        End If

        ' Runs on every path, including the refused case with one camera.
        Call RefreshViewSelectBtnStatus()

    End Sub
    ''' <summary>
    ''' The scan button is also gray when there are fewer than two cameras, matching the refusal in
    ''' cmdScan_Click. While scanning, it shows the pressed image.
    ''' </summary>
    Private Sub cmdScan_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdScan.MouseDown
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdScan, BTN_GRAY)
        Else
            If SysInfo.CamCount > 1 Then
                If SysInfo.ViewMode = 4 Then
                    Call HandleBtnBitmap(cmdScan, BTN_DOWNOVER)
                Else
                    Call HandleBtnBitmap(cmdScan, BTN_OVER)
                End If

            Else
                Call HandleBtnBitmap(cmdScan, BTN_GRAY)
            End If
        End If
    End Sub
    Private Sub cmdScan_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdScan.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdScan, BTN_GRAY)
        Else
            If SysInfo.CamCount > 1 Then
                If SysInfo.ViewMode = 4 Then
                    Call HandleBtnBitmap(cmdScan, BTN_DOWNOVER)
                Else
                    Call HandleBtnBitmap(cmdScan, BTN_OVER)
                End If

            Else
                Call HandleBtnBitmap(cmdScan, BTN_GRAY)
            End If
        End If
    End Sub
    ''' <summary>
    ''' On leave, the non-hover images are used: BTN_DOWN while scanning and BTN_UP otherwise.
    ''' </summary>
    Private Sub cmdScan_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdScan.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdScan, BTN_GRAY)
        Else
            If SysInfo.CamCount > 1 Then
                If SysInfo.ViewMode = 4 Then
                    Call HandleBtnBitmap(cmdScan, BTN_DOWN)
                Else
                    Call HandleBtnBitmap(cmdScan, BTN_UP)
                End If

            Else
                Call HandleBtnBitmap(cmdScan, BTN_GRAY)
            End If
        End If
    End Sub
    ''' <summary>
    ''' After a release, the hover images remain: pressed-over while scanning, over otherwise.
    ''' </summary>
    Private Sub cmdScan_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdScan.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Then
            Call HandleBtnBitmap(cmdScan, BTN_GRAY)
        Else
            If SysInfo.CamCount > 1 Then
                If SysInfo.ViewMode = 4 Then
                    Call HandleBtnBitmap(cmdScan, BTN_DOWNOVER)
                Else
                    Call HandleBtnBitmap(cmdScan, BTN_OVER)
                End If

            Else
                Call HandleBtnBitmap(cmdScan, BTN_GRAY)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves a snapshot from the active camera. VB's And does not short-circuit, so
    ''' CamInfo(SysInfo.ActiveCam) is indexed even when an earlier test in this condition is already
    ''' False.
    ''' </summary>
    Private Sub cmdSnapshot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSnapshot.Click

        If Not SysInfo.SettingMode And Not SysInfo.LockMode And SysInfo.CamCount > 0 And CamInfo(SysInfo.ActiveCam).IsAssign Then
            Dim FilePath As String
            Dim TmpStr As String
            Dim filesub As String

            ' Adds a trailing backslash to the record path if needed, then FilePath drops one
            ' final character. For example, "D:\Rec" and "D:\Rec\" both end up as "D:\Rec".
            TmpStr = SysInfo.RecordPath.Substring(SysInfo.RecordPath.Length - 1)
            If Not TmpStr = "\" Then
                filesub = SysInfo.RecordPath & "\"
            Else
                filesub = SysInfo.RecordPath
            End If

            FilePath = Mid(filesub, 1, filesub.Length - 1)

            If My.Computer.FileSystem.DirectoryExists(FilePath) Then
                My.Computer.FileSystem.CreateDirectory(FilePath)
            End If

            ' Each camera gets its own folder named from its host and port, for example
            ' FilePath\host_80\SnapshotFile.
            TmpStr = FilePath & "\" & Cam(SysInfo.ActiveCam).RemoteHost & "_" & Cam(SysInfo.ActiveCam).RemotePort.ToString & "\" & "SnapshotFile"


            ' CreateDirectory also creates any missing parent folders, so the per-camera host_port
            ' folder is made here too.
            If Not My.Computer.FileSystem.DirectoryExists(TmpStr) Then
                My.Computer.FileSystem.CreateDirectory(TmpStr)
            End If

            ' Only the folder is passed; the camera object chooses the file name inside it.
            Cam(SysInfo.ActiveCam).SnapShot(TmpStr)


        End If
    End Sub
    ''' <summary>
    ''' The gray test does not include the active camera's IsAssign, so the button can look enabled
    ''' while cmdSnapshot_Click does nothing for an unassigned camera.
    ''' </summary>
    Private Sub cmdSnapshot_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdSnapshot.MouseDown
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
            Call HandleBtnBitmap(cmdSnapshot, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdSnapshot, BTN_DOWNOVER)

        End If
    End Sub

    Private Sub cmdSnapshot_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSnapshot.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
            Call HandleBtnBitmap(cmdSnapshot, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdSnapshot, BTN_OVER)
        End If
    End Sub

    ''' <summary>
    ''' On leave, the snapshot button goes to BTN_UP when enabled, or gray when in setting or lock
    ''' mode or when there are no cameras.
    ''' </summary>
    Private Sub cmdSnapshot_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSnapshot.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
            Call HandleBtnBitmap(cmdSnapshot, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdSnapshot, BTN_UP)
        End If
    End Sub

    ''' <summary>
    ''' After a release, the button goes back to the hover image rather than BTN_UP.
    ''' </summary>
    Private Sub cmdSnapshot_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdSnapshot.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
            Call HandleBtnBitmap(cmdSnapshot, BTN_GRAY)
        Else
            Call HandleBtnBitmap(cmdSnapshot, BTN_OVER)
        End If
    End Sub
End Class
