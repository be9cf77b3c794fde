Imports Camera

''' <summary>
''' Each test starts the main window through the shared helpers and stops it in Finally, so the
''' shared SysInfo, CamInfo and schedule arrays start fresh for the next test even when an assertion
''' fails.
''' </summary>
Public Class RecordTests
    Private Shared Function CameraFolder(ByVal camera As CameraServer, ByVal kind As String) As String
        Return Path.Combine(SysInfo.RecordPath, "127.0.0.1_" & camera.Port.ToString(), kind)
    End Function

    ''' <summary>
    ''' A folder the program has not made yet yields an empty array instead of throwing, so
    ''' Assert.Empty and Pump conditions can run before the first file exists.
    ''' </summary>
    Private Shared Function Files(ByVal folder As String, ByVal pattern As String) As String()
        Return If(Directory.Exists(folder), Directory.GetFiles(folder, pattern), New String() {})
    End Function

    ''' <summary>Sparse .avi files of size MB each, made apart ms after one another.</summary>
    Private Shared Sub Fill(ByVal folder As String, ByVal count As Integer, ByVal size As Integer, ByVal apart As Integer)
        Directory.CreateDirectory(folder)
        For i = 1 To count
            Using stream As New FileStream(Path.Combine(folder, "old" & i.ToString() & ".avi"), FileMode.Create)
                ' SetLength gives the new file its full length without writing data, so 200 gives
                ' 209,715,200 bytes at once.
                stream.SetLength(size * 1048576L)
            End Using
            ' The pause gives each file a later write time than the one before it. With 1100 ms,
            ' old1 is more than a second older than old2.
            Threading.Thread.Sleep(apart)
        Next
    End Sub

    <Fact>
    Public Sub SnapshotsSaveTheActiveCameraOrEveryCamera()
        ' Both cameras are listening before the window loads the profile, so slots 0 and 1 can
        ' show frames.
        Dim cameras = {StartCamera("One"), StartCamera("Two")}
        Try
            Dim main = StartMain(cameraIni:=Profile(cameras))
            Click(main.cmdViewMode4)
            Assert.True(Playing(main, 0, 1))
            ' A plain snapshot saves only the first camera, so the first folder gets one jpg and
            ' the second stays empty.
            Click(main.cmdSnapshot)
            Assert.Single(Files(CameraFolder(cameras(0), "SnapshotFile"), "*.jpg"))
            Assert.Empty(Files(CameraFolder(cameras(1), "SnapshotFile"), "*.jpg"))
            ' The all-camera snapshot adds one file per camera: the first folder goes from 1 to 2
            ' and the second from 0 to 1.
            Click(main.cmdAllSnapshot)
            Assert.Equal(2, Files(CameraFolder(cameras(0), "SnapshotFile"), "*.jpg").Length)
            Assert.Single(Files(CameraFolder(cameras(1), "SnapshotFile"), "*.jpg"))
        Finally
            StopMain()
            For Each server In cameras
                server.Stop()
            Next
        End Try
    End Sub

    <Fact>
    Public Sub RecordingGoesOnInANewFileWhenOneIsFull()
        Dim camera = StartCamera("Rec")
        Try
            ' The FileSize line is appended under [System], so each recording file is limited to 1
            ' MB and a second file should appear within the 20-second pump.
            Dim main = StartMain(PasteString("FileSize", 0, "1"), Profile(camera))
            Assert.True(Playing(main, 0))
            Click(main.cmdRecord)
            Assert.True(CamInfo(0).IsRecord)
            ' Column 4 of the status list reads "Rec" while recording and empties after the second
            ' click.
            Assert.Equal("Rec", main.lvAllCameraStatus.Items(0).SubItems(4).Text)
            Dim folder = CameraFolder(camera, "NormalRecordingFile")
            Assert.True(Pump(20000, Function() Files(folder, "*.avi").Length >= 2))
            Click(main.cmdRecord)
            Assert.False(CamInfo(0).IsRecord)
            Assert.True(Pump(1000, Function() main.lvAllCameraStatus.Items(0).SubItems(4).Text = ""))
            ' The first file by name is taken as the finished one. Its length must lie between 1
            ' MiB and 1 MiB plus 200,000 bytes.
            Dim full = Files(folder, "*.avi").OrderBy(Function(name) name).First()
            Dim header = File.ReadAllBytes(full)
            ' A RIFF file starts with "RIFF", then a 4-byte size, then the form type at bytes 8 to
            ' 11.
            Assert.Equal("RIFF", Text.Encoding.ASCII.GetString(header, 0, 4))
            Assert.Equal("AVI ", Text.Encoding.ASCII.GetString(header, 8, 4))
            Assert.InRange(header.Length, 1048576, 1048576 + 200000)
        Finally
            StopMain()
            camera.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub RecordingSettingsAreSavedAndGivenToTheCameras()
        Dim camera = StartCamera("Set")
        Try
            Dim main = StartMain(cameraIni:=Profile(camera))
            Assert.True(Playing(main, 0))
            Click(main.cmdSetting)
            ' Selecting the second node of the settings tree is what shows palRecord.
            main.tvSetting.SelectedNode = main.tvSetting.Nodes(1)
            Assert.True(main.palRecord.Visible)
            Assert.Equal(SysInfo.RecordPath, main.lblRecordPath.Text)
            Dim other = Path.Combine(SysInfo.RecordPath, "other")
            Directory.CreateDirectory(other)
            main.lblRecordPath.Text = other
            main.cboFileSize.SelectedItem = 5
            main.nudRecycleSize.Value = 2000
            main.chkRecycle1.Checked = True
            Click(main.btnApplyRecording)
            Assert.Equal(5, main.Cam(0).RecFileSize)
            ' Applying rebuilds each camera's path from the new root, the host and port folder,
            ' and NormalRecordingFile.
            Assert.Equal(other & "\127.0.0.1_" & camera.Port.ToString() & "\NormalRecordingFile", main.Cam(0).RecordPath)
            Assert.True(CamInfo(0).EnableRecycle)
            Dim settings = File.ReadAllText(Path.Combine(AppDir, "System.ini"))
            Assert.Contains(PasteString("RecordPath", 1, other), settings)
            Assert.Contains(PasteString("FileSize", 0, "5"), settings)
            Assert.Contains(PasteString("RecycleSize", 0, "2000"), settings)
        Finally
            StopMain()
            camera.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub RecyclingDeletesTheOldestAndWithoutItAFullFolderRecordsNothing()
        Dim camera = StartCamera("Full")
        Try
            Dim main = StartMain(cameraIni:=Profile(camera))
            Assert.True(Playing(main, 0))
            Dim folder = CameraFolder(camera, "NormalRecordingFile")
            ' Three 200 MB files are made in order, old1 first. After recycling is applied, only
            ' old1 is expected to be gone.
            Fill(folder, 3, 200, 1100)
            Click(main.cmdSetting)
            main.tvSetting.SelectedNode = main.tvSetting.Nodes(1)
            main.chkRecycle1.Checked = True
            Click(main.btnApplyRecording)
            Assert.Equal({"old2.avi", "old3.avi"}, Files(folder, "*.avi").Select(Function(name) Path.GetFileName(name)).OrderBy(Function(name) name))
            Click(main.cmdSetting)

            ' FileMode.Create remakes old1 to old3 and adds old4: four files of 300 MB, 1200 MB in
            ' all.
            Fill(folder, 4, 300, 0)
            ' Recycling is switched off in CamInfo directly, so the full folder must block
            ' recording with message 14 and a "Disk full" status.
            CamInfo(0).EnableRecycle = False
            Assert.Equal({m_sMessage(14)}, Answering(Sub() Click(main.cmdRecord)))
            Assert.False(CamInfo(0).IsRecord)
            Assert.Equal("Disk full", main.lvAllCameraStatus.Items(0).SubItems(4).Text)
        Finally
            StopMain()
            camera.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ScheduleStartsAndStopsRecording()
        Dim camera = StartCamera("Sched")
        Try
            Dim main = StartMain(cameraIni:=Profile(camera))
            Assert.True(Playing(main, 0))
            Click(main.cmdSetting)
            main.tvSetting.SelectedNode = main.tvSetting.Nodes(1).Nodes(0)
            Dim attempt = 0
            ' Answering calls the answer again while the dialog stays open. The first pass sets
            ' the stop to yesterday, which brings message 6. The second pass sets it to tomorrow
            ' and is accepted as the single row.
            Dim messages = Answering(Sub() Click(main.BtnAddDatesSchedule),
                Sub(dialog)
                    Dim schedule = DirectCast(dialog, frmAddDateSchedule)
                    attempt += 1
                    schedule.dtpStop.Value = Date.Now.AddDays(If(attempt = 1, -1, 1))
                    Click(schedule.btnOK)
                End Sub)
            Assert.Equal({m_sMessage(6)}, messages)
            Assert.Equal(1, main.lvDatesSchedule.Items.Count)
            ' Apply blocks for a second and the timer's first check comes a second later, while
            ' ToString drops the stop's fraction: the range must outlast that check.
            main.lvDatesSchedule.Items(0).SubItems(2).Text = Date.Now.AddSeconds(6).ToString()
            Click(main.btnApplySchedule)
            ' Recording must start within 3 seconds of Apply and end within 8 seconds, once the
            ' 6-second stop has passed.
            Assert.True(Pump(3000, Function() CamInfo(0).IsScheduleRecord))
            Assert.True(Pump(8000, Function() Not CamInfo(0).IsScheduleRecord))

            main.tabSchedule.SelectedIndex = 1
            ' The half-hour slot ticked below must still be the current one at the timer's check.
            Pump(6000, Function() Date.Now.AddSeconds(5).Minute \ 30 = Date.Now.Minute \ 30)
            ' DayOfWeek converts to its number, with Sunday as 0, which picks the matching day
            ' tab.
            main.tabDaysSchedule.SelectedIndex = Date.Now.DayOfWeek
            ' Items are half-hour slots, hour times 2 plus minute \ 30. At 14:40 this gives 28 + 1
            ' = 29.
            main.lvDaysSchedule.Items(Date.Now.Hour * 2 + Date.Now.Minute \ 30).Checked = True
            Click(main.btnApplySchedule)
            Assert.True(Pump(3000, Function() CamInfo(0).IsScheduleRecord))
        Finally
            StopMain()
            camera.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub AWeeklySlotThatEndedAtMidnightStopsRecording()
        ' Port 1 has no listener, so only the scheduling state is checked, not frames.
        Dim main = StartMain(cameraIni:=Profile(New CameraServer With {.Port = 1, .Name = "Night"}))
        Try
            ' (DayOfWeek + 6) Mod 7 is yesterday: Sunday, 0, gives 6. Slot 47 is 23:30 to midnight
            ' by the same indexing, so this slot ended at the last midnight.
            ScheduleInfo(0) = New stScheduleRecordingInfo With {.Type = 1, .DayOfWeek = (Date.Now.DayOfWeek + 6) Mod 7, .IndexOfDay = 47}
            main.CamStartRecord(0, 1, 0, 0)
            Assert.True(Pump(4000, Function() Not CamInfo(0).IsScheduleRecord))
        Finally
            StopMain()
        End Try
    End Sub

    <Fact>
    Public Sub PlayOpensTheChosenRecording()
        ' Puts the logging xdg-open first on PATH. Opened then shows the path that Play handed on.
        Opener.Install()
        Dim main = StartMain()
        Try
            Dim recording = Path.Combine(SysInfo.RecordPath, "chosen.avi")
            ' An empty file is written so the file dialog accepts an existing name.
            File.WriteAllText(recording, "")
            Choosing(main.OpenFileDialog, recording, Sub() Click(main.cmdPlay))
            Assert.True(Pump(3000, Function() Opener.Opened = recording))
        Finally
            StopMain()
        End Try
    End Sub
    <Fact>
    Public Sub AScheduleOnAFullFolderRecordsNothingAndSaysSoOnItsOwnRow()
        Dim cameras = {New CameraServer With {.Port = 1, .Name = "Active"}, New CameraServer With {.Port = 2, .Name = "Full"}}
        ' The schedule lines follow the profile, so they land in the last section, [Camera1], the
        ' "Full" camera. The schedule starts 2 seconds after load and runs for an hour.
        Dim main = StartMain(cameraIni:=Profile(cameras) & PasteString("TotalDatesSch", 0, "1") &
                             PasteString("DatesSchStart0", 1, Date.Now.AddSeconds(2).ToString()) & PasteString("DatesSchStop0", 1, Date.Now.AddHours(1).ToString()))
        Try
            ' A single 1100 MB file fills the second camera's folder before the schedule begins.
            Fill(CameraFolder(cameras(1), "NormalRecordingFile"), 1, 1100, 0)
            Assert.True(Pump(8000, Function() main.lvAllCameraStatus.Items(1).SubItems(4).Text = "Disk full"))
            ' The extra time lets further timer checks run. The full camera must still not record,
            ' and the first camera's row must stay blank.
            Pump(1500)
            Assert.False(CamInfo(1).IsScheduleRecord)
            Assert.Equal("", main.lvAllCameraStatus.Items(0).SubItems(4).Text)
        Finally
            StopMain()
        End Try
    End Sub

    <Fact>
    Public Sub ARecycleSizeTheDiskCannotHoldIsRefusedAndTheOldOneKept()
        Dim main = StartWith(4)
        Try
            Click(main.cmdSetting)
            main.tvSetting.SelectedNode = main.tvSetting.Nodes(1)
            ' 100000 MB is refused with message 14, and both SysInfo and the control must return
            ' to 1000.
            main.nudRecycleSize.Value = 100000
            Assert.Equal({m_sMessage(14)}, Answering(Sub() Click(main.btnApplyRecording)))
            Assert.Equal(1000, SysInfo.RecycleSize)
            Assert.Equal(1000, main.nudRecycleSize.Value)
        Finally
            StopMain()
        End Try
    End Sub

    <Fact>
    Public Sub TheScheduleTabsShowTheChosenCamerasSchedule()
        ' With no cameras, opening the schedule page and switching its tabs must not throw,
        ' because the shared setup makes handler errors throw.
        Dim main = StartMain()
        Try
            Click(main.cmdSetting)
            main.tvSetting.SelectedNode = main.tvSetting.Nodes(1).Nodes(0)
            main.tabSchedule.SelectedIndex = 1
            main.tabSchedule.SelectedIndex = 0
            StopMain()

            Dim cameras = {"A", "B", "C"}.Select(Function(name, i) New CameraServer With {.Port = i + 1, .Name = name}).ToArray()
            ' The schedule lines are inserted just before [Camera2], so they belong to camera B.
            main = StartMain(cameraIni:=Profile(cameras).Replace("[Camera2]", PasteString("TotalDatesSch", 0, "1") &
                             PasteString("DatesSchStart0", 1, Date.Now.AddDays(1).ToString()) & PasteString("DatesSchStop0", 1, Date.Now.AddDays(2).ToString()) & "[Camera2]"))
            ' After camera A is deleted, the schedule page is expected to show one row, and
            ' switching tabs must keep it at one.
            main.lvCamList.Items(0).Selected = True
            Click(main.btnDeleteCamera)
            Click(main.cmdSetting)
            main.tvSetting.SelectedNode = main.tvSetting.Nodes(1).Nodes(0)
            Assert.Equal(1, main.lvDatesSchedule.Items.Count)
            main.tabSchedule.SelectedIndex = 1
            main.tabSchedule.SelectedIndex = 0
            Assert.Equal(1, main.lvDatesSchedule.Items.Count)
        Finally
            StopMain()
        End Try
    End Sub
End Class
