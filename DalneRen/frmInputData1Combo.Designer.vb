<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInputData1Combo
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCombo1 = New System.Windows.Forms.Label
        Me.cboCombo1 = New System.Windows.Forms.ComboBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblCombo1.Name = "lblCombo1"
        Me.lblCombo1.Location = New System.Drawing.Point(12, 18)
        Me.lblCombo1.Size = New System.Drawing.Size(80, 20)
        Me.cboCombo1.Name = "cboCombo1"
        Me.cboCombo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCombo1.Location = New System.Drawing.Point(98, 15)
        Me.cboCombo1.Size = New System.Drawing.Size(200, 21)
        Me.cboCombo1.TabIndex = 0
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(142, 52)
        Me.cmdOK.Size = New System.Drawing.Size(75, 25)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(223, 52)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Hủy"
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(312, 90)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCombo1, Me.cboCombo1, Me.cmdOK, Me.cmdCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "frmInputData1Combo"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblCombo1 As System.Windows.Forms.Label
    Friend WithEvents cboCombo1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
