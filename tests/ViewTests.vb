''' <summary>
''' Runs the camera viewer's main form through its view, scan, lock and settings controls, and
''' checks the results through the shared SysInfo state, the visible Cambg panels and the dialogs
''' that appear. Each test starts a form with a given number of cameras through StartWith and calls
''' StopMain in Finally, so no form or state carries over into the next test. Tests that open
''' frmFullScreen also set that My.Forms default instance to Nothing, which disposes it so the next
''' access builds a new form.
''' </summary>
Public Class ViewTests
    ''' <summary>
    ''' Keeps the panels in Cambg array order, so a one-element expected array such as {vpCam0}
    ''' matches only when exactly that panel is visible.
    ''' </summary>
    Private Shared Function Shown(ByVal main As frmMain) As List(Of Panel)
        Return main.Cambg.Where(Function(panel) panel.Visible).ToList()
    End Function

    <Fact>
    Public Sub LayoutButtonsShowOneOrNineCameras()
        Dim main = StartWith(3)
        Try
            Click(main.cmdViewMode9)
            Assert.Equal(2, SysInfo.ViewMode)
            Assert.Equal(9, Shown(main).Count)
            ' Integer division sets each of the nine panels' width: a client width of 901 gives
            ' 300, and the leftover pixel is dropped.
            Assert.All(Shown(main), Sub(panel) Assert.Equal(main.palView.ClientSize.Width \ 3, panel.Width))
            Click(main.cmdViewMode1)
            Assert.Equal({main.vpCam0}, Shown(main))
            Assert.Equal(main.palView.ClientSize, main.vpCam0.Size)
        Finally
            StopMain()
        End Try
    End Sub

    <Fact>
    Public Sub PagingMovesOneCameraOrOnePageAndWraps()
        Dim main = StartWith(5)
        Try
            ' With five cameras and camera 0 active, Prev wraps back to the last index, 4, and the
            ' Next below wraps from 4 forward to 0.
            Click(main.cmdPrev)
            Assert.Equal(4, SysInfo.ActiveCam)
            Assert.Equal(4, main.lvAllCameraStatus.SelectedIndices(0))
            Click(main.cmdNext)
            Assert.Equal(0, SysInfo.ActiveCam)
            Click(main.cmdViewMode4)
            ' In the four-camera layout Next moves a whole page, from 0 to 4, and shows slots 4 to
            ' 7. A further Next would start at 8, past the five cameras, so it wraps to 0.
            Click(main.cmdNext)
            Assert.Equal(4, SysInfo.ActiveCam)
            ' Each visible panel is turned back into its Cambg slot number and sorted, so the
            ' check does not depend on panel order.
            Assert.Equal({4, 5, 6, 7}, Shown(main).Select(Function(panel) Array.IndexOf(main.Cambg, panel)).OrderBy(Function(slot) slot))
            Click(main.cmdNext)
            Assert.Equal(0, SysInfo.ActiveCam)
        Finally
            StopMain()
        End Try
    End Sub

    <Fact>
    Public Sub AClickOnACameraOrItsRowMakesItActive()
        Dim main = StartWith(3)
        Try
            Click(main.cmdViewMode4)
            Click(main.vpCam2)
            ' The ActiveCam check is made only after Pump(100).
            Pump(100)
            Assert.Equal(2, SysInfo.ActiveCam)
            Assert.Equal(2, main.lvAllCameraStatus.SelectedIndices(0))
            ' Selecting a row in code, with no click, must also change ActiveCam, so selection
            ' works in both directions between the panels and the status list.
            main.lvAllCameraStatus.Items(1).Selected = True
            Assert.Equal(1, SysInfo.ActiveCam)
        Finally
            StopMain()
        End Try
    End Sub

    <Fact>
    Public Sub FullScreenTakesTheViewsAndEscapeGivesThemBack()
        Dim main = StartWith(2)
        Try
            Click(main.cmdViewModeFull)
            Pump(300)
            Dim frmFullScreen = UV.My.MyProject.Forms.frmFullScreen
            Assert.True(frmFullScreen.Visible)
            Assert.False(main.Visible)
            Assert.Equal(Screen.PrimaryScreen.Bounds.Size, frmFullScreen.Size)
            Assert.Equal(frmFullScreen.Width, frmFullScreen.Cambg(0).Width)
            ' Camera 1's preview window has to move into the full-screen panel, and the check
            ' after Escape expects it back in the main form's panel.
            Assert.Equal(frmFullScreen.Cambg(1).Handle, main.Cam(1).PreviewHWND)
            ' OnKeyDown is protected, so reflection calls it to deliver Escape without real
            ' keyboard input.
            GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frmFullScreen, {New KeyEventArgs(Keys.Escape)})
            Assert.False(frmFullScreen.Visible)
            Assert.True(main.Visible)
            Assert.Equal(main.Cambg(1).Handle, main.Cam(1).PreviewHWND)
        Finally
            UV.My.MyProject.Forms.frmFullScreen = Nothing
            StopMain()
        End Try
    End Sub

    <Fact>
    Public Sub FullScreenDuringAScanShowsTheScannedCameraAlone()
        ' A delay of 10 gives a 10000 ms scan timer, by the 9 to 9000 mapping tested below, so the
        ' scan cannot move on during the 300 ms wait.
        Dim main = StartWith(2, PasteString("ScanDelay", 0, "10"))
        Try
            Click(main.cmdScan)
            Click(main.cmdViewModeFull)
            Pump(300)
            Dim frmFullScreen = UV.My.MyProject.Forms.frmFullScreen
            Assert.Equal({frmFullScreen.vpCam0}, frmFullScreen.Cambg.Where(Function(panel) panel.Visible))
            Assert.Equal(frmFullScreen.Width, frmFullScreen.vpCam0.Width)
        Finally
            UV.My.MyProject.Forms.frmFullScreen = Nothing
            StopMain()
        End Try
    End Sub

    <Fact>
    Public Sub ScanShowsEachCameraInTurnUntilClickedAgain()
        ' A delay of 2 gives a 2000 ms timer, so Pump(3000) leaves time for one step from camera 0
        ' to camera 1.
        Dim main = StartWith(2, PasteString("ScanDelay", 0, "2"))
        Try
            Click(main.cmdScan)
            Assert.Equal(4, SysInfo.ViewMode)
            Assert.True(Pump(3000, Function() SysInfo.ActiveCam = 1))
            Assert.Equal({main.vpCam1}, Shown(main))
            Click(main.cmdScan)
            Assert.Equal(0, SysInfo.ViewMode)
            StopMain()

            ' With only one camera, scanning is refused with message 13 and ViewMode stays 0.
            main = StartWith(1)
            Assert.Equal({m_sMessage(13)}, Answering(Sub() Click(main.cmdScan)))
            Assert.Equal(0, SysInfo.ViewMode)
        Finally
            StopMain()
        End Try
    End Sub

    <Fact>
    Public Sub UnlockAsksForTheAdministratorsPassword()
        Dim main = StartWith(1, PasteString("AdminID", 1, "boss") & PasteString("AdminPWD", 1, "pw"))
        Try
            Click(main.cmdLock)
            Assert.True(SysInfo.LockMode)
            ' While the form is locked the layout buttons have no effect, so ViewMode stays 0.
            Click(main.cmdViewMode9)
            Assert.Equal(0, SysInfo.ViewMode)
            Dim password = "bad"
            ' Answers every frmLogin dialog. The first try sends the wrong password and then sets
            ' password to empty, so a dialog shown again is cancelled. That ends the loop, and
            ' message 9 is the only message expected.
            Dim login As Action(Of Form) =
                Sub(dialog)
                    Dim form = DirectCast(dialog, frmLogin)
                    If password = "" Then
                        Click(form.btnCancel)
                        Return
                    End If
                    form.txtUserName.Text = "boss"
                    form.txtPwd.Text = password
                    If password = "bad" Then password = ""
                    Click(form.btnOK)
                End Sub
            Assert.Equal({m_sMessage(9)}, Answering(Sub() Click(main.cmdLock), login))
            Assert.True(SysInfo.LockMode)
            password = "pw"
            Assert.Empty(Answering(Sub() Click(main.cmdLock), login))
            Assert.False(SysInfo.LockMode)
        Finally
            StopMain()
        End Try
    End Sub

    <Fact>
    Public Sub EverySettingsNodeOpensItsPage()
        Dim main = StartWith(1)
        Try
            Click(main.cmdSetting)
            Assert.True(main.palSetting.Visible)
            Dim pages As New Dictionary(Of String, Panel) From {
                {"Camera List", main.palCameraList}, {"Camera Configuration", main.palCameraConfig}, {"Recording Configuration", main.palRecord},
                {"Schedule-Recording Configuration", main.palSchedule}, {"Motion Configuration", main.palMotion}, {"EMail Configuration", main.palEMail},
                {"Account", main.palAccount}, {"Other", main.palOther}, {"About", main.palAbout}, {"Audio", main.palAudio}}
            ' GetNodeCount(True) also counts child nodes, so the tree must have exactly ten nodes,
            ' one for each page. The loop below flattens only two levels.
            Assert.Equal(pages.Count, main.tvSetting.GetNodeCount(True))
            For Each node In main.tvSetting.Nodes.Cast(Of TreeNode).SelectMany(Function(top) {top}.Concat(top.Nodes.Cast(Of TreeNode)))
                main.tvSetting.SelectedNode = node
                Assert.True(pages(node.Text).Visible, node.Text)
            Next
            Assert.Equal("Cam1", main.lvCameraConfig.Items(0).SubItems(1).Text)
            ' Deleting System.ini before leaving the settings shows that leaving them writes the
            ' file again.
            File.Delete(Path.Combine(AppDir, "System.ini"))
            Click(main.cmdSetting)
            Assert.True(main.palView.Visible)
            Assert.True(File.Exists(Path.Combine(AppDir, "System.ini")))
        Finally
            StopMain()
        End Try
    End Sub

    <Fact>
    Public Sub AccountAndScanDelaySurviveARestart()
        Dim main = StartWith(0)
        Try
            Click(main.cmdSetting)
            main.txtAdminPWD.Text = "pw"
            ' A password with no administrator ID is refused with message 8 and nothing is stored.
            Assert.Equal({m_sMessage(8)}, Answering(Sub() Click(main.btnApplyAccount)))
            Assert.Equal("", SysInfo.AdminID)
            main.txtAdminID.Text = "boss"
            Click(main.btnApplyAccount)
            main.nudScanDelay.Value = 9
            Click(main.btnApplyOther)
            ' The scan delay is kept in seconds, and the timer runs in milliseconds: 9 becomes
            ' 9000.
            Assert.Equal(9000, main.tmrScan.Interval)
            Dim settings = File.ReadAllText(Path.Combine(AppDir, "System.ini"))
            StopMain()
            ' The saved settings text is written back after StopMain, so the new form loads
            ' exactly what the Apply buttons produced.
            File.WriteAllText(Path.Combine(AppDir, "System.ini"), settings)
            main = UV.My.MyProject.Forms.frmMain
            main.Show()
            Assert.Equal("boss", SysInfo.AdminID)
            Assert.Equal("pw", SysInfo.AdminPWD)
            Assert.Equal(9, SysInfo.ScanDelay)
        Finally
            StopMain()
        End Try
    End Sub

    <Fact>
    Public Sub TheClockShowsTheTime()
        Dim main = StartWith(0)
        Try
            Assert.True(Pump(2000, Function() main.lblTime.Text <> ""))
            ' CDate parses the label in the current culture. The range allows for up to three
            ' seconds between the clock's update and this check.
            Assert.InRange(CDate(main.lblTime.Text), Date.Now.AddSeconds(-3), Date.Now)
        Finally
            StopMain()
        End Try
    End Sub
    <Fact>
    Public Sub AScanAfterADeleteMakesTheScannedCameraActive()
        Dim main = StartWith(3, PasteString("ScanDelay", 0, "2"))
        Try
            ' After camera 0 is deleted, selecting row 0 and then scanning makes ActiveCam 1, and
            ' the next scan step makes it 2. So ActiveCam holds the remaining cameras' original
            ' numbers, not their list positions 0 and 1.
            main.lvCamList.Items(0).Selected = True
            Click(main.btnDeleteCamera)
            main.lvAllCameraStatus.Items(0).Selected = True
            Click(main.cmdScan)
            Assert.Equal(1, SysInfo.ActiveCam)
            Click(main.cmdViewModeFull)
            Assert.True(Pump(3000, Function() SysInfo.ScanIndex = 1))
            Assert.Equal(2, SysInfo.ActiveCam)
        Finally
            UV.My.MyProject.Forms.frmFullScreen = Nothing
            StopMain()
        End Try
    End Sub
End Class
