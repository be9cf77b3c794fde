' Edits and shows per-camera motion-alarm settings, keeps the camera status list up to date, ends
' motion recordings on timers, and edits per-camera schedules. Selecting a camera in
' cboCameraOfMotion copies its CamInfo entry into the controls, and btnApplyMotion copies the
' controls back and writes the camera settings file. m_iCamNo turns a list position into the
' CamInfo index, and m_iAlarmSele2Type and m_iAlarmType2Sele convert between alarm combo positions
' and stored alarm types. The tmrMD and tmrMotionText handlers run on their own schedule and write
' to the camera status list through PutStatusText. Schedule views read flat per-camera arrays
' whose slices start at a fixed stride per camera.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Setting->Alarm&Mail"
    ''' <summary>
    ''' Turning the alarm on restores the browse button from the type now selected in the combo, so
    ''' the button matches that type and not whatever state it had before.
    ''' </summary>
    Private Sub chkAlarm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlarm.CheckedChanged
        If chkAlarm.Checked = True Then
            Dim iAlarm As Int32
            iAlarm = m_iAlarmSele2Type(cboAlarmType.SelectedIndex)
            cboAlarmType.Enabled = True
            SetAlarmBrowseState(iAlarm)
        Else
            cboAlarmType.Enabled = False
            btnAlarmBrowse.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The combo position is first turned into an alarm type, because positions and stored types
    ''' are not assumed to match.
    ''' </summary>
    Private Sub cboAlarmType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAlarmType.SelectedIndexChanged
        Dim iAlarm As Int32
        iAlarm = m_iAlarmSele2Type(cboAlarmType.SelectedIndex)
        SetAlarmBrowseState(iAlarm)
    End Sub
    ''' <summary>
    ''' Only alarm type 1 can use a chosen file, so only that type enables the browse button; type
    ''' 0, type 2 and any unknown value leave it disabled.
    ''' </summary>
    Public Sub SetAlarmBrowseState(ByVal iAlarmType As Int32)

        If iAlarmType = 0 Then
            btnAlarmBrowse.Enabled = False
        ElseIf iAlarmType = 1 Then
            btnAlarmBrowse.Enabled = True
        ElseIf iAlarmType = 2 Then
            btnAlarmBrowse.Enabled = False
        Else
            btnAlarmBrowse.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the motion controls into the selected camera's CamInfo entry and then saves the
    ''' camera settings file; the range check only skips the copy, so the file is still written when
    ''' no camera is selected.
    ''' </summary>
    Private Sub btnApplyMotion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyMotion.Click
        If cboCameraOfMotion.Items.Count > 0 Then
            If cboCameraOfMotion.SelectedIndex > -1 And cboCameraOfMotion.SelectedIndex < cboCameraOfMotion.Items.Count Then
                CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).Alarm = chkAlarm.Checked
                If chkAlarm.Checked = True Then
                    CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).AlarmType = m_iAlarmSele2Type(cboAlarmType.SelectedIndex)
                    CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).MusicFile = lblPlayFileName.Text.Trim
                    ' Type 1 plays a file, so the file name must not be blank and the file must
                    ' exist. Either failure returns before the remaining settings are copied and
                    ' before the save, but the alarm flag, type and file name already stored in
                    ' CamInfo stay in memory.
                    If CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).AlarmType = 1 Then
                        If Trim(CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).MusicFile) = "" Then
                            MsgBox(m_sMessage(24), MsgBoxStyle.Exclamation)
                            Exit Sub
                        End If
                        If Not My.Computer.FileSystem.FileExists(lblPlayFileName.Text.Trim) Then
                            MsgBox(m_sMessage(25), MsgBoxStyle.Exclamation)
                            Exit Sub
                        End If
                    End If
                End If
                ' Sound is stopped only for the active camera: when the alarm is now off, or when
                ' it is on with a type other than 1.
                If m_iCamNo(cboCameraOfMotion.SelectedIndex) = SysInfo.ActiveCam Then
                    If CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).Alarm = True Then 'Stop un-choose song
                        If Not (CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).AlarmType = 1) Then StopMusicFile(SysInfo.ActiveCam)
                    Else
                        StopMusicFile(SysInfo.ActiveCam)
                    End If
                End If
                CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).MotionRecording = chkMotionRecording.Checked
                CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).SendMail = chkSendMail.Checked
                CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).MotionTriggerOut = chkTriggerOut.Checked
                ' With no interval selected, the camera keeps its earlier TriggerOutInterval.
                If cboTriggerOutSec.SelectedIndex > -1 Then CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).TriggerOutInterval = cboTriggerOutSec.SelectedIndex
                Dim iSec As Int32
                ' The stored interval is a combo position, and position n means n+1 seconds;
                ' position 4 gives (4+1)*1000 = 5000 ms.
                iSec = (CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).TriggerOutInterval + 1) * 1000

                ' Each of cameras 0 to 15 has its own trigger-out timer; a camera index outside 0
                ' to 15 matches no case, and no timer changes.
                Select Case m_iCamNo(cboCameraOfMotion.SelectedIndex)
                    Case 0 : tmrTrigOut0.Interval = iSec
                    Case 1 : tmrTrigOut1.Interval = iSec
                    Case 2 : tmrTrigOut2.Interval = iSec
                    Case 3 : tmrTrigOut3.Interval = iSec
                    Case 4 : tmrTrigOut4.Interval = iSec
                    Case 5 : tmrTrigOut5.Interval = iSec
                    Case 6 : tmrTrigOut6.Interval = iSec
                    Case 7 : tmrTrigOut7.Interval = iSec
                    Case 8 : tmrTrigOut8.Interval = iSec
                    Case 9 : tmrTrigOut9.Interval = iSec
                    Case 10 : tmrTrigOut10.Interval = iSec
                    Case 11 : tmrTrigOut11.Interval = iSec
                    Case 12 : tmrTrigOut12.Interval = iSec
                    Case 13 : tmrTrigOut13.Interval = iSec
                    Case 14 : tmrTrigOut14.Interval = iSec
                    Case 15 : tmrTrigOut15.Interval = iSec
                End Select
            End If
            WriteCameraSettingFile()
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected camera's settings into the controls. Setting chkAlarm.Checked and
    ''' cboAlarmType.SelectedIndex can fire their own change handlers, and the first of these reads
    ''' the combo before it is updated, so the enable state is set again afterwards from the stored
    ''' type.
    ''' </summary>
    Private Sub cboCameraOfMotion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCameraOfMotion.SelectedIndexChanged
        If cboCameraOfMotion.Items.Count > 0 Then
            If cboCameraOfMotion.SelectedIndex > -1 And cboCameraOfMotion.SelectedIndex < cboCameraOfMotion.Items.Count Then
                chkAlarm.Checked = CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).Alarm
                cboAlarmType.SelectedIndex = m_iAlarmType2Sele(CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).AlarmType)
                lblPlayFileName.Text = CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).MusicFile
                If chkAlarm.Checked = True Then
                    cboAlarmType.Enabled = True
                    SetAlarmBrowseState(CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).AlarmType)
                Else
                    cboAlarmType.Enabled = False
                    btnAlarmBrowse.Enabled = False
                End If
                chkMotionRecording.Checked = CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).MotionRecording
                chkSendMail.Checked = CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).SendMail
                ' Trigger-out controls work only for cameras that support trigger out; for other
                ' cameras they are cleared and disabled, and no stored value is shown.
                If CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).SupportTriggerOut = True Then
                    chkTriggerOut.Enabled = True
                    cboTriggerOutSec.Enabled = True
                    chkTriggerOut.Checked = CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).MotionTriggerOut
                    ' Valid stored intervals are positions 0 to 59, meaning 1 to 60 seconds; any
                    ' other value shows position 19, which is 20 seconds.
                    If CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).TriggerOutInterval > -1 And CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).TriggerOutInterval < 60 Then
                        cboTriggerOutSec.SelectedIndex = CamInfo(m_iCamNo(cboCameraOfMotion.SelectedIndex)).TriggerOutInterval
                    Else
                        cboTriggerOutSec.SelectedIndex = 19
                    End If
                Else
                    chkTriggerOut.Checked = False
                    chkTriggerOut.Enabled = False
                    cboTriggerOutSec.SelectedIndex = -1
                    cboTriggerOutSec.Enabled = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A file is taken only when the dialog returns OK and the file exists; after a cancel the
    ''' label keeps its previous file.
    ''' </summary>
    Private Sub btnAlarmBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlarmBrowse.Click
        OpenFileDialog.FileName = ""
        OpenFileDialog.InitialDirectory = My.Application.Info.DirectoryPath
        OpenFileDialog.Title = "Select a file to play"
        OpenFileDialog.Filter = "Music File(*.wav *.mp3)|*.wav;*.mp3"
        If OpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            If My.Computer.FileSystem.FileExists(OpenFileDialog.FileName) Then lblPlayFileName.Text = OpenFileDialog.FileName
        End If
    End Sub

    ''' <summary>
    ''' The file is checked to exist before it is handed to SearchObj; if it is missing, nothing
    ''' plays. iCam is not used here.
    ''' </summary>
    Private Sub PlayMusicFile(ByVal sFile As String, ByVal iCam As Int32)
        Dim oFile As New Scripting.FileSystemObject
        If oFile.FileExists(sFile) Then
            SearchObj.PlayMusicFile(sFile)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The short sleep after stopping gives the player a moment before the caller goes on.
    ''' </summary>
    Private Sub StopMusicFile(ByVal iCam As Int32)
        SearchObj.StopMusic()
        Sleep(50)
    End Sub
#End Region

#Region "EMail Setting"
    ''' <summary>
    ''' Copies the mail fields into SysInfo only; nothing in this handler writes them to disk.
    ''' </summary>
    Private Sub btnApplyMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyMail.Click
        SysInfo.MailHost = txtMailHost.Text
        SysInfo.MailFrom = txtMailFrom.Text
        SysInfo.MailTo = txtMailTo.Text
        SysInfo.MailSubject = txtMailSubject.Text
        SysInfo.MailID = txtMailID.Text
        SysInfo.MailPWD = txtMailPWD.Text
    End Sub
#End Region

#Region "Motion Video Setting"
    ''' <summary>
    ''' Writes one status cell for row iNo. A row number outside the list is ignored. sId chooses
    ''' the column, and sStatus is turned into a localized string from m_sStatusString.
    ''' </summary>
    Private Sub PutStatusText(ByVal iNo As Int32, ByVal sId As String, ByVal sStatus As String)
        Dim iOffset As Int32
        If iNo + 1 > lvAllCameraStatus.Items.Count Or iNo < 0 Then
            Exit Sub
        End If
        ' For one OEM model there is no Location column, so each later column moves left by one.
        ' For example, Link is SubItems(3), or SubItems(2) for that model.
        If OEM_MODEL = "Bravedex" Then
            iOffset = 1
        Else
            iOffset = 0
        End If

        Select Case sId
            Case "IP" : lvAllCameraStatus.Items(iNo).Text = sStatus
            Case "Name" : lvAllCameraStatus.Items(iNo).SubItems(1).Text = sStatus
            Case "Location"
                If OEM_MODEL <> "Bravedex" Then
                    lvAllCameraStatus.Items(iNo).SubItems(2).Text = sStatus
                End If
            Case "Link"
                ' A Link status other than On, Off, Conn or Unau leaves the cell unchanged;
                ' Record, Recycle, Motion and TrigIn work the same way with their own values.
                If sStatus = "On" Then lvAllCameraStatus.Items(iNo).SubItems((2 + 1) - iOffset).Text = m_sStatusString(1)
                If sStatus = "Off" Then lvAllCameraStatus.Items(iNo).SubItems((2 + 1) - iOffset).Text = m_sStatusString(2)
                If sStatus = "Conn" Then lvAllCameraStatus.Items(iNo).SubItems((2 + 1) - iOffset).Text = m_sStatusString(0)
                If sStatus = "Unau" Then lvAllCameraStatus.Items(iNo).SubItems((2 + 1) - iOffset).Text = m_sStatusString(3)

            Case "Record"
                If sStatus = "On" Then lvAllCameraStatus.Items(iNo).SubItems((3 + 1) - iOffset).Text = m_sStatusString(4)
                If sStatus = "Off" Then lvAllCameraStatus.Items(iNo).SubItems((3 + 1) - iOffset).Text = ""
                If sStatus = "DiskFull" Then lvAllCameraStatus.Items(iNo).SubItems((3 + 1) - iOffset).Text = m_sStatusString(5)
            Case "Recycle"
                If sStatus = "On" Then lvAllCameraStatus.Items(iNo).SubItems((4 + 1) - iOffset).Text = m_sStatusString(7)
                If sStatus = "Off" Then lvAllCameraStatus.Items(iNo).SubItems((4 + 1) - iOffset).Text = ""

            Case "Motion"
                If sStatus = "On" Then lvAllCameraStatus.Items(iNo).SubItems((5 + 1) - iOffset).Text = m_sStatusString(6)
                If sStatus = "Off" Then lvAllCameraStatus.Items(iNo).SubItems((5 + 1) - iOffset).Text = ""

            ' For one OEM model, and for cameras without trigger-in support, the trigger-in cell
            ' is never written.
            Case "TrigIn"
                If OEM_MODEL <> MELLAZO_JP_OEM_MODEL Then
                    If CamInfo(m_iCamNo(iNo)).SupportTriggerIn = True Then
                        If sStatus = "NA" Then lvAllCameraStatus.Items(iNo).SubItems((6 + 1) - iOffset).Text = m_sStatusString(8)
                        If sStatus = "High" Then lvAllCameraStatus.Items(iNo).SubItems((6 + 1) - iOffset).Text = m_sStatusString(9)
                        If sStatus = "Low" Then lvAllCameraStatus.Items(iNo).SubItems((6 + 1) - iOffset).Text = m_sStatusString(10)
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' One-shot timer: it is disabled first so it fires only once, then recording on camera 0 is
    ''' stopped. tmrMD1 to tmrMD15 do the same for cameras 1 to 15.
    ''' </summary>
    Private Sub tmrMD0_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMD0.Tick
        tmrMD0.Enabled = False
        CamStopRecord(0, 2, 0, 0)
    End Sub

    Private Sub tmrMD1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMD1.Tick
        tmrMD1.Enabled = False
        CamStopRecord(1, 2, 0, 0)
    End Sub

    Private Sub tmrMD2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMD2.Tick
        tmrMD2.Enabled = False
        CamStopRecord(2, 2, 0, 0)
    End Sub

    Private Sub tmrMD3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMD3.Tick
        tmrMD3.Enabled = False
        CamStopRecord(3, 2, 0, 0)
    End Sub

    Private Sub tmrMD4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMD4.Tick
        tmrMD4.Enabled = False
        CamStopRecord(4, 2, 0, 0)
    End Sub

    Private Sub tmrMD5_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMD5.Tick
        tmrMD5.Enabled = False
        CamStopRecord(5, 2, 0, 0)
    End Sub

    Private Sub tmrMD6_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMD6.Tick
        tmrMD6.Enabled = False
        CamStopRecord(6, 2, 0, 0)
    End Sub

    Private Sub tmrMD7_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMD7.Tick
        tmrMD7.Enabled = False
        CamStopRecord(7, 2, 0, 0)
    End Sub
    Private Sub tmrMD8_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMD8.Tick
        tmrMD8.Enabled = False
        CamStopRecord(8, 2, 0, 0)
    End Sub
    Private Sub tmrMD9_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMD9.Tick
        tmrMD9.Enabled = False
        CamStopRecord(9, 2, 0, 0)
    End Sub

    Private Sub tmrMD10_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMD10.Tick
        tmrMD10.Enabled = False
        CamStopRecord(10, 2, 0, 0)
    End Sub

    Private Sub tmrMD11_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMD11.Tick
        tmrMD11.Enabled = False
        CamStopRecord(11, 2, 0, 0)
    End Sub

    Private Sub tmrMD12_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMD12.Tick
        tmrMD12.Enabled = False
        CamStopRecord(12, 2, 0, 0)
    End Sub

    Private Sub tmrMD13_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMD13.Tick
        tmrMD13.Enabled = False
        CamStopRecord(13, 2, 0, 0)
    End Sub

    Private Sub tmrMD14_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMD14.Tick
        tmrMD14.Enabled = False
        CamStopRecord(14, 2, 0, 0)
    End Sub

    Private Sub tmrMD15_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMD15.Tick
        tmrMD15.Enabled = False
        CamStopRecord(15, 2, 0, 0)
    End Sub

    ''' <summary>
    ''' Each tick clears the motion indicator for each camera whose motion text is showing and whose
    ''' MotionTextTime is more than 5 seconds old. For example, 6 seconds since the last motion
    ''' clears it, and exactly 5 does not.
    ''' </summary>
    Private Sub tmrMotionText_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMotionText.Tick
        Dim iOffset, i As Int32
        Dim tNow As Date
        For i = 0 To SysInfo.CamCount - 1
            If CamInfo(m_iCamNo(i)).IsShowMotionText = True Then
                tNow = Now
                ' DateDiff counts whole seconds between the last motion time and now.
                iOffset = DateDiff(DateInterval.Second, CamInfo(m_iCamNo(i)).MotionTextTime, tNow)
                If iOffset > 5 Then
                    PutStatusText(i, "Motion", "Off")
                    ' Only the active camera plays sound, so sound is stopped only when that
                    ' camera's indicator goes off.
                    If SysInfo.ActiveCam = m_iCamNo(i) Then StopMusicFile(m_iCamNo(i))
                End If
            End If
        Next
    End Sub

#End Region

#Region "XML device setting"
    ''' <summary>
    ''' Fills the schedule tab just opened with data for the camera chosen in cboSchedule; tab 0
    ''' lists date ranges and the other tab shows weekly day checkboxes.
    ''' </summary>
    Private Sub tabSchedule_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabSchedule.SelectedIndexChanged
        Dim i As Int32
        Dim iSel As Int32
        iSel = cboSchedule.SelectedIndex
        If tabSchedule.SelectedIndex = 0 Then
            If iSel > -1 Then
                lvDatesSchedule.Items.Clear()
                ' The dates list is cleared before this check, so a camera with no date ranges
                ' shows an empty list.
                If m_iTotalDatesSch(m_iCamNo(iSel)) <= 0 Then
                    Exit Sub ' when we pick an empty camera
                End If
                For i = 0 To m_iTotalDatesSch(m_iCamNo(iSel)) - 1
                    lvDatesSchedule.Items.Add(Trim(i + 1))
                    ' Start and stop dates are flat arrays holding MAX_NUMBER_OF_DATES slots for
                    ' each camera; entry i of camera c is at i + MAX_NUMBER_OF_DATES*c, so camera
                    ' 2's first range is at 2*MAX_NUMBER_OF_DATES.
                    lvDatesSchedule.Items(lvDatesSchedule.Items.Count - 1).SubItems.Add(m_dStartDate(i + (MAX_NUMBER_OF_DATES * m_iCamNo(cboSchedule.SelectedIndex))).ToString)
                    lvDatesSchedule.Items(lvDatesSchedule.Items.Count - 1).SubItems.Add(m_dStopDate(i + (MAX_NUMBER_OF_DATES * m_iCamNo(cboSchedule.SelectedIndex))).ToString)
                Next
            End If
        ElseIf iSel > -1 Then
            ' With no camera chosen the weekly list is left as it was, as the dates list is.
            For i = 0 To MAX_NUMBER_OF_DAYS - 1
                ' The first day tab is selected before the checkboxes are set.
                tabDaysSchedule.SelectedIndex = 0
                ' Each camera's block in m_bDaysSch is MAX_NUMBER_OF_DAYS*7 entries long and
                ' starts at camera*MAX_NUMBER_OF_DAYS*7; only the first MAX_NUMBER_OF_DAYS entries
                ' of the block are shown here.
                lvDaysSchedule.Items(i).Checked = m_bDaysSch(m_iCamNo(iSel) * MAX_NUMBER_OF_DAYS * 7 + (i))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies the current day checkboxes into m_bTmpDays so they can be pasted onto another camera.
    ''' This needs at least MAX_NUMBER_OF_DAYS rows in lvDaysSchedule, and not just one.
    ''' </summary>
    Private Sub btnFetchTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFetchTemp.Click
        Dim i As Int32
        If SysInfo.CamCount > 0 And lvDaysSchedule.Items.Count > 0 Then
            For i = 0 To MAX_NUMBER_OF_DAYS - 1
                m_bTmpDays(i) = lvDaysSchedule.Items(i).Checked
            Next
        End If
    End Sub

    ''' <summary>
    ''' Puts the copied checkboxes back from m_bTmpDays; before any fetch, it pastes whatever
    ''' m_bTmpDays holds.
    ''' </summary>
    Private Sub btnPasteTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPasteTemp.Click
        Dim i As Int32
        If SysInfo.CamCount > 0 And lvDaysSchedule.Items.Count > 0 Then
            For i = 0 To MAX_NUMBER_OF_DAYS - 1
                lvDaysSchedule.Items(i).Checked = m_bTmpDays(i)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Unchecks every day in the view; m_bTmpDays and m_bDaysSch are left as they are.
    ''' </summary>
    Private Sub btnClearTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearTemp.Click
        Dim i As Int32
        If SysInfo.CamCount > 0 And lvDaysSchedule.Items.Count > 0 Then
            For i = 0 To MAX_NUMBER_OF_DAYS - 1
                lvDaysSchedule.Items(i).Checked = False
            Next
        End If
    End Sub

#End Region

End Class
