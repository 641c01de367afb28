' Shows one BLHAccTaiKhoanGiamTru record for input or editing and, in input mode, adds it to a
' BLHColAccTaiKhoanGiamTru collection. The caller sets Col, mObject, InputData and IsSaveInput
' before showing the form, and must set mObject before calling PrepareControls, which reads its
' connection to fill the user combo. Picking a user writes it into the record and enables OK. In
' input mode OK saves and adds the record, then starts a fresh one on the same form; otherwise OK
' just closes with DialogResult.OK.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Imports System.Globalization
Imports System.Threading
Imports PRINOVO
Imports BLKhachHang1

Friend Class frmTaiKhoanGiamTru

    Public Sub New()
        MyBase.New()
        ' The culture is set before InitializeComponent so the designer's resources load in it; if
        ' the registry value is not a valid culture name, the invariant culture is used instead.
        Me.sPreferredUICulture = IxdaLio.ZENLETECDefineApps.ReadRegistryKeyLangauge()
        Try
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(Me.sPreferredUICulture)
        Catch
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("", False)
        Finally
        End Try

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Same as the parameterless constructor, but the caller supplies the culture name; sUI is only
    ''' read, never changed.
    ''' </summary>
    Public Sub New(ByRef sUI As String)
        MyBase.New()
        Me.sPreferredUICulture = sUI
        Try
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(Me.sPreferredUICulture)
        Catch
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("", False)
        Finally
        End Try

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private mvarCol As BLHColAccTaiKhoanGiamTru

    ''' <summary>
    ''' True means input mode: records are added one after another and the form stays open after OK.
    ''' False means editing an existing record, and OK closes the form.
    ''' </summary>
    Private mvarInputData As Boolean
    Private mvarObjCurrent As BLHAccTaiKhoanGiamTru

    'Save user input to database or not
    'If the value is True then Save , else no save
    Private mvarIsSaveInput As Boolean
    ''' <summary>
    ''' Read only in input mode, where it decides whether OK calls Save before the record is added
    ''' to Col.
    ''' </summary>
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get

        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    Public Property mObject() As BLHAccTaiKhoanGiamTru
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BLHAccTaiKhoanGiamTru)
            mvarObjCurrent = Value
        End Set
    End Property

    Dim sPreferredUICulture As String

    ''' <summary>
    ''' Always returns True, so OK is never stopped here.
    ''' </summary>
    Private Function CheckValid() As Boolean
        CheckValid = True
    End Function

    Public Property Col() As BLHColAccTaiKhoanGiamTru
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BLHColAccTaiKhoanGiamTru)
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

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then
            Exit Sub
        End If

        'Nhap xong, gan thong tin cua cac control vao doi tuong

        mvarObjCurrent.TakeObject()

        'If Insert  then add information into database and Collection
        If mvarInputData Then

            'System information
            mvarObjCurrent.DBWork = mvarCol.DBWork
            ' The record takes the collection's connection, table and report settings so that Save
            ' writes to the same table the collection reads.
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName

            If mvarIsSaveInput Then mvarObjCurrent.Save()

            ' The record is added to Col whether or not it was saved.
            mvarCol.Add(mvarObjCurrent)
            ' A new record replaces the one just added and gets the collection's settings.
            ' SetControlToObject and ShowObject then bind and display its defaults on this form.
            mvarObjCurrent = New BLHAccTaiKhoanGiamTru(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod

            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName

            'Gan thong tin mac dinh 
            mvarObjCurrent.SetControlToObject(Me)
            mvarObjCurrent.ShowObject()
            ' OK stays disabled until the user combo changes again. Nothing here re-enables
            ' Cancel, so the user ends input with cmdNone.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False

        Else
            ' The edited record was already updated by TakeObject above; the caller reads it
            ' through mObject.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK

        End If


    End Sub

    ''' <summary>
    ''' Ends the session with OK, and in input mode also when the current entry has not been taken.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub frmTaiKhoanGiamTru_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' cmdOk looks like the default button but starts disabled, until a user is selected.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False

        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' With cmdNone hidden, OK takes Cancel's place and Cancel takes None's. OK must move
            ' first, because it reads Cancel's old position.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub

    ''' <summary>
    ''' Only returns True; its Catch can never run.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            SetStatusControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
        End Try
    End Function
    
    ''' <summary>
    ''' Returns False, after showing the error, if loading the users fails.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try
            ' The users to choose from, read on the record's connection.
            Dim mColNguoiDung As New BSColNguoiDung
            mColNguoiDung.DBWork = mvarObjCurrent.DBWork
            mColNguoiDung.DataIOMethod = mvarObjCurrent.DataIOMethod
            mColNguoiDung.Title = mvarObjCurrent.Title
            mColNguoiDung.LoadAll()
            mColNguoiDung.ShowToComboBox(cboNguoiDung)
            PrepareControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
        End Try
    End Function
    Public Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNguoiDung.SelectedIndexChanged

        Try
            ' Select Case True runs the first Case whose test is True; only the user combo is
            ' handled.
            Select Case True
                Case sender Is cboNguoiDung
                    ' This also fires when the selection is set from code, so loading a record
                    ' re-enables cmdOk.
                    ' A list cleared for a new record leaves the record's own user (not Nothing).
                    If cboNguoiDung.SelectedItem IsNot Nothing Then mvarObjCurrent.NguoiDung = CType(cboNguoiDung.SelectedItem, BSNguoiDung)
            End Select
            ' OK is enabled after any selection change, even when the selection is cleared.
            cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
        End Try
    End Sub
End Class
