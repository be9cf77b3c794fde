' Localizes the main window from language.ulv in the application folder, or builds a fixed English
' layout when that file is absent. ReadLanguageFile reads the whole file into one string, then
' asks FetchString for each section and key in turn and uses a built-in English text whenever the
' answer is empty. Besides setting control captions, it creates list view columns, settings tree
' nodes and alarm combo items, and it fills the form-level tables m_sStatusString, m_sNodeString
' and m_sMessage. OEM_MODEL is set early in the file branch because the later column widths, and
' which columns exist at all, depend on it.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 2 when the file exists but its General/ID entry is missing or is not Language.
    ''' Returns 1 when the file is absent and the English layout was built, and 0 when a runtime
    ''' error jumps to ErrHandler. Returns -1 when the file branch finishes, because the value set
    ''' at the start is never overwritten on that path. Columns, nodes and combo items are appended,
    ''' not replaced, and only cboAlarmType is cleared first, so a second call adds the columns and
    ''' tree nodes again.
    ''' </summary>
    Private Function ReadLanguageFile() As Integer
        ' Any runtime error below jumps to ErrHandler. Examples are a failed CBool or CInt
        ' conversion, an index past the end of m_sStatusString, m_sNodeString or m_sMessage, or a
        ' missing tab page. Captions, columns and nodes created before the error stay on the form.
        On Error GoTo ErrHandler
        Dim sValue As String
        Dim i As Integer
        ' Counts the items added to cboAlarmType in the file branch, and also serves as the combo
        ' position recorded for each alarm type as it is added.
        Dim iNumberAudioCombo As Integer = 0
        ' Assigning to the function name sets the result without leaving, so -1 is what a complete
        ' file-branch run returns when it reaches Exit Function.
        ReadLanguageFile = -1

        ' Cleared once here; both branches then add the alarm choices.
        cboAlarmType.Items.Clear()
        ' The existence check and the read both build the path by appending a backslash and the
        ' file name to the executable's folder, so the file must sit next to the program, not in
        ' the current working directory.
        If My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath + "\language.ulv") = True Then
            Dim sFileContent As String

            ' The whole file is read into one string once, and every later FetchString call
            ' searches that string rather than the file.
            sFileContent = My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath + "\language.ulv")

            ' The file is accepted only if the General section's ID equals Language after
            ' trimming. An empty result and any other text both return 2 before any control is
            ' touched, which leaves cboAlarmType empty because it was already cleared.
            sValue = FetchString(sFileContent, "General", "ID", 1)
            If sValue <> "" Then
                If Trim(sValue) <> "Language" Then
                    Return 2
                End If
            Else
                Return 2
            End If

            ' Val reads the leading number of the trimmed text and ignores anything after it, so
            ' 123abc gives 123 and text with no leading digits gives 0. A number beyond the
            ' Integer range makes CInt fail and sends control to ErrHandler. This call passes 0 as
            ' FetchString's last argument, where most keys pass 1.
            sValue = FetchString(sFileContent, "General", "BackColor", 0)
            If sValue <> "" Then
                m_iFrmBackColor = CInt(Val(Trim(sValue.ToString())))
            Else
                m_iFrmBackColor = 13553358
            End If

            ' OEM_MODEL must be set here, before any column is added, because every width choice
            ' below and the skipping of the Location and Trig. In columns compare it with the
            ' model constants. A missing key falls back to GENERAL_OEM_MODEL and shows a modal
            ' message box that blocks loading until it is dismissed.
            sValue = FetchString(sFileContent, "General", "OEM_MODEL", 1)
            If sValue <> "" Then
                OEM_MODEL = Trim(sValue)
            Else
                OEM_MODEL = GENERAL_OEM_MODEL
                MsgBox("Not Find OEM_MODEL", vbOKOnly, "Language file")
            End If

            ' CBool accepts True or False text, or a number where 0 gives False and any other
            ' value gives True. Other text raises a conversion error, which ends the method
            ' through ErrHandler with 0 and leaves the rest of the form unbuilt. This key passes 2
            ' as FetchString's last argument.
            sValue = FetchString(sFileContent, "General", "ReadUIFile", 2)
            If sValue <> "" Then
                SysInfo.ReadUIFile = CBool(sValue)
            Else
                SysInfo.ReadUIFile = False
                MsgBox("Not Find ReadUIFile", vbOKOnly, "Language file")
            End If

            ' Without a frmMain/Title entry, the window uses TITLE_TEXT_ULTRAVIEW, the same
            ' constant the no-file branch assigns.
            sValue = FetchString(sFileContent, "frmMain", "Title", 1)
            If sValue <> "" Then
                Me.Text = Trim(sValue)
            Else
                Me.Text = TITLE_TEXT_ULTRAVIEW
            End If

            ' Each status-list column picks its width from the model. MELLAZO_JP_OEM_MODEL gets IP
            ' 110, Name 120, Location 120, Link 90, Recording 80, Recycle 60 and Motion 70, with
            ' no Trig. In. HAWKING_OEM_MODEL gets 150, 150, no Location, then 80, 80, 60, 70 and
            ' 60. Any other model gets 100, 110, 110, 80, 70, 60, 60 and 60, the same widths the
            ' no-file branch uses.
            Dim iListWidth As Integer
            If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                iListWidth = 110
            ElseIf OEM_MODEL = HAWKING_OEM_MODEL Then
                iListWidth = 150
            Else
                iListWidth = 100
            End If
            ' Columns.Add appends, so the order of these blocks fixes each column's index in
            ' lvAllCameraStatus.Columns.
            sValue = FetchString(sFileContent, "frmMain", "colIPAddress", 1)
            If sValue <> "" Then
                Me.lvAllCameraStatus.Columns.Add(sValue, iListWidth)
            Else
                Me.lvAllCameraStatus.Columns.Add("IP Address", iListWidth)
            End If

            If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                iListWidth = 120
            ElseIf OEM_MODEL = HAWKING_OEM_MODEL Then
                iListWidth = 150
            Else
                iListWidth = 110
            End If
            sValue = FetchString(sFileContent, "frmMain", "colName", 1)
            If sValue <> "" Then
                Me.lvAllCameraStatus.Columns.Add(sValue, iListWidth)
            Else
                Me.lvAllCameraStatus.Columns.Add("Name", iListWidth)
            End If

            If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                iListWidth = 120
            ElseIf OEM_MODEL = HAWKING_OEM_MODEL Then
                iListWidth = 110
            Else
                iListWidth = 110
            End If
            ' Hawking gets no Location column, so for that model every later status column sits
            ' one index lower than for other models.
            If OEM_MODEL <> HAWKING_OEM_MODEL Then
                sValue = FetchString(sFileContent, "frmMain", "colLocation", 1)
                If sValue <> "" Then
                    Me.lvAllCameraStatus.Columns.Add(sValue, iListWidth)
                Else
                    Me.lvAllCameraStatus.Columns.Add("Location", iListWidth)
                End If
            End If

            If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                iListWidth = 90
            ElseIf OEM_MODEL = HAWKING_OEM_MODEL Then
                iListWidth = 80
            Else
                iListWidth = 80
            End If
            sValue = FetchString(sFileContent, "frmMain", "colLink", 1)
            If sValue <> "" Then
                Me.lvAllCameraStatus.Columns.Add(sValue, iListWidth)
            Else
                Me.lvAllCameraStatus.Columns.Add("Link", iListWidth)
            End If

            If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                iListWidth = 80
            ElseIf OEM_MODEL = HAWKING_OEM_MODEL Then
                iListWidth = 80
            Else
                iListWidth = 70
            End If
            sValue = FetchString(sFileContent, "frmMain", "colRecording", 1)
            If sValue <> "" Then
                Me.lvAllCameraStatus.Columns.Add(sValue, iListWidth)
            Else
                Me.lvAllCameraStatus.Columns.Add("Recording", iListWidth)
            End If

            ' Recycle has the same width of 60 for every model, so no width is computed for it.
            sValue = FetchString(sFileContent, "frmMain", "colRecycle", 1)
            If sValue <> "" Then
                Me.lvAllCameraStatus.Columns.Add(sValue, 60)
            Else
                Me.lvAllCameraStatus.Columns.Add("Recycle", 60)
            End If
            If OEM_MODEL = MELLAZO_JP_OEM_MODEL Then
                iListWidth = 70
            ElseIf OEM_MODEL = HAWKING_OEM_MODEL Then
                iListWidth = 70
            Else
                iListWidth = 60
            End If
            sValue = FetchString(sFileContent, "frmMain", "colMotion", 1)
            If sValue <> "" Then
                Me.lvAllCameraStatus.Columns.Add(sValue, iListWidth)
            Else
                Me.lvAllCameraStatus.Columns.Add("Motion", iListWidth)
            End If

            ' The key is read for every model, but the column is added only when the model is not
            ' MELLAZO_JP_OEM_MODEL. That model therefore ends at Motion with seven columns, and
            ' Hawking also has seven because it drops Location; other models have eight.
            sValue = FetchString(sFileContent, "frmMain", "colTrigIn", 1)
            If OEM_MODEL <> MELLAZO_JP_OEM_MODEL Then
                If sValue <> "" Then
                    Me.lvAllCameraStatus.Columns.Add(sValue, 60)
                Else
                    Me.lvAllCameraStatus.Columns.Add("Trig. In", 60)
                End If
            End If

            ' Each status text goes into a fixed slot of m_sStatusString, 0 through 10 in this
            ' branch, so a key must keep its slot number. The array needs at least 11 elements, or
            ' the assignment to slot 10 fails into ErrHandler.
            sValue = FetchString(sFileContent, "frmMain", "strConnect", 1)
            If sValue <> "" Then
                m_sStatusString(0) = sValue
            Else
                m_sStatusString(0) = "Conn..."
            End If

            sValue = FetchString(sFileContent, "frmMain", "strOnLink", 1)
            If sValue <> "" Then
                m_sStatusString(1) = sValue
            Else
                m_sStatusString(1) = "On-Link"
            End If

            sValue = FetchString(sFileContent, "frmMain", "strOffLink", 1)
            If sValue <> "" Then
                m_sStatusString(2) = sValue
            Else
                m_sStatusString(2) = "Off-Link"
            End If

            sValue = FetchString(sFileContent, "frmMain", "strUnauthorized", 1)
            If sValue <> "" Then
                m_sStatusString(3) = sValue
            Else
                m_sStatusString(3) = "Unauthorized"
            End If

            sValue = FetchString(sFileContent, "frmMain", "strRec", 1)
            If sValue <> "" Then
                m_sStatusString(4) = sValue
            Else
                m_sStatusString(4) = "Rec"
            End If

            sValue = FetchString(sFileContent, "frmMain", "strDiskFull", 1)
            If sValue <> "" Then
                m_sStatusString(5) = sValue
            Else
                m_sStatusString(5) = "Disk full"
            End If

            sValue = FetchString(sFileContent, "frmMain", "strMD", 1)
            If sValue <> "" Then
                m_sStatusString(6) = sValue
            Else
                m_sStatusString(6) = "MD"
            End If

            sValue = FetchString(sFileContent, "frmMain", "strOn", 1)
            If sValue <> "" Then
                m_sStatusString(7) = sValue
            Else
                m_sStatusString(7) = "ON"
            End If

            ' Slots 8 to 10 hold the three trigger-input texts; the no-file branch does not assign
            ' these three slots.
            sValue = FetchString(sFileContent, "frmMain", "strTriggerInNA", 1)
            If sValue <> "" Then
                m_sStatusString(8) = sValue
            Else
                m_sStatusString(8) = "N/A"
            End If

            sValue = FetchString(sFileContent, "frmMain", "strTriggerInHigh", 1)
            If sValue <> "" Then
                m_sStatusString(9) = sValue
            Else
                m_sStatusString(9) = "High"
            End If

            sValue = FetchString(sFileContent, "frmMain", "strTriggerInLow", 1)
            If sValue <> "" Then
                m_sStatusString(10) = sValue
            Else
                m_sStatusString(10) = "Low"
            End If

            ' m_sCameraString is a single text rather than an array slot, and this method sets it
            ' only when the file is present.
            sValue = FetchString(sFileContent, "frmMain", "strCamera", 1)
            If sValue <> "" Then
                m_sCameraString = sValue
            Else
                m_sCameraString = "Camera"
            End If

            ' The nine settings-tree captions are stored in m_sNodeString slots 0 to 8 before the
            ' tree is built, so the node lines below take them by slot.
            sValue = FetchString(sFileContent, "frmMain", "nodCameraList", 1)
            If sValue <> "" Then
                m_sNodeString(0) = sValue
            Else
                m_sNodeString(0) = "Camera List"
            End If

            sValue = FetchString(sFileContent, "frmMain", "nodCameraConfiguration", 1)
            If sValue <> "" Then
                m_sNodeString(1) = sValue
            Else
                m_sNodeString(1) = "Camera Configuration"
            End If

            sValue = FetchString(sFileContent, "frmMain", "nodRecordingConfiguration", 1)
            If sValue <> "" Then
                m_sNodeString(2) = sValue
            Else
                m_sNodeString(2) = "Recording Configuration"
            End If

            sValue = FetchString(sFileContent, "frmMain", "nodScheduleRecordingConfiguration", 1)
            If sValue <> "" Then
                m_sNodeString(3) = sValue
            Else
                m_sNodeString(3) = "Schedule-Recording Configuration"
            End If

            sValue = FetchString(sFileContent, "frmMain", "nodMotionConfiguration", 1)
            If sValue <> "" Then
                m_sNodeString(4) = sValue
            Else
                m_sNodeString(4) = "Motion Configuration"
            End If

            sValue = FetchString(sFileContent, "frmMain", "nodEMailConfiguration", 1)
            If sValue <> "" Then
                m_sNodeString(5) = sValue
            Else
                m_sNodeString(5) = "EMail Configuration"
            End If

            sValue = FetchString(sFileContent, "frmMain", "nodAccount", 1)
            If sValue <> "" Then
                m_sNodeString(6) = sValue
            Else
                m_sNodeString(6) = "Account"
            End If

            sValue = FetchString(sFileContent, "frmMain", "nodOther", 1)
            If sValue <> "" Then
                m_sNodeString(7) = sValue
            Else
                m_sNodeString(7) = "Other"
            End If

            sValue = FetchString(sFileContent, "frmMain", "nodAbout", 1)
            If sValue <> "" Then
                m_sNodeString(8) = sValue
            Else
                m_sNodeString(8) = "About"
            End If

            'setting node
            Me.tvSetting.Nodes.Add(m_sNodeString(0))
            ' Nodes(n) counts top-level nodes only, so children added under a node do not shift
            ' the indexes of later top-level nodes. Each parent must exist before its child is
            ' added by index. The top-level order is Camera List, Recording Configuration, Motion
            ' Configuration, Account, Other, About, Audio, with one child under each of the first three.
            Me.tvSetting.Nodes(0).Nodes.Add(m_sNodeString(1))
            Me.tvSetting.Nodes.Add(m_sNodeString(2))
            Me.tvSetting.Nodes(1).Nodes.Add(m_sNodeString(3))
            Me.tvSetting.Nodes.Add(m_sNodeString(4))
            Me.tvSetting.Nodes(2).Nodes.Add(m_sNodeString(5))
            Me.tvSetting.Nodes.Add(m_sNodeString(6))
            Me.tvSetting.Nodes.Add(m_sNodeString(7))
            Me.tvSetting.Nodes.Add(m_sNodeString(8))
            ' Audio is added last with a fixed caption that no key translates, so in this branch
            ' it is top-level node 6.
            Me.tvSetting.Nodes.Add("Audio")

            ' Expanding nodes 0, 1 and 2 opens Camera List, Recording Configuration and Motion
            ' Configuration, so each of their single children is visible.
            Me.tvSetting.Nodes(0).Expand()
            Me.tvSetting.Nodes(1).Expand()
            Me.tvSetting.Nodes(2).Expand()

            ' One btnApply key captions all seven apply buttons, so a language file cannot give
            ' them different texts.
            sValue = FetchString(sFileContent, "frmMain", "btnApply", 1)
            If sValue <> "" Then
                Me.btnApplyAccount.Text = sValue
                Me.btnApplyMail.Text = sValue
                Me.btnApplyMotion.Text = sValue
                Me.btnApplyOther.Text = sValue
                Me.btnApplyProxy.Text = sValue
                Me.btnApplyRecording.Text = sValue
                Me.btnApplySchedule.Text = sValue
            Else
                Me.btnApplyAccount.Text = "Apply"
                Me.btnApplyMail.Text = "Apply"
                Me.btnApplyMotion.Text = "Apply"
                Me.btnApplyOther.Text = "Apply"
                Me.btnApplyProxy.Text = "Apply"
                Me.btnApplyRecording.Text = "Apply"
                Me.btnApplySchedule.Text = "Apply"
            End If

            'page of camera list
            sValue = FetchString(sFileContent, "PageOfCameraList", "colIPAddress", 1)
            ' The camera list page uses the widths 115, 135 and 115 for every model, in both
            ' branches.
            If sValue <> "" Then
                Me.lvCamList.Columns.Add(sValue, 115)
            Else
                Me.lvCamList.Columns.Add("IP Address", 115)
            End If

            sValue = FetchString(sFileContent, "PageOfCameraList", "colCamerName", 1)
            If sValue <> "" Then
                Me.lvCamList.Columns.Add(sValue, 135)
            Else
                Me.lvCamList.Columns.Add("Camera name", 135)
            End If

            sValue = FetchString(sFileContent, "PageOfCameraList", "colMACAddress", 1)
            If sValue <> "" Then
                Me.lvCamList.Columns.Add(sValue, 115)
            Else
                Me.lvCamList.Columns.Add("MAC Address", 115)
            End If

            sValue = FetchString(sFileContent, "PageOfCameraList", "btnDeleteCamera", 1)
            If sValue <> "" Then
                Me.btnDeleteCamera.Text = sValue
            Else
                Me.btnDeleteCamera.Text = "Delete Camera"
            End If

            sValue = FetchString(sFileContent, "PageOfCameraList", "btnAddCamera", 1)
            If sValue <> "" Then
                Me.btnAddCamera.Text = sValue
            Else
                Me.btnAddCamera.Text = "Add Camera"
            End If

            sValue = FetchString(sFileContent, "PageOfCameraList", "grpProfile", 1)
            If sValue <> "" Then
                Me.grpProfile.Text = sValue
            Else
                Me.grpProfile.Text = "Profile"
            End If

            sValue = FetchString(sFileContent, "PageOfCameraList", "btnLoad", 1)
            If sValue <> "" Then
                Me.btnLoad.Text = sValue
            Else
                Me.btnLoad.Text = "Load"
            End If

            sValue = FetchString(sFileContent, "PageOfCameraList", "btnSaveAs", 1)
            If sValue <> "" Then
                Me.btnSaveAs.Text = sValue
            Else
                Me.btnSaveAs.Text = "Save as"
            End If

            sValue = FetchString(sFileContent, "PageOfCameraList", "btnRefresh", 1)
            If sValue <> "" Then
                Me.btnRefresh.Text = sValue
            Else
                Me.btnRefresh.Text = "Refresh"
            End If

            sValue = FetchString(sFileContent, "PageOfCameraList", "btnSave", 1)
            If sValue <> "" Then
                Me.btnSave.Text = sValue
            Else
                Me.btnSave.Text = "Save"
            End If

            'page of camera configuration
            sValue = FetchString(sFileContent, "PageOfCameraConfiguration", "colIPAddress", 1)
            ' In the camera configuration list, Hawking gets 180 for both IP Address and Camera
            ' name and no Location column, while other models get 115, 135 and 115. The width
            ' depends only on the model, not on whether the key was found.
            If sValue <> "" Then
                If OEM_MODEL <> HAWKING_OEM_MODEL Then
                    Me.lvCameraConfig.Columns.Add(sValue, 115)
                Else
                    Me.lvCameraConfig.Columns.Add(sValue, 180)
                End If
            Else
                If OEM_MODEL <> HAWKING_OEM_MODEL Then
                    Me.lvCameraConfig.Columns.Add("IP Address", 115)
                Else
                    Me.lvCameraConfig.Columns.Add("IP Address", 180)
                End If
            End If

            sValue = FetchString(sFileContent, "PageOfCameraConfiguration", "colCamerName", 1)
            If sValue <> "" Then
                If OEM_MODEL <> HAWKING_OEM_MODEL Then
                    Me.lvCameraConfig.Columns.Add(sValue, 135)
                Else
                    Me.lvCameraConfig.Columns.Add(sValue, 180)
                End If
            Else
                If OEM_MODEL <> HAWKING_OEM_MODEL Then
                    Me.lvCameraConfig.Columns.Add("Camera name", 135)
                Else
                    Me.lvCameraConfig.Columns.Add("Camera name", 180)
                End If
            End If

            ' Unlike colTrigIn above, colLocation is fetched only when its column will actually be
            ' added.
            If OEM_MODEL <> HAWKING_OEM_MODEL Then
                sValue = FetchString(sFileContent, "PageOfCameraConfiguration", "colLocation", 1)
                If sValue <> "" Then
                    Me.lvCameraConfig.Columns.Add(sValue, 115)
                Else
                    Me.lvCameraConfig.Columns.Add("Location", 115)
                End If
            End If

            sValue = FetchString(sFileContent, "PageOfCameraConfiguration", "btnLinkWebPage", 1)
            If sValue <> "" Then
                Me.btnLinkWebPage.Text = sValue
            Else
                Me.btnLinkWebPage.Text = "Link web page"
            End If

            'page of recording configuration
            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "grpRecordPath", 1)
            ' The recording page captions are plain fetch-or-default texts and do not depend on
            ' the model.
            If sValue <> "" Then
                Me.grpRecordPath.Text = sValue
            Else
                Me.grpRecordPath.Text = "Recording File Path"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "grpEachRecordingFileSize", 1)
            If sValue <> "" Then
                Me.grpEachRecordingFileSize.Text = sValue
            Else
                Me.grpEachRecordingFileSize.Text = "Each Recording File Size"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "grpReservedHDDSpaceforEachCamera", 1)
            If sValue <> "" Then
                Me.grpReservedHDDSpaceforEachCamera.Text = sValue
            Else
                Me.grpReservedHDDSpaceforEachCamera.Text = "Reserved HDD space for each camera"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "grpEnableRecycleRecording", 1)
            If sValue <> "" Then
                Me.grpEnableRecycleRecording.Text = sValue
            Else
                Me.grpEnableRecycleRecording.Text = "Enable Recycle Recording"
            End If

            ' The btnBrowse key captions btnRecodPathBrowse; the motion page's btnAlarmBrowse
            ' reads its own separate key.
            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "btnBrowse", 1)
            If sValue <> "" Then
                Me.btnRecodPathBrowse.Text = sValue
            Else
                Me.btnRecodPathBrowse.Text = "Browse"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "lblMB", 1)
            ' A single lblMB text captions both MB labels.
            If sValue <> "" Then
                Me.lblMB1.Text = sValue
                Me.lblMB2.Text = sValue
            Else
                Me.lblMB1.Text = "MB"
                Me.lblMB2.Text = "MB"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "lblHDDFreeSpace", 1)
            If sValue <> "" Then
                Me.lblHDFreeSpace.Text = sValue
            Else
                Me.lblHDFreeSpace.Text = "HDD free space"
            End If

            ' The sixteen keys chkCam1 to chkCam16 pair one to one with chkRecycle1 to
            ' chkRecycle16. Key and control names use different words, so each block must match a
            ' key to its control by number.
            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "chkCam1", 1)
            If sValue <> "" Then
                Me.chkRecycle1.Text = sValue
            Else
                Me.chkRecycle1.Text = "Cam1"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "chkCam2", 1)
            If sValue <> "" Then
                Me.chkRecycle2.Text = sValue
            Else
                Me.chkRecycle2.Text = "Cam2"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "chkCam3", 1)
            If sValue <> "" Then
                Me.chkRecycle3.Text = sValue
            Else
                Me.chkRecycle3.Text = "Cam3"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "chkCam4", 1)
            If sValue <> "" Then
                Me.chkRecycle4.Text = sValue
            Else
                Me.chkRecycle4.Text = "Cam4"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "chkCam5", 1)
            If sValue <> "" Then
                Me.chkRecycle5.Text = sValue
            Else
                Me.chkRecycle5.Text = "Cam5"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "chkCam6", 1)
            If sValue <> "" Then
                Me.chkRecycle6.Text = sValue
            Else
                Me.chkRecycle6.Text = "Cam6"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "chkCam7", 1)
            If sValue <> "" Then
                Me.chkRecycle7.Text = sValue
            Else
                Me.chkRecycle7.Text = "Cam7"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "chkCam8", 1)
            If sValue <> "" Then
                Me.chkRecycle8.Text = sValue
            Else
                Me.chkRecycle8.Text = "Cam8"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "chkCam9", 1)
            If sValue <> "" Then
                Me.chkRecycle9.Text = sValue
            Else
                Me.chkRecycle9.Text = "Cam9"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "chkCam10", 1)
            If sValue <> "" Then
                Me.chkRecycle10.Text = sValue
            Else
                Me.chkRecycle10.Text = "Cam10"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "chkCam11", 1)
            If sValue <> "" Then
                Me.chkRecycle11.Text = sValue
            Else
                Me.chkRecycle11.Text = "Cam11"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "chkCam12", 1)
            If sValue <> "" Then
                Me.chkRecycle12.Text = sValue
            Else
                Me.chkRecycle12.Text = "Cam12"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "chkCam13", 1)
            If sValue <> "" Then
                Me.chkRecycle13.Text = sValue
            Else
                Me.chkRecycle13.Text = "Cam13"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "chkCam14", 1)
            If sValue <> "" Then
                Me.chkRecycle14.Text = sValue
            Else
                Me.chkRecycle14.Text = "Cam14"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "chkCam15", 1)
            If sValue <> "" Then
                Me.chkRecycle15.Text = sValue
            Else
                Me.chkRecycle15.Text = "Cam15"
            End If

            sValue = FetchString(sFileContent, "PageOfRecordingConfiguration", "chkCam16", 1)
            If sValue <> "" Then
                Me.chkRecycle16.Text = sValue
            Else
                Me.chkRecycle16.Text = "Cam16"
            End If

            'page of schedule recording configuration
            sValue = FetchString(sFileContent, "PageOfScheduleRecordingConfiguration", "tabDates", 1)
            ' Tab captions are set by position, TabPages(0) for Dates and TabPages(1) for Days.
            ' Reordering the pages swaps the texts, and a missing page raises an index error that
            ' ends in ErrHandler.
            If sValue <> "" Then
                Me.tabSchedule.TabPages(0).Text = sValue
            Else
                Me.tabSchedule.TabPages(0).Text = "Dates"
            End If

            sValue = FetchString(sFileContent, "PageOfScheduleRecordingConfiguration", "tabDays", 1)
            If sValue <> "" Then
                Me.tabSchedule.TabPages(1).Text = sValue
            Else
                Me.tabSchedule.TabPages(1).Text = "Days"
            End If

            sValue = FetchString(sFileContent, "PageOfScheduleRecordingConfiguration", "colNo", 1)
            If sValue <> "" Then
                Me.lvDatesSchedule.Columns.Add(sValue, 50)
            Else
                Me.lvDatesSchedule.Columns.Add("No.", 50)
            End If

            sValue = FetchString(sFileContent, "PageOfScheduleRecordingConfiguration", "colStartTime", 1)
            If sValue <> "" Then
                Me.lvDatesSchedule.Columns.Add(sValue, 150)
            Else
                Me.lvDatesSchedule.Columns.Add("Start time", 150)
            End If

            sValue = FetchString(sFileContent, "PageOfScheduleRecordingConfiguration", "colStopTime", 1)
            If sValue <> "" Then
                Me.lvDatesSchedule.Columns.Add(sValue, 150)
            Else
                Me.lvDatesSchedule.Columns.Add("Stop time", 150)
            End If

            sValue = FetchString(sFileContent, "PageOfScheduleRecordingConfiguration", "btnDeleteSchedule", 1)
            If sValue <> "" Then
                Me.BtnDelDatesSchedule.Text = sValue
            Else
                Me.BtnDelDatesSchedule.Text = "Delete"
            End If

            sValue = FetchString(sFileContent, "PageOfScheduleRecordingConfiguration", "btnAddSchedule", 1)
            If sValue <> "" Then
                Me.BtnAddDatesSchedule.Text = sValue
            Else
                Me.BtnAddDatesSchedule.Text = "Add"
            End If

            ' tabDaysSchedule is captioned Sunday first, positions 0 to 6 for Sun to Sat, so it
            ' needs at least seven pages in that order.
            sValue = FetchString(sFileContent, "PageOfScheduleRecordingConfiguration", "tabSun", 1)
            If sValue <> "" Then
                Me.tabDaysSchedule.TabPages(0).Text = sValue
            Else
                Me.tabDaysSchedule.TabPages(0).Text = "Sun"
            End If

            sValue = FetchString(sFileContent, "PageOfScheduleRecordingConfiguration", "tabMon", 1)
            If sValue <> "" Then
                Me.tabDaysSchedule.TabPages(1).Text = sValue
            Else
                Me.tabDaysSchedule.TabPages(1).Text = "Mon"
            End If

            sValue = FetchString(sFileContent, "PageOfScheduleRecordingConfiguration", "tabTue", 1)
            If sValue <> "" Then
                Me.tabDaysSchedule.TabPages(2).Text = sValue
            Else
                Me.tabDaysSchedule.TabPages(2).Text = "Tue"
            End If

            sValue = FetchString(sFileContent, "PageOfScheduleRecordingConfiguration", "tabWed", 1)
            If sValue <> "" Then
                Me.tabDaysSchedule.TabPages(3).Text = sValue
            Else
                Me.tabDaysSchedule.TabPages(3).Text = "Wed"
            End If

            sValue = FetchString(sFileContent, "PageOfScheduleRecordingConfiguration", "tabThu", 1)
            If sValue <> "" Then
                Me.tabDaysSchedule.TabPages(4).Text = sValue
            Else
                Me.tabDaysSchedule.TabPages(4).Text = "Thu"
            End If

            sValue = FetchString(sFileContent, "PageOfScheduleRecordingConfiguration", "tabFri", 1)
            If sValue <> "" Then
                Me.tabDaysSchedule.TabPages(5).Text = sValue
            Else
                Me.tabDaysSchedule.TabPages(5).Text = "Fri"
            End If

            sValue = FetchString(sFileContent, "PageOfScheduleRecordingConfiguration", "tabSat", 1)
            If sValue <> "" Then
                Me.tabDaysSchedule.TabPages(6).Text = sValue
            Else
                Me.tabDaysSchedule.TabPages(6).Text = "Sat"
            End If

            sValue = FetchString(sFileContent, "PageOfScheduleRecordingConfiguration", "btnFetchTemplate", 1)
            If sValue <> "" Then
                Me.btnFetchTemp.Text = sValue
            Else
                Me.btnFetchTemp.Text = "Fetch Template"
            End If

            sValue = FetchString(sFileContent, "PageOfScheduleRecordingConfiguration", "btnPasteTemplate", 1)
            If sValue <> "" Then
                Me.btnPasteTemp.Text = sValue
            Else
                Me.btnPasteTemp.Text = "Paste Template"
            End If

            sValue = FetchString(sFileContent, "PageOfScheduleRecordingConfiguration", "btnClear", 1)
            If sValue <> "" Then
                Me.btnClearTemp.Text = sValue
            Else
                Me.btnClearTemp.Text = "Clear"
            End If

            'page of motion configuration
            sValue = FetchString(sFileContent, "PageOfMotionConfiguration", "grpMotionOptions", 1)
            If sValue <> "" Then
                Me.grpMotionOptions.Text = sValue
            Else
                Me.grpMotionOptions.Text = "Motion Options"
            End If

            sValue = FetchString(sFileContent, "PageOfMotionConfiguration", "grpMotionOptions", 1)
            If sValue <> "" Then
                Me.grpMotionOptions.Text = sValue
            Else
                Me.grpMotionOptions.Text = "Motion Options"
            End If

            sValue = FetchString(sFileContent, "PageOfMotionConfiguration", "chkAlarm", 1)
            If sValue <> "" Then
                Me.chkAlarm.Text = sValue
            Else
                Me.chkAlarm.Text = "Alarm"
            End If

            sValue = FetchString(sFileContent, "PageOfMotionConfiguration", "chkMotionRecording", 1)
            If sValue <> "" Then
                Me.chkMotionRecording.Text = sValue
            Else
                Me.chkMotionRecording.Text = "Recording"
            End If

            sValue = FetchString(sFileContent, "PageOfMotionConfiguration", "chkSendMail", 1)
            If sValue <> "" Then
                Me.chkSendMail.Text = sValue
            Else
                Me.chkSendMail.Text = "Send e-Mail"
            End If

            sValue = FetchString(sFileContent, "PageOfMotionConfiguration", "chkTriggerOut", 1)
            If sValue <> "" Then
                Me.chkTriggerOut.Text = sValue
            Else
                Me.chkTriggerOut.Text = "Trigger Out"
            End If

            ' Items go into cboAlarmType in the order Beep, optional BeepAny, Music.
            ' m_iAlarmSele2Type is indexed by combo position and holds the alarm type code.
            ' m_iAlarmType2Sele is indexed by type code and holds the combo position, and
            ' iNumberAudioCombo is the next free position. Beep always takes position 0 with code
            ' 0, whether or not its key is found.
            sValue = FetchString(sFileContent, "PageOfMotionConfiguration", "cboBeep", 1)
            If sValue <> "" Then
                Me.cboAlarmType.Items.Add(sValue)
                m_iAlarmSele2Type(iNumberAudioCombo) = 0
                m_iAlarmType2Sele(0) = iNumberAudioCombo
                iNumberAudioCombo = iNumberAudioCombo + 1
            Else
                Me.cboAlarmType.Items.Add("Beep")
                m_iAlarmSele2Type(iNumberAudioCombo) = 0
                m_iAlarmType2Sele(0) = iNumberAudioCombo
                iNumberAudioCombo = iNumberAudioCombo + 1
            End If

            ' cboBeepAny has no English fallback, so without the key no item is added and
            ' m_iAlarmType2Sele(2) is not assigned here. With the key, the list is Beep 0, BeepAny
            ' 1, Music 2. m_iAlarmSele2Type then holds 0, 2, 1, and m_iAlarmType2Sele(2) becomes 1
            ' while m_iAlarmType2Sele(1) becomes 2.
            sValue = FetchString(sFileContent, "PageOfMotionConfiguration", "cboBeepAny", 1)
            If sValue <> "" Then
                Me.cboAlarmType.Items.Add(sValue)
                m_iAlarmSele2Type(iNumberAudioCombo) = 2
                m_iAlarmType2Sele(2) = iNumberAudioCombo
                iNumberAudioCombo = iNumberAudioCombo + 1
            End If

            ' Music always gets code 1, but its position is 1 without BeepAny and 2 with it, which
            ' is why it takes iNumberAudioCombo rather than a fixed index.
            sValue = FetchString(sFileContent, "PageOfMotionConfiguration", "cboMusic", 1)
            If sValue <> "" Then
                Me.cboAlarmType.Items.Add(sValue)
                m_iAlarmSele2Type(iNumberAudioCombo) = 1
                m_iAlarmType2Sele(1) = iNumberAudioCombo
                iNumberAudioCombo = iNumberAudioCombo + 1
            Else
                Me.cboAlarmType.Items.Add("Music")
                m_iAlarmSele2Type(iNumberAudioCombo) = 1
                m_iAlarmType2Sele(1) = iNumberAudioCombo
                iNumberAudioCombo = iNumberAudioCombo + 1
            End If

            sValue = FetchString(sFileContent, "PageOfMotionConfiguration", "btnAlarmBrowse", 1)
            If sValue <> "" Then
                Me.btnAlarmBrowse.Text = sValue
            Else
                Me.btnAlarmBrowse.Text = "Browse"
            End If

            sValue = FetchString(sFileContent, "PageOfMotionConfiguration", "lblMotionAttention", 1)
            If sValue <> "" Then
                Me.lblMotionAttention.Text = sValue
            Else
                Me.lblMotionAttention.Text = "Attention: Please double check the Motion-Detection functions of the IP Camera have been enable and set property,otherwise related functions will not work."
            End If

            'page of email configuration
            sValue = FetchString(sFileContent, "PageOfEMailConfiguration", "lblMailServer", 1)
            ' The e-mail page labels follow the same fetch-or-default pattern, and none of them
            ' depends on the model.
            If sValue <> "" Then
                Me.lblMailServer.Text = sValue
            Else
                Me.lblMailServer.Text = "Mail Server:"
            End If

            sValue = FetchString(sFileContent, "PageOfEMailConfiguration", "lblMailFrom", 1)
            If sValue <> "" Then
                Me.lblMailFrom.Text = sValue
            Else
                Me.lblMailFrom.Text = "Mail From:"
            End If

            sValue = FetchString(sFileContent, "PageOfEMailConfiguration", "lblMailTo", 1)
            If sValue <> "" Then
                Me.lblMailTo.Text = sValue
            Else
                Me.lblMailTo.Text = "Mail To:"
            End If

            sValue = FetchString(sFileContent, "PageOfEMailConfiguration", "lblUserName", 1)
            If sValue <> "" Then
                Me.lblUserName.Text = sValue
            Else
                Me.lblUserName.Text = "User Name:"
            End If

            sValue = FetchString(sFileContent, "PageOfEMailConfiguration", "lblPassword", 1)
            If sValue <> "" Then
                Me.lblPassword.Text = sValue
            Else
                Me.lblPassword.Text = "Password:"
            End If

            sValue = FetchString(sFileContent, "PageOfEMailConfiguration", "lblSubject", 1)
            If sValue <> "" Then
                Me.lblSubject.Text = sValue
            Else
                Me.lblSubject.Text = "Subject:"
            End If

            'page of account
            sValue = FetchString(sFileContent, "PageOfAccount", "grpAdministrator", 1)
            If sValue <> "" Then
                Me.grpAdmin.Text = sValue
            Else
                Me.grpAdmin.Text = "Administrator"
            End If

            sValue = FetchString(sFileContent, "PageOfAccount", "lblAdminID", 1)
            If sValue <> "" Then
                Me.lblAdminID.Text = sValue
            Else
                Me.lblAdminID.Text = "ID:"
            End If

            sValue = FetchString(sFileContent, "PageOfAccount", "lblAdminPWD", 1)
            If sValue <> "" Then
                Me.lblAdminPWD.Text = sValue
            Else
                Me.lblAdminPWD.Text = "Password:"
            End If

            sValue = FetchString(sFileContent, "PageOfAccount", "lblAccount", 1)
            If sValue <> "" Then
                Me.lblAccount.Text = sValue
            Else
                Me.lblAccount.Text = ""
            End If

            'page of other
            sValue = FetchString(sFileContent, "PageOfOther", "grpScanDelay", 1)
            ' The Other page captions the scan-interval group and its unit label from the
            ' PageOfOther section.
            If sValue <> "" Then
                Me.grpScanDelay.Text = sValue
            Else
                Me.grpScanDelay.Text = "Time interval of scan"
            End If

            sValue = FetchString(sFileContent, "PageOfOther", "lblScanSeconds", 1)
            If sValue <> "" Then
                Me.lblScanSeconds.Text = sValue
            Else
                Me.lblScanSeconds.Text = "Secords"
            End If

            'page of about
            sValue = FetchString(sFileContent, "PageOfAbout", "lblDescription", 1)
            If sValue <> "" Then
                Me.lblDescription.Text = sValue
            Else
                Me.lblDescription.Text = "This application is designed to remotely manage the Camera Server."
            End If

            sValue = FetchString(sFileContent, "PageOfAbout", "lblDisclaimer", 1)
            If sValue <> "" Then
                ' The lblDisclaimer key captions RichTextBox2, so the key name and the control
                ' type do not match.
                Me.RichTextBox2.Text = sValue
            Else
                Me.RichTextBox2.Text = "Warning: This computer program is protected by copyright law and international treaties. Unauthorized reproduction or distribution of this program, or any portion of it, or the use with a registration key without the explicit permission may result in severe criminal and civil penalties, and will be prosecuted to the maximum extent possible under law."
            End If

            'Message data
            For i = 0 To 27
                ' Keys Message0 to Message27 fill m_sMessage slots 0 to 27, so the array needs at
                ' least 28 elements. Each missing key stores a placeholder such as Message5 and
                ' shows its own modal box, so a file with no Message section shows 28 boxes in a
                ' row.
                sValue = FetchString(sFileContent, "Message", "Message" + Trim(i.ToString), 1)
                If sValue <> "" Then
                    m_sMessage(i) = sValue
                Else
                    m_sMessage(i) = "Message" + CStr(i)
                    MsgBox("not find the " + CStr(i) + " message", vbOKOnly, My.Application.Info.AssemblyName)
                End If
            Next

            ' Position 0 exists here because Beep is always added first. Setting SelectedIndex
            ' raises the combo's SelectedIndexChanged event, so any handler attached to it runs
            ' during loading.
            cboAlarmType.SelectedIndex = 0

        Else
            ' Without language.ulv the window gets a fixed English layout and the method returns
            ' 1. m_sMessage, the labels and the buttons are not assigned in this branch.
            Me.Text = TITLE_TEXT_ULTRAVIEW
            ' These are the file branch's default-model widths. All eight columns are added
            ' because this branch never sets OEM_MODEL and the status list does not test it.
            Me.lvAllCameraStatus.Columns.Add("IP Address", 100)
            Me.lvAllCameraStatus.Columns.Add("Name", 110)
            Me.lvAllCameraStatus.Columns.Add("Location", 110)
            Me.lvAllCameraStatus.Columns.Add("Link", 80)
            Me.lvAllCameraStatus.Columns.Add("Recording", 70)
            Me.lvAllCameraStatus.Columns.Add("Recycle", 60)
            Me.lvAllCameraStatus.Columns.Add("Motion", 60)
            Me.lvAllCameraStatus.Columns.Add("Trig. In", 60)

            ' Only slots 0 to 7 of m_sStatusString are filled here; slots 8 to 10 keep whatever
            ' they held before, and m_sCameraString and m_sNodeString are not set.
            m_sStatusString(0) = "Conn..."
            m_sStatusString(1) = "On-Link"
            m_sStatusString(2) = "Off-Link"
            m_sStatusString(3) = "Unauthorized"
            m_sStatusString(4) = "Rec"
            m_sStatusString(5) = "Disk full"
            m_sStatusString(6) = "MD"
            m_sStatusString(7) = "ON"

            'setting node
            Me.tvSetting.Nodes.Add("Camera List")
            ' Audio is added second here, giving the top-level order Camera List, Audio, Recording
            ' Configuration, Motion Configuration, Account, Other, About. The children below
            ' therefore go under indexes 2 and 3, and those indexes are expanded. The same
            ' top-level index names a different page in the two branches.
            Me.tvSetting.Nodes.Add("Audio")
            Me.tvSetting.Nodes(0).Nodes.Add("Camera Configuration")
            Me.tvSetting.Nodes.Add("Recording Configuration")
            Me.tvSetting.Nodes(2).Nodes.Add("Schedule-Recording Configuration")
            Me.tvSetting.Nodes.Add("Motion Configuration")
            Me.tvSetting.Nodes(3).Nodes.Add("EMail Configuration")
            Me.tvSetting.Nodes.Add("Account")
            Me.tvSetting.Nodes.Add("Other")
            Me.tvSetting.Nodes.Add("About")

            Me.tvSetting.Nodes(0).Expand()
            Me.tvSetting.Nodes(2).Expand()
            Me.tvSetting.Nodes(3).Expand()

            'page of camera list
            Me.lvCamList.Columns.Add("IP Address", 115)
            Me.lvCamList.Columns.Add("Camera name", 135)
            Me.lvCamList.Columns.Add("MAC Address", 115)

            'page of camera configuration
            If OEM_MODEL <> HAWKING_OEM_MODEL Then
                Me.lvCameraConfig.Columns.Add("IP Address", 115)
                Me.lvCameraConfig.Columns.Add("Camera name", 135)
                Me.lvCameraConfig.Columns.Add("Location", 115)
            Else
                Me.lvCameraConfig.Columns.Add("IP Address", 150)
                Me.lvCameraConfig.Columns.Add("Camera name", 150)
            End If

            'page of schedule recording configuration
            Me.lvDatesSchedule.Columns.Add("No.", 50)
            ' These headers and widths match the file branch's defaults. The schedule tabs and
            ' buttons get no caption in this branch and keep their current texts.
            Me.lvDatesSchedule.Columns.Add("Start time", 150)
            Me.lvDatesSchedule.Columns.Add("Stop time", 150)

            ' The same Beep and Music choices as the file branch gives without their keys.
            Me.cboAlarmType.Items.Add("Beep")
            ' Without BeepAny, position and code coincide for both items: Beep is 0 in both tables
            ' and Music is 1 in both.
            m_iAlarmSele2Type(0) = 0
            m_iAlarmType2Sele(0) = 0
            Me.cboAlarmType.Items.Add("Music")
            m_iAlarmSele2Type(1) = 1
            m_iAlarmType2Sele(1) = 1
            cboAlarmType.SelectedIndex = 0
            ' Returns 1 so the caller can tell that the English layout was used; only the file
            ' branch reaches the Exit Function below.
            Return 1
        End If
        ' The file branch stops here and returns the -1 set at the start. Without this exit,
        ' execution would run on into ErrHandler and return 0.
        Exit Function
ErrHandler:
        ' Returns 0 with the form partly set up, and the error itself is neither shown nor kept.
        Return 0
    End Function

End Class
