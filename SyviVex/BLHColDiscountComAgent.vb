' Keeps a set of discount records, each an agent discount row, in a SortedList and loads them
' through stored procedures whose names are TableName plus a suffix. Overloads without a flag use
' the SQL Server connection DBWork, and overloads taking IsAccess use the OleDb connection
' ACCWork. Every loader first copies all reader rows into object arrays and closes the reader.
' Only then does GetObject turn each array into an object, loading its linked agent and user
' records, and Add stores it. Save, Delete and the display helpers then walk the stored values in
' key order.
Imports BLData60.BNHEnumData
Public Class BLHColDiscountComAgent
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable
#Region "Private Members"
    ''' <summary>
    ''' Holds the loaded objects; keys come from the Add overload used, and enumeration, Item and
    ''' every loop follow ascending key order.
    ''' </summary>
    Private mCol As New SortedList
    Private mvarIsSaveInput As Boolean
    Private mvarReportFileName As String
    ''' <summary>
    ''' Optional table name for each record's linked agent object; when Nothing, GetObject leaves
    ''' that object's own table name alone.
    ''' </summary>
    Private mvarTableNameComAgent As String
    ''' <summary>
    ''' Optional table name for each record's linked user object; Nothing leaves the linked object's
    ''' table name unchanged.
    ''' </summary>
    Private mvarTableNameNguoiDung As String

    ''' <summary>
    ''' Builds one record from a row read over ACCWork and returns True. Any exception, for example
    ''' a row with fewer than 17 values, is shown in a message box and the function returns its
    ''' default False. The callers stop at that row.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BLHDiscountComAgent _
                                  , ByRef mRow As Object, ByRef IsAccess As Boolean) As Boolean
        Try
            mObj = New BLHDiscountComAgent
            mObj.ACCWork = Me.ACCWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            If (Not ReportFileName Is Nothing) Then mObj.ReportFileName = Me.ReportFileName
            ' Columns are mapped by position 0 to 16, so the procedure's column order must match.
            ' Any DBNull becomes 0, 1/1/1900 or an empty string; for example a null column 3 gives
            ' NgayThang 1/1/1900.
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.ComAgent.ID = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            mObj.NgayThang = IIf(Not IsDBNull(mRow(3)), mRow(3), #1/1/1900#)
            mObj.DiscountFB = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.DiscountRoom = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
            mObj.DiscountMiniBar = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            mObj.DiscountLaundry = IIf(Not IsDBNull(mRow(7)), mRow(7), 0)
            mObj.DiscountOtherSerices = IIf(Not IsDBNull(mRow(8)), mRow(8), 0)
            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)
            mObj.CapDo = IIf(Not IsDBNull(mRow(10)), mRow(10), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(11)), mRow(11), #1/1/1900#)
            ' The stored integer is cast straight to the enum; a null becomes 0.
            mObj.FlagType = CType(IIf(Not IsDBNull(mRow(12)), mRow(12), 0), BLHDiscountComAgent.TypeFlagType)
            mObj.Status = IIf(Not IsDBNull(mRow(13)), mRow(13), 0)
            mObj.GhiChu = IIf(Not IsDBNull(mRow(14)), mRow(14), "")
            mObj.DayFrom = IIf(Not IsDBNull(mRow(15)), mRow(15), 0)
            mObj.DayTo = IIf(Not IsDBNull(mRow(16)), mRow(16), 0)

            ' The linked objects only have their IDs set above; they get this collection's
            ' connection and I/O method, then load their full data with the Access form of Load.
            mObj.ComAgent.ACCWork = Me.ACCWork
            mObj.ComAgent.DataIOMethod = Me.DataIOMethod
            If Not TableNameComAgent Is Nothing Then
                mObj.ComAgent.TableName = Me.TableNameComAgent
            End If
            mObj.ComAgent.Load(True)
            mObj.NguoiDung.ACCWork = Me.ACCWork
            mObj.NguoiDung.DataIOMethod = Me.DataIOMethod
            If Not TableNameNguoiDung Is Nothing Then
                mObj.NguoiDung.TableName = Me.TableNameNguoiDung
            End If
            mObj.NguoiDung.Load(True)
            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' SQL Server twin of the overload above: it maps the same 17 columns by position and the same
    ''' null defaults, but wires DBWork and calls the parameterless Load on the linked agent and
    ''' user.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BLHDiscountComAgent _
                                  , ByRef mRow As Object) As Boolean
        Try
            mObj = New BLHDiscountComAgent
            mObj.DBWork = DBWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            If (Not ReportFileName Is Nothing) Then mObj.ReportFileName = Me.ReportFileName
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.ComAgent.ID = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            mObj.NgayThang = IIf(Not IsDBNull(mRow(3)), mRow(3), #1/1/1900#)
            mObj.DiscountFB = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.DiscountRoom = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
            mObj.DiscountMiniBar = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            mObj.DiscountLaundry = IIf(Not IsDBNull(mRow(7)), mRow(7), 0)
            mObj.DiscountOtherSerices = IIf(Not IsDBNull(mRow(8)), mRow(8), 0)
            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)
            mObj.CapDo = IIf(Not IsDBNull(mRow(10)), mRow(10), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(11)), mRow(11), #1/1/1900#)
            mObj.FlagType = CType(IIf(Not IsDBNull(mRow(12)), mRow(12), 0), BLHDiscountComAgent.TypeFlagType)
            mObj.Status = IIf(Not IsDBNull(mRow(13)), mRow(13), 0)
            mObj.GhiChu = IIf(Not IsDBNull(mRow(14)), mRow(14), "")
            mObj.DayFrom = IIf(Not IsDBNull(mRow(15)), mRow(15), 0)
            mObj.DayTo = IIf(Not IsDBNull(mRow(16)), mRow(16), 0)

            ' These nested loads run their own commands on DBWork, which is why every loader
            ' closes its reader before calling GetObject; an open data reader keeps its connection
            ' busy.
            mObj.ComAgent.DBWork = DBWork
            mObj.ComAgent.DataIOMethod = Me.DataIOMethod
            If Not TableNameComAgent Is Nothing Then
                mObj.ComAgent.TableName = Me.TableNameComAgent
            End If
            mObj.ComAgent.Load()
            mObj.NguoiDung.DBWork = DBWork
            mObj.NguoiDung.DataIOMethod = Me.DataIOMethod
            If Not TableNameNguoiDung Is Nothing Then
                mObj.NguoiDung.TableName = Me.TableNameNguoiDung
            End If
            mObj.NguoiDung.Load()
            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
#End Region
#Region "Properties"
    ''' <summary>
    ''' Flag kept for callers; nothing in this class reads it.
    ''' </summary>
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal value As Boolean)
            mvarIsSaveInput = value
        End Set
    End Property
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property
    Public Property TableNameComAgent() As String
        Get
            TableNameComAgent = mvarTableNameComAgent
        End Get
        Set(ByVal value As String)
            mvarTableNameComAgent = value
        End Set
    End Property
    Public Property TableNameNguoiDung() As String
        Get
            TableNameNguoiDung = mvarTableNameNguoiDung
        End Get
        Set(ByVal value As String)
            mvarTableNameNguoiDung = value
        End Set
    End Property
#End Region
#Region "constructor & destructor"
    ''' <summary>
    ''' A new collection uses the DATA_CHDiscountComAgent procedures unless another table name is
    ''' given.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        TableName = "DATA_CHDiscountComAgent"
    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.New()
        TableName = "DATA_CHDiscountComAgent"
        ' The given name replaces the default, so the loaders call that table's procedures
        ' instead.
        TableName = Table
    End Sub

#End Region
#Region "CheckBeforDelete"
#End Region
#Region "Publish Methods & Functions"
    ''' <summary>
    ''' Appends every row returned by TableName_Load_All; existing items are kept, so calling it
    ''' twice can hold each record twice under different keys or fail on duplicate keys.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Dim sp As String = TableName & "_Load_All"
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        Dim mRows() As Object
        Dim ArrRows As ArrayList
        Dim mObj As BLHDiscountComAgent
        Try
            cmd.CommandText = sp
            cmd.Connection = DBWork
            cmd.CommandType = CommandType.StoredProcedure
            dr = cmd.ExecuteReader
            ArrRows = New ArrayList
            ' Each row gets a fresh array because GetValues fills the array in place; reusing one
            ' array would leave every stored row pointing at the last record.
            Do While dr.Read()
                ReDim mRows(dr.FieldCount - 1)
                dr.GetValues(mRows)
                ArrRows.Add(mRows)
                mRows = Nothing
            Loop
            dr.Close()


            For Each row As Object In ArrRows
                ' Returns False at the first failed row; records added before it stay in the
                ' collection.
                If Not GetObject(mObj, row) Then Return False
                ' Add keys by the object's Count value; a duplicate key makes SortedList.Add
                ' throw, which Add catches and reports, so that record is skipped.
                Me.Add(mObj)
                mObj = Nothing
            Next
            LoadAll = True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Same as LoadAll but reads over ACCWork and builds records with the Access GetObject
    ''' overload.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim sp As String = TableName & "_Load_All"
        Dim cmd As New OleDb.OleDbCommand
        Dim dr As OleDb.OleDbDataReader
        Dim mRows() As Object
        Dim ArrRows As ArrayList
        Dim mObj As BLHDiscountComAgent
        Try
            cmd.CommandText = sp
            cmd.Connection = ACCWork
            cmd.CommandType = CommandType.StoredProcedure
            dr = cmd.ExecuteReader
            ArrRows = New ArrayList
            Do While dr.Read()
                ReDim mRows(dr.FieldCount - 1)
                dr.GetValues(mRows)
                ArrRows.Add(mRows)
                mRows = Nothing
            Loop
            dr.Close()


            For Each row As Object In ArrRows
                If Not GetObject(mObj, row, True) Then Return False
                Me.Add(mObj)
                mObj = Nothing
            Next
            LoadAll = True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Returns a new collection holding the same objects, not copies, whose Parent equals ParentID.
    ''' If nothing matches, the result is empty. If an exception occurs, it is shown and the result
    ''' is Nothing.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As BLHColDiscountComAgent

        Try
            FindAllChildrent = New BLHColDiscountComAgent

            For Each mObj As BLHDiscountComAgent In mCol.Values
                If mObj.Parent = ParentID Then
                    ' The child is keyed by its Count in the new collection, so two children with
                    ' equal Count keep only the first.
                    FindAllChildrent.Add(mObj)
                End If
            Next
            FindAllChildrent = FindAllChildrent


        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Dim sp As String = TableName & "_Load_ByParent"
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        Dim mRows() As Object
        Dim ArrRows As ArrayList
        Dim mObj As BLHDiscountComAgent
        Try
            cmd.CommandText = sp
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarParent", Parent)
            cmd.CommandType = CommandType.StoredProcedure
            dr = cmd.ExecuteReader
            ArrRows = New ArrayList
            Do While dr.Read()
                ReDim mRows(dr.FieldCount - 1)
                dr.GetValues(mRows)
                ArrRows.Add(mRows)
                mRows = Nothing
            Loop
            dr.Close()


            For Each row As Object In ArrRows
                If Not GetObject(mObj, row) Then Return False
                Me.Add(mObj)
                mObj = Nothing
            Next
            LoadByParent = True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim sp As String = TableName & "_Load_ByParent"
        Dim cmd As New OleDb.OleDbCommand
        Dim dr As OleDb.OleDbDataReader
        Dim mRows() As Object
        Dim ArrRows As ArrayList
        Dim mObj As BLHDiscountComAgent
        Try
            cmd.CommandText = sp
            cmd.Connection = ACCWork
            cmd.Parameters.AddWithValue("@mvarParent", Parent)
            cmd.CommandType = CommandType.StoredProcedure
            dr = cmd.ExecuteReader
            ArrRows = New ArrayList
            Do While dr.Read()
                ReDim mRows(dr.FieldCount - 1)
                dr.GetValues(mRows)
                ArrRows.Add(mRows)
                mRows = Nothing
            Loop
            dr.Close()


            For Each row As Object In ArrRows
                If Not GetObject(mObj, row, True) Then Return False
                Me.Add(mObj)
                mObj = Nothing
            Next
            LoadByParent = True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Appends records for a date range and flag type, sending NgayDau, NgayCuoi and FlagType to
    ''' TableName_Load_ByNgayThang. How the range and flag are applied is decided by that procedure.
    ''' </summary>
    Public Function LoadByNgayThang(ByVal FlagType As Integer, ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim sp As String = TableName & "_Load_ByNgayThang"
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        Dim mRows() As Object
        Dim ArrRows As ArrayList
        Dim mObj As BLHDiscountComAgent
        Try
            cmd.CommandText = sp
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cmd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cmd.Parameters.AddWithValue("@mvarFlagType", FlagType)
            cmd.CommandType = CommandType.StoredProcedure
            dr = cmd.ExecuteReader
            ArrRows = New ArrayList
            Do While dr.Read()
                ReDim mRows(dr.FieldCount - 1)
                dr.GetValues(mRows)
                ArrRows.Add(mRows)
                mRows = Nothing
            Loop
            dr.Close()


            For Each row As Object In ArrRows
                If Not GetObject(mObj, row) Then Return False
                Me.Add(mObj)
                mObj = Nothing
            Next
            LoadByNgayThang = True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim sp As String = TableName & "_Load_ByNgayThang"
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        Dim mRows() As Object
        Dim ArrRows As ArrayList
        Dim mObj As BLHDiscountComAgent
        Try
            cmd.CommandText = sp
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cmd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cmd.CommandType = CommandType.StoredProcedure
            dr = cmd.ExecuteReader
            ArrRows = New ArrayList
            Do While dr.Read()
                ReDim mRows(dr.FieldCount - 1)
                dr.GetValues(mRows)
                ArrRows.Add(mRows)
                mRows = Nothing
            Loop
            dr.Close()


            For Each row As Object In ArrRows
                If Not GetObject(mObj, row) Then Return False
                Me.Add(mObj)
                mObj = Nothing
            Next
            LoadByNgayThang = True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Access form of the date-range load, without the flag type.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByRef IsAccess As Boolean) As Boolean
        Dim sp As String = TableName & "_Load_ByNgayThang"
        Dim cmd As New OleDb.OleDbCommand
        Dim dr As OleDb.OleDbDataReader
        Dim mRows() As Object
        Dim ArrRows As ArrayList
        Dim mObj As BLHDiscountComAgent
        Try
            cmd.CommandText = sp
            cmd.Connection = ACCWork
            cmd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cmd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cmd.CommandType = CommandType.StoredProcedure
            dr = cmd.ExecuteReader
            ArrRows = New ArrayList
            Do While dr.Read()
                ReDim mRows(dr.FieldCount - 1)
                dr.GetValues(mRows)
                ArrRows.Add(mRows)
                mRows = Nothing
            Loop
            dr.Close()


            For Each row As Object In ArrRows
                If Not GetObject(mObj, row, True) Then Return False
                Me.Add(mObj)
                mObj = Nothing
            Next
            LoadByNgayThang = True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Deletes each stored record with the call matching its own DataIOMethod. The stored-procedure
    ''' method uses Delete(True), the forum-function method uses the parameterless Delete, and any
    ''' other method is not deleted.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim mObj As BLHDiscountComAgent
            For Each mObj In mCol.Values
                If mObj.DataIOMethod = BNHDatabeseIOMethod.BNHStoreProdure Then
                    mObj.Delete(True)

                ElseIf mObj.DataIOMethod = BNHDatabeseIOMethod.BNHCallForumFuntion Then
                    mObj.Delete()
                End If
            Next
            ' Runs after the loop, so all items are removed from memory, including ones whose
            ' method matched neither branch. If an item's delete throws, the loop stops and
            ' nothing is removed.
            Me.RemoveAll()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Saves each record by its own DataIOMethod, as Delete does; records with any other method are
    ''' skipped. A failure stops the loop, so later records stay unsaved.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim mObj As BLHDiscountComAgent
            For Each mObj In mCol.Values
                If mObj.DataIOMethod = BNHDatabeseIOMethod.BNHStoreProdure Then
                    mObj.Save(True)
                ElseIf mObj.DataIOMethod = BNHDatabeseIOMethod.BNHCallForumFuntion Then
                    mObj.Save()
                End If
            Next
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Looks a record up by SortedList key. A key that is not present gives Nothing rather than an
    ''' error. An Integer argument binds to the positional overload below, so integer keys must be
    ''' passed as Object to reach this one.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BLHDiscountComAgent
        Get
            Try
                Item = CType(mCol(vntIndexKey), BLHDiscountComAgent)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Returns the record at zero-based position nPos in key order by walking the enumerator. For
    ''' keys 3, 7 and 9, Item(1) gives the record keyed 7. A position past the end, or a negative
    ''' one, gives Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BLHDiscountComAgent
        Get
            Dim mValue As BLHDiscountComAgent
            Dim mItem As Integer
            Try
                For Each mValue In Me
                    If mItem = nPos Then
                        Item = mValue
                        Exit For
                    End If
                    mItem = mItem + 1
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
    ''' Keys the record by its Count value, which Remove(mObj) relies on to find it again.
    ''' </summary>
    Public Overloads Sub Add(ByRef mObj As BLHDiscountComAgent)
        Try
            mCol.Add(mObj.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the record under a caller-supplied key; a duplicate key is reported and the record is
    ''' not added.
    ''' </summary>
    Public Overloads Sub Add(ByRef mObj As BLHDiscountComAgent, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The Boolean is only an overload selector; the record is keyed by its ID whatever value is
    ''' passed.
    ''' </summary>
    Public Overloads Sub Add(ByRef mObj As BLHDiscountComAgent, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Enumerates the values only, in ascending key order, so For Each over this collection yields
    ''' records directly.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator()
    End Function

    ''' <summary>
    ''' Removes by the record's current Count value, so it only finds records added with Add(mObj)
    ''' while Count is unchanged. SortedList.Remove ignores a missing key.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BLHDiscountComAgent)
        mCol.Remove(mObj.Count)
    End Sub
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Clears memory only; nothing is deleted from the database.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
    ''' <summary>
    ''' Passes the flag on to every record's Save whatever its DataIOMethod; the first exception
    ''' stops the loop and is shown with its full text.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim mObj As BLHDiscountComAgent
            For Each mObj In Me
                mObj.Save(IsAccess)
            Next
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Deletes each record and removes it from the list as it goes. The loop walks an ArrayList
    ''' copy because removing from mCol while enumerating it would invalidate the enumerator. If one
    ''' delete throws, that record and all later ones stay in the collection.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim mObj As BLHDiscountComAgent
            For Each mObj In New ArrayList(mCol.Values)
                mObj.Delete(IsAccess)
                ' IndexOfValue finds the first slot holding this object, so the removal matches
                ' the record just deleted.
                mCol.RemoveAt(mCol.IndexOfValue(mObj))
            Next
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' With AddNew, a bold "&lt;Add New...&gt;" row tagged BNH_ADDNEW is added before any record,
    ''' so it comes first. Each record then adds its own row through its ShowToXceedGrid.
    ''' </summary>
    Public Function ShowToXceedGrid(ByRef grid As Xceed.Grid.GridControl, Optional ByRef AddNew As Boolean = False) As Boolean
        Try
            If AddNew Then
                Dim drAdd As Xceed.Grid.DataRow = grid.DataRows.AddNew
                drAdd.Font = New Font(drAdd.Font, drAdd.Font.Style Or FontStyle.Bold)
                drAdd.Cells(0).Value = "<Add New...>"
                drAdd.Tag = "BNH_ADDNEW"
            End If

            For Each mObj As BLHDiscountComAgent In Me
                mObj.ShowToXceedGrid(grid)

            Next

            ShowToXceedGrid = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByComAgentAndDayTrongKhoang(ByVal nIDComAgent As Integer, ByVal dDay As Integer, ByRef dDateAplied As Date) As Boolean
        Dim sp As String = "DATA_CHDiscountComAgent_Load_ByComAgentAndDayTrongKhoang_NgayApDung"
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        Dim mRows() As Object
        Dim ArrRows As ArrayList
        Dim mObj As BLHDiscountComAgent
        Try
            cmd.CommandText = sp
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarComAgent", nIDComAgent)
            cmd.Parameters.AddWithValue("@mvarDay", dDay)
            cmd.Parameters.AddWithValue("@mvarNgayApDung", dDateAplied)
            cmd.CommandType = CommandType.StoredProcedure
            dr = cmd.ExecuteReader
            ArrRows = New ArrayList
            Do While dr.Read()
                ReDim mRows(dr.FieldCount - 1)
                dr.GetValues(mRows)
                ArrRows.Add(mRows)
                mRows = Nothing
            Loop
            dr.Close()
            For Each row As Object In ArrRows
                If Not GetObject(mObj, row) Then Return False
                Me.Add(mObj)
                mObj = Nothing
            Next
            LoadByComAgentAndDayTrongKhoang = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
#Region "in du lieu ra bao cao"
#End Region
#Region "Nhap Du lieu tu control"
    ''' <summary>
    ''' Opens the discount dialog modally, bound to this collection and the given customer
    ''' collection. The form is given a new blank record that shares this collection's table name,
    ''' DBWork and I/O method. Returns the form's InputData value once the dialog closes, or False
    ''' after an exception.
    ''' </summary>
    Public Overridable Function InputData(ByRef mCoKhachHang1 As BL05KhachHang1.BLColKhachHang1, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True, Optional ByVal mObjLogin As PRINOVO.BSNguoiDung = Nothing) As Boolean
        Dim frm As frmDiscountComAgent = New frmDiscountComAgent()
        Try
            With frm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .ColKhachHang1 = mCoKhachHang1

                .mObject = New BLHDiscountComAgent(TableName)
                .mObject.DBWork = DBWork
                .mObject.DataIOMethod = DataIOMethod
                If (Not mObjLogin Is Nothing) Then
                    ' When a login user is given, it replaces the blank record's user object.
                    .mObject.NguoiDung = mObjLogin
                End If
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                ' The form is prepared, filled from the blank record and has its control states
                ' set before ShowDialog, so these calls must precede it.
                .PrepareControls()
                .ShowObject()

                .SetStatusControls()
                .ShowDialog()
                ' InputData was already set True before the dialog, so the result also depends on
                ' whether the form changes it while open.
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    .InputData = True
                End If

            End With

            InputData = frm.InputData
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function

#End Region
#Region "Thao tac tren luoi,listview, combobox"
    ''' <summary>
    ''' Has no exception handler, so errors here reach the caller. With AddItem True, Lv must not be
    ''' Nothing, because the guard above only covers the sorter line.
    ''' </summary>
    Public Overridable Function ShowToListView(ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Not Lv Is Nothing Then
            ' Removing the sorter keeps the rows in the order added, so the Add New row stays
            ' first and records follow key order.
            Lv.ListViewItemSorter = Nothing
        End If

        If AddItem Then
            'Them dong Add new...
            Dim lvItem As ListViewItem = New ListViewItem
            lvItem.Text = "Add New..."
            lvItem.Tag = "BNH_ADDNEW"
            Lv.Items.Add(lvItem)
            Dim itx As Integer
            ' Adds one empty subitem per column so the Add New row has cells under every column.
            For itx = 1 To Lv.Columns.Count
                lvItem.SubItems.Add("")
            Next
            lvItem.Font = New Font(lvItem.Font, lvItem.Font.Style Or FontStyle.Bold)
        End If

        For Each mObj As BLHDiscountComAgent In mCol.Values
            mObj.ShowToListView(Lv)
        Next
        ShowToListView = True
    End Function
    ''' <summary>
    ''' Replaces the combo box contents with the record objects themselves, so each entry shows its
    ''' ToString text and SelectedItem returns the record.
    ''' </summary>
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            cbShow.Items.Clear()
            For Each mObj As BLHDiscountComAgent In mCol.Values
                cbShow.Items.Add(mObj)
            Next
            ShowToComboBox = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region "Luu su dung phuong phap SqlTransaction"
#End Region
End Class
