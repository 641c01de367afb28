''' <summary>The system options entered in the input mode of the BLHotelOptions dialog, in the order entered.</summary>
Public Class BLColHotelOptions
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

    Public Sub Add(ByRef mObj As BLHotelOptions)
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
End Class
