' Lets an operator edit the rights held by one user or by one group, depending on IsNhom, using a
' catalog of all rights on the left and the chosen entry's rights on the right. The caller assigns
' the collections (ColQuyen, and ColNguoiDung or ColNhom), UserLogin and mObject, then calls
' CreateHeaderListview and PrepareControls before showing the form. Picking an entry in
' cboNguoiDung stores it in mvarUserCurrent or mvarGroupCurrent, and every add, remove and save
' handler works on that stored object. Additions only change the in-memory Rights collection until
' OK saves them. Removals call Delete at once, and OK also writes one action-log record.
Imports BLData60
Imports PRINOVO

Friend Class frmPhanQuyenNguoiDung
    Inherits System.Windows.Forms.Form

    Dim mvarCol As BSColPhanQuyenNguoiDung
    ''' <summary>
    ''' When False, the Load handler hides cmdNone and moves cmdOk and cmdCancel into its place.
    ''' </summary>
    Dim mvarInputData As Boolean

    ''' <summary>
    ''' Catalog of every right, shown in lvRightsAvaible; the add handlers read each row's Tag as a
    ''' BLMaTenParent.
    ''' </summary>
    Dim mvarColQuyen As BLData60.BLColMaTenParent
    Dim mvarColNguoiDung As PRINOVO.BSColNguoiDung
    Dim mvarColNhom As PRINOVO.BSColNhom
    Dim mvarColQuyenDaCo As BLData60.BLColMaTenParent
    ''' <summary>
    ''' The user picked in the combo in user mode; its Rights collection is what add, remove,
    ''' apply-group and OK act on.
    ''' </summary>
    Dim mvarUserCurrent As PRINOVO.BSNguoiDung
    ''' <summary>
    ''' The group picked in the combo in group mode, playing the same role as mvarUserCurrent.
    ''' </summary>
    Dim mvarGroupCurrent As PRINOVO.BSNhom
    ''' <summary>
    ''' After each selection this holds the first loaded right, or keeps its earlier value when the
    ''' new entry has none.
    ''' </summary>
    Dim mvarOldRight As BSPhanQuyenNguoiDung
    ''' <summary>
    ''' Recorded as the Parent of the action-log record that OK writes.
    ''' </summary>
    Dim mvarUserLogin As PRINOVO.BSNguoiDung
    ''' <summary>
    ''' Chooses group mode or user mode. It must be set before PrepareControls, because it decides
    ''' which collection fills the combo and which current object every handler uses.
    ''' </summary>
    Dim mvarIsNhom As Boolean

    Public Property IsNhom() As Boolean
        Get
            IsNhom = mvarIsNhom
        End Get
        Set(ByVal Value As Boolean)
            mvarIsNhom = Value
        End Set
    End Property

    Public Property ColNhom() As PRINOVO.BSColNhom
        Get
            ColNhom = mvarColNhom
        End Get
        Set(ByVal Value As PRINOVO.BSColNhom)
            mvarColNhom = Value
        End Set
    End Property

    Public Property UserLogin() As PRINOVO.BSNguoiDung
        Get
            UserLogin = mvarUserLogin
        End Get
        Set(ByVal Value As PRINOVO.BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property

    Public Property ColQuyenDaCo() As BLData60.BLColMaTenParent
        Get
            ColQuyenDaCo = mvarColQuyenDaCo
        End Get
        Set(ByVal Value As BLData60.BLColMaTenParent)
            mvarColQuyenDaCo = Value
        End Set
    End Property

    Public Property ColNguoiDung() As PRINOVO.BSColNguoiDung
        Get
            ColNguoiDung = mvarColNguoiDung
        End Get
        Set(ByVal Value As PRINOVO.BSColNguoiDung)
            mvarColNguoiDung = Value
        End Set
    End Property

    Public Property ColQuyen() As BLData60.BLColMaTenParent
        Get
            ColQuyen = mvarColQuyen
        End Get
        Set(ByVal Value As BLData60.BLColMaTenParent)
            mvarColQuyen = Value
        End Set
    End Property

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    ''' <summary>
    ''' Every error handler reads Title from this object for the message box caption, so it needs to
    ''' be assigned before any handler can report an error.
    ''' </summary>
    Public Property mObject() As BSPhanQuyenNguoiDung
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BSPhanQuyenNguoiDung)
            mvarObjCurrent = Value
        End Set
    End Property


    Dim mvarObjCurrent As BSPhanQuyenNguoiDung
    Dim mvarIsSaveInput As Boolean


    ''' <summary>
    ''' Returns True for every state of the form.
    ''' </summary>
    Private Function CheckValid() As Boolean

        Return True

    End Function

    Public Property Col() As BSColPhanQuyenNguoiDung
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BSColPhanQuyenNguoiDung)
            mvarCol = Value
        End Set
    End Property

    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    ''' <summary>
    ''' Saves each right of the current user or group, then writes an action-log record. That record
    ''' carries the entry's DBWork, DataIOMethod and ID, has the login user as Parent and uses the
    ''' current time. Rights removed earlier were already deleted, so this loop only covers the ones
    ''' that remain.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            If mvarIsNhom Then
                For Each objPhanQuyen As BSPhanQuyenNguoiDung In mvarGroupCurrent.Rights
                    objPhanQuyen.Save()
                Next
            Else
                For Each objPhanQuyen As BSPhanQuyenNguoiDung In mvarUserCurrent.Rights
                    objPhanQuyen.Save()
                Next
            End If
            Dim objTheoDoiHanhDong As New BSTheoDoiHanhDong
            If mvarIsNhom Then
                objTheoDoiHanhDong.DBWork = mvarGroupCurrent.DBWork
                objTheoDoiHanhDong.DataIOMethod = mvarGroupCurrent.DataIOMethod
                objTheoDoiHanhDong.ObjectID = mvarGroupCurrent.ID
            Else
                objTheoDoiHanhDong.DBWork = mvarUserCurrent.DBWork
                objTheoDoiHanhDong.DataIOMethod = mvarUserCurrent.DataIOMethod
                objTheoDoiHanhDong.ObjectID = mvarUserCurrent.ID
            End If
            objTheoDoiHanhDong.Parent = mvarUserLogin
            objTheoDoiHanhDong.ActionID = 50
            objTheoDoiHanhDong.TableID = 43
            objTheoDoiHanhDong.NgayThang = Now
            objTheoDoiHanhDong.Save()
            ' Reached only when every save succeeds, so after a failure OK stays enabled and the
            ' operator can retry.
            cmdOk.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Stop)

        End Try

    End Sub

    ''' <summary>
    ''' Closes a modal form with OK without saving anything itself.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' NotifyDefault(True) draws cmdOk as the default button. OK starts disabled until a selection
    ''' or an edit occurs.
    ''' </summary>
    Private Sub frmPhanQuyenNguoiDung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            Me.cmdNone.Enabled = True
            Me.cmdNone.Visible = True
        Else
            Me.cmdNone.Enabled = False
            Me.cmdNone.Visible = False
            ' The order matters: cmdOk takes Cancel's position before Cancel is moved to the
            ' hidden None button's position, which shifts both buttons one slot over.
            Me.cmdOk.Location = Me.cmdCancel.Location
            Me.cmdCancel.Location = Me.cmdNone.Location
        End If

    End Sub

    ''' <summary>
    ''' The Boolean result is never assigned, so this returns False. ListView.SelectedItems returns
    ''' a collection object rather than Nothing. As a result, the add and remove buttons follow only
    ''' whether an entry is selected in the combo.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            If (cboNguoiDung.SelectedItem IsNot Nothing) And lvRightsAvaible.SelectedItems IsNot Nothing Then
                cmdAdd.Enabled = True
            Else
                cmdAdd.Enabled = False
            End If
            If (cboNguoiDung.SelectedItem IsNot Nothing) And lvQuyen.SelectedItems IsNot Nothing Then
                cmdRemove.Enabled = True
            Else
                cmdRemove.Enabled = False
            End If
            If cboNguoiDung.SelectedItem IsNot Nothing Then
                Me.cmdAddAll.Enabled = True
                Me.cmdRemoveAll.Enabled = True
            Else
                Me.cmdAddAll.Enabled = False
                Me.cmdRemoveAll.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Stop)

        End Try
    End Function

    ''' <summary>
    ''' Fills the catalog list and the combo from the collections for the current mode. It returns
    ''' True on success and False after a shown error.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try
            Me.mvarColQuyen.ShowToListView(Me.lvRightsAvaible, False)
            If mvarIsNhom Then
                mvarColNhom.ShowToComboBox(Me.cboNguoiDung)
            Else
                mvarColNguoiDung.ShowToComboBox(Me.cboNguoiDung)
            End If
            PrepareControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Function
        End Try


    End Function

    ''' <summary>
    ''' For each selected catalog row, this creates a right unless one with the same ID already
    ''' exists, attaches it to the current entry and shows it in lvQuyen. Nothing is stored until
    ''' OK. If an exception occurs partway, the rights added before it stay in the collection.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try

            ' This guards the empty selection; Exit Try skips to the end of the handler without an
            ' error.
            If Me.lvRightsAvaible.SelectedItems Is Nothing Then Exit Try
            If Me.lvRightsAvaible.SelectedItems.Count <= 0 Then Exit Try
            For Each objListViewItem As ListViewItem In Me.lvRightsAvaible.SelectedItems
                Dim objMaTenParent As BLMaTenParent = objListViewItem.Tag
                If CheckRightExist(objMaTenParent.ID) = False Then
                    Dim objRight As New BSPhanQuyenNguoiDung
                    objRight.Quyen = objMaTenParent
                    If mvarIsNhom Then
                        ' Group rights get a separate table name and receive only the group's ID
                        ' in their existing Parent. User rights get the user object itself as
                        ' Parent.
                        objRight.TableName = "BS_DMUC_QuyenNhom"
                        objRight.DBWork = mvarGroupCurrent.DBWork
                        objRight.DataIOMethod = mvarGroupCurrent.DataIOMethod
                        objRight.Parent.ID = mvarGroupCurrent.ID
                        mvarGroupCurrent.Rights.Add(objRight)
                    Else
                        objRight.DBWork = mvarUserCurrent.DBWork
                        objRight.DataIOMethod = mvarUserCurrent.DataIOMethod
                        objRight.Parent = mvarUserCurrent
                        mvarUserCurrent.Rights.Add(objRight)
                    End If
                    ' The remove handlers read each lvQuyen row's Tag as a BSPhanQuyenNguoiDung.
                    objRight.ShowToListViewQuyen(Me.lvQuyen)
                    Me.cmdOk.Enabled = True
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Stop)

        End Try

    End Sub

    ''' <summary>
    ''' Returns True when a right with this ID is already in the current user's or group's Rights. Returns False
    ''' on no match and also after an error, since the function then ends without a Return.
    ''' </summary>
    Private Function CheckRightExist(ByRef mRightID As Integer) As Boolean

        Try

            ' Linear scan comparing catalog IDs, so the cost grows with the number of rights
            ' already held.
            If mvarIsNhom Then
                For Each objRight As BSPhanQuyenNguoiDung In mvarGroupCurrent.Rights
                    If objRight.Quyen.ID = mRightID Then
                        Return True
                    End If
                Next
            Else
                For Each objRight As BSPhanQuyenNguoiDung In mvarUserCurrent.Rights
                    If objRight.Quyen.ID = mRightID Then
                        Return True
                    End If
                Next
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try

    End Function

    ''' <summary>
    ''' Splits each list's width into a quarter for the code column and three quarters minus 5 for
    ''' the name column. Width / 4 is a Double rounded to even on assignment. For example, a width
    ''' of 402 gives 100.5, which becomes 100, so the columns are 100 and 295. Each call adds
    ''' columns again, so it belongs before PrepareControls and is meant to run once. It returns
    ''' False.
    ''' </summary>
    Friend Function CreateHeaderListview() As Boolean
        Try
            Dim mWidth As Integer
            mWidth = Me.lvQuyen.Width / 4
            Me.lvQuyen.Columns.Add("Mã", mWidth, HorizontalAlignment.Left)
            Me.lvQuyen.Columns.Add("Tên", mWidth * 3 - 5, HorizontalAlignment.Left)
            mWidth = Me.lvRightsAvaible.Width / 4
            Me.lvRightsAvaible.Columns.Add("Mã", mWidth, HorizontalAlignment.Left)
            Me.lvRightsAvaible.Columns.Add("Tên", mWidth * 3 - 5, HorizontalAlignment.Left)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try

    End Function

    ''' <summary>
    ''' The only case has no statements, so any Status value leaves the controls unchanged and the
    ''' function returns False.
    ''' </summary>
    Friend Function SetSatusControl(ByVal Status As BSPhanQuyenNguoiDung.TypeStatusControls) As Boolean
        Try
            Select Case Status
                Case frmPhanQuyenNguoiDung.TypaSetStatusControls.DisableCboUserName

            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try

    End Function

    ''' <summary>
    ''' Select Case True runs the branch only when the event came from cboNguoiDung. Each selection
    ''' reloads the chosen entry's rights and redraws lvQuyen.
    ''' </summary>
    Private Sub cboNguoiDung_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNguoiDung.SelectedIndexChanged
        Try
            Select Case True
                Case sender Is cboNguoiDung
                    If Not mvarIsNhom Then '---KIỂM TRA xem đó là nhóm hay lấy theo từng user
                        mvarUserCurrent = cboNguoiDung.SelectedItem
                        mvarUserCurrent.LoadRight()
                        ' Clearing first stops the previous entry's rows from staying in the list.
                        Me.lvQuyen.Items.Clear()
                        Me.txtDescription.Text = Me.mvarUserCurrent.Description.Trim
                        mvarUserCurrent.Rights.ShowToListViewQuyen(Me.lvQuyen, False)
                        ' Copying group rights is offered only in user mode.
                        Me.cmdApplyGroup.Enabled = True
                        If mvarUserCurrent.Rights.Count > 0 Then
                            mvarOldRight = mvarUserCurrent.Rights(0)
                        End If
                    Else
                        mvarGroupCurrent = cboNguoiDung.SelectedItem
                        mvarGroupCurrent.LoadRight()
                        Me.lvQuyen.Items.Clear()
                        Me.txtDescription.Text = Me.mvarGroupCurrent.Description.Trim
                        mvarGroupCurrent.Rights.ShowToListViewQuyen(Me.lvQuyen, False)
                        If mvarGroupCurrent.Rights.Count > 0 Then
                            mvarOldRight = mvarGroupCurrent.Rights(0)
                        End If
                    End If
                    SetStatusControls()
            End Select
            ' OK is enabled even when nothing changed, so the loaded rights can be saved again as
            ' they are.
            cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Stop)

        End Try
    End Sub

    ''' <summary>
    ''' Same steps as cmdAdd_Click, applied to every catalog row. Rights already present are
    ''' skipped, so a second press adds nothing.
    ''' </summary>
    Private Sub cmdAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAll.Click
        Try
            For Each objListViewItem As ListViewItem In Me.lvRightsAvaible.Items
                Dim objMaTenParent As BLMaTenParent = objListViewItem.Tag
                If CheckRightExist(objMaTenParent.ID) = False Then
                    Dim objRight As New BSPhanQuyenNguoiDung
                    objRight.Quyen = objMaTenParent
                    If mvarIsNhom Then
                        objRight.TableName = "BS_DMUC_QuyenNhom"
                        objRight.DBWork = mvarGroupCurrent.DBWork
                        objRight.DataIOMethod = mvarGroupCurrent.DataIOMethod
                        objRight.Parent.ID = mvarGroupCurrent.ID
                        mvarGroupCurrent.Rights.Add(objRight)
                    Else
                        objRight.DBWork = mvarUserCurrent.DBWork
                        objRight.DataIOMethod = mvarUserCurrent.DataIOMethod
                        objRight.Parent = mvarUserCurrent
                        mvarUserCurrent.Rights.Add(objRight)
                    End If
                    objRight.ShowToListViewQuyen(Me.lvQuyen)
                    Me.cmdOk.Enabled = True

                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Stop)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes every right shown in lvQuyen right away, before OK, and then empties both the Rights
    ''' collection and the list. If a Delete throws, the collection and the list keep their
    ''' remaining rows.
    ''' </summary>
    Private Sub cmdRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAll.Click
        Try
            For Each objListViewItem As ListViewItem In Me.lvQuyen.Items
                Dim objRight As BSPhanQuyenNguoiDung = objListViewItem.Tag
                objRight.Delete()
            Next
            If mvarIsNhom Then
                mvarGroupCurrent.Rights.RemoveAll()
            Else
                mvarUserCurrent.Rights.RemoveAll()
            End If
            Me.lvQuyen.Items.Clear()
            Me.cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Stop)


        End Try

    End Sub

    ''' <summary>
    ''' Each selected right leaves the current entry's collection and is deleted immediately, not
    ''' when OK is pressed. Its row is then removed from lvQuyen.
    ''' </summary>
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Try
            If Me.lvQuyen.SelectedItems Is Nothing Then Exit Try
            If Me.lvQuyen.SelectedItems.Count <= 0 Then Exit Try
            For Each objListViewItem As ListViewItem In Me.lvQuyen.SelectedItems
                Dim objRight As BSPhanQuyenNguoiDung = objListViewItem.Tag
                If mvarIsNhom Then
                    mvarGroupCurrent.Rights.Remove(objRight)
                Else
                    mvarUserCurrent.Rights.Remove(objRight)
                End If
                objRight.Delete()
                Me.lvQuyen.Items.Remove(objListViewItem)
                Me.cmdOk.Enabled = True
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Stop)


        End Try
    End Sub

    ''' <summary>
    ''' Nothing is passed for sender and e, which cmdAdd_Click does not read.
    ''' </summary>
    Private Sub lvRightsAvaible_Double(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvRightsAvaible.DoubleClick
        Me.cmdAdd_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Nothing is passed for sender and e, which cmdRemove_Click does not read.
    ''' </summary>
    Private Sub lvQuyen_Double(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvQuyen.DoubleClick
        Me.cmdRemove_Click(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Copies the rights of the user's group into the current user, skipping IDs the user already
    ''' holds. A user without a group (Nhom.ID of 0 or less) first picks one. Otherwise the operator
    ''' confirms in a dialog whose default button is Cancel. The new rights are stored only when OK
    ''' is pressed.
    ''' </summary>
    Private Sub cmdApplyGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApplyGroup.Click
        Try
            If Me.cboNguoiDung.SelectedItem Is Nothing Then Exit Sub
            Dim objGroup As New BSNhom
            objGroup.DBWork = mvarUserCurrent.DBWork
            If mvarUserCurrent.Nhom.ID <= 0 Then
                MessageBox.Show("Người dùng này không nằm trong nhóm nào!", "Phân quyền người dùng", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Using frmSelect1Combo As New frmInputData1Combo
                With frmSelect1Combo
                    .Text = "Chọn nhóm"
                    .lblCombo1.Text = "Nhóm"
                    Me.ColNhom.ShowToComboBox(.cboCombo1)
                    .PrepareData()
                    .ShowDialog()
                    ' Leaving here also disposes the selection form through Using.
                    If .DialogResult <> Windows.Forms.DialogResult.OK Then Exit Sub
                    ' Changes the user's group ID only in memory; nothing in this handler saves
                    ' the user.
                    mvarUserCurrent.Nhom.ID = .cboCombo1.SelectedItem.id
                End With
                End Using
            Else
                Dim Answer As DialogResult
                Answer = MessageBox.Show("Bạn có muốn gán tất cả quyền của nhóm cho người dùng này không?", "Phân quyền người dùng", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
                If Answer = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
            End If
            ' The ID has to be set before Load and LoadRight so that they read this group and its
            ' rights.
            objGroup.ID = mvarUserCurrent.Nhom.ID
            objGroup.Load()

            objGroup.LoadRight()
            For Each rThai As BSPhanQuyenNguoiDung In objGroup.Rights
                If CheckRightExist(rThai.Quyen.ID) = False Then
                    ' A new right owned by the user is created, instead of reusing the group's
                    ' right object, so saving writes it under the user.
                    Dim rNewRight As New BSPhanQuyenNguoiDung
                    rNewRight.DBWork = mvarUserCurrent.DBWork
                    rNewRight.DataIOMethod = mvarUserCurrent.DataIOMethod
                    rNewRight.Parent = mvarUserCurrent
                    rNewRight.Quyen = rThai.Quyen
                    mvarUserCurrent.Rights.Add(rNewRight)
                    rNewRight.ShowToListViewQuyen(Me.lvQuyen)
                    cmdOk.Enabled = True
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Stop)

        End Try


    End Sub

    ''' <summary>
    ''' Its single value is the one SetSatusControl checks against.
    ''' </summary>
    Enum TypaSetStatusControls
        DisableCboUserName = 1
    End Enum

End Class
