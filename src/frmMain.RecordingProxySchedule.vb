' Applies the settings panels of the main form: the recording root and per-camera recording
' folders, the proxy settings, date and day schedules, and the enabled or grayed look of the
' toolbar buttons. The apply handlers copy control values into SysInfo, Cam and CamInfo and then
' call WriteMainSettingFile to save them. Controls are indexed by list position, while Cam,
' CamInfo and the schedule arrays are indexed by the camera number that m_iCamNo maps that
' position to. The schedule combo and the schedule apply button share the flat arrays
' m_dStartDate, m_dStopDate, m_bDaysSch and m_iTotalDatesSch. That way a schedule that is applied
' shows again when the camera is picked again.
#Region "Imports"

Imports System.IO
Imports System.Net.Sockets

Imports AxULVIEWACTIVEXLib
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Drawing.Imaging
Imports AxACTIVESKINLib
Imports ACTIVESKINLib
Imports System.Data.Odbc


#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Recording Control"

    ''' <summary>
    ''' Checks the root path, runs the space check for all cameras, then gives each camera its own
    ''' Normal and Motion folders under the root, saves the settings and shows the free space on the
    ''' drive.
    ''' </summary>
    Private Sub btnApplyRecording_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnApplyRecording.Click
        Dim CamNo As Integer
        Dim objMyDrive As DriveInfo
        Dim strDirectory As String
        Dim strFilePath As String
        Dim strNormal As String
        Dim strMotion As String
        Dim intPos As Integer
        Dim strScheduleText As String
        Dim strTemp() As String

        ' A path that already exists is accepted as it is. A missing path is accepted only if it
        ' starts with the My Documents path, and is then created. For example, with My Documents
        ' at "D:\Docs" and the label "D:\Docs\Rec", Mid gives back the first 7 characters,
        ' "D:\Docs", so they match.
        If My.Computer.FileSystem.DirectoryExists(lblRecordPath.Text) Then
            SysInfo.RecordPath = lblRecordPath.Text
        Else
            intPos = Len(My.Computer.FileSystem.SpecialDirectories.MyDocuments)
            strScheduleText = Mid(lblRecordPath.Text, 1, intPos)
            If strScheduleText = My.Computer.FileSystem.SpecialDirectories.MyDocuments Then
                SysInfo.RecordPath = lblRecordPath.Text
                ' The path is first given a trailing backslash and then loses its last character,
                ' so CreateDirectory gets the path without a trailing backslash whether or not the
                ' label ended in one.
                strDirectory = SysInfo.RecordPath.Substring(SysInfo.RecordPath.Length - 1)
                If strDirectory <> "\" Then
                    strDirectory = SysInfo.RecordPath & "\"
                Else
                    strDirectory = SysInfo.RecordPath
                End If

                strFilePath = Mid(strDirectory, 1, strDirectory.Length - 1)
                If Not My.Computer.FileSystem.DirectoryExists(strFilePath) Then
                    My.Computer.FileSystem.CreateDirectory(strFilePath)
                End If
            Else
                MsgBox(m_sMessage(21), MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If

        ' With no size selected, the first entry is selected, but SysInfo.FileSize keeps its
        ' previous value for this pass.
        If cboFileSize.SelectedIndex > -1 Then
            SysInfo.FileSize = CInt(cboFileSize.SelectedItem)
        Else
            cboFileSize.SelectedIndex = 0
        End If

        ' Does the same normalisation again for whichever path was accepted: "D:\Rec\" and
        ' "D:\Rec" both give strFilePath "D:\Rec". The cameras' folders below are built on
        ' strFilePath.
        strDirectory = SysInfo.RecordPath.Substring(SysInfo.RecordPath.Length - 1)
        If strDirectory <> "\" Then
            strDirectory = SysInfo.RecordPath & "\"
        Else
            strDirectory = SysInfo.RecordPath
        End If

        strFilePath = Mid(strDirectory, 1, strDirectory.Length - 1)
        If Not My.Computer.FileSystem.DirectoryExists(strFilePath) Then
            My.Computer.FileSystem.CreateDirectory(strFilePath)
        End If

        ' The space check covers every camera at once, so it runs before any camera is changed. A
        ' refused size shows the kept one again and skips WriteMainSettingFile.
        If Not CheckTotalRecordSpace(SysInfo.CamCount, CInt(nudRecycleSize.Value)) Then
            MsgBox(m_sMessage(14), MsgBoxStyle.Exclamation)
            nudRecycleSize.Value = SysInfo.RecycleSize
            nudRecycleSize.Select(0, nudRecycleSize.Value.ToString.Length)
            nudRecycleSize.Focus()
            Exit Sub
        End If
        SysInfo.RecycleSize = nudRecycleSize.Value

        ' CamNo is the list position. Cam and CamInfo are reached through m_iCamNo, while
        ' PutStatusText takes the position itself.
        For CamNo = 0 To SysInfo.CamCount - 1

            ' Each camera's folders are named after its host and port. For example, host "cam1" on
            ' port 8080 under "D:\Rec" gives "D:\Rec\cam1_8080\NormalRecordingFile" and
            ' "D:\Rec\cam1_8080\MotionRecordingFile".
            strTemp = New String() {strFilePath, "\", Cam(m_iCamNo(CamNo)).RemoteHost, "_", Cam(m_iCamNo(CamNo)).RemotePort.ToString, "\NormalRecordingFile"}
            strNormal = String.Concat(strTemp)
            If Not My.Computer.FileSystem.DirectoryExists(strNormal) Then
                My.Computer.FileSystem.CreateDirectory(strNormal)
            End If

            strTemp = New String() {strFilePath, "\", Cam(m_iCamNo(CamNo)).RemoteHost, "_", Cam(m_iCamNo(CamNo)).RemotePort.ToString, "\MotionRecordingFile"}
            strMotion = String.Concat(strTemp)
            If Not My.Computer.FileSystem.DirectoryExists(strMotion) Then
                My.Computer.FileSystem.CreateDirectory(strMotion)
            End If

            Cam(m_iCamNo(CamNo)).RecordPath = strNormal
            Cam(m_iCamNo(CamNo)).MotionRecordPath = strMotion
            ' Every camera gets the same file size. That is the value just read from cboFileSize,
            ' or the previous one if nothing was selected.
            Cam(m_iCamNo(CamNo)).RecFileSize = SysInfo.FileSize

            ' Position n reads chkRecycle(n+1). Only positions 0 to 15 have a checkbox, so a
            ' camera beyond them keeps its earlier EnableRecycle.
            Select Case CamNo
                Case 0
                    CamInfo(m_iCamNo(0)).EnableRecycle = chkRecycle1.Checked
                Case 1
                    CamInfo(m_iCamNo(1)).EnableRecycle = chkRecycle2.Checked
                Case 2
                    CamInfo(m_iCamNo(2)).EnableRecycle = chkRecycle3.Checked
                Case 3
                    CamInfo(m_iCamNo(3)).EnableRecycle = chkRecycle4.Checked
                Case 4
                    CamInfo(m_iCamNo(4)).EnableRecycle = chkRecycle5.Checked
                Case 5
                    CamInfo(m_iCamNo(5)).EnableRecycle = chkRecycle6.Checked
                Case 6
                    CamInfo(m_iCamNo(6)).EnableRecycle = chkRecycle7.Checked
                Case 7
                    CamInfo(m_iCamNo(7)).EnableRecycle = chkRecycle8.Checked
                Case 8
                    CamInfo(m_iCamNo(8)).EnableRecycle = chkRecycle9.Checked
                Case 9
                    CamInfo(m_iCamNo(9)).EnableRecycle = chkRecycle10.Checked
                Case 10
                    CamInfo(m_iCamNo(10)).EnableRecycle = chkRecycle11.Checked
                Case 11
                    CamInfo(m_iCamNo(11)).EnableRecycle = chkRecycle12.Checked
                Case 12
                    CamInfo(m_iCamNo(12)).EnableRecycle = chkRecycle13.Checked
                Case 13
                    CamInfo(m_iCamNo(13)).EnableRecycle = chkRecycle14.Checked
                Case 14
                    CamInfo(m_iCamNo(14)).EnableRecycle = chkRecycle15.Checked
                Case 15
                    CamInfo(m_iCamNo(15)).EnableRecycle = chkRecycle16.Checked
            End Select

            If CamInfo(m_iCamNo(CamNo)).EnableRecycle Then
                PutStatusText(CamNo, "Recycle", "On")
            Else
                PutStatusText(CamNo, "Recycle", "Off")
            End If

            ' The status only changes to Off when no kind of recording is running. A camera that
            ' is recording keeps its current Record status.
            If CamInfo(m_iCamNo(CamNo)).IsRecord = False And CamInfo(m_iCamNo(CamNo)).IsScheduleRecord = False And CamInfo(m_iCamNo(CamNo)).IsMotionRecord = False Then
                PutStatusText(CamNo, "Record", "Off")
            End If

            ' Recycling runs on both folders right away, after the new paths and
            ' SysInfo.RecycleSize have been set above.
            If CamInfo(m_iCamNo(CamNo)).EnableRecycle Then
                DoRecycle(m_iCamNo(CamNo), 0)  '1 - Motion, 0 - Normal
                DoRecycle(m_iCamNo(CamNo), 1)  '1 - Motion, 0 - Normal
            End If

        Next

        ' Saves everything, once, after all cameras have been updated.
        WriteMainSettingFile()

        objMyDrive = My.Computer.FileSystem.GetDriveInfo(SysInfo.RecordPath)
        ' Integer division by 1048576 gives whole megabytes, so 5,368,709,120 bytes shows as 5120.
        ' Str puts a leading space before a non-negative number.
        lblFreeSpace.Text = Str(objMyDrive.AvailableFreeSpace \ (1024 * 1024)) + "  MB"

    End Sub

    ''' <summary>
    ''' When a row is selected, the list timer stops. When a row is deselected, the timer starts
    ''' again unless m_bCameraReset is set. A move from one row to another raises a deselect and
    ''' then a select, so the timer ends up stopped.
    ''' </summary>
    Private Sub lvAllCameraStatus_ItemSelectionChanged(ByVal sender As Object, ByVal e As ListViewItemSelectionChangedEventArgs) Handles lvAllCameraStatus.ItemSelectionChanged
        If lvAllCameraStatus.Items.Count > 0 Then
            If e.IsSelected Then
                If m_bListTimerOn Then
                    tmrList.Enabled = False
                    m_bListTimerOn = False
                End If
                StopMusicFile(0)
                If Not SysInfo.ScanMode Then
                    ' The row index is mapped through m_iCamNo to get the camera number. In scan
                    ' mode the active camera is left alone.
                    SysInfo.ActiveCam = m_iCamNo(e.ItemIndex)
                    HandleActiveCamChange(SysInfo.ActiveCam, 1)
                End If
            Else
                If Not m_bCameraReset Then
                    m_bListTimerOn = True
                    tmrList.Enabled = True
                End If
            End If
        End If
    End Sub


#End Region

#Region "Proxy Sever"

    ''' <summary>
    ''' The host, port and bypass fields can only be edited while the proxy is enabled.
    ''' </summary>
    Private Sub chkEnableProxy_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles chkEnableProxy.CheckedChanged
        If chkEnableProxy.Checked Then
            txtProxyServer.Enabled = True
            txtProxyPort.Enabled = True
            chkBypassProxy.Enabled = True
        Else
            txtProxyServer.Enabled = False
            txtProxyPort.Enabled = False
            chkBypassProxy.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Turning the proxy off only clears EnableProxyServer. The host, port and bypass values stay
    ''' in SysInfo and are saved as they are.
    ''' </summary>
    Private Sub btnApplyProxy_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnApplyProxy.Click
        If chkEnableProxy.Checked Then
            ' A port that is not a number is refused before anything changes.
            If Not IsNumeric(Trim(txtProxyPort.Text)) Then
                MsgBox(m_sMessage(2), MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            SysInfo.EnableProxyServer = True
            SysInfo.ProxyServerHost = Trim(txtProxyServer.Text)
            ' The text is trimmed before the check and before the conversion, so " 8080 " is
            ' accepted and stored as 8080.
            SysInfo.ProxyServerPort = CLng(Trim(txtProxyPort.Text))
            SysInfo.BypassLocalIP = chkBypassProxy.Checked
        Else
            SysInfo.EnableProxyServer = False
        End If
        WriteMainSettingFile()
    End Sub

#End Region

#Region "Schedule Control"

    ''' <summary>
    ''' Removes the first selected row. The remaining rows are then numbered again from 1, so rows
    ''' 1, 2, 3 with 2 removed become 1, 2. Trim drops the leading space that Str adds.
    ''' </summary>
    Private Sub BtnDelDateSchedule_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles BtnDelDatesSchedule.Click
        Dim i As Integer
        If lvDatesSchedule.Items.Count > 0 Then
            If lvDatesSchedule.SelectedItems.Count > 0 Then
                Dim iSelected As Integer = lvDatesSchedule.SelectedItems(0).Index
                lvDatesSchedule.Items.RemoveAt(iSelected)

                For i = 0 To lvDatesSchedule.Items.Count - 1
                    lvDatesSchedule.Items(i).Text = Trim(Str(i + 1))
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the schedule shown for the camera at position j. Only the tab that is showing is
    ''' saved: either the date list or the days of the selected tabDaysSchedule page.
    ''' </summary>
    Private Sub btnApplySchedule_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnApplySchedule.Click

        Dim dStartDate As DateTime
        Dim dStopDate As DateTime
        Dim i, j As Integer

        Try

            If cboSchedule.SelectedIndex > -1 Then
                j = cboSchedule.SelectedIndex
                ' tmrSchedule is stopped while the arrays are rewritten, and is started again on
                ' both the normal and the exception path.
                tmrSchedule.Enabled = False
                Me.Cursor = Cursors.WaitCursor
                Sleep(1000)

                ' A schedule recording that is running is stopped and its flag cleared, so the
                ' timer checks the camera against the new schedule when it starts again.
                If CamInfo(m_iCamNo(j)).IsScheduleRecord Then
                    Cam(m_iCamNo(j)).StopRecord()
                    PutStatusText(j, "Record", "Off")
                    CamInfo(m_iCamNo(j)).IsScheduleRecord = False
                End If

                If tabSchedule.SelectedIndex = 0 Then
                    ' The count is stored first, and the rows fill that camera's block of the flat
                    ' date arrays, which starts at MAX_NUMBER_OF_DATES times the camera number. So
                    ' row 0 of camera 2 goes to slot 2 * MAX_NUMBER_OF_DATES. Slots past the count
                    ' keep their old values but are not read, because the count limits the
                    ' reading.
                    m_iTotalDatesSch(m_iCamNo(j)) = lvDatesSchedule.Items.Count
                    If lvDatesSchedule.Items.Count > 0 Then
                        For i = 0 To lvDatesSchedule.Items.Count - 1
                            ' Column 1 holds the start and column 2 the stop. Both are parsed with
                            ' CDate in the current culture, the same culture DateTime.ToString
                            ' uses when the combo handler fills the list.
                            dStartDate = CDate(Trim(lvDatesSchedule.Items(i).SubItems(1).Text))
                            dStopDate = CDate(Trim(lvDatesSchedule.Items(i).SubItems(2).Text))

                            m_dStartDate(i + (MAX_NUMBER_OF_DATES * m_iCamNo(j))) = dStartDate
                            m_dStopDate(i + (MAX_NUMBER_OF_DATES * m_iCamNo(j))) = dStopDate
                        Next 'i
                    End If
                Else
                    For i = 0 To MAX_NUMBER_OF_DAYS - 1
                        ' m_bDaysSch gives each camera MAX_NUMBER_OF_DAYS * 7 entries. Within
                        ' that, the selected tabDaysSchedule page picks a run of
                        ' MAX_NUMBER_OF_DAYS entries, and i picks the entry. For example, camera
                        ' 1, page 2, item 3 is at MAX_NUMBER_OF_DAYS * 7 + 2 * MAX_NUMBER_OF_DAYS
                        ' + 3.
                        m_bDaysSch(m_iCamNo(j) * MAX_NUMBER_OF_DAYS * 7 + (tabDaysSchedule.SelectedIndex * MAX_NUMBER_OF_DAYS) + i) = lvDaysSchedule.Items.Item(i).Checked
                    Next
                End If

                tmrSchedule.Enabled = True
                Me.Cursor = Cursors.Arrow
            End If

        Catch ex As InvalidOperationException
            tmrSchedule.Enabled = True
            Me.Cursor = Cursors.Arrow
            MsgBox(ex.Message)
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Changes to the dates tab and rebuilds lvDatesSchedule from the camera's block of
    ''' m_dStartDate and m_dStopDate, using the same layout btnApplySchedule writes.
    ''' </summary>
    Private Sub cboSchedule_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSchedule.SelectedIndexChanged
        Dim i, iCamNo As Integer

        If SysInfo.CamCount > 0 Then
            tabSchedule.SelectedIndex = 0

            iCamNo = m_iCamNo(cboSchedule.SelectedIndex)

            ' An m_iCamNo entry of -1 leaves the list as it was. A camera with a count of 0 gets
            ' an empty list.
            If iCamNo > -1 Then
                lvDatesSchedule.Items.Clear()
                If m_iTotalDatesSch(iCamNo) > 0 Then
                    For i = 0 To m_iTotalDatesSch(iCamNo) - 1
                        lvDatesSchedule.Items.Add(Trim(CStr(i + 1)))
                        lvDatesSchedule.Items(lvDatesSchedule.Items.Count - 1).SubItems.Add(m_dStartDate(i + (MAX_NUMBER_OF_DATES * m_iCamNo(cboSchedule.SelectedIndex))).ToString)
                        lvDatesSchedule.Items(lvDatesSchedule.Items.Count - 1).SubItems.Add(m_dStopDate(i + (MAX_NUMBER_OF_DATES * m_iCamNo(cboSchedule.SelectedIndex))).ToString)
                    Next
                End If
            End If

        End If
    End Sub

#End Region

#Region "Common Procedure"

    ''' <summary>
    ''' True puts the toolbar back in its working state from the current modes and the active
    ''' camera's capabilities. False grays nearly every button, keeps cmdSetting and cmdLock showing
    ''' BTN_DOWNOVER while their modes are on, and disables the camera list.
    ''' </summary>
    Private Sub LockButton(ByVal bOnOff As Boolean)
        Select Case bOnOff
            Case True
                If SysInfo.SettingMode Then
                    HandleBtnBitmap(cmdSetting, BTN_OVER)
                Else
                    HandleBtnBitmap(cmdSetting, BTN_UP)
                End If

                HandleBtnBitmap(cmdPlay, BTN_UP)

                If SysInfo.LockMode Then
                    HandleBtnBitmap(cmdLock, BTN_OVER)
                Else
                    HandleBtnBitmap(cmdLock, BTN_UP)
                End If

                HandleBtnBitmap(cmdViewMode1, BTN_UP)
                HandleBtnBitmap(cmdViewMode4, BTN_UP)
                HandleBtnBitmap(cmdViewMode9, BTN_UP)
                HandleBtnBitmap(cmdViewMode16, BTN_UP)
                HandleBtnBitmap(cmdViewModeFull, BTN_UP)

                ' With no cameras, every camera-related button is grayed, whatever the active
                ' camera's flags are.
                If SysInfo.CamCount > 0 Then
                    HandleBtnBitmap(cmdScan, BTN_UP)
                    HandleBtnBitmap(cmdPrev, BTN_UP)
                    HandleBtnBitmap(cmdNext, BTN_UP)
                    HandleBtnBitmap(cmdSnapshot, BTN_UP)
                    HandleBtnBitmap(cmdAllSnapshot, BTN_UP)
                    ' cmdRecord only follows IsRecord when the active camera is assigned.
                    ' Otherwise its bitmap is left as it was.
                    If CamInfo(SysInfo.ActiveCam).IsAssign Then
                        If CamInfo(SysInfo.ActiveCam).IsRecord Then
                            HandleBtnBitmap(cmdRecord, BTN_DOWN)
                        Else
                            HandleBtnBitmap(cmdRecord, BTN_UP)
                        End If
                    End If

                    ' The OEM_MODEL check picks which of the two all-record buttons is shown. The
                    ' same choice is made in each branch and in EmptyCameraMode.
                    If SysInfo.IsAllRecord Then
                        If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                            HandleBtnBitmap(cmdAllRecordC, BTN_DOWN)
                        Else
                            HandleBtnBitmap(cmdAllRecord, BTN_DOWN)
                        End If
                    Else
                        If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                            HandleBtnBitmap(cmdAllRecordC, BTN_UP)
                        Else
                            HandleBtnBitmap(cmdAllRecord, BTN_UP)
                        End If
                    End If

                    ' The pan and tilt, trigger, audio and talk buttons are updated only outside
                    ' setting mode and for an assigned camera. Otherwise they keep the bitmap they
                    ' had.
                    If SysInfo.SettingMode = False And CamInfo(SysInfo.ActiveCam).IsAssign Then
                        If CamInfo(SysInfo.ActiveCam).SupportPT = True Then
                            HandleBtnBitmap(cmdTop, BTN_UP)
                            HandleBtnBitmap(cmdHome, BTN_UP)
                            HandleBtnBitmap(cmdLeft, BTN_UP)
                            HandleBtnBitmap(cmdRight, BTN_UP)
                            HandleBtnBitmap(cmdBottom, BTN_UP)
                            ' cmdSwing is grayed when the camera has SupportRS485, even though it
                            ' supports pan and tilt.
                            If CamInfo(SysInfo.ActiveCam).SupportRS485 = True Then
                                HandleBtnBitmap(cmdSwing, BTN_GRAY)
                            Else
                                HandleBtnBitmap(cmdSwing, BTN_UP)
                            End If

                            If OEM_MODEL <> MELLAZO_JP_OEM_MODEL Then
                                HandleBtnBitmap(cmdLeftTop, BTN_UP)
                                HandleBtnBitmap(cmdRightTop, BTN_UP)
                                HandleBtnBitmap(cmdLeftBottom, BTN_UP)
                                HandleBtnBitmap(cmdRightBottom, BTN_UP)
                            End If
                        End If

                        If CamInfo(SysInfo.ActiveCam).SupportTriggerOut Then
                            If CamInfo(SysInfo.ActiveCam).TriggerOut Then
                                HandleBtnBitmap(cmdTriggerOut, BTN_DOWN)
                            Else
                                HandleBtnBitmap(cmdTriggerOut, BTN_UP)
                            End If
                        Else
                            HandleBtnBitmap(cmdTriggerOut, BTN_GRAY)
                        End If

                        If CamInfo(SysInfo.ActiveCam).SupportListen Then
                            If CamInfo(SysInfo.ActiveCam).IsListen Then
                                HandleBtnBitmap(cmdAudio, BTN_DOWN)
                            Else
                                HandleBtnBitmap(cmdAudio, BTN_UP)
                            End If
                        Else
                            HandleBtnBitmap(cmdAudio, BTN_GRAY)
                        End If

                        If CamInfo(SysInfo.ActiveCam).SupportTalk Then
                            If CamInfo(SysInfo.ActiveCam).IsTalk Then
                                HandleBtnBitmap(cmdTalk, BTN_DOWN)
                            Else
                                HandleBtnBitmap(cmdTalk, BTN_UP)
                            End If
                        Else
                            HandleBtnBitmap(cmdTalk, BTN_GRAY)
                        End If
                    End If
                Else
                    HandleBtnBitmap(cmdScan, BTN_GRAY)
                    HandleBtnBitmap(cmdPrev, BTN_GRAY)
                    HandleBtnBitmap(cmdNext, BTN_GRAY)
                    HandleBtnBitmap(cmdSnapshot, BTN_GRAY)
                    HandleBtnBitmap(cmdAllSnapshot, BTN_GRAY)
                    HandleBtnBitmap(cmdAudio, BTN_GRAY)
                    HandleBtnBitmap(cmdTalk, BTN_GRAY)
                    HandleBtnBitmap(cmdRecord, BTN_GRAY)
                    If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                        HandleBtnBitmap(cmdAllRecordC, BTN_GRAY)
                    Else
                        HandleBtnBitmap(cmdAllRecord, BTN_GRAY)
                    End If

                    HandleBtnBitmap(cmdTop, BTN_GRAY)
                    HandleBtnBitmap(cmdHome, BTN_GRAY)
                    HandleBtnBitmap(cmdLeft, BTN_GRAY)
                    HandleBtnBitmap(cmdRight, BTN_GRAY)
                    HandleBtnBitmap(cmdBottom, BTN_GRAY)
                    HandleBtnBitmap(cmdSwing, BTN_GRAY)
                    HandleBtnBitmap(cmdLeftTop, BTN_GRAY)
                    HandleBtnBitmap(cmdRightTop, BTN_GRAY)
                    HandleBtnBitmap(cmdLeftBottom, BTN_GRAY)
                    HandleBtnBitmap(cmdRightBottom, BTN_GRAY)
                End If

                lvAllCameraStatus.Enabled = True
                Me.MinimizeBox = True

            Case False
                If SysInfo.SettingMode Then
                    HandleBtnBitmap(cmdSetting, BTN_DOWNOVER)
                Else
                    HandleBtnBitmap(cmdSetting, BTN_GRAY)
                End If

                If SysInfo.LockMode Then
                    HandleBtnBitmap(cmdLock, BTN_DOWNOVER)
                Else
                    HandleBtnBitmap(cmdLock, BTN_GRAY)
                End If
                ' Both all-record variants are grayed here, whatever the OEM_MODEL.
                HandleBtnBitmap(cmdAllRecordC, BTN_GRAY)
                HandleBtnBitmap(cmdAllRecord, BTN_GRAY)
                HandleBtnBitmap(cmdPlay, BTN_GRAY)
                HandleBtnBitmap(cmdViewMode1, BTN_GRAY)
                HandleBtnBitmap(cmdViewMode4, BTN_GRAY)
                HandleBtnBitmap(cmdViewMode9, BTN_GRAY)
                HandleBtnBitmap(cmdViewMode16, BTN_GRAY)
                HandleBtnBitmap(cmdViewModeFull, BTN_GRAY)

                HandleBtnBitmap(cmdScan, BTN_GRAY)
                HandleBtnBitmap(cmdPrev, BTN_GRAY)
                HandleBtnBitmap(cmdNext, BTN_GRAY)
                HandleBtnBitmap(cmdSnapshot, BTN_GRAY)
                HandleBtnBitmap(cmdAllSnapshot, BTN_GRAY)
                HandleBtnBitmap(cmdRecord, BTN_GRAY)
                HandleBtnBitmap(cmdScan, BTN_GRAY)

                HandleBtnBitmap(cmdAudio, BTN_GRAY)
                HandleBtnBitmap(cmdTalk, BTN_GRAY)

                HandleBtnBitmap(cmdTop, BTN_GRAY)
                HandleBtnBitmap(cmdHome, BTN_GRAY)
                HandleBtnBitmap(cmdLeft, BTN_GRAY)
                HandleBtnBitmap(cmdRight, BTN_GRAY)
                HandleBtnBitmap(cmdBottom, BTN_GRAY)
                HandleBtnBitmap(cmdSwing, BTN_GRAY)
                HandleBtnBitmap(cmdLeftTop, BTN_GRAY)
                HandleBtnBitmap(cmdRightTop, BTN_GRAY)
                HandleBtnBitmap(cmdLeftBottom, BTN_GRAY)
                HandleBtnBitmap(cmdRightBottom, BTN_GRAY)

                HandleBtnBitmap(cmdTriggerOut, BTN_GRAY)

                lvAllCameraStatus.Enabled = False

                ' The minimize box is hidden only in lock mode. The True branch always shows it
                ' again.
                If SysInfo.LockMode Then
                    Me.MinimizeBox = False
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Switches the common camera buttons between BTN_UP and BTN_GRAY as a group. Unlike
    ''' LockButton, it does not look at the active camera, so cmdAudio and cmdTalk become BTN_UP
    ''' even for a camera without listen or talk support.
    ''' </summary>
    Private Sub EmptyCameraMode(ByVal bOnOff As Boolean)
        Select Case bOnOff
            Case True
                HandleBtnBitmap(cmdScan, BTN_UP)
                HandleBtnBitmap(cmdPrev, BTN_UP)
                HandleBtnBitmap(cmdNext, BTN_UP)
                HandleBtnBitmap(cmdAudio, BTN_UP)
                HandleBtnBitmap(cmdTalk, BTN_UP)
                HandleBtnBitmap(cmdRecord, BTN_UP)
                If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                    HandleBtnBitmap(cmdAllRecordC, BTN_UP)
                Else
                    HandleBtnBitmap(cmdAllRecord, BTN_UP)
                End If
                HandleBtnBitmap(cmdSnapshot, BTN_UP)
                HandleBtnBitmap(cmdAllSnapshot, BTN_UP)
            Case False
                HandleBtnBitmap(cmdScan, BTN_GRAY)
                HandleBtnBitmap(cmdPrev, BTN_GRAY)
                HandleBtnBitmap(cmdNext, BTN_GRAY)
                HandleBtnBitmap(cmdAudio, BTN_GRAY)
                HandleBtnBitmap(cmdTalk, BTN_GRAY)
                HandleBtnBitmap(cmdRecord, BTN_GRAY)
                If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                    HandleBtnBitmap(cmdAllRecordC, BTN_GRAY)
                Else
                    HandleBtnBitmap(cmdAllRecord, BTN_GRAY)
                End If
                HandleBtnBitmap(cmdSnapshot, BTN_GRAY)
                HandleBtnBitmap(cmdAllSnapshot, BTN_GRAY)
        End Select

    End Sub

#End Region

End Class
