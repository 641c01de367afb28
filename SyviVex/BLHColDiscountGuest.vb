' Holds a sorted, keyed set of BLHDiscountGuest records and moves them between the database and
' the user interface. Each Load method runs a stored procedure named from TableName plus a suffix
' and buffers every row. It then has GetObject build one object per row, copy this collection's
' connection and settings into it and load its Guest and NguoiDung, and Add stores the result. The
' plain overloads use DBWork through SqlClient; the overloads taking IsAccess use ACCWork through
' OleDb. Save and Delete call the matching method on held objects, and the Show methods let each
' object fill a ListView, ComboBox or grid.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports BLData60.ZENLETECEnumData
Imports PRINOVO
Imports DalneRen.LanbeRexUtils
Public Class BLHColDiscountGuest
    Inherits BLData60.ZENLETECBaseDataClass
    Implements System.Collections.IEnumerable
    ' Properties
    Private mCol As SortedList = New SortedList
    Public Property IsSaveInput() As Boolean
        Set(ByVal value As Boolean)
            mvarIsSaveInput = value
        End Set
        Get
            Return mvarIsSaveInput
        End Get
    End Property
    Private mvarIsSaveInput As Boolean

    ''' <summary>
    ''' Copied into each built object only when set, so leaving it Nothing keeps the object's own
    ''' default.
    ''' </summary>
    Public Property ReportFileName() As String
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
        Get
            Return mvarReportFileName
        End Get
    End Property
    Private mvarReportFileName As String

    ''' <summary>
    ''' When set, replaces the table name of each object's Guest before it loads; when Nothing, the
    ''' Guest keeps its own.
    ''' </summary>
    Public Property TableNameGuest() As String
        Set(ByVal value As String)
            mvarTableNameGuest = value
        End Set
        Get
            Return mvarTableNameGuest
        End Get
    End Property
    Private mvarTableNameGuest As String

    ''' <summary>
    ''' When set, replaces the table name of each object's NguoiDung before it loads; when Nothing,
    ''' the NguoiDung keeps its own.
    ''' </summary>
    Public Property TableNameNguoiDung() As String
        Set(ByVal value As String)
            mvarTableNameNguoiDung = value
        End Set
        Get
            Return mvarTableNameNguoiDung
        End Get
    End Property
    Private mvarTableNameNguoiDung As String

    ' Methods

    ' Adds an instance to the Collection
    Public Sub Add(ByRef mObj As BLHDiscountGuest)
        Try
            ' The key is the count before adding, so loading 3 rows into an empty collection gives
            ' keys 0, 1, 2. If that key is already taken, the next free number is used instead.
            mCol.Add(FreeKey(mCol, mCol.Count), mObj)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' SortedList throws on a key already present or a Nothing key, and the Catch only shows it, so
    ''' the object is silently not added. Keys must also be comparable with the keys already stored,
    ''' so mixing string and integer keys fails the same way.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLHDiscountGuest, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Keys by the object's ID, so two objects with the same ID can't both be held; the second
    ''' shows an error and is dropped.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLHDiscountGuest, ByRef KeyID As Boolean)
        Try
            ' KeyID is only used to pick this overload; its value is ignored.
            mCol.Add(mObj.ID, mObj)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ' Returns an instance of the class from a DataReader read record
    Private Function GetObject(ByRef mObj As BLHDiscountGuest, ByRef mRow As Object, ByRef IsAccess As Boolean) As Boolean
        Try
            mObj = New BLHDiscountGuest

            mObj.ACCWork = ACCWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If (Not ReportFileName Is Nothing) Then
                mObj.ReportFileName = ReportFileName
            End If

            ' Columns are read by position, so the stored procedure must return exactly this
            ' order: 0 ID, 1 Parent, 2 Guest ID, 3 NgayThang, 4 to 8 the discounts, 9 NguoiDung
            ' ID, 10 CapDo, 11 TGTN, 12 FlagType, 13 Status, 14 GhiChu. A DBNull becomes 0, "" for
            ' GhiChu, or 1/1/1900 for the two dates.
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)

            ' Only the Guest ID comes from the row; the rest of the Guest is filled by its Load
            ' below, so every row costs two further loads, one for Guest and one for NguoiDung.
            mObj.Guest.ID = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            mObj.NgayThang = IIf(Not IsDBNull(mRow(3)), mRow(3), #1/1/1900#)
            mObj.DiscountFB = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.DiscountRoom = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
            mObj.DiscountMiniBar = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            mObj.DiscountLaundry = IIf(Not IsDBNull(mRow(7)), mRow(7), 0)
            mObj.DiscountOtherSerices = IIf(Not IsDBNull(mRow(8)), mRow(8), 0)
            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)
            mObj.CapDo = IIf(Not IsDBNull(mRow(10)), mRow(10), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(11)), mRow(11), #1/1/1900#)
            mObj.FlagType = IIf(Not IsDBNull(mRow(12)), mRow(12), 0)
            mObj.Status = IIf(Not IsDBNull(mRow(13)), mRow(13), 0)

            mObj.GhiChu = IIf(Not IsDBNull(mRow(14)), mRow(14), "")

            mObj.Guest.ACCWork = ACCWork
            mObj.Guest.DataIOMethod = DataIOMethod
            If (Not TableNameGuest Is Nothing) Then
                mObj.Guest.TableName = TableNameGuest
            End If
            ' Load(True) is the OleDb form, matching the ACCWork connection just assigned; a Guest
            ' ID of 0 from a null column is still passed on to Load.
            mObj.Guest.Load(True)

            mObj.NguoiDung.ACCWork = ACCWork
            mObj.NguoiDung.DataIOMethod = DataIOMethod
            If (Not TableNameNguoiDung Is Nothing) Then
                mObj.NguoiDung.TableName = TableNameNguoiDung
            End If
            mObj.NguoiDung.Load(True)

            GetObject = True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same column mapping as the OleDb variant, but it hands DBWork to the object, its Guest and
    ''' its NguoiDung and calls their parameterless Load.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BLHDiscountGuest, ByRef mRow As Object) As Boolean
        Try
            mObj = New BLHDiscountGuest

            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If (Not ReportFileName Is Nothing) Then
                mObj.ReportFileName = ReportFileName
            End If

            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)

            mObj.Guest.ID = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            mObj.NgayThang = IIf(Not IsDBNull(mRow(3)), mRow(3), #1/1/1900#)
            mObj.DiscountFB = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.DiscountRoom = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
            mObj.DiscountMiniBar = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            mObj.DiscountLaundry = IIf(Not IsDBNull(mRow(7)), mRow(7), 0)
            mObj.DiscountOtherSerices = IIf(Not IsDBNull(mRow(8)), mRow(8), 0)
            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)
            mObj.CapDo = IIf(Not IsDBNull(mRow(10)), mRow(10), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(11)), mRow(11), #1/1/1900#)
            mObj.FlagType = IIf(Not IsDBNull(mRow(12)), mRow(12), 0)
            mObj.Status = IIf(Not IsDBNull(mRow(13)), mRow(13), 0)

            mObj.GhiChu = IIf(Not IsDBNull(mRow(14)), mRow(14), "")

            mObj.Guest.DBWork = DBWork
            mObj.Guest.DataIOMethod = DataIOMethod
            If (Not TableNameGuest Is Nothing) Then
                mObj.Guest.TableName = TableNameGuest
            End If
            mObj.Guest.Load()

            mObj.NguoiDung.DBWork = DBWork
            mObj.NguoiDung.DataIOMethod = DataIOMethod
            If (Not TableNameNguoiDung Is Nothing) Then
                mObj.NguoiDung.TableName = TableNameNguoiDung
            End If
            mObj.NguoiDung.Load()

            GetObject = True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ' Load the Collection with all available instances
    Public Function LoadAll() As Boolean
        ' Appends every row returned by TableName & "_Load_All"; with the default table that is
        ' DATA_CHDiscountGuest_Load_All. Existing items are kept, so calling it twice holds each
        ' row twice under new keys. Returns True once the loop ends even if GetObject skipped some
        ' rows, and False only when the command or reader fails.
        Dim mSQLCMD As New SqlCommand
        Dim mSQLStr As String
        Try
            mSQLStr = TableName & "_Load_All"
            mSQLCMD.CommandText = mSQLStr
            mSQLCMD.Connection = DBWork
            mSQLCMD.CommandType = CommandType.StoredProcedure

            Dim DR As SqlDataReader = mSQLCMD.ExecuteReader
            Dim mRow As Object
            Dim NewObj As BLHDiscountGuest
            ' Starts as an empty array and is re-sized to the row's field count on each Read.
            Dim Vals(-1) As Object
            Dim tmpArr As New ArrayList
            While DR.Read
                ' ReDim makes a fresh array for every row, so each ArrayList entry keeps its own
                ' values; refilling one shared array would leave every entry pointing at the last
                ' row.
                ReDim Vals(DR.FieldCount - 1)
                DR.GetValues(Vals)
                tmpArr.Add(Vals)
            End While
            ' The reader is drained and closed before any object is built, so the Guest and
            ' NguoiDung loads inside GetObject run with no reader still open on this connection.
            DR.Close()

            For Each mRow In tmpArr
                If GetObject(NewObj, mRow) Then Add(NewObj)
            Next
            LoadAll = True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb counterpart of LoadAll over ACCWork. The IsAccess value is ignored and only selects
    ''' this overload, and each row goes through the three-argument GetObject.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim mSQLCMD As New OleDbCommand
        Dim mSQLStr As String
        Try
            mSQLStr = TableName & "_Load_All"
            mSQLCMD.CommandText = mSQLStr
            mSQLCMD.Connection = ACCWork
            mSQLCMD.CommandType = CommandType.StoredProcedure

            Dim DR As OleDbDataReader = mSQLCMD.ExecuteReader
            Dim mRow As Object
            Dim NewObj As BLHDiscountGuest
            Dim Vals(-1) As Object
            Dim tmpArr As New ArrayList
            While DR.Read
                ReDim Vals(DR.FieldCount - 1)
                DR.GetValues(Vals)
                tmpArr.Add(Vals)
            End While
            DR.Close()

            For Each mRow In tmpArr
                If GetObject(NewObj, mRow, True) Then Add(NewObj)
            Next
            LoadAll = True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function FindAllChildrent(ByRef ParentID As Integer) As BLHColDiscountGuest
        ' If an exception occurs after construction, the partly filled collection is returned;
        ' Nothing comes back only if construction itself fails.
        FindAllChildrent = Nothing
        Try
            ' Filters in memory with no database call. Each held object whose Parent equals
            ' ParentID is added, in key order, under new keys 0, 1, 2 and so on. For parents 0, 5,
            ' 5 and ParentID 5 it returns two items keyed 0 and 1. The objects are shared, not
            ' copied, and the new collection gets the default constructor's table name rather than
            ' this one's.
            FindAllChildrent = New BLHColDiscountGuest
            Dim tmpObj As BLHDiscountGuest
            For Each tmpObj In mCol.Values
                If (tmpObj.Parent = ParentID) Then
                    FindAllChildrent.Add(tmpObj)
                End If
            Next

            Return FindAllChildrent

        Catch ex As System.Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ' Load the Collection with instances that have the same parent value
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        ' Appends the rows whose parent matches, calling TableName & "_Load_ByParent" with the
        ' value bound as @mvarParent. Like LoadAll, it keeps existing items and builds objects
        ' only after the reader closes.
        Dim mSQLCMD As New SqlCommand
        Dim mSQLStr As String
        Try
            mSQLStr = TableName & "_Load_ByParent"
            mSQLCMD.CommandText = mSQLStr
            mSQLCMD.Connection = DBWork
            mSQLCMD.Parameters.AddWithValue("@mvarParent", Parent)
            mSQLCMD.CommandType = CommandType.StoredProcedure

            Dim DR As SqlDataReader = mSQLCMD.ExecuteReader
            Dim mRow As Object
            Dim NewObj As BLHDiscountGuest
            Dim Vals(-1) As Object
            Dim tmpArr As New ArrayList
            While DR.Read
                ReDim Vals(DR.FieldCount - 1)
                DR.GetValues(Vals)
                tmpArr.Add(Vals)
            End While
            DR.Close()

            For Each mRow In tmpArr
                If GetObject(NewObj, mRow) Then Add(NewObj)
            Next
            LoadByParent = True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb counterpart over ACCWork with the same parameter name; IsAccess only selects the
    ''' overload.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim mSQLCMD As New OleDbCommand
        Dim mSQLStr As String
        Try
            mSQLStr = TableName & "_Load_ByParent"
            mSQLCMD.CommandText = mSQLStr
            mSQLCMD.Connection = ACCWork
            mSQLCMD.Parameters.AddWithValue("@mvarParent", Parent)
            mSQLCMD.CommandType = CommandType.StoredProcedure

            Dim DR As OleDbDataReader = mSQLCMD.ExecuteReader
            Dim mRow As Object
            Dim NewObj As BLHDiscountGuest
            Dim Vals(-1) As Object
            Dim tmpArr As New ArrayList
            While DR.Read
                ReDim Vals(DR.FieldCount - 1)
                DR.GetValues(Vals)
                tmpArr.Add(Vals)
            End While
            DR.Close()

            For Each mRow In tmpArr
                If GetObject(NewObj, mRow, True) Then Add(NewObj)
            Next
            LoadByParent = True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ' Load the Collection with instances whose NgayThang lies between two dates
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        ' Passes both dates as @mvarNgayDau and @mvarNgayCuoi to TableName & "_Load_ByNgayThang";
        ' whether the bounds are inclusive is decided by the stored procedure. Existing items are
        ' kept.
        Dim mSQLCMD As New SqlCommand
        Dim mSQLStr As String
        Try
            mSQLStr = TableName & "_Load_ByNgayThang"
            mSQLCMD.CommandText = mSQLStr
            mSQLCMD.Connection = DBWork
            mSQLCMD.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            mSQLCMD.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            mSQLCMD.CommandType = CommandType.StoredProcedure

            Dim DR As SqlDataReader = mSQLCMD.ExecuteReader
            Dim mRow As Object
            Dim NewObj As BLHDiscountGuest
            Dim Vals(-1) As Object
            Dim tmpArr As New ArrayList
            While DR.Read
                ReDim Vals(DR.FieldCount - 1)
                DR.GetValues(Vals)
                tmpArr.Add(Vals)
            End While
            DR.Close()

            For Each mRow In tmpArr
                If GetObject(NewObj, mRow) Then Add(NewObj)
            Next
            LoadByNgayThang = True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb counterpart over ACCWork; IsAccess only selects the overload and each row uses the
    ''' three-argument GetObject.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByRef IsAccess As Boolean) As Boolean
        Dim mSQLCMD As New OleDbCommand
        Dim mSQLStr As String
        Try
            mSQLStr = TableName & "_Load_ByNgayThang"
            mSQLCMD.CommandText = mSQLStr
            mSQLCMD.Connection = ACCWork
            mSQLCMD.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            mSQLCMD.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            mSQLCMD.CommandType = CommandType.StoredProcedure

            Dim DR As OleDbDataReader = mSQLCMD.ExecuteReader
            Dim mRow As Object
            Dim NewObj As BLHDiscountGuest
            Dim Vals(-1) As Object
            Dim tmpArr As New ArrayList
            While DR.Read
                ReDim Vals(DR.FieldCount - 1)
                DR.GetValues(Vals)
                tmpArr.Add(Vals)
            End While
            DR.Close()

            For Each mRow In tmpArr
                If GetObject(NewObj, mRow, True) Then Add(NewObj)
            Next
            LoadByNgayThang = True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ' Delete all objects in the collection
    Public Overrides Function Delete() As Boolean
        ' Deletes each object through the call matching its DataIOMethod: ADO_IO uses Delete(True)
        ' and SQL_IO uses Delete(). An object with any other method is not deleted from the
        ' database but is still cleared from the collection by RemoveAll. If one delete throws,
        ' the loop stops and RemoveAll is not reached. Every object, including those already
        ' deleted, then stays in the collection and False is returned.
        Try
            Dim mObj As BLHDiscountGuest
            Dim mvarCol As IDictionaryEnumerator

            mvarCol = mCol.GetEnumerator
            While mvarCol.MoveNext
                mObj = CType(mvarCol.Value, BLHDiscountGuest)
                If (mObj.DataIOMethod = ZENLETECDatabeseIOMethod.ADO_IO) Then
                    mObj.Delete(True)
                ElseIf (mObj.DataIOMethod = ZENLETECDatabeseIOMethod.SQL_IO) Then
                    mObj.Delete()
                End If
            End While
            RemoveAll()
            Delete = True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ' Save all objects in the collection
    Public Overrides Function Save() As Boolean
        ' Same dispatch as Delete(): ADO_IO objects use Save(True), SQL_IO objects use Save(), and
        ' any other method is skipped. Objects are saved in key order, and the first exception
        ' stops the rest and returns False after the message.
        Try
            Dim mObj As BLHDiscountGuest
            Dim mvarCol As IDictionaryEnumerator

            mvarCol = mCol.GetEnumerator
            While mvarCol.MoveNext
                mObj = CType(mvarCol.Value, BLHDiscountGuest)
                If (mObj.DataIOMethod = ZENLETECDatabeseIOMethod.ADO_IO) Then
                    mObj.Save(True)
                ElseIf (mObj.DataIOMethod = ZENLETECDatabeseIOMethod.SQL_IO) Then
                    mObj.Save()
                End If
            End While
            Save = True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ' Retrievable instance from the Collection
    ' based on its key in the Collection
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BLHDiscountGuest
        Get
            ' SortedList returns Nothing for a key it doesn't hold, so a missing key gives Nothing
            ' with no message; a Nothing key throws and is reported.
            Try
                Item = CType(mCol.Item(vntIndexKey), BLHDiscountGuest)
            Catch ex As System.Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    ' Retrieve object by it's position
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BLHDiscountGuest
        Get
            ' An Integer argument binds to this overload, so col(2) means the third entry in key
            ' order, not key 2. With keys 0, 1, 2 from Add(mObj) and nothing removed, the two
            ' coincide; after removing key 0, col(0) returns the item keyed 1. An out-of-range
            ' position shows a message and returns Nothing.
            Try
                Item = CType(mCol.GetByIndex(nPos), BLHDiscountGuest)
            Catch ex As System.Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    ' Returns the number of items in the collection
    ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    ' Returns the collection enumerator
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Enumerates the values in key order, so For Each over this collection yields
        ' BLHDiscountGuest objects rather than key/value pairs; the collection must not change
        ' while the loop runs.
        GetEnumerator = mCol.Values.GetEnumerator
    End Function

    ' Removes an instance from the collection
    Public Sub Remove(ByRef mObj As BLHDiscountGuest)
        RemoveValue(mCol, mObj)
    End Sub

    ' Removes an instance from the collection based on an index key
    Public Sub Remove(ByRef Key As Object)
        ' Any argument that is not a BLHDiscountGuest binds here and is treated as a key. A key
        ' that isn't present is ignored, and only a Nothing key throws and is shown.
        Try
            mCol.Remove(Key)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ' Constructor
    Sub New()
        ' Grid and UI licence keys are assigned on every construction, before the default table
        ' name from which all stored procedure names are built.
        MyBase.New()
        Xceed.Grid.Licenser.LicenseKey = "XCEED-GRID-LICENSE-KEY"
        Xceed.SmartUI.Licenser.LicenseKey = "XCEED-SMARTUI-LICENSE-KEY"
        TableName = "DATA_CHDiscountGuest"
    End Sub
    Sub New(ByVal Table As String)
        MyBase.New()
        Xceed.Grid.Licenser.LicenseKey = "XCEED-GRID-LICENSE-KEY"
        Xceed.SmartUI.Licenser.LicenseKey = "XCEED-SMARTUI-LICENSE-KEY"
        TableName = "DATA_CHDiscountGuest"
        ' The default is set first and then replaced, so stored procedure names are built from the
        ' given Table.
        TableName = Table
    End Sub
    Public Overridable Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        ' Opens the entry form modally with a new blank object tied to this collection's table,
        ' DBWork and DataIOMethod. It returns the form's InputData flag after the dialog closes.
        ' That flag is set to True before showing and again on OK, so the result is whatever the
        ' form leaves there. The form is disposed only after the flag is read.
        Dim frm As New frmDiscountGuest
        Try
            With frm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .mObject = New BLHDiscountGuest(TableName)
                .mObject.DBWork = DBWork
                .mObject.DataIOMethod = DataIOMethod
                .mObject.SetControlToObject(frm)
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                .PrepareControls()
                .mObject.ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    .InputData = True
                End If
            End With
            InputData = frm.InputData
            frm.Dispose()
            frm = Nothing
            Exit Function
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function
    Public Overridable Function ShowToListView(ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If (Not Lv Is Nothing) Then
            ' Clearing the sorter stops the ListView re-sorting on insert, so rows appear in the
            ' order added, which is this collection's key order.
            Lv.ListViewItemSorter = Nothing
        End If
        Dim mObj As BLHDiscountGuest

        Dim mLvItem As ListViewItem
        Dim i As Integer
        If (AddItem = True) Then
            ' The optional first row is marked by its ZENLETEC_ADDNEW Tag so handlers can tell it
            ' from data rows. It gets one empty subitem per column and a bold font. Lv must not be
            ' Nothing when AddItem is True.
            mLvItem = New ListViewItem
            mLvItem.Text = "Add New..."
            mLvItem.Tag = "ZENLETEC_ADDNEW"
            Lv.Items.Add(mLvItem)
            For i = 1 To Lv.Columns.Count
                mLvItem.SubItems.Add("")
            Next
            mLvItem.Font = New Font(mLvItem.Font, mLvItem.Font.Style Or FontStyle.Bold)
        End If

        ' Each object adds its own row. This method catches no exceptions, so a failure here
        ' reaches the caller.
        For Each mObj In mCol.Values
            mObj.ShowToListView(Lv)
        Next
        ShowToListView = True
    End Function
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            ' Existing items are cleared first. The objects themselves are added, so the box shows
            ' each one's ToString and SelectedItem returns the object.
            cbShow.Items.Clear()
            Dim mObj As BLHDiscountGuest
            For Each mObj In mCol.Values
                cbShow.Items.Add(mObj)
            Next
            ShowToComboBox = True
        Catch ex As System.Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Sub RemoveAll()
        ' Only empties the in-memory list; nothing is deleted from the database.
        mCol.Clear()
    End Sub
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        ' Unlike Save(), this passes the flag straight to every object regardless of its
        ' DataIOMethod, in key order, stopping at the first exception.
        Try
            Dim mObj As BLHDiscountGuest
            For Each mObj In Me
                mObj.Save(IsAccess)
            Next
            Save = True
        Catch ex As System.Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim mObj As BLHDiscountGuest
            ' Iterates a copy of the values so each object can be removed from mCol inside the
            ' loop without breaking enumeration. Each object is removed right after its own
            ' delete, so if one fails, the ones before it are gone and the rest remain.
            For Each mObj In New ArrayList(mCol.Values)
                mObj.Delete(IsAccess)
                ' IndexOfValue finds the entry by Equals on the object, then RemoveAt drops it by
                ' position.
                mCol.RemoveAt(mCol.IndexOfValue(mObj))
            Next
            Delete = True
        Catch ex As System.Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function ShowToXceedGrid(ByRef grid As Xceed.Grid.GridControl, Optional ByRef AddNew As Boolean = False) As Boolean
        Try
            ' The optional row carries the same ZENLETEC_ADDNEW tag as the ListView version and is
            ' added before any data rows.
            If (AddNew = True) Then
                Dim dr As Xceed.Grid.DataRow = grid.DataRows.AddNew
                dr.Font = New Font(dr.Font, dr.Font.Style Or FontStyle.Bold)
                dr.Cells(0).Value = "<Add New...>"
                dr.Tag = "ZENLETEC_ADDNEW"
            End If

            ' Each object is handed the grid to add itself, in key order; any failure returns
            ' False after the message.
            For Each mObj As BLHDiscountGuest In Me
                mObj.ShowToXceedGrid(grid)
            Next
            Return True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
