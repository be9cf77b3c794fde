' Starts and stops scheduled recording, runs two-way audio talk, and handles a few camera-list
' actions for the main form. A periodic tick visits each camera through the m_iCamNo display-order
' mapping. It starts recording when a date range or a weekly half-hour slot is active, and stops
' it when that range or slot ends. It stores in ScheduleInfo which source started the recording,
' so the stop check can find it again. The start timer plays the assigned cameras before it
' enables the schedule timer, and ClearCamera stops a camera and resets its state.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Date ranges take priority over weekly slots. Weekly slots are checked only when no date
    ''' range matched on this tick. Both kinds of schedule are kept in flat arrays whose blocks are
    ''' indexed by camera slot.
    ''' </summary>
    Private Sub tmrSchedule_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSchedule.Tick
        Dim i As Integer
        Dim bToday, bStart As Boolean
        Dim dNow As Date
        Dim dStart As Date
        Dim dTempDate As Date
        Dim dStopDate As Date
        Dim nRecType As Integer

        Dim iWeekDay As Integer
        Dim iHour As Integer
        Dim iMinute As Integer
        Dim iSchIndex As Integer
        Dim iNowTime As Date

        If SysInfo.CamCount > 0 Then
            For i = 0 To SysInfo.CamCount - 1
                bToday = False
                ' Start checks run only for cameras that are neither manually recording nor
                ' schedule recording. The Else branch below handles stopping, and it only acts
                ' when the camera is schedule recording.
                If CamInfo(m_iCamNo(i)).IsRecord = False And CamInfo(m_iCamNo(i)).IsScheduleRecord = False Then  '攝影機是否已在錄影
                    If m_iTotalDatesSch(m_iCamNo(i)) > 0 Then   '攝影機是否有行事曆錄影
                        ' Ranges for camera c occupy m_dStartDate and m_dStopDate at
                        ' c*MAX_NUMBER_OF_DATES + n, for n from 0 to m_iTotalDatesSch(c)-1. The
                        ' first range that satisfies start <= now <= stop wins.
                        For nRecType = 0 To m_iTotalDatesSch(m_iCamNo(i)) - 1
                            dStart = m_dStartDate(nRecType + m_iCamNo(i) * MAX_NUMBER_OF_DATES)
                            If dStart <= Now() Then   '是否有符合攝影機行事曆錄影的時間
                                dStart = m_dStopDate(nRecType + m_iCamNo(i) * MAX_NUMBER_OF_DATES)
                                If dStart >= Now() Then
                                    ' When the disk check fails, no recording starts, but
                                    ' ScheduleInfo is still filled in and bToday is set. Because
                                    ' of that, the weekly check below is skipped for this camera
                                    ' on this tick.
                                    bStart = CheckOneCameraRecordSpace(m_iCamNo(i))
                                    If bStart = True Then
                                        CamStartRecord(m_iCamNo(i), 1, 0, 0)
                                        HandleBtnBitmap(cmdRecord, BTN_DOWNOVER)
                                    Else
                                        PutStatusText(CamInfo(m_iCamNo(i)).Index, "Record", "DiskFull")
                                    End If
                                    ' Type 0 marks a date-range recording. Index keeps the range
                                    ' number within the camera's block, so the stop branch can
                                    ' read the matching stop date.
                                    ScheduleInfo(m_iCamNo(i)).Type = 0
                                    ScheduleInfo(m_iCamNo(i)).Index = nRecType
                                    bToday = True
                                    Exit For
                                End If
                            End If
                        Next nRecType
                    End If
                    If bToday = False Then
                        ' This maps the current time to a half-hour slot of the day from 0 to 47.
                        ' For example, 14:45 gives hour 14, and since 45 is at least 30 the minute
                        ' flag is 1, so the slot is 14*2+1 = 29.
                        dNow = Now
                        iNowTime = Now
                        ' DayOfWeek runs from Sunday = 0 to Saturday = 6, and it selects the
                        ' weekday block within the camera's weekly array.
                        iWeekDay = iNowTime.DayOfWeek
                        iHour = dNow.Hour
                        If dNow.Minute < 30 Then
                            iMinute = 0
                        Else
                            iMinute = 1
                        End If
                        iSchIndex = iHour * 2 + iMinute

                        ' The weekly grid is laid out as camera block (MAX_NUMBER_OF_DAYS*7), then
                        ' weekday block (MAX_NUMBER_OF_DAYS), then slot. For camera 2 on Tuesday
                        ' (2) at slot 29, the entry is at 2*MAX*7 + 2*MAX + 29.
                        If m_bDaysSch(m_iCamNo(i) * MAX_NUMBER_OF_DAYS * 7 + iWeekDay * MAX_NUMBER_OF_DAYS + iSchIndex) = True Then
                            ' Type 1 marks a weekly-slot recording. The stop branch relies on
                            ' DayOfWeek and IndexOfDay, not on Index.
                            ScheduleInfo(m_iCamNo(i)).Type = 1
                            ScheduleInfo(m_iCamNo(i)).Index = m_iCamNo(i) * 48 * 7 + iWeekDay * 48 + iSchIndex
                            ScheduleInfo(m_iCamNo(i)).DayOfWeek = iWeekDay
                            ScheduleInfo(m_iCamNo(i)).IndexOfDay = iSchIndex
                            CamStartRecord(m_iCamNo(i), 1, 0, 0)
                        End If
                    End If
                Else                                                         '攝影機是否正在排程錄影
                    If CamInfo(m_iCamNo(i)).IsScheduleRecord = True Then
                        If ScheduleInfo(m_iCamNo(i)).Type = 0 Then
                            ' The stop date comes from the same per-camera block that was used to
                            ' start, looked up by the stored range number. Recording stops once
                            ' that moment has passed.
                            dStart = m_dStopDate(ScheduleInfo(m_iCamNo(i)).Index + m_iCamNo(i) * MAX_NUMBER_OF_DATES)
                            If dStart <= Now() Then
                                CamStopRecord(m_iCamNo(i), 1, 0, 0)
                            End If
                        Else
                            dNow = Now
                            ' If the weekday has changed since the slot started, recording stops
                            ' at once, without computing the end time.
                            If dNow.DayOfWeek = ScheduleInfo(m_iCamNo(i)).DayOfWeek Then
                                ' Hours, minutes and seconds are subtracted to get today's
                                ' midnight. The slot's start time is then rebuilt from it: slot 29
                                ' gives hour 29\2 = 14, and because the slot is odd, 30 minutes
                                ' are added, for 14:30.
                                dTempDate = dNow
                                dTempDate = DateAdd(DateInterval.Hour, -dNow.Hour, dTempDate)
                                dTempDate = DateAdd(DateInterval.Minute, -dNow.Minute, dTempDate)
                                dTempDate = DateAdd(DateInterval.Second, -dNow.Second, dTempDate)
                                iSchIndex = ScheduleInfo(m_iCamNo(i)).IndexOfDay
                                iHour = iSchIndex \ 2
                                dTempDate = DateAdd(DateInterval.Hour, iHour, dTempDate)
                                If iSchIndex Mod 2 = 1 Then
                                    dTempDate = DateAdd(DateInterval.Minute, 30, dTempDate)
                                End If
                                ' Each slot lasts 30 minutes, so slot 29 ends at 15:00. Recording
                                ' stops on the first tick at or after that time. Only the slot
                                ' that started recording is checked, not whether the next slot is
                                ' also set.
                                dStopDate = DateAdd(DateInterval.Minute, 30, dTempDate)
                                If Now() >= dStopDate Then
                                    CamStopRecord(m_iCamNo(i), 1, 0, 0)
                                End If
                            Else
                                CamStopRecord(m_iCamNo(i), 1, 0, 0)
                            End If
                        End If
                    End If
                End If
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Loads the checkboxes of the selected weekday tab for the camera chosen in cboSchedule. The
    ''' tab index is used as the weekday block, using the same layout the schedule tick reads. The
    ''' list is expected to hold at least MAX_NUMBER_OF_DAYS items, one per slot.
    ''' </summary>
    Private Sub tabDaysSchedule_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabDaysSchedule.SelectedIndexChanged
        Dim nCamera As Integer
        Dim nWeekDay As Integer
        Dim nIndex As Integer

        nCamera = cboSchedule.SelectedIndex
        nWeekDay = tabDaysSchedule.SelectedIndex
        If SysInfo.CamCount > 0 And lvDaysSchedule.Items.Count > 0 Then
            For nIndex = 0 To MAX_NUMBER_OF_DAYS - 1
                lvDaysSchedule.Items.Item(nIndex).Checked = m_bDaysSch(m_iCamNo(nCamera) * MAX_NUMBER_OF_DAYS * 7 + nWeekDay * MAX_NUMBER_OF_DAYS + nIndex)
            Next nIndex
        End If
    End Sub

    Private Sub CreateRecordTempFile(ByVal iCam As Integer)
    End Sub

    ''' <summary>
    ''' Toggles talk on the active camera. The click is ignored unless the camera supports talk and
    ''' has audio, the form is not in setting or lock mode, at least one camera exists, and the
    ''' active camera is assigned.
    ''' </summary>
    Private Sub cmdTalk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTalk.Click
        Dim nRet As Integer
        If CamInfo(SysInfo.ActiveCam).SupportTalk And CamInfo(SysInfo.ActiveCam).Audio Then
            If SysInfo.SettingMode = False And SysInfo.LockMode = False And SysInfo.CamCount > 0 Then
                If CamInfo(SysInfo.ActiveCam).IsAssign = True Then
                    ' When talk is already on, the flag is cleared before the stream is stopped,
                    ' and the button goes back to its hover image.
                    If CamInfo(SysInfo.ActiveCam).IsTalk = True Then
                        CamInfo(SysInfo.ActiveCam).IsTalk = False
                        Cam(SysInfo.ActiveCam).StopAudioTalk()
                        HandleBtnBitmap(cmdTalk, BTN_OVER)
                    Else
                        ' A wait cursor with 200 ms pauses on either side covers the blocking
                        ' AudioTalk call.
                        Me.Cursor = Cursors.WaitCursor
                        Sleep(200)
                        nRet = Cam(SysInfo.ActiveCam).AudioTalk()

                        Sleep(200)
                        Me.Cursor = Cursors.Arrow
                        ' Only a return of -1 turns talk on. A return of 0 does nothing. Returns 1
                        ' and 2 show the same two-line message, and 3 and 4 each show a single
                        ' message.
                        Select Case (nRet)
                            Case -1
                                CamInfo(SysInfo.ActiveCam).IsTalk = True
                                HandleBtnBitmap(cmdTalk, BTN_DOWNOVER)
                            Case 0
                            Case 1
                                MsgBox(m_sMessage(18) & Chr(13) & Chr(10) & m_sMessage(19), MsgBoxStyle.Critical)
                            Case 2
                                MsgBox(m_sMessage(18) & Chr(13) & Chr(10) & m_sMessage(19), MsgBoxStyle.Critical)
                            Case 3
                                MsgBox(m_sMessage(3), MsgBoxStyle.Critical)
                            Case 4
                                MsgBox(m_sMessage(0), MsgBoxStyle.Critical)
                        End Select
                    End If
                End If
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' On mouse down the button is only forced to gray while talk is unavailable; otherwise its
    ''' image is left as it is.
    ''' </summary>
    Private Sub cmdTalk_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdTalk.MouseDown
        If CamInfo(SysInfo.ActiveCam).SupportTalk And CamInfo(SysInfo.ActiveCam).Audio Then
            If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
                HandleBtnBitmap(cmdTalk, BTN_GRAY)
            End If
        End If
    End Sub

    ''' <summary>
    ''' While hovering, the button shows the gray image when talk is unavailable, the pressed-hover
    ''' image while talking, and the plain hover image otherwise.
    ''' </summary>
    Private Sub cmdTalk_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTalk.MouseHover
        If CamInfo(SysInfo.ActiveCam).SupportTalk And CamInfo(SysInfo.ActiveCam).Audio Then
            If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
                HandleBtnBitmap(cmdTalk, BTN_GRAY)
            Else
                If CamInfo(SysInfo.ActiveCam).IsAssign And CamInfo(SysInfo.ActiveCam).IsTalk Then
                    HandleBtnBitmap(cmdTalk, BTN_DOWNOVER)
                Else
                    HandleBtnBitmap(cmdTalk, BTN_OVER)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' These are the same three states as on hover, using the non-hover images: gray, down while
    ''' talking, and up otherwise.
    ''' </summary>
    Private Sub cmdTalk_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTalk.MouseLeave
        If CamInfo(SysInfo.ActiveCam).SupportTalk And CamInfo(SysInfo.ActiveCam).Audio Then
            If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
                HandleBtnBitmap(cmdTalk, BTN_GRAY)
            Else
                If CamInfo(SysInfo.ActiveCam).IsAssign And CamInfo(SysInfo.ActiveCam).IsTalk Then
                    HandleBtnBitmap(cmdTalk, BTN_DOWN)
                Else
                    HandleBtnBitmap(cmdTalk, BTN_UP)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' This mirrors MouseDown, so releasing the mouse keeps the button gray while talk is
    ''' unavailable.
    ''' </summary>
    Private Sub cmdTalk_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdTalk.MouseUp
        If CamInfo(SysInfo.ActiveCam).SupportTalk And CamInfo(SysInfo.ActiveCam).Audio Then
            If SysInfo.SettingMode Or SysInfo.LockMode Or SysInfo.CamCount < 1 Then
                HandleBtnBitmap(cmdTalk, BTN_GRAY)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the selected camera's web page using an http URL built as host:port. The selected row
    ''' index is mapped to a camera slot through m_iCamNo.
    ''' </summary>
    Private Sub BtnLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLinkWebPage.Click
        Dim nIndex As Integer

        If lvCameraConfig.Items.Count > 0 Then
            If lvCameraConfig.SelectedItems.Count > 0 Then
                nIndex = lvCameraConfig.SelectedItems(0).Index
                WebLink("http://" & Trim(CamInfo(m_iCamNo(nIndex)).RemoteHost) & ":" & CamInfo(m_iCamNo(nIndex)).Port.ToString.Trim)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a row builds the same URL as the link button.
    ''' </summary>
    Private Sub lvCameraConfig_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvCameraConfig.DoubleClick
        Dim nIndex As Integer

        If lvCameraConfig.Items.Count > 0 Then
            If lvCameraConfig.SelectedItems.Count > 0 Then
                nIndex = lvCameraConfig.SelectedItems(0).Index
                WebLink("http://" & Trim(CamInfo(m_iCamNo(nIndex)).RemoteHost) & ":" & CamInfo(m_iCamNo(nIndex)).Port.ToString.Trim)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes the URL to SearchObj.HyperLink.
    ''' </summary>
    Private Sub WebLink(ByVal sHost As String)
        Dim nResult As Integer
        nResult = SearchObj.HyperLink(sHost)
    End Sub


    ''' <summary>
    ''' On the first tick this handler turns tmrStart off and plays every assigned camera, pausing
    ''' 500 ms between them. It then enables the schedule timer and sets a 10-minute interval
    ''' (600000 ms) for later ticks. Every run then refreshes the motion sensitivity of each
    ''' assigned camera and enables tmrMotionSensitivity.
    ''' </summary>
    Private Sub tmrStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrStart.Tick
        Dim i As Integer

        If m_bFirstStart = True Then
            tmrStart.Enabled = False
            For i = 0 To SysInfo.CamCount - 1
                If CamInfo(m_iCamNo(i)).IsAssign Then
                    CamPlay(m_iCamNo(i))
                    Sleep(500)
                End If
            Next i
            tmrSchedule.Enabled = True
            tmrStart.Interval = 600000
        End If

        ' The flag is cleared after the first-start block, so playback and the schedule-timer
        ' start happen only once.
        m_bFirstStart = False
        For i = 0 To SysInfo.CamCount - 1
            If CamInfo(m_iCamNo(i)).IsAssign Then
                GetCameraMotionSensitivity(m_iCamNo(i))
            End If
        Next i
        tmrMotionSensitivity.Enabled = True
    End Sub

    ''' <summary>
    ''' Detaches a camera. It clears IsAssign first, stops talk, listen, recording, motion recording
    ''' and playback on its Cam object, and then resets its CamInfo fields.
    ''' </summary>
    Private Sub ClearCamera(ByVal iCam As Integer)
        CamInfo(iCam).IsAssign = False
        Cam(iCam).StopAudioTalk()
        Cam(iCam).StopAudioListen()
        Cam(iCam).StopRecord()
        Cam(iCam).StopMotionRecord()
        Cam(iCam).Stop()
        ' Each camera slot from 0 to 15 has its own motion timer. Slots outside that range have no
        ' timer to disable.
        Select Case iCam
            Case 0
                tmrMD0.Enabled = False
            Case 1
                tmrMD1.Enabled = False
            Case 2
                tmrMD2.Enabled = False
            Case 3
                tmrMD3.Enabled = False
            Case 4
                tmrMD4.Enabled = False
            Case 5
                tmrMD5.Enabled = False
            Case 6
                tmrMD6.Enabled = False
            Case 7
                tmrMD7.Enabled = False
            Case 8
                tmrMD8.Enabled = False
            Case 9
                tmrMD9.Enabled = False
            Case 10
                tmrMD10.Enabled = False
            Case 11
                tmrMD11.Enabled = False
            Case 12
                tmrMD12.Enabled = False
            Case 13
                tmrMD13.Enabled = False
            Case 14
                tmrMD14.Enabled = False
            Case 15
                tmrMD15.Enabled = False
        End Select
        CamInfo(iCam).Alarm = False
        CamInfo(iCam).AlarmType = 0
        ' The recording, alarm and mail flags are reset so the schedule tick and other handlers
        ' treat the slot as idle. The connection fields then get fixed defaults, and both time
        ' fields are set to the current time.
        CamInfo(iCam).DaysTotalSchedule = 0
        CamInfo(iCam).EnableRecycle = False
        CamInfo(iCam).IsListen = False
        CamInfo(iCam).IsMotionRecord = False
        CamInfo(iCam).IsRecord = False
        CamInfo(iCam).IsScheduleRecord = False
        CamInfo(iCam).IsSendMail = False
        CamInfo(iCam).IsShowMotionText = False
        CamInfo(iCam).IsTalk = False
        CamInfo(iCam).LastSendMailTime = Now()
        CamInfo(iCam).Location = ""
        CamInfo(iCam).MacAddress = ""
        CamInfo(iCam).MotionRecording = False
        CamInfo(iCam).MotionTextTime = Now()
        CamInfo(iCam).MusicFile = ""
        CamInfo(iCam).Name = ""
        CamInfo(iCam).Password = "admin"
        CamInfo(iCam).Port = 80
        CamInfo(iCam).RemoteHost = "192.168.0.30"
        CamInfo(iCam).SendMail = False
        CamInfo(iCam).Sensitivity = 0
        CamInfo(iCam).TriggerOut = False
        CamInfo(iCam).UserName = "admin"
    End Sub

    Private Sub nudRecycleSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles nudRecycleSize.KeyPress

    End Sub
End Class
