<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangePass
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangePass))
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.txtOldPassWord = New System.Windows.Forms.TextBox()
        Me.txtNewPassword = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.txtNewPasswordConfirm = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ttipPassword = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkPOS = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'lblUserName
        '
        resources.ApplyResources(Me.lblUserName, "lblUserName")
        Me.lblUserName.Name = "lblUserName"
        Me.ttipPassword.SetToolTip(Me.lblUserName, resources.GetString("lblUserName.ToolTip"))
        '
        'txtOldPassWord
        '
        resources.ApplyResources(Me.txtOldPassWord, "txtOldPassWord")
        Me.txtOldPassWord.Name = "txtOldPassWord"
        Me.ttipPassword.SetToolTip(Me.txtOldPassWord, resources.GetString("txtOldPassWord.ToolTip"))
        '
        'txtNewPassword
        '
        resources.ApplyResources(Me.txtNewPassword, "txtNewPassword")
        Me.txtNewPassword.Name = "txtNewPassword"
        Me.ttipPassword.SetToolTip(Me.txtNewPassword, resources.GetString("txtNewPassword.ToolTip"))
        '
        'lblPassword
        '
        resources.ApplyResources(Me.lblPassword, "lblPassword")
        Me.lblPassword.Name = "lblPassword"
        Me.ttipPassword.SetToolTip(Me.lblPassword, resources.GetString("lblPassword.ToolTip"))
        '
        'cmdCancel
        '
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Name = "cmdCancel"
        Me.ttipPassword.SetToolTip(Me.cmdCancel, resources.GetString("cmdCancel.ToolTip"))
        '
        'cmdOk
        '
        resources.ApplyResources(Me.cmdOk, "cmdOk")
        Me.cmdOk.Name = "cmdOk"
        Me.ttipPassword.SetToolTip(Me.cmdOk, resources.GetString("cmdOk.ToolTip"))
        '
        'txtNewPasswordConfirm
        '
        resources.ApplyResources(Me.txtNewPasswordConfirm, "txtNewPasswordConfirm")
        Me.txtNewPasswordConfirm.Name = "txtNewPasswordConfirm"
        Me.ttipPassword.SetToolTip(Me.txtNewPasswordConfirm, resources.GetString("txtNewPasswordConfirm.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.ttipPassword.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'chkPOS
        '
        resources.ApplyResources(Me.chkPOS, "chkPOS")
        Me.chkPOS.Checked = True
        Me.chkPOS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPOS.Name = "chkPOS"
        Me.ttipPassword.SetToolTip(Me.chkPOS, resources.GetString("chkPOS.ToolTip"))
        Me.chkPOS.UseVisualStyleBackColor = True
        '
        'frmChangePass
        '
        Me.AcceptButton = Me.cmdOk
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.chkPOS)
        Me.Controls.Add(Me.txtNewPasswordConfirm)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.txtNewPassword)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.txtOldPassWord)
        Me.Controls.Add(Me.lblUserName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangePass"
        Me.ttipPassword.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents lblUserName As System.Windows.Forms.Label
	Friend WithEvents lblPassword As System.Windows.Forms.Label
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	Friend WithEvents cmdOk As System.Windows.Forms.Button
	Friend WithEvents txtOldPassWord As System.Windows.Forms.TextBox
	Friend WithEvents txtNewPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtNewPasswordConfirm As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ttipPassword As System.Windows.Forms.ToolTip
    Public WithEvents chkPOS As System.Windows.Forms.CheckBox
#End Region

End Class
