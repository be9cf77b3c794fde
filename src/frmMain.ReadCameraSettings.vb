' Loads per-camera settings from the profile text at SysInfo.Profile into the form's shared state.
' That state is the CamInfo and Cam entries, the trigger-out timers tmrTrigOut0 to tmrTrigOut15,
' and the flat schedule arrays m_dStartDate, m_dStopDate and m_bDaysSch. ReadCameraSettingFile
' reads the whole file once and pulls each value through FetchString by section and key. When a
' key yields an empty string, it falls back to a built-in default. The General section is checked
' first, its TotalCamera value sets how many Camera sections are read, and the integer result
' tells the caller how loading ended.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Net.Sockets
Imports System.IO
Imports System.Threading
Imports System.Media
Imports System.Net.Mail
Imports Scripting


Partial Public Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Read Setting File"

    ''' <summary>
    ''' Returns -1 after every camera is read, and also when the General ID is empty, in which case
    ''' nothing is loaded. Returns 1 when the profile file is absent and 2 when the ID is not
    ''' "Camera Setting". Returns 0 when any runtime error reaches the handler, such as a failed
    ''' string-to-Boolean or string-to-Date conversion. In that case, values assigned before the
    ''' error stay in place.
    ''' </summary>
    Private Function ReadCameraSettingFile() As Integer
        On Error GoTo Errorhandler
        Dim ErrorNumber As Integer
        Dim buff As String = ""
        Dim temp As String
        Dim sValue As String = ""
        Dim i, m, j As Integer

        temp = ""
        i = 0
        m = 0
        ' j is never changed after this, so -1 doubles as the normal result.
        j = -1
        ErrorNumber = 0
        If My.Computer.FileSystem.FileExists(SysInfo.Profile) = True Then
            buff = My.Computer.FileSystem.ReadAllText(SysInfo.Profile)
            '==Header==
            sValue = FetchString(buff, "General", "ID", 1)
            If sValue <> "" Then
                ' The ID text is shown to the user before returning 2, and no camera data is
                ' touched.
                If Trim(sValue) <> "Camera Setting" Then
                    MsgBox(Trim(sValue))
                    ErrorNumber = 2
                    Return ErrorNumber
                End If
            Else
                Return j
            End If
            '=================
            sValue = FetchString(buff, "General", "TotalCamera", 0)
            If sValue <> "" Then
                ' Val reads only a leading number, so "3 cams" gives 3. Text with no leading
                ' number gives 0, and then the camera loop does not run at all.
                SysInfo.CamCount = Val(Trim(sValue))
            Else
                SysInfo.CamCount = 0
            End If
            For i = 0 To SysInfo.CamCount - 1
                ' Str puts a leading space before non-negative numbers; Trim removes it so the
                ' section name is "Camera0" rather than "Camera 0".
                temp = "Camera" & Trim(Str(i))
                ' This is set before any key is read, so a camera whose read fails part way is
                ' still marked.
                CamInfo(i).IsassIGn = True
                '==Basic Information on Camera======
                sValue = FetchString(buff, temp, "RemoteHost", 1)
                If sValue <> "" Then
                    CamInfo(i).RemoteHost = Trim(sValue)
                Else
                    CamInfo(i).RemoteHost = "192.168.0.30"
                End If

                sValue = FetchString(buff, temp, "RemotePort", 0)
                If sValue <> "" Then
                    CamInfo(i).Port = Val(Trim(sValue))
                Else
                    CamInfo(i).Port = 80
                End If

                sValue = FetchString(buff, temp, "s1", 1)
                If sValue <> "" Then
                    CamInfo(i).UserName = Trim(sValue)
                Else
                    CamInfo(i).UserName = "admin"
                End If

                sValue = FetchString(buff, temp, "s2", 1)
                If sValue <> "" Then
                    CamInfo(i).Password = Trim(sValue)
                Else
                    CamInfo(i).Password = ""
                End If

                sValue = FetchString(buff, temp, "Name", 1)
                If sValue <> "" Then
                    CamInfo(i).Name = Trim(sValue)
                Else
                    CamInfo(i).Name = ""
                End If

                sValue = FetchString(buff, temp, "Location", 1)
                If sValue <> "" Then
                    CamInfo(i).Location = Trim(sValue)
                Else
                    CamInfo(i).Location = ""
                End If

                sValue = FetchString(buff, temp, "MacAddress", 1)
                If sValue <> "" Then
                    CamInfo(i).MacAddress = Trim(sValue)
                Else
                    CamInfo(i).MacAddress = ""
                End If

                '==============================================
                '==Alarm==
                sValue = FetchString(buff, temp, "Alarm", 2)
                ' With Option Strict Off, the trimmed text is converted to Boolean implicitly.
                ' "True", "False" or numeric text work, but other text raises an error that ends
                ' the whole load with 0.
                If sValue <> "" Then
                    CamInfo(i).Alarm = Trim(sValue)
                Else
                    CamInfo(i).Alarm = False
                End If
                sValue = FetchString(buff, temp, "AlarmType", 0)
                If sValue <> "" Then
                    CamInfo(i).AlarmType = Val(Trim(sValue))
                Else
                    CamInfo(i).AlarmType = 0
                End If
                sValue = FetchString(buff, temp, "MusicFile", 1)
                If sValue <> "" Then
                    CamInfo(i).MusicFile = Trim(sValue)
                Else
                    CamInfo(i).MusicFile = ""
                End If
                sValue = FetchString(buff, temp, "SendMail", 2)
                If sValue <> "" Then
                    CamInfo(i).SendMail = Trim(sValue)
                Else
                    CamInfo(i).SendMail = False
                End If

                sValue = FetchString(buff, temp, "TriggerOut", 2)
                If sValue <> "" Then
                    CamInfo(i).TriggerOut = Trim(sValue)
                Else
                    CamInfo(i).TriggerOut = False
                End If
                sValue = FetchString(buff, temp, "TriggerOutInterval", 0)
                If sValue <> "" Then
                    ' The trimmed text is assigned directly rather than passed through Val, so
                    ' non-numeric text raises an error instead of becoming 0.
                    CamInfo(i).TriggerOutInterval = Trim(sValue)
                Else
                    CamInfo(i).TriggerOutInterval = 19
                End If
                Dim myinterval As Integer
                ' The stored value plus one, in seconds, becomes milliseconds. The default 19
                ' gives 20000 ms and 0 gives 1000 ms. A stored -1 gives 0, which a Windows Forms
                ' Timer rejects by throwing, and that sends control to the handler.
                myinterval = (CamInfo(i).TriggerOutInterval + 1) * 1000
                ' Only cameras 0 to 15 have a timer, so a higher index keeps its stored interval
                ' but sets no timer.
                Select Case i
                    Case 0
                        tmrTrigOut0.Interval = myinterval
                    Case 1
                        tmrTrigOut1.Interval = myinterval
                    Case 2
                        tmrTrigOut2.Interval = myinterval
                    Case 3
                        tmrTrigOut3.Interval = myinterval
                    Case 4
                        tmrTrigOut4.Interval = myinterval
                    Case 5
                        tmrTrigOut5.Interval = myinterval
                    Case 6
                        tmrTrigOut6.Interval = myinterval
                    Case 7
                        tmrTrigOut7.Interval = myinterval
                    Case 8
                        tmrTrigOut8.Interval = myinterval
                    Case 9
                        tmrTrigOut9.Interval = myinterval
                    Case 10
                        tmrTrigOut10.Interval = myinterval
                    Case 11
                        tmrTrigOut11.Interval = myinterval
                    Case 12
                        tmrTrigOut12.Interval = myinterval
                    Case 13
                        tmrTrigOut13.Interval = myinterval
                    Case 14
                        tmrTrigOut14.Interval = myinterval
                    Case 15
                        tmrTrigOut15.Interval = myinterval
                End Select

                '==============================
                '==Recording==================
                sValue = FetchString(buff, temp, "MotionRecording", 2)
                If sValue <> "" Then
                    CamInfo(i).MotionRecording = Trim(sValue)
                Else
                    CamInfo(i).MotionRecording = False
                End If
                sValue = FetchString(buff, temp, "MotionTriggerOut", 2)
                If sValue <> "" Then
                    CamInfo(i).MotionTriggerOut = Trim(sValue)
                Else
                    CamInfo(i).MotionTriggerOut = False
                End If
                sValue = FetchString(buff, temp, "EnableRecycle", 2)
                If sValue <> "" Then
                    CamInfo(i).EnableRecycle = Trim(sValue)
                Else
                    CamInfo(i).EnableRecycle = False
                End If
                '==============================
                sValue = FetchString(buff, temp, "SupportMPEG4", 2)
                If sValue <> "" Then
                    CamInfo(i).SupportMPEG4 = Trim(sValue)
                Else
                    CamInfo(i).SupportMPEG4 = False
                End If

                sValue = FetchString(buff, temp, "SupportMJPEG", 2)
                If sValue <> "" Then
                    CamInfo(i).SupportMJPEG = Trim(sValue)
                Else
                    CamInfo(i).SupportMJPEG = False
                End If

                sValue = FetchString(buff, temp, "SupportListen", 2)
                If sValue <> "" Then
                    CamInfo(i).SupportListen = Trim(sValue)
                Else
                    CamInfo(i).SupportListen = False
                End If

                sValue = FetchString(buff, temp, "SupportTalk", 2)
                If sValue <> "" Then
                    CamInfo(i).SupportTalk = Trim(sValue)
                Else
                    CamInfo(i).SupportTalk = False
                End If

                sValue = FetchString(buff, temp, "SupportPT", 2)
                If sValue <> "" Then
                    CamInfo(i).SupportPT = Trim(sValue)
                Else
                    CamInfo(i).SupportPT = False
                End If

                ' SupportPT is read above, so a true RS485 value overrides it here. Moving this
                ' block above the SupportPT read would let SupportPT undo the override.
                sValue = FetchString(buff, temp, "SupportRS485", 2)
                If sValue <> "" Then
                    CamInfo(i).SupportRS485 = Trim(sValue)
                    If CamInfo(i).SupportRS485 Then
                        CamInfo(i).SupportPT = False
                    End If
                Else
                    CamInfo(i).SupportRS485 = False
                End If
                sValue = FetchString(buff, temp, "SupportMotion", 2)
                If sValue <> "" Then
                    CamInfo(i).SupportMotion = Trim(sValue)
                Else
                    CamInfo(i).SupportMotion = False
                End If

                sValue = FetchString(buff, temp, "SupportTriggerOut", 2)
                If sValue <> "" Then
                    CamInfo(i).SupportTriggerOut = Trim(sValue)
                Else
                    CamInfo(i).SupportTriggerOut = False
                End If
                sValue = FetchString(buff, temp, "SupportTriggerIn", 2)
                If sValue <> "" Then
                    CamInfo(i).SupportTriggerIn = Trim(sValue)
                Else
                    CamInfo(i).SupportTriggerIn = False
                End If
                sValue = FetchString(buff, temp, "Audio", 2)
                If sValue <> "" Then
                    ' The gate always checks Cam(0).AudioDevice, whatever the camera index.
                    ' Cam(i).Audio is then made to mirror CamInfo(i).Audio so both stay equal.
                    If Cam(0).AudioDevice = True Then
                        CamInfo(i).Audio = Trim(sValue)
                    Else
                        CamInfo(i).Audio = False
                    End If
                    Cam(i).Audio = CamInfo(i).Audio
                Else
                    CamInfo(i).Audio = False
                    Cam(i).Audio = False
                End If
                sValue = FetchString(buff, temp, "TotalDatesSch", 0)
                If sValue <> "" Then
                    ' This count of date ranges decides how many DatesSchStart and DatesSchStop
                    ' key pairs are looked up; 0 or a missing key skips the range loop.
                    m_iTotalDatesSch(i) = Val(Trim(sValue))
                Else
                    m_iTotalDatesSch(i) = 0
                End If
                For m = 0 To m_iTotalDatesSch(i) - 1
                    sValue = FetchString(buff, temp, "DatesSchStart" + Trim(m.ToString), 1)
                    If sValue <> "" Then
                        ' Each camera owns a block of MAX_NUMBER_OF_DATES slots in the flat array.
                        ' For example, camera 2's range 3 is stored at 3 + 2 *
                        ' MAX_NUMBER_OF_DATES. A missing start or stop falls back to the time of
                        ' loading.
                        m_dStartDate(m + MAX_NUMBER_OF_DATES * i) = Trim(sValue)
                    Else
                        m_dStartDate(m + MAX_NUMBER_OF_DATES * i) = Now
                    End If
                    sValue = FetchString(buff, temp, "DatesSchStop" + Trim(m.ToString), 1)
                    If sValue <> "" Then
                        m_dStopDate(m + MAX_NUMBER_OF_DATES * i) = Trim(sValue)
                    Else
                        m_dStopDate(m + MAX_NUMBER_OF_DATES * i) = Now
                    End If
                Next
                ' Exactly 336 flags, keys DaysEnable0 to DaysEnable335, are read for every camera
                ' regardless of any count. Camera i's block starts at MAX_NUMBER_OF_DAYS * 7 * i,
                ' so camera 1's flag 5 lands at 5 + MAX_NUMBER_OF_DAYS * 7.
                For m = 0 To 335
                    sValue = FetchString(buff, temp, "DaysEnable" + Trim(m.ToString), 2)
                    If sValue <> "" Then
                        m_bDaysSch(m + MAX_NUMBER_OF_DAYS * i * 7) = Trim(sValue)
                    Else
                        m_bDaysSch(m + MAX_NUMBER_OF_DAYS * i * 7) = False
                    End If
                Next

                ' Runtime activity flags are cleared on every load rather than read from the file,
                ' and the last mail time restarts at the moment of loading.
                CamInfo(i).IsMotionRecord = False
                CamInfo(i).IsRecord = False
                CamInfo(i).IsScheduleRecord = False
                CamInfo(i).IsSendMail = False
                CamInfo(i).LastSendMailTime = Now
                CamInfo(i).IsListen = False
                CamInfo(i).IsTalk = False
                ' Each camera number maps to its own index here, and CamInfo records the same
                ' index.
                m_iCamNo(i) = i
                CamInfo(i).Index = i

            Next i
        Else
            ' A missing file returns before any camera state is changed, so values from an earlier
            ' load remain.
            Return 1
        End If


        Return j
' VB labels are case-insensitive, so this is the target of the On Error statement at the top.
' Cameras read before the failure keep their new values.
ErrorHandler:
        Return 0
    End Function

#End Region
End Class
