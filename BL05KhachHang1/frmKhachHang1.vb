''' <summary>
''' Edits one BLKhachHang1 object in a dialog. ShowObject copies its fields into text boxes, check
''' boxes and combo boxes, and TakeObject copies them back. The caller sets Col, mObject,
''' ColFlagType and optionally ColRateCode, then calls PrepareControls to fill the combo lists
''' before ShowObject, because ShowObject selects items by their text. With InputData off, OK closes
''' the dialog with DialogResult.OK. With it on, OK adds the object to Col, saving it first when
''' IsSaveInput is set, and starts a fresh object from Col's settings so entries can be typed one
''' after another.
''' </summary>
Friend Class frmKhachHang1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives each finished entry in input mode, and supplies the DBWork, DataIOMethod,
    ''' TableName, Title and ReportFileName copied onto that entry.
    ''' </summary>
    Private mvarCol As BLColKhachHang1
    ''' <summary>
    ''' True keeps the dialog open after OK so that it takes entry after entry; False makes OK end
    ''' the dialog.
    ''' </summary>
    Private mvarInputData As Boolean
    Private mvarObjCurrent As BLKhachHang1
    ''' <summary>
    ''' Read only in input mode, where True makes cmdOk_Click call Save on each entry before it is
    ''' added to mvarCol.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    ''' <summary>
    ''' Kind list shown in cboFlagType; its DBWork and DataIOMethod also serve the user and address
    ''' lists loaded in PrepareControls.
    ''' </summary>
    Private mvarColFlagType As BLData60.BLColIndex
    ''' <summary>
    ''' Held as Object and called late-bound; Nothing or a String leaves both rate combos unfilled.
    ''' </summary>
    Private mvarColRateCode As Object

    Property ColRateCode() As Object
        Get
            Return mvarColRateCode
        End Get
        Set(ByVal Value As Object)
            mvarColRateCode = Value
        End Set
    End Property

    Property ColFlagType() As BLData60.BLColIndex
        Get
            Return mvarColFlagType
        End Get
        Set(ByVal Value As BLData60.BLColIndex)
            mvarColFlagType = Value
        End Set
    End Property

    Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    ''' <summary>
    ''' The object being edited; ShowObject, TakeObject and the selection handlers all dereference
    ''' it, so it must be set before any of them runs.
    ''' </summary>
    Property mObject() As BLKhachHang1
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As BLKhachHang1)
            mvarObjCurrent = Value
        End Set
    End Property

    Private Function CheckValid() As Boolean
        ' Returns True unconditionally, so cmdOk_Click always goes on to TakeObject.
        CheckValid = True
    End Function

    Property Col() As BLColKhachHang1
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BLColKhachHang1)
            mvarCol = Value
        End Set
    End Property

    Property InputData() As Boolean
        Get
            Return mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click

        If Not CheckValid() Then Exit Sub

        ' A failed TakeObject has already shown its message box; the dialog stays open, and fields
        ' written before the failing one remain on the object.
        If Not TakeObject() Then Exit Sub


        If mvarInputData Then
            ' The entry takes the collection's connection and settings before Save is called, so
            ' it is written through the same DBWork and DataIOMethod to the same TableName.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            If mvarIsSaveInput Then mvarObjCurrent.Save()
            ' The entry is added whether or not it was saved.
            mvarCol.Add(mvarObjCurrent)
            ' A fresh object replaces the one just added, so later edits go to the new entry and
            ' leave the one in mvarCol alone; it takes its settings from mvarCol, ACCWork
            ' included.
            mvarObjCurrent = New BLKhachHang1(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName

            ' Carries the current flag type over to the next entry so it need not be picked again;
            ' with none picked the new entry keeps its own blank kind.
            If Not cboFlagType.SelectedItem Is Nothing Then mvarObjCurrent.FlagType = cboFlagType.SelectedItem
            ShowObject()
            ' Disabling comes after ShowObject because filling the boxes fires the TextChanged
            ' handlers, which would turn OK back on.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
            txtMa.Select()

        Else
            ' The object already holds the typed values from TakeObject; setting DialogResult
            ' closes the modal dialog.
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNone.Click
        ' Closes with OK without calling TakeObject, so values typed since the last entry are not
        ' copied to the object.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmKhachHang_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Draws OK as the default button; it starts disabled until an edit enables it.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False

        ' In input mode cmdNone is the way out with OK; otherwise it is hidden, OK moves into
        ' Cancel's place and Cancel moves into cmdNone's.
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If

    End Sub

    Private Sub txtMa_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAccCode.TextChanged, txtMa.TextChanged, txtTen.TextChanged, txtDiaChiText.TextChanged, txtGiamDoc.TextChanged, txtDienThoai.TextChanged, txtFax.TextChanged, txtTaiKhoan.TextChanged, txtMaSoThue.TextChanged, txtKeToanTruong.TextChanged, txtNguoiGiaoDich.TextChanged, txtWebSite.TextChanged, txtEmail.TextChanged, txtGhiChu.TextChanged
        ' Shares TextChanged events with txt_KeyChange; this one enables OK only when txtTen holds
        ' non-blank text, whichever box changed, and neither handler ever disables OK.
        If txtTen.Text.ToString.Trim <> "" Then cmdOk.Enabled = True
    End Sub


    ''' <summary>
    ''' Each selection is stored on the current object at once, not in TakeObject, so it stays on
    ''' the object even if OK is never pressed.
    ''' </summary>
    Public Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboDiaChi.SelectedIndexChanged, cboFlagType.SelectedIndexChanged, cboNguoiDung.SelectedIndexChanged
        Try
            ' SelectedItem is Nothing when the index is -1 (ShowObject clearing the box for a new
            ' entry); the object then keeps what it holds.
            If sender.SelectedItem Is Nothing Then Exit Sub
            ' Select Case True runs the first Case whose test is True, here the one naming the
            ' control that raised the event.
            Select Case True
                Case sender Is cboDiaChi
                    mvarObjCurrent.DiaChi = cboDiaChi.SelectedItem
                Case sender Is cboFlagType
                    mvarObjCurrent.FlagType = cboFlagType.SelectedItem
                Case sender Is cboNguoiDung
                    mvarObjCurrent.NguoiDung = cboNguoiDung.SelectedItem
            End Select


            cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the combo lists; it must run before ShowObject, which selects entries by matching
    ''' their text with FindStringExact.
    ''' </summary>
    Friend Function PrepareControls() As Boolean
        Try
            ' mvarColFlagType must already be set, since it also supplies the connection for the
            ' lists loaded below.
            mvarColFlagType.ShowToComboBox(cboFlagType)

            ' A String in ColRateCode is treated like Nothing: the rate combos stay empty and
            ' ShowObject's rate matching finds nothing.
            If Not mvarColRateCode Is Nothing Then
                If Not TypeOf (mvarColRateCode) Is String Then
                    mvarColRateCode.ShowToComboBox(cboRateCode)
                    mvarColRateCode.ShowToComboBox(cboRateCode2)
                End If
            End If

            ' Users and addresses are listed over the kind list's connection; the address box
            ' takes BLDiaChi items, as the object's DiaChi is one.
            Dim mColNguoiDung As New PRINOVO.BSColNguoiDung
            mColNguoiDung.DBWork = mvarColFlagType.DBWork
            mColNguoiDung.DataIOMethod = mvarColFlagType.DataIOMethod
            mColNguoiDung.LoadAll()
            mColNguoiDung.ShowToComboBox(cboNguoiDung)
            Dim mColDiaChi As New BLData60.BLColIndex("DMUC_CHDiaChi")
            mColDiaChi.DBWork = mvarColFlagType.DBWork
            mColDiaChi.DataIOMethod = mvarColFlagType.DataIOMethod
            mColDiaChi.LoadAll()
            ' Clearing first means a second call to PrepareControls does not list each address
            ' twice.
            cboDiaChi.Items.Clear()
            For Each mIndex As BLData60.BLIndex In mColDiaChi
                Dim mDiaChi As New BLData60.BLDiaChi
                mDiaChi.ID = mIndex.ID
                mDiaChi.Ten = mIndex.Ten
                cboDiaChi.Items.Add(mDiaChi)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Copies the object into the controls. Each assignment fires the matching change handler,
    ''' which can enable OK, so callers that want OK off must disable it afterwards. Returns False
    ''' after a message box if a field throws.
    ''' </summary>
    Function ShowObject() As Boolean
        Try
            With mvarObjCurrent
                chkIsPrintRate.Checked = .IsPrintRate
                chkIsRateNet.Checked = .IsRateNet
                txtSalesID.Text = .SalesID
                ' IIf treats GeoCode as a Boolean: non-zero shows it with digit grouping, e.g.
                ' 12345 becomes 12,345 under en-US, while zero shows 0.
                txtGeoCode.Text = IIf(.GeoCode, .GeoCode.ToString("###,###"), 0)
                txtMa.Text = .Ma
                txtTen.Text = .Ten
                txtDiaChiText.Text = .DiaChiText
                txtGiamDoc.Text = .GiamDoc
                txtDienThoai.Text = .DienThoai
                txtFax.Text = .Fax
                txtTaiKhoan.Text = .TaiKhoan
                txtMaSoThue.Text = .MaSoThue
                txtKeToanTruong.Text = .KeToanTruong
                txtNguoiGiaoDich.Text = .NguoiGiaoDich
                txtWebSite.Text = .WebSite
                txtEmail.Text = .Email
                txtGhiChu.Text = .GhiChu
                txtStore1.Text = .Store1
                txtStore2.Text = .Store2
                txtStore3.Text = IIf(.Store3, .Store3.ToString("###,###"), 0)
                txtStore4.Text = IIf(.Store4, .Store4.ToString("###,###"), 0)
                ' FindStringExact returns -1 when no item has the text, which clears the
                ' selection; a matched item fires Combo_SelectedIndexChanged, which writes the
                ' same item back onto the object.
                cboFlagType.SelectedIndex = cboFlagType.FindStringExact(.FlagType.Ten)
                cboNguoiDung.SelectedIndex = cboNguoiDung.FindStringExact(.NguoiDung.UserName)
                cboDiaChi.SelectedIndex = cboDiaChi.FindStringExact(.DiaChi.Ten)

                ' Rate lookups that fail are ignored so the other fields still show. A code of 0
                ' or less clears the combo's selection.
                Try
                    If mvarObjCurrent.RateCode > 0 Then
                        Dim MyRate As New BFORateCode_A
                        MyRate.DBWork = mvarObjCurrent.DBWork
                        MyRate.ID = mvarObjCurrent.RateCode
                        MyRate.Load()
                        ' The rate's Ten is loaded by ID so it can be matched against the combo
                        ' text; the selection fires cboRateCode_SelectedIndexChanged, which stores
                        ' the same ID again.
                        cboRateCode.SelectedIndex = cboRateCode.FindStringExact(MyRate.Ten)
                    Else
                        cboRateCode.SelectedIndex = -1
                    End If


                    If mvarObjCurrent.RateCode2 > 0 Then
                        Dim MyRate2 As New BFORateCode_A
                        MyRate2.DBWork = mvarObjCurrent.DBWork
                        MyRate2.ID = mvarObjCurrent.RateCode2
                        MyRate2.Load()
                        cboRateCode2.SelectedIndex = cboRateCode2.FindStringExact(MyRate2.Ten)
                    Else
                        cboRateCode2.SelectedIndex = -1
                    End If
                Catch ex As Exception
                End Try

                txtCapDo.Text = IIf(.CapDo, .CapDo.ToString("###,###"), 0)
                ' The literal equals the default Date value, so an unset TGTN shows the current
                ' time instead.
                txtTGTN.Text = IIf(.TGTN <> #12:00:00 AM#, .TGTN, DateTime.Now)
                txtAccCode.Text = .AccCode

                ' A new object with ID 0 cannot be printed.
                If .ID = 0 Then cmdPrint.Enabled = False
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Show Object", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the controls back into the object, trimming text; combo selections are not read here
    ''' because the selection handlers already stored them.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            With mvarObjCurrent
                .IsPrintRate = chkIsPrintRate.Checked
                .IsRateNet = chkIsRateNet.Checked
                .SalesID = txtSalesID.Text.Trim
                ' Blank numeric boxes become 0; for example, '  ' gives GeoCode 0, while 'abc'
                ' makes CInt throw, so the message box below appears and False is returned.
                If txtGeoCode.Text.Trim <> "" Then .GeoCode = CInt(txtGeoCode.Text.Trim) Else .GeoCode = 0
                .Ma = txtMa.Text.Trim
                .Ten = txtTen.Text.Trim
                .DiaChiText = txtDiaChiText.Text.Trim
                .GiamDoc = txtGiamDoc.Text.Trim
                .DienThoai = txtDienThoai.Text.Trim
                .Fax = txtFax.Text.Trim
                .TaiKhoan = txtTaiKhoan.Text.Trim
                .MaSoThue = txtMaSoThue.Text.Trim
                .KeToanTruong = txtKeToanTruong.Text.Trim
                .NguoiGiaoDich = txtNguoiGiaoDich.Text.Trim
                .WebSite = txtWebSite.Text.Trim
                .Email = txtEmail.Text.Trim
                .GhiChu = txtGhiChu.Text.Trim
                .Store1 = txtStore1.Text.Trim
                .Store2 = txtStore2.Text.Trim
                If txtStore3.Text.Trim <> "" Then .Store3 = CInt(txtStore3.Text.Trim) Else .Store3 = 0
                If txtStore4.Text.Trim <> "" Then .Store4 = CDbl(txtStore4.Text.Trim) Else .Store4 = 0
                If txtCapDo.Text.Trim <> "" Then .CapDo = CInt(txtCapDo.Text.Trim) Else .CapDo = 0
                ' TGTN is stamped with the current time on every call, whatever txtTGTN shows.
                .TGTN = Date.Now
                .AccCode = txtAccCode.Text.Trim

            End With

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Take Object", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Points this form's control fields at another form's controls, read late-bound by name.
    ''' Because the fields carry Handles clauses they are WithEvents, so each assignment moves this
    ''' form's event handlers onto the other form's control. A missing member throws and returns
    ''' False.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean

        Try
            txtGeoCode = mForm.txtGeoCode
            txtMa = mForm.txtMa
            txtTen = mForm.txtTen
            cboDiaChi = mForm.cboDiaChi
            txtDiaChiText = mForm.txtDiaChiText
            txtGiamDoc = mForm.txtGiamDoc
            txtDienThoai = mForm.txtDienThoai
            txtFax = mForm.txtFax
            txtTaiKhoan = mForm.txtTaiKhoan
            txtMaSoThue = mForm.txtMaSoThue
            txtKeToanTruong = mForm.txtKeToanTruong
            txtNguoiGiaoDich = mForm.txtNguoiGiaoDich
            txtWebSite = mForm.txtWebSite
            txtEmail = mForm.txtEmail
            txtGhiChu = mForm.txtGhiChu
            txtStore1 = mForm.txtStore1
            txtStore2 = mForm.txtStore2
            txtStore3 = mForm.txtStore3
            txtStore4 = mForm.txtStore4
            cboFlagType = mForm.cboFlagType
            cboNguoiDung = mForm.cboNguoiDung
            txtCapDo = mForm.txtCapDo
            txtTGTN = mForm.txtTGTN

            ' VB late binding matches member names case-insensitively, so cmdOK resolves to the
            ' other form's OK button.
            cmdOk = mForm.cmdOK
            cmdCancel = mForm.cmdCancel
            cmdNone = mForm.cmdNone
            cmdPrint = mForm.cmdPrint

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Set Controls To Object", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            ' Clears whichever controls the fields now point to, with numeric boxes set to 0; each
            ' change fires txt_KeyChange, so the '0' in txtGeoCode, txtStore3, txtStore4 or
            ' txtCapDo enables OK.
            txtGeoCode.Text = "0"
            txtMa.Text = ""
            txtTen.Text = ""
            cboDiaChi.Text = ""
            txtDiaChiText.Text = ""
            txtGiamDoc.Text = ""
            txtDienThoai.Text = ""
            txtFax.Text = ""
            txtTaiKhoan.Text = ""
            txtMaSoThue.Text = ""
            txtKeToanTruong.Text = ""
            txtNguoiGiaoDich.Text = ""
            txtWebSite.Text = ""
            txtEmail.Text = ""
            txtGhiChu.Text = ""
            txtStore1.Text = ""
            txtStore2.Text = ""
            txtStore3.Text = "0"
            txtStore4.Text = "0"
            cboFlagType.Text = ""
            cboNguoiDung.Text = ""
            txtCapDo.Text = "0"
            txtTGTN.Text = ""

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Reset Controls", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMa.TextChanged, txtTen.TextChanged, txtDiaChiText.TextChanged, txtDienThoai.TextChanged, txtFax.TextChanged, txtGeoCode.TextChanged, txtStore1.TextChanged, txtStore2.TextChanged, txtStore3.TextChanged, txtStore4.TextChanged, txtGiamDoc.TextChanged, txtTaiKhoan.TextChanged, txtMaSoThue.TextChanged, txtKeToanTruong.TextChanged, txtNguoiGiaoDich.TextChanged, txtWebSite.TextChanged, txtEmail.TextChanged, txtGhiChu.TextChanged, txtTGTN.TextChanged, txtCapDo.TextChanged
        ' Any non-blank text in one of these boxes enables OK; sender is late-bound, so the
        ' lower-case text and trim resolve to Text and Trim.
        If sender.text.trim <> "" Then cmdOk.Enabled = True
    End Sub

    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMa.KeyDown, txtTen.KeyDown, txtDiaChiText.KeyDown, txtDienThoai.KeyDown, txtFax.KeyDown, txtGeoCode.KeyDown, txtStore1.KeyDown, txtStore2.KeyDown, txtStore3.KeyDown, txtStore4.KeyDown, txtGiamDoc.KeyDown, txtTaiKhoan.KeyDown, txtMaSoThue.KeyDown, txtKeToanTruong.KeyDown, txtNguoiGiaoDich.KeyDown, txtWebSite.KeyDown, txtEmail.KeyDown, txtGhiChu.KeyDown, txtTGTN.KeyDown, txtCapDo.KeyDown
        ' Enter moves focus to the next control by sending a Tab keystroke.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMa.GotFocus, txtTen.GotFocus, txtDiaChiText.GotFocus, txtDienThoai.GotFocus, txtFax.GotFocus, txtGeoCode.GotFocus, txtStore1.GotFocus, txtStore2.GotFocus, txtStore3.GotFocus, txtStore4.GotFocus, txtGiamDoc.GotFocus, txtTaiKhoan.GotFocus, txtMaSoThue.GotFocus, txtKeToanTruong.GotFocus, txtNguoiGiaoDich.GotFocus, txtWebSite.GotFocus, txtEmail.GotFocus, txtGhiChu.GotFocus, txtTGTN.GotFocus, txtCapDo.GotFocus
        ' Read-only boxes keep their colour; editable ones turn yellow while focused and white
        ' again when focus leaves.
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMa.LostFocus, txtTen.LostFocus, txtDiaChiText.LostFocus, txtDienThoai.LostFocus, txtFax.LostFocus, txtGeoCode.LostFocus, txtStore1.LostFocus, txtStore2.LostFocus, txtStore3.LostFocus, txtStore4.LostFocus, txtGiamDoc.LostFocus, txtTaiKhoan.LostFocus, txtMaSoThue.LostFocus, txtKeToanTruong.LostFocus, txtNguoiGiaoDich.LostFocus, txtWebSite.LostFocus, txtEmail.LostFocus, txtGhiChu.LostFocus, txtTGTN.LostFocus, txtCapDo.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub

    Private Sub cboRateCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRateCode.SelectedIndexChanged
        Try
            ' SelectedItem is Nothing when the index goes to -1, and the resulting exception is
            ' swallowed, so RateCode keeps its value; id is read late-bound from the item.
            mvarObjCurrent.RateCode = cboRateCode.SelectedItem.id
            cmdOk.Enabled = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cboRateCode2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRateCode2.SelectedIndexChanged
        Try
            ' Same as cboRateCode: a cleared selection leaves RateCode2 unchanged.
            mvarObjCurrent.RateCode2 = cboRateCode2.SelectedItem.id
            cmdOk.Enabled = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub chkIsRateNet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIsPrintRate.CheckedChanged, chkIsRateNet.CheckedChanged
        ' Ticking either box only enables OK; the checked values reach the object in TakeObject.
        cmdOk.Enabled = True
    End Sub
End Class
