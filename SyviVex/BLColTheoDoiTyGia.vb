' Holds exchange-rate tracking records in a sorted list and moves them between that list and a
' database, either SQL Server through DBWork or an Access source through ACCWork. Load methods run
' a stored procedure named after TableName, buffer every row, close the reader, then turn each row
' into a record with GetObject, which also loads the record's two currencies, and append it with
' Add. Save and Delete walk the list and hand each record to its own save or delete routine. The
' list can also be shown in a ListView or ComboBox, or grown through an input form. GetObject
' copies TableName, the connections, DataIOMethod, Title and the table-name properties into every
' record, so they are set before loading.
Imports System.Data.SqlClient

Public Class BLColTheoDoiTyGia
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable

#Region "Declare"
    ''' <summary>
    ''' Key-ordered store of records. Enumeration, positional Item and the ListView and ComboBox
    ''' output all follow sorted key order, which matches insertion order only while keys rise with
    ''' each insertion.
    ''' </summary>
    Dim mCol As New SortedList

    Property IsSaveInput As Boolean

    ''' <summary>
    ''' When set, it is copied into each record built by GetObject. Left as Nothing, records keep
    ''' their own default.
    ''' </summary>
    Property ReportFileName As String

    ''' <summary>
    ''' When set, it becomes the table name of each loaded record's first currency before that
    ''' currency loads. Nothing keeps the currency's default table.
    ''' </summary>
    Property TableNameCurrency1 As String

    ''' <summary>
    ''' Same as TableNameCurrency1, for the second currency.
    ''' </summary>
    Property TableNameCurrency2 As String

    ''' <summary>
    ''' Worked example: with keys 0, 1 and 2, removing key 1 and then adding gives key 3. Removing
    ''' key 2 instead makes the next key 2 again. The highest key must be convertible by CInt, or
    ''' the call fails and the error is shown.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLTheoDoiTyGia)
        Try
            ' The key is one past the highest key, so records loaded into an empty list get keys
            ' 0, 1, 2 in read order. A key already present makes SortedList throw, and the record
            ' is then shown as an error and not added.
            mCol.Add(If(mCol.Count = 0, 0, CInt(mCol.GetKey(mCol.Count - 1)) + 1), mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the record under the caller's key. A duplicate key, a Nothing key, or a key not
    ''' comparable with the existing keys makes SortedList throw, and the error is shown instead.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLTheoDoiTyGia, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Only the choice of overload matters; the KeyID value is never read, so passing False still
    ''' keys by ID. Two records with the same ID cannot both be held.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLTheoDoiTyGia, ByRef KeyID As Boolean)
        Try
            ' Keyed by the record's ID.
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one record from an Access row: 0 ID, 1 date, 2 and 3 currency IDs, 4 rate, 5 source.
    ''' DBNull becomes 0, 1/1/1900 for the date, or an empty string for the source. Returns False after
    ''' showing the error.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BLTheoDoiTyGia, ByRef mRow As Object, ByRef IsAccess As Boolean) As Boolean
        Try
            mObj = New BLTheoDoiTyGia
            ' The record gets the Access connection ACCWork, and its currencies below load with
            ' Load(True). The IsAccess argument only selects this overload; its value is never
            ' read.
            mObj.ACCWork = ACCWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If ReportFileName IsNot Nothing Then mObj.ReportFileName = ReportFileName
            'Gán Giá trị
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            ' IIf evaluates both branches before choosing, which does no harm here because each
            ' fallback is a constant.
            mObj.NgayThang = IIf(Not IsDBNull(mRow(1)), mRow(1), #1/1/1900#)
            mObj.Currency1.ID = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            mObj.Currency2.ID = IIf(Not IsDBNull(mRow(3)), mRow(3), 0)
            mObj.GiaTri = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.NguonGoc = IIf(Not IsDBNull(mRow(5)), mRow(5), "")

            ' Each currency gets the same connection and IO method as the collection before it
            ' loads, so it is read from the same source as the rate row.
            mObj.Currency1.ACCWork = ACCWork
            mObj.Currency1.DataIOMethod = DataIOMethod
            If TableNameCurrency1 IsNot Nothing Then mObj.Currency1.TableName = TableNameCurrency1
            mObj.Currency1.Load(True)


            mObj.Currency2.ACCWork = ACCWork
            mObj.Currency2.DataIOMethod = DataIOMethod
            If TableNameCurrency2 IsNot Nothing Then mObj.Currency2.TableName = TableNameCurrency2
            mObj.Currency2.Load(True)

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' SQL Server counterpart of the overload above: the record and its currencies use DBWork, and
    ''' the currencies load with Load() rather than Load(True).
    ''' </summary>
    Private Function GetObject(ByRef mObj As BLTheoDoiTyGia, ByRef mRow As Object) As Boolean
        Try
            mObj = New BLTheoDoiTyGia
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If ReportFileName IsNot Nothing Then mObj.ReportFileName = ReportFileName
            'Gán Giá trị
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.NgayThang = IIf(Not IsDBNull(mRow(1)), mRow(1), #1/1/1900#)
            mObj.Currency1.ID = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            mObj.Currency2.ID = IIf(Not IsDBNull(mRow(3)), mRow(3), 0)
            mObj.GiaTri = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.NguonGoc = IIf(Not IsDBNull(mRow(5)), mRow(5), "")

            mObj.Currency1.DBWork = DBWork
            mObj.Currency1.DataIOMethod = DataIOMethod
            If TableNameCurrency1 IsNot Nothing Then mObj.Currency1.TableName = TableNameCurrency1
            mObj.Currency1.Load()


            mObj.Currency2.DBWork = DBWork
            mObj.Currency2.DataIOMethod = DataIOMethod
            If TableNameCurrency2 IsNot Nothing Then mObj.Currency2.TableName = TableNameCurrency2
            mObj.Currency2.Load()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Appends and never clears, so records already in the list stay and new ones get keys after
    ''' the highest existing key. Returns False if any row fails to convert, leaving earlier rows
    ''' added, or if the query throws.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Dim mCmd As New SqlClient.SqlCommand
        Try
            Dim sSql As String

            sSql = TableName & "_Load_All"
            mCmd.CommandText = sSql
            mCmd.Connection = DBWork
            mCmd.CommandType = CommandType.StoredProcedure

            Dim mreader As SqlDataReader = mCmd.ExecuteReader

            ' All rows are copied out first because the reader is closed before GetObject loads
            ' currencies over the same connection.
            Dim mArr As New ArrayList, mRow As Object
            Do While mreader.Read
                ' A fresh array per row is needed; reusing one array would make every ArrayList
                ' entry point at the last row read.
                ReDim mRow(mreader.FieldCount - 1)
                mreader.GetValues(mRow)
                mArr.Add(mRow)
            Loop

            mreader.Close()
            For Each mRow In mArr
                Dim mObj As BLTheoDoiTyGia
                If Not GetObject(mObj, mRow) Then Return False
                Add(mObj)
                mObj = Nothing
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Access counterpart of LoadAll over ACCWork. Only the overload matters; the IsAccess value is
    ''' not read.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim mCmd As New OleDb.OleDbCommand
        Try
            Dim sSql As String

            sSql = TableName & "_Load_All"
            mCmd.CommandText = sSql
            mCmd.Connection = ACCWork
            mCmd.CommandType = CommandType.StoredProcedure

            Dim mreader As OleDb.OleDbDataReader = mCmd.ExecuteReader

            Dim mArr As New ArrayList, mRow As Object
            Do While mreader.Read
                ReDim mRow(mreader.FieldCount - 1)
                mreader.GetValues(mRow)
                mArr.Add(mRow)
            Loop

            mreader.Close()
            For Each mRow In mArr
                Dim mObj As BLTheoDoiTyGia
                If Not GetObject(mObj, mRow, True) Then Return False
                Add(mObj)
                mObj = Nothing
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Appends the records the stored procedure returns for the given start and end dates, just as
    ''' LoadAll does. Whether the boundary dates are included is decided by the procedure.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim mCmd As New SqlClient.SqlCommand
        Try
            Dim sSql As String

            sSql = TableName & "_Load_ByNgayThang"
            mCmd.CommandText = sSql
            mCmd.Connection = DBWork
            mCmd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            mCmd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            mCmd.CommandType = CommandType.StoredProcedure

            Dim mreader As SqlDataReader = mCmd.ExecuteReader

            Dim mArr As New ArrayList, mRow As Object
            Do While mreader.Read
                ReDim mRow(mreader.FieldCount - 1)
                mreader.GetValues(mRow)
                mArr.Add(mRow)
            Loop

            mreader.Close()
            For Each mRow In mArr
                Dim mObj As BLTheoDoiTyGia
                If Not GetObject(mObj, mRow) Then Return False
                Add(mObj)
                mObj = Nothing
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByRef IsAccess As Boolean) As Boolean
        Dim mCmd As New OleDb.OleDbCommand
        Try
            Dim sSql As String

            sSql = TableName & "_Load_ByNgayThang"
            mCmd.CommandText = sSql
            mCmd.Connection = ACCWork
            ' OleDb binds parameters by position, so the start date must stay ahead of the end
            ' date whatever the names.
            mCmd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            mCmd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            mCmd.CommandType = CommandType.StoredProcedure

            Dim mreader As OleDb.OleDbDataReader = mCmd.ExecuteReader

            Dim mArr As New ArrayList, mRow As Object
            Do While mreader.Read
                ReDim mRow(mreader.FieldCount - 1)
                mreader.GetValues(mRow)
                mArr.Add(mRow)
            Loop

            mreader.Close()
            For Each mRow In mArr
                Dim mObj As BLTheoDoiTyGia
                If Not GetObject(mObj, mRow, True) Then Return False
                Add(mObj)
                mObj = Nothing
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Deletes each record through the routine matching its own DataIOMethod, then clears the whole
    ''' list. The clear also drops records whose method matched neither branch and were not deleted
    ''' in storage. If one delete throws, the list keeps all its records and False is returned.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim mObj As BLTheoDoiTyGia
            For Each mObj In mCol.Values
                If mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.Exec_StoreProcedure_Value Then
                    mObj.Delete(True)
                ElseIf mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.Simple_Object_Value Then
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
    ''' Saves each record by its own DataIOMethod, dispatching the same way Delete does. Records
    ''' with any other method are skipped, and a save that throws stops the loop and returns False.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim mObj As BLTheoDoiTyGia
            For Each mObj In mCol.Values
                If mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.Exec_StoreProcedure_Value Then
                    mObj.Save(True)
                ElseIf mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.Simple_Object_Value Then
                    mObj.Save()
                End If
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Looks up by key, and a missing key gives Nothing. A call with an Integer argument binds to
    ''' the positional overload below instead, so an Integer key is found here only when passed
    ''' typed as Object. On an error the message is shown and Nothing is returned.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BLTheoDoiTyGia
        Get
            Try
                Item = mCol(vntIndexKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Out-of-range positions throw inside GetByIndex; the message is shown and Nothing is
    ''' returned.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BLTheoDoiTyGia
        Get
            Try
                ' nPos is a position in sorted key order, starting at 0.
                Item = mCol.GetByIndex(nPos)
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
    ''' Yields records in key order. Changing mCol during a For Each over this enumerator makes it
    ''' throw, which is why Delete(IsAccess) iterates over a copy.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function

    Public Sub Remove(ByRef mObj As BLTheoDoiTyGia)
        RemoveValue(mCol, mObj)
    End Sub

    ''' <summary>
    ''' A BLTheoDoiTyGia argument binds to the overload above; other keys are removed here. A key
    ''' that is not present is ignored by SortedList.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub New()
        MyBase.New()
        TableName = "DATA_CHTheoDoiTyGia"
    End Sub

    ''' <summary>
    ''' The given table replaces the default name set on the line before.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        TableName = "DATA_CHTheoDoiTyGia"
        TableName = Table
    End Sub

    ''' <summary>
    ''' Opens frmTheoDoiTyGia modally to enter one new record, giving it this collection, a fresh
    ''' record on the same table and the currency list mColDVTT. The result is the form's InputData
    ''' after the dialog closes, forced True on an OK result. A blank or whitespace caption keeps
    ''' the form's own.
    ''' </summary>
    Public Overridable Function InputData(ByRef mColDVTT As BLData60.BLColIndex, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frm As New frmTheoDoiTyGia
        Try
            With frm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .mObject = New BLTheoDoiTyGia(TableName)
                .ColDonViTienTe = mColDVTT
                .mObject.SetControlToObject(frm)
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .PrepareControls()
                .mObject.ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then .InputData = True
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

#Region "Show on ListView"

    ''' <summary>
    ''' Clearing the sorter makes rows appear in the collection's key order, and each record then
    ''' adds its own row. Always returns True.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Lv IsNot Nothing Then Lv.ListViewItemSorter = Nothing

        ' The optional first row is bold and tagged BNH_ADDNEW rather than holding a record. It is
        ' padded with one empty sub-item per column.
        If AddItem Then
            Dim NewItem As New ListViewItem
            NewItem.Text = "<Add New...>"
            NewItem.Tag = "BNH_ADDNEW"
            Lv.Items.Add(NewItem)
            For I As Integer = 1 To Lv.Columns.Count
                NewItem.SubItems.Add("")
            Next

            NewItem.Font = New Font(NewItem.Font, NewItem.Font.Style Or FontStyle.Bold)
        End If

        Dim mObj As BLTheoDoiTyGia
        For Each mObj In mCol.Values
            mObj.ShowToListView(Lv)
            mObj = Nothing
        Next
        Return True
    End Function

#End Region

#Region "Show on ComboBox"
    ''' <summary>
    ''' Replaces the items with the record objects themselves, so a selected item is the record. Its
    ''' text is its ToString unless the caller sets DisplayMember.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            cbShow.Items.Clear()
            For Each mObj As BLTheoDoiTyGia In mCol.Values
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
    ''' Only empties the list; nothing is deleted in storage.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    ''' <summary>
    ''' Unlike Save(), this passes IsAccess straight to every record whatever its DataIOMethod. The
    ''' first save that throws ends the loop and returns False.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            For Each mObj As BLTheoDoiTyGia In Me
                mObj.Save(IsAccess)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Iterates over a copy of the values so records can be removed from mCol inside the loop. Each
    ''' record is removed right after its delete, so if one throws, the records already deleted are
    ''' gone from the list and the rest remain.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            For Each mObj As BLTheoDoiTyGia In New ArrayList(mCol.Values)
                mObj.Delete(IsAccess)
                mCol.RemoveAt(mCol.IndexOfValue(mObj))
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
