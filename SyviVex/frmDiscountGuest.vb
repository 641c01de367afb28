' Edits one discount-guest record in a dialog, either as a single edit or as repeated input into a
' collection. The caller sets mObject, and for input mode also Col, InputData and IsSaveInput,
' before the form loads. PrepareControls then fills the guest and user lists through the record's
' connection. Choosing in either list writes that choice into the record and enables OK. On OK the
' date boxes are checked and TakeObject is called; input mode then adds the record to Col and
' starts a fresh one on the same form, while edit mode closes with OK.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms.MessageBox
Imports System.Threading
Imports System.Globalization
Imports IxdaLio.ZENLETECDefineApps

Friend Class frmDiscountGuest
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Target collection in input mode. It stays Nothing for a single edit, and CheckValid relies
    ''' on that when it picks the message title.
    ''' </summary>
    Private mvarCol As BLHColDiscountGuest
    ''' <summary>
    ''' True for input mode, where OK adds records to mvarCol and keeps the form open instead of
    ''' closing it.
    ''' </summary>
    Dim mvarInputData As Boolean
    Private mvarObjCurrent As BLHDiscountGuest
    ''' <summary>
    ''' When this is set in input mode, each record is saved through its own Save before it is added
    ''' to the collection.
    ''' </summary>
    Dim mvarIsSaveInput As Boolean
    Dim sPreferredUICulture As String
    Public Sub New()

        MyBase.New()
        sPreferredUICulture = ReadRegistryKeyLangauge()
        ' The UI culture is set before InitializeComponent so the form's localized resources load
        ' in it. A culture name that CultureInfo rejects falls back to the invariant culture.
        Try
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sPreferredUICulture)
        Catch
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("", False)
        End Try
        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Works like the default constructor, but takes the culture name from the caller instead of
    ''' reading it.
    ''' </summary>
    Public Sub New(ByRef sUI As String)

        MyBase.New()
        sPreferredUICulture = sUI
        Try
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sPreferredUICulture)
        Catch
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("", False)
        End Try
        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    Public Property mObject() As BLHDiscountGuest
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As BLHDiscountGuest)
            mvarObjCurrent = Value
        End Set
    End Property

    ''' <summary>
    ''' Either date box may be empty. Otherwise its trimmed text must convert with CDate, which
    ''' parses by the thread's current culture. The first box that fails ends the check, so only one
    ''' message is shown.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim sError As String
        Try
            If Not CStr(txtNgayThang.Text.Trim()) = "" Then
                ' The converted value is discarded; only the exception matters.
                Dim dNgayThang As Date = CDate(txtNgayThang.Text.Trim())
            End If
        Catch ex As Exception
            sError = "NgayThang sai"
            GoTo System_Error
        End Try
        Try
            If Not CStr(txtTGTN.Text.Trim()) = "" Then
                Dim dTGTN As Date = CDate(txtTGTN.Text.Trim())
            End If
        Catch ex As Exception
            sError = "TGTN sai"
            GoTo System_Error
        End Try
        Return True
System_Error:
        ' Col is set only in input mode; an edit (Show) has only the record's Title.
        MessageBox.Show(sError, If(mvarCol Is Nothing, mvarObjCurrent.Title, mvarCol.Title), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function
    Public Property Col() As BLHColDiscountGuest
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BLHColDiscountGuest)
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
    ''' Validation runs first so that TakeObject is not called when a date box fails to convert.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then Exit Sub
        mvarObjCurrent.TakeObject()
        If mvarInputData Then
            ' Connection, table, title and report settings come from the collection, so the saved
            ' and added record matches the list it joins.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            If mvarIsSaveInput Then
                mvarObjCurrent.Save()
            End If
            mvarCol.Add(mvarObjCurrent)
            ' A new blank record replaces the added one and is bound to this form. The next entry
            ' starts fresh, while the added object stays in mvarCol.
            mvarObjCurrent = New BLHDiscountGuest(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.SetControlToObject(Me)
            mvarObjCurrent.ShowObject()
            ' OK comes back only when a list selection changes. Nothing in this form re-enables
            ' Cancel, which leaves cmdNone to close it.
            Me.cmdOk.Enabled = False
            Me.cmdCancel.Enabled = False
        Else
            ' In edit mode, setting DialogResult closes a modal dialog with OK for the caller to
            ' read.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' Ends input mode with OK. Records already added stay in the collection.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmDiscountGuest_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' OK starts disabled, so it cannot be pressed before any list selection.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' In edit mode OK takes Cancel's place and Cancel takes the hidden cmdNone's place. OK
            ' must move first, before Cancel's location is overwritten.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    ''' <summary>
    ''' Returns True without touching any control.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Try
        End Try
    End Function
    ''' <summary>
    ''' Requires mvarObjCurrent to be set, since both lists read through its DBWork, DataIOMethod
    ''' and Title. On any exception the message is shown and the function falls through to return
    ''' False.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try
            ' The guests and the users to choose from, read on the record's connection.
            Dim mColGuest As New BFOGuest05.BFOColGuest
            mColGuest.DBWork = mvarObjCurrent.DBWork
            mColGuest.DataIOMethod = mvarObjCurrent.DataIOMethod
            mColGuest.Title = mvarObjCurrent.Title
            mColGuest.LoadAll()
            mColGuest.ShowToComboBox(cboGuest)
            Dim mColNguoiDung As New PRINOVO.BSColNguoiDung
            mColNguoiDung.DBWork = mvarObjCurrent.DBWork
            mColNguoiDung.DataIOMethod = mvarObjCurrent.DataIOMethod
            mColNguoiDung.Title = mvarObjCurrent.Title
            mColNguoiDung.LoadAll()
            mColNguoiDung.ShowToComboBox(cboNguoiDung)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Try
        End Try
    End Function
    Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGuest.SelectedIndexChanged, cboNguoiDung.SelectedIndexChanged
        Try
            ' Select Case True runs the first case whose expression is True, which here is the
            ' combo that raised the event.
            Select Case True
                Case sender Is cboGuest
                    ' A list cleared for a new record leaves the record's own guest and user (not Nothing).
                    If cboGuest.SelectedItem IsNot Nothing Then mvarObjCurrent.Guest = CType(cboGuest.SelectedItem, BFOGuest05.BFOGuest)
                Case sender Is cboNguoiDung
                    If cboNguoiDung.SelectedItem IsNot Nothing Then mvarObjCurrent.NguoiDung = CType(cboNguoiDung.SelectedItem, PRINOVO.BSNguoiDung)
            End Select
            ' Any change of index in either list enables OK, whatever caused it.
            cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub
End Class
