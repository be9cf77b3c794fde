Imports System.Reflection
Imports System.Threading
Imports Camera

''' <summary>
''' Starts the program's main window as the program does (the default frmMain instance), clicks its
''' controls, pumps its messages and answers its dialogs, and runs camera stand-ins.
''' </summary>
Public Module Program
    Public ReadOnly AppDir As String = UV.My.MyProject.Application.Info.DirectoryPath

    Sub New()
        ' An error in an event handler fails the test instead of waiting in an error dialog.
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
    End Sub

    ''' <summary>A new main window on the given System.ini and Camera.ini lines; Load and Shown run.</summary>
    Public Function StartMain(Optional ByVal systemIni As String = "", Optional ByVal cameraIni As String = Nothing) As frmMain
        StopMain()
        Dim record As String = Path.Combine(Path.GetTempPath(), "uvtest-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(record)
        File.WriteAllText(Path.Combine(AppDir, "System.ini"), "[System]" & vbCrLf & PasteString("RecordPath", 1, record) & PasteString("Profile", 1, Path.Combine(record, "Camera.ini")) & systemIni)
        If cameraIni IsNot Nothing Then File.WriteAllText(Path.Combine(record, "Camera.ini"), cameraIni)
        Dim main As frmMain = UV.My.MyProject.Forms.frmMain
        main.Show()
        Pump(300)
        Return main
    End Function

    ''' <summary>A main window on a profile of count cameras that nothing answers.</summary>
    Public Function StartWith(ByVal count As Integer, Optional ByVal systemIni As String = "") As frmMain
        Return StartMain(systemIni, Profile(Enumerable.Range(1, count).Select(Function(i) New CameraServer With {.Port = i, .Name = "Cam" & i.ToString()}).ToArray()))
    End Function

    ''' <summary>Closes the main window and clears the program's shared state.</summary>
    Public Sub StopMain()
        If UV.My.MyProject.Forms.m_frmMain IsNot Nothing Then
            For i As Integer = 0 To 15
                UV.My.MyProject.Forms.m_frmMain.Cam(i).Stop()
            Next
            UV.My.MyProject.Forms.frmMain = Nothing
        End If
        SysInfo = New stSysInfo()
        ReDim CamInfo(15)
        ReDim m_bDaysSch(MAX_NUMBER_OF_DAYS * 7 * MAX_NUMBER_OF_CAMERAS - 1)
        ReDim m_iTotalDatesSch(15)
    End Sub

    ''' <summary>Runs the window's messages for ms milliseconds, or until done is true.</summary>
    Public Function Pump(ByVal ms As Integer, Optional ByVal done As Func(Of Boolean) = Nothing) As Boolean
        Dim until As Date = Date.Now.AddMilliseconds(ms)
        While Date.Now < until
            Application.DoEvents()
            If done IsNot Nothing AndAlso done() Then Return True
            Thread.Sleep(10)
        End While
        Return done IsNot Nothing AndAlso done()
    End Function

    ''' <summary>True once the cameras in these slots show their frames.</summary>
    Public Function Playing(ByVal main As frmMain, ByVal ParamArray slots As Integer()) As Boolean
        Return Pump(5000, Function() slots.All(Function(slot) main.Cambg(slot).BackgroundImage IsNot Nothing))
    End Function

    ''' <summary>Adds the cameras as frmAddCamera does, with the login they take.</summary>
    Public Sub AddCameras(ByVal main As frmMain, ByVal ParamArray cameras As CameraServer())
        For Each server In cameras
            TmpCamInfo = New stCamInfo With {.RemoteHost = "127.0.0.1", .Port = server.Port, .UserName = server.UserName, .Password = server.Password}
            main.AddCameraIntoList()
        Next
    End Sub

    ''' <summary>Runs action and answers the file dialog that it opens with file.</summary>
    Public Sub Choosing(ByVal dialog As FileDialog, ByVal file As String, ByVal action As Action)
        Answering(action,
            Sub(form)
                Dim fields As Type = GetType(FileDialog)
                DirectCast(fields.GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog), ComboBox).Text = file
                DirectCast(fields.GetField("openSaveButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog), Button).PerformClick()
            End Sub)
    End Sub

    ''' <summary>A click on the control, as the user's mouse gives it.</summary>
    Public Sub Click(ByVal target As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Calls answer with each modal window (dialog or message box) that opens while action
    ''' runs; answer closes it. Returns the texts of the message boxes.</summary>
    Public Function Answering(ByVal action As Action, Optional ByVal answer As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim watcher As New Windows.Forms.Timer With {.Interval = 200}
        Dim busy As Boolean
        Dim closed As New HashSet(Of Form)
        AddHandler watcher.Tick,
            Sub()
                For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If open.Modal AndAlso open.Visible Then
                        If open.GetType().Name = "MessageBoxForm" Then
                            If closed.Add(open) Then seen.Add(CStr(open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(open)))
                            open.DialogResult = DialogResult.OK
                        ElseIf answer IsNot Nothing AndAlso Not busy Then
                            ' Answered after this tick, so that a message box the answer opens
                            ' meets the next tick.
                            busy = True
                            Dim dialog As Form = open
                            dialog.BeginInvoke(New Action(
                                Sub()
                                    Try
                                        answer(dialog)
                                    Finally
                                        busy = False
                                    End Try
                                End Sub))
                        End If
                    End If
                Next
            End Sub
        watcher.Start()
        Try
            action()
        Finally
            watcher.Stop()
            watcher.Dispose()
        End Try
        Return seen
    End Function

    Private m_NextPort As Integer = (Process.GetCurrentProcess().Id Mod 50) * 2

    ''' <summary>A camera stand-in on a free port of the device search's range, 8000-8099.</summary>
    Public Function StartCamera(ByVal name As String, Optional ByVal password As String = "admin") As CameraServer
        Do
            Dim port As Integer = 8000 + m_NextPort Mod 100
            m_NextPort += 1
            Try
                Dim http As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, port)
                http.Start()
                http.Stop()
                Using New Net.Sockets.UdpClient(port)
                End Using
            Catch ex As Net.Sockets.SocketException
                Continue Do
            End Try
            Dim camera As New CameraServer With {.Port = port, .Name = name, .Password = password, .Location = name & " room", .MacAddress = "00:0E:53:00:00:" & (port Mod 100).ToString("00")}
            camera.Start()
            Return camera
        Loop
    End Function

    ''' <summary>The Camera.ini lines of the given cameras, as WriteCameraSettingFile writes them.</summary>
    Public Function Profile(ByVal ParamArray cameras As CameraServer()) As String
        Dim ini As String = "[General]" & vbCrLf & PasteString("ID", 1, "Camera Setting") & PasteString("TotalCamera", 0, cameras.Length.ToString())
        For i As Integer = 0 To cameras.Length - 1
            ini &= "[Camera" & i.ToString() & "]" & vbCrLf & PasteString("RemoteHost", 1, "127.0.0.1") & PasteString("RemotePort", 0, cameras(i).Port.ToString()) &
                PasteString("Name", 1, cameras(i).Name) & PasteString("s1", 1, "admin") & PasteString("s2", 1, cameras(i).Password) &
                PasteString("SupportPT", 2, "True") & PasteString("SupportTriggerOut", 2, "True") & PasteString("SupportTriggerIn", 2, "True")
        Next
        Return ini
    End Function
End Module

''' <summary>
''' A desktop opener for the tests: an xdg-open first on PATH that notes what it was handed.
''' </summary>
Public Module Opener
    Private ReadOnly m_Folder As String = Path.Combine(Path.GetTempPath(), "uvtest-opener")

    Public ReadOnly Property Opened As String
        Get
            Dim list As String = Path.Combine(m_Folder, "opened")
            Return If(File.Exists(list), File.ReadAllText(list).Trim(), "")
        End Get
    End Property

    Public Sub Install()
        Directory.CreateDirectory(m_Folder)
        File.Delete(Path.Combine(m_Folder, "opened"))
        Dim script As String = Path.Combine(m_Folder, "xdg-open")
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & Path.Combine(m_Folder, "opened") & """" & vbLf)
        Process.Start("chmod", "+x " & script).WaitForExit()
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(m_Folder) Then
            Environment.SetEnvironmentVariable("PATH", m_Folder & ":" & Environment.GetEnvironmentVariable("PATH"))
        End If
    End Sub
End Module

''' <summary>
''' An SMTP server on this machine for the tests, which keeps each mail it is sent.
''' </summary>
Public Class MailSink
    Public ReadOnly Mails As New List(Of String)
    Private ReadOnly m_Listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)

    Public Sub New()
        m_Listener.Start()
        Dim server As New Thread(AddressOf Serve) With {.IsBackground = True}
        server.Start()
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(m_Listener.LocalEndpoint, Net.IPEndPoint).Port
        End Get
    End Property

    Public Sub [Stop]()
        m_Listener.Stop()
    End Sub

    Private Sub Serve()
        Try
            Do
                Using client = m_Listener.AcceptTcpClient(), reader As New StreamReader(client.GetStream()), writer As New StreamWriter(client.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
                    Dim mail As Text.StringBuilder = Nothing
                    writer.WriteLine("220 sink")
                    Do
                        Dim line As String = reader.ReadLine()
                        If line Is Nothing Then Exit Do
                        If mail IsNot Nothing AndAlso line = "." Then
                            SyncLock Mails
                                Mails.Add(mail.ToString())
                            End SyncLock
                            mail = Nothing
                            writer.WriteLine("250 kept")
                        ElseIf mail IsNot Nothing Then
                            mail.AppendLine(line)
                        ElseIf line.StartsWith("DATA") Then
                            mail = New Text.StringBuilder()
                            writer.WriteLine("354 go on")
                        ElseIf line.StartsWith("QUIT") Then
                            writer.WriteLine("221 bye")
                            Exit Do
                        Else
                            writer.WriteLine("250 ok")
                        End If
                    Loop
                End Using
            Loop
        Catch ex As Net.Sockets.SocketException
        End Try
    End Sub
End Class
