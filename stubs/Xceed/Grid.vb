' Stand-in for Xceed Grid for .NET (commercial WinForms grid, not available here): only the members
' SyviVex calls. A grid holds named columns and data rows; a row holds one cell per column.
' The licence check stays in force: a key may be set, but no key has been issued for this stand-in,
' so creating a grid or adding a row is always refused with a LicenseException.
Imports System.ComponentModel

Namespace Xceed.Grid

    ''' <summary>
    ''' Licenser keeps one shared key, which both GridControl's constructor and DataRowList.AddNew
    ''' pass to Validate, and IsIssued returns False for any key. A grid owns a ColumnList and a
    ''' DataRowList. The ColumnList refuses a second column whose field name matches an existing
    ''' one, ignoring case, and throws ArgumentException for an unknown name. The DataRowList gives
    ''' each new DataRow a reference back to the grid. A row's CellList looks up an index or field
    ''' name through that grid's columns and keeps one Cell per Column object, so a column reached
    ''' again gives the same cell. Rows start with IsBeingEdited true until EndEdit clears it.
    ''' </summary>
    Public NotInheritable Class Licenser
        Private Shared mvarLicenseKey As String

        Private Sub New()
        End Sub

        Public Shared Property LicenseKey() As String
            Get
                Return mvarLicenseKey
            End Get
            Set(ByVal Value As String)
                mvarLicenseKey = Value
            End Set
        End Property

        ' No key was ever issued for the stand-in, so no key is valid.
        Private Shared Function IsIssued(ByVal Key As String) As Boolean
            Return False
        End Function

        Friend Shared Sub Validate(ByVal Instance As Object)
            If Not IsIssued(mvarLicenseKey) Then
                Throw New LicenseException(GetType(GridControl), Instance, _
                    "The Xceed Grid licence key is not valid: no licence has been issued for this key.")
            End If
        End Sub
    End Class

    Public Class GridControl
        Inherits System.Windows.Forms.Control

        Private mvarColumns As ColumnList
        Private mvarDataRows As DataRowList

        Public Sub New()
            Licenser.Validate(Me)
            mvarColumns = New ColumnList()
            mvarDataRows = New DataRowList(Me)
        End Sub

        Public ReadOnly Property Columns() As ColumnList
            Get
                Return mvarColumns
            End Get
        End Property

        Public ReadOnly Property DataRows() As DataRowList
            Get
                Return mvarDataRows
            End Get
        End Property
    End Class

    Public Class Column
        Private mvarFieldName As String

        Public Sub New(ByVal FieldName As String)
            mvarFieldName = FieldName
        End Sub

        Public ReadOnly Property FieldName() As String
            Get
                Return mvarFieldName
            End Get
        End Property
    End Class

    Public Class ColumnList
        Private mvarItems As New List(Of Column)

        Public ReadOnly Property Count() As Integer
            Get
                Return mvarItems.Count
            End Get
        End Property

        Public Sub Add(ByVal Item As Column)
            If Not Find(Item.FieldName) Is Nothing Then
                Throw New ArgumentException("A column named '" & Item.FieldName & "' is already in the grid.")
            End If
            mvarItems.Add(Item)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Column
            Get
                Return mvarItems(Index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal FieldName As String) As Column
            Get
                Dim c As Column = Find(FieldName)
                If c Is Nothing Then
                    Throw New ArgumentException("The grid has no column named '" & FieldName & "'.", "FieldName")
                End If
                Return c
            End Get
        End Property

        Private Function Find(ByVal FieldName As String) As Column
            For Each c As Column In mvarItems
                If String.Equals(c.FieldName, FieldName, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Return Nothing
        End Function
    End Class

    Public Class DataRowList
        Private mvarGrid As GridControl
        Private mvarItems As New List(Of DataRow)

        Friend Sub New(ByVal Grid As GridControl)
            mvarGrid = Grid
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return mvarItems.Count
            End Get
        End Property

        ''' <summary>
        ''' Adds a row to the grid and starts its edit; EndEdit commits it.
        ''' </summary>
        Public Function AddNew() As DataRow
            Licenser.Validate(mvarGrid)
            Dim r As New DataRow(mvarGrid)
            mvarItems.Add(r)
            Return r
        End Function
    End Class

    Public Class Cell
        Private mvarValue As Object

        Public Property Value() As Object
            Get
                Return mvarValue
            End Get
            Set(ByVal Value As Object)
                mvarValue = Value
            End Set
        End Property
    End Class

    Public Class CellList
        Private mvarRow As DataRow
        Private mvarItems As New Dictionary(Of Column, Cell)

        Friend Sub New(ByVal Row As DataRow)
            mvarRow = Row
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Cell
            Get
                Return CellOf(mvarRow.ParentGrid.Columns(Index))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal FieldName As String) As Cell
            Get
                Return CellOf(mvarRow.ParentGrid.Columns(FieldName))
            End Get
        End Property

        ' One cell per column, made the first time the column is reached.
        Private Function CellOf(ByVal Col As Column) As Cell
            Dim c As Cell = Nothing
            If Not mvarItems.TryGetValue(Col, c) Then
                c = New Cell()
                mvarItems.Add(Col, c)
            End If
            Return c
        End Function
    End Class

    Public Class DataRow
        Private mvarParentGrid As GridControl
        Private mvarCells As CellList
        Private mvarTag As Object
        Private mvarFont As Font
        Private mvarIsBeingEdited As Boolean

        Friend Sub New(ByVal Grid As GridControl)
            mvarParentGrid = Grid
            mvarCells = New CellList(Me)
            mvarIsBeingEdited = True
        End Sub

        Public ReadOnly Property ParentGrid() As GridControl
            Get
                Return mvarParentGrid
            End Get
        End Property

        Public ReadOnly Property Cells() As CellList
            Get
                Return mvarCells
            End Get
        End Property

        Public Property Tag() As Object
            Get
                Return mvarTag
            End Get
            Set(ByVal Value As Object)
                mvarTag = Value
            End Set
        End Property

        ''' <summary>
        ''' The row's own font once set, else the grid's.
        ''' </summary>
        Public Property Font() As Font
            Get
                If mvarFont Is Nothing Then Return mvarParentGrid.Font
                Return mvarFont
            End Get
            Set(ByVal Value As Font)
                mvarFont = Value
            End Set
        End Property

        Public ReadOnly Property IsBeingEdited() As Boolean
            Get
                Return mvarIsBeingEdited
            End Get
        End Property

        Public Sub EndEdit()
            mvarIsBeingEdited = False
        End Sub
    End Class

End Namespace
