Partial Class frmListviewBS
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
    Friend WithEvents lvListview As System.Windows.Forms.ListView
    Friend WithEvents mnuContextListview As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuGroupDelete As System.Windows.Forms.MenuItem

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRefresh As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGroupCreate As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGroupEdit As System.Windows.Forms.MenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListviewBS))
        Me.lvListview = New System.Windows.Forms.ListView
        Me.mnuContextListview = New System.Windows.Forms.ContextMenu
        Me.mnuGroupCreate = New System.Windows.Forms.MenuItem
        Me.mnuGroupEdit = New System.Windows.Forms.MenuItem
        Me.mnuGroupDelete = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuCopy = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuRefresh = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'lvListview
        '
        resources.ApplyResources(Me.lvListview, "lvListview")
        Me.lvListview.ContextMenu = Me.mnuContextListview
        Me.lvListview.FullRowSelect = True
        Me.lvListview.GridLines = True
        Me.lvListview.Name = "lvListview"
        Me.lvListview.UseCompatibleStateImageBehavior = False
        Me.lvListview.View = System.Windows.Forms.View.List
        '
        'mnuContextListview
        '
        Me.mnuContextListview.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuGroupCreate, Me.mnuGroupEdit, Me.mnuGroupDelete, Me.MenuItem1, Me.mnuCopy, Me.MenuItem5, Me.mnuRefresh})
        resources.ApplyResources(Me.mnuContextListview, "mnuContextListview")
        '
        'mnuGroupCreate
        '
        resources.ApplyResources(Me.mnuGroupCreate, "mnuGroupCreate")
        Me.mnuGroupCreate.Index = 0
        '
        'mnuGroupEdit
        '
        resources.ApplyResources(Me.mnuGroupEdit, "mnuGroupEdit")
        Me.mnuGroupEdit.Index = 1
        '
        'mnuGroupDelete
        '
        resources.ApplyResources(Me.mnuGroupDelete, "mnuGroupDelete")
        Me.mnuGroupDelete.Index = 2
        '
        'MenuItem1
        '
        resources.ApplyResources(Me.MenuItem1, "MenuItem1")
        Me.MenuItem1.Index = 3
        '
        'mnuCopy
        '
        resources.ApplyResources(Me.mnuCopy, "mnuCopy")
        Me.mnuCopy.Index = 4
        '
        'MenuItem5
        '
        resources.ApplyResources(Me.MenuItem5, "MenuItem5")
        Me.MenuItem5.Index = 5
        '
        'mnuRefresh
        '
        resources.ApplyResources(Me.mnuRefresh, "mnuRefresh")
        Me.mnuRefresh.Index = 6
        '
        'frmListviewBS
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.lvListview)
        Me.Name = "frmListviewBS"
        Me.ResumeLayout(False)

    End Sub

End Class
