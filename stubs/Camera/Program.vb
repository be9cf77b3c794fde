' Starts the camera stand-in (CameraServer.vb):
'   mono Camera.exe port=8081 user=admin password=admin name="Front Door" location=Hall
'        mac=00:0E:53:00:00:01 caps=mpeg4,mjpeg,micin,audioout,pt,motiondetect,triggerout,triggerin,rs485
' Lines on its input: "motion on", "motion off", "trigger high", "trigger low", "quit".
Imports System.Threading

''' <summary>
''' Applies key=value arguments to a CameraServer and starts it, then sets Motion or TriggerIn from
''' each console line and echoes it until quit.
''' </summary>
Module Program
    Sub Main(ByVal args As String())
        Dim camera As New CameraServer()
        For Each arg As String In args
            Dim parts As String() = arg.Split({"="c}, 2)
            Dim value As String = If(parts.Length > 1, parts(1), "")
            Select Case parts(0).ToLowerInvariant()
                Case "host" : camera.Host = value
                Case "port" : camera.Port = Integer.Parse(value)
                Case "user" : camera.UserName = value
                Case "password" : camera.Password = value
                Case "name" : camera.Name = value
                Case "location" : camera.Location = value
                Case "mac" : camera.MacAddress = value
                Case "caps" : camera.Capabilities = New HashSet(Of String)(value.Split(","c), StringComparer.OrdinalIgnoreCase)
            End Select
        Next
        camera.Start()
        camera.Print("listening on " & camera.Host & ":" & camera.Port.ToString())
        Do
            Dim line As String = Console.ReadLine()
            If line Is Nothing Then Thread.Sleep(Timeout.Infinite)
            Select Case line.Trim().ToLowerInvariant()
                Case "motion on" : camera.Motion = True
                Case "motion off" : camera.Motion = False
                Case "trigger high" : camera.TriggerIn = True
                Case "trigger low" : camera.TriggerIn = False
                Case "quit" : Exit Do
            End Select
            camera.Print(line)
        Loop
        camera.Stop()
    End Sub
End Module
