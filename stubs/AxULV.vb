' Stand-in for the camera viewer ActiveX control (AxULVIEWACTIVEXLib.AxULV), which cannot be had
' here. It does the control's work against the camera at RemoteHost:RemotePort over HTTP with basic
' authentication: it asks the camera's CGI paths, shows the camera's frames in the panel that
' PreviewHWND names, saves snapshots, records Motion-JPEG .avi files, sends the motion mail and
' raises the control's events on the UI thread.
Imports System.ComponentModel
Imports System.Net
Imports System.Net.Mail
Imports System.Threading

Namespace AxULVIEWACTIVEXLib

    Public Class _IULVEvents_CameraEventEvent
        Public param1 As Integer
        Public param2 As Integer

        Public Sub New(ByVal param1 As Integer, ByVal param2 As Integer)
            Me.param1 = param1
            Me.param2 = param2
        End Sub
    End Class

    Public Class _IULVEvents_MotionDetectEventEvent
        Public param1 As Integer
        Public param2 As Integer

        Public Sub New(ByVal param1 As Integer, ByVal param2 As Integer)
            Me.param1 = param1
            Me.param2 = param2
        End Sub
    End Class

    Public Delegate Sub _IULVEvents_CameraEventEventHandler(ByVal sender As Object, ByVal e As _IULVEvents_CameraEventEvent)
    Public Delegate Sub _IULVEvents_MotionDetectEventEventHandler(ByVal sender As Object, ByVal e As _IULVEvents_MotionDetectEventEvent)

    ''' <summary>
    ''' Derives from Control rather than AxHost, which the generated wrappers for ActiveX controls
    ''' inherit, so no ActiveX control is created or hosted here and every member runs in managed
    ''' code in this class.
    ''' </summary>
    Public Class AxULV
        Inherits Control
        Implements ISupportInitialize

        ''' <summary>The camera's picture, with the motion and trigger-input state in its headers.</summary>
        Public Const FRAME_PATH As String = "/cgi/jpg/image.cgi"

        Public Event CameraEvent As _IULVEvents_CameraEventEventHandler
        Public Event MotionDetectEvent As _IULVEvents_MotionDetectEventEventHandler

        ''' <summary>
        ''' OcxState is only stored here and nothing reads it; on AxHost this property carries the
        ''' control's saved state, which is applied to the ActiveX control when it is created.
        ''' </summary>
        Public Property OcxState As AxHost.State
        Public Property RemoteHost As String = ""
        Public Property RemotePort As Integer = 80
        Public Property UserName As String = ""
        Public Property Password As String = ""
        ''' <summary>Seconds an HTTP request may take.</summary>
        Public Property TimeOut As Integer = 10
        Public Property VideoStreamType As Integer
        ''' <summary>Megabytes at which a recording file is full.</summary>
        Public Property RecFileSize As Integer
        Public Property RecordPath As String = ""
        Public Property MotionRecordPath As String = ""
        Public Property EnableProxyServer As Boolean
        Public Property ProxyServerAddress As String = ""
        Public Property ProxyServerPort As Integer
        Public Property BypassLocalIP As Boolean
        Public Property MotionSensitivity0 As Integer
        Public Property MotionSensitivity1 As Integer
        Public Property MotionSensitivity2 As Integer
        Public Property Audio As Boolean
        Public Property FocusCamera As Boolean
        Public Property PreviewHWND As IntPtr
        Public Property PreviewWidth As Integer
        Public Property PreviewHeight As Integer

        ''' <summary>This machine's sound device, which every camera shares.</summary>
        Public ReadOnly Property AudioDevice As Boolean
            Get
                Return True
            End Get
        End Property

        Private ReadOnly m_Marshal As New Control()
        Private ReadOnly m_Lock As New Object()
        Private m_Generation As Integer
        Private m_Link As Integer = -1
        Private m_Frame As Byte()
        Private m_Shown As Image
        Private m_Record As AviFile
        Private m_MotionRecord As AviFile

        Public Sub New()
            ' The events are marshalled through this handle, which belongs to the thread that made
            ' the control.
            Dim h As IntPtr = m_Marshal.Handle
        End Sub

        ''' <summary>
        ''' BeginInit and EndInit are empty here; on AxHost the pair defers creating the ActiveX
        ''' control until the properties set between them have been applied.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

#Region "HTTP"

        ''' <summary>GETs path from the camera and returns the body, "ERROR_401" when the camera refuses
        ''' the login, and "" on any other failure.</summary>
        Public Function GetCGICmd(ByVal path As String) As String
            Dim status As Integer
            Dim body As Byte() = Fetch(RemoteHost, RemotePort, UserName, Password, path, status, Nothing)
            If body IsNot Nothing Then Return System.Text.Encoding.UTF8.GetString(body)
            If status = 401 Then Return "ERROR_401"
            Return ""
        End Function

        ''' <summary>-1 when the camera takes this login, 401 when it refuses it, otherwise the HTTP
        ''' status, or 0 when the camera cannot be reached.</summary>
        Public Function Test(ByVal host As String, ByVal port As Integer, ByVal id As String, ByVal pwd As String) As Integer
            Dim status As Integer
            If Fetch(host, port, id, pwd, "/cgi/admin/param.cgi?action=alllist", status, Nothing) IsNot Nothing Then Return -1
            Return status
        End Function

        Private Function Fetch(ByVal host As String, ByVal port As Integer, ByVal id As String, ByVal pwd As String, ByVal path As String, ByRef status As Integer, ByVal headers As WebHeaderCollection) As Byte()
            status = 0
            Try
                Dim request As HttpWebRequest = CType(WebRequest.Create("http://" & host & ":" & port.ToString() & path), HttpWebRequest)
                request.Timeout = Math.Max(1, TimeOut) * 1000
                request.ReadWriteTimeout = request.Timeout
                request.KeepAlive = False
                request.Headers("Authorization") = "Basic " & Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(id & ":" & pwd))
                If EnableProxyServer Then
                    request.Proxy = New WebProxy(ProxyServerAddress, ProxyServerPort) With {.BypassProxyOnLocal = BypassLocalIP}
                Else
                    request.Proxy = Nothing
                End If
                Using response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse), body As New MemoryStream()
                    response.GetResponseStream().CopyTo(body)
                    status = CInt(response.StatusCode)
                    If headers IsNot Nothing Then headers.Add(response.Headers)
                    Return body.ToArray()
                End Using
            Catch ex As WebException
                Dim failed As HttpWebResponse = TryCast(ex.Response, HttpWebResponse)
                If failed IsNot Nothing Then
                    status = CInt(failed.StatusCode)
                    failed.Close()
                End If
            Catch ex As Exception
            End Try
            Return Nothing
        End Function

#End Region

#Region "Live view"

        ''' <summary>Starts the live view: CameraEvent(4, 1) while connecting, then (4, 0) on-link or
        ''' (4, 2) unauthorized whenever the state changes, MotionDetectEvent every few seconds while
        ''' the camera reports motion and CameraEvent(5, n) when its trigger input changes.</summary>
        Public Sub Play()
            [Stop]()
            Dim generation As Integer = Interlocked.Increment(m_Generation)
            Dim worker As New Thread(Sub() PlayLoop(generation)) With {.IsBackground = True, .Name = "AxULV " & Name}
            worker.Start()
        End Sub

        Public Sub [Stop]()
            Interlocked.Increment(m_Generation)
            m_Link = -1
        End Sub

        Private Sub PlayLoop(ByVal generation As Integer)
            Dim lastMotion As Date = Date.MinValue
            Dim trigger As String = Nothing
            RaiseCameraEvent(4, 1)
            m_Link = 1
            While generation = m_Generation
                Dim headers As New WebHeaderCollection()
                Dim status As Integer
                Dim jpeg As Byte() = Fetch(RemoteHost, RemotePort, UserName, Password, FRAME_PATH, status, headers)
                If generation <> m_Generation Then Exit While
                Dim link As Integer = If(jpeg IsNot Nothing, 0, If(status = 401, 2, 1))
                If link <> m_Link Then
                    m_Link = link
                    RaiseCameraEvent(4, link)
                End If
                If jpeg IsNot Nothing Then
                    AddFrame(jpeg)
                    If headers("X-Motion") = "1" AndAlso (Date.Now - lastMotion).TotalSeconds >= 2 Then
                        lastMotion = Date.Now
                        Post(Sub() RaiseEvent MotionDetectEvent(Me, New _IULVEvents_MotionDetectEventEvent(1, 0)))
                    End If
                    If headers("X-TriggerIn") IsNot Nothing AndAlso headers("X-TriggerIn") <> trigger Then
                        trigger = headers("X-TriggerIn")
                        RaiseCameraEvent(5, If(trigger = "1", 1, 0))
                    End If
                End If
                Thread.Sleep(If(link = 0, 200, 1000))
            End While
        End Sub

        Private Sub AddFrame(ByVal jpeg As Byte())
            SyncLock m_Lock
                m_Frame = jpeg
                If m_Record IsNot Nothing Then
                    Select Case m_Record.Add(jpeg, RecFileSize)
                        Case AviFile.Result.Full
                            m_Record = Nothing
                            RaiseCameraEvent(1, 2)
                        Case AviFile.Result.Failed
                            m_Record = Nothing
                            RaiseCameraEvent(1, 1)
                    End Select
                End If
                If m_MotionRecord IsNot Nothing Then
                    Select Case m_MotionRecord.Add(jpeg, RecFileSize)
                        Case AviFile.Result.Full
                            m_MotionRecord = New AviFile(MotionRecordPath)
                        Case AviFile.Result.Failed
                            m_MotionRecord = Nothing
                            RaiseCameraEvent(1, 1)
                    End Select
                End If
            End SyncLock
            Post(Sub() Draw(jpeg))
        End Sub

        ''' <summary>Shows the frame in the panel PreviewHWND names, at PreviewWidth x PreviewHeight.</summary>
        Private Sub Draw(ByVal jpeg As Byte())
            Dim target As Control = Control.FromHandle(PreviewHWND)
            If target Is Nothing OrElse PreviewWidth < 1 OrElse PreviewHeight < 1 Then Return
            Dim picture As New Bitmap(PreviewWidth, PreviewHeight)
            Using stream As New MemoryStream(jpeg), frame As Image = Image.FromStream(stream), g As Graphics = Graphics.FromImage(picture)
                g.DrawImage(frame, 0, 0, PreviewWidth, PreviewHeight)
            End Using
            Dim old As Image = target.BackgroundImage
            target.BackgroundImage = picture
            If old IsNot Nothing AndAlso old Is m_Shown Then old.Dispose()
            m_Shown = picture
        End Sub

#End Region

#Region "Snapshots and recording"

        ''' <summary>Writes the current frame into folder as a .jpg named by date and time.</summary>
        Public Sub SnapShot(ByVal folder As String)
            Dim jpeg As Byte() = m_Frame
            If jpeg Is Nothing Then Return
            Directory.CreateDirectory(folder)
            File.WriteAllBytes(Path.Combine(folder, Date.Now.ToString("yyyyMMdd-HHmmss-fff") & ".jpg"), jpeg)
        End Sub

        ''' <summary>Writes the current frame to file, then raises CameraEvent(2, 0).</summary>
        Public Sub SnapshotMotion(ByVal file As String)
            Dim jpeg As Byte() = m_Frame
            Try
                If jpeg IsNot Nothing Then IO.File.WriteAllBytes(file, jpeg)
            Catch ex As IOException
            End Try
            RaiseCameraEvent(2, 0)
        End Sub

        ''' <summary>Records into a new file in RecordPath until StopRecord, or until the file reaches
        ''' RecFileSize MB: then CameraEvent(1, 2) and the recording stops.</summary>
        Public Sub StartRecord()
            SyncLock m_Lock
                If m_Record Is Nothing Then m_Record = New AviFile(RecordPath)
            End SyncLock
        End Sub

        Public Sub StopRecord()
            SyncLock m_Lock
                If m_Record Is Nothing Then Return
                m_Record.Close()
                m_Record = Nothing
            End SyncLock
            RaiseCameraEvent(1, 3)
        End Sub

        ''' <summary>Records into MotionRecordPath until StopMotionRecord, going on in a new file each
        ''' time one reaches RecFileSize MB.</summary>
        Public Sub StartMotionRecord()
            SyncLock m_Lock
                If m_MotionRecord Is Nothing Then m_MotionRecord = New AviFile(MotionRecordPath)
            End SyncLock
        End Sub

        Public Sub StopMotionRecord()
            SyncLock m_Lock
                If m_MotionRecord Is Nothing Then Return
                m_MotionRecord.Close()
                m_MotionRecord = Nothing
            End SyncLock
            RaiseCameraEvent(1, 3)
        End Sub

        ''' <summary>Closes the files being recorded and goes on in new ones.</summary>
        Public Sub RecordChangeFile()
            SyncLock m_Lock
                If m_Record IsNot Nothing Then
                    m_Record.Close()
                    m_Record = New AviFile(RecordPath)
                End If
                If m_MotionRecord IsNot Nothing Then
                    m_MotionRecord.Close()
                    m_MotionRecord = New AviFile(MotionRecordPath)
                End If
            End SyncLock
        End Sub

#End Region

#Region "Mail and audio"

        ''' <summary>Sends the mail with the attachment through the SMTP server at host (host or
        ''' host:port), then raises CameraEvent(3, 0) whatever the outcome.</summary>
        Public Function SendEMail(ByVal host As String, ByVal from As String, ByVal [to] As String, ByVal id As String, ByVal pwd As String, ByVal attachment As String, ByVal subject As String) As Integer
            Dim sender As New Thread(
                Sub()
                    Try
                        Dim server As String() = host.Split(":"c)
                        Using client As New SmtpClient(server(0), If(server.Length > 1, Integer.Parse(server(1)), 25)),
                              mail As New MailMessage(from, [to], subject, RemoteHost & ":" & RemotePort.ToString() & " " & Date.Now.ToString())
                            If id <> "" Then client.Credentials = New NetworkCredential(id, pwd)
                            If File.Exists(attachment) Then mail.Attachments.Add(New Attachment(New MemoryStream(File.ReadAllBytes(attachment)), Path.GetFileName(attachment)))
                            client.Send(mail)
                        End Using
                    Catch ex As Exception
                        Console.WriteLine("SendEMail: " & ex.Message)
                    End Try
                    RaiseCameraEvent(3, 0)
                End Sub) With {.IsBackground = True}
            sender.Start()
            Return 0
        End Function

        ''' <summary>-1 when talking starts, which needs the live view on-link; 3 otherwise.</summary>
        Public Function AudioTalk() As Integer
            If m_Link <> 0 Then Return 3
            Return -1
        End Function

        ''' <summary>No sound device carries the talk here, so there is nothing to stop.</summary>
        Public Sub StopAudioTalk()
        End Sub

        Public Sub StopAudioListen()
            FocusCamera = False
        End Sub

#End Region

        Private Sub RaiseCameraEvent(ByVal p1 As Integer, ByVal p2 As Integer)
            Post(Sub() RaiseEvent CameraEvent(Me, New _IULVEvents_CameraEventEvent(p1, p2)))
        End Sub

        ''' <summary>Runs action on the UI thread unless the control is gone by then.</summary>
        Private Sub Post(ByVal action As Action)
            Try
                m_Marshal.BeginInvoke(New Action(Sub() If Not IsDisposed Then action()))
            Catch ex As Exception When TypeOf ex Is InvalidOperationException OrElse TypeOf ex Is ObjectDisposedException
            End Try
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                [Stop]()
                m_Marshal.Dispose()
                SyncLock m_Lock
                    If m_Record IsNot Nothing Then m_Record.Close()
                    If m_MotionRecord IsNot Nothing Then m_MotionRecord.Close()
                    m_Record = Nothing
                    m_MotionRecord = Nothing
                End SyncLock
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>A Motion-JPEG .avi file named by date and time in its folder, created at its first
    ''' frame.</summary>
    Friend Class AviFile
        Public Enum Result
            Written
            Full
            Failed
        End Enum

        Private Const MOVI As Integer = 220
        Private ReadOnly m_Path As String
        Private m_Writer As BinaryWriter
        Private ReadOnly m_Index As New List(Of Integer())
        Private m_Started As Date

        Public Sub New(ByVal folder As String)
            m_Path = Path.Combine(folder, Date.Now.ToString("yyyyMMdd-HHmmss-fff") & ".avi")
        End Sub

        ''' <summary>Adds a frame; Full once the file has reached megabytes MB (then it is closed).</summary>
        Public Function Add(ByVal jpeg As Byte(), ByVal megabytes As Integer) As Result
            Try
                If m_Writer Is Nothing Then Open(jpeg)
                m_Index.Add(New Integer() {CInt(m_Writer.BaseStream.Position) - MOVI, jpeg.Length})
                Chunk("00dc", jpeg)
                If megabytes > 0 AndAlso m_Writer.BaseStream.Length >= megabytes * 1048576L Then
                    Close()
                    Return Result.Full
                End If
                Return Result.Written
            Catch ex As IOException
                Try
                    If m_Writer IsNot Nothing Then m_Writer.Close()
                Catch ignored As IOException
                End Try
                Return Result.Failed
            End Try
        End Function

        Private Sub Open(ByVal jpeg As Byte())
            Dim width, height As Integer
            Using stream As New MemoryStream(jpeg), frame As Image = Image.FromStream(stream)
                width = frame.Width
                height = frame.Height
            End Using
            Directory.CreateDirectory(Path.GetDirectoryName(m_Path))
            m_Writer = New BinaryWriter(New FileStream(m_Path, FileMode.Create))
            m_Started = Date.Now
            FourCC("RIFF") : m_Writer.Write(0) : FourCC("AVI ")
            FourCC("LIST") : m_Writer.Write(192) : FourCC("hdrl")
            FourCC("avih") : m_Writer.Write(56)
            Ints(200000, 0, 0, &H10, 0, 0, 1, 0, width, height, 0, 0, 0, 0)
            FourCC("LIST") : m_Writer.Write(116) : FourCC("strl")
            FourCC("strh") : m_Writer.Write(56)
            FourCC("vids") : FourCC("MJPG")
            Ints(0, 0, 0, 1, 5, 0, 0, 0, -1, 0)
            m_Writer.Write(CShort(0)) : m_Writer.Write(CShort(0)) : m_Writer.Write(CShort(width)) : m_Writer.Write(CShort(height))
            FourCC("strf") : m_Writer.Write(40)
            Ints(40, width, height)
            m_Writer.Write(CShort(1)) : m_Writer.Write(CShort(24))
            FourCC("MJPG")
            Ints(width * height * 3, 0, 0, 0, 0)
            FourCC("LIST") : m_Writer.Write(0) : FourCC("movi")
        End Sub

        ''' <summary>Writes the index and the frame count and rate into the headers.</summary>
        Public Sub Close()
            If m_Writer Is Nothing Then Return
            Dim frames As Integer = m_Index.Count
            Dim seconds As Double = Math.Max(0.001, (Date.Now - m_Started).TotalSeconds)
            Dim moviEnd As Long = m_Writer.BaseStream.Position
            FourCC("idx1") : m_Writer.Write(frames * 16)
            For Each entry As Integer() In m_Index
                FourCC("00dc") : Ints(&H10, entry(0), entry(1))
            Next
            Dim total As Long = m_Writer.BaseStream.Position
            Patch(4, CInt(total - 8))
            Patch(32, CInt(Math.Min(Integer.MaxValue, seconds * 1000000.0 / Math.Max(1, frames))))
            Patch(48, frames)
            Patch(128, 1000)
            Patch(132, CInt(Math.Max(1, frames * 1000 / seconds)))
            Patch(140, frames)
            Patch(MOVI - 4, CInt(moviEnd - MOVI))
            m_Writer.Close()
            m_Writer = Nothing
        End Sub

        Private Sub Chunk(ByVal id As String, ByVal data As Byte())
            FourCC(id)
            m_Writer.Write(data.Length)
            m_Writer.Write(data)
            If data.Length Mod 2 = 1 Then m_Writer.Write(CByte(0))
        End Sub

        Private Sub Patch(ByVal position As Long, ByVal value As Integer)
            m_Writer.Seek(CInt(position), SeekOrigin.Begin)
            m_Writer.Write(value)
            m_Writer.Seek(0, SeekOrigin.End)
        End Sub

        Private Sub FourCC(ByVal id As String)
            m_Writer.Write(System.Text.Encoding.ASCII.GetBytes(id))
        End Sub

        Private Sub Ints(ByVal ParamArray values As Integer())
            For Each value As Integer In values
                m_Writer.Write(value)
            Next
        End Sub
    End Class

End Namespace
