<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BS_DATA_TraceShift_FRM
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

    Private components As System.ComponentModel.IContainer

    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblID As System.Windows.Forms.Label
    Public WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents lblParent As System.Windows.Forms.Label
    Public WithEvents txtParent As System.Windows.Forms.TextBox
    Friend WithEvents lblShiftCode As System.Windows.Forms.Label
    Public WithEvents txtShiftCode As System.Windows.Forms.TextBox
    Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Public WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblUserNameLogin As System.Windows.Forms.Label
    Public WithEvents txtUserNameLogin As System.Windows.Forms.TextBox
    Friend WithEvents lblOpenTime As System.Windows.Forms.Label
    Public WithEvents txtOpenTime As System.Windows.Forms.TextBox
    Friend WithEvents lblCloseTime As System.Windows.Forms.Label
    Public WithEvents txtCloseTime As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblFlagType As System.Windows.Forms.Label
    Public WithEvents txtFlagType As System.Windows.Forms.TextBox
    Friend WithEvents lblCloseBy As System.Windows.Forms.Label
    Public WithEvents txtCloseBy As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdNone = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.lblID = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.lblParent = New System.Windows.Forms.Label()
        Me.txtParent = New System.Windows.Forms.TextBox()
        Me.lblShiftCode = New System.Windows.Forms.Label()
        Me.txtShiftCode = New System.Windows.Forms.TextBox()
        Me.lblNgayThang = New System.Windows.Forms.Label()
        Me.txtNgayThang = New System.Windows.Forms.TextBox()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.lblUserNameLogin = New System.Windows.Forms.Label()
        Me.txtUserNameLogin = New System.Windows.Forms.TextBox()
        Me.lblOpenTime = New System.Windows.Forms.Label()
        Me.txtOpenTime = New System.Windows.Forms.TextBox()
        Me.lblCloseTime = New System.Windows.Forms.Label()
        Me.txtCloseTime = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.lblFlagType = New System.Windows.Forms.Label()
        Me.txtFlagType = New System.Windows.Forms.TextBox()
        Me.lblCloseBy = New System.Windows.Forms.Label()
        Me.txtCloseBy = New System.Windows.Forms.TextBox()
        Me.lblGhiChu = New System.Windows.Forms.Label()
        Me.txtGhiChu = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(425, 205)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(340, 205)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&OK"
        '
        'cmdNone
        '
        Me.cmdNone.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdNone.Location = New System.Drawing.Point(510, 205)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.Text = "&Done"
        '
        'cmdPrint
        '
        Me.cmdPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdPrint.Location = New System.Drawing.Point(100, 147)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.Text = "&Print"
        Me.cmdPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdPrint.Location = New System.Drawing.Point(200, 205)
        Me.cmdPrint.Name = "cmdHelp"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.Text = "&Help"
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.Location = New System.Drawing.Point(37, 17)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(87, 19)
        Me.lblID.Text = "ID"
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(147, 15)
        Me.txtID.MaxLength = 30
        Me.txtID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(150, 23)
        Me.txtID.TabIndex = 0
        Me.txtID.Text = "txtID"
        '
        'lblParent
        '
        Me.lblParent.AutoSize = True
        Me.lblParent.Location = New System.Drawing.Point(37, 47)
        Me.lblParent.Name = "lblParent"
        Me.lblParent.Size = New System.Drawing.Size(87, 19)
        Me.lblParent.Text = "Parent"
        '
        'txtParent
        '
        Me.txtParent.Location = New System.Drawing.Point(147, 45)
        Me.txtParent.MaxLength = 30
        Me.txtParent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtParent.Name = "txtParent"
        Me.txtParent.Size = New System.Drawing.Size(150, 23)
        Me.txtParent.TabIndex = 1
        Me.txtParent.Text = "txtParent"
        '
        'lblShiftCode
        '
        Me.lblShiftCode.AutoSize = True
        Me.lblShiftCode.Location = New System.Drawing.Point(37, 77)
        Me.lblShiftCode.Name = "lblShiftCode"
        Me.lblShiftCode.Size = New System.Drawing.Size(87, 19)
        Me.lblShiftCode.Text = "ShiftCode"
        '
        'txtShiftCode
        '
        Me.txtShiftCode.Location = New System.Drawing.Point(147, 75)
        Me.txtShiftCode.MaxLength = 5
        Me.txtShiftCode.Name = "txtShiftCode"
        Me.txtShiftCode.Size = New System.Drawing.Size(150, 23)
        Me.txtShiftCode.TabIndex = 2
        Me.txtShiftCode.Text = "txtShiftCode"
        '
        'lblNgayThang
        '
        Me.lblNgayThang.AutoSize = True
        Me.lblNgayThang.Location = New System.Drawing.Point(37, 107)
        Me.lblNgayThang.Name = "lblNgayThang"
        Me.lblNgayThang.Size = New System.Drawing.Size(87, 19)
        Me.lblNgayThang.Text = "NgayThang"
        '
        'txtNgayThang
        '
        Me.txtNgayThang.Location = New System.Drawing.Point(147, 105)
        Me.txtNgayThang.MaxLength = 15
        Me.txtNgayThang.Name = "txtNgayThang"
        Me.txtNgayThang.Size = New System.Drawing.Size(150, 23)
        Me.txtNgayThang.TabIndex = 3
        Me.txtNgayThang.Text = "txtNgayThang"
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Location = New System.Drawing.Point(37, 137)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(87, 19)
        Me.lblUserName.Text = "UserName"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(147, 135)
        Me.txtUserName.MaxLength = 30
        Me.txtUserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(150, 23)
        Me.txtUserName.TabIndex = 4
        Me.txtUserName.Text = "txtUserName"
        '
        'lblUserNameLogin
        '
        Me.lblUserNameLogin.AutoSize = True
        Me.lblUserNameLogin.Location = New System.Drawing.Point(37, 167)
        Me.lblUserNameLogin.Name = "lblUserNameLogin"
        Me.lblUserNameLogin.Size = New System.Drawing.Size(87, 19)
        Me.lblUserNameLogin.Text = "UserNameLogin"
        '
        'txtUserNameLogin
        '
        Me.txtUserNameLogin.Location = New System.Drawing.Point(147, 165)
        Me.txtUserNameLogin.MaxLength = 30
        Me.txtUserNameLogin.Name = "txtUserNameLogin"
        Me.txtUserNameLogin.Size = New System.Drawing.Size(150, 23)
        Me.txtUserNameLogin.TabIndex = 5
        Me.txtUserNameLogin.Text = "txtUserNameLogin"
        '
        'lblOpenTime
        '
        Me.lblOpenTime.AutoSize = True
        Me.lblOpenTime.Location = New System.Drawing.Point(315, 17)
        Me.lblOpenTime.Name = "lblOpenTime"
        Me.lblOpenTime.Size = New System.Drawing.Size(87, 19)
        Me.lblOpenTime.Text = "OpenTime"
        '
        'txtOpenTime
        '
        Me.txtOpenTime.Location = New System.Drawing.Point(425, 15)
        Me.txtOpenTime.MaxLength = 15
        Me.txtOpenTime.Name = "txtOpenTime"
        Me.txtOpenTime.Size = New System.Drawing.Size(150, 23)
        Me.txtOpenTime.TabIndex = 6
        Me.txtOpenTime.Text = "txtOpenTime"
        '
        'lblCloseTime
        '
        Me.lblCloseTime.AutoSize = True
        Me.lblCloseTime.Location = New System.Drawing.Point(315, 47)
        Me.lblCloseTime.Name = "lblCloseTime"
        Me.lblCloseTime.Size = New System.Drawing.Size(87, 19)
        Me.lblCloseTime.Text = "CloseTime"
        '
        'txtCloseTime
        '
        Me.txtCloseTime.Location = New System.Drawing.Point(425, 45)
        Me.txtCloseTime.MaxLength = 15
        Me.txtCloseTime.Name = "txtCloseTime"
        Me.txtCloseTime.Size = New System.Drawing.Size(150, 23)
        Me.txtCloseTime.TabIndex = 7
        Me.txtCloseTime.Text = "txtCloseTime"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(315, 77)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(87, 19)
        Me.lblStatus.Text = "Status"
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(425, 75)
        Me.txtStatus.MaxLength = 30
        Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(150, 23)
        Me.txtStatus.TabIndex = 8
        Me.txtStatus.Text = "txtStatus"
        '
        'lblFlagType
        '
        Me.lblFlagType.AutoSize = True
        Me.lblFlagType.Location = New System.Drawing.Point(315, 107)
        Me.lblFlagType.Name = "lblFlagType"
        Me.lblFlagType.Size = New System.Drawing.Size(87, 19)
        Me.lblFlagType.Text = "FlagType"
        '
        'txtFlagType
        '
        Me.txtFlagType.Location = New System.Drawing.Point(425, 105)
        Me.txtFlagType.MaxLength = 30
        Me.txtFlagType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFlagType.Name = "txtFlagType"
        Me.txtFlagType.Size = New System.Drawing.Size(150, 23)
        Me.txtFlagType.TabIndex = 9
        Me.txtFlagType.Text = "txtFlagType"
        '
        'lblCloseBy
        '
        Me.lblCloseBy.AutoSize = True
        Me.lblCloseBy.Location = New System.Drawing.Point(315, 137)
        Me.lblCloseBy.Name = "lblCloseBy"
        Me.lblCloseBy.Size = New System.Drawing.Size(87, 19)
        Me.lblCloseBy.Text = "CloseBy"
        '
        'txtCloseBy
        '
        Me.txtCloseBy.Location = New System.Drawing.Point(425, 135)
        Me.txtCloseBy.MaxLength = 30
        Me.txtCloseBy.Name = "txtCloseBy"
        Me.txtCloseBy.Size = New System.Drawing.Size(150, 23)
        Me.txtCloseBy.TabIndex = 10
        Me.txtCloseBy.Text = "txtCloseBy"
        '
        'lblGhiChu
        '
        Me.lblGhiChu.AutoSize = True
        Me.lblGhiChu.Location = New System.Drawing.Point(315, 167)
        Me.lblGhiChu.Name = "lblGhiChu"
        Me.lblGhiChu.Size = New System.Drawing.Size(87, 19)
        Me.lblGhiChu.Text = "GhiChu"
        '
        'txtGhiChu
        '
        Me.txtGhiChu.Location = New System.Drawing.Point(425, 165)
        Me.txtGhiChu.MaxLength = 50
        Me.txtGhiChu.Name = "txtGhiChu"
        Me.txtGhiChu.Size = New System.Drawing.Size(150, 23)
        Me.txtGhiChu.TabIndex = 11
        Me.txtGhiChu.Text = "txtGhiChu"
        Me.txtGhiChu.Multiline = True
        '
        'BS_DATA_TraceShift_FRM
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.AcceptButton = Me.cmdOk
        Me.ClientSize = New System.Drawing.Size(600, 245)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.txtParent)
        Me.Controls.Add(Me.lblParent)
        Me.Controls.Add(Me.txtShiftCode)
        Me.Controls.Add(Me.lblShiftCode)
        Me.Controls.Add(Me.txtNgayThang)
        Me.Controls.Add(Me.lblNgayThang)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.txtUserNameLogin)
        Me.Controls.Add(Me.lblUserNameLogin)
        Me.Controls.Add(Me.txtOpenTime)
        Me.Controls.Add(Me.lblOpenTime)
        Me.Controls.Add(Me.txtCloseTime)
        Me.Controls.Add(Me.lblCloseTime)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.txtFlagType)
        Me.Controls.Add(Me.lblFlagType)
        Me.Controls.Add(Me.txtCloseBy)
        Me.Controls.Add(Me.lblCloseBy)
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
        Me.Name = "BS_DATA_TraceShift_FRM"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "BS_DATA_TraceShift_FRM"
        Me.ResumeLayout(False)
    End Sub
End Class
