Imports System.Data.SqlClient
Imports System.Data.OleDb

''' <summary>
''' Base of the parts' data classes: the open connections the host hands on (DBWork for SQL
''' Server, ACCWork for Access), the table whose stored procedures the object calls, the IO
''' method that picks between the two, and the caption of its message boxes.
''' </summary>
Public MustInherit Class BNHBaseDataClass
    Private mvarTitle As String = ""
    Private mvarTableName As String
    Private mvarDBWork As SqlConnection
    Private mvarACCWork As OleDbConnection
    Private mvarDataIOMethod As BNHEnumData.BNHDatabeseIOMethod
    Private mvarIsReadOnly As Boolean

    Public Sub New()
    End Sub

    Public Property Title() As String
        Get
            Return mvarTitle
        End Get
        Set(ByVal Value As String)
            mvarTitle = Value
        End Set
    End Property

    Public Property TableName() As String
        Get
            Return mvarTableName
        End Get
        Set(ByVal Value As String)
            mvarTableName = Value
        End Set
    End Property

    Public Property DBWork() As SqlConnection
        Get
            Return mvarDBWork
        End Get
        Set(ByVal Value As SqlConnection)
            mvarDBWork = Value
        End Set
    End Property

    Public Property ACCWork() As OleDbConnection
        Get
            Return mvarACCWork
        End Get
        Set(ByVal Value As OleDbConnection)
            mvarACCWork = Value
        End Set
    End Property

    Public Property DataIOMethod() As BNHEnumData.BNHDatabeseIOMethod
        Get
            Return mvarDataIOMethod
        End Get
        Set(ByVal Value As BNHEnumData.BNHDatabeseIOMethod)
            mvarDataIOMethod = Value
        End Set
    End Property

    Public Property IsReadOnly() As Boolean
        Get
            Return mvarIsReadOnly
        End Get
        Set(ByVal Value As Boolean)
            mvarIsReadOnly = Value
        End Set
    End Property

    ' A class that keeps no rows of its own has nothing to load, save or delete.
    Public Overridable Function Load() As Boolean
        Return False
    End Function

    Public Overridable Function Load(ByRef IsAccess As Boolean) As Boolean
        Return False
    End Function

    Public Overridable Function Save() As Boolean
        Return False
    End Function

    Public Overridable Function Save(ByRef IsAccess As Boolean) As Boolean
        Return False
    End Function

    Public Overridable Function Delete() As Boolean
        Return False
    End Function

    Public Overridable Function Delete(ByRef IsAccess As Boolean) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' A command for the stored procedure TableName &amp; sSuffix, over ACCWork when IsAccess,
    ''' else over DBWork.
    ''' </summary>
    Friend Function NewCommand(ByVal sSuffix As String, ByVal IsAccess As Boolean) As IDbCommand
        Dim cmd As IDbCommand
        If IsAccess Then
            cmd = New OleDbCommand(TableName & sSuffix, ACCWork)
        Else
            cmd = New SqlCommand(TableName & sSuffix, DBWork)
        End If
        cmd.CommandType = CommandType.StoredProcedure
        Return cmd
    End Function

    Friend Shared Function AddParameter(ByVal cmd As IDbCommand, ByVal sName As String, ByVal Value As Object) As IDbDataParameter
        Dim p As IDbDataParameter = cmd.CreateParameter()
        p.ParameterName = sName
        p.Value = Value
        cmd.Parameters.Add(p)
        Return p
    End Function

    ''' <summary>
    ''' The first key from nKey on that mCol does not hold yet, for the collections keyed by count.
    ''' </summary>
    Protected Shared Function FreeKey(ByVal mCol As SortedList, ByVal nKey As Integer) As Integer
        Do While mCol.ContainsKey(nKey)
            nKey += 1
        Loop
        Return nKey
    End Function

    ''' <summary>
    ''' Takes out of mCol the entry that holds mObj, whatever key it was added with; nothing if none does.
    ''' </summary>
    Protected Shared Sub RemoveValue(ByVal mCol As SortedList, ByVal mObj As Object)
        Dim nIndex As Integer = mCol.IndexOfValue(mObj)
        If nIndex >= 0 Then mCol.RemoveAt(nIndex)
    End Sub
End Class

''' <summary>
''' The same surface as BNHBaseDataClass; the objects of both families are mixed in one graph
''' and hand their connections and IO method on to each other.
''' </summary>
Public MustInherit Class ZENLETECBaseDataClass
    Inherits BNHBaseDataClass
End Class
