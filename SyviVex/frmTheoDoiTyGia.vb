' Dialog for entering or editing one record that holds a pair of currencies, with a UI culture
' chosen at construction. The caller sets ColDonViTienTe, mObject and, in input mode, Col,
' InputData and IsSaveInput, then calls PrepareControls, which fills both currency combos from
' ColDonViTienTe. Each combo change writes the selected item into the current record and enables
' OK. On OK in edit mode the dialog just returns OK. In input mode it stamps the record with the
' collection's settings, optionally saves it, adds it to Col and binds a fresh record to the form
' for the next entry.
Imports SyviVex.BLTheoDoiTyGia
Imports IxdaLio.ZENLETECDefineApps
Imports BLData60
Imports System.ComponentModel
Imports System.Globalization
Imports System.Threading

Friend Partial Class frmTheoDoiTyGia

    Public Sub New()
        MyBase.New()
        ' The culture name comes from the registry; if CultureInfo rejects it, the invariant
        ' culture is used. This runs before InitializeComponent so that the controls are built
        ' under the chosen culture.
        sPreferredUICulture = ReadRegistryKeyLangauge()
        Try
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sPreferredUICulture)
        Catch
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("", False)
        End Try
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Same as the default constructor, but the caller supplies the culture name; sUI is only read.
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

    Private mvarCol As BLColTheoDoiTyGia
    Private mvarInputData As Boolean
    Private mvarColDonViTienTe As BLColIndex
    Private mvarObjCurrent As BLTheoDoiTyGia
    Private mvarIsSaveInput As Boolean
    Private sPreferredUICulture As String

    Public Property ColDonViTienTe() As BLColIndex
        Get
            Return mvarColDonViTienTe
        End Get
        Set(ByVal Value As BLColIndex)
            mvarColDonViTienTe = Value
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

    Public Property mObject() As BLTheoDoiTyGia
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As BLTheoDoiTyGia)
            mvarObjCurrent = Value
        End Set
    End Property

    ''' <summary>
    ''' Only the date text is checked: empty text passes, and any non-empty text must convert with
    ''' CDate under the current culture. Returns False after showing a message.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim mng As String
        Try
            If txtNgayThang.Text.Trim <> "" Then
                Dim dtNgayThang As Date = CDate(txtNgayThang.Text.Trim)
            End If
        Catch ex As Exception
            mng = "NgayThang sai"
            GoTo InvalidField
        End Try
        Return True
InvalidField:
        ' Col is set only in input mode; an edit (Show) has only the record's Title.
        MessageBox.Show(mng, If(mvarCol Is Nothing, mvarObjCurrent.Title, mvarCol.Title), MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Return False
    End Function

    Public Property Col() As BLColTheoDoiTyGia
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BLColTheoDoiTyGia)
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

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If CheckValid() = False Then Exit Sub
        ' TakeObject runs before any collection settings are copied onto the record or it is
        ' saved.
        mvarObjCurrent.TakeObject()
        ' Input mode needs Col to be set; edit mode leaves the edited record in mObject for the
        ' caller.
        If mvarInputData Then
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            ' Without IsSaveInput the record is only added to Col, not saved.
            If mvarIsSaveInput Then mvarObjCurrent.Save()
            mvarCol.Add(mvarObjCurrent)
            ' A new record replaces the one just added, so further edits on the form cannot change
            ' the added entry; SetControlToObject and ShowObject bind it to this form and display
            ' it.
            mvarObjCurrent = New BLTheoDoiTyGia(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.SetControlToObject(Me)
            mvarObjCurrent.ShowObject()
            ' Both buttons stay disabled until a currency selection changes again; only that
            ' handler re-enables OK.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' Returns OK without validating or taking the record.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmTheoDoiTyGia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' OK is disabled until a currency is picked in either combo.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' In edit mode the hidden None button's slot is reused: OK moves to Cancel's place and
            ' Cancel moves to None's.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub

    ''' <summary>
    ''' Always returns True; the Catch branch cannot be reached by the single assignment.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            SetStatusControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Returns True when both combos are filled; if ShowToComboBox throws, the message is shown and
    ''' the function returns the default False.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try
            mvarColDonViTienTe.ShowToComboBox(cboCurrency1)
            mvarColDonViTienTe.ShowToComboBox(cboCurrency2)
            PrepareControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

    Public Sub Combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCurrency1.SelectedIndexChanged, cboCurrency2.SelectedIndexChanged
        Try
            ' Select Case True runs the first branch whose condition is True, so only the combo
            ' that raised the event updates its currency on the record.
            Select Case True
                Case sender Is cboCurrency1
                    mvarObjCurrent.Currency1 = CType(cboCurrency1.SelectedItem, BLIndex)
                Case sender Is cboCurrency2
                    mvarObjCurrent.Currency2 = CType(cboCurrency2.SelectedItem, BLIndex)
            End Select
            ' Any selection change in either combo enables OK, even when the selected item is
            ' Nothing.
            cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

End Class
