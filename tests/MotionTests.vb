Imports Camera

''' <summary>
''' Checks the motion, trigger, mail, pan-tilt and audio features of frmMain against CameraServer
''' instances whose Motion, TriggerIn, Capabilities and Sensitivity the tests set. What the program
''' did is read back through CamInfo, the status list, the server's TriggerOut and Commands, and the
''' files it writes. Each test starts its cameras and then starts the form, either from a profile or
''' by adding the cameras to it; Finally stops both.
''' </summary>
Public Class MotionTests
    ''' <summary>
    ''' Column indexes in a row of lvAllCameraStatus; the tests also read column 3 for link status
    ''' and column 4 for recording.
    ''' </summary>
    Private Const TRIG_IN As Integer = 7
    Private Const MOTION As Integer = 6

    <Fact>
    Public Sub MotionSettingsAreSavedForTheChosenCameraAndSensitivitiesRead()
        Dim camera = StartCamera("Settings")
        ' Window 1's sensitivity is set before the program starts, so the md.cgi list it reads
        ' already carries 7.
        camera.Sensitivity(1) = 7
        Try
            Dim main = StartMain(cameraIni:=Profile(camera))
            Assert.True(Playing(main, 0))
            Assert.Equal(7, CamInfo(0).Sensitivity1)
            Click(main.cmdSetting)
            ' Nodes(2) is the motion page whose controls are set below.
            main.tvSetting.SelectedNode = main.tvSetting.Nodes(2)
            main.chkAlarm.Checked = True
            ' Index 1 of cboAlarmType is stored as ALARMTYPE_ANY_MOTION_BEEP.
            main.cboAlarmType.SelectedIndex = 1
            main.chkMotionRecording.Checked = True
            main.chkSendMail.Checked = True
            main.chkTriggerOut.Checked = True
            ' Index 4 is stored as TriggerOutInterval 4 and sets tmrTrigOut0 to 5000 ms.
            main.cboTriggerOutSec.SelectedIndex = 4
            Click(main.btnApplyMotion)
            Assert.Equal(ALARMTYPE_ANY_MOTION_BEEP, CamInfo(0).AlarmType)
            Assert.True(CamInfo(0).MotionRecording And CamInfo(0).SendMail And CamInfo(0).MotionTriggerOut)
            Assert.Equal(4, CamInfo(0).TriggerOutInterval)
            Assert.Equal(5000, main.tmrTrigOut0.Interval)
            ' Apply writes the interval to the profile file at once, not only to CamInfo.
            Assert.Contains(PasteString("TriggerOutInterval", 0, "4"), File.ReadAllText(SysInfo.Profile))
        Finally
            StopMain()
            camera.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub MotionShowsRecordsAndPulsesTheTriggerOutput()
        Dim camera = StartCamera("Motion")
        Try
            ' The appended keys turn on alarm, motion recording and trigger output for the camera,
            ' with AlarmType 2 and TriggerOutInterval 0.
            Dim main = StartMain(cameraIni:=Profile(camera) & PasteString("Alarm", 2, "True") & PasteString("AlarmType", 0, "2") &
                                 PasteString("MotionRecording", 2, "True") & PasteString("MotionTriggerOut", 2, "True") & PasteString("TriggerOutInterval", 0, "0"))
            Assert.True(Playing(main, 0))
            ' The motion recording stops 4 s, not 10 s, after the motion, to keep the test short.
            main.tmrMD0.Interval = 4000
            camera.Motion = True
            ' All three must hold at once: status MD, a running motion recording, and a GPIO
            ' update that set the server's TriggerOut to high.
            Assert.True(Pump(5000, Function() main.lvAllCameraStatus.Items(0).SubItems(MOTION).Text = "MD" And CamInfo(0).IsMotionRecord And camera.TriggerOut = "high"))
            Assert.Equal("Rec", main.lvAllCameraStatus.Items(0).SubItems(4).Text)
            ' With interval 0, the program sets the output back to low within the 3000 wait.
            Assert.True(Pump(3000, Function() camera.TriggerOut = "low"))
            camera.Motion = False
            ' The 7000 wait covers the 4000 set on tmrMD0 plus time for the recording to close.
            Assert.True(Pump(7000, Function() Not CamInfo(0).IsMotionRecord))
            Assert.NotEmpty(Directory.GetFiles(Path.Combine(SysInfo.RecordPath, "127.0.0.1_" & camera.Port.ToString(), "MotionRecordingFile"), "*.avi"))
            ' The MD mark in column 6 must also clear once motion has stopped.
            Assert.True(Pump(8000, Function() main.lvAllCameraStatus.Items(0).SubItems(MOTION).Text = ""))
        Finally
            StopMain()
            camera.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub MotionMailCarriesThePictureToTheMailServer()
        Dim camera = StartCamera("Mail")
        Dim sink As New MailSink()
        Try
            ' SendMail is on from the profile, while the mail settings are entered on the page and
            ' applied.
            Dim main = StartMain(cameraIni:=Profile(camera) & PasteString("SendMail", 2, "True"))
            Click(main.cmdSetting)
            main.tvSetting.SelectedNode = main.tvSetting.Nodes(2).Nodes(0)
            ' The mail host is given as host:port, pointing at the local MailSink.
            main.txtMailHost.Text = "127.0.0.1:" & sink.Port.ToString()
            main.txtMailFrom.Text = "camera@example.com"
            main.txtMailTo.Text = "guard@example.com"
            main.txtMailSubject.Text = "Motion"
            Click(main.btnApplyMail)
            Click(main.cmdSetting)
            ' Mail settings go to System.ini, not to the camera profile.
            Assert.Contains(PasteString("MailTo", 1, "guard@example.com"), File.ReadAllText(Path.Combine(AppDir, "System.ini")))
            Assert.True(Playing(main, 0))
            camera.Motion = True
            ' Each mail, not only the first, carries a picture: base64 of a JPEG starts "/9j/".
            Assert.True(Pump(15000, Function() sink.Mails.Count > 1))
            ' Each of the first two mails carries the picture as an attachment named Temp.jpg.
            Assert.All(sink.Mails.Take(2), Sub(mail) Assert.Contains("attachment; filename=Temp.jpg", mail))
            Assert.All(sink.Mails.Take(2), Sub(mail) Assert.Contains("/9j/", mail))
            Assert.Contains("Subject: Motion", sink.Mails(0))
            ' IsSendMail must clear within 3000 after the mails, so the sending state is not left
            ' set.
            Assert.True(Pump(3000, Function() Not CamInfo(0).IsSendMail))
        Finally
            StopMain()
            camera.Stop()
            sink.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub TriggerOutputFollowsTheButtonAndTheInputIsShown()
        Dim camera = StartCamera("Trigger")
        Try
            Dim main = StartMain(cameraIni:=Profile(camera))
            Assert.True(Playing(main, 0))
            ' Each press toggles the output; the server stores TriggerOut0 from the GPIO update
            ' before the click returns, so no wait is needed.
            Click(main.cmdTriggerOut)
            Assert.Equal("high", camera.TriggerOut)
            Click(main.cmdTriggerOut)
            Assert.Equal("low", camera.TriggerOut)
            ' The input column follows the X-TriggerIn header of the frames, so it changes only as
            ' new frames arrive.
            Assert.True(Pump(2000, Function() main.lvAllCameraStatus.Items(0).SubItems(TRIG_IN).Text = "Low"))
            camera.TriggerIn = True
            Assert.True(Pump(2000, Function() main.lvAllCameraStatus.Items(0).SubItems(TRIG_IN).Text = "High"))
        Finally
            StopMain()
            camera.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub PanTiltButtonsSendTheirMovesToACameraThatSteers()
        ' Three setups: the PT server keeps the pt capability, the RS485 server swaps it for
        ' rs485, and Fixed has neither.
        Dim pt = StartCamera("PT"), rs = StartCamera("RS485"), fixed = StartCamera("Fixed")
        ' Capabilities change before AddCameras, so the parameter list the program reads already
        ' shows them.
        rs.Capabilities.Remove("pt")
        rs.Capabilities.Add("rs485")
        fixed.Capabilities.Remove("pt")
        Try
            Dim main = StartMain()
            AddCameras(main, pt, rs, fixed)
            Click(main.cmdLeftTop)
            ' Takes the value after the last = of each ptctrl.cgi line: cmdLeftTop sends stop,
            ' then left, then up.
            Assert.Equal({"stop", "left", "up"}, pt.Commands.Where(Function(line) line.StartsWith("/cgi/admin/ptctrl.cgi")).Select(Function(line) line.Substring(line.LastIndexOf("=") + 1)))
            ' Selecting a row in lvAllCameraStatus makes that camera the target of the next
            ' button.
            main.lvAllCameraStatus.Items(1).Selected = True
            Click(main.cmdHome)
            ' The RS485 camera gets the move through rs485ctl.cgi with Cmd=home and Speed=6.
            Assert.Contains("/cgi/admin/rs485ctl.cgi?action=move&Cmd=home&Speed=6", rs.Commands)
            main.lvAllCameraStatus.Items(2).Selected = True
            Click(main.cmdRight)
            ' A camera with neither capability receives no move command at all.
            Assert.DoesNotContain(fixed.Commands, Function(line) line.Contains("move"))
        Finally
            StopMain()
            For Each server In {pt, rs, fixed}
                server.Stop()
            Next
        End Try
    End Sub

    <Fact>
    Public Sub ListenAndTalkToggleForACameraWithAudio()
        Dim camera = StartCamera("Audio")
        Try
            Dim main = StartMain()
            AddCameras(main, camera)
            Assert.True(Playing(main, 0))
            ' Listening to a camera also makes it the focus camera, and a second press ends both.
            Click(main.cmdAudio)
            Assert.True(CamInfo(0).IsListen And main.Cam(0).FocusCamera)
            Click(main.cmdAudio)
            Assert.False(CamInfo(0).IsListen Or main.Cam(0).FocusCamera)
            Click(main.cmdTalk)
            Assert.True(CamInfo(0).IsTalk)
            Click(main.cmdTalk)
            Assert.False(CamInfo(0).IsTalk)
        Finally
            StopMain()
            camera.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub TheAudioPageOfTheEnglishDefaultsTurnsACamerasAudioOff()
        Dim language = Path.Combine(AppDir, "language.ulv")
        ' Hiding language.ulv makes the program run on its English defaults; Finally moves the
        ' file back for later tests.
        File.Move(language, language & ".off")
        Dim camera = StartCamera("Quiet")
        Try
            Dim main = StartMain()
            AddCameras(main, camera)
            Assert.True(CamInfo(0).Audio)
            Click(main.cmdSetting)
            ' Nodes(1) is the audio page, which must show palAudio with the camera's audio
            ' checked.
            main.tvSetting.SelectedNode = main.tvSetting.Nodes(1)
            Assert.True(main.palAudio.Visible)
            Assert.True(main.chkCameraAudio.Checked)
            main.chkCameraAudio.Checked = False
            Click(main.btnApplyCameraAudio)
            ' Apply turns audio off both in CamInfo and in the running Cam(0).
            Assert.False(CamInfo(0).Audio Or main.Cam(0).Audio)
        Finally
            StopMain()
            camera.Stop()
            File.Move(language & ".off", language)
        End Try
    End Sub
    <Fact>
    Public Sub FullScreenKeepsTheSoundOfTheActiveCameraAfterADelete()
        Dim first = StartCamera("First"), camera = StartCamera("Heard")
        Try
            Dim main = StartMain()
            AddCameras(main, first, camera)
            ' Deleting First leaves Heard in slot 1 at list position 0, so the audio and
            ' full-screen buttons act on slot 1.
            main.lvCamList.Items(0).Selected = True
            Click(main.btnDeleteCamera)
            Click(main.cmdAudio)
            Assert.True(CamInfo(1).IsListen And main.Cam(1).FocusCamera)
            Click(main.cmdViewModeFull)
            ' Gives the full-screen form 300 ms to open before focus is checked.
            Pump(300)
            Assert.True(main.Cam(1).FocusCamera)
        Finally
            ' Clearing frmFullScreen lets the next test create it anew.
            UV.My.MyProject.Forms.frmFullScreen = Nothing
            StopMain()
            first.Stop()
            camera.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub TheNinthCamerasMotionRecordingOutlastsASecond()
        Dim camera = StartCamera("Ninth")
        Try
            ' Eight camera entries on ports 1 to 8 are never started; the running camera comes
            ' ninth, in slot 8.
            Dim others = Enumerable.Range(1, 8).Select(Function(i) New CameraServer With {.Port = i, .Name = "Cam" & i.ToString()})
            Dim main = StartMain(cameraIni:=Profile(others.Concat({camera}).ToArray()) & PasteString("MotionRecording", 2, "True"))
            camera.Motion = True
            Assert.True(Pump(15000, Function() CamInfo(8).IsMotionRecord))
            ' False here means the recording stayed on for the whole 1800 wait, so it did not stop
            ' after about a second.
            Assert.False(Pump(1800, Function() Not CamInfo(8).IsMotionRecord))
        Finally
            StopMain()
            camera.Stop()
        End Try
    End Sub
End Class
