' Lets an operator pick a group (or a user when IsNhom is off) in cboNguoiDung and edit which
' rights it holds, by moving entries between the lvRightsAvaible list and the lvQuyen list.
' ColQuyen and ColNhom or ColNguoiDung must be set before PrepareControls, which fills the lists
' and combo box from them. Picking a combo entry in group mode sets mvarGroupCurrent and loads its
' Rights, and every add, remove and save then acts on that group. Additions stay in memory until
' OK saves the group's rights and writes a log entry, while removals call Delete at once. Adding
' rights and saving happen only in group mode.
Imports PRINOVO
Imports BLData60
Friend Class frmPhanQuyenNhom
    Inherits System.Windows.Forms.Form
    Private mvarCol As BSColPhanQuyenNguoiDung
    ''' <summary>
    ''' Read only in Load to decide whether cmdNone is shown, so InputData must be set before the
    ''' form loads to take effect.
    ''' </summary>
    Private mvarInputData As Boolean
    Private mvarColQuyen As BLColMaTenParent
    Private mvarColNguoiDung As BSColNguoiDung
    Private mvarColNhom As BSColNhom
    Private mvarColQuyenDaCo As BLColMaTenParent
    ''' <summary>
    ''' Group picked in cboNguoiDung. It is Nothing until the first selection, and every group-mode
    ''' add, existence check, removal and save reads its Rights.
    ''' </summary>
    Private mvarGroupCurrent As BSNhom
    Private mvarOldRight As BSPhanQuyenNguoiDung
    Private mvarUserLogin As BSNguoiDung
    ''' <summary>
    ''' Picks which collection fills the combo box, and gates loading, adding and saving, which run
    ''' only when this is True.
    ''' </summary>
    Private mvarIsNhom As Boolean
    Public Property IsNhom() As Boolean
        Get
            Return mvarIsNhom
        End Get
        Set(Value As Boolean)
            mvarIsNhom = Value
        End Set
    End Property
    Public Property ColNhom() As BSColNhom
        Get
            Return mvarColNhom
        End Get
        Set(Value As BSColNhom)
            mvarColNhom = Value
        End Set
    End Property
    Public Property UserLogin() As BSNguoiDung
        Get
            Return mvarUserLogin
        End Get
        Set(value As BSNguoiDung)
            mvarUserLogin = value
        End Set
    End Property
    Public Property ColQuyenDaCo() As BLColMaTenParent
        Get
            Return mvarColQuyenDaCo
        End Get
        Set(value As BLColMaTenParent)
            mvarColQuyenDaCo = value
        End Set
    End Property
    Public Property ColNguoiDung() As BSColNguoiDung
        Get
            Return mvarColNguoiDung
        End Get
        Set(Value As BSColNguoiDung)
            mvarColNguoiDung = Value
        End Set
    End Property
    Public Property ColQuyen() As BLColMaTenParent
        Get
            Return mvarColQuyen
        End Get
        Set(Value As BLColMaTenParent)
            mvarColQuyen = Value
        End Set
    End Property
    Private mvarObjCurrent As BSPhanQuyenNguoiDung
    Private mvarIsSaveInput As Boolean
    Public Property IsSaveInput() As Boolean
        Get
            Return Me.mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            Me.mvarIsSaveInput = Value
        End Set
    End Property
    Public Property mObject() As BSPhanQuyenNguoiDung
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As BSPhanQuyenNguoiDung)
            Me.mvarObjCurrent = Value
        End Set
    End Property
    Private Function CheckValid() As Boolean
        Return True
    End Function
    Public Property Col() As BSColPhanQuyenNguoiDung
        Get
            Return Me.mvarCol
        End Get
        Set(ByVal Value As BSColPhanQuyenNguoiDung)
            Me.mvarCol = Value
        End Set
    End Property
    Public Property InputData() As Boolean
        Get
            Return Me.mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            Me.mvarInputData = Value
        End Set
    End Property
    ''' <summary>
    ''' Saves every entry in the group's Rights, both loaded and newly added, then stores one log
    ''' entry tied to the logged-in user and the group ID, with the codes 50 and 43 passed as they
    ''' stand. OK is disabled only after both steps succeed, so after an exception it stays enabled
    ''' for another try. The dialog is not closed here.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            If mvarIsNhom Then
                For Each item As BSPhanQuyenNguoiDung In mvarGroupCurrent.Rights
                    item.Save()
                Next
            Else
            End If
            If mvarIsNhom Then
                Dim mObjlog As New BSTheoDoiHanhDong 'ghi log nhóm user
                ' The log entry uses the group's DBWork and DataIOMethod, so it is stored through
                ' the same objects as the rights.
                mObjlog.DBWork = mvarGroupCurrent.DBWork
                mObjlog.DataIOMethod = mvarGroupCurrent.DataIOMethod
                mObjlog.Parent = mvarUserLogin
                mObjlog.ActionID = 50
                mObjlog.TableID = 43
                mObjlog.NgayThang = Now
                mObjlog.ObjectID = mvarGroupCurrent.ID
                mObjlog.Save()
            End If
            Me.cmdOk.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' Setting DialogResult on a form shown with ShowDialog closes it with OK; nothing is saved
        ' here.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub frmPhanQuyenNguoiDung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.cmdOk.NotifyDefault(True)
        ' OK starts disabled and is enabled later by a combo selection or an edit.
        cmdOk.Enabled = False

        If Me.mvarInputData = True Then
            Me.cmdNone.Enabled = True
            Me.cmdNone.Visible = True

        Else
            Me.cmdNone.Enabled = False
            Me.cmdNone.Visible = False
            ' The order matters: OK takes Cancel's old spot before Cancel moves into the hidden
            ' None button's spot, so the two visible buttons shift over with no gap.
            Me.cmdOk.Location = Me.cmdCancel.Location
            Me.cmdCancel.Location = Me.cmdNone.Location
        End If

    End Sub
    Friend Enum TypaSetStatusControls
        DisableCboUserName = 1
    End Enum
    Friend Function SetStatusControls() As Boolean

        Try
            ' ListView.SelectedItems returns a collection even when nothing is selected, so this
            ' test, and the one for cmdRemove, is decided by the combo selection alone. And
            ' evaluates both sides.
            If Me.cboNguoiDung.SelectedItem IsNot Nothing And Me.lvRightsAvaible.SelectedItems IsNot Nothing Then
                Me.cmdAdd.Enabled = True
            Else
                Me.cmdAdd.Enabled = False
            End If
            'Enable button remove from list right by decent
            If Me.cboNguoiDung.SelectedItem IsNot Nothing And Me.lvQuyen.SelectedItems IsNot Nothing Then
                Me.cmdRemove.Enabled = True
            Else
                Me.cmdRemove.Enabled = False
            End If

            If Me.cboNguoiDung.SelectedItem IsNot Nothing Then
                Me.cmdAddAll.Enabled = True
                Me.cmdRemoveAll.Enabled = True
            Else
                Me.cmdAddAll.Enabled = False
                Me.cmdRemoveAll.Enabled = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns True once both the list and the combo are filled. On an exception it shows the
    ''' message and Exit Function returns False.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try
            mvarColQuyen.ShowToListView(lvRightsAvaible, False)
            ' Group mode fills the combo from ColNhom, otherwise from ColNguoiDung, so IsNhom must
            ' be set before this call.
            If mvarIsNhom Then
                mvarColNhom.ShowToComboBox(cboNguoiDung)
            Else
                mvarColNguoiDung.ShowToComboBox(cboNguoiDung)
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            If Me.lvRightsAvaible.SelectedItems Is Nothing Then Exit Sub
            If Me.lvRightsAvaible.SelectedItems.Count <= 0 Then Exit Sub
            Dim mSelect As ListViewItem
            Dim mQuyen As BLMaTenParent
            ' Outside group mode the selection is ignored.
            If mvarIsNhom Then
                For Each mSelect In Me.lvRightsAvaible.SelectedItems
                    mQuyen = mSelect.Tag
                    ' A right whose ID is already in the group's Rights is skipped, whether it was
                    ' loaded or added earlier in this loop, so the group never gets two entries
                    ' for one right.
                    If CheckRightExist(mQuyen.ID) = False Then
                        ' The new right is held only in memory and in lvQuyen until OK calls Save
                        ' on it.
                        Dim mNew As New BSPhanQuyenNguoiDung("BS_DMUC_QuyenNhom")
                        mNew.DBWork = mvarGroupCurrent.DBWork
                        mNew.DataIOMethod = mvarGroupCurrent.DataIOMethod
                        mNew.Quyen = mQuyen
                        ' Parent.ID ties the new right to the current group.
                        mNew.Parent.ID = mvarGroupCurrent.ID
                        mvarGroupCurrent.Rights.Add(mNew)
                        mNew.ShowToListViewQuyen(Me.lvQuyen)
                        Me.cmdOk.Enabled = True
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Return TRUE là tồn tại
    ''' </summary>
    Private Function CheckRightExist(ByRef mRightID As Integer) As Boolean
        ' Scans the group's Rights by right ID. When nothing matches, or after an exception is
        ' shown, the function falls through and returns the Boolean default, False.
        Try
            For Each item As BSPhanQuyenNguoiDung In mvarGroupCurrent.Rights
                If item.Quyen.ID = mRightID Then Return True
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Friend Function CreateHeaderListview() As Boolean
        Try
            ' The / operator gives a Double that is rounded on assignment. For a width of 300, fW
            ' is 75 and the name column gets 3*75-5 = 220. For a width of 302, 75.5 rounds to 76
            ' and the name column gets 223.
            Dim fW As Integer = Me.lvQuyen.Width / 4
            Me.lvQuyen.Columns.Add("Mã", fW, HorizontalAlignment.Left)
            Me.lvQuyen.Columns.Add("Tên", 3 * fW - 5, HorizontalAlignment.Left)
            fW = Me.lvRightsAvaible.Width / 4
            Me.lvRightsAvaible.Columns.Add("Mã", fW, HorizontalAlignment.Left)
            Me.lvRightsAvaible.Columns.Add("Tên", 3 * fW - 5, HorizontalAlignment.Left)

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Friend Function SetSatusControl(ByVal Status As BSPhanQuyenNguoiDung.TypeStatusControls) As Boolean
        Try

            Select Case Status
                Case BSPhanQuyenNguoiDung.TypeStatusControls.EnableAfterSave
                Case Else
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub cboNguoiDung_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNguoiDung.SelectedIndexChanged
        Try
            ' Select Case True runs the first branch whose expression is True, so the block runs
            ' only when the event comes from cboNguoiDung itself.
            Select Case True
                Case (sender Is Me.cboNguoiDung)
                    If mvarIsNhom Then
                        ' In group mode the combo holds the items PrepareControls added from
                        ' ColNhom. The selected one becomes the group that all later edits act on.
                        mvarGroupCurrent = cboNguoiDung.SelectedItem
                        mvarGroupCurrent.LoadRight()
                        ' The list is cleared before it is refilled, so it shows only the rights
                        ' of the newly chosen group.
                        Me.lvQuyen.Items.Clear()
                        Me.txtDescription.Text = Me.mvarGroupCurrent.Description.Trim
                        mvarGroupCurrent.Rights.ShowToListViewQuyen(lvQuyen, False)
                        If mvarGroupCurrent.Rights.Count > 0 Then mvarOldRight = mvarGroupCurrent.Rights.Item(0)
                        'Luôn cho phép thay đổi nhóm thành viên.
                    Else
                    End If
                    SetStatusControls()
            End Select
            ' OK is enabled on any selection change, even before an edit, so the chosen group's
            ' rights can be saved as they stand.
            Me.cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAll.Click
        Try
            Dim mSelect As ListViewItem
            Dim mQuyen As BLMaTenParent
            ' Adds every available right to the current group, whether or not it is selected, and
            ' does nothing unless mvarIsNhom is set.
            If Not mvarIsNhom Then Exit Sub
            ' Walks Items, not SelectedItems, and uses CheckRightExist so that rights the group
            ' already holds are skipped.
            For Each mSelect In Me.lvRightsAvaible.Items
                mQuyen = mSelect.Tag
                If CheckRightExist(mQuyen.ID) = False Then
                    Dim mNew As New BSPhanQuyenNguoiDung("BS_DMUC_QuyenNhom")
                    mNew.DBWork = mvarGroupCurrent.DBWork
                    mNew.DataIOMethod = mvarGroupCurrent.DataIOMethod
                    mNew.Parent.ID = mvarGroupCurrent.ID
                    mNew.Quyen = mQuyen
                    mvarGroupCurrent.Rights.Add(mNew)
                    mNew.ShowToListViewQuyen(Me.lvQuyen)
                    Me.cmdOk.Enabled = True
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAll.Click
        Try
            ' Each listed right is deleted at once, as Remove does.
            For Each mSelect As ListViewItem In Me.lvQuyen.Items
                ' Tag must hold a BSPhanQuyenNguoiDung for this assignment to succeed.
                Dim mRight As BSPhanQuyenNguoiDung = mSelect.Tag
                mRight.Delete()
            Next
            ' As in cmdRemove, the single-line If ends at Else, so the next line clears the list
            ' in both modes. The group's Rights are emptied only in group mode.
            If mvarIsNhom Then mvarGroupCurrent.Rights.RemoveAll() Else
            Me.lvQuyen.Items.Clear()
            Me.cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Try
            If Me.lvQuyen.SelectedItems Is Nothing Then Exit Sub
            ' An empty selection leaves the rights and the list untouched.
            If Me.lvQuyen.SelectedItems.Count <= 0 Then Exit Sub
            Dim mSelect As ListViewItem
            Dim mRight As BSPhanQuyenNguoiDung
            For Each mSelect In Me.lvQuyen.SelectedItems
                mRight = mSelect.Tag
                ' The single-line If ends at Else, so mRight.Delete() on the next line runs for
                ' every selected item whether or not mvarIsNhom is set.
                If mvarIsNhom Then mvarGroupCurrent.Rights.Remove(mRight) Else
                mRight.Delete()
                ' Removing the ListViewItem keeps the list in step with Rights. OK is then enabled
                ' so the remaining set can be saved.
                Me.lvQuyen.Items.Remove(mSelect)
                Me.cmdOk.Enabled = True
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub lvRightsAvaible_Double(sender As Object, e As EventArgs) Handles lvRightsAvaible.DoubleClick
        ' The click handlers do not read sender or e, so passing Nothing reuses the Add button's
        ' logic when an item is double-clicked.
        Me.cmdAdd_Click(Nothing, Nothing)
    End Sub

    Private Sub lvQuyen_Double(sender As Object, e As EventArgs) Handles lvQuyen.DoubleClick
        ' Double-clicking a held right removes the selected rights, as the Remove button does.
        Me.cmdRemove_Click(Nothing, Nothing)
    End Sub
End Class
