<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPhanQuyenNhom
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPhanQuyenNhom))
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.cboNguoiDung = New System.Windows.Forms.ComboBox
        Me.lblNhom = New System.Windows.Forms.Label
        Me.lvRightsAvaible = New System.Windows.Forms.ListView
        Me.lvQuyen = New System.Windows.Forms.ListView
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdRemove = New System.Windows.Forms.Button
        Me.cmdAddAll = New System.Windows.Forms.Button
        Me.cmdRemoveAll = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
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
        'cboNguoiDung
        '
        Me.cboNguoiDung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboNguoiDung, "cboNguoiDung")
        Me.cboNguoiDung.Name = "cboNguoiDung"
        '
        'lblNhom
        '
        resources.ApplyResources(Me.lblNhom, "lblNhom")
        Me.lblNhom.Name = "lblNhom"
        '
        'lvRightsAvaible
        '
        Me.lvRightsAvaible.FullRowSelect = True
        Me.lvRightsAvaible.GridLines = True
        resources.ApplyResources(Me.lvRightsAvaible, "lvRightsAvaible")
        Me.lvRightsAvaible.Name = "lvRightsAvaible"
        Me.lvRightsAvaible.UseCompatibleStateImageBehavior = False
        Me.lvRightsAvaible.View = System.Windows.Forms.View.Details
        '
        'lvQuyen
        '
        Me.lvQuyen.FullRowSelect = True
        Me.lvQuyen.GridLines = True
        resources.ApplyResources(Me.lvQuyen, "lvQuyen")
        Me.lvQuyen.Name = "lvQuyen"
        Me.lvQuyen.UseCompatibleStateImageBehavior = False
        Me.lvQuyen.View = System.Windows.Forms.View.Details
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'txtDescription
        '
        resources.ApplyResources(Me.txtDescription, "txtDescription")
        Me.txtDescription.Name = "txtDescription"
        '
        'lblDescription
        '
        resources.ApplyResources(Me.lblDescription, "lblDescription")
        Me.lblDescription.Name = "lblDescription"
        '
        'cmdAdd
        '
        resources.ApplyResources(Me.cmdAdd, "cmdAdd")
        Me.cmdAdd.Name = "cmdAdd"
        '
        'cmdRemove
        '
        resources.ApplyResources(Me.cmdRemove, "cmdRemove")
        Me.cmdRemove.Name = "cmdRemove"
        '
        'cmdAddAll
        '
        resources.ApplyResources(Me.cmdAddAll, "cmdAddAll")
        Me.cmdAddAll.Name = "cmdAddAll"
        '
        'cmdRemoveAll
        '
        resources.ApplyResources(Me.cmdRemoveAll, "cmdRemoveAll")
        Me.cmdRemoveAll.Name = "cmdRemoveAll"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'frmPhanQuyenNhom
        '
        Me.AcceptButton = Me.cmdOk
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblNhom)
        Me.Controls.Add(Me.cmdRemoveAll)
        Me.Controls.Add(Me.cmdAddAll)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.lvQuyen)
        Me.Controls.Add(Me.lvRightsAvaible)
        Me.Controls.Add(Me.cboNguoiDung)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPhanQuyenNhom"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNhom As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdRemove As System.Windows.Forms.Button
    Public WithEvents cmdAddAll As System.Windows.Forms.Button
    Public WithEvents cmdRemoveAll As System.Windows.Forms.Button
    Public WithEvents lvRightsAvaible As System.Windows.Forms.ListView
    Public WithEvents lvQuyen As System.Windows.Forms.ListView
    Public WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
