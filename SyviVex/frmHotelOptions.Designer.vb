<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHotelOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblMa As System.Windows.Forms.Label
    Public WithEvents txtMa As System.Windows.Forms.TextBox
    Friend WithEvents lblTen As System.Windows.Forms.Label
    Public WithEvents txtTen As System.Windows.Forms.TextBox
    Friend WithEvents lblGiaTri As System.Windows.Forms.Label
    Public WithEvents txtGiaTri As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHotelOptions))
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.lblMa = New System.Windows.Forms.Label
        Me.txtMa = New System.Windows.Forms.TextBox
        Me.lblTen = New System.Windows.Forms.Label
        Me.txtTen = New System.Windows.Forms.TextBox
        Me.lblGiaTri = New System.Windows.Forms.Label
        Me.txtGiaTri = New System.Windows.Forms.TextBox
        Me.lblGhiChu = New System.Windows.Forms.Label
        Me.txtGhiChu = New System.Windows.Forms.TextBox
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
        'lblMa
        '
        resources.ApplyResources(Me.lblMa, "lblMa")
        Me.lblMa.Name = "lblMa"
        '
        'txtMa
        '
        resources.ApplyResources(Me.txtMa, "txtMa")
        Me.txtMa.Name = "txtMa"
        '
        'lblTen
        '
        resources.ApplyResources(Me.lblTen, "lblTen")
        Me.lblTen.Name = "lblTen"
        '
        'txtTen
        '
        resources.ApplyResources(Me.txtTen, "txtTen")
        Me.txtTen.Name = "txtTen"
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
        'frmHotelOptions
        '
        Me.AcceptButton = Me.cmdOk
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.txtMa)
        Me.Controls.Add(Me.lblMa)
        Me.Controls.Add(Me.txtTen)
        Me.Controls.Add(Me.lblTen)
        Me.Controls.Add(Me.txtGiaTri)
        Me.Controls.Add(Me.lblGiaTri)
        Me.Controls.Add(Me.txtGhiChu)
        Me.Controls.Add(Me.lblGhiChu)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHotelOptions"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
