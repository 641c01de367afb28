Imports System.Data.SqlClient
Public Class SOLVIZASubFunctions


#Region "Các hàm về ngoại tệ"
    Private Const Title As String = "System Options"

    ''' <summary>
    ''' Lấy tỷ giá đã qua xử lý của 2 loại tiền mới nhất trong ngày
    ''' </summary>
    Public Shared Function GetLastesExchangeRate(ByRef Value As Double, _
                            ByRef SQLOpen As SqlConnection, _
                            ByRef IDCurrency1 As Int32, _
                            ByRef IDCurrency2 As Int32) As Boolean
        Try
            Dim _Command As New SqlCommand
            Dim spe As String = "DATA_CHTheoDoiTyGia_LoadLastes"
            _Command.CommandText = spe
            ' SQLOpen must already be open. On a closed connection ExecuteReader throws, and
            ' the Catch below handles it.
            _Command.Connection = SQLOpen
            _Command.CommandType = CommandType.StoredProcedure
            _Command.Parameters.AddWithValue("@mvarCurrency1", IDCurrency1)
            _Command.Parameters.AddWithValue("@mvarCurrency2", IDCurrency2)

            Dim _DataReader As SqlDataReader
            _DataReader = _Command.ExecuteReader
            ' True when the pair has a rate; Value is then 1 IDCurrency1 in IDCurrency2. The reader
            ' is closed so SQLOpen can run the caller's next command.
            GetLastesExchangeRate = _DataReader.Read
            If GetLastesExchangeRate Then Value = CDbl(_DataReader.GetValue(0))
            _DataReader.Close()
        Catch ex As Exception
            ' No Return follows, so after the message the function returns the Boolean
            ' default, False.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region
End Class
