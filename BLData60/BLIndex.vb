''' <summary>
''' One row of a look-up table (ID and name), loaded by ID through TableName_Load. Shown in a
''' combo box under its name.
''' </summary>
Public Class BLIndex
    Inherits BNHBaseDataClass
    Private Shared mintCount As Integer
    Private mvarCountMe As Integer
    Private mvarID As Integer
    Private mvarTen As String = ""

    Public Sub New(ByVal Table As String)
        MyBase.New()
        mintCount = mintCount + 1
        mvarCountMe = mintCount
        TableName = Table
    End Sub

    ' The key of the object in a collection.
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property Ten() As String
        Get
            Return mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property

    Public Overrides Function Load() As Boolean
        Return Load(False)
    End Function

    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim cmd As IDbCommand = NewCommand("_Load", IsAccess)
            AddParameter(cmd, "@mvarID", mvarID)
            Dim Rs As IDataReader = cmd.ExecuteReader()
            If Rs.Read Then ReadRow(Rs)
            Rs.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ' Fills the object from a row of the table, read by column name.
    Friend Overridable Sub ReadRow(ByVal Rs As IDataRecord)
        mvarID = Rs("ID")
        mvarTen = Trim(IIf(IsDBNull(Rs("Ten")), "", Rs("Ten")))
    End Sub

    Public Overrides Function ToString() As String
        Return mvarTen
    End Function
End Class

''' <summary>An address, referenced by ID from a customer.</summary>
Public Class BLDiaChi
    Inherits BLIndex

    Public Sub New()
        MyBase.New("DMUC_CHDiaChi")
    End Sub
End Class

''' <summary>The rows of a look-up table, for a combo box; keyed by each object's Count.</summary>
Public Class BLColIndex
    Inherits BNHBaseDataClass
    Implements IEnumerable
    Protected mCol As New SortedList

    Public Sub New(ByVal Table As String)
        MyBase.New()
        TableName = Table
    End Sub

    Public Sub Add(ByVal mObj As BLIndex)
        mCol.Add(mObj.Count, mObj)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property

    ' A new row object of this list's table.
    Friend Overridable Function NewItem() As BLIndex
        Return New BLIndex(TableName)
    End Function

    ' A new row object with this list's connections, IO method and caption.
    Friend Function NewRow() As BLIndex
        NewRow = NewItem()
        NewRow.DBWork = DBWork
        NewRow.ACCWork = ACCWork
        NewRow.DataIOMethod = DataIOMethod
        NewRow.Title = Title
    End Function

    ''' <summary>Adds every row of TableName_Load_All.</summary>
    Public Function LoadAll() As Boolean
        Try
            Dim Rs As IDataReader = NewCommand("_Load_All", False).ExecuteReader()
            While Rs.Read
                Dim mObj As BLIndex = NewRow()
                mObj.ReadRow(Rs)
                Add(mObj)
            End While
            Rs.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Puts the objects themselves into the combo box; SelectedItem gives one back.</summary>
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        cbShow.Items.Clear()
        For Each mObj As BLIndex In mCol.Values
            cbShow.Items.Add(mObj)
        Next
        Return True
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function
End Class
