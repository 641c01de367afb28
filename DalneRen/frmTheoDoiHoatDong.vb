' Dialog for entering or viewing one BSTheoDoiHanhDong record, driven by the caller through Col,
' mObject, InputData and IsSaveInput, which must be set before the form is shown. In input mode OK
' stamps the collection's shared settings onto the current object, saves it when IsSaveInput is
' set, adds it to Col and then replaces it with a fresh object bound to this form's controls,
' keeping the dialog open. Otherwise OK just closes the dialog with DialogResult.OK.
Imports BLData60
Friend Class frmTheoDoiHoatDong
    Inherits System.Windows.Forms.Form
    Private mvarCol As BSColTheoDoiHanhDong
    Private mvarInputData As Boolean
    Private mvarObjCurrent As BSTheoDoiHanhDong
    Private mvarIsSaveInput As Boolean
    Public Sub New()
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
    Public Property mObject() As BSTheoDoiHanhDong
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As BSTheoDoiHanhDong)
            mvarObjCurrent = Value
        End Set
    End Property
    Private Function CheckValid() As Boolean
        Return True
    End Function
    Public Property Col() As BSColTheoDoiHanhDong
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BSColTheoDoiHanhDong)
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
        If Not CheckValid() Then
            Exit Sub
        End If
        ' cap nhat thong tin cung
        mvarObjCurrent.TakeObject()
        If mvarInputData Then
            ' cap nhat cac thong tin chung
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            ' chen vao danh sach
            If mvarIsSaveInput Then
                mvarObjCurrent.Save()
            End If
            mvarCol.Add(mvarObjCurrent)
            ' The added object stays in Col, so a new instance is needed; reusing the old one
            ' would overwrite the entry just added.
            mvarObjCurrent = New BSTheoDoiHanhDong(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.SetControlToObject((Me))
            mvarObjCurrent.ShowObject()
            ' After an add, OK and Cancel are disabled, so only cmdNone, which is visible in input
            ' mode, closes the dialog.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            ' DialogResult = OK de form chinh biet la Ok
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
    ''' <summary>
    ''' Also returns OK, letting the caller close input mode as a normal finish.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' DialogResult = OK de form chinh biet la Ok
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmTheoDoiHoatDong_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Gives OK the default-button look even though it starts disabled.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' di chuyen vi tri cac nut lenh Ok,Cancel
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    Public Function PrepareControls() As Boolean
        Try
            PrepareControls = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Function

End Class
