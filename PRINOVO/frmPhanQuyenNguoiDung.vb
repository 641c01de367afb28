''' <summary>
''' Edits a user's list of rights in a dialog, and can also act as an entry form that appends
''' BSPhanQuyenNguoiDung records to a collection. Callers set the collections, the current object
''' and the InputData and IsSaveInput flags before showing the form. They then call
''' CreateHeaderListview and PrepareControls to build and fill lvQuyen. The add and remove handlers
''' change mvarUserCurrent.Rights and lvQuyen together, use CheckRightExist to skip IDs the user
''' already holds, and enable OK once something has changed. OK either stores the bound object into
''' Col and starts a fresh one, or closes the dialog with OK.
''' </summary>
Friend Class frmPhanQuyenNguoiDung
    Inherits System.Windows.Forms.Form

    Private mvarOldRight As BSPhanQuyenNguoiDung
    ''' <summary>
    ''' Object being edited; in input mode it is bound to the form's controls and replaced by a new
    ''' one after each OK.
    ''' </summary>
    Dim mvarObjCurrent As BSPhanQuyenNguoiDung
    ''' <summary>
    ''' When True, OK in input mode also calls Save on the object before it is added to Col.
    ''' </summary>
    Dim mvarIsSaveInput As Boolean

    Public Property ColQuyenDaCo() As BLData60.BLColMaTenParent
        Get
            ColQuyenDaCo = mvarColQuyenDaCo
        End Get
        Set(ByVal Value As BLData60.BLColMaTenParent)
            mvarColQuyenDaCo = Value
        End Set
    End Property

    Public Property ColNguoiDung() As BSColNguoiDung
        Get
            ColNguoiDung = mvarColNguoiDung
        End Get
        Set(ByVal Value As BSColNguoiDung)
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
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    Public Property mObject() As BSPhanQuyenNguoiDung
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BSPhanQuyenNguoiDung)
            mvarObjCurrent = Value
        End Set
    End Property

    Private Function CheckValid() As Boolean
        CheckValid = True
    End Function
    ''' <summary>
    ''' Target collection in input mode; its DBWork, DataIOMethod, TableName, Title and
    ''' ReportFileName are copied onto each object it receives.
    ''' </summary>
    Dim mvarCol As BSColPhanQuyenNguoiDung
    Public Property Col() As BSColPhanQuyenNguoiDung
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BSColPhanQuyenNguoiDung)
            mvarCol = Value
        End Set
    End Property

    ''' <summary>
    ''' Chooses the mode: True keeps the dialog open for entering several records and shows cmdNone,
    ''' while False makes OK just close the dialog.
    ''' </summary>
    Dim mvarInputData As Boolean
    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property
    Private mvarColQuyen As BLData60.BLColMaTenParent
    Private mvarColNguoiDung As BSColNguoiDung
    Private mvarColQuyenDaCo As BLData60.BLColMaTenParent
    ''' <summary>
    ''' User whose Rights collection the add and remove buttons edit and CheckRightExist searches.
    ''' </summary>
    Private mvarUserCurrent As BSNguoiDung


    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If CheckValid() = False Then Exit Sub
        If mvarInputData = True Then
            ' TakeObject runs first so the control values are read into the object before its
            ' settings are overwritten and it is saved or added.
            mvarObjCurrent.TakeObject()
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            ' Save runs before Add, so if Save throws, Add is never reached and the object stays
            ' out of Col.
            If mvarIsSaveInput = True Then mvarObjCurrent.Save()
            mvarCol.Add(mvarObjCurrent)

            ' A new object replaces the one just added, so later edits do not alter the entry
            ' already in Col; it gets the same settings plus ACCWork and is bound to the controls
            ' again through SetControlToObject.
            mvarObjCurrent = New BSPhanQuyenNguoiDung(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.SetControlToObject(Me)
            mvarObjCurrent.ShowObject()
            ' OK is turned back on only by the add and remove handlers.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            ' Outside input mode, setting DialogResult closes the modally shown form and reports
            ' OK to the caller.
            Dialogresult = DialogResult.OK
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Closes with OK without storing the bound object, which is how input mode is left.
        Dialogresult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dialogresult = DialogResult.Cancel
    End Sub

    Private Sub frmPhanQuyenNguoiDung_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' NotifyDefault draws cmdOk as the default button, while Enabled False keeps it unusable
        ' until a right is added or removed.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData = True Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' Order matters: cmdOk takes cmdCancel's original spot before cmdCancel moves into the
            ' hidden cmdNone's place, closing the gap cmdNone leaves.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub

    Friend Enum TypaSetStatusControls
        DisableCboUserName = 1
    End Enum

    Friend Function SetStatusControls() As Boolean
    End Function
    ''' <summary>
    ''' Fills lvQuyen from mvarColQuyen and returns True on success; on an exception it shows the
    ''' message and returns the function's default False. mObject must be set, because the message
    ''' box takes its caption from mObject.Title.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try
            mvarColQuyen.ShowToListView(lvQuyen, False)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, _
                            mObject.Title, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' With nothing selected there is nothing to add, so the handler leaves without
            ' enabling OK.
            If lvQuyen.SelectedItems Is Nothing Then
                Exit Sub
            ElseIf (lvQuyen.SelectedItems.Count <= 0) Then
                Exit Sub
            End If
            For Each mNodeSelected As ListViewItem In Me.lvQuyen.SelectedItems()
                ' Each selected row's Tag must hold a BLMaTenParent, whose ID is the key for the
                ' duplicate check.
                Dim mRightQuyen As BLData60.BLMaTenParent = CType(mNodeSelected.Tag, BLData60.BLMaTenParent)
                ' An ID already in the user's Rights is skipped, so a right selected twice or
                ' added on several clicks is stored only once.
                If CheckRightExist(mRightQuyen.ID) = False Then
                    ' The new right shares the user's DBWork and DataIOMethod and points back to
                    ' the user as its Parent.
                    Dim mRight As New BSPhanQuyenNguoiDung
                    mRight.DBWork = mvarUserCurrent.DBWork
                    mRight.DataIOMethod = mvarUserCurrent.DataIOMethod
                    mRight.Parent = mvarUserCurrent
                    mRight.Quyen = mRightQuyen
                    mvarUserCurrent.Rights.Add(mRight)
                    mRight.ShowToListViewQuyen(Me.lvQuyen)
                    ' OK is enabled only when at least one right was actually added.
                    cmdOk.Enabled = True
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, _
                           mObject.Title, _
                           MessageBoxButtons.OK, _
                           MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Linear search of mvarUserCurrent.Rights by Quyen.ID that returns True on the first match.
    ''' With no match, or after an exception is shown, the function ends with its default False, so
    ''' a failed lookup counts as not found.
    ''' </summary>
    Private Function CheckRightExist(ByRef mRightID As Integer) As Boolean
        Try
            For Each mRight As BSPhanQuyenNguoiDung In mvarUserCurrent.Rights()
                If mRight.Quyen.ID = mRightID Then
                    Return True
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, _
                           mObject.Title, _
                           MessageBoxButtons.OK, _
                           MessageBoxIcon.Error)
        End Try
    End Function
    Friend Function CreateHeaderListview() As Boolean
        Dim ColHeaderWidth As Integer
        Try
            ' The width is split into quarters: the code column gets one quarter and the name
            ' column three quarters minus 5 pixels. For example, a width of 400 gives 100 and 295,
            ' which is 395 in total. Assigning the Double quotient to an Integer rounds it, so a
            ' width of 402 gives 100.5, which rounds to the even 100.
            ColHeaderWidth = Me.lvQuyen.Width / 4
            lvQuyen.Columns.Add("Mã", ColHeaderWidth, HorizontalAlignment.Left)
            lvQuyen.Columns.Add("Tên", 3 * ColHeaderWidth - 5, HorizontalAlignment.Left)

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, _
                           mObject.Title, _
                           MessageBoxButtons.OK, _
                           MessageBoxIcon.Error)
        End Try
    End Function

    Friend Function SetSatusControl( _
                                    ByVal Status As BSPhanQuyenNguoiDung.TypeStatusControls) As Boolean
        Try
            Select Case Status

            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, _
                            mObject.Title, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End Try
    End Function


    Private Sub cboNguoiDung_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), _
                            mObject.Title, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)


        End Try

    End Sub

    Private Sub cmdAddAll_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Walks every row of lvQuyen rather than only the selection, with the same duplicate
            ' check and linking as cmdAdd_Click; the row is shown with ShowToListView instead of
            ' ShowToListViewQuyen.
            For Each mNodeSelected As ListViewItem In Me.lvQuyen.Items()
                Dim mRightQuyen As BLData60.BLMaTenParent = CType(mNodeSelected.Tag, BLData60.BLMaTenParent)
                If CheckRightExist(mRightQuyen.ID) = False Then
                    Dim mRight As New BSPhanQuyenNguoiDung
                    mRight.DBWork = mvarUserCurrent.DBWork
                    mRight.DataIOMethod = mvarUserCurrent.DataIOMethod
                    mRight.Parent = mvarUserCurrent
                    mRight.Quyen = mRightQuyen
                    mvarUserCurrent.Rights.Add(mRight)
                    mRight.ShowToListView(Me.lvQuyen)
                    cmdOk.Enabled = True
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, _
                           mObject.Title, _
                           MessageBoxButtons.OK, _
                           MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub cmdRemoveAll_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Clears both the user's Rights and every row so the list and the collection stay in
            ' step; OK is enabled even if both were already empty.
            mvarUserCurrent.Rights.RemoveAll()
            lvQuyen.Items.Clear()
            cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, _
                           mObject.Title, _
                           MessageBoxButtons.OK, _
                           MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If lvQuyen.SelectedItems Is Nothing Then
                Exit Sub
            ElseIf (lvQuyen.SelectedItems.Count <= 0) Then
                Exit Sub
            End If
            For Each lvItem As ListViewItem In Me.lvQuyen.SelectedItems()
                ' Rows removed here must carry a BSPhanQuyenNguoiDung in Tag; that object is taken
                ' out of Rights and its row out of the list, so the two stay matched.
                Dim mRight As BSPhanQuyenNguoiDung = CType(lvItem.Tag, BSPhanQuyenNguoiDung)
                mvarUserCurrent.Rights.Remove(mRight)
                lvQuyen.Items.Remove(lvItem)
                cmdOk.Enabled = True
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, _
                           mObject.Title, _
                           MessageBoxButtons.OK, _
                           MessageBoxIcon.Error)
        End Try
    End Sub

End Class
