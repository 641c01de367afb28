' Holds BSTheoDoiGiaTri records in a SortedList and moves them between the database, the
' collection and WinForms controls. Each Load method runs a stored procedure named TableName plus
' a suffix, over either the SqlClient connection DBWork or the OleDb connection ACCWork. It
' buffers all rows, closes the reader, then turns each row into a record through GetObject and
' adds it under that record's Count. Loads append to what is already held, so RemoveAll must be
' called first to replace the contents. Save and Delete hand each held record its own save or
' delete call. Most methods catch failures and show them in a message box instead of throwing, so
' callers see them only as a False or Nothing result.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports PRINOVO.BSSecuryty
Public Class BSColTheoDoiGiaTri
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' Keys decide enumeration order and must be mutually comparable. The Add overloads key by
    ''' Count, by ID, by a ColCount slot or by any caller key. A duplicate or Nothing key makes
    ''' SortedList throw, which Add reports in a message box, leaving the record out.
    ''' </summary>
    Private mCol As New System.Collections.SortedList
    Dim mvarIsSaveInput As Boolean
    Dim mvarNguoiDung As PRINOVO.BSNguoiDung
    Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    Property NguoiDung() As PRINOVO.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As PRINOVO.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property


    Dim mvarReportFileName As String

    ''' <summary>
    ''' Copied into each loaded record only when set; while Nothing, the record keeps its own value.
    ''' </summary>
    Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    ''' <summary>
    ''' Table name given to each loaded record's NguoiDung before it loads; left Nothing, that
    ''' object keeps its own table name.
    ''' </summary>
    Dim mvarTableNameNguoiDung As String


    Public Property TableNameNguoiDung() As String
        Get
            TableNameNguoiDung = mvarTableNameNguoiDung
        End Get
        Set(ByVal Value As String)
            mvarTableNameNguoiDung = Value
        End Set
    End Property

    ''' <summary>
    ''' Keys the record by its Count, the same key Remove(mObj) and Delete(IsAccess) look up. Every
    ''' Load method and FindAllChildrent add through this overload.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSTheoDoiGiaTri)
        Try
            mCol.Add(mObj.Count, mObj)
        Catch bug As Exception

            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Keyed by ColCount, or the next larger integer not already in use. Remove(mObj, ColCount)
    ''' takes that number back.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSTheoDoiGiaTri, ByRef ColCount As Integer)
        Try
            mCol.Add(FreeKey(mCol, ColCount), mObj)
        Catch bug As Exception

            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Takes any caller key. By overload resolution an Integer argument binds to the ColCount
    ''' overload and a Boolean to the KeyID one, so only other types reach here.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSTheoDoiGiaTri, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch bug As Exception

            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The Boolean's value is ignored; passing one only selects keying by the record's ID, the key
    ''' Remove(mObj, KeyID) uses to take it out.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSTheoDoiGiaTri, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch bug As Exception

            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one record from a row read through OleDb. Column positions are fixed: 0 ID, 1
    ''' Parent, 2 NgayThang, 3 OldValue, 4 NewValue, 5 FlagType, 6 Status, 7 user ID, 8 TGTN.
    ''' The _Load_ procedures must return columns in this order. A DBNull column becomes 0,
    ''' or 1/1/1900 for the two dates.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BSTheoDoiGiaTri, ByRef mRow As Object, ByRef IsAccess As Boolean) As Boolean
        Try

            ' The record takes its connection, table, I/O method and title from this collection,
            ' so those must be set on the collection before loading.
            mObj = New BSTheoDoiGiaTri
            mObj.ACCWork = Me.ACCWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            If Not (ReportFileName Is Nothing) Then
                mObj.ReportFileName = ReportFileName
            End If
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.NgayThang = IIf(Not IsDBNull(mRow(2)), mRow(2), CDate("#1/1/1900#"))
            mObj.OldValue = IIf(Not IsDBNull(mRow(3)), mRow(3), 0)
            mObj.NewValue = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.FlagType = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
            mObj.Status = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            ' Only the user's ID comes from the row; the rest of that user is read by
            ' NguoiDung.Load below, one extra lookup per row.
            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(7)), mRow(7), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(8)), mRow(8), CDate("#1/1/1900#"))

            mObj.NguoiDung.ACCWork = Me.ACCWork
            mObj.NguoiDung.DataIOMethod = Me.DataIOMethod
            If Not (TableNameNguoiDung Is Nothing) Then mObj.NguoiDung.TableName = TableNameNguoiDung
            ' Load(True) is the OleDb path, matching the ACCWork connection handed over just
            ' above.
            mObj.NguoiDung.Load(True)

            ' Stays False when any step throws, so the loader skips the partly built record
            ' instead of adding it.
            GetObject = True
        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' SQL Server counterpart of the builder above: same column positions and DBNull defaults, but
    ''' it wires DBWork into the record and its NguoiDung and calls NguoiDung.Load with no argument.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BSTheoDoiGiaTri, ByRef mRow As Object) As Boolean
        Try

            mObj = New BSTheoDoiGiaTri
            mObj.DBWork = Me.DBWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            If Not (ReportFileName Is Nothing) Then
                mObj.ReportFileName = ReportFileName
            End If
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.NgayThang = IIf(Not IsDBNull(mRow(2)), mRow(2), CDate("#1/1/1900#"))
            mObj.OldValue = IIf(Not IsDBNull(mRow(3)), mRow(3), 0)
            mObj.NewValue = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.FlagType = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
            mObj.Status = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(7)), mRow(7), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(8)), mRow(8), CDate("#1/1/1900#"))

            mObj.NguoiDung.DBWork = Me.DBWork
            mObj.NguoiDung.DataIOMethod = Me.DataIOMethod
            If Not (TableNameNguoiDung Is Nothing) Then mObj.NguoiDung.TableName = TableNameNguoiDung
            mObj.NguoiDung.Load()

            GetObject = True
        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Loads every row of TableName_Load_All over DBWork. prg is late bound and needs only Maximum
    ''' and Value: with 40 rows it is set to Maximum 40, stepped up to 40, then reset to 0. Returns
    ''' False only if the query or prg throws; a bad row or a duplicate key is reported by GetObject
    ''' or Add, and the loop goes on.
    ''' </summary>
    Public Function LoadAll(Optional ByRef prg As Object = Nothing) As Boolean

        Dim mCom As New System.Data.SqlClient.SqlCommand
        Dim tspName As String
        Dim mDataReader As System.Data.SqlClient.SqlDataReader
        Dim mRow() As Object
        Dim mArrList As New System.Collections.ArrayList
        Dim nRow As System.Object

        Dim mObj As BSTheoDoiGiaTri
        Try
            tspName = Me.TableName & "_Load_All"
            mCom.CommandText = tspName
            mCom.Connection = Me.DBWork
            mCom.CommandType = CommandType.StoredProcedure
            ' All rows are copied out and the reader closed before any record is built, so the
            ' per-row NguoiDung.Load calls, which get the same connection, never run while this
            ' reader is open.
            mDataReader = mCom.ExecuteReader
            While mDataReader.Read
                ' Each row needs a fresh array: ArrayList stores the reference, so reusing one
                ' array would leave every entry holding the last row.
                ReDim mRow(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mRow)
                mArrList.Add(mRow)
            End While
            mDataReader.Close()
            If Not (prg Is Nothing) Then
                prg.Maximum = mArrList.Count
                prg.Value = 0
            End If
            For Each nRow In mArrList
                If GetObject(mObj, nRow) Then
                    Add(mObj)
                End If
                If Not (prg Is Nothing) Then
                    prg.Value = prg.Value + 1
                End If
                mObj = Nothing
            Next
            If Not (prg Is Nothing) Then
                prg.Value = 0
            End If
            LoadAll = True
        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' OleDb twin of LoadAll over ACCWork. The IsAccess value is ignored and only picks this
    ''' overload, and there is no progress reporting.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim mCom As New System.Data.OleDb.OleDbCommand
        Dim tspName As String
        Dim mDataReader As System.Data.OleDb.OleDbDataReader
        Dim mRow() As Object
        Dim mArrList As New System.Collections.ArrayList
        Dim nRow As System.Object
        Dim mObj As BSTheoDoiGiaTri
        Try
            tspName = Me.TableName & "_Load_All"
            mCom.CommandText = tspName
            mCom.Connection = Me.ACCWork
            mCom.CommandType = CommandType.StoredProcedure
            mDataReader = mCom.ExecuteReader
            While mDataReader.Read
                ReDim mRow(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mRow)
                mArrList.Add(mRow)
            End While
            mDataReader.Close()

            For Each nRow In mArrList
                If GetObject(mObj, nRow, True) Then
                    Add(mObj)
                End If
                mObj = Nothing
            Next
            LoadAll = True
        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns a new collection holding the same record objects, not copies, whose Parent equals
    ''' ParentID, each keyed by its Count. Two children with equal Count keep only the first, after
    ''' a message box. The new collection keeps the default TableName and gets no connection from
    ''' this one.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As BSColTheoDoiGiaTri
        Try
            FindAllChildrent = New BSColTheoDoiGiaTri

            For Each wItem As BSTheoDoiGiaTri In mCol.Values
                If wItem.Parent = ParentID Then
                    FindAllChildrent.Add(wItem)
                End If
            Next
            FindAllChildrent = FindAllChildrent
        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByParent(ByRef Parent As Integer, Optional ByRef prg As Object = Nothing) As Boolean

        Dim mCom As New System.Data.SqlClient.SqlCommand
        Dim tspName As String
        Dim mDataReader As System.Data.SqlClient.SqlDataReader
        Dim mRow() As Object
        Dim mArrList As New System.Collections.ArrayList
        Dim nRow As System.Object

        Dim mObj As BSTheoDoiGiaTri
        Try
            tspName = Me.TableName & "_Load_ByParent"
            mCom.CommandText = tspName
            mCom.Connection = Me.DBWork


            ' Add(name, value) infers the parameter type from the Integer; the procedure must
            ' declare a parameter with exactly this name.
            mCom.Parameters.Add("@mvarParent", Parent)

            mCom.CommandType = CommandType.StoredProcedure
            mDataReader = mCom.ExecuteReader
            While mDataReader.Read
                ReDim mRow(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mRow)
                mArrList.Add(mRow)
            End While
            mDataReader.Close()
            If Not (prg Is Nothing) Then
                prg.Maximum = mArrList.Count
                prg.Value = 0
            End If
            For Each nRow In mArrList
                If GetObject(mObj, nRow) Then
                    Add(mObj)
                End If
                If Not (prg Is Nothing) Then
                    prg.Value = prg.Value + 1
                End If
                mObj = Nothing
            Next
            If Not (prg Is Nothing) Then
                prg.Value = 0
            End If
            LoadByParent = True
        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' OleDb version; OleDb binds stored-procedure parameters by position rather than by name, so
    ''' the parent must be the procedure's first parameter.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim mCom As New System.Data.OleDb.OleDbCommand
        Dim tspName As String
        Dim mDataReader As System.Data.OleDb.OleDbDataReader
        Dim mRow() As Object
        Dim mArrList As New System.Collections.ArrayList
        Dim nRow As System.Object
        Dim mObj As BSTheoDoiGiaTri
        Try
            tspName = Me.TableName & "_Load_ByParent"
            mCom.CommandText = tspName
            mCom.Connection = Me.ACCWork
            mCom.Parameters.Add("@mvarParent", Parent)

            mCom.CommandType = CommandType.StoredProcedure
            mDataReader = mCom.ExecuteReader
            While mDataReader.Read
                ReDim mRow(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mRow)
                mArrList.Add(mRow)
            End While
            mDataReader.Close()

            For Each nRow In mArrList
                If GetObject(mObj, nRow, True) Then
                    Add(mObj)
                End If
                mObj = Nothing
            Next
            LoadByParent = True
        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Appends the records TableName_Load_ByNgayThang returns for the range NgayDau to NgayCuoi;
    ''' whether the bounds are inclusive is decided by the procedure.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, Optional ByRef prg As Object = Nothing) As Boolean

        Dim mCom As New System.Data.SqlClient.SqlCommand
        Dim tspName As String
        Dim mDataReader As System.Data.SqlClient.SqlDataReader
        Dim mRow() As Object
        Dim mArrList As New System.Collections.ArrayList
        Dim nRow As System.Object

        Dim mObj As BSTheoDoiGiaTri
        Try
            tspName = Me.TableName & "_Load_ByNgayThang"
            mCom.CommandText = tspName
            mCom.Connection = Me.DBWork


            mCom.Parameters.Add("@mvarNgayDau", NgayDau)
            mCom.Parameters.Add("@mvarNgayCuoi", NgayCuoi)

            mCom.CommandType = CommandType.StoredProcedure
            mDataReader = mCom.ExecuteReader
            While mDataReader.Read
                ReDim mRow(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mRow)
                mArrList.Add(mRow)
            End While
            mDataReader.Close()
            If Not (prg Is Nothing) Then
                prg.Maximum = mArrList.Count
                prg.Value = 0
            End If
            For Each nRow In mArrList
                If GetObject(mObj, nRow) Then
                    Add(mObj)
                End If
                If Not (prg Is Nothing) Then
                    prg.Value = prg.Value + 1
                End If
                mObj = Nothing
            Next
            If Not (prg Is Nothing) Then
                prg.Value = 0
            End If
            LoadByNgayThang = True
        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByRef IsAccess As Boolean) As Boolean
        Dim mCom As New System.Data.OleDb.OleDbCommand
        Dim tspName As String
        Dim mDataReader As System.Data.OleDb.OleDbDataReader
        Dim mRow() As Object
        Dim mArrList As New System.Collections.ArrayList
        Dim nRow As System.Object
        Dim mObj As BSTheoDoiGiaTri
        Try
            tspName = Me.TableName & "_Load_ByNgayThang"
            mCom.CommandText = tspName
            mCom.Connection = Me.ACCWork
            ' The OleDb provider binds by position, so the start date must stay first and the end
            ' date second.
            mCom.Parameters.Add("@mvarNgayDau", NgayDau)
            mCom.Parameters.Add("@mvarNgayCuoi", NgayCuoi)

            mCom.CommandType = CommandType.StoredProcedure
            mDataReader = mCom.ExecuteReader
            While mDataReader.Read
                ReDim mRow(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mRow)
                mArrList.Add(mRow)
            End While
            mDataReader.Close()

            For Each nRow In mArrList
                If GetObject(mObj, nRow, True) Then
                    Add(mObj)
                End If
                mObj = Nothing
            Next
            LoadByNgayThang = True
        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Deletes each held record through the call matching its own DataIOMethod, then clears the
    ''' collection. A record with any other method is not deleted in the database but is still
    ''' dropped by RemoveAll. If one delete throws, the loop stops, nothing is removed from the
    ''' collection, and False is returned.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim mObj As BSTheoDoiGiaTri
            Dim mEnum As System.Collections.IDictionaryEnumerator = mCol.GetEnumerator
            Do While mEnum.MoveNext
                mObj = mEnum.Value
                If mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.bnhSQLServer Then
                    mObj.Delete(True)
                ElseIf mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.bnhADO Then
                    mObj.Delete()
                End If
            Loop
            RemoveAll()
            Delete = True
        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same dispatch as Delete, but nothing is removed. Records with another DataIOMethod are
    ''' skipped and True is still returned. A throw stops the loop, leaving the later records
    ''' unsaved.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim mObj As BSTheoDoiGiaTri
            Dim mEnum As System.Collections.IDictionaryEnumerator = mCol.GetEnumerator
            Do While mEnum.MoveNext
                mObj = mEnum.Value
                If mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.bnhSQLServer Then
                    mObj.Save(True)
                ElseIf mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.bnhADO Then
                    mObj.Save()
                End If
            Loop
            Save = True
        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Looks up by key; SortedList returns Nothing for a missing key rather than throwing. An
    ''' Integer argument binds to the positional overload below, so an Integer key must be passed
    ''' typed as Object.
    ''' </summary>
    Default ReadOnly Property Item(ByVal vntIndexKey As Object) As BSTheoDoiGiaTri
        Get

            Try
                Item = mCol.Item(vntIndexKey)

            Catch bug As Exception
                System.Windows.Forms.MessageBox.Show(bug.Message)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Position in key order, counted from 0 by walking the enumeration: with keys 3, 7 and 9,
    ''' Item(1) is the record under key 7. A position out of range returns Nothing, and each call is
    ''' a linear walk.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BSTheoDoiGiaTri
        Get
            Try
                Dim nCout As Integer
                For Each wItem As BSTheoDoiGiaTri In Me
                    If nCout = nPos Then
                        Item = wItem
                        Exit Property
                    End If
                    nCout += 1
                Next
            Catch bug As Exception
                System.Windows.Forms.MessageBox.Show(bug.Message)
            End Try
        End Get
    End Property
    ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    ''' <summary>
    ''' Yields only the records, in ascending key order. Changing the collection during a For Each
    ''' over it makes the enumerator throw.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function

    ''' <summary>
    ''' Takes out the entry keyed by mObj.Count, the Add(mObj) key. A record added under its ID or
    ''' another key is not found, and SortedList.Remove then does nothing.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BSTheoDoiGiaTri)
        Try
            mCol.Remove(mObj.Count)
        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub Remove(ByRef mObj As BSTheoDoiGiaTri, ByRef KeyID As Boolean)
        Try
            mCol.Remove(mObj.ID)
        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' mObj is not used; ColCount alone picks the entry.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BSTheoDoiGiaTri, ByRef ColCount As Integer)
        Try
            mCol.Remove(ColCount)
        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' SortedList ignores a missing key; a Nothing key throws and is reported in a message box.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub New()
        Me.TableName = "BS_DATA_TheoDoiGiaTri"
    End Sub
    ''' <summary>
    ''' The default is overwritten by Table at once, so Table alone decides which _Load_ procedures
    ''' run.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        Me.TableName = "BS_DATA_TheoDoiGiaTri"
        Me.TableName = Table
    End Sub
    ''' <summary>
    ''' Opens frmTheoDoiGiaTri modally to enter one record, passing this collection as Col. The form
    ''' starts with InputData True. The result is whatever InputData holds after the dialog closes,
    ''' forced to True when the dialog returns OK. The blank record gets DBWork, not ACCWork.
    ''' </summary>
    Public Overridable Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True, Optional ByRef mObjLogin As PRINOVO.BSNguoiDung = Nothing) As Boolean
        Dim nfrm As New frmTheoDoiGiaTri
        Dim frmObj As frmTheoDoiGiaTri
        Try

            With nfrm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me


                If Not (mObjLogin Is Nothing) Then
                    .UserLogin = mObjLogin
                End If

                .mObject = New BSTheoDoiGiaTri(Me.TableName)
                .mObject.DBWork = Me.DBWork
                .mObject.DataIOMethod = Me.DataIOMethod
                .mObject.ReportFileName = ReportFileName
                ' A blank or all-space caption keeps the form's own title.
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                ' Controls are prepared before the record is shown in them, and their state is set
                ' afterwards, all before ShowDialog blocks.
                .PrepareControls()
                .mObject.ShowObject(nfrm)
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    .InputData = True
                End If
            End With
            InputData = nfrm.InputData
            nfrm.Dispose()
            nfrm = Nothing
        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function

    ''' <summary>
    ''' Appends rows without clearing Lv; the sorter is removed first so rows stay in the
    ''' collection's key order. With AddItem, a bold "Add New..." row tagged BNH_ADD_NEW comes
    ''' before the records; for 3 columns it gets 3 empty subitems. Each record then draws its own
    ''' row.
    ''' </summary>
    Public Overridable Function ShowToListView(ByRef Lv As System.Windows.Forms.ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Not (Lv Is Nothing) Then Lv.ListViewItemSorter = Nothing
        If AddItem Then
            Dim nItem As New ListViewItem
            Dim i As Integer
            nItem.Text = "Add New..."
            nItem.Tag = "BNH_ADD_NEW"
            Lv.Items.Add(nItem)
            For i = 1 To Lv.Columns.Count
                nItem.SubItems.Add("")
            Next
            nItem.Font = New System.Drawing.Font(nItem.Font, nItem.Font.Style Or FontStyle.Bold)
        End If
        Dim mObj As BSTheoDoiGiaTri
        For Each mObj In mCol.Values
            mObj.ShowToListView(Lv)
        Next
        ShowToListView = True
    End Function
    ''' <summary>
    ''' Clears the box and adds the record objects themselves, so the text shown is each record's
    ''' ToString and SelectedItem returns the record.
    ''' </summary>
    Public Overridable Function ShowToComboBox(ByRef cbShow As System.Windows.Forms.ComboBox) As Boolean
        Try
            cbShow.Items.Clear()
            Dim mObj As BSTheoDoiGiaTri
            For Each mObj In mCol.Values
                cbShow.Items.Add(mObj)
            Next
            ShowToComboBox = True
        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Linear scan in key order that returns the first record with that ID, or Nothing when none
    ''' matches.
    ''' </summary>
    Public Function FindByID(ByRef ID As Integer) As BSTheoDoiGiaTri
        Try

            For Each wItem As BSTheoDoiGiaTri In Me
                If wItem.ID = ID Then
                    FindByID = wItem
                    Exit Function
                End If
            Next

        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Empties the collection only; no database rows are touched.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    ''' <summary>
    ''' Passes IsAccess to each record's Save in key order, leaving the collection unchanged; the
    ''' first exception stops the loop.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            For Each mItem As BSTheoDoiGiaTri In Me
                mItem.Save(IsAccess)
            Next
            Save = True
        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            ' Loops over a copy of the values because each pass removes from mCol, and removing
            ' while enumerating mCol itself would throw.
            For Each mItem As BSTheoDoiGiaTri In New System.Collections.ArrayList(mCol.Values)
                mItem.Delete(IsAccess)
                Me.Remove(mItem)
            Next
            Delete = True
        Catch bug As Exception
            System.Windows.Forms.MessageBox.Show(bug.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
