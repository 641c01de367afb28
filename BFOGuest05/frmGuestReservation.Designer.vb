<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGuestReservation
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTitles = New System.Windows.Forms.Label
        Me.cboTitles = New System.Windows.Forms.ComboBox
        Me.lblGuestName = New System.Windows.Forms.Label
        Me.txtGuestName = New System.Windows.Forms.TextBox
        Me.lblFistName = New System.Windows.Forms.Label
        Me.txtFistName = New System.Windows.Forms.TextBox
        Me.lblAdress = New System.Windows.Forms.Label
        Me.txtAdress = New System.Windows.Forms.TextBox
        Me.lblCity = New System.Windows.Forms.Label
        Me.txtCity = New System.Windows.Forms.TextBox
        Me.lblPhone = New System.Windows.Forms.Label
        Me.txtPhone = New System.Windows.Forms.TextBox
        Me.lblCountry = New System.Windows.Forms.Label
        Me.cboCountry = New System.Windows.Forms.ComboBox
        Me.lblGuestType = New System.Windows.Forms.Label
        Me.cboGuestType = New System.Windows.Forms.ComboBox
        Me.lblSource = New System.Windows.Forms.Label
        Me.cboSource = New System.Windows.Forms.ComboBox
        Me.lblAgent = New System.Windows.Forms.Label
        Me.cboAgent = New System.Windows.Forms.ComboBox
        Me.lblCompany = New System.Windows.Forms.Label
        Me.cboCompany = New System.Windows.Forms.ComboBox
        Me.lblGroupsGuest = New System.Windows.Forms.Label
        Me.txtGroupsGuest = New System.Windows.Forms.TextBox
        Me.lblFlagType = New System.Windows.Forms.Label
        Me.txtFlagType = New System.Windows.Forms.TextBox
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblTitles.Name = "lblTitles"
        Me.lblTitles.Location = New System.Drawing.Point(12, 15)
        Me.lblTitles.Size = New System.Drawing.Size(85, 20)
        Me.lblTitles.Text = "Danh xưng:"
        Me.cboTitles.Name = "cboTitles"
        Me.cboTitles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTitles.Location = New System.Drawing.Point(100, 12)
        Me.cboTitles.Size = New System.Drawing.Size(200, 21)
        Me.cboTitles.TabIndex = 0
        Me.lblGuestName.Name = "lblGuestName"
        Me.lblGuestName.Location = New System.Drawing.Point(12, 43)
        Me.lblGuestName.Size = New System.Drawing.Size(85, 20)
        Me.lblGuestName.Text = "Họ:"
        Me.txtGuestName.Name = "txtGuestName"
        Me.txtGuestName.Location = New System.Drawing.Point(100, 40)
        Me.txtGuestName.Size = New System.Drawing.Size(200, 20)
        Me.txtGuestName.TabIndex = 1
        Me.lblFistName.Name = "lblFistName"
        Me.lblFistName.Location = New System.Drawing.Point(12, 71)
        Me.lblFistName.Size = New System.Drawing.Size(85, 20)
        Me.lblFistName.Text = "Tên:"
        Me.txtFistName.Name = "txtFistName"
        Me.txtFistName.Location = New System.Drawing.Point(100, 68)
        Me.txtFistName.Size = New System.Drawing.Size(200, 20)
        Me.txtFistName.TabIndex = 2
        Me.lblAdress.Name = "lblAdress"
        Me.lblAdress.Location = New System.Drawing.Point(12, 99)
        Me.lblAdress.Size = New System.Drawing.Size(85, 20)
        Me.lblAdress.Text = "Địa chỉ:"
        Me.txtAdress.Name = "txtAdress"
        Me.txtAdress.Location = New System.Drawing.Point(100, 96)
        Me.txtAdress.Size = New System.Drawing.Size(200, 20)
        Me.txtAdress.TabIndex = 3
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Location = New System.Drawing.Point(12, 127)
        Me.lblCity.Size = New System.Drawing.Size(85, 20)
        Me.lblCity.Text = "Thành phố:"
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Location = New System.Drawing.Point(100, 124)
        Me.txtCity.Size = New System.Drawing.Size(200, 20)
        Me.txtCity.TabIndex = 4
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Location = New System.Drawing.Point(12, 155)
        Me.lblPhone.Size = New System.Drawing.Size(85, 20)
        Me.lblPhone.Text = "Điện thoại:"
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Location = New System.Drawing.Point(100, 152)
        Me.txtPhone.Size = New System.Drawing.Size(200, 20)
        Me.txtPhone.TabIndex = 5
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Location = New System.Drawing.Point(12, 183)
        Me.lblCountry.Size = New System.Drawing.Size(85, 20)
        Me.lblCountry.Text = "Quốc gia:"
        Me.cboCountry.Name = "cboCountry"
        Me.cboCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCountry.Location = New System.Drawing.Point(100, 180)
        Me.cboCountry.Size = New System.Drawing.Size(200, 21)
        Me.cboCountry.TabIndex = 6
        Me.lblGuestType.Name = "lblGuestType"
        Me.lblGuestType.Location = New System.Drawing.Point(320, 15)
        Me.lblGuestType.Size = New System.Drawing.Size(85, 20)
        Me.lblGuestType.Text = "Loại khách:"
        Me.cboGuestType.Name = "cboGuestType"
        Me.cboGuestType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGuestType.Location = New System.Drawing.Point(408, 12)
        Me.cboGuestType.Size = New System.Drawing.Size(200, 21)
        Me.cboGuestType.TabIndex = 7
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Location = New System.Drawing.Point(320, 43)
        Me.lblSource.Size = New System.Drawing.Size(85, 20)
        Me.lblSource.Text = "Nguồn khách:"
        Me.cboSource.Name = "cboSource"
        Me.cboSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSource.Location = New System.Drawing.Point(408, 40)
        Me.cboSource.Size = New System.Drawing.Size(200, 21)
        Me.cboSource.TabIndex = 8
        Me.lblAgent.Name = "lblAgent"
        Me.lblAgent.Location = New System.Drawing.Point(320, 71)
        Me.lblAgent.Size = New System.Drawing.Size(85, 20)
        Me.lblAgent.Text = "Đại lý:"
        Me.cboAgent.Name = "cboAgent"
        Me.cboAgent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAgent.Location = New System.Drawing.Point(408, 68)
        Me.cboAgent.Size = New System.Drawing.Size(200, 21)
        Me.cboAgent.TabIndex = 9
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Location = New System.Drawing.Point(320, 99)
        Me.lblCompany.Size = New System.Drawing.Size(85, 20)
        Me.lblCompany.Text = "Công ty:"
        Me.cboCompany.Name = "cboCompany"
        Me.cboCompany.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCompany.Location = New System.Drawing.Point(408, 96)
        Me.cboCompany.Size = New System.Drawing.Size(200, 21)
        Me.cboCompany.TabIndex = 10
        Me.lblGroupsGuest.Name = "lblGroupsGuest"
        Me.lblGroupsGuest.Location = New System.Drawing.Point(320, 127)
        Me.lblGroupsGuest.Size = New System.Drawing.Size(85, 20)
        Me.lblGroupsGuest.Text = "Nhóm khách:"
        Me.txtGroupsGuest.Name = "txtGroupsGuest"
        Me.txtGroupsGuest.Location = New System.Drawing.Point(408, 124)
        Me.txtGroupsGuest.Size = New System.Drawing.Size(200, 20)
        Me.txtGroupsGuest.TabIndex = 11
        Me.lblFlagType.Name = "lblFlagType"
        Me.lblFlagType.Location = New System.Drawing.Point(320, 155)
        Me.lblFlagType.Size = New System.Drawing.Size(85, 20)
        Me.lblFlagType.Text = "Đánh dấu:"
        Me.txtFlagType.Name = "txtFlagType"
        Me.txtFlagType.Location = New System.Drawing.Point(408, 152)
        Me.txtFlagType.Size = New System.Drawing.Size(200, 20)
        Me.txtFlagType.TabIndex = 12
        ' Printing and entering guests in a row are not jobs of this dialog: both buttons stay hidden.
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Visible = False
        Me.cmdPrint.Location = New System.Drawing.Point(12, 220)
        Me.cmdPrint.Size = New System.Drawing.Size(75, 25)
        Me.cmdPrint.Text = "&In"
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Visible = False
        Me.cmdNone.Location = New System.Drawing.Point(93, 220)
        Me.cmdNone.Size = New System.Drawing.Size(75, 25)
        Me.cmdNone.Text = "&Dừng"
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Location = New System.Drawing.Point(452, 220)
        Me.cmdOK.Size = New System.Drawing.Size(75, 25)
        Me.cmdOK.TabIndex = 13
        Me.cmdOK.Text = "OK"
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(533, 220)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 14
        Me.cmdCancel.Text = "&Bỏ qua"
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(620, 257)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblTitles, Me.cboTitles, Me.lblGuestName, Me.txtGuestName, Me.lblFistName, Me.txtFistName, Me.lblAdress, Me.txtAdress, Me.lblCity, Me.txtCity, Me.lblPhone, Me.txtPhone, Me.lblCountry, Me.cboCountry, Me.lblGuestType, Me.cboGuestType, Me.lblSource, Me.cboSource, Me.lblAgent, Me.cboAgent, Me.lblCompany, Me.cboCompany, Me.lblGroupsGuest, Me.txtGroupsGuest, Me.lblFlagType, Me.txtFlagType, Me.cmdPrint, Me.cmdNone, Me.cmdOK, Me.cmdCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "frmGuestReservation"
        Me.Text = "Khách đặt phòng"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Public WithEvents lblTitles As System.Windows.Forms.Label
    Public WithEvents cboTitles As System.Windows.Forms.ComboBox
    Public WithEvents lblGuestName As System.Windows.Forms.Label
    Public WithEvents txtGuestName As System.Windows.Forms.TextBox
    Public WithEvents lblFistName As System.Windows.Forms.Label
    Public WithEvents txtFistName As System.Windows.Forms.TextBox
    Public WithEvents lblAdress As System.Windows.Forms.Label
    Public WithEvents txtAdress As System.Windows.Forms.TextBox
    Public WithEvents lblCity As System.Windows.Forms.Label
    Public WithEvents txtCity As System.Windows.Forms.TextBox
    Public WithEvents lblPhone As System.Windows.Forms.Label
    Public WithEvents txtPhone As System.Windows.Forms.TextBox
    Public WithEvents lblCountry As System.Windows.Forms.Label
    Public WithEvents cboCountry As System.Windows.Forms.ComboBox
    Public WithEvents lblGuestType As System.Windows.Forms.Label
    Public WithEvents cboGuestType As System.Windows.Forms.ComboBox
    Public WithEvents lblSource As System.Windows.Forms.Label
    Public WithEvents cboSource As System.Windows.Forms.ComboBox
    Public WithEvents lblAgent As System.Windows.Forms.Label
    Public WithEvents cboAgent As System.Windows.Forms.ComboBox
    Public WithEvents lblCompany As System.Windows.Forms.Label
    Public WithEvents cboCompany As System.Windows.Forms.ComboBox
    Public WithEvents lblGroupsGuest As System.Windows.Forms.Label
    Public WithEvents txtGroupsGuest As System.Windows.Forms.TextBox
    Public WithEvents lblFlagType As System.Windows.Forms.Label
    Public WithEvents txtFlagType As System.Windows.Forms.TextBox
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
End Class
