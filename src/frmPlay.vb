' Lists a chosen camera's recorded .avi files and opens a double-clicked one through
' frmMain.SearchObj.ShellFile. Each combo index maps to a camera number through m_iCamNo. On load,
' on camera change and on refresh, CheckPath runs before RefreshFile, so the folders exist before
' GetFiles reads them. Files live under RecordPath\RemoteHost_RemotePort\NormalRecordingFile and
' \MotionRecordingFile. That path is built separately in RefreshFile, CheckPath and both
' double-click handlers, so a layout change must touch all four.
Option Explicit On
Public Class frmPlay

    Private Sub frmPlay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Cnt As Integer
        Dim iCam As Integer
        Dim strCam As String

        cboStartHour.Items.Clear()
        cboStopHour.Items.Clear()
        cboSelectFileType.Items.Clear()
        cboSelectFileType.Items.Add("All files")
        cboSelectFileType.Items.Add("Time")
        ' Setting index 0 raises cboSelectFileType_SelectedIndexChanged, which disables the time
        ' controls here as well.
        cboSelectFileType.SelectedIndex = 0
        ' The hour lists hold 0 to 23 in order, so SelectedIndex equals the hour. RefreshFile
        ' reads the index, not the text.
        For Cnt = 0 To 23
            cboStartHour.Items.Add(Trim(Cnt.ToString))
            cboStopHour.Items.Add(Trim(Cnt.ToString))
        Next
        cboStartHour.SelectedIndex = Now.Hour
        ' The stop hour wraps past midnight. At 23:15 the start is 23 and the stop is 0 on the next
        ' day.
        cboStopHour.SelectedIndex = DateAdd(DateInterval.Hour, 1, Now).Hour
        dtpStop.Value = DateAdd(DateInterval.Hour, 1, Now)
        If SysInfo.CamCount > 0 Then
            cboPlay.Items.Clear()
            For iCam = 0 To SysInfo.CamCount - 1
                strCam = m_sCameraString & Trim(iCam + 1) & " " & CamInfo(m_iCamNo(iCam)).RemoteHost & " " & CamInfo(m_iCamNo(iCam)).Name
                cboPlay.Items.Add(strCam)
            Next
            ' Moving from no selection to index 0 raises cboPlay_SelectedIndexChanged, which
            ' already runs CheckPath and RefreshFile for camera 0. The two calls below then repeat
            ' that work.
            cboPlay.SelectedIndex = 0
            CheckPath(m_iCamNo(0))
            RefreshFile(m_iCamNo(0))
        End If

        ' The time controls start disabled to match "All files".
        dtpStart.Enabled = False
        dtpStop.Enabled = False
        cboStartHour.Enabled = False
        cboStopHour.Enabled = False

    End Sub

    ''' <summary>
    ''' Only bare file names go into the lists, so the double-click handlers rebuild the folder
    ''' path. The time filter applies only to normal recordings. The motion list always shows every
    ''' .avi.
    ''' </summary>
    Private Sub RefreshFile(ByVal iCam As Integer)

        Dim foundFile As String
        Dim strPath As String
        Dim strNormalPath As String
        Dim strMotionPath As String
        Dim dtCreation As Date
        Dim dtStopTime As Date
        Dim dtStartTime As Date

        lstNormalFile.Items.Clear()
        lstMotionFile.Items.Clear()
        ' Adds a trailing backslash only when one is missing: "D:\Rec" becomes "D:\Rec\", and
        ' "D:\Rec\" stays as it is. An empty RecordPath makes Substring(-1) throw.
        strPath = SysInfo.RecordPath.Substring(SysInfo.RecordPath.Length - 1)
        If strPath <> "\" Then
            strPath = SysInfo.RecordPath & "\"
        Else
            strPath = SysInfo.RecordPath
        End If
        strNormalPath = strPath & frmMain.Cam(iCam).RemoteHost & "_" & frmMain.Cam(iCam).RemotePort.ToString & "\NormalRecordingFile"
        For Each foundFile In My.Computer.FileSystem.GetFiles(strNormalPath, FileIO.SearchOption.SearchTopLevelOnly, "*.avi")
            Dim currentFile As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(foundFile)
            If Me.cboSelectFileType.SelectedIndex = 0 Then
                lstNormalFile.Items.Add(currentFile.Name)
            Else
                ' The Date is joined to text and converted back to Date, for example the chosen
                ' day plus "8:00:00". The conversion uses the current culture's date format.
                dtStartTime = dtpStart.Value.Date & " " & cboStartHour.SelectedIndex.ToString & ":00:00"
                dtStopTime = dtpStop.Value.Date & " " & cboStopHour.SelectedIndex.ToString & ":00:00"
                dtCreation = currentFile.CreationTime
                ' Both bounds are inclusive, compared with the file's CreationTime. With stop hour
                ' 9, a file made at 09:00:00 is listed, but one made at 09:00:01 is not.
                If dtCreation >= dtStartTime Then
                    If dtCreation <= dtStopTime Then
                        lstNormalFile.Items.Add(currentFile.Name)
                    End If
                End If
            End If
        Next
        strMotionPath = strPath & frmMain.Cam(iCam).RemoteHost & "_" & frmMain.Cam(iCam).RemotePort.ToString & "\MotionRecordingFile"
        For Each foundFile In My.Computer.FileSystem.GetFiles(strMotionPath, FileIO.SearchOption.SearchTopLevelOnly, "*.avi")
            Dim currentFile As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(foundFile)
            lstMotionFile.Items.Add(currentFile.Name)
        Next
    End Sub

    Private Sub cboSelectFileType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSelectFileType.SelectedIndexChanged
        If cboSelectFileType.SelectedIndex = 0 Then
            dtpStart.Enabled = False
            dtpStop.Enabled = False
            cboStartHour.Enabled = False
            cboStopHour.Enabled = False
        Else
            dtpStart.Enabled = True
            dtpStop.Enabled = True
            cboStartHour.Enabled = True
            cboStopHour.Enabled = True
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub cboPlay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPlay.SelectedIndexChanged
        ' Switching cameras resets to "All files", so the new camera's list starts unfiltered.
        ' That reset also disables the time controls through its handler.
        Me.cboSelectFileType.SelectedIndex = 0
        lstNormalFile.Items.Clear()
        lstMotionFile.Items.Clear()
        CheckPath(m_iCamNo(cboPlay.SelectedIndex))
        RefreshFile(m_iCamNo(cboPlay.SelectedIndex))
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' Rereads the folders so that new recordings appear, using whatever filter is currently
        ' selected.
        CheckPath(m_iCamNo(cboPlay.SelectedIndex))
        RefreshFile(m_iCamNo(cboPlay.SelectedIndex))
    End Sub

    Private Sub lstNormalFile_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstNormalFile.DoubleClick
        Dim intSelectIndex As Integer = Me.lstNormalFile.SelectedIndex
        Dim strPath As String
        Dim strCamPath As String
        Dim strSelectFile As String

        ' If nothing is selected, SelectedIndex is -1 and the double-click is ignored.
        If lstNormalFile.SelectedIndex > -1 Then
            strPath = SysInfo.RecordPath.Substring(SysInfo.RecordPath.Length - 1)
            If strPath <> "\" Then
                strPath = SysInfo.RecordPath & "\"
            Else
                strPath = SysInfo.RecordPath
            End If
            strCamPath = strPath & frmMain.Cam(m_iCamNo(cboPlay.SelectedIndex)).RemoteHost & "_" & frmMain.Cam(m_iCamNo(cboPlay.SelectedIndex)).RemotePort.ToString & "\NormalRecordingFile\"
            ' The path uses the camera selected now. A file deleted since the list was filled
            ' fails FileExists and is silently skipped.
            strSelectFile = strCamPath & lstNormalFile.SelectedItem
            If My.Computer.FileSystem.FileExists(strSelectFile) Then
                frmMain.SearchObj.ShellFile(strSelectFile)
            End If
        End If
    End Sub

    Private Sub lstMotionFile_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMotionFile.DoubleClick
        Dim intSelectIndex As Integer = Me.lstMotionFile.SelectedIndex
        Dim strPath As String
        Dim strCamPath As String
        Dim strSelectFile As String

        ' Same flow as the normal list, but it resolves names against the MotionRecordingFile
        ' folder.
        If lstMotionFile.SelectedIndex > -1 Then
            strPath = SysInfo.RecordPath.Substring(SysInfo.RecordPath.Length - 1)
            If strPath <> "\" Then
                strPath = SysInfo.RecordPath & "\"
            Else
                strPath = SysInfo.RecordPath
            End If
            strCamPath = strPath & frmMain.Cam(m_iCamNo(cboPlay.SelectedIndex)).RemoteHost & "_" & frmMain.Cam(m_iCamNo(cboPlay.SelectedIndex)).RemotePort.ToString & "\MotionRecordingFile\"
            strSelectFile = strCamPath & lstMotionFile.SelectedItem
            If My.Computer.FileSystem.FileExists(strSelectFile) Then
                frmMain.SearchObj.ShellFile(strSelectFile)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates the record root and this camera's two recording folders if they are missing.
    ''' RefreshFile's GetFiles needs them to exist.
    ''' </summary>
    Private Sub CheckPath(ByVal iCam As Integer)

        Dim strPath As String
        Dim strParentPath As String
        Dim strNormalPath As String
        Dim strMotionPath As String

        strPath = SysInfo.RecordPath.Substring(SysInfo.RecordPath.Length - 1)
        If strPath <> "\" Then
            strPath = SysInfo.RecordPath & "\"
        Else
            strPath = SysInfo.RecordPath
        End If
        ' Drops the trailing backslash added above, so "D:\Rec\" becomes "D:\Rec". The later paths
        ' put the separator back explicitly.
        strParentPath = strPath.Substring(0, strPath.Length - 1)
        If My.Computer.FileSystem.DirectoryExists(strParentPath) = False Then
            My.Computer.FileSystem.CreateDirectory(strParentPath)
        End If
        ' CreateDirectory also creates the intermediate RemoteHost_RemotePort folder, so that
        ' folder needs no separate check.
        strNormalPath = strParentPath & "\" & frmMain.Cam(iCam).RemoteHost & "_" & frmMain.Cam(iCam).RemotePort.ToString & "\NormalRecordingFile"
        If My.Computer.FileSystem.DirectoryExists(strNormalPath) = False Then
            My.Computer.FileSystem.CreateDirectory(strNormalPath)
        End If
        strMotionPath = strParentPath & "\" & frmMain.Cam(iCam).RemoteHost & "_" & frmMain.Cam(iCam).RemotePort.ToString & "\MotionRecordingFile"
        If My.Computer.FileSystem.DirectoryExists(strMotionPath) = False Then
            My.Computer.FileSystem.CreateDirectory(strMotionPath)
        End If

    End Sub
End Class
