''' <summary>
''' A modal password-change dialog that checks the entered old password against the stored hash,
''' requires the new password to be typed twice identically, and returns DialogResult.OK only when
''' every check passes. The caller sets OLD_PASSWORD, IsNotCheckOldPassword and mvarCheckCode before
''' showing the form. When mvarCheckCode is "1", Load and Shown switch on POS mode through chkPOS,
''' which limits both new-password boxes to 4 characters and rejects keys that IsNumber does not
''' accept. The OK button stays disabled until both new-password boxes hold non-blank text.
''' </summary>
Public Class frmChangePass
    Public OLD_PASSWORD As String
    Public IsNotCheckOldPassword As Boolean = False
    Public mvarCheckCode As String

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim mCrypto As New BSSymmCrypto
        ' The pair BSNguoiDung stores the password's hash with.
        Dim s_PassWordCode1 As String = "<MD5_ENCODE_KEY>"
        Dim s_PassWordCode2 As String = "<MD5_CODE_KEY>"
        ' The old password is hashed with the same key pair and compared as a string with
        ' OLD_PASSWORD. Setting IsNotCheckOldPassword skips this check, so any old-password text
        ' is accepted.
        If Not IsNotCheckOldPassword AndAlso mCrypto.EncryptingMd5(txtOldPassWord.Text, s_PassWordCode1, s_PassWordCode2) <> OLD_PASSWORD Then
            MessageBox.Show("The Old Password You Typed Do Not Match", "Change Password", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The comparison is exact, so "abc" and "abc " do not match, even though blank-only input
        ' is already blocked by the OK button's enabled state.
        If txtNewPassword.Text <> txtNewPasswordConfirm.Text Then
            MessageBox.Show("The New Password You Typed Do Not Match", "Change Password", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim S As String = txtNewPassword.Text
        Try
            ' The hash result is not used here; a new password is rejected only if hashing it
            ' throws.
            mCrypto.EncryptingMd5(S, s_PassWordCode1, s_PassWordCode2)
        Catch ex As Exception
            MessageBox.Show("Invalid The New Password!", "Change Password", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub txtGotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOldPassWord.GotFocus, txtNewPassword.GotFocus, txtNewPasswordConfirm.GotFocus
        Dim tb As TextBox
        tb = CType(sender, TextBox)
        mLib.SelectTextBox(tb)
    End Sub

    Private Sub frmLog_In_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Pressing Enter moves focus to the next control by simulating Tab instead of submitting
        ' the form.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtNewPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNewPassword.TextChanged, txtNewPasswordConfirm.TextChanged
        ' Whitespace-only input counts as empty, so "  " in either box keeps OK disabled.
        cmdOk.Enabled = (txtNewPassword.Text.Trim <> "") And (txtNewPasswordConfirm.Text.Trim <> "")
    End Sub

    Private Sub txtNewPassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewPassword.KeyPress
        If chkPOS.Checked Then
            ' In POS mode, any key that IsNumber does not accept is swallowed before it reaches
            ' the box.
            If Not BLData60.BNHDataLibrary.IsNumber(e) Then e.Handled = True
            ttipPassword.SetToolTip(txtNewPassword, "Password has only 4 numbers")
        End If
    End Sub

    Private Sub txtNewPasswordConfirm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewPasswordConfirm.KeyPress
        If chkPOS.Checked Then
            If Not BLData60.BNHDataLibrary.IsNumber(e) Then e.Handled = True
            ttipPassword.SetToolTip(txtNewPasswordConfirm, "Password has only 4 numbers")
        End If
    End Sub

    Private Sub chkPOS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPOS.CheckedChanged
        If chkPOS.Checked Then
            txtNewPassword.MaxLength = 4
            txtNewPasswordConfirm.MaxLength = 4
        Else
            txtNewPassword.MaxLength = 140
            txtNewPasswordConfirm.MaxLength = 140
        End If
    End Sub

    Private Sub frmChangePass_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Changing chkPOS.Checked also raises CheckedChanged, which sets the same lengths. Shown
        ' repeats this block so that a mode set after Load still applies.
        If mvarCheckCode = "1" Then
            chkPOS.Checked = True
            txtNewPassword.MaxLength = 4
            txtNewPasswordConfirm.MaxLength = 4
        Else
            chkPOS.Checked = False
            txtNewPassword.MaxLength = 140
            txtNewPasswordConfirm.MaxLength = 140
        End If

    End Sub

    Private Sub frmChangePass_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If mvarCheckCode = "1" Then
            chkPOS.Checked = True
            txtNewPassword.MaxLength = 4
            txtNewPasswordConfirm.MaxLength = 4
        Else
            chkPOS.Checked = False
            txtNewPassword.MaxLength = 140
            txtNewPasswordConfirm.MaxLength = 140
        End If

    End Sub
End Class
