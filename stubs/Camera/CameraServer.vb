' Stand-in for an IP camera, a device that cannot be had here. It answers on 127.0.0.1 (or the
' host it is given) what the program asks of a camera: the parameter and motion-window lists, the
' GPIO, pan-tilt and RS485 commands (kept and printed on its output), the frames (a generated
' picture with the camera's name and the time, carrying the motion and trigger-input state in the
' X-Motion and X-TriggerIn headers), HTTP 401 to a wrong login, and the device search's UDP probe
' on the same port number.
Imports System.Drawing.Imaging
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' Start binds an HttpListener prefix on Host:Port and a UdpClient on the same port number, then
''' runs two background loops. Serve hands each HTTP request to the thread pool, where Reply checks
''' the Basic login and either sends a Frame for the image path or routes any other path through
''' Command. Answer replies to each "SEARCH" datagram with Host, Port, MAC and escaped name. Motion,
''' TriggerIn, TriggerOut, Sensitivity and Commands are shared between these threads and the caller,
''' and Print locks Commands. Stop closes the listener and the UDP client, and both loops end on the
''' exceptions that closing raises.
''' </summary>
Public Class CameraServer
    Public Property Host As String = "127.0.0.1"
    Public Property Port As Integer = 8081
    Public Property UserName As String = "admin"
    Public Property Password As String = "admin"
    Public Property Name As String = "Camera"
    Public Property Location As String = ""
    Public Property MacAddress As String = "00:0E:53:00:00:01"
    ''' <summary>mpeg4, mjpeg, micin, audioout, pt, motiondetect, triggerout, triggerin, rs485.</summary>
    Public Property Capabilities As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"mpeg4", "mjpeg", "micin", "audioout", "pt", "motiondetect", "triggerout", "triggerin"}
    Public Property Motion As Boolean
    Public Property TriggerIn As Boolean
    Public Property TriggerOut As String = "low"
    Public Property RS485Enable As String = "yes"
    Public ReadOnly Sensitivity As Integer() = {5, 5, 5}
    ''' <summary>Every command the camera received, as it prints them.</summary>
    Public ReadOnly Commands As New List(Of String)

    Private ReadOnly m_Http As New HttpListener()
    Private ReadOnly m_Random As New Random()
    Private m_Udp As UdpClient

    Public Sub Start()
        m_Http.Prefixes.Add("http://" & Host & ":" & Port.ToString() & "/")
        m_Http.Start()
        m_Udp = New UdpClient(New IPEndPoint(IPAddress.Any, Port))
        Dim web As New Thread(AddressOf Serve) With {.IsBackground = True}
        web.Start()
        Dim search As New Thread(AddressOf Answer) With {.IsBackground = True}
        search.Start()
    End Sub

    Public Sub [Stop]()
        m_Http.Close()
        m_Udp.Close()
    End Sub

    Private Sub Serve()
        While m_Http.IsListening
            Dim context As HttpListenerContext
            Try
                context = m_Http.GetContext()
            Catch ex As Exception When TypeOf ex Is HttpListenerException OrElse TypeOf ex Is ObjectDisposedException OrElse TypeOf ex Is InvalidOperationException
                Return
            End Try
            ThreadPool.QueueUserWorkItem(Sub() Reply(context))
        End While
    End Sub

    Private Sub Reply(ByVal context As HttpListenerContext)
        Dim response As HttpListenerResponse = context.Response
        Dim login As String = Convert.ToBase64String(Encoding.UTF8.GetBytes(UserName & ":" & Password))
        Dim body As Byte()
        Try
            If context.Request.Headers("Authorization") <> "Basic " & login Then
                response.StatusCode = 401
                response.AddHeader("WWW-Authenticate", "Basic realm=""camera""")
                body = Encoding.ASCII.GetBytes("Unauthorized")
            ElseIf context.Request.Url.AbsolutePath = "/cgi/jpg/image.cgi" Then
                response.ContentType = "image/jpeg"
                response.AddHeader("X-Motion", If(Motion, "1", "0"))
                response.AddHeader("X-TriggerIn", If(TriggerIn, "1", "0"))
                body = Frame()
            Else
                Dim text As String = Command(context.Request.Url.AbsolutePath, context.Request.QueryString)
                If text Is Nothing Then response.StatusCode = 404
                body = Encoding.UTF8.GetBytes(If(text, "Not Found"))
            End If
            response.ContentLength64 = body.Length
            response.OutputStream.Write(body, 0, body.Length)
            response.Close()
        Catch ex As Exception When TypeOf ex Is HttpListenerException OrElse TypeOf ex Is IOException OrElse TypeOf ex Is ObjectDisposedException
        End Try
    End Sub

    ''' <summary>The reply to a CGI path, CRLF line ends; Nothing for a path the camera lacks.</summary>
    Private Function Command(ByVal path As String, ByVal query As Specialized.NameValueCollection) As String
        Dim action As String = query("action")
        If path = "/cgi/admin/param.cgi" AndAlso action = "alllist" Then
            Return "MacAddress=" & MacAddress & vbCrLf & "ServerName=" & Escape(Name) & vbCrLf & "ServerLocation=" & Escape(Location) & vbCrLf &
                String.Concat({"MPEG4", "MJPEG", "MicIn", "AudioOut", "PT", "MotionDetect", "TriggerOut", "TriggerIn", "RS485"}.Select(
                    Function(key) key & "=" & If(Capabilities.Contains(key), "1", "0") & vbCrLf))
        End If
        If path = "/cgi/motion/md.cgi" AndAlso action = "listall" Then
            Return String.Concat(Enumerable.Range(0, 3).Select(Function(i) "ID=" & i.ToString() & vbCrLf & "Sensitivity=" & Sensitivity(i).ToString() & vbCrLf))
        End If
        Print(path & "?" & String.Join("&", query.AllKeys.Select(Function(key) key & "=" & query(key))))
        If path = "/cgi/admin/param.cgi" AndAlso action = "list" AndAlso query("group") = "RS485" Then Return "Enable=" & RS485Enable & vbCrLf
        If path = "/cgi/admin/param.cgi" AndAlso action = "update" AndAlso query("group") = "GPIO" Then
            If query("TriggerOut0") IsNot Nothing Then TriggerOut = query("TriggerOut0")
            Return "OK" & vbCrLf
        End If
        If (path = "/cgi/admin/ptctrl.cgi" OrElse path = "/cgi/admin/rs485ctl.cgi") AndAlso action = "move" Then Return "OK" & vbCrLf
        Return Nothing
    End Function

    Public Sub Print(ByVal line As String)
        SyncLock Commands
            Commands.Add(line)
        End SyncLock
        Console.WriteLine(Port.ToString() & ": " & line)
    End Sub

    ''' <summary>%XX escapes of the UTF-8 bytes, as the program's TextEncode reads them.</summary>
    Private Shared Function Escape(ByVal text As String) As String
        Return String.Concat(Encoding.UTF8.GetBytes(text).Select(Function(b) If(b > 32 AndAlso b < 127 AndAlso b <> 37 AndAlso b <> 61, ChrW(b).ToString(), "%" & b.ToString("X2"))))
    End Function

    ''' <summary>The picture: the name and the time over a noisy scene, some 50 KB as a JPEG.</summary>
    Private Function Frame() As Byte()
        Using picture As New Bitmap(320, 240, PixelFormat.Format24bppRgb), font As New Font(FontFamily.GenericSansSerif, 14), stream As New MemoryStream()
            Dim pixels As BitmapData = picture.LockBits(New Rectangle(0, 0, 320, 240), ImageLockMode.WriteOnly, picture.PixelFormat)
            Dim scene(pixels.Stride * 240 - 1) As Byte
            SyncLock m_Random
                m_Random.NextBytes(scene)
            End SyncLock
            Runtime.InteropServices.Marshal.Copy(scene, 0, pixels.Scan0, scene.Length)
            picture.UnlockBits(pixels)
            Dim g As Graphics = Graphics.FromImage(picture)
            g.FillRectangle(If(Motion, Brushes.DarkRed, Brushes.DarkSlateBlue), 0, 0, 320, 80)
            g.DrawString(Name & vbCrLf & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & If(Motion, vbCrLf & "MOTION", ""), font, Brushes.White, 10, 10)
            g.Dispose()
            picture.Save(stream, ImageFormat.Jpeg)
            Return stream.ToArray()
        End Using
    End Function

    Private Sub Answer()
        Try
            Do
                Dim sender As New IPEndPoint(IPAddress.Any, 0)
                If Encoding.ASCII.GetString(m_Udp.Receive(sender)) = "SEARCH" Then
                    Dim text As Byte() = Encoding.UTF8.GetBytes("IP=" & Host & vbCrLf & "Port=" & Port.ToString() & vbCrLf & "MacAddress=" & MacAddress & vbCrLf & "ServerName=" & Escape(Name) & vbCrLf)
                    m_Udp.Send(text, text.Length, sender)
                End If
            Loop
        Catch ex As Exception When TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException
        End Try
    End Sub
End Class
