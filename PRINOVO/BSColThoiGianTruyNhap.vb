' Holds a sorted, keyed set of BSThoiGianTruyNhap records and loads them by calling stored
' procedures named after TableName. The loaders use SQL Server, or an OLE DB source through the
' IsAccess overloads. Every loader first reads all rows into object arrays and closes the reader.
' It then turns each array into an object with GetObject and adds it, so the per-row UserName
' loads run only after the reader is closed. GetObject copies this collection's connection, table
' name, IO method, title and report file onto each new record. Save and Delete walk the list and
' call each record's own Save or Delete, and the list also feeds an entry form, list views and
' combo boxes.
Imports System.Data.SqlClient
Imports System.Data.OleDb
''' <summary>
''' The connections (DBWork, ACCWork), TableName, DataIOMethod and Title come from the base class.
''' Implementing IEnumerable lets For Each walk the stored records in key order.
''' </summary>
Public Class BSColThoiGianTruyNhap
    Inherits BLData60.ZENLETECBaseDataClass
    Implements IEnumerable
#Region "Private Variables"
    ''' <summary>
    ''' Keys are whatever the chosen Add overload supplies: the record's Count, a caller key, or its
    ''' ID. SortedList keeps entries ordered by key, so keys must be unique and comparable with each
    ''' other. A duplicate or incomparable key makes Add throw, and the error ends up in a message
    ''' box.
    ''' </summary>
    Private mCol As New SortedList
    Private mvarIsSaveInput As Boolean
    ''' <summary>
    ''' When set, GetObject copies it onto each loaded record; left Nothing, each record keeps its
    ''' own value.
    ''' </summary>
    Private mvarReportFileName As String
    ''' <summary>
    ''' When set, GetObject points each record's UserName at this table before loading it.
    ''' </summary>
    Private mvarTableNameUserName As String
    Private mvarTableNameCacHanhDong As String
#End Region
#Region "Add & Find to sorted list object"
    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal value As Boolean)
            mvarIsSaveInput = value
        End Set
    End Property
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property
    Public Property TableNameUserName() As String
        Get
            Return mvarTableNameUserName
        End Get
        Set(ByVal value As String)
            mvarTableNameUserName = value
        End Set
    End Property
    Public Property TableNameCacHanhDong() As String
        Get
            Return mvarTableNameCacHanhDong
        End Get
        Set(ByVal value As String)
            mvarTableNameCacHanhDong = value
        End Set
    End Property

    ''' <summary>
    ''' Keys the record by its own Count value. If that key is already present, SortedList throws,
    ''' the message is shown and the record is not added. The Sub returns nothing the caller could
    ''' test.
    ''' </summary>
    Public Overloads Sub Add(ByRef mObj As BSThoiGianTruyNhap)
        Try
            'add to collection
            mCol.Add(mObj.Count, mObj)
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the caller's key as given; it must compare with the keys already stored, or the add
    ''' fails and the message box appears.
    ''' </summary>
    Public Overloads Sub Add(ByRef mObj As BSThoiGianTruyNhap, ByRef Key As Object)
        Try
            'add to collection
            mCol.Add(Key, mObj)
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The value of KeyID is never read; this overload only selects the record's ID as the key, so
    ''' two records with the same ID cannot both be held.
    ''' </summary>
    Public Overloads Sub Add(ByRef mObj As BSThoiGianTruyNhap, ByRef KeyID As Boolean)
        Try
            'add to collection
            mCol.Add(mObj.ID, mObj)
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one record from an OLE DB row, where mRow is the Object() filled by GetValues. On any
    ''' exception it shows the message and falls through, so the function returns the Boolean
    ''' default, False. That makes the calling loader stop and return False as well. IsAccess only
    ''' selects this overload; its value is unused.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BSThoiGianTruyNhap, ByRef mRow As Object, ByRef IsAccess As Boolean) As Boolean
        Try
            mObj = New BSThoiGianTruyNhap
            mObj.ACCWork = Me.ACCWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            If ReportFileName IsNot Nothing Then
                mObj.ReportFileName = ReportFileName
            End If
            ' Columns are read by position: 0 ID, 1 Parent, 2 user ID, 3 LogIn, 4 LogOut. A DBNull
            ' in any of them becomes 0 (1/1/1900 for the dates).
            mObj.ID = IIf(IsDBNull(mRow(0)) = False, mRow(0), 0)
            mObj.Parent = IIf(IsDBNull(mRow(1)) = False, mRow(1), 0)
            mObj.UserName.ID = IIf(IsDBNull(mRow(2)) = False, mRow(2), 0)
            ' IIf evaluates both branches before choosing, which is harmless here because each
            ' branch is a plain array read or a constant. The Object result is converted on
            ' assignment.
            mObj.LogIn = IIf(IsDBNull(mRow(3)) = False, mRow(3), CDate("#1/1/1900#"))
            mObj.LogOut = IIf(IsDBNull(mRow(4)) = False, mRow(4), CDate("#1/1/1900#"))
            ' UserName gets the connection, IO method and optional table before Load(True) is
            ' called, with its ID already taken from column 2.
            mObj.UserName.ACCWork = Me.ACCWork
            mObj.UserName.DataIOMethod = Me.DataIOMethod
            If TableNameUserName IsNot Nothing Then
                mObj.UserName.TableName = TableNameUserName
            End If
            mObj.UserName.Load(True)


            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' SQL Server twin of the overload above, with the same column layout and DBNull defaults. It
    ''' copies DBWork instead of ACCWork and calls UserName.Load() with no argument.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BSThoiGianTruyNhap, ByRef mRow As Object) As Boolean
        Try
            mObj = New BSThoiGianTruyNhap
            mObj.DBWork = Me.DBWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            If ReportFileName IsNot Nothing Then
                mObj.ReportFileName = ReportFileName
            End If
            mObj.ID = IIf(IsDBNull(mRow(0)) = False, mRow(0), 0)
            mObj.Parent = IIf(IsDBNull(mRow(1)) = False, mRow(1), 0)
            mObj.UserName.ID = IIf(IsDBNull(mRow(2)) = False, mRow(2), 0)
            mObj.LogIn = IIf(IsDBNull(mRow(3)) = False, mRow(3), CDate("#1/1/1900#"))
            mObj.LogOut = IIf(IsDBNull(mRow(4)) = False, mRow(4), CDate("#1/1/1900#"))
            mObj.UserName.DBWork = Me.DBWork
            mObj.UserName.DataIOMethod = Me.DataIOMethod
            If TableNameUserName IsNot Nothing Then
                mObj.UserName.TableName = TableNameUserName
            End If
            mObj.UserName.Load()

            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
#Region "Get list object"
    ''' <summary>
    ''' Runs the stored procedure TableName_Load_All on DBWork. With the default table this is
    ''' BS_DATA_ThoiGianTruyNhap_Load_All. ExecuteReader needs DBWork to be open. Rows are appended
    ''' to whatever the list already holds; call RemoveAll first for a fresh load.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Dim SQLString As String
        Dim DataCmd As New SqlCommand
        Try
            SQLString = TableName & "_Load_All"
            DataCmd.CommandText = SQLString
            DataCmd.Connection = DBWork
            DataCmd.CommandType = CommandType.StoredProcedure
            Dim DataReader As SqlDataReader = DataCmd.ExecuteReader
            Dim DataList As New ArrayList
            Dim DataRow() As Object
            While DataReader.Read
                ' A new array is made for every row because DataList stores references; reusing
                ' one array would leave every entry holding the last row's values.
                ReDim DataRow(DataReader.FieldCount - 1)
                DataReader.GetValues(DataRow)
                DataList.Add(DataRow)
                DataRow = Nothing
            End While
            ' The reader is closed before the conversion loop, so DBWork has no open reader while
            ' each GetObject calls UserName.Load on the same connection.
            DataReader.Close()
            Dim mObj As BSThoiGianTruyNhap
            For Each Record As Object In DataList
                ' A failed conversion aborts the load, but records added before it stay in the
                ' list.
                If Not GetObject(mObj, Record) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OLE DB variant with the same procedure name and flow, run on ACCWork through the
    ''' three-argument GetObject. The value of IsAccess is not read.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim SQLString As String
        Dim DataCmd As New System.Data.OleDb.OleDbCommand
        Try
            SQLString = TableName & "_Load_All"
            DataCmd.CommandText = SQLString
            DataCmd.Connection = ACCWork
            DataCmd.CommandType = CommandType.StoredProcedure
            Dim DataReader As OleDbDataReader = DataCmd.ExecuteReader
            Dim DataList As New ArrayList
            Dim DataRow() As Object
            While DataReader.Read
                ReDim DataRow(DataReader.FieldCount - 1)
                DataReader.GetValues(DataRow)
                DataList.Add(DataRow)
                DataRow = Nothing
            End While
            DataReader.Close()
            Dim mObj As BSThoiGianTruyNhap
            For Each Record As Object In DataList
                If Not GetObject(mObj, Record, True) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Filters records already in memory without touching the database, returning a new collection
    ''' of those whose Parent equals ParentID. The local mCol shadows the field, hence Me.mCol for
    ''' the source. The result is built with the default constructor, so this collection's
    ''' connection and title are not copied onto it. It returns Nothing if an error occurs.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As BSColThoiGianTruyNhap
        Try
            Dim mCol As New BSColThoiGianTruyNhap
            For Each mObj As BSThoiGianTruyNhap In Me.mCol.Values
                If mObj.Parent = ParentID Then
                    mCol.Add(mObj)
                End If
            Next
            Return mCol
        Catch exp As Exception
            MessageBox.Show(exp.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Dim SQLString As String
        Dim DataCmd As New SqlCommand
        Try
            SQLString = TableName & "_Load_ByParent"
            DataCmd.CommandText = SQLString
            DataCmd.Connection = DBWork
            DataCmd.Parameters.AddWithValue("@mvarParent", Parent)
            DataCmd.CommandType = CommandType.StoredProcedure
            Dim DataReader As SqlDataReader = DataCmd.ExecuteReader
            Dim DataList As New ArrayList
            Dim DataRow() As Object
            While DataReader.Read
                ReDim DataRow(DataReader.FieldCount - 1)
                DataReader.GetValues(DataRow)
                DataList.Add(DataRow)
                DataRow = Nothing
            End While
            DataReader.Close()
            Dim mObj As BSThoiGianTruyNhap
            For Each Record As Object In DataList
                If Not GetObject(mObj, Record) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim SQLString As String
        Dim DataCmd As New OleDbCommand
        Try
            SQLString = TableName & "_Load_ByParent"
            DataCmd.CommandText = SQLString
            DataCmd.Connection = ACCWork
            DataCmd.Parameters.AddWithValue("@mvarParent", Parent)
            DataCmd.CommandType = CommandType.StoredProcedure
            Dim DataReader As OleDbDataReader = DataCmd.ExecuteReader
            Dim DataList As New ArrayList
            Dim DataRow() As Object
            While DataReader.Read
                ReDim DataRow(DataReader.FieldCount - 1)
                DataReader.GetValues(DataRow)
                DataList.Add(DataRow)
                DataRow = Nothing
            End While
            DataReader.Close()
            Dim mObj As BSThoiGianTruyNhap
            For Each Record As Object In DataList
                If Not GetObject(mObj, Record, True) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByLogIn(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim SQLString As String
        Dim DataCmd As New SqlCommand
        Try
            SQLString = TableName & "_Load_ByLogIn"
            DataCmd.CommandText = SQLString
            DataCmd.Connection = DBWork
            DataCmd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            DataCmd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            DataCmd.CommandType = CommandType.StoredProcedure
            Dim DataReader As SqlDataReader = DataCmd.ExecuteReader
            Dim DataList As New ArrayList
            Dim DataRow() As Object
            While DataReader.Read
                ReDim DataRow(DataReader.FieldCount - 1)
                DataReader.GetValues(DataRow)
                DataList.Add(DataRow)
                DataRow = Nothing
            End While
            DataReader.Close()
            Dim mObj As BSThoiGianTruyNhap
            For Each Record As Object In DataList
                If Not GetObject(mObj, Record) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OLE DB variant: because parameters bind by position, the start date must be added before the
    ''' end date to match the procedure's parameter order.
    ''' </summary>
    Public Function LoadByLogIn(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByRef IsAccess As Boolean) As Boolean
        Dim SQLString As String
        Dim DataCmd As New OleDbCommand
        Try
            SQLString = TableName & "_Load_ByLogIn"
            DataCmd.CommandText = SQLString
            DataCmd.Connection = ACCWork
            DataCmd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            DataCmd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            DataCmd.CommandType = CommandType.StoredProcedure
            Dim DataReader As OleDbDataReader = DataCmd.ExecuteReader
            Dim DataList As New ArrayList
            Dim DataRow() As Object
            While DataReader.Read
                ReDim DataRow(DataReader.FieldCount - 1)
                DataReader.GetValues(DataRow)
                DataList.Add(DataRow)
                DataRow = Nothing
            End While
            DataReader.Close()
            Dim mObj As BSThoiGianTruyNhap
            For Each Record As Object In DataList
                If Not GetObject(mObj, Record, True) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
#Region "Delete list object"
    ''' <summary>
    ''' Only entries whose DataIOMethod is ZENLETECStored or BNHSQLString are deleted; others are
    ''' skipped. The collection is cleared only after every entry is processed. If one throws, the
    ''' rest are left untouched and False is returned.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            ' The new object is replaced on the first MoveNext; it only gives DataObject its
            ' starting value.
            Dim DataObject As New BSThoiGianTruyNhap
            Dim EnumDataObjects As IDictionaryEnumerator
            EnumDataObjects = mCol.GetEnumerator()
            While EnumDataObjects.MoveNext
                DataObject = EnumDataObjects.Value
                If DataObject.DataIOMethod = BLData60.ZENLETECEnumData.ZENLETECDatabeseIOMethod.ZENLETECStored Then
                    DataObject.Delete(True)
                ElseIf DataObject.DataIOMethod = BLData60.ZENLETECEnumData.ZENLETECDatabeseIOMethod.BNHSQLString Then
                    DataObject.Delete()
                End If
            End While
            ' Clearing waits until the loop ends, because changing the SortedList while its
            ' enumerator is live would invalidate that enumerator.
            RemoveAll()
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
#Region "Save list object"
    ''' <summary>
    ''' Uses the same dispatch as Delete: Stored records get Save(True), SQL-string records get
    ''' Save(), and others are skipped. Entries stay in the list. An exception stops the loop,
    ''' leaving later entries unsaved, and the function returns False.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim DataObject As New BSThoiGianTruyNhap
            Dim EnumDataObjects As IDictionaryEnumerator
            EnumDataObjects = mCol.GetEnumerator()
            While EnumDataObjects.MoveNext
                DataObject = EnumDataObjects.Value
                If DataObject.DataIOMethod = BLData60.ZENLETECEnumData.ZENLETECDatabeseIOMethod.ZENLETECStored Then
                    DataObject.Save(True)
                ElseIf DataObject.DataIOMethod = BLData60.ZENLETECEnumData.ZENLETECDatabeseIOMethod.BNHSQLString Then
                    DataObject.Save()
                End If
            End While
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
#Region "Collection handling"
    ''' <summary>
    ''' Looks up by key, which must have the type used when adding, such as the Integer Count or ID.
    ''' Because an Integer argument binds to the position overload below, an Integer key has to be
    ''' passed in an Object variable to reach this one. A missing key yields Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BSThoiGianTruyNhap
        Get
            Try
                Item = mCol.Item(vntIndexKey)
            Catch exp As Exception
                MessageBox.Show(exp.Message)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' An Integer argument binds here. nPos is the entry's position in the SortedList, not its key.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BSThoiGianTruyNhap
        Get
            Try
                ' Valid positions run from 0 to Count - 1 in key order. An index outside that
                ' range throws, the message is shown, and the getter returns Nothing.
                Item = mCol.GetByIndex(nPos)
            Catch exp As Exception
                MessageBox.Show(exp.Message)
            End Try
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Enumerates values only, in key order, so For Each over the collection yields
        ' BSThoiGianTruyNhap objects, which Save(IsAccess) relies on.
        GetEnumerator = mCol.Values.GetEnumerator
    End Function
    Public Overloads Sub Remove(ByRef mObj As BSThoiGianTruyNhap)
        ' Removes by the record's current Count, the key used by the one-argument Add.
        ' SortedList.Remove does nothing when the key is absent, so a record stored under another
        ' key stays.
        mCol.Remove(mObj.Count)
    End Sub
    Public Overloads Sub Remove(ByRef Key As Object)
        Try
            ' Key is an Object; a Nothing key makes SortedList throw, and the message is shown.
            mCol.Remove(Key)
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub New()
        ' Default table name; the loaders append suffixes such as _Load_All to it.
        MyBase.TableName = "BS_DATA_ThoiGianTruyNhap"
    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.TableName = "BS_DATA_ThoiGianTruyNhap"
        MyBase.TableName = Table
    End Sub
#End Region
#Region "Input data"
    ''' <summary>
    ''' Opens frmThoiGianTruyNhap modally for data entry, handing it this collection as Col and a
    ''' fresh record bound to its controls. Anything the form does with Col happens during
    ''' ShowDialog. Returns True only when the dialog closes with OK, and False on any exception.
    ''' </summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frmNewDataGrid As New frmThoiGianTruyNhap
        Try
            With frmNewDataGrid
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                ' The new record takes this collection's TableName, so a collection built with a
                ' custom table passes it on.
                .mObject = New BSThoiGianTruyNhap(TableName)
                .mObject.SetControlToObject(frmNewDataGrid)
                ' A blank or all-space caption keeps the form's own title.
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                .PrepareControls()
                .mObject.ShowObject()
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    .InputData = True
                Else
                    .InputData = False
                End If
            End With
            InputData = frmNewDataGrid.InputData
            frmNewDataGrid.Dispose()
            frmNewDataGrid = Nothing
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function
#End Region
#Region "Connection to listview control"
    ''' <summary>
    ''' Removing the sorter keeps items in insertion order: the optional Add New row first, then
    ''' records in key order, each drawn by the record's own ShowToListView. Existing items are not
    ''' cleared, so repeated calls append.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        'Load data listview from collection
        If Lv IsNot Nothing Then Lv.ListViewItemSorter = Nothing

        If AddItem = True Then
            Dim mItem As New ListViewItem
            mItem.Text = "Add New..."
            mItem.Tag = "ZENLETEC_ADD_NEW"
            Lv.Items.Add(mItem)
            ' Adds one empty sub-item per column on top of the item's own text. For example, 3
            ' columns give the text plus 3 sub-items, 4 cells in all.
            For I As Integer = 1 To Lv.Columns.Count
                mItem.SubItems.Add("")
            Next
            ' Bold is OR-ed onto the current style, so any existing italic or underline is kept.
            mItem.Font = New Font(mItem.Font, mItem.Font.Style Or FontStyle.Bold)
        End If

        For Each mObject As BSThoiGianTruyNhap In mCol.Values
            mObject.ShowToListView(Lv)
        Next
        Return True
    End Function
#End Region
#Region "Connection to combobox control"
    ''' <summary>
    ''' Clears the combo box, then adds the record objects themselves in key order, so each shows
    ''' its ToString text. If anything throws, the error is shown and False is returned.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            'Load data combox from data object.
            Dim mObj As BSThoiGianTruyNhap
            cbShow.Items.Clear()
            For Each mObj In mCol.Values
                cbShow.Items.Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
#Region "Remove All objects in collection"
    ''' <summary>
    ''' Empties the in-memory list only; no database rows are affected.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
#End Region

#Region "Implementations methods"
    ''' <summary>
    ''' Saves every record through its own Save(IsAccess), whatever its DataIOMethod, unlike the
    ''' parameterless Save. Iterating Me directly works here because the loop does not change the
    ''' list.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            For Each mObject As BSThoiGianTruyNhap In Me
                mObject.Save(IsAccess)
            Next
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            ' Values are copied into an ArrayList first because Remove changes mCol during the
            ' loop, which would invalidate an enumerator over mCol.Values. A failure stops the
            ' loop, with earlier records already removed and later ones kept.
            For Each mObject As BSThoiGianTruyNhap In New ArrayList(mCol.Values)
                mObject.Delete(IsAccess)
                Remove(mObject)
            Next
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

End Class
