' Keeps a sorted, keyed set of BLKhachHang1 records and moves them between SQL Server stored
' procedures, the records' own Save and Delete calls, and WinForms controls. Each loader runs a
' stored procedure whose name is built from TableName and copies every row into an object array.
' It then closes the reader, turns each row into a record through GetObject or GetObject2, and
' stores it with Add, so later calls such as Item, FindByID, Save, Delete and the ShowTo methods
' all work on the shared mCol list. DBWork, TableName, DataIOMethod, Title and the three child
' table names must be set before loading, because GetObject copies them into every new record and
' its children. Most methods catch errors, show them in a message box and return False or Nothing
' instead of throwing.
Imports BLData60
''' <summary>
''' DBWork, TableName, DataIOMethod and Title come from BNHBaseDataClass. Implementing IEnumerable
''' lets For Each run directly over the records.
''' </summary>
Public Class BLColKhachHang1
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable
    ''' <summary>
    ''' Entries are kept ordered by key, so every For Each and every positional Item lookup follows
    ''' key order, not insertion order. All keys in one collection must be comparable with each
    ''' other, and a duplicate key makes SortedList.Add throw.
    ''' </summary>
    Private mCol As New Collections.SortedList
    Public Property IsSaveInput As Boolean
    Public Property ReportFileName As String
    ''' <summary>
    ''' When set, these names replace the table name of each record's DiaChi, FlagType and NguoiDung
    ''' child before GetObject loads that child. Left as Nothing, the child keeps its own table
    ''' name.
    ''' </summary>
    Public Property TableNameDiaChi As String
    Public Property TableNameFlagType As String
    Public Property TableNameNguoiDung As String

    ''' <summary>
    ''' Keys the record by its Count value. A duplicate or unusable key is caught and shown in a
    ''' message box, and the record is simply not added, so the caller gets no failure signal.
    ''' </summary>
    Sub Add(ByRef mObj As BLKhachHang1)
        Try
            mCol.Add(mObj.Count, mObj)
        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Stores the record under a key chosen by the caller. This is the key that Item(Object) and
    ''' Remove(Key) later expect.
    ''' </summary>
    Sub Add(ByRef mObj As BLKhachHang1, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' KeyID is never read; passing any Boolean only selects this overload, which keys the record
    ''' by its ID. Two records with the same ID cannot both be stored.
    ''' </summary>
    Sub Add(ByRef mObj As BLKhachHang1, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Builds one record from a buffered row, reading columns by position 0 to 33, so the stored
    ''' procedure's column order must match these indexes exactly. Each DBNull becomes a default: 0,
    ''' an empty string, Guid.Empty, or a fixed date literal for TGTN. The record and its DiaChi,
    ''' FlagType and NguoiDung children take this collection's connection and IO method, and each
    ''' child then runs its own Load, so one row costs three further loads. Returns True only if
    ''' every step succeeds.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BLKhachHang1, ByRef mRow As Object) As Boolean
        Try

            mObj = New BLKhachHang1
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If Not (Me.ReportFileName Is Nothing) Then
                mObj.ReportFileName = Me.ReportFileName
            End If
            ' IIf evaluates both branches and returns Object, and the value is converted on
            ' assignment to the property's type. A column holding an unexpected type fails here,
            ' which ends the whole row.
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.GeoCode = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.Ma = IIf(Not IsDBNull(mRow(2)), mRow(2), "")
            mObj.Ten = IIf(Not IsDBNull(mRow(3)), mRow(3), "")
            ' Only the child's ID is set at this point; its other fields come from its Load call
            ' further down.
            mObj.DiaChi.ID = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.DiaChiText = IIf(Not IsDBNull(mRow(5)), mRow(5), "")
            mObj.GiamDoc = IIf(Not IsDBNull(mRow(6)), mRow(6), "")
            mObj.DienThoai = IIf(Not IsDBNull(mRow(7)), mRow(7), "")
            mObj.Fax = IIf(Not IsDBNull(mRow(8)), mRow(8), "")
            mObj.TaiKhoan = IIf(Not IsDBNull(mRow(9)), mRow(9), "")
            mObj.MaSoThue = IIf(Not IsDBNull(mRow(10)), mRow(10), "")
            mObj.KeToanTruong = IIf(Not IsDBNull(mRow(11)), mRow(11), "")
            mObj.NguoiGiaoDich = IIf(Not IsDBNull(mRow(12)), mRow(12), "")
            mObj.WebSite = IIf(Not IsDBNull(mRow(13)), mRow(13), "")
            mObj.Email = IIf(Not IsDBNull(mRow(14)), mRow(14), "")
            mObj.GhiChu = IIf(Not IsDBNull(mRow(15)), mRow(15), "")
            mObj.Store1 = IIf(Not IsDBNull(mRow(16)), mRow(16), "")
            mObj.Store2 = IIf(Not IsDBNull(mRow(17)), mRow(17), "")
            mObj.Store3 = IIf(Not IsDBNull(mRow(18)), mRow(18), 0)
            mObj.Store4 = IIf(Not IsDBNull(mRow(19)), mRow(19), 0)
            mObj.FlagType.ID = IIf(Not IsDBNull(mRow(20)), mRow(20), 0)
            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(21)), mRow(21), 0)
            mObj.CapDo = IIf(Not IsDBNull(mRow(22)), mRow(22), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(23)), mRow(23), #1/1/1900#)
            mObj.RateCode = IIf(Not IsDBNull(mRow(24)), mRow(24), 0)
            mObj.AccCode = IIf(Not IsDBNull(mRow(25)), mRow(25), 0)
            mObj.SalesID = IIf(Not IsDBNull(mRow(26)), mRow(26), "")
            mObj.IsPrintRate = IIf(Not IsDBNull(mRow(27)), mRow(27), 0)
            mObj.IsRateNet = IIf(Not IsDBNull(mRow(28)), mRow(28), 0)
            mObj.TenDayDu = IIf(Not IsDBNull(mRow(29)), mRow(29), "")
            mObj.GUID = IIf(Not IsDBNull(mRow(30)), mRow(30), System.Guid.Empty)
            mObj.DiaChiGUID = IIf(Not IsDBNull(mRow(31)), mRow(31), System.Guid.Empty)
            mObj.RCGUID = IIf(Not IsDBNull(mRow(32)), mRow(32), System.Guid.Empty)
            mObj.RateCode2 = IIf(Not IsDBNull(mRow(33)), mRow(33), 0)
            ' The children are configured after all columns are read, so that each Load call below
            ' runs with this collection's connection and IO method.
            mObj.DiaChi.DBWork = DBWork
            mObj.DiaChi.DataIOMethod = DataIOMethod
            If Not (Me.TableNameDiaChi Is Nothing) Then
                mObj.DiaChi.TableName = Me.TableNameDiaChi
            End If
            mObj.DiaChi.Load()
            mObj.FlagType.DBWork = DBWork
            mObj.FlagType.DataIOMethod = DataIOMethod
            If Not (Me.TableNameFlagType Is Nothing) Then
                mObj.FlagType.TableName = Me.TableNameFlagType
            End If
            mObj.FlagType.Load()
            mObj.NguoiDung.DBWork = DBWork
            mObj.NguoiDung.DataIOMethod = DataIOMethod
            If Not (Me.TableNameNguoiDung Is Nothing) Then
                mObj.NguoiDung.TableName = Me.TableNameNguoiDung
            End If
            mObj.NguoiDung.Load()
            GetObject = True
        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Variant of GetObject for rows that already carry joined child data. It reads the same
    ''' columns 0 to 33, then takes the flag type name from column 34 and the user name, description
    ''' and full name from columns 36 to 38, without calling any child Load. Column 35 is not read.
    ''' DiaChi gets only its ID, with no connection or loaded data.
    ''' </summary>
    Private Function GetObject2(ByRef mObj As BLKhachHang1, ByRef mRow As Object) As Boolean
        Try

            mObj = New BLKhachHang1
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If Not (Me.ReportFileName Is Nothing) Then
                mObj.ReportFileName = Me.ReportFileName
            End If
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.GeoCode = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.Ma = IIf(Not IsDBNull(mRow(2)), mRow(2), "")
            mObj.Ten = IIf(Not IsDBNull(mRow(3)), mRow(3), "")
            mObj.DiaChi.ID = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.DiaChiText = IIf(Not IsDBNull(mRow(5)), mRow(5), "")
            mObj.GiamDoc = IIf(Not IsDBNull(mRow(6)), mRow(6), "")
            mObj.DienThoai = IIf(Not IsDBNull(mRow(7)), mRow(7), "")
            mObj.Fax = IIf(Not IsDBNull(mRow(8)), mRow(8), "")
            mObj.TaiKhoan = IIf(Not IsDBNull(mRow(9)), mRow(9), "")
            mObj.MaSoThue = IIf(Not IsDBNull(mRow(10)), mRow(10), "")
            mObj.KeToanTruong = IIf(Not IsDBNull(mRow(11)), mRow(11), "")
            mObj.NguoiGiaoDich = IIf(Not IsDBNull(mRow(12)), mRow(12), "")
            mObj.WebSite = IIf(Not IsDBNull(mRow(13)), mRow(13), "")
            mObj.Email = IIf(Not IsDBNull(mRow(14)), mRow(14), "")
            mObj.GhiChu = IIf(Not IsDBNull(mRow(15)), mRow(15), "")
            mObj.Store1 = IIf(Not IsDBNull(mRow(16)), mRow(16), "")
            mObj.Store2 = IIf(Not IsDBNull(mRow(17)), mRow(17), "")
            mObj.Store3 = IIf(Not IsDBNull(mRow(18)), mRow(18), 0)
            mObj.Store4 = IIf(Not IsDBNull(mRow(19)), mRow(19), 0)
            mObj.FlagType.ID = IIf(Not IsDBNull(mRow(20)), mRow(20), 0)
            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(21)), mRow(21), 0)
            mObj.CapDo = IIf(Not IsDBNull(mRow(22)), mRow(22), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(23)), mRow(23), #1/1/1900#)
            mObj.RateCode = IIf(Not IsDBNull(mRow(24)), mRow(24), 0)
            mObj.AccCode = IIf(Not IsDBNull(mRow(25)), mRow(25), 0)
            mObj.SalesID = IIf(Not IsDBNull(mRow(26)), mRow(26), "")
            mObj.IsPrintRate = IIf(Not IsDBNull(mRow(27)), mRow(27), 0)
            mObj.IsRateNet = IIf(Not IsDBNull(mRow(28)), mRow(28), 0)
            mObj.TenDayDu = IIf(Not IsDBNull(mRow(29)), mRow(29), "")
            mObj.GUID = IIf(Not IsDBNull(mRow(30)), mRow(30), System.Guid.Empty)
            mObj.DiaChiGUID = IIf(Not IsDBNull(mRow(31)), mRow(31), System.Guid.Empty)
            mObj.RCGUID = IIf(Not IsDBNull(mRow(32)), mRow(32), System.Guid.Empty)
            mObj.RateCode2 = IIf(Not IsDBNull(mRow(33)), mRow(33), 0)
            mObj.FlagType.DBWork = DBWork
            mObj.FlagType.DataIOMethod = DataIOMethod
            mObj.FlagType.Ten = IIf(Not IsDBNull(mRow(34)), mRow(34), "") 'Name
            mObj.NguoiDung.DBWork = DBWork
            mObj.NguoiDung.DataIOMethod = DataIOMethod
            mObj.NguoiDung.UserName = IIf(Not IsDBNull(mRow(36)), mRow(36), "") 'UserName
            mObj.NguoiDung.Description = IIf(Not IsDBNull(mRow(37)), mRow(37), "") 'Description
            mObj.NguoiDung.FullName = IIf(Not IsDBNull(mRow(38)), mRow(38), "") 'FullName
            GetObject2 = True
        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Appends every record returned by the procedure TableName &amp; "_Load_All"; with the default
    ''' TableName this is DMUC_CHKhachHang_Load_All. Existing entries are not cleared first. prg is
    ''' late-bound and needs Maximum and Value members, as a ProgressBar has. Returns True only when
    ''' every row becomes a record.
    ''' </summary>
    Public Overloads Function LoadAll(Optional ByRef prg As Object = Nothing) As Boolean
        Dim mCom As New SqlClient.SqlCommand, mRow As Object
        Dim mObj As BLKhachHang1, mReader As SqlClient.SqlDataReader, mCount As Long, mKey As Object
        Dim Str As String
        Dim mRows As New ArrayList, mvalues() As Object
        Try
            Str = TableName & "_Load_All"
            mCom.CommandText = Str
            mCom.Connection = Me.DBWork
            mCom.CommandType = CommandType.StoredProcedure
            ' A CommandTimeout of zero makes the command wait without limit.
            mCom.CommandTimeout = 0
            mReader = mCom.ExecuteReader
            ' All rows are buffered and the reader is closed before any record is built. This way
            ' the connection is no longer held by an open reader when GetObject's child loads run.
            Do While mReader.Read
                ' A fresh array is needed for each row: GetValues fills the array in place, so
                ' reusing one array would leave every buffered entry pointing at the last row's
                ' values.
                ReDim mvalues(mReader.FieldCount - 1)
                mReader.GetValues(mvalues)
                mRows.Add(mvalues)
                mvalues = Nothing
            Loop
            mReader.Close()
            If Not (prg Is Nothing) Then
                ' Example: with 250 rows, Maximum becomes 250, Value steps from 0 to 250, and
                ' Value is reset to 0 at the end.
                prg.Maximum = mRows.Count
                prg.Value = 0
            End If
            For Each mRow In mRows
                ' If one row fails, the function returns False at once. The earlier rows stay in
                ' the collection and the progress bar stays at its current value.
                If Not GetObject(mObj, mRow) Then Exit Function
                ' Keyed by the record's Count value through the single-argument Add.
                Add(mObj)
                If Not (prg Is Nothing) Then
                    prg.Value += 1
                End If
                mObj = Nothing
            Next
            If Not (prg Is Nothing) Then
                prg.Value = 0
            End If
            mCom = Nothing
            LoadAll = True

        Catch Ex As Exception
            ' Closes the reader when the failure happened while it was still open, for example
            ' during Read or GetValues.
            If Not (mReader Is Nothing) AndAlso Not mReader.IsClosed Then
                mReader.Close()
            End If
            MessageBox.Show(Ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    Public Overloads Function LoadByMa(ByRef Ma As String, Optional ByRef prg As Object = Nothing) As Boolean
        Dim mCom As New SqlClient.SqlCommand, mRow As Object
        Dim mObj As BLKhachHang1, mReader As SqlClient.SqlDataReader, mCount As Long, mKey As Object
        Dim Str As String
        Dim mRows As New ArrayList, mvalues() As Object
        Try
            Str = TableName & "_Load_ByMa"
            mCom.CommandText = Str
            mCom.Connection = Me.DBWork
            mCom.Parameters.AddWithValue("@mvarMa", Ma)
            mCom.CommandType = CommandType.StoredProcedure
            mCom.CommandTimeout = 0
            mReader = mCom.ExecuteReader
            Do While mReader.Read
                ReDim mvalues(mReader.FieldCount - 1)
                mReader.GetValues(mvalues)
                mRows.Add(mvalues)
                mvalues = Nothing
            Loop
            mReader.Close()
            If Not (prg Is Nothing) Then
                prg.Maximum = mRows.Count
                prg.Value = 0
            End If
            For Each mRow In mRows
                If Not GetObject(mObj, mRow) Then Exit Function
                Add(mObj)
                If Not (prg Is Nothing) Then
                    prg.Value += 1
                End If
                mObj = Nothing
            Next
            If Not (prg Is Nothing) Then
                prg.Value = 0
            End If
            mCom = Nothing
            LoadByMa = True

        Catch Ex As Exception
            If Not (mReader Is Nothing) AndAlso Not mReader.IsClosed Then
                mReader.Close()
            End If
            MessageBox.Show(Ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    Public Function LoadLikeMa(ByRef Ma As String, Optional ByRef prg As Object = Nothing) As Boolean
        Dim mCom As New SqlClient.SqlCommand, mRow As Object
        Dim mObj As BLKhachHang1, mReader As SqlClient.SqlDataReader, mCount As Long, mKey As Object
        Dim Str As String
        Dim mRows As New ArrayList, mvalues() As Object
        Try
            Str = TableName & "_Load_LikeMa"
            mCom.CommandText = Str
            mCom.Connection = Me.DBWork
            mCom.Parameters.AddWithValue("@mvarMa", Ma)
            mCom.CommandType = CommandType.StoredProcedure
            mCom.CommandTimeout = 0
            mReader = mCom.ExecuteReader
            Do While mReader.Read
                ReDim mvalues(mReader.FieldCount - 1)
                mReader.GetValues(mvalues)
                mRows.Add(mvalues)
                mvalues = Nothing
            Loop
            mReader.Close()
            If Not (prg Is Nothing) Then
                prg.Maximum = mRows.Count
                prg.Value = 0
            End If
            For Each mRow In mRows
                If Not GetObject(mObj, mRow) Then Exit Function
                Add(mObj)
                If Not (prg Is Nothing) Then
                    prg.Value += 1
                End If
                mObj = Nothing
            Next
            If Not (prg Is Nothing) Then
                prg.Value = 0
            End If
            mCom = Nothing
            LoadLikeMa = True
        Catch Ex As Exception
            If Not (mReader Is Nothing) AndAlso Not mReader.IsClosed Then
                mReader.Close()
            End If
            MessageBox.Show(Ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Deletes each record through the call that fits its DataIOMethod: Delete(True) for
    ''' stored-procedure records and Delete() for entity records. Records with any other method are
    ''' not touched in the database, yet the whole list is cleared afterwards. If a delete throws,
    ''' RemoveAll is not reached, so the list still holds every record even though some were already
    ''' deleted.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim mObj As BLKhachHang1
        Try

            For Each mObj In mCol.Values
                If mObj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.BNHStoreProcedure Then
                    mObj.Delete(True)
                ElseIf mObj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.BNHEntity Then
                    mObj.Delete()
                End If
            Next
            Me.RemoveAll()
            Delete = True
        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Chooses each record's save call the same way Delete does, and does nothing for other IO
    ''' methods. The first exception stops the loop, so the remaining records stay unsaved and Save
    ''' returns False.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim mObj As BLKhachHang1
        Try
            For Each mObj In mCol.Values
                If mObj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.BNHStoreProcedure Then
                    mObj.Save(True)
                ElseIf mObj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.BNHEntity Then
                    mObj.Save()
                End If
            Next
            Save = True
        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Looks up by the key stored through Add; a key that is absent gives Nothing from SortedList.
    ''' An error such as a Nothing key is shown and also yields Nothing. Because the Integer
    ''' overload below wins for Integer arguments, an Integer key must be passed typed as Object to
    ''' reach this lookup.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BLKhachHang1
        Get
            Try
                Item = CType(mCol.Item(vntIndexKey), BLKhachHang1)
            Catch Ex As Exception
                MessageBox.Show(Ex.Message)
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Returns the record at zero-based position nPos in key order by walking the enumeration, so
    ''' the cost grows with the position. Example: keys 5, 2, 9 are visited as 2, 5, 9, so nPos 1
    ''' returns the record keyed 5. A negative or too-large position returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BLKhachHang1
        Get
            Dim mCount As Integer
            Dim mObj As BLKhachHang1
            Try
                For Each mObj In Me
                    If mCount = nPos Then
                        Item = mObj
                        Exit For
                    End If
                    mCount += 1
                Next
            Catch Ex As Exception
                MessageBox.Show(Ex.Message)
            End Try

        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    ''' <summary>
    ''' Enumerates the values in key order. For Each over the collection uses this, including the
    ''' loops in FindByID, Save(IsAccess) and Item(Integer). Changing mCol during such a loop makes
    ''' the enumerator fail.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function

    ''' <summary>
    ''' Removes by the record's Count value, so it only finds entries added through Add(mObj).
    ''' SortedList.Remove ignores an absent key, so a record stored under another key stays in the
    ''' list. Errors here are not caught.
    ''' </summary>
    Public Overloads Sub Remove(ByRef mObj As BLKhachHang1)
        mCol.Remove(mObj.Count)
    End Sub

    ''' <summary>
    ''' Removes the entry stored under Key. A missing key is ignored, and an error such as a Nothing
    ''' key is shown in a message box.
    ''' </summary>
    Public Overloads Sub Remove(ByRef Key As Object)
        Try

            mCol.Remove(Key)
        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub New()
        MyBase.TableName = "DMUC_CHKhachHang"

    End Sub

    ''' <summary>
    ''' The first assignment is overwritten at once, so the table name always ends up as the Table
    ''' argument.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.TableName = "DMUC_CHKhachHang"
        MyBase.TableName = Table
    End Sub
    ''' <summary>
    ''' Opens frmKhachHang1 modally to enter one new record. The form receives this collection, an
    ''' empty BLKhachHang1 with the same table name, the flag-type list and the rate-code list.
    ''' Returns True only when the dialog closes with OK; this method itself neither saves the
    ''' record nor adds it to mCol.
    ''' </summary>
    Public Function InputData(ByRef mColPhanLoai As BLData60.BLColIndex, _
                              ByRef mColRateCode As Object, _
                              Optional ByRef frmCaption As String = "", _
                              Optional ByRef bIsSaveInput As Boolean = True, _
                              Optional ByRef bNotChangeKind As Boolean = False, _
                              Optional mObjLoaiDefault As BLData60.BLIndex = Nothing) As Boolean
        Dim frm As New frmKhachHang1
        Try
            With frm
                'Đối tượng gọi thực hiện nhập liệu
                .InputData = True
                'Cho phép lưu dữ liệu sau nhập
                .IsSaveInput = bIsSaveInput
                'Đưa dữ liệu vào trong
                .Col = Me
                .mObject = New BLKhachHang1(Me.TableName)
                .ColFlagType = mColPhanLoai
                .ColRateCode = mColRateCode
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                ' Runs before the default selection, so FindStringExact searches whatever items
                ' the combo box holds by then. When no item text equals mObjLoaiDefault.Ten,
                ' FindStringExact returns -1 and the combo is left with no selection.
                .PrepareControls()
                If Not (mObjLoaiDefault Is Nothing) Then
                    .cboFlagType.SelectedIndex = .cboFlagType.FindStringExact(mObjLoaiDefault.Ten)
                End If
                .ShowObject()
                ' Disabling the combo after ShowObject keeps the chosen flag type fixed for the
                ' whole dialog.
                If bNotChangeKind Then
                    .cboFlagType.Enabled = False
                End If
                .ShowDialog()
                If (.DialogResult = Windows.Forms.DialogResult.OK) Then
                    .InputData = True
                Else
                    .InputData = False
                End If
            End With
            ' The result is read before Dispose, since the form's InputData holds the dialog
            ' outcome set just above.
            InputData = frm.InputData
            frm.Dispose()
            frm = Nothing
        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try

    End Function

    ''' <summary>
    ''' Lists every record by letting each one add itself to Lv. An optional bold "&lt;Thêm
    ''' mới...&gt;" row comes first, tagged "BNH_ADDNEW" so callers can recognise it. Existing rows
    ''' are not cleared. The sorter is removed first so rows keep the order in which they are added,
    ''' which is key order. Errors are not caught here.
    ''' </summary>
    Public Overloads Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        Dim mObj As BLKhachHang1, mLvItem As ListViewItem, i As Integer, mCount As Integer

        If Not (Lv Is Nothing) Then
            Lv.ListViewItemSorter = Nothing
        End If

        If AddItem Then
            mLvItem = New ListViewItem
            mLvItem.Text = "<Thêm mới...>"
            mLvItem.Tag = "BNH_ADDNEW" 'Xậu này chẳng có giá trị gì cả, chỉ được sử dụng khi Add new!!!
            Lv.Items.Add(mLvItem)
            mCount = Lv.Columns.Count
            For i = 1 To mCount
                mLvItem.SubItems.Add("")
            Next
            mLvItem.Font = New Font(mLvItem.Font, mLvItem.Font.Style Or FontStyle.Bold)
        End If

        For Each mObj In mCol.Values
            mObj.ShowToListView(Lv)
            mObj = Nothing
        Next
        ShowToListView = True

    End Function

    ''' <summary>
    ''' Clears the combo and adds the record objects themselves. The displayed text therefore comes
    ''' from each record's ToString unless a DisplayMember is set, and SelectedItem returns the
    ''' record.
    ''' </summary>
    Public Overloads Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Dim mObj As BLKhachHang1, mRow As Object, i As Integer
        Try
            cbShow.Items.Clear()
            For Each mObj In mCol.Values
                cbShow.Items.Add(mObj)
                mObj = Nothing
            Next
            ShowToComboBox = True
        Catch Ex As Exception
            MessageBox.Show(Ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Shared overload that fills the combo with whole collection objects from mColAdd, not
    ''' individual records. Each collection is shown through its ToString.
    ''' </summary>
    Overloads Shared Function ShowToComboBox(ByRef cbShow As ComboBox, ByVal mColAdd() As BLColKhachHang1) As Boolean
        Dim mObj As BLKhachHang1, mRow As Object, i As Integer
        Try
            cbShow.Items.Clear()
            cbShow.Items.AddRange(mColAdd)
            ShowToComboBox = True
        Catch Ex As Exception
            MessageBox.Show(Ex.ToString, "Show to Combo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same as the previous overload, except that bRemainOldItems set to True keeps the existing
    ''' items and appends after them.
    ''' </summary>
    Overloads Shared Function ShowToComboBox(ByRef cbShow As ComboBox, ByVal mColAdd() As BLColKhachHang1, ByVal bRemainOldItems As Boolean) As Boolean
        Dim mObj As BLKhachHang1, mRow As Object, i As Integer
        Try
            If Not bRemainOldItems Then
                cbShow.Items.Clear()
            End If
            cbShow.Items.AddRange(mColAdd)
            ShowToComboBox = True
        Catch Ex As Exception
            MessageBox.Show(Ex.ToString, "Show to Combo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Instance form of the append option: with bRemainOldItems True the records follow the
    ''' existing items; otherwise the combo is cleared first.
    ''' </summary>
    Overloads Function ShowToComboBox(ByRef cbShow As ComboBox, _
                             ByVal bRemainOldItems As Boolean) As Boolean
        Dim mObj As BLKhachHang1, mRow As Object, i As Integer
        Try
            If Not bRemainOldItems Then
                cbShow.Items.Clear()
            End If
            For Each mObj In mCol.Values
                cbShow.Items.Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch Ex As Exception
            MessageBox.Show(Ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Empties the in-memory list only; nothing is deleted from the database.
    ''' </summary>
    Sub RemoveAll()
        Call mCol.Clear()
    End Sub
    ''' <summary>
    ''' Passes IsAccess straight to every record's Save regardless of its DataIOMethod, which is
    ''' what sets it apart from the parameterless Save.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim mObj As BLKhachHang1, Str As String, mCount As Double
        Try
            For Each mObj In Me
                mObj.Save(IsAccess)
            Next
            Save = True
        Catch Ex As Exception
            MessageBox.Show(Ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Deletes every record with IsAccess, then removes it from the list. The loop runs over a copy
    ''' of the values because Remove changes mCol and would break an enumerator over mCol itself.
    ''' Remove(mObj) removes by Count, so records added under another key stay in the list after
    ''' their delete.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim mObj As BLKhachHang1, Str As String, mCount As Double
        Try
            For Each mObj In New ArrayList(mCol.Values)
                mObj.Delete(IsAccess)
                Remove(mObj)
            Next
            Delete = True
        Catch Ex As Exception
            MessageBox.Show(Ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overloads Function LoadByFlagType(ByRef FlagType As Integer, Optional ByRef prg As Object = Nothing) As Boolean
        Dim mCom As New SqlClient.SqlCommand, mRow As Object
        Dim mObj As BLKhachHang1, mReader As SqlClient.SqlDataReader, mCount As Long, mKey As Object
        Dim Str As String
        Dim mRows As New ArrayList, mvalues() As Object
        Try
            Str = TableName & "_Load_ByFlagType"
            mCom.CommandText = Str
            mCom.Connection = Me.DBWork
            mCom.Parameters.AddWithValue("@mvarFlagType", FlagType)
            mCom.CommandType = CommandType.StoredProcedure
            mCom.CommandTimeout = 0
            mReader = mCom.ExecuteReader
            Do While mReader.Read
                ReDim mvalues(mReader.FieldCount - 1)
                mReader.GetValues(mvalues)
                mRows.Add(mvalues)
                mvalues = Nothing
            Loop
            mReader.Close()
            If Not (prg Is Nothing) Then
                prg.Maximum = mRows.Count
                prg.Value = 0
            End If
            For Each mRow In mRows
                If Not GetObject(mObj, mRow) Then Exit Function
                Add(mObj)
                If Not (prg Is Nothing) Then
                    prg.Value += 1
                End If
                mObj = Nothing
            Next
            If Not (prg Is Nothing) Then
                prg.Value = 0
            End If
            mCom = Nothing
            LoadByFlagType = True
        Catch Ex As Exception
            If Not (mReader Is Nothing) AndAlso Not mReader.IsClosed Then
                mReader.Close()
            End If
            MessageBox.Show(Ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Uses the fixed procedure DMUC_CHKhachHang_Load_ByFlagType2 whatever TableName is, and builds
    ''' records with GetObject2. That procedure must return the 34 base columns followed by the flag
    ''' type and user columns at positions 34 to 38. No child Load runs, which saves three loads per
    ''' row compared with LoadByFlagType.
    ''' </summary>
    Public Function LoadByFlagType2(ByRef FlagType As Integer, Optional ByRef prg As Object = Nothing) As Boolean
        Dim mCom As New SqlClient.SqlCommand, mRow As Object
        Dim mObj As BLKhachHang1, mReader As SqlClient.SqlDataReader, mCount As Long, mKey As Object
        Dim Str As String
        Dim mRows As New ArrayList, mvalues() As Object
        Try
            Str = "DMUC_CHKhachHang_Load_ByFlagType2"
            mCom.CommandText = Str
            mCom.Connection = Me.DBWork
            mCom.Parameters.AddWithValue("@mvarFlagType", FlagType)
            mCom.CommandType = CommandType.StoredProcedure
            mCom.CommandTimeout = 0
            mReader = mCom.ExecuteReader
            Do While mReader.Read
                ReDim mvalues(mReader.FieldCount - 1)
                mReader.GetValues(mvalues)
                mRows.Add(mvalues)
                mvalues = Nothing
            Loop
            mReader.Close()
            If Not (prg Is Nothing) Then
                prg.Maximum = mRows.Count
                prg.Value = 0
            End If
            For Each mRow In mRows
                If Not GetObject2(mObj, mRow) Then Exit Function
                Add(mObj)
                If Not (prg Is Nothing) Then
                    prg.Value += 1
                End If
                mObj = Nothing
            Next
            If Not (prg Is Nothing) Then
                prg.Value = 0
            End If
            mCom = Nothing
            LoadByFlagType2 = True
        Catch Ex As Exception
            If Not (mReader Is Nothing) AndAlso Not mReader.IsClosed Then
                mReader.Close()
            End If
            MessageBox.Show(Ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Linear search in key order that returns the first record whose ID equals ID, or Nothing when
    ''' none matches. It does not use the keys, so it works whichever Add overload stored the
    ''' records.
    ''' </summary>
    Public Function FindByID(ByRef ID As Integer) As BLKhachHang1
        Dim mObj As BLKhachHang1
        Try
            For Each mObj In Me
                If mObj.ID = ID Then
                    FindByID = mObj
                    Exit For
                End If
            Next
        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
End Class
