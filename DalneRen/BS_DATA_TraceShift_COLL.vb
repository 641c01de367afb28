' Keeps a list of shift trace records sorted by key, fills it from stored procedures over a SQL
' Server connection (DBWork) or an OleDb connection (ACCWork), and saves or deletes the records as
' a batch. Each loader buffers every row, closes the reader, builds a record per row through a
' GetObject overload, and adds it through Add, which keys it by the record's Count. Enumeration,
' position lookup, FindByID and FindAllChildrent all walk the values in ascending key order. Every
' member catches its own errors and shows them in a message box. Functions that fail that way
' return False or Nothing, the default value.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Windows.Forms
Public Class BS_DATA_TraceShift_COLL
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable
    ''' <summary>
    ''' Holds the records under their keys in ascending order. All keys must be of one comparable
    ''' type and none may be Nothing, or SortedList throws when it compares or adds them.
    ''' </summary>
    Private mCol As New SortedList
    ''' <summary>
    ''' Passed on to each record's Save or Delete when that record uses
    ''' DataIOMethod.DataAccessObject.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    ''' <summary>
    ''' Copied onto every record built by GetObject, but only once it has been set.
    ''' </summary>
    Private mvarReportFileName As String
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
    ''' <summary>
    ''' Keys the record by its Count. A key already in the list makes SortedList.Add throw; the
    ''' error is shown and the record is left out, and a loader calling this carries on with the
    ''' next row.
    ''' </summary>
    Public Sub Add(ByRef mObj As BS_DATA_TraceShift)
        Try
            mCol.Add(mObj.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' A key clash is caught and shown here like in the other Add overloads, so the caller gets no
    ''' error back.
    ''' </summary>
    Public Sub Add(ByRef mObj As BS_DATA_TraceShift, ByRef ColCount As Integer)
        Try
            ' The key is ColCount, or the next larger integer not already in use, so successive
            ' adds to an empty list with ColCount 0 get keys 0, 1, 2.
            mCol.Add(FreeKey(mCol, ColCount), mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the caller's key as given. It must be comparable with the keys already in the list, for
    ''' example not a string among integer keys.
    ''' </summary>
    Public Sub Add(ByRef mObj As BS_DATA_TraceShift, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Keys the record by its ID. The call picks this overload because the second argument is a
    ''' Boolean.
    ''' </summary>
    Public Sub Add(ByRef mObj As BS_DATA_TraceShift, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a record for the OleDb loaders. It gets the ACCWork connection, while the other
    ''' overload gives it DBWork. The new object reaches the caller through the ByRef mObj.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BS_DATA_TraceShift, _
                               ByRef mRow As Object, _
                               ByRef IsAccess As Boolean) As Boolean
        Try
            mObj = New BS_DATA_TraceShift
            mObj.ACCWork = ACCWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            ' A record keeps its own ReportFileName when the collection has none set.
            If Not ReportFileName Is Nothing Then mObj.ReportFileName = ReportFileName
            ' Columns are read by position 0 to 11, so the stored procedure must return them in
            ' this order. A null number becomes 0, a null date 1/1/1900 and a null text becomes an
            ' empty string.
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.ShiftCode = IIf(Not IsDBNull(mRow(2)), mRow(2), "")
            mObj.NgayThang = IIf(Not IsDBNull(mRow(3)), mRow(3), #1/1/1900#)
            mObj.UserName = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.UserNameLogin = IIf(Not IsDBNull(mRow(5)), mRow(5), "")
            mObj.OpenTime = IIf(Not IsDBNull(mRow(6)), mRow(6), #1/1/1900#)
            mObj.CloseTime = IIf(Not IsDBNull(mRow(7)), mRow(7), #1/1/1900#)
            mObj.Status = IIf(Not IsDBNull(mRow(8)), mRow(8), 0)
            mObj.FlagType = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)
            mObj.CloseBy = IIf(Not IsDBNull(mRow(10)), mRow(10), "")
            mObj.GhiChu = IIf(Not IsDBNull(mRow(11)), mRow(11), "")
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Builds a record for the SQL Server loaders, mapping row columns the same way as the OleDb
    ''' overload. On any error it shows the message and returns False, which stops the calling
    ''' loader.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BS_DATA_TraceShift, _
                               ByRef mRow As Object) As Boolean
        Try
            mObj = New BS_DATA_TraceShift
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If Not ReportFileName Is Nothing Then mObj.ReportFileName = ReportFileName
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.ShiftCode = IIf(Not IsDBNull(mRow(2)), mRow(2), "")
            mObj.NgayThang = IIf(Not IsDBNull(mRow(3)), mRow(3), #1/1/1900#)
            mObj.UserName = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.UserNameLogin = IIf(Not IsDBNull(mRow(5)), mRow(5), "")
            mObj.OpenTime = IIf(Not IsDBNull(mRow(6)), mRow(6), #1/1/1900#)
            mObj.CloseTime = IIf(Not IsDBNull(mRow(7)), mRow(7), #1/1/1900#)
            mObj.Status = IIf(Not IsDBNull(mRow(8)), mRow(8), 0)
            mObj.FlagType = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)
            mObj.CloseBy = IIf(Not IsDBNull(mRow(10)), mRow(10), "")
            mObj.GhiChu = IIf(Not IsDBNull(mRow(11)), mRow(11), "")
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Runs the stored procedure TableName_Load_All on DBWork and appends each row as a record. The
    ''' list is not cleared first, so call RemoveAll before reloading. Passing a Boolean instead
    ''' picks the OleDb overload.
    ''' </summary>
    Public Function LoadAll(Optional ByRef prg As Object = Nothing) As Boolean
        Dim Comd As New SqlCommand
        Try
            Dim DBReader As SqlDataReader
            ' With the default constructor the procedure called is BS_DATA_TraceShift_Load_All.
            Dim strSQL As String = TableName & "_Load_All"
            Comd.CommandText = strSQL
            Comd.Connection = DBWork
            Comd.CommandType = CommandType.StoredProcedure
            DBReader = Comd.ExecuteReader
            ' Every row is copied into its own object array so the reader can be closed before any
            ' record is built or added.
            Dim AllRows As New ArrayList
            Do While DBReader.Read = True
                Dim Row(DBReader.FieldCount - 1) As Object
                DBReader.GetValues(Row)
                AllRows.Add(Row)
            Loop
            DBReader.Close()
            ' prg is late-bound: any object with settable Maximum and Value works, such as a
            ' progress bar. It counts up once per row and is reset to 0 at the end.
            If Not prg Is Nothing Then
                prg.Maximum = AllRows.Count
                prg.Value = 0
            End If
            For Each Item As Object In AllRows
                Dim vMenuItem As BS_DATA_TraceShift = Nothing
                ' A failed row ends the load with False, and the records added before it stay in
                ' the list.
                If Not GetObject(vMenuItem, Item) Then Return False
                Add(vMenuItem)
                If Not prg Is Nothing Then
                    prg.Value += 1
                End If
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByStatus(ByVal nStatus As BS_DATA_TraceShift.TypeStatus, Optional ByRef prg As Object = Nothing) As Boolean
        Dim Comd As New SqlCommand
        Try
            Dim DBReader As SqlDataReader
            Dim strSQL As String = TableName & "_Load_ByStatus"
            Comd.CommandText = strSQL
            Comd.Connection = DBWork
            Comd.Parameters.AddWithValue("@mvarStatus", nStatus)
            Comd.CommandType = CommandType.StoredProcedure
            DBReader = Comd.ExecuteReader
            Dim AllRows As New ArrayList
            Do While DBReader.Read = True
                Dim Row(DBReader.FieldCount - 1) As Object
                DBReader.GetValues(Row)
                AllRows.Add(Row)
            Loop
            DBReader.Close()
            If Not prg Is Nothing Then
                prg.Maximum = AllRows.Count
                prg.Value = 0
            End If
            For Each Item As Object In AllRows
                Dim vMenuItem As BS_DATA_TraceShift = Nothing
                If Not GetObject(vMenuItem, Item) Then Return False
                Add(vMenuItem)
                If Not prg Is Nothing Then
                    prg.Value += 1
                End If
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb form of LoadAll, reading through ACCWork. It has no progress reporting and builds
    ''' records with the three-argument GetObject.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim Comd As New OleDbCommand
        Try
            Dim DBReader As OleDbDataReader
            Dim strSQL As String = TableName & "_Load_All"
            Comd.CommandText = strSQL
            Comd.Connection = ACCWork
            Comd.CommandType = CommandType.StoredProcedure
            DBReader = Comd.ExecuteReader
            Dim AllRows As New ArrayList
            Do While DBReader.Read = True
                Dim Row(DBReader.FieldCount - 1) As Object
                DBReader.GetValues(Row)
                AllRows.Add(Row)
            Loop
            DBReader.Close()
            For Each Item As Object In AllRows
                Dim vMenuItem As BS_DATA_TraceShift = Nothing
                If Not GetObject(vMenuItem, Item, True) Then Return False
                Me.Add(vMenuItem)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns a new collection holding the same record objects whose Parent equals ParentID, in
    ''' this list's key order. The new collection uses the default TableName and is keyed by each
    ''' record's Count. It returns Nothing if an error is caught.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As BS_DATA_TraceShift_COLL
        Try
            FindAllChildrent = New BS_DATA_TraceShift_COLL
            For Each vMenuItem As BS_DATA_TraceShift In mCol.Values
                If vMenuItem.Parent = ParentID Then
                    FindAllChildrent.Add(vMenuItem)
                End If
            Next
            Return FindAllChildrent
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByParent(ByRef Parent As Integer, Optional ByRef prg As Object = Nothing) As Boolean
        Dim Comd As New SqlCommand
        Try
            Dim DBReader As SqlDataReader
            Dim strSQL As String = TableName & "_Load_ByParent"
            Comd.CommandText = strSQL
            Comd.Connection = DBWork
            Comd.Parameters.AddWithValue("@mvarParent", Parent)
            Comd.CommandType = CommandType.StoredProcedure
            DBReader = Comd.ExecuteReader
            Dim AllRows As New ArrayList
            Do While DBReader.Read = True
                Dim Row(DBReader.FieldCount - 1) As Object
                DBReader.GetValues(Row)
                AllRows.Add(Row)
            Loop
            DBReader.Close()
            If Not prg Is Nothing Then
                prg.Maximum = AllRows.Count
                prg.Value = 0
            End If
            For Each Item As Object In AllRows
                Dim vMenuItem As BS_DATA_TraceShift = Nothing
                If Not GetObject(vMenuItem, Item) Then Return False
                Add(vMenuItem)
                If Not prg Is Nothing Then
                    prg.Value += 1
                End If
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb form of LoadByParent on ACCWork, without progress reporting.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim Comd As New OleDbCommand
        Try
            Dim DBReader As OleDbDataReader
            Dim strSQL As String = TableName & "_Load_ByParent"
            Comd.CommandText = strSQL
            Comd.Connection = ACCWork
            ' OleDb binds parameters by position, not by name, so the order in which they are
            ' added must match the procedure's parameter order.
            Comd.Parameters.AddWithValue("@mvarParent", Parent)
            Comd.CommandType = CommandType.StoredProcedure
            DBReader = Comd.ExecuteReader
            Dim AllRows As New ArrayList
            Do While DBReader.Read = True
                Dim Row(DBReader.FieldCount - 1) As Object
                DBReader.GetValues(Row)
                AllRows.Add(Row)
            Loop
            DBReader.Close()
            For Each Item As Object In AllRows
                Dim vMenuItem As BS_DATA_TraceShift = Nothing
                If Not GetObject(vMenuItem, Item, True) Then Return False
                Me.Add(vMenuItem)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, Optional ByRef prg As Object = Nothing) As Boolean
        Dim Comd As New SqlCommand
        Try
            Dim DBReader As SqlDataReader
            Dim strSQL As String = TableName & "_Load_ByNgayThang"
            Comd.CommandText = strSQL
            Comd.Connection = DBWork
            Comd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            Comd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            Comd.CommandType = CommandType.StoredProcedure
            DBReader = Comd.ExecuteReader
            Dim AllRows As New ArrayList
            Do While DBReader.Read = True
                Dim Row(DBReader.FieldCount - 1) As Object
                DBReader.GetValues(Row)
                AllRows.Add(Row)
            Loop
            DBReader.Close()
            If Not prg Is Nothing Then
                prg.Maximum = AllRows.Count
                prg.Value = 0
            End If
            For Each Item As Object In AllRows
                Dim vMenuItem As BS_DATA_TraceShift = Nothing
                If Not GetObject(vMenuItem, Item) Then Return False
                Add(vMenuItem)
                If Not prg Is Nothing Then
                    prg.Value += 1
                End If
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb form of LoadByNgayThang on ACCWork, without progress reporting.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByRef IsAccess As Boolean) As Boolean
        Dim Comd As New OleDbCommand
        Try
            Dim DBReader As OleDbDataReader
            Dim strSQL As String = TableName & "_Load_ByNgayThang"
            Comd.CommandText = strSQL
            Comd.Connection = ACCWork
            ' NgayDau must be added before NgayCuoi, since OleDb matches the two by position.
            Comd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            Comd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            Comd.CommandType = CommandType.StoredProcedure
            DBReader = Comd.ExecuteReader
            Dim AllRows As New ArrayList
            Do While DBReader.Read = True
                Dim Row(DBReader.FieldCount - 1) As Object
                DBReader.GetValues(Row)
                AllRows.Add(Row)
            Loop
            DBReader.Close()
            For Each Item As Object In AllRows
                Dim vMenuItem As BS_DATA_TraceShift = Nothing
                If Not GetObject(vMenuItem, Item, True) Then Return False
                Me.Add(vMenuItem)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Deletes each record in the way its DataIOMethod selects, passing IsSaveInput for
    ''' DataAccessObject records. A record with any other method is not deleted in the database but
    ''' is still dropped from the list.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim I As BS_DATA_TraceShift
            For Each I In mCol.Values
                If I.DataIOMethod = DataIOMethod.DataAccessObject Then
                    I.Delete(Me.IsSaveInput)
                ElseIf I.DataIOMethod = DataIOMethod.StoreProcedure Then
                    I.Delete()
                End If
            Next
            ' The list is cleared only after every record has been handled. If one delete throws,
            ' the loop stops, the error is shown, and all records stay in the list.
            RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Saves each record the way its DataIOMethod selects and keeps all of them in the list. The
    ''' first record that throws stops the loop, so later records are not saved.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim I As BS_DATA_TraceShift
            For Each I In mCol.Values
                If I.DataIOMethod = DataIOMethod.DataAccessObject Then
                    I.Save(Me.IsSaveInput)
                ElseIf I.DataIOMethod = DataIOMethod.StoreProcedure Then
                    I.Save()
                End If
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Looks up by key. A missing key gives Nothing from SortedList rather than an error. Because
    ''' an Integer argument binds to the position overload below, pass an integer key typed as
    ''' Object to reach this one.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal vntIndexKey As Object) As BS_DATA_TraceShift
        Get
            Try
                Item = mCol.Item(vntIndexKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Walks the values in key order and returns the one at zero-based position nPos, so with keys
    ''' 3, 7 and 9, Item(1) returns the record under key 7. A position outside the list returns
    ''' Nothing.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nPos As Integer) As BS_DATA_TraceShift
        Get
            Dim i As Integer
            Try
                For Each vMenuItem As BS_DATA_TraceShift In Me
                    If i = nPos Then
                        Item = vMenuItem
                        Exit Property
                    End If
                    i += 1
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property
    ''' <summary>
    ''' Yields the records in ascending key order. Adding or removing while a For Each over this
    ''' runs makes the enumerator throw.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function
    ''' <summary>
    ''' Removes the entry keyed by the record's Count, matching the single-argument Add.
    ''' SortedList.Remove does nothing when no such key exists.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BS_DATA_TraceShift)
        Try
            mCol.Remove(mObj.Count)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the entry keyed by the record's ID, matching the Add overload that takes a Boolean.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BS_DATA_TraceShift, ByRef KeyID As Boolean)
        Try
            mCol.Remove(mObj.ID)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the entry stored under ColCount, the key used by the ColCount overload of Add.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BS_DATA_TraceShift, ByRef ColCount As Integer)
        Try
            mCol.Remove(ColCount)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Removes whatever entry is stored under Key.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Sets TableName, which every loader uses as the prefix of its stored procedure name.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        TableName = "BS_DATA_TraceShift"
    End Sub
    ''' <summary>
    ''' The given table name becomes the prefix of the procedure names, for example Table_Load_All.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        TableName = "BS_DATA_TraceShift"
        TableName = Table
    End Sub
    ''' <summary>
    ''' Fills the combo box with the record objects themselves in key order. The list shows each
    ''' record's ToString unless a DisplayMember is set.
    ''' </summary>
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            Dim I As BS_DATA_TraceShift
            cbShow.Items.Clear()
            For Each I In mCol.Values
                cbShow.Items.Add(I)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Searches the records in key order and returns the first one whose ID matches, or Nothing
    ''' when none does. It does not use the key, so it works however the records were added.
    ''' </summary>
    Public Function FindByID(ByRef ID As Integer) As BS_DATA_TraceShift
        Try
            For Each vMenuItem As BS_DATA_TraceShift In Me
                If vMenuItem.ID = ID Then
                    FindByID = vMenuItem
                    Exit Function
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Empties the list only. The database is not touched.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
#Region "Save and Delete Utility"
    ''' <summary>
    ''' Saves every record through its IsAccess overload, without checking DataIOMethod. The first
    ''' failure stops the loop and returns False.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            For Each I As BS_DATA_TraceShift In Me
                I.Save(IsAccess)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Deletes each record in the database and then takes it out of the list.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            ' The loop runs over a copy of the values, so removing entries from mCol inside it
            ' does not break the enumeration.
            For Each I As BS_DATA_TraceShift In New ArrayList(mCol.Values)
                I.Delete(IsAccess)
                ' This removes by the record's Count key. A record stored under another key (ID,
                ' ColCount or a custom key) is deleted in the database but stays in the list,
                ' because SortedList ignores a missing key.
                Me.Remove(I)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
End Class
