' Holds BSNhom group records in a SortedList, loads them from a database, and saves, deletes and
' displays them as a batch. LoadAll runs a stored procedure named TableName & "_Load_All" and
' reads every row into memory, then closes the reader. It then builds one BSNhom per row through
' GetObject, which copies this collection's connection, table, IO method, title and report file
' onto the item before Add stores it. Save and Delete walk the stored items and call each item's
' own Save or Delete. Errors are shown in message boxes instead of being thrown, so callers see
' only a False or Nothing result.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports BLData60
Imports BLData60.ZENLETECEnumData

Public Class BSColNhom
    Inherits ZENLETECBaseDataClass
    Implements System.Collections.IEnumerable

#Region "Khai bao bien cuc bo "
    ''' <summary>
    ''' Items are kept sorted by key, so enumeration, positional Item and the list and combo
    ''' displays all follow key order. All keys must be comparable with each other.
    ''' </summary>
    Private mCol As SortedList
    Private mvarIsSaveInput As Boolean
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal value As Boolean)
            mvarIsSaveInput = value
        End Set
    End Property
#End Region

#Region "Khai bao phuong thuc"

    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Keys the item by its Count value. SortedList.Add throws on a duplicate key; the exception is
    ''' caught and shown, and the item is not stored.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSNhom)
        Try
            mCol.Add(mObj.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the item under a caller-chosen key, with the same duplicate-key handling as the other
    ''' Add overloads.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSNhom, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Only the overload matters here, not the flag's value: either True or False keys the item by
    ''' its ID.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSNhom, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new item from one buffered row, read by position: column 0 ID, 1 GroupName, 2
    ''' Description, 3 CapDo, 4 GroupCode. A row with fewer than five columns fails here and returns
    ''' False.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BSNhom, ByRef mRow As Object) As Boolean
        Try
            mObj = New BSNhom
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title

            If ReportFileName IsNot Nothing Then
                mObj.ReportFileName = ReportFileName
            End If
            ' A DBNull column becomes 0 or "". For example, a row (7, "A", DBNull, DBNull, "G1")
            ' gives ID 7, Description "" and CapDo 0.
            mObj.ID = CInt(IIf(IsDBNull(mRow(0)) = False, mRow(0), 0))
            mObj.GroupName = CStr(IIf(IsDBNull(mRow(1)) = False, mRow(1), ""))
            mObj.Description = CStr(IIf(IsDBNull(mRow(2)) = False, mRow(2), ""))
            mObj.CapDo = CInt(IIf(IsDBNull(mRow(3)) = False, mRow(3), 0))
            mObj.GroupCode = CStr(IIf(IsDBNull(mRow(4)) = False, mRow(4), ""))
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same mapping as the two-argument overload; IsAccess only selects this signature and is not
    ''' read.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BSNhom, ByRef mRow As Object, ByRef IsAccess As Boolean) As Boolean
        Try
            mObj = New BSNhom
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title

            If ReportFileName IsNot Nothing Then
                mObj.ReportFileName = ReportFileName
            End If
            mObj.ID = CInt(IIf(IsDBNull(mRow(0)) = False, mRow(0), 0))
            mObj.GroupName = CStr(IIf(IsDBNull(mRow(1)) = False, mRow(1), ""))
            mObj.Description = CStr(IIf(IsDBNull(mRow(2)) = False, mRow(2), ""))
            mObj.CapDo = CInt(IIf(IsDBNull(mRow(3)) = False, mRow(3), 0))
            mObj.GroupCode = CStr(IIf(IsDBNull(mRow(4)) = False, mRow(4), ""))
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True only after every row has been added. On an exception the return value is never
    ''' set, so it comes back False.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Dim mr As SqlClient.SqlDataReader = Nothing
        Try
            Dim mSQL As String
            Dim mCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand
            ' The procedure name is derived from TableName, so BS_DMUC_Nhom calls
            ' BS_DMUC_Nhom_Load_All on the DBWork connection.
            mSQL = TableName & "_Load_All"
            mCommand.CommandText = mSQL
            mCommand.Connection = DBWork
            mCommand.CommandType = CommandType.StoredProcedure
            mr = mCommand.ExecuteReader()
            Dim mList As New ArrayList
            Dim mDs As Object() = Nothing
            While mr.Read()
                ' A fresh array is needed for each row because mList keeps the reference; reusing
                ' one array would make every entry hold the last row.
                ReDim mDs(mr.FieldCount - 1)
                mr.GetValues(mDs)
                mList.Add(mDs)
                mDs = Nothing
            End While
            ' The rows are buffered, so the reader is closed before any objects are built.
            mr.Close()
            Dim mObject As BSNhom
            Dim mRowObject As Object
            For Each mRowObject In mList
                ' A row that cannot be mapped stops the load and returns False. Items added before
                ' it stay in the collection.
                If Not GetObject(mObject, mRowObject) Then
                    Return False
                End If
                Add(mObject)
                mObject = Nothing
            Next
            LoadAll = True
        Catch ex As Exception
            If mr IsNot Nothing AndAlso Not mr.IsClosed Then
                mr.Close()
            End If
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OleDb version of LoadAll that runs the same procedure name on ACCWork and applies the same
    ''' buffering and row mapping.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim myReader As OleDbDataReader = Nothing
        Try
            Dim mSQL As String
            Dim mCommand As OleDbCommand = New OleDbCommand
            mSQL = TableName & "_Load_All"
            mCommand.CommandText = mSQL
            mCommand.Connection = ACCWork
            mCommand.CommandType = CommandType.StoredProcedure
            myReader = mCommand.ExecuteReader()
            Dim mList As New ArrayList
            Dim mDs As Object() = Nothing
            While myReader.Read()
                ReDim mDs(myReader.FieldCount - 1)
                myReader.GetValues(mDs)
                mList.Add(mDs)
                mDs = Nothing
            End While
            myReader.Close()
            Dim mObject As BSNhom
            Dim mRowObject As Object
            For Each mRowObject In mList
                If Not GetObject(mObject, mRowObject, True) Then Return False
                Add(mObject)
                mObject = Nothing
            Next
            LoadAll = True
        Catch ex As Exception
            If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then
                myReader.Close()
            End If
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Deletes each item through the call that matches its DataIOMethod, then clears the
    ''' collection. An exception partway through skips RemoveAll, so every item stays in the
    ''' collection.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim mObj As BSNhom
            Dim enumerator As IDictionaryEnumerator = mCol.GetEnumerator
            While enumerator.MoveNext()
                mObj = CType(enumerator.Value, BSNhom)
                ' DataOnSQL items get Delete(True) and DataOnADO items get Delete(). Items with
                ' any other method are skipped but are still removed by RemoveAll.
                If mObj.DataIOMethod = ZENLETECDatabeseIOMethod.DataOnSQL Then
                    mObj.Delete(True)
                ElseIf mObj.DataIOMethod = ZENLETECDatabeseIOMethod.DataOnADO Then
                    mObj.Delete()
                End If
            End While
            RemoveAll()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Saves each item through the call that matches its DataIOMethod and keeps all items. On an
    ''' exception the function returns False.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim mObj As BSNhom
            Dim enumerator As IDictionaryEnumerator = mCol.GetEnumerator
            While enumerator.MoveNext()
                mObj = CType(enumerator.Value, BSNhom)
                If mObj.DataIOMethod = ZENLETECDatabeseIOMethod.DataOnSQL Then
                    mObj.Save(True)
                ElseIf mObj.DataIOMethod = ZENLETECDatabeseIOMethod.DataOnADO Then
                    mObj.Save()
                End If
            End While
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    'allow you to retrieve an item from the collection. vntIndexKey is the key value of the collection.
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BSNhom
        Get
            Try
                ' Looks up by key. Because an Integer argument binds to the positional overload,
                ' an integer key such as an ID must be passed as Object. For example, col(3)
                ' returns the fourth item, while col(CObj(3)) returns the item keyed 3.
                Item = CType(mCol.Item(vntIndexKey), BSNhom)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BSNhom
        Get
            Try
                ' An Integer argument binds to this overload; nPos is a position, not a key.
                Item = CType(mCol.GetByIndex(nPos), BSNhom)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            'count the number of items in the collection
            Count = mCol.Count()
        End Get
    End Property

    ''' <summary>
    ''' Yields the stored items themselves, in key order, rather than key/value pairs.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function

    Public Sub Remove(ByRef mObj As BSNhom)
        mCol.Remove(mObj.Count)
    End Sub

    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub New()
        mCol = New SortedList
        TableName = "BS_DMUC_Nhom"
    End Sub
    ''' <summary>
    ''' The default table name is set first and is then replaced by Table.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mCol = New SortedList
        TableName = "BS_DMUC_Nhom"
        TableName = Table
    End Sub

    ''' <summary>
    ''' Opens frmNhom modally for a new BSNhom that uses this collection's table and gives the form
    ''' a reference to this collection. Returns True only when the dialog closes with OK.
    ''' </summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim mFrm As New frmNhom
        Try
            With mFrm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .mObject = New BSNhom(TableName)
                .mObject.SetControlToObject(mFrm)
                ' A caption that is blank or only spaces leaves the form's own title in place.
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
            ' The result is read before Dispose. Both the normal and the error paths dispose the
            ' form.
            InputData = mFrm.InputData
            mFrm.Dispose()
            mFrm = Nothing
        Catch ex As Exception
            If mFrm IsNot Nothing Then
                mFrm.Dispose()
            End If
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends one row per item through each item's own ShowToListView, optionally after a bold
    ''' "Add New..." row.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As System.Windows.Forms.ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Not Lv Is Nothing Then
            ' Clearing the sorter keeps the rows in the order they are added, so the optional Add
            ' New row stays above the items in key order.
            Lv.ListViewItemSorter = Nothing
        End If
        If AddItem = True Then
            Dim lvI As New ListViewItem
            lvI.Text = "Add New..."
            ' The tag string marks this row apart from the rows that the items add.
            lvI.Tag = "ZENLETEC_ADD_NEW"
            Lv.Items.Add(lvI)
            Dim nSub As Integer
            ' The Add New row gets one empty subitem for each column of the list view.
            For nSub = 1 To Lv.Columns.Count
                lvI.SubItems.Add("")
            Next
            lvI.Font = New System.Drawing.Font(lvI.Font, lvI.Font.Style Or FontStyle.Bold)
        End If
        Dim mObject As BSNhom
        For Each mObject In mCol.Values
            mObject.ShowToListView(Lv)
        Next
        ShowToListView = True
    End Function

    ''' <summary>
    ''' Clears the combo box and fills it with the BSNhom objects themselves. The combo box shows
    ''' each object's ToString text, and a selected item can be cast back to BSNhom.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As System.Windows.Forms.ComboBox) As Boolean
        Try
            cbShow.Items.Clear()
            Dim Obj As BSNhom
            For Each Obj In mCol.Values
                cbShow.Items.Add(Obj)
                Obj = Nothing
            Next
            ShowToComboBox = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    ''' <summary>
    ''' Passes the flag to every item's Save, whatever its DataIOMethod, and keeps the items in the
    ''' collection.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim Enum1 As System.Collections.IEnumerator = GetEnumerator()
            While Enum1.MoveNext()
                CType(Enum1.Current, BSNhom).Save(IsAccess)
            End While
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Deletes every item with the given flag and removes each one from the collection as it goes.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            ' The values are copied into an ArrayList first because Remove changes mCol, which
            ' would invalidate an enumerator taken directly over it.
            Dim Enum1 As System.Collections.IEnumerator = New ArrayList(mCol.Values).GetEnumerator()
            While Enum1.MoveNext()
                Dim obj As BSNhom = CType(Enum1.Current, BSNhom)
                obj.Delete(IsAccess)
                Remove(obj)
            End While

            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Opens a non-modal frmListviewBS set up for this group class and bound to this collection.
    ''' When frmMDI is given, the form becomes an MDI child of it.
    ''' </summary>
    Public Overridable Function UpdateData(Optional ByRef frmMDI As Form = Nothing) As Boolean

        Dim frm As New frmListviewBS
        Try

            If Not frmMDI Is Nothing Then
                frm.MdiParent = frmMDI
            End If

            frm.TypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassNhom
            frm.mColNhom = Me
            frm.ShowCollectionToListview(True)
            frm.Show()
            ' Show has already opened the form, so releasing the local reference does not close
            ' it.
            frm = Nothing
            UpdateData = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

End Class
