Partial Class frmDiscountComAgent
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDiscountComAgent))
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOk = New System.Windows.Forms.Button
		Me.cmdNone = New System.Windows.Forms.Button
		Me.cmdPrint = New System.Windows.Forms.Button
		Me.lblComAgent = New System.Windows.Forms.Label
		Me.cboComAgent = New System.Windows.Forms.ComboBox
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
		Me.Label1 = New System.Windows.Forms.Label
		Me.txtDayFrom = New System.Windows.Forms.TextBox
		Me.txtDayTo = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.cmdShow = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'cmdCancel
		'
		resources.ApplyResources(Me.cmdCancel, "cmdCancel")
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Name = "cmdCancel"
		'
		'cmdOk
		'
		resources.ApplyResources(Me.cmdOk, "cmdOk")
		Me.cmdOk.Name = "cmdOk"
		'
		'cmdNone
		'
		resources.ApplyResources(Me.cmdNone, "cmdNone")
		Me.cmdNone.Name = "cmdNone"
		'
		'cmdPrint
		'
		resources.ApplyResources(Me.cmdPrint, "cmdPrint")
		Me.cmdPrint.Name = "cmdPrint"
		'
		'lblComAgent
		'
		resources.ApplyResources(Me.lblComAgent, "lblComAgent")
		Me.lblComAgent.Name = "lblComAgent"
		'
		'cboComAgent
		'
		resources.ApplyResources(Me.cboComAgent, "cboComAgent")
		Me.cboComAgent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboComAgent.Name = "cboComAgent"
		'
		'lblNgayThang
		'
		resources.ApplyResources(Me.lblNgayThang, "lblNgayThang")
		Me.lblNgayThang.Name = "lblNgayThang"
		'
		'txtNgayThang
		'
		resources.ApplyResources(Me.txtNgayThang, "txtNgayThang")
		Me.txtNgayThang.Name = "txtNgayThang"
		'
		'lblDiscountFB
		'
		resources.ApplyResources(Me.lblDiscountFB, "lblDiscountFB")
		Me.lblDiscountFB.Name = "lblDiscountFB"
		'
		'txtDiscountFB
		'
		resources.ApplyResources(Me.txtDiscountFB, "txtDiscountFB")
		Me.txtDiscountFB.Name = "txtDiscountFB"
		'
		'lblDiscountRoom
		'
		resources.ApplyResources(Me.lblDiscountRoom, "lblDiscountRoom")
		Me.lblDiscountRoom.Name = "lblDiscountRoom"
		'
		'txtDiscountRoom
		'
		resources.ApplyResources(Me.txtDiscountRoom, "txtDiscountRoom")
		Me.txtDiscountRoom.Name = "txtDiscountRoom"
		'
		'lblDiscountMiniBar
		'
		resources.ApplyResources(Me.lblDiscountMiniBar, "lblDiscountMiniBar")
		Me.lblDiscountMiniBar.Name = "lblDiscountMiniBar"
		'
		'txtDiscountMiniBar
		'
		resources.ApplyResources(Me.txtDiscountMiniBar, "txtDiscountMiniBar")
		Me.txtDiscountMiniBar.Name = "txtDiscountMiniBar"
		'
		'lblDiscountLaundry
		'
		resources.ApplyResources(Me.lblDiscountLaundry, "lblDiscountLaundry")
		Me.lblDiscountLaundry.Name = "lblDiscountLaundry"
		'
		'txtDiscountLaundry
		'
		resources.ApplyResources(Me.txtDiscountLaundry, "txtDiscountLaundry")
		Me.txtDiscountLaundry.Name = "txtDiscountLaundry"
		'
		'lblDiscountOtherSerices
		'
		resources.ApplyResources(Me.lblDiscountOtherSerices, "lblDiscountOtherSerices")
		Me.lblDiscountOtherSerices.Name = "lblDiscountOtherSerices"
		'
		'txtDiscountOtherSerices
		'
		resources.ApplyResources(Me.txtDiscountOtherSerices, "txtDiscountOtherSerices")
		Me.txtDiscountOtherSerices.Name = "txtDiscountOtherSerices"
		'
		'lblNguoiDung
		'
		resources.ApplyResources(Me.lblNguoiDung, "lblNguoiDung")
		Me.lblNguoiDung.Name = "lblNguoiDung"
		'
		'cboNguoiDung
		'
		resources.ApplyResources(Me.cboNguoiDung, "cboNguoiDung")
		Me.cboNguoiDung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboNguoiDung.Name = "cboNguoiDung"
		'
		'lblCapDo
		'
		resources.ApplyResources(Me.lblCapDo, "lblCapDo")
		Me.lblCapDo.Name = "lblCapDo"
		'
		'txtCapDo
		'
		resources.ApplyResources(Me.txtCapDo, "txtCapDo")
		Me.txtCapDo.Name = "txtCapDo"
		'
		'lblTGTN
		'
		resources.ApplyResources(Me.lblTGTN, "lblTGTN")
		Me.lblTGTN.Name = "lblTGTN"
		'
		'txtTGTN
		'
		resources.ApplyResources(Me.txtTGTN, "txtTGTN")
		Me.txtTGTN.Name = "txtTGTN"
		'
		'lblFlagType
		'
		resources.ApplyResources(Me.lblFlagType, "lblFlagType")
		Me.lblFlagType.Name = "lblFlagType"
		'
		'txtFlagType
		'
		resources.ApplyResources(Me.txtFlagType, "txtFlagType")
		Me.txtFlagType.Name = "txtFlagType"
		'
		'lblStatus
		'
		resources.ApplyResources(Me.lblStatus, "lblStatus")
		Me.lblStatus.Name = "lblStatus"
		'
		'txtStatus
		'
		resources.ApplyResources(Me.txtStatus, "txtStatus")
		Me.txtStatus.Name = "txtStatus"
		'
		'lblGhiChu
		'
		resources.ApplyResources(Me.lblGhiChu, "lblGhiChu")
		Me.lblGhiChu.Name = "lblGhiChu"
		'
		'txtGhiChu
		'
		resources.ApplyResources(Me.txtGhiChu, "txtGhiChu")
		Me.txtGhiChu.Name = "txtGhiChu"
		'
		'Label1
		'
		resources.ApplyResources(Me.Label1, "Label1")
		Me.Label1.Name = "Label1"
		'
		'txtDayFrom
		'
		resources.ApplyResources(Me.txtDayFrom, "txtDayFrom")
		Me.txtDayFrom.Name = "txtDayFrom"
		'
		'txtDayTo
		'
		resources.ApplyResources(Me.txtDayTo, "txtDayTo")
		Me.txtDayTo.Name = "txtDayTo"
		'
		'Label2
		'
		resources.ApplyResources(Me.Label2, "Label2")
		Me.Label2.Name = "Label2"
		'
		'cmdShow
		'
		resources.ApplyResources(Me.cmdShow, "cmdShow")
		Me.cmdShow.Name = "cmdShow"
		'
		'frmDiscountComAgent
		'
		Me.AcceptButton = Me.cmdOk
		resources.ApplyResources(Me, "$this")
		Me.CancelButton = Me.cmdCancel
		Me.Controls.Add(Me.cmdShow)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.txtDayTo)
		Me.Controls.Add(Me.txtDayFrom)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.cboComAgent)
		Me.Controls.Add(Me.lblComAgent)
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
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmDiscountComAgent"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents lblComAgent As System.Windows.Forms.Label
	Public WithEvents cboComAgent As System.Windows.Forms.ComboBox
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
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents txtDayFrom As System.Windows.Forms.TextBox
	Public WithEvents txtDayTo As System.Windows.Forms.TextBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents cmdShow As System.Windows.Forms.Button

End Class
