''' <summary>
''' Lets the user choose a start and stop date, hour and minute for a new schedule entry and leaves
''' the choice in variables declared outside this class, with m_bAddNewDatesSchedule marking whether
''' they were accepted. On load it first sets captions from language.ulv, then puts the current time
''' in the start controls and the same minute plus ten in the stop controls. OK copies the pickers
''' and spinners into the m_dNew/m_iNew variables and rebuilds full start and stop times from them.
''' It accepts them only if both are at or after the minute the form opened and start is strictly
''' before stop. Cancel clears the flag and closes.
''' </summary>
Public Class frmAddDateSchedule
    Private m_hour As Integer
    Private m_minute As Integer
    Private m_Date As Date
    Private m_bFirst As Boolean
    Private m_bPassHour As Boolean
    Private m_bPassMinute As Boolean
    Private m_bPassDate As Boolean
    ''' <summary>
    ''' Moment the form loaded. OK cuts it down to the minute and uses it as the earliest allowed
    ''' start and stop.
    ''' </summary>
    Private m_New As Date

    Private Sub frmAddDateSchedule_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tmpDate As Date
        Dim tmpDateFirst As Date
        Dim tmpDateStop As Date

        m_bFirst = True
        m_bPassHour = False
        m_bPassMinute = False
        m_bPassDate = False
        ReadLanguageFile()
        tmpDate = Now
        m_New = tmpDate
        ' Drops the seconds so the default stop is on a whole minute: 14:07:42 gives 14:07:00, so
        ' stop is 14:17. At 23:55 the stop becomes 00:05 and dtpStop shows the next day.
        tmpDateFirst = DateAdd(DateInterval.Second, -tmpDate.Second, tmpDate)
        ' Kept false here so that closing the form any way other than an accepted OK reports no
        ' new schedule.
        m_bAddNewDatesSchedule = False
        dtpStart.Value = tmpDate
        nudStartHour.Value = tmpDate.Hour
        m_hour = tmpDate.Hour
        m_minute = tmpDate.Minute
        nudStartMinute.Value = tmpDate.Minute
        tmpDateStop = DateAdd(DateInterval.Minute, 10, tmpDateFirst)
        dtpStop.Value = tmpDateStop
        nudStopHour.Value = tmpDateStop.Hour
        nudStopMinute.Value = tmpDateStop.Minute
        m_bAddNewDatesSchedule = False
        m_Date = tmpDate
        m_bFirst = False
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim dStart As Date
        Dim dStop As Date
        Dim dCur As Date

        m_bAddNewDatesSchedule = True
        m_dNewStartDate = CDate(Me.dtpStart.Text)
        m_dNewStopDate = CDate(Me.dtpStop.Text)
        m_iNewStartHour = CInt(nudStartHour.Value)
        m_iNewStopHour = CInt(nudStopHour.Value)
        m_iNewStartMinute = CInt(nudStartMinute.Value)
        m_iNewStopMinute = CInt(nudStopMinute.Value)
        ' Joins the picker's date text with the spinner hour and minute, with seconds fixed at
        ' zero. CDate parses the result using the current culture.
        dStart = CDate(dtpStart.Text & " " & m_iNewStartHour.ToString & ":" & m_iNewStartMinute.ToString & ":00")
        dStop = CDate(dtpStop.Text & " " & m_iNewStopHour.ToString & ":" & m_iNewStopMinute.ToString & ":00")
        ' Seconds are left out so a start in the opening minute still passes: if opened at
        ' 14:07:42, a start of 14:07 gives dCur 14:07:00, which is not greater than dStart.
        dCur = CDate(m_New.Year.ToString & "/" & m_New.Month.ToString & "/" & m_New.Day.ToString & " " & m_New.Hour.ToString & ":" & m_New.Minute.ToString & ":00")
        If dCur > dStart Then
            MsgBox(m_sMessage(6), MsgBoxStyle.Exclamation)
            m_bAddNewDatesSchedule = False
            Exit Sub
        End If
        If dCur > dStop Then
            MsgBox(m_sMessage(6), MsgBoxStyle.Exclamation)
            m_bAddNewDatesSchedule = False
            Exit Sub
        End If
        ' Equal start and stop are rejected too. All three checks show the same m_sMessage(6),
        ' clear the flag and keep the form open.
        If dStart >= dStop Then
            MsgBox(m_sMessage(6), MsgBoxStyle.Exclamation)
            m_bAddNewDatesSchedule = False
            Exit Sub
        End If
        m_bAddNewDatesSchedule = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_bAddNewDatesSchedule = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns 1 when language.ulv is missing, and then also sets m_Language to False. Returns 0 on
    ''' any runtime error and -1 otherwise, both after a full load and when the General/ID value is
    ''' not "Language". In the cases that exit early, the captions keep their designer text.
    ''' </summary>
    Private Function ReadLanguageFile() As Integer
        On Error GoTo Err_Renamed
        ReadLanguageFile = -1

        Dim sBuff As String
        Dim sID As String

        If My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\language.ulv") Then
            sBuff = My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath & "\language.ulv")
            sID = FetchString(sBuff, "General", "ID", 1)
            If sID <> "" Then
                If Trim(sID) = "Language" Then
                    ' ok
                Else
                    Exit Function
                End If
            Else
                Exit Function
            End If
            ' Each caption is looked up under the section named after the form. A missing or empty
            ' value falls back to the English default.
            sID = FetchString(sBuff, Me.Name, "Title", 1)
            If sID <> "" Then
                Me.Text = Trim(sID)
            Else
                Me.Text = "Add new schedule"
            End If
            sID = FetchString(sBuff, Me.Name, "grpStart", 1)
            If sID <> "" Then
                Me.grpStart.Text = sID
            Else
                Me.grpStart.Text = "Start"
            End If
            sID = FetchString(sBuff, Me.Name, "grpStop", 1)
            If sID <> "" Then
                Me.grpStop.Text = sID
            Else
                Me.grpStop.Text = "Stop"
            End If
            sID = FetchString(sBuff, Me.Name, "lblDate", 1)
            If sID <> "" Then
                ' One key fills the matching label in both the start and stop groups.
                Me.lblDate1.Text = sID
                Me.lblDate2.Text = sID
            Else
                Me.lblDate1.Text = "Date"
                Me.lblDate2.Text = "Date"
            End If
            sID = FetchString(sBuff, Me.Name, "lblHour", 1)
            If sID <> "" Then
                Me.lblHour1.Text = sID
                Me.lblHour2.Text = sID
            Else
                Me.lblHour1.Text = "Hour"
                Me.lblHour2.Text = "Hour"
            End If
            sID = FetchString(sBuff, Me.Name, "lblMinute", 1)
            If sID <> "" Then
                Me.lblMinute1.Text = sID
                Me.lblMinute2.Text = sID
            Else
                Me.lblMinute1.Text = "Minute"
                Me.lblMinute2.Text = "Minute"
            End If
            sID = FetchString(sBuff, Me.Name, "btnOK", 1)
            If sID <> "" Then
                Me.btnOK.Text = sID
            Else
                Me.btnOK.Text = "OK"
            End If
            sID = FetchString(sBuff, Me.Name, "btnCancel", 1)
            If sID <> "" Then
                Me.btnCancel.Text = sID
            Else
                Me.btnCancel.Text = "Cancel"
            End If
        Else
            m_Language = False
            ReadLanguageFile = 1
            Exit Function
        End If

        Exit Function
' Any error from reading the file or from FetchString jumps here. Captions already set before the
' error stay in place.
Err_Renamed:
        ReadLanguageFile = 0
    End Function

    Private Sub nudStartHour_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudStartHour.ValueChanged

    End Sub

    Private Sub dtpStart_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpStart.TextChanged

    End Sub

    Private Sub nudStartMinute_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudStartMinute.ValueChanged

    End Sub
End Class
