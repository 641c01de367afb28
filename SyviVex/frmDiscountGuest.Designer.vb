Partial Class frmDiscountGuest
#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOk = New System.Windows.Forms.Button
		Me.cmdNone = New System.Windows.Forms.Button
		Me.cmdPrint = New System.Windows.Forms.Button
		Me.lblGuest = New System.Windows.Forms.Label
		Me.cboGuest = New System.Windows.Forms.ComboBox
		Me.lblNgayThang = New System.Windows.Forms.Label
		Me.txtNgayThang = New System.Windows.Forms.TextBox
		Me.lblDiscountFB = New System.Windows.Forms.Label
		Me.txtDiscountFB = New System.Windows.Forms.TextBox
		Me.lblDiscountRoom = New System.Windows.Forms.Label
		Me.txtDiscountRoom = New System.Windows.Forms.TextBox
		Me.lblDiscountMiniBar = New System.Windows.Forms.Label
		Me.txtDiscountMiniBar = New System.Windows.Forms.TextBox
		Me.lblDiscountLaundry = New System.Windows.Forms.Label
		Me.txtDiscountLaundry = New System.Windows.Forms.TextBox
		Me.lblDiscountOtherSerices = New System.Windows.Forms.Label
		Me.txtDiscountOtherSerices = New System.Windows.Forms.TextBox
		Me.lblNguoiDung = New System.Windows.Forms.Label
		Me.cboNguoiDung = New System.Windows.Forms.ComboBox
		Me.lblCapDo = New System.Windows.Forms.Label
		Me.txtCapDo = New System.Windows.Forms.TextBox
		Me.lblTGTN = New System.Windows.Forms.Label
		Me.txtTGTN = New System.Windows.Forms.TextBox
		Me.lblFlagType = New System.Windows.Forms.Label
		Me.txtFlagType = New System.Windows.Forms.TextBox
		Me.lblStatus = New System.Windows.Forms.Label
		Me.txtStatus = New System.Windows.Forms.TextBox
		Me.lblGhiChu = New System.Windows.Forms.Label
		Me.txtGhiChu = New System.Windows.Forms.TextBox
		Me.SuspendLayout()
		'
		'cmdCancel
		'
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Location = New System.Drawing.Point(396, 219)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
		Me.cmdCancel.TabIndex = 5
		Me.cmdCancel.Text = "&Bỏ qua"
		'
		'cmdOk
		'
		Me.cmdOk.Location = New System.Drawing.Point(317, 219)
		Me.cmdOk.Name = "cmdOk"
		Me.cmdOk.Size = New System.Drawing.Size(80, 25)
		Me.cmdOk.TabIndex = 4
		Me.cmdOk.Text = "&Nhận"
		'
		'cmdNone
		'
		Me.cmdNone.Location = New System.Drawing.Point(472, 219)
		Me.cmdNone.Name = "cmdNone"
		Me.cmdNone.Size = New System.Drawing.Size(80, 25)
		Me.cmdNone.TabIndex = 16
		Me.cmdNone.Text = "&Đồng ý"
		'
		'cmdPrint
		'
		Me.cmdPrint.Location = New System.Drawing.Point(12, 219)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
		Me.cmdPrint.TabIndex = 17
		Me.cmdPrint.Text = "&In"
		'
		'lblGuest
		'
		Me.lblGuest.AutoSize = True
		Me.lblGuest.Location = New System.Drawing.Point(12, 17)
		Me.lblGuest.Name = "lblGuest"
		Me.lblGuest.Size = New System.Drawing.Size(46, 17)
		Me.lblGuest.TabIndex = 3
		Me.lblGuest.Text = "Guest"
		'
		'cboGuest
		'
		Me.cboGuest.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboGuest.Location = New System.Drawing.Point(170, 15)
		Me.cboGuest.Name = "cboGuest"
		Me.cboGuest.Size = New System.Drawing.Size(160, 24)
		Me.cboGuest.TabIndex = 2
		'
		'lblNgayThang
		'
		Me.lblNgayThang.AutoSize = True
		Me.lblNgayThang.Location = New System.Drawing.Point(12, 45)
		Me.lblNgayThang.Name = "lblNgayThang"
		Me.lblNgayThang.Size = New System.Drawing.Size(82, 17)
		Me.lblNgayThang.TabIndex = 4
		Me.lblNgayThang.Text = "NgayThang"
		'
		'txtNgayThang
		'
		Me.txtNgayThang.Location = New System.Drawing.Point(170, 43)
		Me.txtNgayThang.MaxLength = 15
		Me.txtNgayThang.Name = "txtNgayThang"
		Me.txtNgayThang.Size = New System.Drawing.Size(116, 23)
		Me.txtNgayThang.TabIndex = 3
		Me.txtNgayThang.Text = "txtNgayThang"
		'
		'lblDiscountFB
		'
		Me.lblDiscountFB.AutoSize = True
		Me.lblDiscountFB.Location = New System.Drawing.Point(12, 73)
		Me.lblDiscountFB.Name = "lblDiscountFB"
		Me.lblDiscountFB.Size = New System.Drawing.Size(80, 17)
		Me.lblDiscountFB.TabIndex = 5
		Me.lblDiscountFB.Text = "DiscountFB"
		'
		'txtDiscountFB
		'
		Me.txtDiscountFB.Location = New System.Drawing.Point(170, 71)
		Me.txtDiscountFB.MaxLength = 30
		Me.txtDiscountFB.Name = "txtDiscountFB"
		Me.txtDiscountFB.Size = New System.Drawing.Size(116, 23)
		Me.txtDiscountFB.TabIndex = 4
		Me.txtDiscountFB.Text = "txtDiscountFB"
		Me.txtDiscountFB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblDiscountRoom
		'
		Me.lblDiscountRoom.AutoSize = True
		Me.lblDiscountRoom.Location = New System.Drawing.Point(12, 101)
		Me.lblDiscountRoom.Name = "lblDiscountRoom"
		Me.lblDiscountRoom.Size = New System.Drawing.Size(100, 17)
		Me.lblDiscountRoom.TabIndex = 6
		Me.lblDiscountRoom.Text = "DiscountRoom"
		'
		'txtDiscountRoom
		'
		Me.txtDiscountRoom.Location = New System.Drawing.Point(170, 99)
		Me.txtDiscountRoom.MaxLength = 30
		Me.txtDiscountRoom.Name = "txtDiscountRoom"
		Me.txtDiscountRoom.Size = New System.Drawing.Size(116, 23)
		Me.txtDiscountRoom.TabIndex = 5
		Me.txtDiscountRoom.Text = "txtDiscountRoom"
		Me.txtDiscountRoom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblDiscountMiniBar
		'
		Me.lblDiscountMiniBar.AutoSize = True
		Me.lblDiscountMiniBar.Location = New System.Drawing.Point(12, 129)
		Me.lblDiscountMiniBar.Name = "lblDiscountMiniBar"
		Me.lblDiscountMiniBar.Size = New System.Drawing.Size(110, 17)
		Me.lblDiscountMiniBar.TabIndex = 7
		Me.lblDiscountMiniBar.Text = "DiscountMiniBar"
		'
		'txtDiscountMiniBar
		'
		Me.txtDiscountMiniBar.Location = New System.Drawing.Point(170, 127)
		Me.txtDiscountMiniBar.MaxLength = 30
		Me.txtDiscountMiniBar.Name = "txtDiscountMiniBar"
		Me.txtDiscountMiniBar.Size = New System.Drawing.Size(116, 23)
		Me.txtDiscountMiniBar.TabIndex = 6
		Me.txtDiscountMiniBar.Text = "txtDiscountMiniBar"
		Me.txtDiscountMiniBar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblDiscountLaundry
		'
		Me.lblDiscountLaundry.AutoSize = True
		Me.lblDiscountLaundry.Location = New System.Drawing.Point(12, 157)
		Me.lblDiscountLaundry.Name = "lblDiscountLaundry"
		Me.lblDiscountLaundry.Size = New System.Drawing.Size(115, 17)
		Me.lblDiscountLaundry.TabIndex = 8
		Me.lblDiscountLaundry.Text = "DiscountLaundry"
		'
		'txtDiscountLaundry
		'
		Me.txtDiscountLaundry.Location = New System.Drawing.Point(170, 155)
		Me.txtDiscountLaundry.MaxLength = 30
		Me.txtDiscountLaundry.Name = "txtDiscountLaundry"
		Me.txtDiscountLaundry.Size = New System.Drawing.Size(116, 23)
		Me.txtDiscountLaundry.TabIndex = 7
		Me.txtDiscountLaundry.Text = "txtDiscountLaundry"
		Me.txtDiscountLaundry.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblDiscountOtherSerices
		'
		Me.lblDiscountOtherSerices.AutoSize = True
		Me.lblDiscountOtherSerices.Location = New System.Drawing.Point(12, 185)
		Me.lblDiscountOtherSerices.Name = "lblDiscountOtherSerices"
		Me.lblDiscountOtherSerices.Size = New System.Drawing.Size(146, 17)
		Me.lblDiscountOtherSerices.TabIndex = 9
		Me.lblDiscountOtherSerices.Text = "DiscountOtherSerices"
		'
		'txtDiscountOtherSerices
		'
		Me.txtDiscountOtherSerices.Location = New System.Drawing.Point(170, 183)
		Me.txtDiscountOtherSerices.MaxLength = 30
		Me.txtDiscountOtherSerices.Name = "txtDiscountOtherSerices"
		Me.txtDiscountOtherSerices.Size = New System.Drawing.Size(116, 23)
		Me.txtDiscountOtherSerices.TabIndex = 8
		Me.txtDiscountOtherSerices.Text = "txtDiscountOtherSerices"
		Me.txtDiscountOtherSerices.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblNguoiDung
		'
		Me.lblNguoiDung.AutoSize = True
		Me.lblNguoiDung.Location = New System.Drawing.Point(340, 17)
		Me.lblNguoiDung.Name = "lblNguoiDung"
		Me.lblNguoiDung.Size = New System.Drawing.Size(79, 17)
		Me.lblNguoiDung.TabIndex = 10
		Me.lblNguoiDung.Text = "NguoiDung"
		'
		'cboNguoiDung
		'
		Me.cboNguoiDung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboNguoiDung.Location = New System.Drawing.Point(430, 15)
		Me.cboNguoiDung.Name = "cboNguoiDung"
		Me.cboNguoiDung.Size = New System.Drawing.Size(115, 24)
		Me.cboNguoiDung.TabIndex = 9
		'
		'lblCapDo
		'
		Me.lblCapDo.AutoSize = True
		Me.lblCapDo.Location = New System.Drawing.Point(340, 45)
		Me.lblCapDo.Name = "lblCapDo"
		Me.lblCapDo.Size = New System.Drawing.Size(51, 17)
		Me.lblCapDo.TabIndex = 11
		Me.lblCapDo.Text = "CapDo"
		'
		'txtCapDo
		'
		Me.txtCapDo.Location = New System.Drawing.Point(430, 43)
		Me.txtCapDo.MaxLength = 30
		Me.txtCapDo.Name = "txtCapDo"
		Me.txtCapDo.Size = New System.Drawing.Size(115, 23)
		Me.txtCapDo.TabIndex = 10
		Me.txtCapDo.Text = "txtCapDo"
		Me.txtCapDo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblTGTN
		'
		Me.lblTGTN.AutoSize = True
		Me.lblTGTN.Location = New System.Drawing.Point(340, 73)
		Me.lblTGTN.Name = "lblTGTN"
		Me.lblTGTN.Size = New System.Drawing.Size(47, 17)
		Me.lblTGTN.TabIndex = 12
		Me.lblTGTN.Text = "TGTN"
		'
		'txtTGTN
		'
		Me.txtTGTN.Location = New System.Drawing.Point(430, 71)
		Me.txtTGTN.MaxLength = 15
		Me.txtTGTN.Name = "txtTGTN"
		Me.txtTGTN.Size = New System.Drawing.Size(115, 23)
		Me.txtTGTN.TabIndex = 11
		Me.txtTGTN.Text = "txtTGTN"
		'
		'lblFlagType
		'
		Me.lblFlagType.AutoSize = True
		Me.lblFlagType.Location = New System.Drawing.Point(340, 101)
		Me.lblFlagType.Name = "lblFlagType"
		Me.lblFlagType.Size = New System.Drawing.Size(67, 17)
		Me.lblFlagType.TabIndex = 13
		Me.lblFlagType.Text = "FlagType"
		'
		'txtFlagType
		'
		Me.txtFlagType.Location = New System.Drawing.Point(430, 99)
		Me.txtFlagType.MaxLength = 30
		Me.txtFlagType.Name = "txtFlagType"
		Me.txtFlagType.Size = New System.Drawing.Size(115, 23)
		Me.txtFlagType.TabIndex = 12
		Me.txtFlagType.Text = "txtFlagType"
		Me.txtFlagType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblStatus
		'
		Me.lblStatus.AutoSize = True
		Me.lblStatus.Location = New System.Drawing.Point(340, 129)
		Me.lblStatus.Name = "lblStatus"
		Me.lblStatus.Size = New System.Drawing.Size(48, 17)
		Me.lblStatus.TabIndex = 14
		Me.lblStatus.Text = "Status"
		'
		'txtStatus
		'
		Me.txtStatus.Location = New System.Drawing.Point(430, 127)
		Me.txtStatus.MaxLength = 30
		Me.txtStatus.Name = "txtStatus"
		Me.txtStatus.Size = New System.Drawing.Size(115, 23)
		Me.txtStatus.TabIndex = 13
		Me.txtStatus.Text = "txtStatus"
		Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblGhiChu
		'
		Me.lblGhiChu.AutoSize = True
		Me.lblGhiChu.Location = New System.Drawing.Point(340, 157)
		Me.lblGhiChu.Name = "lblGhiChu"
		Me.lblGhiChu.Size = New System.Drawing.Size(55, 17)
		Me.lblGhiChu.TabIndex = 15
		Me.lblGhiChu.Text = "GhiChu"
		'
		'txtGhiChu
		'
		Me.txtGhiChu.Location = New System.Drawing.Point(430, 155)
		Me.txtGhiChu.MaxLength = 50
		Me.txtGhiChu.Multiline = True
		Me.txtGhiChu.Name = "txtGhiChu"
		Me.txtGhiChu.Size = New System.Drawing.Size(115, 51)
		Me.txtGhiChu.TabIndex = 14
		Me.txtGhiChu.Text = "txtGhiChu"
		'
		'frmDiscountGuest
		'
		Me.AcceptButton = Me.cmdOk
		Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(557, 256)
		Me.Controls.Add(Me.cboGuest)
		Me.Controls.Add(Me.lblGuest)
		Me.Controls.Add(Me.txtNgayThang)
		Me.Controls.Add(Me.lblNgayThang)
		Me.Controls.Add(Me.txtDiscountFB)
		Me.Controls.Add(Me.lblDiscountFB)
		Me.Controls.Add(Me.txtDiscountRoom)
		Me.Controls.Add(Me.lblDiscountRoom)
		Me.Controls.Add(Me.txtDiscountMiniBar)
		Me.Controls.Add(Me.lblDiscountMiniBar)
		Me.Controls.Add(Me.txtDiscountLaundry)
		Me.Controls.Add(Me.lblDiscountLaundry)
		Me.Controls.Add(Me.txtDiscountOtherSerices)
		Me.Controls.Add(Me.lblDiscountOtherSerices)
		Me.Controls.Add(Me.cboNguoiDung)
		Me.Controls.Add(Me.lblNguoiDung)
		Me.Controls.Add(Me.txtCapDo)
		Me.Controls.Add(Me.lblCapDo)
		Me.Controls.Add(Me.txtTGTN)
		Me.Controls.Add(Me.lblTGTN)
		Me.Controls.Add(Me.txtFlagType)
		Me.Controls.Add(Me.lblFlagType)
		Me.Controls.Add(Me.txtStatus)
		Me.Controls.Add(Me.lblStatus)
		Me.Controls.Add(Me.txtGhiChu)
		Me.Controls.Add(Me.lblGhiChu)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOk)
		Me.Controls.Add(Me.cmdNone)
		Me.Controls.Add(Me.cmdPrint)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmDiscountGuest"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "frmDiscountGuest"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
	Friend WithEvents lblGuest As System.Windows.Forms.Label
    Public WithEvents cboGuest As System.Windows.Forms.ComboBox
	Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
	Friend WithEvents lblDiscountFB As System.Windows.Forms.Label
    Public WithEvents txtDiscountFB As System.Windows.Forms.TextBox
	Friend WithEvents lblDiscountRoom As System.Windows.Forms.Label
    Public WithEvents txtDiscountRoom As System.Windows.Forms.TextBox
	Friend WithEvents lblDiscountMiniBar As System.Windows.Forms.Label
    Public WithEvents txtDiscountMiniBar As System.Windows.Forms.TextBox
	Friend WithEvents lblDiscountLaundry As System.Windows.Forms.Label
    Public WithEvents txtDiscountLaundry As System.Windows.Forms.TextBox
	Friend WithEvents lblDiscountOtherSerices As System.Windows.Forms.Label
    Public WithEvents txtDiscountOtherSerices As System.Windows.Forms.TextBox
	Friend WithEvents lblNguoiDung As System.Windows.Forms.Label
    Public WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
	Friend WithEvents lblCapDo As System.Windows.Forms.Label
    Public WithEvents txtCapDo As System.Windows.Forms.TextBox
	Friend WithEvents lblTGTN As System.Windows.Forms.Label
    Public WithEvents txtTGTN As System.Windows.Forms.TextBox
	Friend WithEvents lblFlagType As System.Windows.Forms.Label
    Public WithEvents txtFlagType As System.Windows.Forms.TextBox
	Friend WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents txtStatus As System.Windows.Forms.TextBox
	Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
#End Region 
End Class
