' Keeps a set of BSTheoDoiHanhDong records in a SortedList and moves them between the database,
' the records themselves and Windows Forms controls. Each Load method runs a stored procedure on
' the SQL Server connection DBWork, or on the OLE DB connection ACCWork in the overloads that take
' IsAccess. It copies every row into an array and closes the reader before GetObject turns each
' row into a record and loads that record's parent; Add then stores the record. Save and Delete
' pass the work to each stored record, and the display methods hand each record to a ListView or
' ComboBox. Errors are shown in a message box rather than thrown, so callers learn of a failure
' only from a False or Nothing result.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class BSColTheoDoiHanhDong
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' Keys set the order: enumeration, Item by position and both display methods follow the
    ''' SortedList's ascending key order, not the order of insertion. All stored keys must compare
    ''' with each other, so mixing Integer and String keys makes the next Add throw.
    ''' </summary>
    Private mCol As New SortedList
    Private mvarIsSaveInput As Boolean
    ''' <summary>
    ''' Copied to each record built by GetObject, but only when it is set. While it is Nothing,
    ''' records keep whatever ReportFileName they start with.
    ''' </summary>
    Private mvarReportFileName As String
    ''' <summary>
    ''' Table name given to each record's parent before the parent loads. When it is Nothing, the
    ''' parent keeps its own table name.
    ''' </summary>
    Private mvarTableNameParent As String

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

    ''' <summary>
    ''' On failure, for example a key collision, the error is shown and the object is not stored,
    ''' and the caller is not told.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSTheoDoiHanhDong)
        Try
            ' The key starts at the current count, so keys run 0, 1, 2, and so on. After a Remove,
            ' the next count can equal a key still present, so the next unused number is taken.
            mCol.Add(FreeKey(mCol, mCol.Count), mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Key is used as given. A key that is already present makes SortedList.Add throw; the error is
    ''' shown and the object is left out.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSTheoDoiHanhDong, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Keys the entry by the record's own ID; KeyID is never read and only selects this overload.
    ''' The parameterless Add uses keys 0, 1, 2 and so on, so an ID of 2 collides with a count key
    ''' added earlier, and the record is then not stored.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSTheoDoiHanhDong, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub


    ''' <summary>
    ''' Access overload. IsAccess is never read; it only picks this overload. The row must hold ID,
    ''' parent ID, TableID, ActionID, ObjectID and NgayThang in columns 0 to 5, in that order. A
    ''' DBNull becomes 0, or 1/1/1900 for NgayThang.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BSTheoDoiHanhDong, ByRef mRow As Object, ByRef IsAccess As Boolean) As Boolean
        Try
            ' mObj is ByRef, so the new record replaces the caller's variable. If a later step
            ' throws, the caller holds a half-filled record, which the Load methods drop because
            ' the result is False.
            mObj = New BSTheoDoiHanhDong
            mObj.ACCWork = ACCWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title

            If ReportFileName Is Nothing = False Then
                mObj.ReportFileName = ReportFileName
            End If

            ' IIf evaluates both arms before choosing, which does no harm here. For example, the
            ' row (7, DBNull, 3, 2, 15, DBNull) gives ID 7, parent ID 0, TableID 3, ActionID 2,
            ' ObjectID 15 and NgayThang 1/1/1900.
            mObj.ID = IIf(IsDBNull(mRow(0)) = False, mRow(0), 0)
            mObj.Parent.ID = IIf(IsDBNull(mRow(1)) = False, mRow(1), 0)
            mObj.TableID = IIf(IsDBNull(mRow(2)) = False, mRow(2), 0)
            mObj.ActionID = IIf(IsDBNull(mRow(3)) = False, mRow(3), 0)
            mObj.ObjectID = IIf(IsDBNull(mRow(4)) = False, mRow(4), 0)
            mObj.NgayThang = IIf(IsDBNull(mRow(5)) = False, mRow(5), #1/1/1900#)


            'Phần đối tượng cha 
            mObj.Parent.ACCWork = ACCWork
            mObj.Parent.DataIOMethod = DataIOMethod
            If TableNameParent Is Nothing = False Then
                mObj.Parent.TableName = TableNameParent
            End If
            ' The parent is read from the database by the ID just set, once for every row. This
            ' overload calls Load(True), while the SQL Server overload calls Load().
            mObj.Parent.Load(True)
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' SQL Server counterpart of the Access overload above, with the same column order and the same
    ''' DBNull rule.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BSTheoDoiHanhDong, ByRef mRow As Object) As Boolean
        Try
            mObj = New BSTheoDoiHanhDong
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If ReportFileName Is Nothing = False Then
                mObj.ReportFileName = ReportFileName
            End If

            mObj.ID = IIf(IsDBNull(mRow(0)) = False, mRow(0), 0)
            mObj.Parent.ID = IIf(IsDBNull(mRow(1)) = False, mRow(1), 0)
            mObj.TableID = IIf(IsDBNull(mRow(2)) = False, mRow(2), 0)
            mObj.ActionID = IIf(IsDBNull(mRow(3)) = False, mRow(3), 0)
            mObj.ObjectID = IIf(IsDBNull(mRow(4)) = False, mRow(4), 0)
            mObj.NgayThang = IIf(IsDBNull(mRow(5)) = False, mRow(5), #1/1/1900#)

            'Phần đối tượng cha 
            mObj.Parent.DBWork = DBWork
            mObj.Parent.DataIOMethod = DataIOMethod
            If TableNameParent Is Nothing = False Then
                mObj.Parent.TableName = TableNameParent
            End If
            ' Parent.Load runs over the same DBWork connection the calling Load method uses, which
            ' is why those methods close their reader before calling here.
            mObj.Parent.Load()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends every row from the procedure TableName_Load_All, such as
    ''' BS_DATA_TheoDoiHoatDong_Load_All after the default constructor. Entries already stored stay,
    ''' so a second call adds the same rows again under new keys.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Dim mCmd As New SqlClient.SqlCommand, mChild As BSTheoDoiHanhDong
        Dim strSQL As String, mReader As SqlClient.SqlDataReader
        Dim ArrList As ArrayList, mRow As Object, FieldsArray() As Object

        Try
            strSQL = TableName & "_Load_All"
            mCmd.CommandText = strSQL
            ' DBWork must already be open: the command neither opens nor closes it, and
            ' ExecuteReader throws on a closed connection.
            mCmd.Connection = DBWork
            mCmd.CommandType = CommandType.StoredProcedure

            mReader = mCmd.ExecuteReader
            ArrList = New ArrayList
            ' All rows are buffered before any record is built. A SqlConnection without multiple
            ' active result sets allows only one open reader, and GetObject loads each parent over
            ' this same connection.
            While mReader.Read
                ' Each row gets a new array. With six columns, FieldCount is 6 and ReDim (5) gives
                ' indexes 0 to 5. Each ArrayList entry keeps its own array, so the next GetValues
                ' cannot overwrite a stored row.
                ReDim FieldsArray(mReader.FieldCount - 1)
                mReader.GetValues(FieldsArray)
                ArrList.Add(FieldsArray)
                FieldsArray = Nothing
            End While
            mReader.Close()

            For Each mRow In ArrList
                ' A row whose conversion fails has its error shown, is not added, and the loop
                ' goes on with the next row.
                If GetObject(mChild, mRow) Then
                    Add(mChild)
                End If
                mChild = Nothing
            Next

            ' True even when some rows failed in GetObject; only an error in the query or the
            ' reading returns False.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Access counterpart of LoadAll, run on ACCWork with the same procedure name; IsAccess is
    ''' never read.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim mCmd As New OleDbCommand, mChild As BSTheoDoiHanhDong
        Dim strSQL As String, mReader As OleDbDataReader
        Dim ArrList As ArrayList, mRow As Object, FieldsArray() As Object

        Try
            strSQL = TableName & "_Load_All"
            mCmd.CommandText = strSQL
            mCmd.Connection = ACCWork
            mCmd.CommandType = CommandType.StoredProcedure

            mReader = mCmd.ExecuteReader
            ArrList = New ArrayList
            While mReader.Read
                ReDim FieldsArray(mReader.FieldCount - 1)
                mReader.GetValues(FieldsArray)
                ArrList.Add(FieldsArray)
                FieldsArray = Nothing
            End While
            mReader.Close()

            For Each mRow In ArrList
                ' The three-argument GetObject gives the record and its parent ACCWork instead of
                ' DBWork.
                If GetObject(mChild, mRow, True) Then
                    Add(mChild)
                End If
                mChild = Nothing
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends the records whose rows TableName_Load_ByParent returns for the given parent ID.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Dim mCmd As New SqlClient.SqlCommand, mChild As BSTheoDoiHanhDong
        Dim strSQL As String, mReader As SqlClient.SqlDataReader
        Dim ArrList As ArrayList, mRow As Object, FieldsArray() As Object

        Try
            strSQL = TableName & "_Load_ByParent"
            mCmd.CommandText = strSQL
            mCmd.Connection = DBWork
            ' Parameters.Add(name, value) takes the parameter's type from the Integer value.
            mCmd.Parameters.Add("@mvarParent", Parent)
            mCmd.CommandType = CommandType.StoredProcedure

            mReader = mCmd.ExecuteReader
            ArrList = New ArrayList
            While mReader.Read
                ReDim FieldsArray(mReader.FieldCount - 1)
                mReader.GetValues(FieldsArray)
                ArrList.Add(FieldsArray)
                FieldsArray = Nothing
            End While
            mReader.Close()

            For Each mRow In ArrList
                If GetObject(mChild, mRow) Then
                    Add(mChild)
                End If
                mChild = Nothing
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try
    End Function

    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim mCmd As New OleDbCommand, mChild As BSTheoDoiHanhDong
        Dim strSQL As String, mReader As OleDbDataReader
        Dim ArrList As ArrayList, mRow As Object, FieldsArray() As Object

        Try
            strSQL = TableName & "_Load_ByParent"
            mCmd.CommandText = strSQL
            mCmd.Connection = ACCWork
            ' OLE DB passes parameters by position, so the name is not matched; only its place as
            ' the first parameter counts.
            mCmd.Parameters.Add("@mvarParent", Parent)
            mCmd.CommandType = CommandType.StoredProcedure

            mReader = mCmd.ExecuteReader
            ArrList = New ArrayList
            While mReader.Read
                ReDim FieldsArray(mReader.FieldCount - 1)
                mReader.GetValues(FieldsArray)
                ArrList.Add(FieldsArray)
                FieldsArray = Nothing
            End While
            mReader.Close()

            For Each mRow In ArrList
                If GetObject(mChild, mRow, True) Then
                    Add(mChild)
                End If
                mChild = Nothing
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes each stored record in the database, calling Delete(True) for stored-procedure IO and
    ''' Delete() for expression IO. A record with any other DataIOMethod is not deleted but is still
    ''' dropped from the list by RemoveAll.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim mObj As BSTheoDoiHanhDong

            ' The loop only reads mCol, so the enumerator stays valid.
            Dim mEnum As IDictionaryEnumerator = mCol.GetEnumerator
            While mEnum.MoveNext
                mObj = mEnum.Value
                If mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.IOUseStoreProcess Then
                    mObj.Delete(True)
                ElseIf mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.IOUseExpression Then
                    mObj.Delete()
                End If
            End While
            ' Runs only after the loop ends. If any record's Delete throws, the list keeps every
            ' entry, including those already deleted, and the function returns False.
            RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same DataIOMethod dispatch as Delete, in key order. The first exception stops the
    ''' loop, later records stay unsaved, and the result is False.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim mObj As BSTheoDoiHanhDong

            Dim mEnum As IDictionaryEnumerator = mCol.GetEnumerator
            While mEnum.MoveNext
                mObj = mEnum.Value
                If mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.IOUseStoreProcess Then
                    mObj.Save(True)
                ElseIf mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.IOUseExpression Then
                    mObj.Save()
                End If
            End While
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Function

    ''' <summary>
    ''' Looks up by key. SortedList returns Nothing for a missing key, with no message. An Integer
    ''' argument binds to the positional overload below, so pass a numeric key typed as Object to
    ''' look it up by key.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal vntIndexKey As Object) As BSTheoDoiHanhDong
        Get
            Try
                Item = mCol.Item(vntIndexKey)

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' The entry at position nPos, 0-based, in key order.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nPos As Integer) As BSTheoDoiHanhDong
        Get
            Try
                ' Position and key differ once keys have gaps. With keys 0, 1 and 2, position 1 is
                ' key 1; after key 0 is removed, position 1 is key 2. A position outside 0 to
                ' Count minus 1 throws, the error is shown, and Nothing is returned.
                Item = mCol.GetByIndex(nPos)

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property


    Public Overloads ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count

        End Get
    End Property

    ''' <summary>
    ''' Yields the records themselves in key order; For Each over this collection, as in
    ''' Save(IsAccess), walks this enumerator.
    ''' </summary>
    Public Overloads Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = CType(mCol.Values, System.Collections.IEnumerable).GetEnumerator()

    End Function

    ''' <summary>
    ''' Removes the entry that holds this object, whatever key it was added with.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BSTheoDoiHanhDong)
        RemoveValue(mCol, mObj)
    End Sub

    ''' <summary>
    ''' SortedList.Remove does nothing for a missing key; a Nothing key throws and the error is
    ''' shown.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' The default table name drives every procedure name built from TableName, such as
    ''' BS_DATA_TheoDoiHoatDong_Load_All.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        TableName = "BS_DATA_TheoDoiHoatDong"
    End Sub

    ''' <summary>
    ''' Ends with TableName set to Table, so the built procedure names become Table followed by
    ''' _Load_All and so on. The four Load methods that use fixed procedure names are unaffected.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        TableName = "BS_DATA_TheoDoiHoatDong"
        TableName = Table

    End Sub

    ''' <summary>
    ''' Opens frmTheoDoiHoatDong modally, giving it this collection and a fresh record built with
    ''' the same table name. Returns True only when the dialog closes with OK.
    ''' </summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frm As New frmTheoDoiHoatDong
        Try
            With frm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .mObject = New BSTheoDoiHanhDong(TableName)
                .mObject.SetControlToObject(frm)

                ' A blank or all-space caption leaves the form's own title in place.
                If Trim(frmCaption) <> "" Then .Text = frmCaption

                .PrepareControls()
                .mObject.ShowObject()

                .ShowDialog()
                ' The form's InputData flag is reused to carry the outcome out after the dialog
                ' closes.
                If .DialogResult = DialogResult.OK Then
                    .InputData = True
                Else
                    .InputData = False
                End If

            End With
            InputData = frm.InputData
            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears the ListView's sorter so that no custom comparer reorders rows as they are added.
    ''' Optionally puts a bold Add New... row first, then lets each record add its own row. Always
    ''' returns True; errors are not caught here.
    ''' </summary>
    Public Overridable Function ShowToListView(ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean

        If Lv Is Nothing = False Then
            Lv.ListViewItemSorter = Nothing
        End If
        If AddItem Then
            Dim lvItem As ListViewItem
            Dim i As Integer
            lvItem = New ListViewItem
            lvItem.Text = "Add New..."
            ' The tag string marks this row apart from the record rows; it carries no record.
            lvItem.Tag = "BNH_ADD_NEW"
            Lv.Items.Add(lvItem)


            ' Adds one empty subitem per column, for example four subitems for a four-column view.
            For i = 1 To Lv.Columns.Count
                lvItem.SubItems.Add("")

            Next i
            lvItem.Font = New System.Drawing.Font(lvItem.Font, lvItem.Font.Style Or Drawing.FontStyle.Bold)

        End If

        Dim mChild As BSTheoDoiHanhDong
        For Each mChild In mCol.Values
            ' Records are shown in key order.
            mChild.ShowToListView(Lv)
            mChild = Nothing
        Next
        ShowToListView = True
    End Function

    ''' <summary>
    ''' Replaces the ComboBox items with the record objects themselves, in key order. Each one is
    ''' displayed through its ToString unless the ComboBox sets a DisplayMember, and SelectedItem is
    ''' the record itself. On error the full exception text is shown and False is returned.
    ''' </summary>
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            Dim mChild As BSTheoDoiHanhDong
            cbShow.Items.Clear()

            For Each mChild In mCol.Values
                cbShow.Items.Add(mChild)
                mChild = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Function

    ''' <summary>
    ''' Empties only the in-memory list; nothing is deleted from the database.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    ''' <summary>
    ''' Passes IsAccess unchanged to each record's Save and, unlike Save(), ignores each record's
    ''' DataIOMethod.
    ''' </summary>
    Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim mChild As BSTheoDoiHanhDong

            ' For Each over Me uses GetEnumerator, so records are saved in key order, and the
            ' collection must not change during the loop.
            For Each mChild In Me
                mChild.Save(IsAccess)
            Next
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Function

    Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim mChild As BSTheoDoiHanhDong

            Dim mKey As Object
            ' Keys are copied first because removing from mCol while enumerating its Keys would
            ' invalidate the enumerator. Each entry is removed right after its own Delete. If the
            ' third of five Delete calls throws, the first two are gone from the list, the last
            ' three stay, and the result is False.
            For Each mKey In New ArrayList(mCol.Keys)
                mChild = mCol.Item(mKey)
                mChild.Delete(IsAccess)
                mCol.Remove(mKey)
            Next
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Function

    ''' <summary>
    ''' Appends the records that TableName_Load_ByNgayThang returns for NgayDau and NgayCuoi. It
    ''' runs only on the SQL Server connection; there is no Access overload.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim mCmd As New SqlClient.SqlCommand, mChild As BSTheoDoiHanhDong
        Dim strSQL As String, mReader As SqlClient.SqlDataReader
        Dim ArrList As ArrayList, mRow As Object, FieldsArray() As Object

        Try
            strSQL = TableName & "_Load_ByNgayThang"
            mCmd.CommandText = strSQL
            mCmd.Connection = DBWork

            ' SqlClient sends these parameters by name, so their order here does not matter.
            mCmd.Parameters.Add("@mvarNgayDau", NgayDau)
            mCmd.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            mCmd.CommandType = CommandType.StoredProcedure

            mReader = mCmd.ExecuteReader
            ArrList = New ArrayList
            While mReader.Read
                ReDim FieldsArray(mReader.FieldCount - 1)
                mReader.GetValues(FieldsArray)
                ArrList.Add(FieldsArray)
                FieldsArray = Nothing
            End While
            mReader.Close()

            For Each mRow In ArrList
                If GetObject(mChild, mRow) Then
                    Add(mChild)
                End If
                mChild = Nothing
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The procedure name is fixed, so unlike LoadAll this ignores TableName. It sends both dates
    ''' and the action ID.
    ''' </summary>
    Public Function LoadByNgayThangVaHanhDong(ByRef nActionID As Integer, ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim mCmd As New SqlClient.SqlCommand, mChild As BSTheoDoiHanhDong
        Dim strSQL As String, mReader As SqlClient.SqlDataReader
        Dim ArrList As ArrayList, mRow As Object, FieldsArray() As Object

        Try
            strSQL = "BS_DATA_TheoDoiHoatDong_Load_ByNgayThangActionID"
            mCmd.CommandText = strSQL
            mCmd.Connection = DBWork

            mCmd.Parameters.Add("@mvarNgayDau", NgayDau)
            mCmd.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            mCmd.Parameters.Add("@mvarActionID", nActionID)
            mCmd.CommandType = CommandType.StoredProcedure

            mReader = mCmd.ExecuteReader
            ArrList = New ArrayList
            While mReader.Read
                ReDim FieldsArray(mReader.FieldCount - 1)
                mReader.GetValues(FieldsArray)
                ArrList.Add(FieldsArray)
                FieldsArray = Nothing
            End While
            mReader.Close()

            For Each mRow In ArrList
                If GetObject(mChild, mRow) Then
                    Add(mChild)
                End If
                mChild = Nothing
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same pattern with the fixed procedure for an object ID within the two dates.
    ''' </summary>
    Public Function LoadByNgayThangVaObjectID(ByRef nObjectID As Integer, ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim mCmd As New SqlClient.SqlCommand, mChild As BSTheoDoiHanhDong
        Dim strSQL As String, mReader As SqlClient.SqlDataReader
        Dim ArrList As ArrayList, mRow As Object, FieldsArray() As Object

        Try
            strSQL = "BS_DATA_TheoDoiHoatDong_Load_ByNgayThangObjectID"
            mCmd.CommandText = strSQL
            mCmd.Connection = DBWork

            mCmd.Parameters.Add("@mvarNgayDau", NgayDau)
            mCmd.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            mCmd.Parameters.Add("@mvarObjectID", nObjectID)
            mCmd.CommandType = CommandType.StoredProcedure

            mReader = mCmd.ExecuteReader
            ArrList = New ArrayList
            While mReader.Read
                ReDim FieldsArray(mReader.FieldCount - 1)
                mReader.GetValues(FieldsArray)
                ArrList.Add(FieldsArray)
                FieldsArray = Nothing
            End While
            mReader.Close()

            For Each mRow In ArrList
                If GetObject(mChild, mRow) Then
                    Add(mChild)
                End If
                mChild = Nothing
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fixed procedure name, with the object ID as the only parameter.
    ''' </summary>
    Public Function LoadByObjectID(ByRef nObjectID As Integer) As Boolean
        Dim mCmd As New SqlClient.SqlCommand, mChild As BSTheoDoiHanhDong
        Dim strSQL As String, mReader As SqlClient.SqlDataReader
        Dim ArrList As ArrayList, mRow As Object, FieldsArray() As Object

        Try
            strSQL = "BS_DATA_TheoDoiHoatDong_Load_ByObjectID"
            mCmd.CommandText = strSQL
            mCmd.Connection = DBWork

            mCmd.Parameters.Add("@mvarObjectID", nObjectID)
            mCmd.CommandType = CommandType.StoredProcedure

            mReader = mCmd.ExecuteReader
            ArrList = New ArrayList
            While mReader.Read
                ReDim FieldsArray(mReader.FieldCount - 1)
                mReader.GetValues(FieldsArray)
                ArrList.Add(FieldsArray)
                FieldsArray = Nothing
            End While
            mReader.Close()

            For Each mRow In ArrList
                If GetObject(mChild, mRow) Then
                    Add(mChild)
                End If
                mChild = Nothing
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fixed procedure name, with the action ID as the only parameter.
    ''' </summary>
    Public Function LoadByActiontID(ByRef nActiontID As Integer) As Boolean
        Dim mCmd As New SqlClient.SqlCommand, mChild As BSTheoDoiHanhDong
        Dim strSQL As String, mReader As SqlClient.SqlDataReader
        Dim ArrList As ArrayList, mRow As Object, FieldsArray() As Object

        Try
            strSQL = "BS_DATA_TheoDoiHoatDong_Load_ByActionID"
            mCmd.CommandText = strSQL
            mCmd.Connection = DBWork

            mCmd.Parameters.Add("@mvarActionID", nActiontID)
            mCmd.CommandType = CommandType.StoredProcedure

            mReader = mCmd.ExecuteReader
            ArrList = New ArrayList
            While mReader.Read
                ReDim FieldsArray(mReader.FieldCount - 1)
                mReader.GetValues(FieldsArray)
                ArrList.Add(FieldsArray)
                FieldsArray = Nothing
            End While
            mReader.Close()

            For Each mRow In ArrList
                If GetObject(mChild, mRow) Then
                    Add(mChild)
                End If
                mChild = Nothing
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Goes back to building the name from TableName and sends the two dates and a user ID to
    ''' TableName_Load_ByNgayThangVaUser.
    ''' </summary>
    Public Function LoadByNgayThangVaUser(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByRef mvarUserID As Integer) As Boolean
        Dim mCmd As New SqlClient.SqlCommand, mChild As BSTheoDoiHanhDong
        Dim strSQL As String, mReader As SqlClient.SqlDataReader
        Dim ArrList As ArrayList, mRow As Object, FieldsArray() As Object

        Try
            strSQL = TableName & "_Load_ByNgayThangVaUser"
            mCmd.CommandText = strSQL
            mCmd.Connection = DBWork

            mCmd.Parameters.Add("@mvarNgayDau", NgayDau)
            mCmd.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            mCmd.Parameters.Add("@mvarUserID", mvarUserID)
            mCmd.CommandType = CommandType.StoredProcedure

            mReader = mCmd.ExecuteReader
            ArrList = New ArrayList
            While mReader.Read
                ReDim FieldsArray(mReader.FieldCount - 1)
                mReader.GetValues(FieldsArray)
                ArrList.Add(FieldsArray)
                FieldsArray = Nothing
            End While
            mReader.Close()

            For Each mRow In ArrList
                If GetObject(mChild, mRow) Then
                    Add(mChild)
                End If
                mChild = Nothing
            Next

            ' As in the other Load methods, True means the query ran; rows that failed in
            ' GetObject were skipped after their error was shown.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try
    End Function

End Class
