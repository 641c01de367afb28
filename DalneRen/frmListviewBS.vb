' Shows one kind of record list in a details-view ListView, with the kind chosen by TypeClass.
' Setting TypeClass builds the column headers, so it has to be set before ShowCollectionToListview
' fills the rows from mColActions or mColRights. The fill adds a bold add-new row whose Tag is a
' String. The double-click, delete and copy handlers use that Tag type to tell the add-new row
' apart from data rows. Clicking a column header re-sorts the list through one sorter that is kept
' across clicks.
Imports PRINOVO.BSSubFunction
Imports BLData60
Public Class frmListviewBS

    ''' <summary>
    ''' Kept for the form's lifetime so each header click flips the order stored from the previous
    ''' click.
    ''' </summary>
    Private lvwColumnSorter As New ListViewColumnSorter
    ''' <summary>
    ''' Shared by all instances and raised in each constructor, including the temporary form built
    ''' in mnuCopy_Click; no shown code lowers it.
    ''' </summary>
    Public Shared mCount As Integer
    Dim mvarTypeClass As TypePhanLoaiObejctBS
    Public Property TypeClass() As TypePhanLoaiObejctBS
        Get
            Return mvarTypeClass
        End Get
        Set(ByVal value As TypePhanLoaiObejctBS)
            mvarTypeClass = value
            ' The setter rebuilds headers at once, so the list control must already exist;
            ' InitializeComponent in New guarantees that before any caller can set this.
            CreateHeaderListview()
        End Set
    End Property
    ''' <summary>
    ''' Row source used by ShowCollectionToListview only when TypeClass is Quyen.
    ''' </summary>
    Public mColRights As BLData60.BLColMaTenParent
    ''' <summary>
    ''' Row source used by ShowCollectionToListview only when TypeClass is NguoiDung.
    ''' </summary>
    Public mColActions As BSColTheoDoiHanhDong
    Public Sub New()
        mCount += 1
        InitializeComponent()
    End Sub

    Private Sub frmListview_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Controls.Add(lvListview)
        ' Docking happens only at Load, so headers built earlier by TypeClass are sized from the
        ' list's width before it fills the form.
        lvListview.Dock = DockStyle.Fill
    End Sub
    Friend Function CreateHeaderListview() As Boolean
        ' Widths are fractions of this width, rounded by CInt; for Quyen at 500 pixels the columns
        ' are 100, 100 and 3*500/5-10 = 290.
        Dim nInformationWith As Integer = lvListview.Width
        lvListview.View = View.Details
        Try
            ' Select Case True runs the first branch whose test is True; a TypeClass value with no
            ' branch adds no columns but still returns True.
            Select Case True
                Case Me.TypeClass = TypePhanLoaiObejctBS.NguoiDung
                    ' Columns.Add appends, so each assignment of TypeClass adds its headers after
                    ' any already present.
                    lvListview.Columns.Add("User Name", CInt(1.5 * nInformationWith / 8), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Actions", CInt(2 * nInformationWith / 8), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Table", CInt(3 * nInformationWith / 8), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Date", CInt(2 * nInformationWith / 8), HorizontalAlignment.Left)
                    lvListview.Columns.Add("ObjectID", CInt(nInformationWith / 8), HorizontalAlignment.Left)
                Case Me.TypeClass = TypePhanLoaiObejctBS.CongTy
                    lvListview.Columns.Add("Tên", CInt(2 * nInformationWith / 6), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Mô tả", CInt(4 * nInformationWith / 6 - 30), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Nhóm", CInt(2 * nInformationWith / 6), HorizontalAlignment.Left)
                Case mvarTypeClass = TypePhanLoaiObejctBS.Quyen
                    lvListview.Columns.Add("Mã", CInt(nInformationWith / 5), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Tên", CInt(nInformationWith / 5), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Ghi chú", CInt(3 * nInformationWith / 5 - 10), HorizontalAlignment.Left)
                Case mvarTypeClass = TypePhanLoaiObejctBS.Group_Roles
                    lvListview.Columns.Add("Mã nhóm", CInt(nInformationWith / 6), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Tên nhóm", CInt(nInformationWith / 6), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Mô tả", CInt(3 * nInformationWith / 6 - 5), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Cấp độ", CInt(nInformationWith / 6 - 5), HorizontalAlignment.Left)
                Case mvarTypeClass = TypePhanLoaiObejctBS.NhanVien
                    lvListview.Columns.Add("Mã", CInt(nInformationWith / 4), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Tên", CInt(2 * nInformationWith / 4 - 5), HorizontalAlignment.Left)
                Case mvarTypeClass = TypePhanLoaiObejctBS.QuanTriVien
                    lvListview.Columns.Add("Mã", CInt(nInformationWith / 4), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Tên", CInt(2 * nInformationWith / 4 - 5), HorizontalAlignment.Left)
                Case mvarTypeClass = TypePhanLoaiObejctBS.AccessFactor
                    lvListview.Columns.Add("Tên", CInt(nInformationWith / 6), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Nhóm", CInt(nInformationWith / 6), HorizontalAlignment.Left)
                    lvListview.Columns.Add("LogIn", CInt(2 * nInformationWith / 6), HorizontalAlignment.Left)
                    lvListview.Columns.Add("LogOut", CInt(2 * nInformationWith / 6), HorizontalAlignment.Left)
            End Select
            ' On an exception the Catch shows the message and the function falls through,
            ' returning the Boolean default False.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Overridable, so a derived form can replace how rows are loaded.
    ''' </summary>
    Public Overridable Function ShowCollectionToListview(Optional ByVal bAddNew As Boolean = True) As Boolean
        If bAddNew Then
            Dim lvEachItem As New ListViewItem
            lvEachItem.Text = "<Thêm mới>.."
            ' A String Tag marks this row; data rows are tagged by the objects' own
            ' ShowToListView, and the handlers below depend on that difference.
            lvEachItem.Tag = "BNH_ADD_NEW"
            lvListview.Items.Add(lvEachItem)
            ' The item already owns one subitem for Text, so after this loop it has Columns.Count
            ' + 1 subitems, e.g. 4 for the three Quyen columns.
            For nIndex As Integer = 1 To lvListview.Columns.Count
                lvEachItem.SubItems.Add("")
            Next
            ' Builds a bold font from the item's current font, keeping its family, size and
            ' existing style bits.
            lvEachItem.Font = New Font(lvEachItem.Font, lvEachItem.Font.Style Or FontStyle.Bold)
        End If

        Try
            Select Case True
                Case Me.TypeClass = TypePhanLoaiObejctBS.NguoiDung
                    Dim objTheoDoi As BSTheoDoiHanhDong
                    ' Each object writes its own row; if the collection was never assigned, For
                    ' Each throws, the message is shown and False is returned.
                    For Each objTheoDoi In Me.mColActions
                        objTheoDoi.ShowToListView(lvListview)
                    Next
                Case mvarTypeClass = TypePhanLoaiObejctBS.Quyen
                    Dim objMaTen As BLMaTenParent
                    For Each objMaTen In Me.mColRights
                        objMaTen.ShowToListView(lvListview)
                    Next
                Case mvarTypeClass = TypePhanLoaiObejctBS.NhanVien
                Case mvarTypeClass = TypePhanLoaiObejctBS.QuanTriVien
            End Select
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Sub lvListview_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                                                    lvListview.DoubleClick, mnuGroupEdit.Click, mnuGroupCreate.Click
        Try
            If lvListview.SelectedItems.Count = 0 Then Exit Sub
            ' A String Tag means the add-new row is selected: editing it is ignored, while
            ' double-click or create continues.
            If TypeOf lvListview.SelectedItems(0).Tag Is String Then
                If sender Is mnuGroupEdit Or sender Is mnuCopy Then Exit Sub
                Select Case True
                    Case mvarTypeClass = TypePhanLoaiObejctBS.Quyen
                    Case mvarTypeClass = TypePhanLoaiObejctBS.NhanVien
                    Case mvarTypeClass = TypePhanLoaiObejctBS.QuanTriVien
                End Select

            Else
                ' A data row is selected, so create is ignored and double-click or edit continues.
                If sender Is mnuGroupCreate Or sender Is mnuCopy Then Exit Sub
                Select Case True
                    Case Me.TypeClass = TypePhanLoaiObejctBS.CongTy
                    Case mvarTypeClass = TypePhanLoaiObejctBS.QuanTriVien
                End Select
            End If
            ' Reset on both the normal and the error path so the cursor is never left changed.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message.ToString, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub mnuGroupDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGroupDelete.Click
        Try
            ' OrElse stops before SelectedItems(0) is read when nothing is selected, and it also
            ' skips the add-new row.
            If lvListview.SelectedItems.Count = 0 OrElse TypeOf lvListview.SelectedItems(0).Tag Is String Then Exit Sub
            Select Case True
                Case Me.TypeClass = TypePhanLoaiObejctBS.CongTy
                Case mvarTypeClass = TypePhanLoaiObejctBS.Quyen
                Case mvarTypeClass = TypePhanLoaiObejctBS.NhanVien
                Case mvarTypeClass = TypePhanLoaiObejctBS.QuanTriVien
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Try
            If lvListview.SelectedItems.Count = 0 OrElse TypeOf lvListview.SelectedItems(0).Tag Is String Then Exit Sub
            ' Constructing this form runs New, which increments the shared mCount.
            Dim gListview As New frmListviewBS
            Select Case True
                Case Me.TypeClass = TypePhanLoaiObejctBS.CongTy
                Case mvarTypeClass = TypePhanLoaiObejctBS.Quyen
                Case mvarTypeClass = TypePhanLoaiObejctBS.Group_Roles
                Case mvarTypeClass = TypePhanLoaiObejctBS.NhanVien
                Case mvarTypeClass = TypePhanLoaiObejctBS.QuanTriVien

            End Select
            gListview = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lvListview_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvListview.ColumnClick
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The order flips on every click, whatever column is clicked, so moving to a new
            ' column continues from the last direction.
            lvwColumnSorter.SortColumn = e.Column
            ' Determine what the last sort order was and change it.
            If lvwColumnSorter.Order = SortOrder.Ascending Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
            ' Perform the sort with these new sort options.
            lvListview.ListViewItemSorter = lvwColumnSorter
            lvListview.Sort()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' Unlike the other handlers, errors here only restore the cursor and show no message.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
