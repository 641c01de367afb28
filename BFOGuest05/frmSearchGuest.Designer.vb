<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchGuest
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblGuestName = New System.Windows.Forms.Label
        Me.txtGuestName = New System.Windows.Forms.TextBox
        Me.lblFistName = New System.Windows.Forms.Label
        Me.txtFistName = New System.Windows.Forms.TextBox
        Me.lblPhone = New System.Windows.Forms.Label
        Me.txtPhone = New System.Windows.Forms.TextBox
        Me.lblPassport = New System.Windows.Forms.Label
        Me.txtPassport = New System.Windows.Forms.TextBox
        Me.lblEmail = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.cmdSearch = New System.Windows.Forms.Button
        Me.lvGuest = New System.Windows.Forms.ListView
        Me.colGuestName = New System.Windows.Forms.ColumnHeader
        Me.colFistName = New System.Windows.Forms.ColumnHeader
        Me.colAgentCompany = New System.Windows.Forms.ColumnHeader
        Me.colGuestType = New System.Windows.Forms.ColumnHeader
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblGuestName.Name = "lblGuestName"
        Me.lblGuestName.Location = New System.Drawing.Point(12, 15)
        Me.lblGuestName.Size = New System.Drawing.Size(80, 20)
        Me.lblGuestName.Text = "Họ:"
        Me.txtGuestName.Name = "txtGuestName"
        Me.txtGuestName.Location = New System.Drawing.Point(95, 12)
        Me.txtGuestName.Size = New System.Drawing.Size(170, 20)
        Me.txtGuestName.TabIndex = 0
        Me.lblFistName.Name = "lblFistName"
        Me.lblFistName.Location = New System.Drawing.Point(285, 15)
        Me.lblFistName.Size = New System.Drawing.Size(80, 20)
        Me.lblFistName.Text = "Tên:"
        Me.txtFistName.Name = "txtFistName"
        Me.txtFistName.Location = New System.Drawing.Point(368, 12)
        Me.txtFistName.Size = New System.Drawing.Size(170, 20)
        Me.txtFistName.TabIndex = 1
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Location = New System.Drawing.Point(12, 43)
        Me.lblPhone.Size = New System.Drawing.Size(80, 20)
        Me.lblPhone.Text = "Điện thoại:"
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Location = New System.Drawing.Point(95, 40)
        Me.txtPhone.Size = New System.Drawing.Size(170, 20)
        Me.txtPhone.TabIndex = 2
        Me.lblPassport.Name = "lblPassport"
        Me.lblPassport.Location = New System.Drawing.Point(285, 43)
        Me.lblPassport.Size = New System.Drawing.Size(80, 20)
        Me.lblPassport.Text = "Hộ chiếu:"
        Me.txtPassport.Name = "txtPassport"
        Me.txtPassport.Location = New System.Drawing.Point(368, 40)
        Me.txtPassport.Size = New System.Drawing.Size(170, 20)
        Me.txtPassport.TabIndex = 3
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Location = New System.Drawing.Point(12, 71)
        Me.lblEmail.Size = New System.Drawing.Size(80, 20)
        Me.lblEmail.Text = "E-mail:"
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Location = New System.Drawing.Point(95, 68)
        Me.txtEmail.Size = New System.Drawing.Size(170, 20)
        Me.txtEmail.TabIndex = 4
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Location = New System.Drawing.Point(463, 66)
        Me.cmdSearch.Size = New System.Drawing.Size(75, 25)
        Me.cmdSearch.TabIndex = 5
        Me.cmdSearch.Text = "&Tìm"
        Me.colGuestName.Text = "Họ"
        Me.colGuestName.Width = 140
        Me.colFistName.Text = "Tên"
        Me.colFistName.Width = 120
        Me.colAgentCompany.Text = "Công ty / Đại lý"
        Me.colAgentCompany.Width = 160
        Me.colGuestType.Text = "Loại khách"
        Me.colGuestType.Width = 100
        Me.lvGuest.Name = "lvGuest"
        Me.lvGuest.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colGuestName, Me.colFistName, Me.colAgentCompany, Me.colGuestType})
        Me.lvGuest.View = System.Windows.Forms.View.Details
        Me.lvGuest.FullRowSelect = True
        Me.lvGuest.HideSelection = False
        Me.lvGuest.MultiSelect = False
        Me.lvGuest.Location = New System.Drawing.Point(12, 100)
        Me.lvGuest.Size = New System.Drawing.Size(526, 230)
        Me.lvGuest.TabIndex = 6
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Location = New System.Drawing.Point(382, 340)
        Me.cmdOK.Size = New System.Drawing.Size(75, 25)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "OK"
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(463, 340)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "&Bỏ qua"
        Me.AcceptButton = Me.cmdSearch
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(550, 377)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblGuestName, Me.txtGuestName, Me.lblFistName, Me.txtFistName, Me.lblPhone, Me.txtPhone, Me.lblPassport, Me.txtPassport, Me.lblEmail, Me.txtEmail, Me.cmdSearch, Me.lvGuest, Me.cmdOK, Me.cmdCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "frmSearchGuest"
        Me.Text = "Tìm khách"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents lblGuestName As System.Windows.Forms.Label
    Friend WithEvents txtGuestName As System.Windows.Forms.TextBox
    Friend WithEvents lblFistName As System.Windows.Forms.Label
    Friend WithEvents txtFistName As System.Windows.Forms.TextBox
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents lblPassport As System.Windows.Forms.Label
    Friend WithEvents txtPassport As System.Windows.Forms.TextBox
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents lvGuest As System.Windows.Forms.ListView
    Friend WithEvents colGuestName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFistName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAgentCompany As System.Windows.Forms.ColumnHeader
    Friend WithEvents colGuestType As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
