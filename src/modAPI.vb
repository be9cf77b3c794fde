Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Module modAPI
	
	Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer

    ''' <summary>
    ''' lpReturnedString must be a preallocated string of at least nSize characters, because the
    ''' ANSI call writes into it; the return value is the number of characters copied.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Public Declare Function GetWindowRect Lib "user32" (ByVal hwnd As Integer, ByRef lpRect As Rect) As Integer

	''' <summary>
	''' Four 32-bit fields in RECT order; GetWindowRect and MONITORINFO depend on this exact
	''' layout.
	''' </summary>
	Public Structure Rect
		Dim left As Integer
		Dim top As Integer
		Dim right As Integer
		Dim bottom As Integer
	End Structure

	''' <summary>
	''' The monitor that holds the window, numbered from 1 in Screen.AllScreens order; a window off
	''' every screen gets the nearest one.
	''' </summary>
	Public Function MonitorFromWindow(ByVal hwnd As Integer, ByVal dwFlags As Integer) As Integer
		' dwFlags is not read here, and the result is meant to be passed straight to
		' GetMonitorInfo.
		Return Array.IndexOf(Screen.AllScreens, Screen.FromHandle(New IntPtr(hwnd))) + 1
	End Function

    Public Function GetMonitorInfo(ByVal hMonitor As Integer, ByRef lpmi As MONITORINFO) As Boolean
        ' A position outside 1 to the screen count returns False and leaves lpmi untouched; cbSize
        ' and dwFlags are never written on any path.
        If hMonitor < 1 Or hMonitor > Screen.AllScreens.Length Then Return False
        ' Rectangle.Right and Bottom are Left+Width and Top+Height, so the edges are exclusive, as
        ' RECT's are.
        Dim rcBounds As Rectangle = Screen.AllScreens(hMonitor - 1).Bounds
        Dim rcWork As Rectangle = Screen.AllScreens(hMonitor - 1).WorkingArea
        lpmi.rcMonitor.left = rcBounds.Left
        lpmi.rcMonitor.top = rcBounds.Top
        lpmi.rcMonitor.right = rcBounds.Right
        lpmi.rcMonitor.bottom = rcBounds.Bottom
        lpmi.rcWork.left = rcWork.Left
        lpmi.rcWork.top = rcWork.Top
        lpmi.rcWork.right = rcWork.Right
        lpmi.rcWork.bottom = rcWork.Bottom
        Return True
    End Function

	Public Const MONITOR_DEFAULTTONEAREST As Integer = &H2
	''' <summary>
	''' Field order matches the Win32 MONITORINFO, although GetMonitorInfo above fills only the two
	''' Rect fields.
	''' </summary>
	Public Structure MONITORINFO
		Dim cbSize As Integer
		Dim rcMonitor As Rect
		Dim rcWork As Rect
		Dim dwFlags As Integer
	End Structure


	''' <summary>
	''' Output goes to the Trace listeners, so it appears only where a listener is attached.
	''' </summary>
	Public Sub OutputDebugString(ByVal lpOutputString As String)
		Trace.WriteLine(lpOutputString)
	End Sub
	
	Public Sub Sleep(ByVal dwMilliseconds As Integer)
		System.Threading.Thread.Sleep(dwMilliseconds)
	End Sub

	''' <summary>
	''' lpstrReturnString must be presized to uReturnLength characters before the call, because the
	''' ANSI function writes into it.
	''' </summary>
	Public Declare Function mciSendString Lib "winmm.dll" Alias "mciSendStringA" (ByVal lpstrCommand As String, ByVal lpstrReturnString As String, ByVal uReturnLength As Integer, ByVal hwndCallback As Integer) As Integer

	''' <summary>
	''' The result is written into lpszShortPath, which must hold cchBuffer characters; the return
	''' value is the length written.
	''' </summary>
	Public Declare Function GetShortPathName Lib "kernel32" Alias "GetShortPathNameA" (ByVal lpszLongPath As String, ByVal lpszShortPath As String, ByVal cchBuffer As Integer) As Integer
	
End Module
