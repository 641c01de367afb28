<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaTenParent
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblParentCaption = New System.Windows.Forms.Label
        Me.lblParent = New System.Windows.Forms.Label
        Me.lblMa = New System.Windows.Forms.Label
        Me.txtMa = New System.Windows.Forms.TextBox
        Me.lblTen = New System.Windows.Forms.Label
        Me.txtTen = New System.Windows.Forms.TextBox
        Me.lblGhiChu = New System.Windows.Forms.Label
        Me.txtGhiChu = New System.Windows.Forms.TextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblParentCaption.Name = "lblParentCaption"
        Me.lblParentCaption.Location = New System.Drawing.Point(12, 15)
        Me.lblParentCaption.Size = New System.Drawing.Size(80, 20)
        Me.lblParentCaption.Text = "Thuộc:"
        Me.lblParent.Name = "lblParent"
        Me.lblParent.Location = New System.Drawing.Point(100, 15)
        Me.lblParent.Size = New System.Drawing.Size(260, 20)
        Me.lblMa.Name = "lblMa"
        Me.lblMa.Location = New System.Drawing.Point(12, 45)
        Me.lblMa.Size = New System.Drawing.Size(80, 20)
        Me.lblMa.Text = "Mã:"
        Me.txtMa.Name = "txtMa"
        Me.txtMa.Location = New System.Drawing.Point(100, 42)
        Me.txtMa.Size = New System.Drawing.Size(260, 20)
        Me.txtMa.TabIndex = 0
        Me.lblTen.Name = "lblTen"
        Me.lblTen.Location = New System.Drawing.Point(12, 75)
        Me.lblTen.Size = New System.Drawing.Size(80, 20)
        Me.lblTen.Text = "Tên:"
        Me.txtTen.Name = "txtTen"
        Me.txtTen.Location = New System.Drawing.Point(100, 72)
        Me.txtTen.Size = New System.Drawing.Size(260, 20)
        Me.txtTen.TabIndex = 1
        Me.lblGhiChu.Name = "lblGhiChu"
        Me.lblGhiChu.Location = New System.Drawing.Point(12, 105)
        Me.lblGhiChu.Size = New System.Drawing.Size(80, 20)
        Me.lblGhiChu.Text = "Ghi chú:"
        Me.txtGhiChu.Name = "txtGhiChu"
        Me.txtGhiChu.Location = New System.Drawing.Point(100, 102)
        Me.txtGhiChu.Size = New System.Drawing.Size(260, 20)
        Me.txtGhiChu.TabIndex = 2
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Enabled = False
        Me.cmdOK.Location = New System.Drawing.Point(204, 140)
        Me.cmdOK.Size = New System.Drawing.Size(75, 25)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(285, 140)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Đóng"
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(375, 180)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblParentCaption, Me.lblParent, Me.lblMa, Me.txtMa, Me.lblTen, Me.txtTen, Me.lblGhiChu, Me.txtGhiChu, Me.cmdOK, Me.cmdCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "frmMaTenParent"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents lblParentCaption As System.Windows.Forms.Label
    Friend WithEvents lblParent As System.Windows.Forms.Label
    Friend WithEvents lblMa As System.Windows.Forms.Label
    Friend WithEvents txtMa As System.Windows.Forms.TextBox
    Friend WithEvents lblTen As System.Windows.Forms.Label
    Friend WithEvents txtTen As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Friend WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
