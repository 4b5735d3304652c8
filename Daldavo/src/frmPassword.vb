Public Class frmPassword

    ''' <summary>
    ''' Ends the modal dialog with OK, which only hides it, so the caller can still read the stored
    ''' values; the flag marks that OK was pressed, not that the credentials were checked.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        m_objCommon.General.g_PasswordValid = True
        m_objCommon.General.g_Password = txtPassWord.Text
        ' Only the login name is trimmed; the password is kept exactly as typed.
        m_objCommon.General.g_UserName = Trim(txtUserName.Text)
        m_objCommon.General.g_PasswordValid = True
        m_objForm.Password.DialogResult = DialogResult.OK
    End Sub

    Public Sub initForm()
        txtUserName.Text = ""
        txtPassWord.Text = ""
        txtUserName.Focus()
        m_objForm.Password.txtUserName.Focus()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        m_objCommon.General.g_PasswordValid = False
        m_objForm.Password.Close()
    End Sub

    Private Sub frmPassword_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        txtUserName.Focus()
    End Sub

    ''' <summary>
    ''' Closing the window any other way than OK counts as cancel.
    ''' </summary>
    Private Sub frmPassword_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If DialogResult <> DialogResult.OK Then m_objCommon.General.g_PasswordValid = False
    End Sub

    Private Sub txtUserName_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserName.GotFocus
        Dim txt As TextBox
        txt = CType(sender, TextBox)
        txt.SelectAll()
    End Sub

    Private Sub txtPassWord_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassWord.GotFocus
        Dim txt As TextBox
        txt = CType(sender, TextBox)
        txt.SelectAll()
    End Sub
End Class
