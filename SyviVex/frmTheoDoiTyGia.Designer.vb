Partial Class frmTheoDoiTyGia
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Friend WithEvents lblCurrency1 As System.Windows.Forms.Label
    Public WithEvents cboCurrency1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblCurrency2 As System.Windows.Forms.Label
    Public WithEvents cboCurrency2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblGiaTri As System.Windows.Forms.Label
    Public WithEvents txtGiaTri As System.Windows.Forms.TextBox
    Friend WithEvents lblNguonGoc As System.Windows.Forms.Label
    Public WithEvents txtNguonGoc As System.Windows.Forms.TextBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTheoDoiTyGia))
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdNone = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.lblNgayThang = New System.Windows.Forms.Label()
        Me.txtNgayThang = New System.Windows.Forms.TextBox()
        Me.lblCurrency1 = New System.Windows.Forms.Label()
        Me.cboCurrency1 = New System.Windows.Forms.ComboBox()
        Me.lblCurrency2 = New System.Windows.Forms.Label()
        Me.cboCurrency2 = New System.Windows.Forms.ComboBox()
        Me.lblGiaTri = New System.Windows.Forms.Label()
        Me.txtGiaTri = New System.Windows.Forms.TextBox()
        Me.lblNguonGoc = New System.Windows.Forms.Label()
        Me.txtNguonGoc = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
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
        'lblCurrency1
        '
        resources.ApplyResources(Me.lblCurrency1, "lblCurrency1")
        Me.lblCurrency1.Name = "lblCurrency1"
        '
        'cboCurrency1
        '
        Me.cboCurrency1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboCurrency1, "cboCurrency1")
        Me.cboCurrency1.Name = "cboCurrency1"
        '
        'lblCurrency2
        '
        resources.ApplyResources(Me.lblCurrency2, "lblCurrency2")
        Me.lblCurrency2.Name = "lblCurrency2"
        '
        'cboCurrency2
        '
        Me.cboCurrency2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboCurrency2, "cboCurrency2")
        Me.cboCurrency2.Name = "cboCurrency2"
        '
        'lblGiaTri
        '
        resources.ApplyResources(Me.lblGiaTri, "lblGiaTri")
        Me.lblGiaTri.Name = "lblGiaTri"
        '
        'txtGiaTri
        '
        resources.ApplyResources(Me.txtGiaTri, "txtGiaTri")
        Me.txtGiaTri.Name = "txtGiaTri"
        '
        'lblNguonGoc
        '
        resources.ApplyResources(Me.lblNguonGoc, "lblNguonGoc")
        Me.lblNguonGoc.Name = "lblNguonGoc"
        '
        'txtNguonGoc
        '
        resources.ApplyResources(Me.txtNguonGoc, "txtNguonGoc")
        Me.txtNguonGoc.Name = "txtNguonGoc"
        '
        'frmTheoDoiTyGia
        '
        Me.AcceptButton = Me.cmdOk
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.txtNgayThang)
        Me.Controls.Add(Me.lblNgayThang)
        Me.Controls.Add(Me.cboCurrency1)
        Me.Controls.Add(Me.lblCurrency1)
        Me.Controls.Add(Me.cboCurrency2)
        Me.Controls.Add(Me.lblCurrency2)
        Me.Controls.Add(Me.txtGiaTri)
        Me.Controls.Add(Me.lblGiaTri)
        Me.Controls.Add(Me.txtNguonGoc)
        Me.Controls.Add(Me.lblNguonGoc)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTheoDoiTyGia"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
