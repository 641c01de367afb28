''' <summary>
''' The IO methods. Each collection of the parts tests two of these names: one sends its items
''' down the Access path (the items' Load/Save/Delete(IsAccess) over ACCWork), the other down
''' the SQL Server path (over DBWork). The names of each path share one value across both enums,
''' so the one value a host sets takes the same path in every collection; the SQL Server path is
''' 0, the value of an object whose IO method was never set.
''' </summary>
Public Class BNHEnumData
    Public Enum BNHDatabeseIOMethod
        BNHEntity = 0
        Simple_Object_Value = 0
        BNHCallForumFuntion = 0
        bnhADO = 0
        IOUseExpression = 0
        StoreProcedure = 0
        BNHStoreProcedure = 1
        Exec_StoreProcedure_Value = 1
        BNHStoreProdure = 1
        bnhSQLServer = 1
        IOUseStoreProcess = 1
        DataAccessObject = 1
        ' SQL Server through ADO, where a new user also gets a login of the server.
        AdoSqlServer = 2
    End Enum
End Class

Public Class ZENLETECEnumData
    Public Enum ZENLETECDatabeseIOMethod
        EntityFramework = 0
        DataOnADO = 0
        BNHADODirectSQL = 0
        BNHSQLString = 0
        SQL_IO = 0
        ADO = 1
        DataOnSQL = 1
        ZENLETECStoreProcedure = 1
        ZENLETECStored = 1
        ADO_IO = 1
        ' Items entered in an input dialog, stored as they are entered.
        DataInputStore = 2
    End Enum
End Class

Public Class BNHDataLibrary
    ''' <summary>True for a key a number box lets through: a digit or a control key.</summary>
    Public Shared Function IsNumber(ByRef e As System.Windows.Forms.KeyPressEventArgs) As Boolean
        Return Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar)
    End Function
End Class

Public Class ZENLETECDataLibrary
    ''' <summary>True for a digit, a control key or the decimal separator (rates and discounts).</summary>
    Public Shared Function IsNumber(ByRef e As System.Windows.Forms.KeyPressEventArgs) As Boolean
        Return BNHDataLibrary.IsNumber(e) OrElse _
            e.KeyChar.ToString = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
    End Function
End Class
