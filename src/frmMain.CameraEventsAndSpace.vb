' Reacts to events raised by the camera controls on the main form and keeps recording within
' per-camera disk budgets. Motion events raise the trigger output, sound alarms, take one snapshot
' for mail, and start or extend motion recording through per-camera timers. Status events report
' disk full, file changes, mail completion, link state and trigger input. Recording roots sit
' under RecordPath as one folder per camera named Host_Port, with NormalRecordingFile and
' MotionRecordingFile below it; budgets come from RecycleSize in megabytes. The CamInfo flags and
' SysInfo settings are shared with the rest of the form, and every event is ignored while m_bClose
' is set.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports IO = System.IO
Imports Scripting
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Camera 14"

    ''' <summary>
    ''' Forwards the motion event's two values to the shared handler with the fixed camera index 14,
    ''' so all motion logic stays in HandleMotionEvent.
    ''' </summary>
    Private Sub Cam14_MotionDetectEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_MotionDetectEventEvent) Handles Cam14.MotionDetectEvent
        HandleMotionEvent(14, e.param1, e.param2)
    End Sub
#End Region

#Region "Camera 15"

    ''' <summary>
    ''' Index 15 reaches the last case of each per-camera timer table in HandleMotionEvent.
    ''' </summary>
    Private Sub Cam15_MotionDetectEvent(ByVal sender As System.Object, ByVal e As AxULVIEWACTIVEXLib._IULVEvents_MotionDetectEventEvent) Handles Cam15.MotionDetectEvent
        HandleMotionEvent(15, e.param1, e.param2)
    End Sub
#End Region

    ''' <summary>
    ''' Called from HandleCameraEvent when a camera reports a file change. An iParam of 0 means
    ''' recording should go on into a new file, so space is checked first; 1 only refreshes the
    ''' status text; any other value, or an unassigned camera, does nothing.
    ''' </summary>
    Private Sub HandleChangeFile(ByVal iCam As Integer, ByVal iParam As Integer)
        Dim bResult As Boolean = False
        If CamInfo(iCam).IsAssign Then
            If iParam = 0 Then
                ' With recycling on, space is made by deleting old normal recordings instead of
                ' refusing to record once the budget is used.
                If CamInfo(iCam).EnableRecycle Then
                    ' DoRecycle returns False when the folder holds fewer than two .avi files
                    ' while still over its limit, or when an error occurs; either case ends in the
                    ' disk-full state.
                    If DoRecycle(iCam, 0) Then
                        Cam(iCam).StartRecord()
                    Else
                        ' Clears both recording flags so the camera no longer counts as recording.
                        ' The Record button is only redrawn when this camera is the one shown.
                        PutStatusText(CamInfo(iCam).Index, "Record", "DiskFull")
                        CamInfo(iCam).IsRecord = False
                        CamInfo(iCam).IsScheduleRecord = False
                        If SysInfo.ActiveCam = iCam Then
                            HandleBtnBitmap(cmdRecord, BTN_UP)
                        End If
                    End If
                Else
                    ' Without recycling, recording restarts as long as even one byte of the camera
                    ' folder's RecycleSize budget is left.
                    If CheckOneCameraFolderSpace(iCam) > 0 Then
                        Cam(iCam).StartRecord()
                    Else
                        PutStatusText(CamInfo(iCam).Index, "Record", "DiskFull")
                        CamInfo(iCam).IsRecord = False
                        CamInfo(iCam).IsScheduleRecord = False
                        If SysInfo.ActiveCam = iCam Then
                            HandleBtnBitmap(cmdRecord, BTN_UP)
                        End If
                    End If
                End If
            Else
                If iParam = 1 Then
                    ' Record and Recycle are only shown as Off once no manual, scheduled or motion
                    ' recording flag remains set, so a camera still recording in another mode
                    ' keeps its status.
                    If CamInfo(iCam).IsRecord = False And CamInfo(iCam).IsScheduleRecord = False And CamInfo(iCam).IsMotionRecord = False Then
                        PutStatusText(CamInfo(iCam).Index, "Record", "Off")
                        PutStatusText(CamInfo(iCam).Index, "Recycle", "Off")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dispatches a camera status event. The first value picks the kind of event (1 disk or file, 2
    ''' send mail, 3 mail finished, 4 link, 5 trigger input) and the second gives its detail.
    ''' Unmatched values are ignored.
    ''' </summary>
    Private Sub HandleCameraEvent(ByVal iCam As Integer, ByVal p1 As Integer, ByVal p2 As Integer)
        ' Indexes outside 0 to MAX_NUMBER_OF_CAMERAS - 1 are dropped before CamInfo or Cam is
        ' touched.
        If iCam >= 0 And iCam < MAX_NUMBER_OF_CAMERAS Then
            If Not m_bClose Then
                Dim iResult As Integer
                If p1 = 1 Then
                    ' Detail 1 reports a full disk, 2 continues recording into a new file, and 3
                    ' is a file closing; other details do nothing.
                    If p2 = 1 Then
                        PutStatusText(CamInfo(iCam).Index, "Record", "DiskFull")
                        CamInfo(iCam).IsRecord = False
                        CamInfo(iCam).IsScheduleRecord = False
                        If SysInfo.ActiveCam = iCam Then
                            HandleBtnBitmap(cmdRecord, BTN_UP)
                        End If
                    ElseIf p2 = 2 Then
                        HandleChangeFile(iCam, 0)
                    ElseIf p2 = 3 Then
                        HandleChangeFile(iCam, 1)
                    End If
                End If
                If p1 = 2 Then
                    ' The mail attaches the snapshot saved as "Temp.jpg" in HandleMotionEvent, by
                    ' the same name, as file names can be case-sensitive.
                    iResult = Cam(iCam).SendEMail(SysInfo.MailHost, SysInfo.MailFrom, SysInfo.MailTo, SysInfo.MailID, SysInfo.MailPWD, My.Application.Info.DirectoryPath & "\Temp.jpg", SysInfo.MailSubject)
                End If
                If p1 = 3 Then
                    ' Clearing this flag re-arms mail. HandleMotionEvent takes a new snapshot only
                    ' while it is False, so at most one mail is pending per camera at a time.
                    CamInfo(iCam).IsSendMail = False
                End If
                If p1 = 4 Then
                    ' Detail 0 shows On, 1 shows Conn and 2 shows Unau. Only On and Unau are also
                    ' written to the debugger output.
                    If p2 = 0 Then
                        PutStatusText(CamInfo(iCam).Index, "Link", "On")
                        OutputDebugString("Camera" & CStr(iCam) & " On !!")
                    ElseIf p2 = 1 Then
                        PutStatusText(CamInfo(iCam).Index, "Link", "Conn")
                    ElseIf p2 = 2 Then
                        PutStatusText(CamInfo(iCam).Index, "Link", "Unau")
                        OutputDebugString("Camera" & CStr(iCam) & " Unau !!")
                    End If
                End If
                If p1 = 5 Then
                    ' A detail of 0 shows Low; any other value, including negative ones, shows
                    ' High.
                    If p2 = 0 Then
                        PutStatusText(CamInfo(iCam).Index, "TrigIn", "Low")
                    Else
                        PutStatusText(CamInfo(iCam).Index, "TrigIn", "High")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles one motion event from a camera and is called by each camera's motion handler. The
    ''' steps run in this order: trigger output, then alarm and mail when either value is positive,
    ''' then the motion status text, then motion recording. Unlike HandleCameraEvent it does not
    ''' check the index range. The per-camera Select Case blocks cover 0 to 15, and any other index
    ''' starts or stops no timer.
    ''' </summary>
    Private Sub HandleMotionEvent(ByVal iCam As Integer, ByVal p1 As Integer, ByVal p2 As Integer)
        Dim sResult As String
        Dim bRecord As Boolean
        If Not m_bClose Then
            ' The trigger output is raised only for cameras that support it and have motion
            ' trigger-out enabled.
            If CamInfo(iCam).SupportTriggerOut Then
                If CamInfo(iCam).MotionTriggerOut Then
                    Select Case iCam
                        Case 0
                            ' Enabling the camera's trigger timer before sending the CGI command
                            ' marks the output as raised. Further motion events while that timer
                            ' is enabled send no repeat command.
                            If Not tmrTrigOut0.Enabled Then
                                tmrTrigOut0.Enabled = True
                                sResult = Cam(iCam).GetCGICmd("/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=high")
                            End If
                        Case 1
                            If Not tmrTrigOut1.Enabled Then
                                tmrTrigOut1.Enabled = True
                                sResult = Cam(iCam).GetCGICmd("/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=high")
                            End If
                        Case 2
                            If Not tmrTrigOut2.Enabled Then
                                tmrTrigOut2.Enabled = True
                                sResult = Cam(iCam).GetCGICmd("/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=high")
                            End If
                        Case 3
                            If Not tmrTrigOut3.Enabled Then
                                tmrTrigOut3.Enabled = True
                                sResult = Cam(iCam).GetCGICmd("/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=high")
                            End If
                        Case 4
                            If Not tmrTrigOut4.Enabled Then
                                tmrTrigOut4.Enabled = True
                                sResult = Cam(iCam).GetCGICmd("/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=high")
                            End If
                        Case 5
                            If Not tmrTrigOut5.Enabled Then
                                tmrTrigOut5.Enabled = True
                                sResult = Cam(iCam).GetCGICmd("/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=high")
                            End If
                        Case 6
                            If Not tmrTrigOut6.Enabled Then
                                tmrTrigOut6.Enabled = True
                                sResult = Cam(iCam).GetCGICmd("/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=high")
                            End If
                        Case 7
                            If Not tmrTrigOut7.Enabled Then
                                tmrTrigOut7.Enabled = True
                                sResult = Cam(iCam).GetCGICmd("/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=high")
                            End If
                        Case 8
                            If Not tmrTrigOut8.Enabled Then
                                tmrTrigOut8.Enabled = True
                                sResult = Cam(iCam).GetCGICmd("/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=high")
                            End If
                        Case 9
                            If Not tmrTrigOut9.Enabled Then
                                tmrTrigOut9.Enabled = True
                                sResult = Cam(iCam).GetCGICmd("/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=high")
                            End If
                        Case 10
                            If Not tmrTrigOut10.Enabled Then
                                tmrTrigOut10.Enabled = True
                                sResult = Cam(iCam).GetCGICmd("/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=high")
                            End If
                        Case 11
                            If Not tmrTrigOut11.Enabled Then
                                tmrTrigOut11.Enabled = True
                                sResult = Cam(iCam).GetCGICmd("/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=high")
                            End If
                        Case 12
                            If Not tmrTrigOut12.Enabled Then
                                tmrTrigOut12.Enabled = True
                                sResult = Cam(iCam).GetCGICmd("/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=high")
                            End If
                        Case 13
                            If Not tmrTrigOut13.Enabled Then
                                tmrTrigOut13.Enabled = True
                                sResult = Cam(iCam).GetCGICmd("/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=high")
                            End If
                        Case 14
                            If Not tmrTrigOut14.Enabled Then
                                tmrTrigOut14.Enabled = True
                                sResult = Cam(iCam).GetCGICmd("/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=high")
                            End If
                        Case 15
                            If Not tmrTrigOut15.Enabled Then
                                tmrTrigOut15.Enabled = True
                                sResult = Cam(iCam).GetCGICmd("/cgi/admin/param.cgi?action=update&group=GPIO&TriggerOut0=high")
                            End If
                    End Select
                End If
            End If
            ' Motion values of zero still refresh the motion text and recording below, but they
            ' sound no alarm and take no snapshot.
            If p1 > 0 Or p2 > 0 Then
                If CamInfo(iCam).Alarm Then
                    ' AlarmType 0 beeps and type 1 plays the camera's music file, both only when
                    ' this camera is the active one. Type 2 beeps for any camera, and other types
                    ' are silent.
                    If CamInfo(iCam).AlarmType = 0 Then
                        If SysInfo.ActiveCam = iCam Then
                            SearchObj.Beep()
                        End If
                    ElseIf CamInfo(iCam).AlarmType = 1 Then
                        If SysInfo.ActiveCam = iCam Then
                            PlayMusicFile(CamInfo(iCam).MusicFile, 0)
                        End If
                    ElseIf CamInfo(iCam).AlarmType = 2 Then
                        SearchObj.Beep()
                    End If
                End If
                If CamInfo(iCam).SendMail Then
                    If Not CamInfo(iCam).IsSendMail Then
                        ' The snapshot goes to Temp.jpg in the application folder, and IsSendMail
                        ' blocks any further snapshot until HandleCameraEvent clears it. A second
                        ' camera's snapshot overwrites the same file.
                        Cam(iCam).SnapshotMotion(My.Application.Info.DirectoryPath & "\Temp.jpg")
                        CamInfo(iCam).IsSendMail = True
                    End If
                End If
            End If
            ' The time is stored with the flag so that code reading MotionTextTime can tell how
            ' long the motion text has been shown.
            CamInfo(iCam).IsShowMotionText = True
            CamInfo(iCam).MotionTextTime = Now
            PutStatusText(CamInfo(iCam).Index, "Motion", "On")
            ' Recording starts only if space allows. With recycling, old motion files are deleted
            ' first and then the total budget of all cameras must still fit on the drive. Without
            ' recycling, both the motion folder and the whole camera folder must have budget left.
            If CamInfo(iCam).MotionRecording Then
                bRecord = True
                If CamInfo(iCam).EnableRecycle Then
                    If DoRecycle(iCam, 1) Then
                        ' The budget passed here is the current value of the recycle-size control,
                        ' not SysInfo.RecycleSize.
                        If CheckTotalRecordSpace(SysInfo.CamCount, CInt(nudRecycleSize.Value)) Then
                            bRecord = True
                        Else
                            bRecord = False
                        End If
                    Else
                        bRecord = False
                    End If
                Else
                    If CheckOneCameraMotionRecordSpace(iCam) > 0 And CheckOneCameraFolderSpace(iCam) > 0 Then
                        bRecord = True
                    Else
                        bRecord = False
                    End If
                End If
                If bRecord Then
                    CamStartRecord(iCam, 2, 0, 0)
                    Select Case iCam
                        ' Turning the timer off and on restarts its countdown. Each new motion
                        ' event therefore gives a full interval counted from the latest motion.
                        Case 0
                            tmrMD0.Enabled = False
                            tmrMD0.Enabled = True
                        Case 1
                            tmrMD1.Enabled = False
                            tmrMD1.Enabled = True
                        Case 2
                            tmrMD2.Enabled = False
                            tmrMD2.Enabled = True
                        Case 3
                            tmrMD3.Enabled = False
                            tmrMD3.Enabled = True
                        Case 4
                            tmrMD4.Enabled = False
                            tmrMD4.Enabled = True
                        Case 5
                            tmrMD5.Enabled = False
                            tmrMD5.Enabled = True
                        Case 6
                            tmrMD6.Enabled = False
                            tmrMD6.Enabled = True
                        Case 7
                            tmrMD7.Enabled = False
                            tmrMD7.Enabled = True
                        Case 8
                            tmrMD8.Enabled = False
                            tmrMD8.Enabled = True
                        Case 9
                            tmrMD9.Enabled = False
                            tmrMD9.Enabled = True
                        Case 10
                            tmrMD10.Enabled = False
                            tmrMD10.Enabled = True
                        Case 11
                            tmrMD11.Enabled = False
                            tmrMD11.Enabled = True
                        Case 12
                            tmrMD12.Enabled = False
                            tmrMD12.Enabled = True
                        Case 13
                            tmrMD13.Enabled = False
                            tmrMD13.Enabled = True
                        Case 14
                            tmrMD14.Enabled = False
                            tmrMD14.Enabled = True
                        Case 15
                            tmrMD15.Enabled = False
                            tmrMD15.Enabled = True
                    End Select
                Else
                    ' Motion recording is stopped and its timer disabled only if it is running;
                    ' otherwise only the status changes.
                    If CamInfo(iCam).IsMotionRecord Then
                        CamStopRecord(iCam, 2, 0, 0)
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
                    End If
                    ' DiskFull is shown whenever motion recording is refused, whether or not a
                    ' recording was running.
                    PutStatusText(CamInfo(iCam).Index, "Record", "DiskFull")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the bytes left in a camera folder's budget of RecycleSize megabytes, or 0 when the
    ''' budget is used up. It creates the record root and camera folder if they are missing. For an
    ''' unassigned camera nothing is computed and the Double default of 0 is returned.
    ''' </summary>
    Private Function CheckOneCameraFolderSpace(ByVal iCam As Integer) As Double
        Dim Fso As New FileSystemObject
        Dim dFolderSize As Double
        Dim dCameraSize As Double
        Dim sTemp, sCamPath As String
        Dim sRecordPath As String
        Dim fdr As Folder
        Dim dFolderUsedSize As Double
        If CamInfo(iCam).IsAssign Then
            ' Appending a backslash and then dropping the last character leaves RecordPath without
            ' a trailing backslash in both cases. For example, both D:\Rec and D:\Rec\ become
            ' D:\Rec.
            sTemp = SysInfo.RecordPath.Substring(SysInfo.RecordPath.Length - 1)
            If sTemp <> "\" Then
                sTemp = SysInfo.RecordPath & "\"
            Else
                sTemp = SysInfo.RecordPath
            End If
            sRecordPath = Mid(sTemp, 1, sTemp.Length - 1)
            If My.Computer.FileSystem.DirectoryExists(sRecordPath) = False Then
                My.Computer.FileSystem.CreateDirectory(sRecordPath)
            End If

            sCamPath = sRecordPath & "\" & Cam(iCam).RemoteHost & "_" & Cam(iCam).RemotePort.ToString
            If My.Computer.FileSystem.DirectoryExists(sCamPath) = False Then
                My.Computer.FileSystem.CreateDirectory(sCamPath)
            End If

            fdr = Fso.GetFolder(sCamPath)
            ' FileSystemObject's Folder.Size counts files in all subfolders, so both the normal
            ' and the motion recordings use up this budget.
            dFolderUsedSize = fdr.Size

            ' With a RecycleSize of 100, the budget is 100 × 1024² = 104,857,600 bytes. If
            ' 83,886,080 bytes are used, the function returns 20,971,520.
            dFolderSize = SysInfo.RecycleSize * 1024 ^ 2

            If dFolderUsedSize >= dFolderSize Then
                dCameraSize = 0
            Else
                dCameraSize = dFolderSize - dFolderUsedSize
            End If
            CheckOneCameraFolderSpace = dCameraSize

            fdr = Nothing
        End If
    End Function

    ''' <summary>
    ''' Works like CheckOneCameraFolderSpace but measures only the MotionRecordingFile subfolder,
    ''' against half of RecycleSize. It also creates that subfolder if missing, and it returns 0 for
    ''' an unassigned camera.
    ''' </summary>
    Private Function CheckOneCameraMotionRecordSpace(ByVal iCam As Integer) As Double
        Dim Fso As New FileSystemObject
        Dim dFolderSize As Double
        Dim dCameraSize As Double
        Dim sTemp, sCamPath As String
        Dim sRecordPath As String
        Dim fdr As Folder
        Dim dFolderUsedSize As Double
        If CamInfo(iCam).IsAssign Then
            sTemp = SysInfo.RecordPath.Substring(SysInfo.RecordPath.Length - 1)
            If sTemp <> "\" Then
                sTemp = SysInfo.RecordPath & "\"
            Else
                sTemp = SysInfo.RecordPath
            End If
            sRecordPath = Mid(sTemp, 1, sTemp.Length - 1)
            If My.Computer.FileSystem.DirectoryExists(sRecordPath) = False Then
                My.Computer.FileSystem.CreateDirectory(sRecordPath)
            End If

            sCamPath = sRecordPath & "\" & Cam(iCam).RemoteHost & "_" & Cam(iCam).RemotePort.ToString & "\MotionRecordingFile"
            If My.Computer.FileSystem.DirectoryExists(sCamPath) = False Then
                My.Computer.FileSystem.CreateDirectory(sCamPath)
            End If

            fdr = Fso.GetFolder(sCamPath)
            dFolderUsedSize = fdr.Size

            ' A RecycleSize of 100 gives a motion budget of 50 × 1024² = 52,428,800 bytes.
            dFolderSize = (SysInfo.RecycleSize / 2) * 1024 ^ 2

            If dFolderUsedSize >= dFolderSize Then
                dCameraSize = 0
            Else
                dCameraSize = dFolderSize - dFolderUsedSize
            End If
            CheckOneCameraMotionRecordSpace = dCameraSize

            fdr = Nothing
        End If
    End Function

    ''' <summary>
    ''' Checks whether the drive holding RecordPath has room for what the cameras may still write.
    ''' It adds, for each of the first iTotalCam slots, the part of its iFolderSize-megabyte budget
    ''' not yet used, then compares that sum with free space. No folders are created.
    ''' </summary>
    Public Function CheckTotalRecordSpace(ByVal iTotalCam As Integer, ByVal iFolderSize As Integer) As Boolean
        Dim Fso As New FileSystemObject
        Dim lpdLong As Integer
        Dim drv As IO.DriveInfo
        Dim sTemp As String
        Dim sRecordPath As String
        Dim sCamPath As String
        Dim fdr As Folder
        Dim dFolderUsedSize As Double
        Dim dFolderSize As Double
        Dim dTotalFolderSize As Double = 0

        For lpdLong = 0 To iTotalCam - 1
            sTemp = SysInfo.RecordPath.Substring(SysInfo.RecordPath.Length - 1)
            If sTemp <> "\" Then
                sTemp = SysInfo.RecordPath & "\"
            Else
                sTemp = SysInfo.RecordPath
            End If

            sRecordPath = Mid(sTemp, 1, sTemp.Length - 1)
            ' m_iCamNo maps a slot position to a camera index, so the loop visits cameras in slot
            ' order, not by index.
            sCamPath = sRecordPath & "\" & Cam(m_iCamNo(lpdLong)).RemoteHost & "_" & Cam(m_iCamNo(lpdLong)).RemotePort.ToString
            If My.Computer.FileSystem.DirectoryExists(sCamPath) Then
                fdr = Fso.GetFolder(sCamPath)
                dFolderUsedSize = fdr.Size
                ' A folder already over budget gives a negative value, which the positive check
                ' below leaves out of the sum instead of letting it reduce the total.
                dFolderSize = (iFolderSize * 1024.0) * 1024.0 - fdr.Size
            Else
                ' A camera with no folder yet still claims its whole budget.
                dFolderSize = iFolderSize * 1024.0 * 1024.0
            End If

            If dFolderSize > 0 Then
                dTotalFolderSize = dTotalFolderSize + dFolderSize
            End If
        Next
        ' Free space is read for the drive of RecordPath, which GetDriveInfo takes from the path.
        drv = My.Computer.FileSystem.GetDriveInfo(SysInfo.RecordPath)
        Dim dFreeSize As Double = drv.AvailableFreeSpace

        ' For example, two cameras with 100 MB budgets, one with 30 MB used and one without a
        ' folder, need 70 + 100 = 170 MB. The result is True only when the drive has strictly more
        ' free space than that.
        If dTotalFolderSize < dFreeSize Then
            Fso = Nothing
            Return (True)
        Else
            Fso = Nothing
            Return (False)
        End If
    End Function

    ''' <summary>
    ''' Decides whether iCam may start recording. The free drive space must exceed the unused
    ''' budgets of every camera that is recording, schedule-recording, or in iCam's own slot.
    ''' Without recycling, iCam's own folder must also have at least one byte of budget left.
    ''' </summary>
    Private Function CheckOneCameraRecordSpace(ByVal iCam As Integer) As Boolean
        Dim Fso As New FileSystemObject
        Dim lpdLong As Integer
        Dim dTotalFolderSize As Double = 0
        Dim drv As IO.DriveInfo
        Dim sTemp As String
        Dim sRecordPath As String
        Dim sCamPath As String
        Dim sBoth As String
        Dim fdr As Folder
        Dim dFolderUsedSize As Double
        Dim dFolderSize As Double

        For lpdLong = 0 To SysInfo.CamCount - 1 'cal the total cam folder size
            ' The slot position is compared with CamInfo(iCam).Index, so iCam's own budget is
            ' reserved even when it is not yet recording.
            If CamInfo(m_iCamNo(lpdLong)).IsRecord Or CamInfo(m_iCamNo(lpdLong)).IsScheduleRecord Or lpdLong = CamInfo(iCam).Index Then
                sTemp = SysInfo.RecordPath.Substring(SysInfo.RecordPath.Length - 1)
                If sTemp <> "\" Then
                    sTemp = SysInfo.RecordPath & "\"
                Else
                    sTemp = SysInfo.RecordPath
                End If

                sRecordPath = Mid(sTemp, 1, sTemp.Length - 1)
                If My.Computer.FileSystem.DirectoryExists(sRecordPath) = False Then
                    My.Computer.FileSystem.CreateDirectory(sRecordPath)
                End If

                sCamPath = sRecordPath & "\" & Cam(m_iCamNo(lpdLong)).RemoteHost & "_" & Cam(m_iCamNo(lpdLong)).RemotePort.ToString
                If My.Computer.FileSystem.DirectoryExists(sCamPath) = False Then
                    My.Computer.FileSystem.CreateDirectory(sCamPath)
                End If

                fdr = Fso.GetFolder(sCamPath)
                dFolderUsedSize = fdr.Size

                ' Same arithmetic as CheckTotalRecordSpace, but the budget is SysInfo.RecycleSize.
                ' Over-budget folders add nothing to the total.
                dFolderSize = (SysInfo.RecycleSize * 1024.0) * 1024.0 - fdr.Size
                If dFolderSize > 0 Then
                    dTotalFolderSize = dTotalFolderSize + dFolderSize
                End If
            End If
        Next

        drv = My.Computer.FileSystem.GetDriveInfo(SysInfo.RecordPath)
        Dim dFreeSize As Double = drv.AvailableFreeSpace
        If dFreeSize > dTotalFolderSize Then
            ' With recycling on, old files can be deleted later, so drive space alone decides.
            If CamInfo(iCam).EnableRecycle Then 'loop store
                Fso = Nothing
                Return (True)
            Else
                sTemp = SysInfo.RecordPath.Substring(SysInfo.RecordPath.Length - 1)
                If sTemp <> "\" Then
                    sTemp = SysInfo.RecordPath & "\"
                Else
                    sTemp = SysInfo.RecordPath
                End If

                sRecordPath = Mid(sTemp, 1, sTemp.Length - 1)
                If My.Computer.FileSystem.DirectoryExists(sRecordPath) = False Then
                    My.Computer.FileSystem.CreateDirectory(sRecordPath)
                End If

                ' Creating the NormalRecordingFile path also creates its parent camera folder, so
                ' both exist before the size is read.
                sBoth = sRecordPath & "\" & Cam(iCam).RemoteHost & "_" & Cam(iCam).RemotePort.ToString & "\NormalRecordingFile"
                If My.Computer.FileSystem.DirectoryExists(sBoth) = False Then
                    My.Computer.FileSystem.CreateDirectory(sBoth)
                End If

                sBoth = sRecordPath & "\" & Cam(iCam).RemoteHost & "_" & Cam(iCam).RemotePort.ToString
                If My.Computer.FileSystem.DirectoryExists(sBoth) = False Then
                    My.Computer.FileSystem.CreateDirectory(sBoth)
                End If

                fdr = Fso.GetFolder(sBoth)
                dFolderUsedSize = fdr.Size

                dFolderSize = (SysInfo.RecycleSize * 1024.0) * 1024.0 - fdr.Size
                ' A remainder under one byte counts as full. For example, a 100 MB budget with
                ' exactly 104,857,600 bytes used gives 0 and returns False.
                If dFolderSize < 1 Then
                    Fso = Nothing
                    Return (False)
                Else
                    Fso = Nothing
                    Return (True)
                End If
            End If
        Else
            Fso = Nothing
            Return (False)
        End If
    End Function

    ''' <summary>
    ''' Deletes the oldest .avi files in a camera's normal folder (iType 0) or motion folder (any
    ''' other iType) until the folder fits its limit. It returns True once the folder fits. It
    ''' returns False when fewer than two .avi files remain while still over the limit, and also
    ''' after any error, because the error path reaches End Function with the Boolean default.
    ''' </summary>
    Private Function DoRecycle(ByVal iCam As Integer, ByVal iType As Integer) As Boolean
        Dim dtTemp As Date
        On Error GoTo ErrHandle
        Dim iFiles As Integer
        Dim inf As IO.FileInfo
        Dim Fso As New FileSystemObject
        Dim sTemp As String
        Dim sBoth As String
        Dim sOldestFile As String
        Dim dFreeSize As Double
        Dim sRecordPath As String
        Dim sCamPath As String
        Dim fdr As Folder
        Dim dFolderUsedSize As Double

        sTemp = SysInfo.RecordPath.Substring(SysInfo.RecordPath.Length - 1)
        If sTemp <> "\" Then
            sTemp = SysInfo.RecordPath & "\"
        Else
            sTemp = SysInfo.RecordPath
        End If

        sRecordPath = Mid(sTemp, 1, sTemp.Length - 1)
        If My.Computer.FileSystem.DirectoryExists(sRecordPath) = False Then
            My.Computer.FileSystem.CreateDirectory(sRecordPath)
        End If

        ' Only 0 selects the normal folder; HandleMotionEvent passes 1 for motion recordings.
        If iType = 0 Then
            sCamPath = sRecordPath & "\" & Cam(iCam).RemoteHost & "_" & Cam(iCam).RemotePort.ToString & "\NormalRecordingFile"
            If My.Computer.FileSystem.DirectoryExists(sCamPath) = False Then
                My.Computer.FileSystem.CreateDirectory(sCamPath)
            End If
        Else
            sCamPath = sRecordPath & "\" & Cam(iCam).RemoteHost & "_" & Cam(iCam).RemotePort.ToString & "\MotionRecordingFile"
            If My.Computer.FileSystem.DirectoryExists(sCamPath) = False Then
                My.Computer.FileSystem.CreateDirectory(sCamPath)
            End If
        End If

        ' The limit is half of RecycleSize minus one FileSize, both in megabytes, which leaves
        ' room for the next file. A RecycleSize of 100 and FileSize of 10 give 52,428,800 −
        ' 10,485,760 = 41,943,040 bytes.
        dFreeSize = (SysInfo.RecycleSize * 1024.0) * 1024.0 / 2 - (SysInfo.FileSize * 1024.0) * 1024.0

        sOldestFile = ""
        fdr = Nothing
        fdr = Fso.GetFolder(sCamPath)
        dFolderUsedSize = fdr.Size
        ' The size is measured again after each deletion, because one deletion may not bring the
        ' folder under the limit.
        Do While dFolderUsedSize > dFreeSize
            iFiles = 0
            ' Only top-level .avi files are candidates, and the one with the earliest creation
            ' time is picked. Other files still count toward the folder size.
            For Each sBoth In My.Computer.FileSystem.GetFiles(sCamPath, FileIO.SearchOption.SearchTopLevelOnly, "*.avi")
                If iFiles = 0 Then
                    inf = My.Computer.FileSystem.GetFileInfo(sBoth)
                    dtTemp = inf.CreationTime
                    sOldestFile = sBoth
                Else
                    inf = My.Computer.FileSystem.GetFileInfo(sBoth)
                    If inf.CreationTime < dtTemp Then
                        dtTemp = inf.CreationTime
                        sOldestFile = sBoth
                    End If
                End If
                iFiles = iFiles + 1
                inf = My.Computer.FileSystem.GetFileInfo(sBoth)
            Next
            ' At least one .avi file is always kept. If only one is left and the folder is still
            ' too large, the call gives up instead of deleting it.
            If iFiles < 2 Then
                fdr = Nothing
                Return (False)
            End If
            ' The existence check skips the delete if the file vanished after it was listed.
            If My.Computer.FileSystem.FileExists(sOldestFile) Then
                My.Computer.FileSystem.DeleteFile(sOldestFile)
            End If

            ' The folder object is fetched again so that Size reflects the deletion.
            fdr = Nothing
            fdr = Fso.GetFolder(sCamPath)
            dFolderUsedSize = fdr.Size
        Loop
        Fso = Nothing
        fdr = Nothing
        Return (True)
' Any runtime error after On Error jumps here. Recording is stopped and both flags are cleared, so
' callers see a stopped camera as well as the False result.
ErrHandle:
        Fso = Nothing
        fdr = Nothing
        ' An error here is treated as a full disk, and the camera stops recording instead of
        ' retrying.
        Cam(iCam).StopRecord() 'disk full
        CamInfo(iCam).IsRecord = False
        CamInfo(iCam).IsScheduleRecord = False
    End Function
End Class
