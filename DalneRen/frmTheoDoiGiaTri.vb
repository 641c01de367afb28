' Edits one value-tracking record held in mObject, whose fields are shown in text boxes and a user
' combo. The caller sets the record, Col and the mode flags, and calls PrepareControls to fill the
' user list. On OK, CheckValid, then TakeObject (which copies the text into the record), then
' either closes with DialogResult.OK or, when InputData is True, saves or collects the record and
' starts a fresh one for the next entry. The text-box handlers make Enter act as Tab, highlight
' the focused box, and enable OK once something is typed.
Partial Friend Class frmTheoDoiGiaTri
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only builds the designer controls; the record and collections arrive later through
    ''' properties, so the event handlers must cope with a record that is not set yet.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "New Code"
    ''' <summary>
    ''' Users listed in cboNguoiDung. It is either supplied by the caller or created by
    ''' PrepareControls.
    ''' </summary>
    Private mvarColNguoiDung As PRINOVO.BSColNguoiDung
    Public Property ColNguoiDung() As PRINOVO.BSColNguoiDung
        Get
            ColNguoiDung = mvarColNguoiDung
        End Get
        Set(ByVal Value As PRINOVO.BSColNguoiDung)
            mvarColNguoiDung = Value
        End Set
    End Property
    ''' <summary>
    ''' In input mode, True also calls Save on the record before adding it to Col. False only adds
    ''' it to the collection.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    ''' <summary>
    ''' In input mode this user, when set, takes precedence over Col.NguoiDung as the record's
    ''' NguoiDung.
    ''' </summary>
    Private mvarUserLogin As PRINOVO.BSNguoiDung
    Public Property UserLogin() As PRINOVO.BSNguoiDung
        Get
            UserLogin = mvarUserLogin
        End Get
        Set(ByVal Value As PRINOVO.BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property
    ''' <summary>
    ''' Record under edit; in input mode it is replaced by a fresh record after each accepted entry.
    ''' </summary>
    Private mvarObjCurrent As DalneRen.BSTheoDoiGiaTri
    Public Property mObject() As DalneRen.BSTheoDoiGiaTri
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As DalneRen.BSTheoDoiGiaTri)
            mvarObjCurrent = Value
        End Set
    End Property
    ''' <summary>
    ''' Checks run in order: read-only, then txtNgayThang, then txtTGTN. The first failure shows a
    ''' message and returns False. Empty date boxes pass, and the parsed dates are discarded because
    ''' TakeObject converts again.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim vURLField As String
        Try
            If mvarObjCurrent.IsReadOnly = True Then
                System.Windows.Forms.MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mObject.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
        Try
            ' Text that cannot convert to Date, such as "abc", throws here and jumps to
            ' ErrorHandler with a message naming this box.
            If txtNgayThang.Text.Trim <> "" Then
                Dim vNgayThang As Date = CType(txtNgayThang.Text.Trim, Date)
            End If
        Catch ex As System.Exception
            vURLField = "NgayThang sai"
            GoTo ErrorHandler
        End Try
        Try
            If txtTGTN.Text.Trim <> "" Then
                Dim vTGTN As Date = CType(txtTGTN.Text.Trim, Date)
            End If
        Catch ex As System.Exception
            vURLField = "TGTN sai"
            GoTo ErrorHandler
        End Try
        Return True
' Shared by both date checks; vURLField carries the text identifying which box failed.
ErrorHandler:
        System.Windows.Forms.MessageBox.Show(vURLField, mObject.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        Return False
    End Function
    ''' <summary>
    ''' Target collection. In input mode each record takes DBWork, DataIOMethod, TableName, Title,
    ''' ReportFileName and the fallback NguoiDung from it.
    ''' </summary>
    Private mvarCol As BSColTheoDoiGiaTri
    Public Property Col() As BSColTheoDoiGiaTri
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BSColTheoDoiGiaTri)
            mvarCol = Value
        End Set
    End Property
    ''' <summary>
    ''' True keeps the dialog open for successive entries and shows cmdNone. False makes OK close
    ''' the dialog with DialogResult.OK.
    ''' </summary>
    Private mvarInputData As Boolean
    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property
    ''' <summary>
    ''' sender is late-bound. Any non-empty edit enables OK, but only once a record is assigned and
    ''' is not read-only. Clearing a box never disables OK again.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.TextChanged, _
    txtOldValue.TextChanged, txtNewValue.TextChanged, txtFlagType.TextChanged, txtStatus.TextChanged, txtTGTN.TextChanged
        If mvarObjCurrent Is Nothing Then Exit Sub 'Is Load Form?
        If mvarObjCurrent.IsReadOnly = True Then Exit Sub
        If sender.text.trim <> "" Then cmdOk.Enabled = True
    End Sub
    ''' <summary>
    ''' Enter is turned into Tab, so focus moves to the next control in tab order.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
    txtNgayThang.KeyDown, txtOldValue.KeyDown, txtNewValue.KeyDown, txtFlagType.KeyDown, txtStatus.KeyDown, txtTGTN.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.GotFocus, _
    txtOldValue.GotFocus, txtNewValue.GotFocus, txtFlagType.GotFocus, txtStatus.GotFocus, txtTGTN.GotFocus
        ' Read-only boxes keep their colour; the LostFocus handler restores white.
        If Not sender.ReadOnly Then sender.BackColor = System.Drawing.Color.Yellow
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.LostFocus, _
    txtOldValue.LostFocus, txtNewValue.LostFocus, txtFlagType.LostFocus, txtStatus.LostFocus, txtTGTN.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        ' Validation comes first so that a bad date produces the specific message rather than the
        ' generic exception text from TakeObject.
        If Not CheckValid() Then Exit Sub
        If Not TakeObject() Then Exit Sub
        If mvarInputData = True Then
            ' Connection and display settings are copied from the collection after TakeObject, so
            ' the Save call below uses the collection's storage.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            If mvarUserLogin Is Nothing Then
                mvarObjCurrent.NguoiDung = mvarCol.NguoiDung
            Else
                mvarObjCurrent.NguoiDung = mvarUserLogin
            End If
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            If mvarIsSaveInput = True Then mvarObjCurrent.Save()
            mvarCol.Add(mvarObjCurrent)

            ' The next blank record is built from the collection's settings and displayed on this
            ' form. OK and Cancel stay disabled until the user edits again.
            mvarObjCurrent = New DalneRen.BSTheoDoiGiaTri(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.ShowObject(Me)
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            ' Single-record mode: the caller reads mObject after ShowDialog returns OK.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub
    Private Sub cmdNone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNone.Click
        ' Ends the dialog with OK without validating or taking the current entries, which lets an
        ' input session finish.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub frmTheoDoiGiaTri_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' OK is drawn as the default button but starts disabled until a change is made.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData = True Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' With cmdNone hidden, OK takes Cancel's place (375) and Cancel takes None's (460).
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    ''' <summary>
    ''' Disables OK and None for read-only records. Returns True, or returns False after showing the
    ''' error, for example when no record is assigned.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            Else
            End If
            Return True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mObject.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub Check_NumberData(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _
    txtOldValue.KeyPress, txtNewValue.KeyPress, txtFlagType.KeyPress, txtStatus.KeyPress
        ' Keys rejected by IsNumber are swallowed through Handled. The two date boxes are not
        ' wired here because they hold dates.
        If BLData60.BNHDataLibrary.IsNumber(eventArgs) = False Then eventArgs.Handled = True
    End Sub
    ''' <summary>
    ''' Blank boxes become defaults, so a blank txtOldValue gives OldValue 0.0. A conversion error
    ''' shows the message and returns False, which stops cmdOk_Click.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            If txtNgayThang.Text.Trim <> "" Then
                mvarObjCurrent.NgayThang = CType(txtNgayThang.Text.Trim, Date)
            Else
                ' Marks a blank date with a fixed 1900 value instead of leaving it unset.
                mvarObjCurrent.NgayThang = CType("#1/1/1900#", Date)
            End If
            ' IIf evaluates both arguments, which is harmless here because both are plain strings.
            mvarObjCurrent.OldValue = CType(IIf(txtOldValue.Text.Trim <> "", txtOldValue.Text.Trim, "0"), Double)
            mvarObjCurrent.NewValue = CType(IIf(txtNewValue.Text.Trim <> "", txtNewValue.Text.Trim, "0"), Double)
            mvarObjCurrent.FlagType = CType(IIf(txtFlagType.Text.Trim <> "", txtFlagType.Text.Trim, "0"), Integer)
            mvarObjCurrent.Status = CType(IIf(txtStatus.Text.Trim <> "", txtStatus.Text.Trim, "0"), Integer)
            ' TGTN is always stamped with the current time, whatever txtTGTN contains.
            mvarObjCurrent.TGTN = CType(System.DateTime.Now, Date)
            Return True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns True on success; on an exception it shows the message and returns False.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try
            ' The user combo lists the users; they are loaded over the record's connection when
            ' the caller gave none.
            If mvarColNguoiDung Is Nothing Then
                mvarColNguoiDung = New PRINOVO.BSColNguoiDung
                mvarColNguoiDung.DBWork = mvarObjCurrent.DBWork
                mvarColNguoiDung.DataIOMethod = mvarObjCurrent.DataIOMethod
                mvarColNguoiDung.LoadAll()
            End If
            ' Refills cboNguoiDung from the collection on every call.
            mvarColNguoiDung.ShowToComboBox(cboNguoiDung)
            Return True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mObject.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Restores the blank state: date boxes empty, numeric boxes "0". The TextChanged handler fires
    ''' for each assignment and enables OK when an editable record is set, because "0" is not empty.
    ''' </summary>
    Protected Friend Function ResetControls() As Boolean
        Try
            txtNgayThang.Text = ""
            txtOldValue.Text = "0"
            txtNewValue.Text = "0"
            txtFlagType.Text = "0"
            txtStatus.Text = "0"
            cboNguoiDung.Text = ""
            txtTGTN.Text = ""
            Return True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mObject.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNguoiDung.SelectedIndexChanged
        Try
            ' Select Case True takes the first branch whose condition holds; only cboNguoiDung is
            ' wired to this handler.
            Select Case True
                Case sender Is cboNguoiDung
                    ' The selected list item is assigned directly as the record's user.
                    mvarObjCurrent.NguoiDung = cboNguoiDung.SelectedItem
            End Select
            If Not mvarObjCurrent.IsReadOnly Then cmdOk.Enabled = True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mObject.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

End Class
