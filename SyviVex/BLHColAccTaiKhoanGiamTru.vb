''' <summary>The deduction accounts entered in the input mode of the BLHAccTaiKhoanGiamTru dialog, in the order entered.</summary>
Public Class BLHColAccTaiKhoanGiamTru
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable
    Private mCol As New ArrayList

    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    Public Sub Add(ByRef mObj As BLHAccTaiKhoanGiamTru)
        mCol.Add(mObj)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mCol.GetEnumerator
    End Function

    ''' <summary>
    ''' Opens the deduction-account dialog in input mode: each OK adds the account entered to this
    ''' list (and saves it when bIsSaveInput), None closes it. True when it closed with OK or None.
    ''' </summary>
    Public Overridable Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frm As New frmTaiKhoanGiamTru
        Try
            With frm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .mObject = New BLHAccTaiKhoanGiamTru(TableName)
                .mObject.DBWork = DBWork
                .mObject.DataIOMethod = DataIOMethod
                .mObject.Title = Title
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .mObject.SetControlToObject(frm)
                .PrepareControls()
                .mObject.ShowObject()
                .SetStatusControls()
                InputData = (.ShowDialog() = DialogResult.OK)
                .Dispose()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Sub New()
        MyBase.New()
        TableName = "DMUC_TaiKhoanGiamTru"
    End Sub
End Class
