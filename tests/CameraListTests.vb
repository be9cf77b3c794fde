Imports Camera

''' <summary>
''' Drives frmMain through adding, deleting, saving and loading cameras against CameraServer
''' instances, then checks the list views, SysInfo and the slot tables CamInfo, m_iCamNo and
''' m_bDaysSch. Each test starts the form with StartMain, usually from profile text built by
''' Profile. In Finally, each test tears the form down with StopMain and calls Stop on each server
''' it started. Dialogs are answered through Answering callbacks, file dialogs are given a path with
''' Choosing, and Pump waits on conditions that depend on the program reaching a camera.
''' </summary>
Public Class CameraListTests
    ''' <summary>
    ''' Presses btnAddCamera and passes only frmAddCamera dialogs to answer; other dialogs get no
    ''' answer from this callback. The returned strings are what the tests compare with m_sMessage
    ''' entries, so an empty list means no message was shown.
    ''' </summary>
    Private Shared Function AddCamera(ByVal main As frmMain, ByVal answer As Action(Of frmAddCamera)) As List(Of String)
        Return Answering(Sub() Click(main.btnAddCamera),
                         Sub(dialog)
                             If TypeOf dialog Is frmAddCamera Then answer(DirectCast(dialog, frmAddCamera))
                         End Sub)
    End Function

    <Fact>
    Public Sub AddsAFoundCameraWithTheNameAndMacItHolds()
        Dim camera = StartCamera("Gate")
        Try
            Dim main = StartMain()
            Dim messages = AddCamera(main,
                Sub(dialog)
                    ' Rows are matched on the port in column 1, which this server reports in its
                    ' search answer; if no row matches, OK is never pressed and no camera is
                    ' added.
                    Dim found = dialog.lvDevice.Items.Cast(Of ListViewItem).FirstOrDefault(Function(row) row.SubItems(1).Text = camera.Port.ToString())
                    If found Is Nothing Then Return
                    found.Selected = True
                    dialog.txtPassword.Text = "admin"
                    Click(dialog.btnOK)
                End Sub)
            ' No message means the add went through without an error.
            Assert.Empty(messages)
            Assert.Equal(1, SysInfo.CamCount)
            ' The name and MAC come from what the camera reports in its parameter list, since only
            ' the password is typed in the dialog.
            Assert.Equal("Gate", main.lvCamList.Items(0).SubItems(1).Text)
            Assert.Equal(camera.MacAddress, main.lvCamList.Items(0).SubItems(2).Text)
            ' Status column 3 turns On-Link only after the program has reached the camera, so it
            ' is polled rather than read once.
            Assert.True(Pump(5000, Function() main.lvAllCameraStatus.Items(0).SubItems(3).Text = "On-Link"))
        Finally
            ' Finally runs even when an assert fails, so the form and the server's ports are
            ' released for the next test.
            StopMain()
            camera.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub RefusesAnEmptyHostAnUnreachableCameraAndASeventeenthCamera()
        Dim main = StartMain()
        Try
            ' Counts the showings of the add dialog: the first tries an empty host, the second
            ' tries port 1 on loopback, where no server is started, and any later showing closes
            ' the dialog.
            Dim attempt As Integer = 0
            Dim messages = AddCamera(main,
                Sub(dialog)
                    attempt += 1
                    Select Case attempt
                        Case 1
                            dialog.txtHost.Text = ""
                            Click(dialog.btnOK)
                        Case 2
                            dialog.txtHost.Text = "127.0.0.1"
                            dialog.txtPort.Text = "1"
                            Click(dialog.btnOK)
                        Case Else
                            dialog.Close()
                    End Select
                End Sub)
            Assert.Equal(0, SysInfo.CamCount)
            ' Each refused OK gives MSG_ERR_TONEWCAMERA once and the dialog shows again, so two
            ' refusals give two messages and the third showing ends the loop.
            Assert.Equal({m_sMessage(MSG_ERR_TONEWCAMERA), m_sMessage(MSG_ERR_TONEWCAMERA)}, messages)
            ' With the count at 16 the list is full, so the next add is refused with
            ' MSG_NO_SPACE_TONEWCAMERA; the callback only closes a dialog if one shows.
            SysInfo.CamCount = 16
            Assert.Equal({m_sMessage(MSG_NO_SPACE_TONEWCAMERA)}, AddCamera(main, Sub(dialog) dialog.Close()))
        Finally
            StopMain()
        End Try
    End Sub

    <Fact>
    Public Sub DeletesTheSelectedCameraAndAddsInTheFreedSlot()
        ' Four servers run, but only A, B and C go in the profile; D is added later into a slot
        ' freed by the deletes.
        Dim cameras = {StartCamera("A"), StartCamera("B"), StartCamera("C"), StartCamera("D")}
        Try
            ' A records on Mondays at 06:00, a day that is not the one the schedule page shows.
            Dim main = StartMain(cameraIni:=Profile(cameras(0), cameras(1), cameras(2)).Replace("[Camera1]", PasteString("DaysEnable60", 2, "True") & "[Camera1]"))
            Assert.True(m_bDaysSch(60))
            ' Rows are chosen by name each time, because deleting A shifts the rows below it.
            For Each name In {"A", "B"}
                main.lvCamList.Items.Cast(Of ListViewItem).First(Function(row) row.SubItems(1).Text = name).Selected = True
                Click(main.btnDeleteCamera)
            Next
            Assert.Equal(1, SysInfo.CamCount)
            Assert.Equal("C", main.lvAllCameraStatus.Items.Cast(Of ListViewItem).Single().SubItems(1).Text)
            ' C keeps slot 2 after the deletes, and m_iCamNo(0), the first list position, now
            ' points at it.
            Assert.Equal(2, m_iCamNo(0))

            ' TmpCamInfo is filled as the add dialog would fill it, and AddCameraIntoList is
            ' called directly, skipping the search.
            TmpCamInfo = New stCamInfo With {.RemoteHost = "127.0.0.1", .Port = cameras(3).Port, .UserName = "admin", .Password = "admin"}
            main.AddCameraIntoList()
            ' m_iCamNo must stay a permutation of 0 to 15: sorted, it gives each slot once, so the
            ' deletes and the add neither lose nor duplicate a slot.
            Assert.Equal(Enumerable.Range(0, 16), m_iCamNo.Select(Function(slot) CInt(slot)).OrderBy(Function(slot) slot))
            ' List positions 0 and 1 hold C then D, whichever slot D took.
            Assert.Equal({"C", "D"}, {CamInfo(m_iCamNo(0)).Name, CamInfo(m_iCamNo(1)).Name})
            ' The Index of each slot is its list position. For C in slot 2 at position 0,
            ' m_iCamNo(CamInfo(2).Index) = m_iCamNo(0) = 2.
            For slot = 0 To 15
                Assert.Equal(slot, CInt(m_iCamNo(CamInfo(slot).Index)))
            Next
            ' A's entry 60 lies within the first 48 * 7 = 336 entries, and none of them may stay
            ' set once A is gone and D fills a freed slot.
            Assert.DoesNotContain(True, m_bDaysSch.Take(48 * 7))
        Finally
            StopMain()
            For Each server In cameras
                server.Stop()
            Next
        End Try
    End Sub

    <Fact>
    Public Sub LoadAfterADeleteKeepsEveryCameraWhenOneIsAdded()
        Dim delta = StartCamera("Delta")
        Try
            ' Alpha, Bravo and Charlie get ports 1 to 3 and are never started; only their names
            ' and ports go into the profile.
            Dim main = StartMain(cameraIni:=Profile({"Alpha", "Bravo", "Charlie"}.Select(Function(name, i) New CameraServer With {.Port = i + 1, .Name = name}).ToArray()))
            main.lvCamList.Items(0).Selected = True
            Click(main.btnDeleteCamera)
            Click(main.btnSave)
            ' Reloads the profile just saved, so the list is rebuilt from a file written after a
            ' delete.
            Choosing(main.OpenFileDialog, SysInfo.Profile, Sub() Click(main.btnLoad))
            AddCameras(main, delta)
            Click(main.btnSave)
            Dim saved = File.ReadAllText(SysInfo.Profile)
            ' Sections Camera0 to Camera2 must hold the three remaining names in order, so the add
            ' after the load neither overwrote a kept camera nor left a gap.
            Assert.Equal({"Bravo", "Charlie", "Delta"}, Enumerable.Range(0, 3).Select(Function(i) FetchString(saved, "Camera" & i.ToString(), "Name", 1)))
        Finally
            StopMain()
            delta.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub SavesTheProfileThatTheNextStartLoads()
        Dim cameras = {StartCamera("Left"), StartCamera("Right")}
        Try
            Dim main = StartMain(cameraIni:=Profile(cameras))
            main.lvCamList.Items(0).Selected = True
            Click(main.btnDeleteCamera)
            Click(main.btnSave)
            ' Kept before StopMain so that the next start can be pointed at this file.
            Dim profileFile = SysInfo.Profile
            StopMain()
            ' A System.ini naming the saved profile makes the next frmMain load it when it starts.
            File.WriteAllText(Path.Combine(AppDir, "System.ini"), "[System]" & vbCrLf & PasteString("Profile", 1, profileFile))
            main = UV.My.MyProject.Forms.frmMain
            ' Showing a fresh frmMain repeats the start-up that reads System.ini.
            main.Show()
            Assert.Equal(1, SysInfo.CamCount)
            Assert.Equal("Right", main.lvCamList.Items(0).SubItems(1).Text)
            ' A background image in the first viewport shows that Right's frames are being drawn,
            ' so the loaded camera was also connected.
            Assert.True(Pump(5000, Function() main.vpCam0.BackgroundImage IsNot Nothing))
        Finally
            StopMain()
            For Each server In cameras
                server.Stop()
            Next
        End Try
    End Sub

    <Fact>
    Public Sub SaveAsWritesAProfileThatLoadBringsBack()
        Dim camera = StartCamera("Back")
        Try
            Dim main = StartMain(cameraIni:=Profile(camera))
            Dim saved = Path.Combine(Path.GetDirectoryName(SysInfo.Profile), "saved.ini")
            ' Save As must also make the chosen file the current profile, shown in lblProfile.
            Choosing(main.SaveFileDialog, saved, Sub() Click(main.btnSaveAs))
            Assert.Equal(saved, main.lblProfile.Text)
            main.lvCamList.Items(0).Selected = True
            Click(main.btnDeleteCamera)
            Assert.Equal(0, main.lvCamList.Items.Count)
            ' Loading the saved file restores the deleted camera and starts playing it, so the
            ' file held its full entry.
            Choosing(main.OpenFileDialog, saved, Sub() Click(main.btnLoad))
            Assert.Equal("Back", main.lvCamList.Items(0).SubItems(1).Text)
            Assert.True(Playing(main, 0))
        Finally
            StopMain()
            camera.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub RefreshAsksForTheLoginOfAnUnauthorizedCamera()
        Dim camera = StartCamera("Shed", password:="secret")
        Try
            ' The profile writes the password as s2=s"secret"; swapping in wrong makes the server
            ' answer 401.
            Dim main = StartMain(cameraIni:=Profile(camera).Replace("s2=s""secret""", "s2=s""wrong"""))
            Assert.True(Pump(5000, Function() main.lvAllCameraStatus.Items(0).SubItems(3).Text = "Unauthorized"))
            ' Refresh on an Unauthorized camera opens frmLogin, and the callback answers it with
            ' the server's real login.
            Answering(Sub() Click(main.btnRefresh),
                      Sub(dialog)
                          DirectCast(dialog, frmLogin).txtUserName.Text = "admin"
                          DirectCast(dialog, frmLogin).txtPwd.Text = "secret"
                          Click(DirectCast(dialog, frmLogin).btnOK)
                      End Sub)
            ' The login typed in frmLogin replaces the stored password.
            Assert.Equal("secret", CamInfo(0).Password)
            Assert.True(Pump(5000, Function() main.lvAllCameraStatus.Items(0).SubItems(3).Text = "On-Link"))
        Finally
            StopMain()
            camera.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub TheCameraConfigurationPageLinksToTheCamerasWebPage()
        Opener.Install()
        ' No server runs on 8123: opening the web page needs only the address in the profile.
        Dim main = StartMain(cameraIni:=Profile(New CameraServer With {.Port = 8123, .Name = "Web"}))
        Try
            Click(main.cmdSetting)
            ' Nodes(0).Nodes(0) is the camera configuration page, which lists cameras in
            ' lvCameraConfig.
            main.tvSetting.SelectedNode = main.tvSetting.Nodes(0).Nodes(0)
            main.lvCameraConfig.Items(0).Selected = True
            Click(main.btnLinkWebPage)
            ' The opened address is the host and port with no trailing slash.
            Assert.True(Pump(3000, Function() Opener.Opened = "http://127.0.0.1:8123"))
        Finally
            StopMain()
        End Try
    End Sub
    <Fact>
    Public Sub SaveTellsWhenTheProfileCannotBeWritten()
        Dim main = StartMain(cameraIni:=Profile(New CameraServer With {.Port = 1, .Name = "Kept"}))
        Try
            ' The folder exists long enough for Save As to choose a file in it and is then
            ' deleted, so the later Save has nowhere to write.
            Dim folder = Path.Combine(SysInfo.RecordPath, "gone")
            Directory.CreateDirectory(folder)
            Choosing(main.SaveFileDialog, Path.Combine(folder, "saved.ini"), Sub() Click(main.btnSaveAs))
            Directory.Delete(folder, True)
            ' The failed write must show m_sMessage(5) exactly once and no other message.
            Assert.Equal({m_sMessage(5)}, Answering(Sub() Click(main.btnSave)))
        Finally
            StopMain()
        End Try
    End Sub
End Class
