' Handles the main form's "snapshot all" and zoom buttons, runs a short repaint timer, and reads a
' camera's RS485 setting. The snapshot click checks the mode flags and the active camera,
' normalises the record path, and then asks each assigned camera slot to save a snapshot into a
' folder of its own. The mouse handlers for both buttons choose a button bitmap from the same
' three SysInfo conditions. RefreshCamRS485Status sends a CGI query to one camera and stores in
' CamInfo whether pan/tilt support is enabled.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Timers
Imports System.Threading
Imports System.Runtime.InteropServices

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Control Event Handling"
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

    Private Sub cmdAllSnapshot_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAllSnapshot.Click
        ' The click does nothing unless setting and lock modes are both off, at least one camera
        ' exists, and the active camera slot is assigned.
        If Not SysInfo.SettingMode And Not SysInfo.LockMode And SysInfo.CamCount > 0 _
        And CamInfo(SysInfo.ActiveCam).IsAssign Then
            Dim i As Integer
            Dim SnapshotFilePath As String
            Dim ImageTempChar As String
            Dim ImagePath As String
            ' RecordPath must not be empty, because Substring(Length - 1) throws on an empty
            ' string.
            ImageTempChar = SysInfo.RecordPath.Substring(SysInfo.RecordPath.Length - 1)
            If ImageTempChar <> "\" Then
                ImageTempChar = SysInfo.RecordPath & "\"
            Else
                ImageTempChar = SysInfo.RecordPath
            End If

            ' Drops the trailing backslash, so both forms end up the same. For example, "D:\Rec"
            ' becomes "D:\Rec\" and then "D:\Rec"; "D:\Rec\" stays as it is and then also becomes
            ' "D:\Rec".
            ImagePath = Mid(ImageTempChar, 1, ImageTempChar.Length - 1)
            If My.Computer.FileSystem.DirectoryExists(ImagePath) Then
                My.Computer.FileSystem.CreateDirectory(ImagePath)
            End If

            ' Loops over every slot up to MAX_NUMBER_OF_CAMERAS, not just CamCount. Unassigned
            ' slots are skipped.
            For i = 0 To MAX_NUMBER_OF_CAMERAS - 1
                If CamInfo(i).IsAssign Then

                    ' Each camera gets its own folder named
                    ' "<RemoteHost>_<RemotePort>\SnapshotFile" under ImagePath.
                    SnapshotFilePath = ImagePath & "\" & Cam(i).RemoteHost & "_" & Cam(i).RemotePort.ToString _
                    & "\SnapshotFile"
                    ' Creating the folder first means SnapShot always gets a directory that
                    ' already exists.
                    If Not My.Computer.FileSystem.DirectoryExists(SnapshotFilePath) Then
                        My.Computer.FileSystem.CreateDirectory(SnapshotFilePath)
                    End If
                    Cam(i).SnapShot(SnapshotFilePath)
                End If

            Next i

        End If
  
    End Sub

    Private Sub cmdAllSnapshot_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cmdAllSnapshot.MouseDown
        ' The button is shown grey whenever setting mode or lock mode is on, or no camera exists.
        ' Otherwise it shows the pressed-and-hovered bitmap.
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
            HandleBtnBitmap(cmdAllSnapshot, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdAllSnapshot, BTN_DOWNOVER)
        End If
    End Sub

    Private Sub cmdAllSnapshot_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAllSnapshot.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then

            HandleBtnBitmap(cmdAllSnapshot, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdAllSnapshot, BTN_OVER)
        End If
    End Sub

    Private Sub cmdAllSnapshot_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAllSnapshot.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then

            HandleBtnBitmap(cmdAllSnapshot, BTN_GRAY)
        Else
            ' Leaving the button brings back the plain up bitmap. Hover and MouseUp use the over
            ' bitmap instead.
            HandleBtnBitmap(cmdAllSnapshot, BTN_UP)
        End If
    End Sub

    Private Sub cmdAllSnapshot_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cmdAllSnapshot.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
            HandleBtnBitmap(cmdAllSnapshot, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdAllSnapshot, BTN_OVER)
        End If
    End Sub
    ''' <summary>
    ''' This is a Windows Forms timer, so the handler runs on the UI thread. Each tick repaints once;
    ''' the second repaint pass comes on the next tick, two seconds later, so the window never waits
    ''' for it.
    ''' </summary>
    Private Sub tmrUIRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrUIRefresh.Tick
        ' Static keeps the flag between ticks and it starts out False, so the first tick after
        ' enabling always sets the 2000 ms interval.
        Static bSecondPass As Boolean
        panelLogo.Refresh()
        panelControl.Refresh()
        panellViewSelection.Refresh()
        panelCamera.Refresh()
        panelSystem.Refresh()
        panelPT.Refresh()
        bSecondPass = Not bSecondPass
        If bSecondPass Then
            tmrUIRefresh.Interval = 2000
        Else
            ' Setting the interval back to 500 means the first repaint after the next Enable comes
            ' half a second later.
            tmrUIRefresh.Interval = 500
            ' Disabling after the second pass makes each Enabled = True give exactly one double
            ' repaint.
            tmrUIRefresh.Enabled = False
        End If
    End Sub

#End Region


#Region "Zoom"
    Private Sub cmdZOOM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdZOOM.Click
    End Sub

    Private Sub cmdZOOM_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cmdZOOM.MouseDown
        ' The zoom button uses the same grey rule as the snapshot button, checking setting mode,
        ' lock mode and camera count.
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
            HandleBtnBitmap(cmdZOOM, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdZOOM, BTN_DOWNOVER)
        End If
    End Sub

    Private Sub cmdZOOM_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles cmdZOOM.MouseHover
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
            HandleBtnBitmap(cmdZOOM, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdZOOM, BTN_OVER)
        End If
    End Sub

    Private Sub cmdZOOM_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles cmdZOOM.MouseLeave
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
            HandleBtnBitmap(cmdZOOM, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdZOOM, BTN_UP)
        End If
    End Sub

    Private Sub cmdZOOM_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cmdZOOM.MouseUp
        If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
            HandleBtnBitmap(cmdZOOM, BTN_GRAY)
        Else
            HandleBtnBitmap(cmdZOOM, BTN_OVER)
        End If
    End Sub

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#End Region

    Public Sub RefreshCamRS485Status(ByVal iCam As Integer)
        Dim CamPT As String
        Dim TempList() As String
        Dim templine As String
        Dim i As Integer
        Dim i1 As Integer
        ' Gets the camera's RS485 parameter group as text over its CGI interface.
        CamPT = Cam(iCam).GetCGICmd("/cgi/admin/param.cgi?action=list&group=RS485")

        TempList = CamPT.Split(vbCrLf)
        i1 = TempList.Length
        ' Reset to False first. If no line contains "ENABLE=", pan/tilt support stays off.
        CamInfo(iCam).SupportPT = False
        For i = 0 To i1 - 1
            templine = TempList(i)
            ' Upper-casing makes the match case-insensitive. For example, "Enable=yes" becomes
            ' "ENABLE=YES" and sets SupportPT to True.
            templine = templine.ToUpper
            If templine.Contains("ENABLE=") Then
                ' This is a substring test, so any value that starts with "NO" after "ENABLE="
                ' counts as disabled. Every other value counts as enabled.
                If templine.Contains("ENABLE=NO") Then
                    CamInfo(iCam).SupportPT = False
                Else
                    CamInfo(iCam).SupportPT = True
                End If
                ' Only the first line that contains "ENABLE=" decides the result. Any later lines
                ' are ignored.
                Exit For
            End If
        Next i
    End Sub

End Class
