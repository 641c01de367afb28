Imports BLData60

''' <summary>
''' Shows one kind of object per instance (users, groups, rights entries or access-time records) in
''' a single details list view, chosen by TypeClass. Rows whose Tag is a String are the add-new row,
''' and rows whose Tag is an object are real entries. The click handlers branch on that difference.
''' </summary>
Public Class frmListviewBS
    ''' <summary>
    ''' A count shared by all instances, raised by one in each call to New below.
    ''' </summary>
    Public Shared mCount As Integer

    Public Sub New()
        frmListviewBS.mCount += 1
        Me.InitializeComponent()
    End Sub
    ' Which type we will load? we fill a number to choose when loading
    Public mColRights As BLData60.BLColMaTenParent
    ''' <summary>
    ''' The caller fills the collection that matches TypeClass before calling
    ''' ShowCollectionToListview. The user dialog also reads mColNhom and mColRights, so a users
    ''' view needs all three filled.
    ''' </summary>
    Public mColNguoiDung As BSColNguoiDung
    Public mColNhom As BSColNhom
    Public mColThoiGianTN As BSColThoiGianTruyNhap
    ' View only specify type data object BL or BS
    Private mvarTypeClass As BSSubFunction.TypePhanLoaiObejctBS
    Private mvarStartDate As Date
    Private mvarEndDate As Date

    Public Property UserLogin() As BSNguoiDung
        Get
            Return mvarUserLogin
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property

    Public Property EndDate() As Date
        Get
            Return mvarEndDate
        End Get
        Set(ByVal Value As Date)
            mvarEndDate = Value
        End Set
    End Property
    ' start date and end date is time user login
    Public Property StartDate() As Date
        Get
            Return mvarStartDate
        End Get
        Set(ByVal Value As Date)
            mvarStartDate = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter rebuilds the headers at once, so set TypeClass before showing the collection.
    ''' Widths come from the list view's width at that moment. Columns.Add appends, so setting the
    ''' type again adds a second set of columns after the first.
    ''' </summary>
    Public Property TypeClass() As BSSubFunction.TypePhanLoaiObejctBS
        Get
            Return mvarTypeClass
        End Get
        Set(ByVal Value As BSSubFunction.TypePhanLoaiObejctBS)
            mvarTypeClass = Value
            CreateHeaderListview()
        End Set
    End Property
    Private mvarUserLogin As BSNguoiDung
    Public resMgr As New System.Resources.ResourceManager("", GetType(frmListviewBS).Module.Assembly)

    ''' <summary>
    ''' Docking fills the form, so the list view's width follows the form only after Load. Headers
    ''' made earlier use the width the list view had then.
    ''' </summary>
    Private Sub frmListview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Controls.Add(Me.lvListview)
        Me.lvListview.Dock = DockStyle.Fill
    End Sub

    '------------------------------------- Create each type listview
    Friend Function CreateHeaderListview() As Boolean
        ' Each width is a fraction of the list view's width w, rounded by CInt, which rounds
        ' halves to even. For example, with w = 804, CInt(804 / 8) is CInt(100.5), which gives
        ' 100. The variable i is not read here.
        Dim i As Integer, w As Integer
        w = Me.lvListview.Width
        Me.lvListview.View = View.Details
        Try
            ' Select Case True runs the first Case whose comparison is True. A type with no Case
            ' adds no columns but still returns True.
            Select Case True
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassTheoDoiHanhDong
                    ' With w = 800 the four columns are 100, 300, 300 and 100 wide, filling the
                    ' width exactly.
                    lvListview.Columns.Add("User Name", CInt(w / 8), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Actions", CInt(3 * w / 8), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Table", CInt(3 * w / 8), HorizontalAlignment.Left)
                    lvListview.Columns.Add("ObjectID", CInt(w / 8), HorizontalAlignment.Left)

                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassNguoiDung
                    ' With w = 600 the columns are 200, 370 (400 - 30) and 200 wide, 770 in total.
                    lvListview.Columns.Add("Tên", CInt(2 * w / 6), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Mô tả", CInt(4 * w / 6) - 30, HorizontalAlignment.Left)
                    lvListview.Columns.Add("Nhóm", CInt(2 * w / 6), HorizontalAlignment.Left)
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen
                    lvListview.Columns.Add("Mã", CInt(w / 5), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Tên", CInt(w / 5), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Ghi chú", CInt(3 * w / 5) - 10, HorizontalAlignment.Left)
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassNhom
                    ' With w = 600 the columns are 100, 100, 295 (300 - 5) and 95 (100 - 5) wide.
                    lvListview.Columns.Add("Mã nhóm", CInt(w / 6), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Tên nhóm", CInt(w / 6), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Mô tả", CInt(3 * w / 6) - 5, HorizontalAlignment.Left)
                    lvListview.Columns.Add("Cấp độ", CInt(w / 6) - 5, HorizontalAlignment.Left)
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassPhanQuyenNguoiDung
                    ' Only two columns are made, the first a quarter of w and the second half of w
                    ' less 5.
                    lvListview.Columns.Add("Mã", CInt(w / 4), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Tên", CInt(2 * w / 4) - 5, HorizontalAlignment.Left)
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassPhanQuyenNhom
                    lvListview.Columns.Add("Mã", CInt(w / 4), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Tên", CInt(2 * w / 4) - 5, HorizontalAlignment.Left)
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassThoiGianTruyNhap
                    lvListview.Columns.Add("Tên", CInt(w / 6), HorizontalAlignment.Left)
                    lvListview.Columns.Add("Nhóm", CInt(w / 6), HorizontalAlignment.Left)
                    lvListview.Columns.Add("LogIn", CInt(2 * w / 6), HorizontalAlignment.Left)
                    lvListview.Columns.Add("LogOut", CInt(2 * w / 6), HorizontalAlignment.Left)
            End Select
            Return True
        Catch e As Exception
            ' After the message the function ends without a Return, so it gives the Boolean
            ' default, False.
            MessageBox.Show(e.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ' --------------- Show to listview
    ' if it is add create item ==""
    Public Overridable Overloads Function ShowCollectionToListview(Optional ByVal bAddNew As Boolean = True) As Boolean
        Dim i As Integer
        Dim v As ListViewItem
        ' The add-new row goes first, above every entry. Its String tag is what the click and
        ' delete handlers test to tell it from a real entry.
        If bAddNew Then
            v = New ListViewItem
            v.Text = "<Thêm mới>.."
            v.Tag = "ZENLETEC_ADD_NEW"
            Me.lvListview.Items.Add(v)
            ' The loop runs from 1 to Columns.Count, so it adds that many blank subitems after the
            ' row's text. For three columns the row ends up with four subitems: the text and three
            ' blanks.
            For i = 1 To lvListview.Columns.Count
                v.SubItems.Add("")
            Next
            ' Bold is built from the row's current style, so only the add-new row stands out from
            ' the entries.
            v.Font = New Font(v.Font, v.Font.Style Or FontStyle.Bold)
        End If

        Try
            ' The first, PhanQuyenNguoiDung and PhanQuyenNhom types add nothing here. Their list
            ' shows only the add-new row, if one was asked for.
            Select Case True
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassTheoDoiHanhDong
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassNguoiDung
                    ' Each object adds its own row through ShowToListView, in the order of the
                    ' collection.
                    For Each nd As BSNguoiDung In mColNguoiDung
                        ' code hay cho viewlistview auto show can thiet
                        ' chi xay dung mot phuong thuc o day la xong
                        ' khi load o long form khong phai them lai show
                        nd.ShowToListView(Me.lvListview)
                    Next
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen
                    For Each maten As BLData60.BLMaTenParent In mColRights
                        maten.ShowToListView(Me.lvListview)
                    Next
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassNhom
                    For Each ngdung As BSNhom In mColNhom
                        ngdung.ShowToListView(Me.lvListview)
                    Next
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassPhanQuyenNguoiDung
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassPhanQuyenNhom
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassThoiGianTruyNhap
                    For Each thoigian As BSThoiGianTruyNhap In Me.mColThoiGianTN
                        thoigian.ShowToListView(Me.lvListview)
                    Next
            End Select
            Return True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' One handler serves the double-click and two menu items. On the add-new row, Edit does
    ''' nothing; on an entry row, Create does nothing. A double-click works on both kinds of row.
    ''' </summary>
    Public Sub lvListview_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListview.DoubleClick, mnuGroupCreate.Click, mnuGroupEdit.Click
        Try
            ' Only the first selected row is acted on, even when several are selected.
            If Me.lvListview.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            If TypeOf Me.lvListview.SelectedItems(0).Tag Is String Then
                If sender Is mnuGroupEdit Or sender Is mnuCopy Then Exit Sub
                Select Case True
                    Case TypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassNguoiDung
                        Dim ndung As New BSNguoiDung
                        ' The new user takes the collection's DBWork and DataIOMethod, so Save
                        ' uses the same store and IO method as the loaded users.
                        ndung.DBWork = mColNguoiDung.DBWork
                        ndung.DataIOMethod = mColNguoiDung.DataIOMethod
                        ' Show returns True only when the dialog is confirmed. Otherwise nothing
                        ' is saved, added or drawn.
                        If ndung.Show(mColNhom, mColRights, "Người dùng") Then
                            ndung.Save()
                            Dim mSymmcrypto As New BSSymmCrypto
                            ' The pair Save stored the hash with.
                            Dim mEncodeKey As String = "<MD5_ENCODE_KEY>"
                            Dim mCodeKey As String = "<MD5_CODE_KEY>"
                            ' After Save, the in-memory password is replaced by the keyed MD5. The
                            ' object added to the collection therefore holds the hash, not the
                            ' typed text.
                            ndung.Password = mSymmcrypto.EncryptingMd5(ndung.Password, mEncodeKey, mCodeKey)
                            mColNguoiDung.Add(ndung)
                            ndung.ShowToListView(Me.lvListview)
                        End If
                    Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen
                        ' Every entry CreateInputMaTenParent returns is appended as its own row.
                        ' Nothing is added to mColRights here.
                        For Each maten As BLData60.BLMaTenParent In BSSubFunction.CreateInputMaTenParent(mColRights.DBWork, mvarTypeClass, Nothing, mColRights)
                            maten.ShowToListView(Me.lvListview)
                        Next
                    Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassNhom
                        Dim ngdung As New BSNhom
                        ngdung.DBWork = mColNhom.DBWork
                        ngdung.DataIOMethod = mColNhom.DataIOMethod
                        ' Groups follow the same order as users: copy the collection's store
                        ' settings, confirm in the dialog, save, add to the collection, then draw.
                        If ngdung.Show("") Then
                            ngdung.Save()
                            mColNhom.Add(ngdung)
                            ngdung.ShowToListView(Me.lvListview)
                        End If
                    Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassPhanQuyenNguoiDung
                    Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassPhanQuyenNhom
                End Select
            Else
                ' On an entry row the Tag is the object itself. Edits in the dialog therefore
                ' change the same object the collection holds.
                If sender Is Me.mnuGroupCreate Or sender Is mnuCopy Then Exit Sub
                Select Case True
                    Case TypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassNguoiDung
                        Dim ndung As BSNguoiDung, i As Integer
                        ndung = Me.lvListview.SelectedItems(0).Tag
                        If ndung.Show(mColNhom, mColRights, "Người dùng") Then
                            If ndung.Save Then
                                ' The row is redrawn only when Save returns True. Passing the
                                ' selected index replaces that row instead of appending a new one.
                                ndung.ShowToListView(Me.lvListview, Me.lvListview.SelectedItems(0).Index)
                            End If
                        End If

                    Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen
                    Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassNhom
                        Dim ndung As BSNhom
                        ndung = Me.lvListview.SelectedItems(0).Tag
                        If ndung.Show("") Then
                            If ndung.Save Then
                                ndung.ShowToListView(Me.lvListview, Me.lvListview.SelectedItems(0).Index)
                            End If
                        End If
                    Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassPhanQuyenNguoiDung
                    Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassPhanQuyenNhom
                End Select
            End If
            ' The cursor is set back to the default on both the normal and the error path.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub mnuGroupDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGroupDelete.Click
        Try
            ' Nothing is deleted when the first selected row is the add-new row. Multi-selection
            ' is allowed, so several entries can go at once.
            If Me.lvListview.SelectedItems.Count = 0 OrElse TypeOf Me.lvListview.SelectedItems(0).Tag Is String Then Exit Sub
            Select Case mvarTypeClass
                Case BSSubFunction.TypePhanLoaiObejctBS.BSClassNguoiDung
                    Dim col As New BSColNguoiDung
                    Dim nDung As BSNguoiDung, i As Integer
                    For Each obj As ListViewItem In Me.lvListview.SelectedItems
                        ' i counts up alongside the For Each, so each selected row's Tag goes into
                        ' the new collection once, in selection order.
                        nDung = (Me.lvListview.SelectedItems(i).Tag)
                        col.Add(nDung)
                        i += 1
                    Next
                    ' The list view is passed along with the collection of selected users. The
                    ' first collection matches what was selected, not mColNguoiDung.
                    BSSubFunction.DeleteUsers(col, Nothing, Me.lvListview)
                Case BSSubFunction.TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen
                    Dim col As New BLData60.BLColMaTenParent
                    Dim nDung As BLData60.BLMaTenParent, i As Integer
                    For Each obj As ListViewItem In Me.lvListview.SelectedItems
                        nDung = (Me.lvListview.SelectedItems(i).Tag)
                        col.Add(nDung)
                        i += 1
                    Next
                    ' Rights entries also pass TypeClass, unlike the user and group deletes.
                    BSSubFunction.DeleteMaTenParent(Me.TypeClass, col, Nothing, Me.lvListview)
                Case BSSubFunction.TypePhanLoaiObejctBS.BSClassNhom
                    Dim col As New BSColNhom
                    Dim nDung As BSNhom, i As Integer
                    For Each obj As ListViewItem In Me.lvListview.SelectedItems
                        nDung = (Me.lvListview.SelectedItems(i).Tag)
                        col.Add(nDung)
                        i += 1
                    Next
                    BSSubFunction.DeleteGroup(col, Nothing, Me.lvListview)
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Try
            ' A copy needs a real entry selected, and only the users type has a copy action.
            If Me.lvListview.SelectedItems.Count = 0 OrElse TypeOf Me.lvListview.SelectedItems(0).Tag Is String Then
                Exit Sub
            End If
            Dim frm As New frmListviewBS
            Select Case True
                Case TypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassNguoiDung
                    ' A new user made from the selected one, entered and stored as a created one.
                    Dim ndung As BSNguoiDung = CType(Me.lvListview.SelectedItems(0).Tag, BSNguoiDung).Copy
                    ' Its password is typed as a new user's, not the original's stored hash.
                    ndung.Password = ""
                    If ndung.Show(mColNhom, mColRights, "Người dùng") Then
                        ndung.Save()
                        ' The same key pair and order as the create path, so a copied user's
                        ' password is hashed the same way as a new user's.
                        ndung.Password = New BSSymmCrypto().EncryptingMd5(ndung.Password, "<MD5_ENCODE_KEY>", "<MD5_CODE_KEY>")
                        mColNguoiDung.Add(ndung)
                        ndung.ShowToListView(Me.lvListview)
                    End If
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassNhom
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassPhanQuyenNguoiDung
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassPhanQuyenNhom
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub mnuResetPassword_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuResetPassword.Click
        Try
            ' Resetting needs a real user row. The Nothing check below also covers an entry row
            ' with no Tag object.
            If Me.lvListview.SelectedItems.Count = 0 OrElse TypeOf Me.lvListview.SelectedItems(0).Tag Is String Then
                Exit Sub
            End If
            Dim frm As New frmListviewBS
            Select Case True
                Case TypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassNguoiDung
                    Dim ndung As BSNguoiDung
                    ndung = Me.lvListview.SelectedItems(0).Tag
                    If ndung Is Nothing Then
                        Exit Sub
                    End If
                    ' The new password is set through the selected user object. No other view or
                    ' collection is touched here.
                    ndung.ChangePasswordWithoutOldPassword()
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassNhom

                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassPhanQuyenNguoiDung
                Case mvarTypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassPhanQuyenNhom
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
