''' <summary>
''' Modal dialog that adds one camera: a camera found by the device search, or one typed in. OK
''' hands the camera to frmMain.AddCameraIntoList through TmpCamInfo.
''' </summary>
Public Class frmAddCamera

    Private Sub frmAddCamera_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Search()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Search()
    End Sub

    Private Sub Search()
        lvDevice.Items.Clear()
        btnSearch.Enabled = False
        frmMain.SearchObj.Search()
    End Sub

    ''' <summary>
    ''' One camera's answer to the search, in key=value lines like the camera's parameter list.
    ''' </summary>
    Public Sub SearchObj_FoundDevice(ByVal param As String)
        Dim sLine As String
        Dim iPos As Integer
        Dim oItem As ListViewItem = lvDevice.Items.Add("")

        oItem.SubItems.AddRange(New String() {"", "", ""})
        For Each sLine In param.Split(New Char() {Chr(13), Chr(10)}, StringSplitOptions.RemoveEmptyEntries)
            iPos = sLine.IndexOf("=")
            If iPos > 0 Then
                Select Case sLine.Substring(0, iPos).ToUpper
                    Case "IP"
                        oItem.SubItems(0).Text = sLine.Substring(iPos + 1)
                    Case "PORT"
                        oItem.SubItems(1).Text = sLine.Substring(iPos + 1)
                    Case "SERVERNAME"
                        oItem.SubItems(2).Text = TextEncode(sLine.Substring(iPos + 1))
                    Case "MACADDRESS"
                        oItem.SubItems(3).Text = sLine.Substring(iPos + 1)
                End Select
            End If
        Next
    End Sub

    Public Sub SearchObj_FoundComplete()
        btnSearch.Enabled = True
    End Sub

    Private Sub lvDevice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvDevice.SelectedIndexChanged
        If lvDevice.SelectedItems.Count > 0 Then
            txtHost.Text = lvDevice.SelectedItems(0).Text
            txtPort.Text = lvDevice.SelectedItems(0).SubItems(1).Text
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim iRet As Integer

        If Trim(txtHost.Text) = "" Then
            MsgBox(m_sMessage(MSG_ERR_TONEWCAMERA), MsgBoxStyle.Exclamation)
            txtHost.Focus()
            Exit Sub
        End If
        TmpCamInfo.RemoteHost = Trim(txtHost.Text)
        TmpCamInfo.Port = Val(txtPort.Text)
        TmpCamInfo.UserName = Trim(txtUserName.Text)
        TmpCamInfo.Password = Trim(txtPassword.Text)
        TmpCamInfo.MacAddress = ""
        TmpCamInfo.Name = ""

        Me.Cursor = Cursors.WaitCursor
        iRet = frmMain.CamTest.Test(TmpCamInfo.RemoteHost, TmpCamInfo.Port, TmpCamInfo.UserName, TmpCamInfo.Password)
        Me.Cursor = Cursors.Default
        ' A camera that refuses the login is still added: it shows Unauthorized, and Refresh asks
        ' for its login.
        If iRet <> -1 And iRet <> 401 Then
            MsgBox(m_sMessage(MSG_ERR_TONEWCAMERA), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        frmMain.AddCameraIntoList()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The next showing starts with a new form, and so with a new search.
    ''' </summary>
    Private Sub frmAddCamera_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub
End Class
