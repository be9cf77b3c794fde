
''' <summary>
''' Checks that loading applies the System.ini values and the camera profile, lists the camera by
''' name and shows its frames. Also checks that FetchString joins a quoted value spread over CRLF-
''' or LF-ended lines into one CRLF-joined string and stops before the next key.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub LoadReadsSettingsAndProfileAndShowsTheCameras()
        Dim camera = StartCamera("Hall")
        Try
            Dim main = StartMain(PasteString("ScanDelay", 0, "7") & PasteString("AdminID", 1, "boss"), Profile(camera))
            Assert.Equal(7, SysInfo.ScanDelay)
            Assert.Equal("boss", SysInfo.AdminID)
            Assert.Equal(1, SysInfo.CamCount)
            Assert.Equal("Hall", main.lvAllCameraStatus.Items(0).SubItems(1).Text)
            Assert.True(main.tvSetting.Nodes.Count > 0)
            Assert.True(Pump(5000, Function() main.vpCam0.BackgroundImage IsNot Nothing))
        Finally
            StopMain()
            camera.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ASettingsValueGoesOnOverLinesEndedEitherWay()
        For Each newLine In {vbCrLf, vbLf}
            Dim text = "[Message]" & newLine & vbTab & "Message0=s""First line" & newLine & "second line""" & newLine & vbTab & "Message1=s""x""" & newLine
            Assert.Equal("First line" & vbCrLf & "second line", FetchString(text, "Message", "Message0", 1))
        Next
    End Sub
End Class
