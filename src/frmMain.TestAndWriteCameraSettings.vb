' Loads and saves the camera settings file, a sectioned key/value text with a [General] block and
' one [CameraN] block per camera. The raw text is handled by modFunction.FetchString and
' PasteString, which take the same type code (0, 1 or 2) for a given key on both sides.
' TestCameraSettingFile fills SysInfo.CamCount, CamInfo and the flat per-camera schedule arrays
' m_iTotalDatesSch, m_dStartDate, m_dStopDate and m_bDaysSch. WriteCameraSettingFile turns that
' same state back into text. It picks the source camera for each section through m_iCamNo, which
' the loader fills, so a save assumes m_iCamNo has been filled by a load or elsewhere.
#Region "Option"
Option Explicit On
#End Region

#Region "Import"
Imports System.IO
Imports Microsoft.Win32
Imports ACTIVESKINLib
Imports System.Security.Cryptography
Imports System
Imports System.Net.Mail
#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 1 when the file does not exist and 2 when the General ID is not "Camera Setting".
    ''' Returns -1 after a full load, and also when the ID is empty, in which case no camera is
    ''' read. Returns 0 when any runtime error occurs.
    ''' </summary>
    Private Function TestCameraSettingFile(ByVal sFile As String) As Integer
        ' An error jumps to the handler with the cameras already loaded, and CamCount, still in
        ' place, so a failed load can leave the state partly overwritten.
        On Error GoTo ErrorHandler
        Dim i As Integer, j As Integer, gIni As String = "", sSection As String
        Dim sBuf As String = ""
        Dim iFoundZone As Integer
        sSection = ""
        i = 0
        j = 0
        iFoundZone = -1
        If My.Computer.FileSystem.FileExists(sFile) Then
            ' The file is read once, and every FetchString call below searches this in-memory text
            ' by section and key.
            gIni = My.Computer.FileSystem.ReadAllText(sFile)
        Else
            Return 1
        End If
        ' ID
        '-----------------------------------------------------------------------
        sBuf = modFunction.FetchString(gIni, "General", "ID", 1)
        ' The ID is checked before CamCount or CamInfo is touched, so a file of another kind
        ' changes nothing.
        If sBuf <> "" Then
            If Trim(sBuf) <> "Camera Setting" Then
                Return 2
            End If
        Else
            Return iFoundZone
        End If
        ' Camera count
        '-----------------------------------------------------------------------
        sBuf = modFunction.FetchString(gIni, "General", "TotalCamera", 0)
        If sBuf <> "" Then
            ' Val reads only a leading number: "4 cams" gives 4 and "x" gives 0. With 0 the camera
            ' loop never runs.
            SysInfo.CamCount = Val(Trim(sBuf))
        Else
            SysInfo.CamCount = 0
        End If
        ' Entries of CamInfo at or above CamCount are not touched and keep whatever values they
        ' already held.
        For i = 0 To SysInfo.CamCount - 1
            ' Str puts a leading space before a non-negative number, so Trim is needed to get
            ' "Camera0" rather than "Camera 0".
            sSection = "Camera" & Trim(Str(i))
            ' IsAssign is set before any key is read, so it stays True for a camera even if
            ' reading that camera later fails.
            CamInfo(i).IsAssign = True
            'RemoteHost
            sBuf = modFunction.FetchString(gIni, sSection, "RemoteHost", 1)
            If sBuf <> "" Then

                ' Each key falls back to a fixed default when missing or empty, and present values
                ' are stored trimmed.
                CamInfo(i).RemoteHost = Trim(sBuf)
            Else
                CamInfo(i).RemoteHost = "192.168.0.30"
            End If
            'Port
            sBuf = modFunction.FetchString(gIni, sSection, "RemotePort", 0)
            If sBuf <> "" Then
                CamInfo(i).Port = Val(Trim(sBuf))
            Else
                CamInfo(i).Port = 80
            End If
            'Username
            sBuf = modFunction.FetchString(gIni, sSection, "s1", 1)
            If sBuf <> "" Then
                CamInfo(i).UserName = Trim(sBuf)
            Else
                CamInfo(i).UserName = "admin"
            End If
            'Password
            sBuf = modFunction.FetchString(gIni, sSection, "s2", 1)
            If sBuf <> "" Then
                CamInfo(i).Password = Trim(sBuf)
            Else
                CamInfo(i).Password = "admin"
            End If
            'Name
            sBuf = modFunction.FetchString(gIni, sSection, "Name", 1)
            If sBuf <> "" Then
                CamInfo(i).Name = Trim(sBuf)
            Else
                CamInfo(i).Name = ""
            End If
            'Location
            sBuf = modFunction.FetchString(gIni, sSection, "Location", 1)
            If sBuf <> "" Then
                CamInfo(i).Location = Trim(sBuf)
            Else
                CamInfo(i).Location = ""
            End If
            'MAC Address
            sBuf = modFunction.FetchString(gIni, sSection, "MacAddress", 1)
            If sBuf <> "" Then
                CamInfo(i).MacAddress = Trim(sBuf)
            Else
                CamInfo(i).MacAddress = ""
            End If
            'Enable Audible Alarm
            sBuf = modFunction.FetchString(gIni, sSection, "Alarm", 2)
            If sBuf <> "" Then
                ' The text is converted to Boolean implicitly. "True" or "False" converts, while
                ' any other text raises an error and the function returns 0.
                CamInfo(i).Alarm = Trim(sBuf)
            Else
                CamInfo(i).Alarm = False
            End If
            'AlarmType
            sBuf = modFunction.FetchString(gIni, sSection, "AlarmType", 0)
            If sBuf <> "" Then
                CamInfo(i).AlarmType = Val(Trim(sBuf))
            Else
                CamInfo(i).AlarmType = 0
            End If
            'MusicFile
            sBuf = modFunction.FetchString(gIni, sSection, "MusicFile", 1)
            If sBuf <> "" Then
                CamInfo(i).MusicFile = Trim(sBuf)
            Else
                CamInfo(i).MusicFile = ""
            End If
            'SendMail
            sBuf = modFunction.FetchString(gIni, sSection, "SendMail", 2)
            If sBuf <> "" Then
                CamInfo(i).SendMail = Trim(sBuf)
            Else
                CamInfo(i).SendMail = False
            End If
            'Trigger Output
            sBuf = modFunction.FetchString(gIni, sSection, "TriggerOut", 2)
            If sBuf <> "" Then
                CamInfo(i).TriggerOut = Trim(sBuf)
            Else
                CamInfo(i).TriggerOut = False
            End If
            'MotionRecording
            sBuf = modFunction.FetchString(gIni, sSection, "MotionRecording", 2)
            If sBuf <> "" Then
                CamInfo(i).MotionRecording = Trim(sBuf)
            Else
                CamInfo(i).MotionRecording = False
            End If
            'EnableRecycle
            sBuf = modFunction.FetchString(gIni, sSection, "EnableRecycle", 2)
            If sBuf <> "" Then
                CamInfo(i).EnableRecycle = Trim(sBuf)
            Else
                CamInfo(i).EnableRecycle = False
            End If
            'SupportMPEG4
            sBuf = modFunction.FetchString(gIni, sSection, "SupportMPEG4", 2)
            If sBuf <> "" Then
                CamInfo(i).SupportMPEG4 = Trim(sBuf)
            Else
                CamInfo(i).SupportMPEG4 = False
            End If
            'SupportMJPEG
            sBuf = modFunction.FetchString(gIni, sSection, "SupportMJPEG", 2)
            If sBuf <> "" Then
                CamInfo(i).SupportMJPEG = Trim(sBuf)
            Else
                CamInfo(i).SupportMJPEG = False
            End If
            'SupportListen
            sBuf = modFunction.FetchString(gIni, sSection, "SupportListen", 2)
            If sBuf <> "" Then
                CamInfo(i).SupportListen = Trim(sBuf)
            Else
                CamInfo(i).SupportListen = False
            End If
            'SupportTalk
            sBuf = modFunction.FetchString(gIni, sSection, "SupportTalk", 2)
            If sBuf <> "" Then
                CamInfo(i).SupportTalk = Trim(sBuf)
            Else
                CamInfo(i).SupportTalk = False
            End If
            'SupportPT
            sBuf = modFunction.FetchString(gIni, sSection, "SupportPT", 2)
            If sBuf <> "" Then
                CamInfo(i).SupportPT = Trim(sBuf)
            Else
                CamInfo(i).SupportPT = False
            End If
            'SupportRS485
            sBuf = modFunction.FetchString(gIni, sSection, "SupportRS485", 2)
            If sBuf <> "" Then
                CamInfo(i).SupportRS485 = Trim(sBuf)
            Else
                CamInfo(i).SupportRS485 = False
            End If
            'SupportMotion
            sBuf = modFunction.FetchString(gIni, sSection, "SupportMotion", 2)
            If sBuf <> "" Then
                CamInfo(i).SupportMotion = Trim(sBuf)
            Else
                CamInfo(i).SupportMotion = False
            End If
            'Total Date Schedule
            sBuf = modFunction.FetchString(gIni, sSection, "TotalDatesSch", 0)
            If sBuf <> "" Then
                ' This is the number of date ranges stored for this camera, and it bounds the
                ' DatesSchStart/DatesSchStop keys read next.
                m_iTotalDatesSch(i) = Val(Trim(sBuf))
            Else
                m_iTotalDatesSch(i) = 0
            End If
            For j = 0 To m_iTotalDatesSch(i) - 1
                'DatesScheduleStart
                sBuf = modFunction.FetchString(gIni, sSection, "DatesSchStart" & Trim(j.ToString), 1)
                If sBuf <> "" Then
                    ' Dates live in one flat array with a block of MAX_NUMBER_OF_DATES slots per
                    ' camera. Entry 3 of camera 2 sits at 3 + 2 * MAX_NUMBER_OF_DATES. Entries
                    ' stay inside the camera's block only while the count is at most
                    ' MAX_NUMBER_OF_DATES. The text is converted to Date with the current culture,
                    ' and a missing value becomes the current time.
                    m_dStartDate(j + (MAX_NUMBER_OF_DATES * i)) = Trim(sBuf)
                Else
                    m_dStartDate(j + (MAX_NUMBER_OF_DATES * i)) = Now
                End If
                'DatesScheduleStop
                sBuf = modFunction.FetchString(gIni, sSection, "DatesSchStop" & Trim(j.ToString), 1)
                If sBuf <> "" Then
                    m_dStopDate(j + (MAX_NUMBER_OF_DATES * i)) = Trim(sBuf)
                Else
                    m_dStopDate(j + (MAX_NUMBER_OF_DATES * i)) = Now
                End If
            Next
            ' Unlike the dates, every day slot is read whether or not it is present. Each camera
            ' owns MAX_NUMBER_OF_DAYS * 7 slots, so slot 5 of camera 1 is at 5 +
            ' MAX_NUMBER_OF_DAYS * 7, and a missing key gives False.
            For j = 0 To MAX_NUMBER_OF_DAYS * 7 - 1
                ' days enable
                sBuf = modFunction.FetchString(gIni, sSection, "DaysEnable" & Trim(j.ToString), 2)
                If sBuf <> "" Then
                    m_bDaysSch(j + ((MAX_NUMBER_OF_DAYS * i) * 7)) = Trim(sBuf)
                Else
                    m_bDaysSch(j + ((MAX_NUMBER_OF_DAYS * i) * 7)) = False
                End If
            Next
            ' These runtime states are not stored in the file and are reset on every load.
            CamInfo(i).IsMotionRecord = False
            CamInfo(i).IsRecord = False
            CamInfo(i).IsScheduleRecord = False
            CamInfo(i).IsSendMail = False
            ' The mail timer starts counting from load time rather than from any saved value.
            CamInfo(i).LastSendMailTime = Now()
            CamInfo(i).IsListen = False
            CamInfo(i).IsTalk = False
            ' This is the identity mapping that WriteCameraSettingFile reads to choose which
            ' camera fills each saved section.
            m_iCamNo(i) = i
            CamInfo(i).Index = i
        Next
        Return iFoundZone
ErrorHandler:
        Return 0
    End Function

    ''' <summary>
    ''' Builds the whole file in memory and writes it in a single call at the end. An error while
    ''' building therefore leaves the existing file untouched. Returns -1 when the file is written and
    ''' 0 when an error stops it.
    ''' </summary>
    Private Function WriteCameraSettingFile() As Integer
        On Error GoTo ErrorHandler
        Dim i As Integer, j As Integer, k As Integer, m As Integer
        Dim s1 As String, s2 As String
        Dim gIni As String = ""

        i = 0
        m = 0
        k = 0
        Dim sBuf As String
        ' iRet is never changed, so a completed write always returns -1.
        Dim iRet As Integer = -1
        'Write [General]
        gIni = "[General]" & vbNewLine
        'ID
        gIni += PasteString("ID", 1, "Camera Setting")
        ' Version
        gIni += PasteString("Version", 1, My.Application.Info.Version.ToString)
        'TotalCamera
        gIni += PasteString("TotalCamera", 0, SysInfo.CamCount.ToString)
        ' Section CameraN is written from camera k = m_iCamNo(N). After a load this is N itself,
        ' but a different permutation in m_iCamNo reorders the cameras in the saved file.
        For i = 0 To SysInfo.CamCount - 1
            k = m_iCamNo(i)
            ' Trim removes the leading space that Str adds, which keeps section names identical to
            ' the ones the loader builds.
            gIni += "[Camera" & Trim(Str(i)) & "]" & vbNewLine
            ' RemoteHost
            gIni += PasteString("RemoteHost", 1, CamInfo(k).RemoteHost)
            ' RemotePort
            gIni += PasteString("RemotePort", 0, CamInfo(k).Port.ToString)
            'Name
            gIni += PasteString("Name", 1, CamInfo(k).Name)
            'Location
            gIni += PasteString("Location", 1, CamInfo(k).Location)
            'MacAddress
            gIni += PasteString("MacAddress", 1, CamInfo(k).MacAddress)
            'Alarm
            gIni += PasteString("Alarm", 2, CamInfo(k).Alarm.ToString)
            'AlarmType
            gIni += PasteString("AlarmType", 0, CamInfo(k).AlarmType.ToString)
            'SendMail
            gIni += PasteString("SendMail", 2, CamInfo(k).SendMail.ToString)
            'TriggerOutput
            gIni += PasteString("TriggerOut", 2, CamInfo(k).TriggerOut.ToString)
            gIni += PasteString("TriggerOutInterval", 0, CamInfo(k).TriggerOutInterval.ToString)
            'MusicFile
            gIni += PasteString("MusicFile", 1, CamInfo(k).MusicFile)
            'MotionRecording
            gIni += PasteString("MotionRecording", 2, CamInfo(k).MotionRecording.ToString)
            gIni += PasteString("MotionTriggerOut", 2, CamInfo(k).MotionTriggerOut.ToString)
            'EnableRecycle
            gIni += PasteString("EnableRecycle", 2, CamInfo(k).EnableRecycle.ToString)

            'Audio
            gIni += PasteString("Audio", 2, CamInfo(k).Audio.ToString)

            'Total Date Schedule
            gIni += PasteString("TotalDatesSch", 0, m_iTotalDatesSch(k).ToString)
            ' m_iCamNo(i) equals k here, so dates are taken from the same camera block that the
            ' count came from. Date.ToString uses the current culture, and the loader converts the
            ' text back with the culture in effect at load time.
            For j = 0 To m_iTotalDatesSch(k) - 1
                'DatesScheduleStart
                gIni += PasteString("DatesSchStart" & Trim(j), 1, m_dStartDate(j + MAX_NUMBER_OF_DATES * m_iCamNo(i)).ToString)
                'DatesScheduleStop
                gIni += PasteString("DatesSchStop" & Trim(j), 1, m_dStopDate(j + MAX_NUMBER_OF_DATES * m_iCamNo(i)).ToString)
            Next
            ' All MAX_NUMBER_OF_DAYS * 7 day slots are written with keys numbered from 0, matching
            ' the fixed-size read loop in the loader.
            For j = 0 To MAX_NUMBER_OF_DAYS * 7 - 1
                ' days enable
                gIni += PasteString("DaysEnable" & Trim(j), 2, CStr(m_bDaysSch(j + (MAX_NUMBER_OF_DAYS * (m_iCamNo(i)) * 7))))
            Next

            'UserName
            gIni += PasteString("s1", 1, CamInfo(k).UserName)
            'Password
            gIni += PasteString("s2", 1, CamInfo(k).Password)
            'SupportMPEG4
            gIni += PasteString("SupportMPEG4", 2, CamInfo(k).SupportMPEG4.ToString)
            'SupportMJPEG
            gIni += PasteString("SupportMJPEG", 2, CamInfo(k).SupportMJPEG.ToString)
            'SupportListen
            gIni += PasteString("SupportListen", 2, CamInfo(k).SupportListen.ToString)
            'SupportTalk
            gIni += PasteString("SupportTalk", 2, CamInfo(k).SupportTalk.ToString)
            'SupportPT
            gIni += PasteString("SupportPT", 2, CamInfo(k).SupportPT.ToString)
            'SupportMotion
            gIni += PasteString("SupportMotion", 2, CamInfo(k).SupportMotion.ToString)
            'SupportTriggerOut
            gIni += PasteString("SupportTriggerOut", 2, CamInfo(k).SupportTriggerOut.ToString)
            'SupportTriggerIn
            gIni += PasteString("SupportTriggerIn", 2, CamInfo(k).SupportTriggerIn.ToString)
            gIni += PasteString("SupportRS485", 2, CamInfo(k).SupportRS485.ToString)
        Next
        ' An empty profile path defaults to Camera.ini beside the executable. The value is stored
        ' back into SysInfo.Profile, so later saves reuse it.
        If SysInfo.Profile = "" Then
            SysInfo.Profile = My.Application.Info.DirectoryPath & "\Camera.ini"
        End If

        ' j is reused here as the length of the Documents path, so that prefix of RecordPath can
        ' be compared with it.
        j = Len(My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        sBuf = Mid(SysInfo.RecordPath, 1, j)
        ' Only record paths under the Documents folder get their directory created. An empty
        ' RecordPath gives an empty prefix, fails this test, and so never reaches the Substring
        ' call.
        If sBuf = My.Computer.FileSystem.SpecialDirectories.MyDocuments Then
            s1 = SysInfo.RecordPath.Substring(SysInfo.RecordPath.Length - 1)
            If s1 <> "\" Then
                s1 = SysInfo.RecordPath + "\"
            Else
                s1 = SysInfo.RecordPath
            End If
            ' s1 always ends in a backslash at this point, so dropping the last character gives
            ' the bare folder. For example, Documents & "\Rec" and Documents & "\Rec\" both give
            ' Documents & "\Rec".
            s2 = Mid(s1, 1, s1.Length - 1)
            If Not My.Computer.FileSystem.DirectoryExists(s2) Then
                My.Computer.FileSystem.CreateDirectory(s2)
            End If
        End If
        ' The text replaces the whole file rather than being appended to it.
        My.Computer.FileSystem.WriteAllText(SysInfo.Profile, gIni, False)
        Return iRet
' A failure in creating the record folder also lands here before the write, so the settings file
' is then not written at all.
ErrorHandler:
        Return 0
    End Function


End Class
