<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPhanQuyenNguoiDung
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents treeUser As System.Windows.Forms.TreeView
    Public WithEvents lvQuyen As System.Windows.Forms.ListView
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.treeUser = New System.Windows.Forms.TreeView
        Me.lvQuyen = New System.Windows.Forms.ListView
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'treeUser
        '
        Me.treeUser.CheckBoxes = True
        Me.treeUser.Location = New System.Drawing.Point(1, 1)
        Me.treeUser.Name = "treeUser"
        Me.treeUser.Size = New System.Drawing.Size(254, 471)
        Me.treeUser.TabIndex = 0
        '
        'lvQuyen
        '
        Me.lvQuyen.FullRowSelect = True
        Me.lvQuyen.GridLines = True
        Me.lvQuyen.Location = New System.Drawing.Point(261, 1)
        Me.lvQuyen.Name = "lvQuyen"
        Me.lvQuyen.Size = New System.Drawing.Size(547, 471)
        Me.lvQuyen.TabIndex = 42
        Me.lvQuyen.UseCompatibleStateImageBehavior = False
        Me.lvQuyen.View = System.Windows.Forms.View.Details
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(728, 478)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 44
        Me.cmdCancel.Text = "&Dừng"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(640, 478)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 43
        Me.cmdOk.Text = "&Nhận"
        '
        'cmdNone
        '
        Me.cmdNone.Location = New System.Drawing.Point(554, 478)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.TabIndex = 45
        Me.cmdNone.Text = "Dừng 1"
        '
        'frmPhanQuyenNguoiDung
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.ClientSize = New System.Drawing.Size(811, 509)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.lvQuyen)
        Me.Controls.Add(Me.treeUser)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPhanQuyenNguoiDung"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmPhanQuyenNguoiDung"
        Me.ResumeLayout(False)
    End Sub
End Class
