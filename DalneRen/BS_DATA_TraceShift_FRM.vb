' Edits one BS_DATA_TraceShift record through ten text boxes, in one of two modes chosen by
' InputData. ShowObject copies the object's fields into the boxes, and TakeObject copies them
' back, using 1/1/1900 for an empty date and 0 for an empty number; CheckValid must pass before
' TakeObject runs. In edit mode OK closes the dialog with DialogResult.OK. In input mode each OK
' copies settings from Col onto the object, optionally saves it, adds it to Col and starts a fresh
' object, so several records can be entered before Done closes the form.
Option Strict Off
Option Explicit On 
Imports System
Imports PRINOVO.ConnectDB

Friend Class BS_DATA_TraceShift_FRM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Collection that supplies the database settings and title for each new entry and receives
    ''' each accepted object in input mode.
    ''' </summary>
    Private mvarCol As BS_DATA_TraceShift_COLL
    ''' <summary>
    ''' True selects input mode, where OK adds records to mvarCol and the Done button is shown;
    ''' False selects single-record edit mode.
    ''' </summary>
    Private mvarInputData As Boolean
    ''' <summary>
    ''' Record currently bound to the text boxes; in input mode cmdOk_Click replaces it with a new
    ''' object after every accepted entry.
    ''' </summary>
    Private mvarObjCurrent As BS_DATA_TraceShift
    ''' <summary>
    ''' When True, each entry accepted in input mode is saved through the object's Save before it is
    ''' added to the collection.
    ''' </summary>
    Private mvarIsSaveInput As Boolean

    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal value As Boolean)
            mvarIsSaveInput = value
        End Set
    End Property

    Public Property mObject() As BS_DATA_TraceShift
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BS_DATA_TraceShift)
            mvarObjCurrent = Value
        End Set
    End Property


    '------------------------------------------------------------------------------
    ' Check data value valid before taking into object
    '------------------------------------------------------------------------------
    Private Function CheckValid() As Boolean
        Dim newerr As String
        Try
            ' The read-only check comes before any field checks, so a locked record is refused
            ' even if every field is valid.
            If mvarObjCurrent.IsReadOnly() Then
                Windows.Forms.MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, _
                    Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Stop)
                Return False
            End If
        Catch ex As System.Exception

            Windows.Forms.MessageBox.Show(ex.Message.ToString, mObject.Title, _
                    Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Stop)
            Return False
        End Try
        Try

            ' Each date box is only test-converted and the result is discarded; a blank box
            ' passes, because TakeObject stores blank dates as 1/1/1900.
            If txtNgayThang.Text.Trim <> "" Then
                Dim iNgayThang = CDate(txtNgayThang.Text.Trim)
            End If
        Catch ex As System.Exception
            newerr = "Invalid  NgayThang!"
            txtNgayThang.Focus()
            ' Focus stays on the first bad date box, and the later boxes are not checked, so only
            ' one error message is shown per click.
            GoTo TheExit
        End Try
        Try

            If txtOpenTime.Text.Trim <> "" Then
                Dim iOpenTime = CDate(txtOpenTime.Text.Trim)
            End If
        Catch ex As System.Exception
            newerr = "Invalid  OpenTime!"
            txtOpenTime.Focus()
            GoTo TheExit
        End Try
        Try

            If txtCloseTime.Text.Trim <> "" Then
                Dim iCloseTime = CDate(txtCloseTime.Text.Trim)
            End If
        Catch ex As System.Exception
            newerr = "Invalid  CloseTime!"
            txtCloseTime.Focus()
            GoTo TheExit
        End Try
        Return True
        '----------------
TheExit:
        Windows.Forms.MessageBox.Show(newerr, mvarObjCurrent.Title, _
           Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        ' Reached only through GoTo after a failed conversion; the normal path has already
        ' returned True.
        CheckValid = False
    End Function

    Public Property Col() As BS_DATA_TraceShift_COLL
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BS_DATA_TraceShift_COLL)
            mvarCol = Value
        End Set
    End Property

    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal value As Boolean)
            mvarInputData = value
        End Set
    End Property

    Private Sub txt_KeyChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtShiftCode.TextChanged, txtNgayThang.TextChanged, txtUserName.TextChanged, txtUserNameLogin.TextChanged, txtOpenTime.TextChanged, txtCloseTime.TextChanged, txtStatus.TextChanged, txtFlagType.TextChanged, txtCloseBy.TextChanged, txtGhiChu.TextChanged

        ' TextChanged also fires while ShowObject fills the boxes, so the guards skip objects that
        ' are missing or read-only.
        If mvarObjCurrent Is Nothing Then Exit Sub
        If mvarObjCurrent.IsReadOnly() Then Exit Sub
        ' Relies on late binding under Option Strict Off to read Text from the sender; OK is only
        ' ever enabled here, and clearing a box does not disable it again.
        If sender.text.trim <> "" Then cmdOK.Enabled = True

    End Sub

    '------------------------------------------------------------------------------
    ' Process Form event	KeyDown
    '------------------------------------------------------------------------------
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtShiftCode.KeyDown, txtNgayThang.KeyDown, txtUserName.KeyDown, txtUserNameLogin.KeyDown, txtOpenTime.KeyDown, txtCloseTime.KeyDown, txtStatus.KeyDown, txtFlagType.KeyDown, txtCloseBy.KeyDown, txtGhiChu.KeyDown

        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' Turns Enter into Tab so the user moves to the next control instead of triggering the
            ' default OK button.
            Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub


    '------------------------------------------------------------------------------
    ' Process Form event	Hilight
    '------------------------------------------------------------------------------
    Private Sub txt_Hilight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtShiftCode.GotFocus, txtNgayThang.GotFocus, txtUserName.GotFocus, txtUserNameLogin.GotFocus, txtOpenTime.GotFocus, txtCloseTime.GotFocus, txtStatus.GotFocus, txtFlagType.GotFocus, txtCloseBy.GotFocus, txtGhiChu.GotFocus

        ' Read-only boxes keep their colour, so only editable boxes turn yellow while focused and
        ' white again on LostFocus.
        If Not sender.ReadOnly Then
            sender.BackColor = System.Drawing.Color.Yellow
        End If
    End Sub

    '------------------------------------------------------------------------------
    ' Process Form event	UnHilight
    '------------------------------------------------------------------------------
    Private Sub txt_UnHilight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtShiftCode.LostFocus, txtNgayThang.LostFocus, txtUserName.LostFocus, txtUserNameLogin.LostFocus, txtOpenTime.LostFocus, txtCloseTime.LostFocus, txtStatus.LostFocus, txtFlagType.LostFocus, txtCloseBy.LostFocus, txtGhiChu.LostFocus

        If Not sender.ReadOnly Then
            sender.BackColor = System.Drawing.Color.White
        End If
    End Sub

    '------------------------------------------------------------------------------
    ' Process Form event	Click
    '------------------------------------------------------------------------------
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Validation runs first, so TakeObject never calls CDate on a date text that failed the
        ' check and cannot partly update the object from bad dates.
        If CheckValid() = False Then Exit Sub

        If TakeObject() = False Then Exit Sub

        If mvarInputData Then
            ' The collection's settings are copied just before the optional Save, so the object
            ' saves with the same connection, I/O method and table as the collection.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            If mvarIsSaveInput Then mvarObjCurrent.Save()

            ' The accepted object is added even when IsSaveInput is False, leaving any saving to
            ' the code that owns the collection.
            mvarCol.Add(mvarObjCurrent)
            ' A fresh object with the collection's settings replaces the added one, so the next
            ' entry cannot change the record already in the collection.
            mvarObjCurrent = New BS_DATA_TraceShift(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            ShowObject()
            ' OK stays off until the user types into a box again, which blocks adding the same
            ' blank record twice by repeated clicks.
            cmdOK.Enabled = False
            cmdCancel.Enabled = False
        Else
            ' In edit mode the form only closes; the caller reads the edited values from mObject.
            DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    '------------------------------------------------------------------------------
    ' Process Form event	Click
    '------------------------------------------------------------------------------
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click

        ' Closes the form with OK without validating or taking the current boxes, so unsaved
        ' typing in input mode is dropped.
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    '------------------------------------------------------------------------------
    ' Process Form event	Click
    '------------------------------------------------------------------------------
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    '------------------------------------------------------------------------------
    ' Process Form event	Load
    '------------------------------------------------------------------------------
    Private Sub BS_DATA_TraceShift_FRM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Shows OK as the default button even though it starts disabled, until a text change
        ' enables it.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' Without Done, OK takes Cancel's spot (x 340 to 425) and Cancel takes Done's (425 to
            ' 510), closing the gap.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub

    ''' <summary>
    ''' Turns off both accepting buttons for read-only records; on an exception the message is shown
    ''' and the function returns False, the default for Boolean.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            End If
            Return True
        Catch ex As System.Exception
            Windows.Forms.MessageBox.Show(ex.Message.ToString, mObject.Title, _
                    Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Stop)
        End Try
    End Function

    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUserName.KeyPress, txtStatus.KeyPress, txtFlagType.KeyPress


        ' Any key press that IsNumber rejects is marked handled, so that character never reaches
        ' the UserName, Status or FlagType box.
        If BLData60.BNHDataLibrary.IsNumber(e) = False Then e.Handled = True
    End Sub

    Friend Function ShowObject() As Boolean
        Try
            With mvarObjCurrent
                txtShiftCode.Text = .ShiftCode
                ' 1/1/1900 marks an unset date, so a new record shows the current date and time,
                ' and OK then stores that time unless the user edits it.
                txtNgayThang.Text = IIf(.NgayThang <> CDate("#1/1/1900#"), .NgayThang, Date.Now)
                ' A nonzero value is shown with group separators, for example 12345 as 12,345, and
                ' zero is shown as 0 because the ### pattern would give an empty string for it.
                txtUserName.Text = IIf(.UserName <> 0, .UserName.ToString("###,###"), 0)
                txtUserNameLogin.Text = .UserNameLogin
                txtOpenTime.Text = IIf(.OpenTime <> CDate("#1/1/1900#"), .OpenTime, Date.Now)
                txtCloseTime.Text = IIf(.CloseTime <> CDate("#1/1/1900#"), .CloseTime, Date.Now)
                ' Status is used as the IIf condition, so any nonzero value counts as true and is
                ' formatted like the other numbers, while zero shows 0.
                txtStatus.Text = IIf(.Status, CInt(.Status).ToString("###,###"), 0)
                txtFlagType.Text = IIf(.FlagType <> 0, .FlagType.ToString("###,###"), 0)
                txtCloseBy.Text = .CloseBy
                txtGhiChu.Text = .GhiChu
                ' The print button is disabled only when ID is 0 and is never re-enabled here.
                If .ID = 0 Then cmdPrint.Enabled = False

            End With
            Return True
        Catch ex As System.Exception
            ' Uses the library title rather than the object's title, so this message still has a
            ' caption when the record cannot be read.
            Windows.Forms.MessageBox.Show(ex.Message.ToString, mLib.sTitle, _
                   Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Stop)
            Return False
        End Try
    End Function


    '------------------------------------------------------------------------------
    ' Process Form event	Take Object    Form control value to Object 
    '------------------------------------------------------------------------------
    Friend Function TakeObject() As Boolean
        Try
            With mvarObjCurrent
                .ShiftCode = txtShiftCode.Text.Trim
                If (txtNgayThang.Text.Trim <> "") Then
                    ' Dates come from CDate on the trimmed text, so parsing follows the current
                    ' culture's date format.
                    .NgayThang = CDate(txtNgayThang.Text.Trim)
                Else
                    ' A blank date is stored as the 1/1/1900 marker, which ShowObject in turn
                    ' shows as the current time.
                    .NgayThang = "#1/1/1900#"
                End If
                If (txtUserName.Text.Trim <> "") Then
                    ' Number boxes are converted with CInt, so a value such as 12,345 written back
                    ' by ShowObject is converted again here; an unconvertible value raises an
                    ' exception that the Catch block reports.
                    .UserName = CInt(txtUserName.Text.Trim)
                Else
                    .UserName = 0
                End If
                .UserNameLogin = txtUserNameLogin.Text.Trim
                If (txtOpenTime.Text.Trim <> "") Then
                    .OpenTime = CDate(txtOpenTime.Text.Trim)
                Else
                    .OpenTime = "#1/1/1900#"
                End If
                If (txtCloseTime.Text.Trim <> "") Then
                    .CloseTime = CDate(txtCloseTime.Text.Trim)
                Else
                    .CloseTime = "#1/1/1900#"
                End If
                If (txtStatus.Text.Trim <> "") Then
                    .Status = CInt(txtStatus.Text.Trim)
                Else
                    .Status = 0
                End If
                If (txtFlagType.Text.Trim <> "") Then
                    .FlagType = CInt(txtFlagType.Text.Trim)
                Else
                    .FlagType = 0
                End If
                .CloseBy = txtCloseBy.Text.Trim
                .GhiChu = txtGhiChu.Text.Trim
            End With
            Return True
        Catch ex As System.Exception
            ' After the message the function returns the Boolean default False, so cmdOk_Click
            ' stops and adds nothing, though fields set before the failing one keep their new
            ' values.
            Windows.Forms.MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, _
                    Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Stop)
        End Try
    End Function


    '------------------------------------------------------------------------------
    ' Process Form event	Prepare Controls
    '------------------------------------------------------------------------------
    Public Function PrepareControls() As Boolean
        Try
            ' Returns True without changing any control.
            Return True
        Catch ex As System.Exception
            Windows.Forms.MessageBox.Show(ex.Message.ToString, mObject.Title, _
                    Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Stop)
        End Try
    End Function


    '------------------------------------------------------------------------------
    ' Process Form event	Reset Controls
    '------------------------------------------------------------------------------
    Protected Friend Function ResetControls() As Boolean
        Try
            txtShiftCode.Text = ""

            txtNgayThang.Text = ""

            ' The numeric boxes reset to 0 and the others to blank, matching what TakeObject
            ' stores when those boxes are empty.
            txtUserName.Text = "0"

            txtUserNameLogin.Text = ""

            txtOpenTime.Text = ""

            txtCloseTime.Text = ""

            txtStatus.Text = "0"

            txtFlagType.Text = "0"

            txtCloseBy.Text = ""

            txtGhiChu.Text = ""

            Return True
        Catch ex As System.Exception
            Windows.Forms.MessageBox.Show(ex.Message.ToString, mObject.Title, _
                    Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Stop)
            Return False
        End Try
    End Function


End Class
