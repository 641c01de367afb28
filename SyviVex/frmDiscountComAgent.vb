' Runs a Windows Forms dialog for entering or editing one agent discount record: rates for F&B,
' room, minibar, laundry and other services, plus a date, a user, a level, a day range and a note.
' The caller sets Col, mObject and InputData, then calls PrepareControls and ShowObject.
' TakeObject copies the controls back into mObject, and cmdOk_Click either closes the dialog or
' adds the record to the collection. Each error is caught and shown in a message box titled with
' mObject's Title, so mObject must be set before any method that can fail runs.
Imports System
Imports System.Threading
Imports System.Globalization


Imports System.Windows.Forms

Imports BLData60
Imports DalneRen
Imports BL05KhachHang1
Imports PRINOVO
Imports IxdaLio

Friend Class frmDiscountComAgent
    Inherits System.Windows.Forms.Form
    ' declare the private member of this form
    Private mvarCol As BLHColDiscountComAgent
    ''' <summary>
    ''' When True the form adds new records to Col; when False it edits mObject and closes with OK.
    ''' </summary>
    Private mvarInputData As Boolean

    Private mvarObjCurrent As BLHDiscountComAgent
    ''' <summary>
    ''' Only consulted in add mode: True makes cmdOk_Click save each new record before adding it to
    ''' Col.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    Private mvarColKhachHang1 As BLColKhachHang1
    Private sPreferredUICulture As String


    ''' <summary>
    ''' The UI culture is set before InitializeComponent so localized control resources load in that
    ''' culture. A name that CultureInfo rejects falls back to the invariant culture. The setting
    ''' applies to the whole calling thread, not just this form.
    ''' </summary>
    Public Sub New()
        sPreferredUICulture = ZENLETECDefineApps.ReadRegistryKeyLangauge()
        Try
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sPreferredUICulture)
        Catch
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("", False)
        End Try
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Same as the default constructor, but takes the culture name from the caller instead of
    ''' reading it from the registry; sUI is only read.
    ''' </summary>
    Public Sub New(ByRef sUI As String)
        sPreferredUICulture = sUI
        Try
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sPreferredUICulture)
        Catch
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("", False)
        End Try
        InitializeComponent()
    End Sub
	Public Property ColKhachHang1() As BLColKhachHang1
		Get
			Return mvarColKhachHang1
		End Get
		Set(ByVal Value As BLColKhachHang1)
			mvarColKhachHang1 = Value
		End Set
	End Property
	Public Property IsSaveInput() As Boolean
		Get
			Return mvarIsSaveInput
		End Get
		Set(ByVal Value As Boolean)
			mvarIsSaveInput = Value
		End Set
	End Property
	Public Property mObject() As BLHDiscountComAgent
		Get
			Return mvarObjCurrent
		End Get
		Set(ByVal Value As BLHDiscountComAgent)
			mvarObjCurrent = Value
		End Set
	End Property
	''' <summary>
	''' Only the date box is validated. Empty text passes. Text that CDate cannot parse in the
	''' current culture jumps to ShowMsg and returns False.
	''' </summary>
	Private Function CheckValid() As Boolean
		Dim sMsg As String
		Dim dDay As Date
		' Check Valid from input form

		Try
			If txtNgayThang.Text.Trim <> "" Then dDay = CDate(txtNgayThang.Text.Trim)
		Catch ex As Exception
			sMsg = "NgayThang sai"
			GoTo ShowMsg
		End Try
		Try
		Catch ex As Exception
		End Try
		' Everything is O.k 
		Return True

ShowMsg:
		MessageBox.Show(sMsg, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Return False
	End Function

    Public Property Col() As BLHColDiscountComAgent
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BLHColDiscountComAgent)
            mvarCol = Value
        End Set
    End Property
    Public Property InputData() As Boolean
        Get
            Return mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    ''' <summary>
    ''' The steps run in order (validate, copy controls into the object, then act), and each step
    ''' can stop the click. In add mode the filled record gets the collection's connection, table,
    ''' title and report settings, is saved when IsSaveInput is set, and is added to Col. A fresh
    ''' record on the same table then takes its place and is shown. OK and Cancel are disabled until
    ''' the next edit, which leaves cmdNone to close the dialog.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Assign info to object
        If Not CheckValid() Then Exit Sub
        If Not TakeObject() Then Exit Sub
        If mvarInputData Then
            ' The new info will be added
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            If mvarIsSaveInput Then mvarObjCurrent.Save()
            mvarCol.Add(mvarObjCurrent)
            mvarObjCurrent = New BLHDiscountComAgent(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName

            ShowObject()
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Closes with OK without taking the controls; in add mode the records already added stay in
    ''' Col.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' OK starts disabled and is enabled by the edit handlers. In edit mode cmdNone is hidden and
    ''' its slot reused. OK moves first into Cancel's place, then Cancel into cmdNone's place; the
    ''' reverse order would lose Cancel's original position.
    ''' </summary>
    Private Sub frmDiscountComAgent_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Activate the OK button
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        ' Handle the Mode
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
    ''' <summary>
    ''' Returns True; if the assignment ever failed, the function would return its default False.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            SetStatusControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Requires mObject to be set, since its connection, data method, flag type and title drive
    ''' both lists. The customer list is loaded (filtered by the record's FlagType) only when the
    ''' caller did not supply one through ColKhachHang1. The user list is reloaded on every call.
    ''' Returns False after an error because the result is never assigned.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try

            If mvarColKhachHang1 Is Nothing Then
                mvarColKhachHang1 = New BLColKhachHang1("DMUC_CHKhachHang")
                mvarColKhachHang1.DBWork = mvarObjCurrent.DBWork
                mvarColKhachHang1.DataIOMethod = mvarObjCurrent.DataIOMethod
                mvarColKhachHang1.LoadByFlagType2(mvarObjCurrent.FlagType, Nothing)
            End If
            mvarColKhachHang1.ShowToComboBox(cboComAgent)
            ' The users to choose from, read on the record's connection.
            Dim mColNguoiDung As New BSColNguoiDung
            mColNguoiDung.DBWork = mvarObjCurrent.DBWork
            mColNguoiDung.DataIOMethod = mvarObjCurrent.DataIOMethod
            mColNguoiDung.Title = mvarObjCurrent.Title
            mColNguoiDung.LoadAll()
            mColNguoiDung.ShowToComboBox(cboNguoiDung)
            PrepareControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' One handler serves both combos. Comparing True with the Is test picks the branch for the
    ''' sender. Any selection change, including one made by ShowObject, writes back to the record
    ''' and enables OK.
    ''' </summary>
    Public Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNguoiDung.SelectedIndexChanged, cboComAgent.SelectedIndexChanged
        ' Get the objRef

        Try
            Dim bResult As Boolean
            bResult = True
            If bResult = (sender Is cboComAgent) Then
                mvarObjCurrent.ComAgent = CType(cboComAgent.SelectedItem, BLKhachHang1)
            ElseIf bResult = (sender Is cboNguoiDung) Then
                ' A list cleared for a new record leaves the record's own user (not Nothing).
                If cboNguoiDung.SelectedItem IsNot Nothing Then mvarObjCurrent.NguoiDung = CType(cboNguoiDung.SelectedItem, BSNguoiDung)
            End If
            cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Late-bound on sender, so it works for any of the listed boxes. Clearing a box does not
    ''' disable OK again.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscountRoom.TextChanged, _
    txtDiscountMiniBar.TextChanged, txtDiscountLaundry.TextChanged, txtDiscountOtherSerices.TextChanged, txtCapDo.TextChanged, _
    txtTGTN.TextChanged, txtStatus.TextChanged, txtFlagType.TextChanged, txtGhiChu.TextChanged, _
    txtNgayThang.TextChanged, txtDiscountFB.TextChanged
        If sender.text.trim <> "" Then cmdOk.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter acts like Tab, moving focus to the next control in tab order.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDiscountRoom.KeyDown, _
    txtDiscountMiniBar.KeyDown, txtDiscountLaundry.KeyDown, txtDiscountOtherSerices.KeyDown, txtCapDo.KeyDown, _
    txtTGTN.KeyDown, txtStatus.KeyDown, txtFlagType.KeyDown, txtGhiChu.KeyDown, _
    txtNgayThang.KeyDown, txtDiscountFB.KeyDown
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscountRoom.GotFocus, _
    txtDiscountMiniBar.GotFocus, txtDiscountLaundry.GotFocus, txtDiscountOtherSerices.GotFocus, txtCapDo.GotFocus, _
    txtTGTN.GotFocus, txtStatus.GotFocus, txtFlagType.GotFocus, txtGhiChu.GotFocus, _
    txtNgayThang.GotFocus, txtDiscountFB.GotFocus
        If Not sender.ReadOnly Then
            sender.BackColor = System.Drawing.Color.Yellow
        End If
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscountRoom.LostFocus, _
    txtDiscountMiniBar.LostFocus, txtDiscountLaundry.LostFocus, txtDiscountOtherSerices.LostFocus, txtCapDo.LostFocus, _
    txtTGTN.LostFocus, txtStatus.LostFocus, txtFlagType.LostFocus, txtGhiChu.LostFocus, _
    txtNgayThang.LostFocus, txtDiscountFB.LostFocus
        If Not sender.ReadOnly Then
            sender.BackColor = System.Drawing.Color.White
        End If
    End Sub

    ''' <summary>
    ''' Setting Handled discards each key press that the library's number test rejects, so the
    ''' listed boxes accept only what that test allows.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDiscountRoom.KeyPress, _
    txtDiscountMiniBar.KeyPress, txtDiscountLaundry.KeyPress, txtDiscountOtherSerices.KeyPress, txtCapDo.KeyPress, _
    txtStatus.KeyPress, txtFlagType.KeyPress, txtDiscountFB.KeyPress, txtDayFrom.KeyPress, txtDayTo.KeyPress
        If Not ZENLETECDataLibrary.IsNumber(e) Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Numeric boxes return to "0" and text boxes to empty. mForm is not used, and the day-range
    ''' boxes are left as they are.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try

            cboComAgent.Text = ""
            txtNgayThang.Text = ""
            txtDiscountFB.Text = "0"
            txtDiscountRoom.Text = "0"
            txtDiscountMiniBar.Text = "0"
            txtDiscountLaundry.Text = "0"
            txtDiscountOtherSerices.Text = "0"
            cboNguoiDung.Text = ""
            txtCapDo.Text = "0"
            txtTGTN.Text = ""
            txtFlagType.Text = "0"
            txtStatus.Text = "0"
            txtGhiChu.Text = ""
            ResetControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ResetControls = False
        End Try
    End Function
    ''' <summary>
    ''' FindStringExact returns -1 when the name is not listed, and that clears the combo selection.
    ''' The change raises Combo_SelectedIndexChanged, which writes the selected item (possibly
    ''' Nothing) back to the record. The 1900-01-01 date marks "no date" and is shown as today's
    ''' date.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Try

            cboComAgent.SelectedIndex = cboComAgent.FindStringExact(mvarObjCurrent.ComAgent.Ten.Trim)
            txtNgayThang.Text = CStr(IIf(mvarObjCurrent.NgayThang <> #1/1/1900#, mvarObjCurrent.NgayThang, Today))
            ' Zero is shown as "0" by the other branch. Discounts keep their fractional part, so
            ' 12.6 shows as "12.6" in the current culture's format.
            txtDiscountFB.Text = CStr(IIf(mvarObjCurrent.DiscountFB <> 0, mvarObjCurrent.DiscountFB.ToString("R"), 0))
            txtDiscountRoom.Text = CStr(IIf(mvarObjCurrent.DiscountRoom <> 0, mvarObjCurrent.DiscountRoom.ToString("R"), 0))
            txtDiscountMiniBar.Text = CStr(IIf(mvarObjCurrent.DiscountMiniBar <> 0, mvarObjCurrent.DiscountMiniBar.ToString("R"), 0))
            txtDiscountLaundry.Text = CStr(IIf(mvarObjCurrent.DiscountLaundry <> 0, mvarObjCurrent.DiscountLaundry.ToString("R"), 0))
            txtDiscountOtherSerices.Text = CStr(IIf(mvarObjCurrent.DiscountOtherSerices <> 0, mvarObjCurrent.DiscountOtherSerices.ToString("R"), 0))
            cboNguoiDung.SelectedIndex = cboNguoiDung.FindStringExact(mvarObjCurrent.NguoiDung.UserName)
            ' With a format made only of # digits, zero would render as an empty string, so the
            ' zero branch supplies "0". For example, 15 shows as "15".
            txtCapDo.Text = CStr(IIf(mvarObjCurrent.CapDo <> 0, mvarObjCurrent.CapDo.ToString("######"), 0))
            txtDayFrom.Text = CStr(IIf(mvarObjCurrent.DayFrom <> 0, mvarObjCurrent.DayFrom.ToString("######"), 0))
            txtDayTo.Text = CStr(IIf(mvarObjCurrent.DayTo <> 0, mvarObjCurrent.DayTo.ToString("######"), 0))
            txtGhiChu.Text = mvarObjCurrent.GhiChu
            ' Print is turned off for a record that has no ID yet, and on for a stored one.
            If mvarObjCurrent.ID = 0 Then cmdPrint.Enabled = False Else cmdPrint.Enabled = True
            ShowObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ShowObject = False
        End Try

    End Function
    ''' <summary>
    ''' Reverses ShowObject. Empty boxes become 0, and an empty date becomes 1900-01-01. Non-empty
    ''' text is converted with CDate, CDbl or CInt in the current culture, so "abc" or an
    ''' out-of-range level throws, is reported, and the function returns its default False. Fields
    ''' already assigned before the failing one keep their new values.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            With mvarObjCurrent
                If txtNgayThang.Text.Trim <> "" Then
                    .NgayThang = CDate(txtNgayThang.Text.Trim)
                Else
                    .NgayThang = #1/1/1900#
                End If
                .DiscountFB = CDbl(If(txtDiscountFB.Text.Trim <> "", CDbl(txtDiscountFB.Text.Trim), 0))
                .DiscountRoom = CDbl(If(txtDiscountRoom.Text.Trim <> "", CDbl(txtDiscountRoom.Text.Trim), 0))
                .DiscountMiniBar = CDbl(If(txtDiscountMiniBar.Text.Trim <> "", CDbl(txtDiscountMiniBar.Text.Trim), 0))
                .DiscountLaundry = CDbl(If(txtDiscountLaundry.Text.Trim <> "", CDbl(txtDiscountLaundry.Text.Trim), 0))
                .DiscountOtherSerices = CDbl(If(txtDiscountOtherSerices.Text.Trim <> "", CDbl(txtDiscountOtherSerices.Text.Trim), 0))
                .CapDo = CInt(If(txtCapDo.Text.Trim <> "", CInt(txtCapDo.Text.Trim), 0))
				.GhiChu = txtGhiChu.Text.Trim
				.DayFrom = CInt(If(txtDayFrom.Text.Trim <> "", CInt(txtDayFrom.Text.Trim), 0))
				.DayTo = CInt(If(txtDayTo.Text.Trim <> "", CInt(txtDayTo.Text.Trim), 0))
            End With
            TakeObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

	''' <summary>
	''' Looks up the record for the selected agent and day range. A nonzero ID after the load means
	''' a match was found, and it is shown; otherwise the form is left as it was. Empty or
	''' non-numeric day boxes make CInt throw, and the error is shown in a message box.
	''' </summary>
	Private Sub cmdShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShow.Click
		Try
			mvarObjCurrent.LoadByComAgentAndDay(mvarObjCurrent.ComAgent.ID, CInt(txtDayFrom.Text), CInt(txtDayTo.Text))
			If mvarObjCurrent.ID <> 0 Then
				ShowObject()
			End If
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub
End Class
