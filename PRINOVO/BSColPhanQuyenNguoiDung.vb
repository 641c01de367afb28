' Keeps BSPhanQuyenNguoiDung objects in a SortedList and fills it from stored procedures named
' after TableName. Plain overloads go through SqlClient on DBWork, and the IsAccess overloads go
' through OleDb on ACCWork. Each loader copies every row into an ArrayList and closes the reader.
' It then builds one object per row with GetObject or GetObject2 and adds it through Add. Save,
' Delete and the display methods walk the stored objects in sorted key order. Errors are caught
' and shown in a message box, and a Function that does not reach Return then yields False or
' Nothing by default.
Imports BLData60
Imports BLData60.ZENLETECEnumData
Imports System.Windows.Forms
Imports System.Drawing

Public Class BSColPhanQuyenNguoiDung
    Inherits ZENLETECBaseDataClass
    Implements IEnumerable


    ''' <summary>
    ''' The key comes from the Add overload used: the object's Count, a caller key, or ID. Keys must
    ''' be comparable with one another, and enumeration and positional Item follow sorted key order
    ''' rather than insertion order.
    ''' </summary>
    Private mCol As New SortedList
    Private mvarIsSaveInput As Boolean
    ''' <summary>
    ''' Copied into each built object only when it is not Nothing.
    ''' </summary>
    Private mvarReportFileName As String
    ''' <summary>
    ''' TableNameParent and TableNameQuyen override the children's table names only when set;
    ''' otherwise the children keep whatever TableName they already have.
    ''' </summary>
    Private mvarTableNameParent As String
    Private mvarTableNameQuyen As String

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
    Public Property TableNameParent() As String
        Get
            Return mvarTableNameParent
        End Get
        Set(ByVal value As String)
            mvarTableNameParent = value
        End Set
    End Property
    Public Property TableNameQuyen() As String
        Get
            Return mvarTableNameQuyen
        End Get
        Set(ByVal value As String)
            mvarTableNameQuyen = value
        End Set
    End Property

    ''' <summary>
    ''' Keyed by mObj.Count. A duplicate key makes SortedList throw, which is caught and shown, and
    ''' the object is then not added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSPhanQuyenNguoiDung)
        Try
            mCol.Add(mObj.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' A Nothing key or a key that cannot be compared with the existing keys throws; the error is
    ''' caught and shown, and nothing is added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSPhanQuyenNguoiDung, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The value of KeyID is never read; it only selects this overload. Rows whose ID column was
    ''' DBNull all get ID 0, so the second such row collides with the first.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSPhanQuyenNguoiDung, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Row layout is column 0 ID, column 1 Parent ID, column 2 Quyen ID, and DBNull becomes 0. A
    ''' row with fewer than three columns is reported, returns False and leaves mObj partly filled.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BSPhanQuyenNguoiDung, ByRef mRow As Object) As Boolean
        Try
            ' Each call builds a fresh object and copies the collection's connection, table, IO
            ' method and title into it, so the object saves and deletes against the same source
            ' the collection loaded from.
            mObj = New BSPhanQuyenNguoiDung
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If ReportFileName IsNot Nothing Then mObj.ReportFileName = ReportFileName
            ' Load data
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent.ID = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.Quyen.ID = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            ' The connection and IO method are set only after the IDs and before Load, so
            ' Parent.Load uses the collection's connection to read the row for the ID set above.
            mObj.Parent.DBWork = DBWork
            mObj.Parent.DataIOMethod = DataIOMethod
            If TableNameParent IsNot Nothing Then mObj.Parent.TableName = TableNameParent
            ' The Parent and Quyen Load calls each query the database, so every row read costs two
            ' further loads.
            mObj.Parent.Load()
            mObj.Quyen.DBWork = DBWork
            mObj.Quyen.DataIOMethod = DataIOMethod
            If TableNameQuyen IsNot Nothing Then mObj.Quyen.TableName = TableNameQuyen
            mObj.Quyen.Load()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sets only the three IDs and loads no children, so Parent and Quyen hold just their ID. This
    ''' is the variant used by LoadByParent2.
    ''' </summary>
    Private Function GetObject2(ByRef mObj As BSPhanQuyenNguoiDung, ByRef mRow As Object)
        Try
            mObj = New BSPhanQuyenNguoiDung
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If ReportFileName IsNot Nothing Then mObj.ReportFileName = ReportFileName
            ' Load data
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent.ID = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.Quyen.ID = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Runs TableName &amp; "_Load_All"; with the default TableName this calls
    ''' BS_DMUC_QuyenNguoiDung_Load_All. Objects are added to mCol without clearing it first, so a
    ''' second call keeps the earlier entries.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Try
            Dim strSQL As String
            ' Get data from database
            Dim mCMD As New SqlClient.SqlCommand
            strSQL = TableName & "_Load_All"
            mCMD.CommandText = strSQL
            mCMD.Connection = DBWork
            mCMD.CommandType = CommandType.StoredProcedure
            ' DBWork is not opened here, so it must already be open when this is called.
            Dim mRD As SqlClient.SqlDataReader = mCMD.ExecuteReader

            Dim mObjColl As New ArrayList
            While mRD.Read
                ' A new array is made for each row because the ArrayList stores the reference.
                ' Reusing one array would leave every entry pointing at the last row. For three
                ' columns the upper bound is 2, giving indices 0 to 2.
                Dim mRow(mRD.FieldCount - 1) As Object
                mRD.GetValues(mRow)
                mObjColl.Add(mRow)
                mRow = Nothing
            End While

            ' The reader is closed before GetObject runs, so the Parent and Quyen Load calls,
            ' which get this same connection, do not run while it is still open.
            mRD.Close()


            Dim mObj As BSPhanQuyenNguoiDung
            Dim mRow2 As Object
            For Each mRow2 In mObjColl
                ' Stops at the first row that fails to build and returns False, but objects from
                ' the earlier rows stay in mCol.
                If Not GetObject(mObj, mRow2) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            ' End of get data from database

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Access variant of GetObject: the IsAccess value is not read. It uses ACCWork and calls the
    ''' children's Load(True) instead of Load().
    ''' </summary>
    Private Function GetObject(ByRef mObj As BSPhanQuyenNguoiDung, ByRef mRow As Object, ByRef IsAccess As Boolean) As Boolean
        Try
            mObj = New BSPhanQuyenNguoiDung
            mObj.ACCWork = ACCWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If ReportFileName IsNot Nothing Then mObj.ReportFileName = ReportFileName
            ' Load data
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent.ID = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.Quyen.ID = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            mObj.Parent.ACCWork = ACCWork
            mObj.Parent.DataIOMethod = DataIOMethod
            If TableNameParent IsNot Nothing Then mObj.Parent.TableName = TableNameParent
            mObj.Parent.Load(True)

            mObj.Quyen.ACCWork = ACCWork
            mObj.Quyen.DataIOMethod = DataIOMethod
            If TableNameQuyen IsNot Nothing Then mObj.Quyen.TableName = TableNameQuyen
            mObj.Quyen.Load(True)

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same flow as LoadAll but over OleDb on ACCWork. The IsAccess value only selects this
    ''' overload.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim strSQL As String
            ' Get data from database
            Dim mCMD As New OleDb.OleDbCommand
            strSQL = TableName & "_Load_All"
            mCMD.CommandText = strSQL
            mCMD.Connection = ACCWork
            mCMD.CommandType = CommandType.StoredProcedure
            Dim mRD As OleDb.OleDbDataReader = mCMD.ExecuteReader

            Dim mObjColl As New ArrayList
            While mRD.Read
                Dim mRow(mRD.FieldCount - 1) As Object
                mRD.GetValues(mRow)
                mObjColl.Add(mRow)
                mRow = Nothing
            End While

            mRD.Close()


            Dim mObj As BSPhanQuyenNguoiDung
            Dim mRow2 As Object
            For Each mRow2 In mObjColl
                ' The result is not checked, so the loop goes on after a failed row. Add then gets
                ' whatever mObj holds at that point.
                GetObject(mObj, mRow2, True)
                Add(mObj)
                mObj = Nothing
            Next
            ' End of get data from database

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Chooses per object: stored-procedure objects get Delete(True) and direct-SQL objects get
    ''' Delete(). Objects with any other method are not deleted in the database, yet RemoveAll still
    ''' clears all of them. If any Delete throws, the loop stops before RemoveAll and the collection
    ''' is left unchanged.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim mObj As BSPhanQuyenNguoiDung
            For Each mObj In mCol.GetValueList
                If mObj.DataIOMethod = ZENLETECDatabeseIOMethod.ZENLETECStoreProcedure Then
                    mObj.Delete(True)
                ElseIf mObj.DataIOMethod = ZENLETECDatabeseIOMethod.BNHADODirectSQL Then
                    mObj.Delete()
                End If
            Next
            RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Uses the same per-object choice as Delete. Objects with another IO method are skipped. An
    ''' exception stops the loop, and objects before it have already been saved.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim mObj As BSPhanQuyenNguoiDung
            For Each mObj In mCol.GetValueList
                If mObj.DataIOMethod = ZENLETECDatabeseIOMethod.ZENLETECStoreProcedure Then
                    mObj.Save(True)
                ElseIf mObj.DataIOMethod = ZENLETECDatabeseIOMethod.BNHADODirectSQL Then
                    mObj.Save()
                End If
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' A key that is absent returns Nothing from the non-generic SortedList without an error. An
    ''' Integer argument binds to the nPos overload instead, so an Integer key must be passed typed
    ''' as Object.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BSPhanQuyenNguoiDung
        Get
            Try
                Return CType(mCol(vntIndexKey), BSPhanQuyenNguoiDung)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' The position is zero-based in sorted key order. An out-of-range position shows the error and
    ''' returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BSPhanQuyenNguoiDung
        Get
            Try
                Return CType(mCol.GetByIndex(nPos), BSPhanQuyenNguoiDung)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property
    ''' <summary>
    ''' Yields only the values, in key order. Save(IsAccess) walks the collection through this
    ''' enumerator.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function
    ''' <summary>
    ''' Removes the entry keyed by mObj.Count, which matches objects added through Add(mObj). A
    ''' missing key is ignored by SortedList, and a Nothing mObj throws to the caller because there
    ''' is no Try here.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BSPhanQuyenNguoiDung)
        mCol.Remove(mObj.Count)
    End Sub
    ''' <summary>
    ''' Passing a BSPhanQuyenNguoiDung binds to the overload above, so this one is reached only for
    ''' other key types.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub New()
        TableName = "BS_DMUC_QuyenNguoiDung"
    End Sub

    ''' <summary>
    ''' The first assignment is always overwritten. If Table is Nothing, the procedure names become
    ''' just "_Load_All" or "_Load_ByParent".
    ''' </summary>
    Public Sub New(ByVal Table As String)
        TableName = "BS_DMUC_QuyenNguoiDung"
        TableName = Table
    End Sub
#Region " Show Data into Controls, Datagrid or Listview "
    ''' <summary>
    ''' Shows frmPhanQuyenNguoiDung modally for a new entry and returns True only when the dialog
    ''' closes with OK. Col = Me lets the form reach this collection. A blank or whitespace caption
    ''' keeps the form's own text.
    ''' </summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim mFormInput As New frmPhanQuyenNguoiDung
        Try
            With mFormInput
                ' Prepare Input Form
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                ' The new object gets only the collection's TableName. It is bound to the form's
                ' controls before ShowObject fills them.
                .mObject = New BSPhanQuyenNguoiDung(TableName)
                .mObject.SetControlToObject(mFormInput)
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                .PrepareControls()
                .mObject.ShowObject()
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    .InputData = True
                Else
                    .InputData = False
                End If
            End With
            InputData = mFormInput.InputData
            mFormInput.Dispose()
            mFormInput = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The sorter is cleared so rows stay in the order they are added: the optional "Add New..."
    ''' row first, then the objects in key order. Existing items are not removed. There is no Try,
    ''' so errors reach the caller.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Lv IsNot Nothing Then Lv.ListViewItemSorter = Nothing
        If AddItem Then
            Dim mItem As New ListViewItem
            mItem.Text = "Add New..."
            ' The tag lets list handlers tell the add row from the object rows.
            mItem.Tag = "ZENLETEC_ADD_NEW"
            Lv.Items.Add(mItem)
            ' One empty sub-item is added per column. With 3 columns the item ends with 4
            ' sub-items, its text plus 3 empty ones.
            For intCol As Integer = 1 To Lv.Columns.Count
                mItem.SubItems.Add("")
            Next
            mItem.Font = New Font(mItem.Font, mItem.Font.Style Or FontStyle.Bold)
        End If
        Dim mObj As BSPhanQuyenNguoiDung
        For Each mObj In mCol.Values
            mObj.ShowToListView(Lv)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Same as ShowToListView, except each object draws itself through ShowToListViewQuyen.
    ''' </summary>
    Public Function ShowToListViewQuyen(ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Lv IsNot Nothing Then Lv.ListViewItemSorter = Nothing
        If AddItem Then
            Dim mItem As New ListViewItem
            mItem.Text = "Add New..."
            mItem.Tag = "ZENLETEC_ADD_NEW"
            Lv.Items.Add(mItem)
            For intCol As Integer = 1 To Lv.Columns.Count
                mItem.SubItems.Add("")
            Next
            mItem.Font = New Font(mItem.Font, mItem.Font.Style Or FontStyle.Bold)
        End If
        Dim mObj As BSPhanQuyenNguoiDung
        For Each mObj In mCol.Values
            mObj.ShowToListViewQuyen(Lv)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Clears the combo first, then adds the objects themselves, so the combo shows each object's
    ''' ToString text.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            Dim mObj As BSPhanQuyenNguoiDung
            cbShow.Items.Clear()
            For Each mObj In mCol.Values
                cbShow.Items.Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Clears only the in-memory list; nothing is deleted in the database.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    ''' <summary>
    ''' Unlike Save(), this passes the caller's flag to every object whatever its DataIOMethod.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim mObj As BSPhanQuyenNguoiDung
            For Each mObj In Me
                mObj.Save(IsAccess)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            ' The values are copied into a new ArrayList first because Remove changes mCol during
            ' the loop, and enumerating mCol.Values directly would then throw. Remove(mObj) uses
            ' the Count key, so objects stored under another key stay in the collection.
            For Each mObj As BSPhanQuyenNguoiDung In New ArrayList(mCol.Values)
                mObj.Delete(IsAccess)
                Remove(mObj)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Try
            Dim strSQL As String
            ' Get data from database
            Dim mCMD As New SqlClient.SqlCommand
            strSQL = TableName & "_Load_ByParent"
            mCMD.CommandText = strSQL
            mCMD.Connection = DBWork
            mCMD.Parameters.AddWithValue("@mvarParent", Parent)
            mCMD.CommandType = CommandType.StoredProcedure
            Dim mRD As SqlClient.SqlDataReader = mCMD.ExecuteReader

            Dim mObjColl As New ArrayList
            While mRD.Read
                Dim mRow(mRD.FieldCount - 1) As Object
                mRD.GetValues(mRow)
                mObjColl.Add(mRow)
                mRow = Nothing
            End While

            mRD.Close()


            Dim mObj As BSPhanQuyenNguoiDung
            Dim mRow2 As Object
            For Each mRow2 In mObjColl
                If Not GetObject(mObj, mRow2) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            ' End of get data from database

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same query as LoadByParent, but GetObject2 builds the objects without loading Parent or
    ''' Quyen. No row stops the loop.
    ''' </summary>
    Public Function LoadByParent2(ByRef Parent As Integer) As Boolean
        Try
            Dim strSQL As String
            ' Get data from database
            Dim mCMD As New SqlClient.SqlCommand
            strSQL = TableName & "_Load_ByParent"
            mCMD.CommandText = strSQL
            mCMD.Connection = DBWork
            mCMD.Parameters.AddWithValue("@mvarParent", Parent)
            mCMD.CommandType = CommandType.StoredProcedure
            Dim mRD As SqlClient.SqlDataReader = mCMD.ExecuteReader

            Dim mObjColl As New ArrayList
            While mRD.Read
                Dim mRow(mRD.FieldCount - 1) As Object
                mRD.GetValues(mRow)
                mObjColl.Add(mRow)
                mRow = Nothing
            End While

            mRD.Close()


            Dim mObj As BSPhanQuyenNguoiDung
            Dim mRow2 As Object
            For Each mRow2 In mObjColl
                GetObject2(mObj, mRow2)
                Add(mObj)
                mObj = Nothing
            Next
            ' End of get data from database

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb form of LoadByParent on ACCWork. Failed rows are not checked, matching
    ''' LoadAll(IsAccess).
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Try
            Dim strSQL As String
            ' Get data from database
            Dim mCMD As New OleDb.OleDbCommand
            strSQL = TableName & "_Load_ByParent"
            mCMD.CommandText = strSQL
            mCMD.Connection = ACCWork
            mCMD.Parameters.AddWithValue("@mvarParent", Parent)
            mCMD.CommandType = CommandType.StoredProcedure
            Dim mRD As OleDb.OleDbDataReader = mCMD.ExecuteReader

            Dim mObjColl As New ArrayList
            While mRD.Read
                Dim mRow(mRD.FieldCount - 1) As Object
                mRD.GetValues(mRow)
                mObjColl.Add(mRow)
                mRow = Nothing
            End While

            mRD.Close()


            Dim mObj As BSPhanQuyenNguoiDung
            Dim mRow2 As Object
            For Each mRow2 In mObjColl
                GetObject(mObj, mRow2, True)
                Add(mObj)
                mObj = Nothing
            Next
            ' End of get data from database

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
