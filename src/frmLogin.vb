''' <summary>
''' A login dialog that labels itself from a language file next to the executable and collects a
''' user name and password. On activation it moves focus to the user name once and caps both fields
''' by SysInfo.LoginMode. OK in mode 0 checks the entries against SysInfo.AdminID and
''' SysInfo.AdminPWD and stays open on a mismatch. In other modes it stores the trimmed entries in
''' m_sLoginID and m_sLoginPWD without checking them. SysInfo.LoginWnd tells the caller whether OK
''' or Cancel ended the dialog.
''' </summary>
Public Class frmLogin

    ''' <summary>
    ''' Set in Load and cleared on the first Activated, so focus is moved to the user name only
    ''' once, even though Activated fires each time the form regains focus.
    ''' </summary>
    Dim m_bFirst As Boolean

    Public m_sCameraHost As String

    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_bFirst = True

        ReadLanguageFile()
    End Sub

    Private Sub frmLogin_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If m_bFirst Then
            m_bFirst = False
            txtUserName.Focus()
        End If
        ' Runs on every activation: mode 0 allows 12 characters per field, and any other mode
        ' allows 64.
        If SysInfo.LoginMode = 0 Then
            txtUserName.MaxLength = 12
            txtPwd.MaxLength = 12
        Else
            txtUserName.MaxLength = 64
            txtPwd.MaxLength = 64
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        SysInfo.LoginWnd = False
        Me.Dispose()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If SysInfo.LoginMode = 0 Then
            ' The comparison is exact and untrimmed, so a stray space fails the check, whereas the
            ' other modes trim.
            If txtUserName.Text <> SysInfo.AdminID Then
                MsgBox(m_sMessage(8), MsgBoxStyle.Exclamation, "Error")
                txtUserName.Focus()
                Exit Sub
            End If
            If txtPwd.Text <> SysInfo.AdminPWD Then
                MsgBox(m_sMessage(9), MsgBoxStyle.Exclamation, "Error")
                txtPwd.Focus()
                Exit Sub
            End If
            SysInfo.LoginWnd = True
        Else
            m_sLoginID = Trim(txtUserName.Text)
            m_sLoginPWD = Trim(txtPwd.Text)
            SysInfo.LoginWnd = True
            Me.Hide()
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns 1 if the file is missing, and 2 if General/ID is empty or not "Language", leaving
    ''' the designer captions. It returns 0 on any runtime error and -1 after success. Load ignores
    ''' the result.
    ''' </summary>
    Private Function ReadLanguageFile() As Integer
        On Error GoTo ErrorHandler
        ReadLanguageFile = -1

        If My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\language.ulv") Then
            Dim Language As String
            Language = My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath & "\language.ulv")
            Dim sString As String
            sString = FetchString(Language, "General", "ID", 1)
            If sString <> "" Then
                If Trim(sString) <> "Language" Then
                    Return 2
                End If
            Else
                Return 2
            End If

            ' Each caption falls back to an English default when its key yields an empty string.
            ' The title and labels are trimmed, but button texts are used as read.
            sString = FetchString(Language, "frmLogin", "Title", 1)
            If sString <> "" Then
                Me.Text = Trim(sString)
            Else
                Me.Text = "Login"
            End If
            ' m_sCameraHost must be set before the form loads. The prefix is added only when a valid
            ' language file exists.
            If SysInfo.LoginMode = 2 Then
                Me.Text = m_sCameraHost & "   " & Me.Text
            End If

            sString = FetchString(Language, "frmLogin", "lblUserName", 1)
            If sString <> "" Then
                Me.lblID.Text = Trim(sString)
            Else
                Me.lblID.Text = "UserName:"
            End If

            sString = FetchString(Language, "frmLogin", "lblPassword", 1)
            If sString <> "" Then
                Me.lblPassword.Text = Trim(sString)
            Else
                Me.lblPassword.Text = "Password:"
            End If

            sString = FetchString(Language, "frmLogin", "btnOK", 1)
            If sString <> "" Then
                Me.btnOK.Text = sString
            Else
                Me.btnOK.Text = "OK"
            End If

            sString = FetchString(Language, "frmLogin", "btnCancel", 1)
            If sString <> "" Then
                Me.btnCancel.Text = sString
            Else
                Me.btnCancel.Text = "Cancel"
            End If
        Else
            Return 1
        End If
        Exit Function

' Captions already applied before the error stay in place.
ErrorHandler:
        Return 0
    End Function

End Class
