' Stand-in for the device-search ActiveX control (AxSEARCHDEVICELib.AxSearchDev), which cannot be
' had here. Search sends a probe over UDP to the address in the SEARCHDEV_HOST setting (default
' 127.0.0.1; never a broadcast or another host) on each port of SEARCHDEV_PORTS (default
' 8000-8099), raises FoundDevice with each camera's answer and then FoundComplete. The helpers hand
' a URL or a file to the desktop's opener and play a sound file.
Imports System.ComponentModel
Imports System.Media
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Namespace AxSEARCHDEVICELib

    Public Class _ISearchDevEvents_FoundDeviceEvent
        ''' <summary>What one camera answered: key=value lines (IP, Port, MacAddress, ServerName).</summary>
        Public param2 As String

        Public Sub New(ByVal param2 As String)
            Me.param2 = param2
        End Sub
    End Class

    Public Delegate Sub _ISearchDevEvents_FoundDeviceEventHandler(ByVal sender As Object, ByVal e As _ISearchDevEvents_FoundDeviceEvent)

    Public Class AxSearchDev
        Inherits Control
        Implements ISupportInitialize

        Public Const PROBE As String = "SEARCH"

        Public Event FoundDevice As _ISearchDevEvents_FoundDeviceEventHandler
        Public Event FoundComplete As EventHandler

        Public Property OcxState As AxHost.State

        Private ReadOnly m_Marshal As New Control()
        Private m_Player As SoundPlayer

        Public Sub New()
            Dim h As IntPtr = m_Marshal.Handle
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Asks the cameras at the set address; the answers come as events.</summary>
        Public Sub Search()
            Dim host As String = If(Environment.GetEnvironmentVariable("SEARCHDEV_HOST"), "127.0.0.1")
            Dim ports As String = If(Environment.GetEnvironmentVariable("SEARCHDEV_PORTS"), "8000-8099")
            Dim worker As New Thread(Sub() SearchLoop(host, ports)) With {.IsBackground = True}
            worker.Start()
        End Sub

        Private Sub SearchLoop(ByVal host As String, ByVal ports As String)
            Try
                Using udp As New UdpClient(New IPEndPoint(IPAddress.Any, 0))
                    Dim address As IPAddress = Dns.GetHostAddresses(host)(0)
                    Dim question As Byte() = System.Text.Encoding.ASCII.GetBytes(PROBE)
                    For Each range As String In ports.Split(","c)
                        Dim bounds As String() = range.Split("-"c)
                        For port As Integer = Integer.Parse(bounds(0)) To Integer.Parse(bounds(bounds.Length - 1))
                            udp.Send(question, question.Length, New IPEndPoint(address, port))
                        Next
                    Next
                    udp.Client.ReceiveTimeout = 1500
                    Do
                        Dim sender As New IPEndPoint(IPAddress.Any, 0)
                        Dim answer As String = System.Text.Encoding.UTF8.GetString(udp.Receive(sender))
                        m_Marshal.BeginInvoke(New Action(Sub() RaiseEvent FoundDevice(Me, New _ISearchDevEvents_FoundDeviceEvent(answer))))
                    Loop
                End Using
            Catch ex As Exception When TypeOf ex Is SocketException OrElse TypeOf ex Is FormatException
            End Try
            m_Marshal.BeginInvoke(New Action(Sub() RaiseEvent FoundComplete(Me, EventArgs.Empty)))
        End Sub

        Public Sub Beep()
            Console.Beep()
            Console.WriteLine("SearchDev: beep")
        End Sub

        ''' <summary>Hands the URL to the desktop's opener: -1 when it started, 0 when it could not.</summary>
        Public Function HyperLink(ByVal url As String) As Integer
            Return Open(url)
        End Function

        Public Sub ShellFile(ByVal file As String)
            Open(file)
        End Sub

        Private Function Open(ByVal target As String) As Integer
            Console.WriteLine("SearchDev: open " & target)
            Try
                Process.Start(New ProcessStartInfo("xdg-open", """" & target & """") With {.UseShellExecute = False})
                Return -1
            Catch ex As Exception When TypeOf ex Is ComponentModel.Win32Exception OrElse TypeOf ex Is InvalidOperationException
                Return 0
            End Try
        End Function

        Public Sub PlayMusicFile(ByVal file As String)
            StopMusic()
            Console.WriteLine("SearchDev: play " & file)
            Try
                m_Player = New SoundPlayer(file)
                m_Player.Play()
            Catch ex As Exception
                Console.WriteLine("SearchDev: " & ex.Message)
            End Try
        End Sub

        Public Sub StopMusic()
            If m_Player Is Nothing Then Return
            m_Player.Stop()
            m_Player.Dispose()
            m_Player = Nothing
        End Sub
    End Class

End Namespace
