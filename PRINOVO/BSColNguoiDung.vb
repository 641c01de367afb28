Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports BLData60

Public Class BSColNguoiDung
    Inherits ZENLETECBaseDataClass
    Implements IEnumerable
    ''' <summary>
    ''' Holds the users, keyed by whatever each Add overload supplies. Because it is a SortedList,
    ''' enumeration, positional lookup and display all follow ascending key order. All keys must be
    ''' comparable with each other, so mixing key types makes Add throw.
    ''' </summary>
    Private mCol As New SortedList
    Private mvarIsSaveInput As Boolean
    Private mvarIsCrytoUserName As Boolean
    ''' <summary>
    ''' When left as Nothing, loaded users and the input form keep the group classes' own default
    ''' table name.
    ''' </summary>
    Private mvarTableNameNhom As String


    ''' <summary>
    ''' Read only by the two GetObject overloads, which then decrypt UserName and Description.
    ''' GetObject1 ignores it.
    ''' </summary>
    Public Property IsCrytoUserName() As Boolean
        Get
            Return mvarIsCrytoUserName
        End Get
        Set(ByVal Value As Boolean)
            mvarIsCrytoUserName = Value
        End Set
    End Property
    ''' <summary>
    ''' Only stored here: InputData passes its own bIsSaveInput argument to the form, not this
    ''' value.
    ''' </summary>
    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    Public Property TableNameNhom() As String
        Get
            Return mvarTableNameNhom
        End Get
        Set(ByVal value As String)
            mvarTableNameNhom = value
        End Set
    End Property
    ''' <summary>
    ''' Keys the user by mObj.Count. A second user with the same key raises an exception that is
    ''' shown in a message box, and that user is not added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSNguoiDung)
        Try
            mCol.Add(mObj.Count, mObj)
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' SortedList rejects a Nothing key and a duplicate key. Either failure ends in the message box
    ''' with nothing added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSNguoiDung, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The KeyID value is never read; passing any Boolean just selects this overload, which keys by
    ''' the user's ID. For example, two users both with ID 7 leave only the first in the list.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSNguoiDung, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a user from only the first eight columns (0 to 7) of a SQL row, with no decryption.
    ''' DBNull falls back to 0 or "". The user and its group take this collection's connection,
    ''' table, IO method and title before the group loads itself. On any exception the function
    ''' returns False after the message box, so the caller skips that row.
    ''' </summary>
    Private Function GetObject1(ByRef mObj As BSNguoiDung, ByVal mRow As Object) As Boolean
        Try
            mObj = New BSNguoiDung()
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title

            mObj.Id = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.UserName = IIf(Not IsDBNull(mRow(1)), mRow(1), "")
            mObj.Password = IIf(Not IsDBNull(mRow(2)), mRow(2), "")
            mObj.Description = IIf(Not IsDBNull(mRow(3)), mRow(3), "")


            mObj.Nhom.Id = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.CapDo = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
            mObj.OpenTime = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            mObj.CheckCode = IIf(Not IsDBNull(mRow(7)), mRow(7), "")
            mObj.Nhom.DBWork = DBWork
            mObj.Nhom.DataIOMethod = DataIOMethod
            If (TableNameNhom IsNot Nothing) Then
                mObj.Nhom.TableName = TableNameNhom
            End If
            mObj.Nhom.Load()
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Builds a user from a SQL row. Columns 0–8 and 10–11 are read and column 9 is not. The
    ''' password is kept as stored, while UserName and Description are DES-decrypted first when
    ''' IsCrytoUserName is set. On failure it returns False, which makes LoadAll and LoadByNhom skip
    ''' the row.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BSNguoiDung, ByVal mRow As Object) As Boolean
        Try
            mObj = New BSNguoiDung()
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title

            mObj.Id = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            Dim mShowUserName As String = IIf(Not IsDBNull(mRow(1)), mRow(1), "")
            Dim mShowPassword As String = IIf(Not IsDBNull(mRow(2)), mRow(2), "")
            Dim mShowDescription As String = IIf(Not IsDBNull(mRow(3)), mRow(3), "")
            ' A new decryptor is created for every row. The DES provider must be set before
            ' Decrypting is called.
            Dim bSymmCrypto As New BSSymmCrypto
            bSymmCrypto.Provider = BSSymmCrypto.SymmProvEnum.DES
            If (mvarIsCrytoUserName) Then
                mObj.UserName = bSymmCrypto.Decrypting(mShowUserName, "856N0")
                mObj.Description = bSymmCrypto.Decrypting(mShowDescription, "856N0")
            Else
                mObj.UserName = mShowUserName
                mObj.Description = mShowDescription
            End If

            mObj.Password = mShowPassword
            mObj.Nhom.Id = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.CapDo = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
            mObj.OpenTime = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            mObj.CheckCode = IIf(Not IsDBNull(mRow(7)), mRow(7), "")
            mObj.JobTitle = IIf(Not IsDBNull(mRow(8)), mRow(8), "")
            mObj.CapDo2 = IIf(Not IsDBNull(mRow(10)), mRow(10), 0)
            mObj.FullName = IIf(Not IsDBNull(mRow(11)), mRow(11), "")
            ' The group needs this collection's connection and IO method before Load, and
            ' TableNameNhom only overrides its table when one was given.
            mObj.Nhom.DBWork = DBWork
            mObj.Nhom.DataIOMethod = DataIOMethod
            If (TableNameNhom IsNot Nothing) Then
                mObj.Nhom.TableName = TableNameNhom
            End If
            mObj.Nhom.Load()
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Access counterpart of GetObject. It uses ACCWork, reads only columns 0 to 5, and loads the
    ''' group through Load(True). IsAccess is never read; it only selects this overload.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BSNguoiDung, ByVal mRow As Object, ByRef IsAccess As Boolean) As Boolean
        Try
            mObj = New BSNguoiDung()
            mObj.ACCWork = ACCWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title

            mObj.Id = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            Dim mShowUserName As String = IIf(Not IsDBNull(mRow(1)), mRow(1), "")
            Dim mShowPassword As String = IIf(Not IsDBNull(mRow(2)), mRow(2), "")
            Dim mShowDescription As String = IIf(Not IsDBNull(mRow(3)), mRow(3), "")
            Dim bSymmCrypto As New BSSymmCrypto
            bSymmCrypto.Provider = BSSymmCrypto.SymmProvEnum.DES
            If (mvarIsCrytoUserName) Then
                mObj.UserName = bSymmCrypto.Decrypting(mShowUserName, "856N0")
                mObj.Description = bSymmCrypto.Decrypting(mShowDescription, "856N0")
            Else
                mObj.UserName = mShowUserName
                mObj.Description = mShowDescription
            End If

            mObj.Password = mShowPassword
            mObj.Nhom.Id = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.CapDo = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
            mObj.Nhom.ACCWork = ACCWork
            mObj.Nhom.DataIOMethod = DataIOMethod
            If (TableNameNhom IsNot Nothing) Then
                mObj.Nhom.TableName = TableNameNhom
            End If
            mObj.Nhom.Load(True)
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' bIs1 = 0 builds full, possibly decrypted users; any other value uses the eight-column
    ''' GetObject1. Rows are appended under their Count keys, and existing entries are not cleared
    ''' first.
    ''' </summary>
    Public Overloads Function LoadAll(Optional ByVal bIs1 As Integer = 0) As Boolean
        Dim mCommand As New SqlCommand
        Dim mStoreName As String
        Try
            ' The stored procedure name comes from the table name. For example, the default table
            ' gives BS_DMUC_NguoiDung_Load_All.
            mStoreName = TableName & "_Load_All"
            mCommand.CommandText = mStoreName
            mCommand.Connection = DBWork
            mCommand.CommandType = CommandType.StoredProcedure
            Dim mDataReader As SqlDataReader = mCommand.ExecuteReader
            Dim mAr As ArrayList = New ArrayList
            Dim mRow() As Object
            ' All rows are buffered and the reader is closed before any user is built. This way
            ' the connection has no open reader when each group's Load runs on that same
            ' connection.
            Do While mDataReader.Read
                ' A fresh array for each row is needed because mAr stores the array reference.
                ' Reusing one array would make every entry hold the last row.
                ReDim mRow(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mRow)
                mAr.Add(mRow)
                mRow = Nothing
            Loop
            mDataReader.Close()
            Dim obj As Object
            Dim mObj As New BSNguoiDung

            For Each obj In mAr
                If (bIs1 = 0) Then
                    If Not GetObject(mObj, obj) Then Continue For
                Else
                    If Not GetObject1(mObj, obj) Then Continue For
                End If
                Add(mObj)
                ' Clearing the local only drops this variable; the collection still holds the
                ' user, and the next GetObject call assigns a new instance.
                mObj = Nothing
            Next obj
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same buffering pattern as the SQL LoadAll, but over the Access connection and the six-column
    ''' Access GetObject.
    ''' </summary>
    Public Overloads Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim mCommand As New OleDbCommand
        Dim mStoreName As String
        Try
            mStoreName = TableName & "_Load_All"
            mCommand.CommandText = mStoreName
            mCommand.Connection = ACCWork
            mCommand.CommandType = CommandType.StoredProcedure
            Dim mDataReader As OleDbDataReader = mCommand.ExecuteReader
            Dim mAr As ArrayList = New ArrayList
            Dim mRow() As Object
            Do While mDataReader.Read
                ReDim mRow(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mRow)
                mAr.Add(mRow)
                mRow = Nothing

            Loop
            mDataReader.Close()
            Dim obj As Object
            Dim mObj As BSNguoiDung
            For Each obj In mAr
                If Not GetObject(mObj, obj, True) Then Continue For
                Add(mObj)
                mObj = Nothing
            Next obj
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Deletes each user through the path matching its own IO method. Users with any other method
    ''' are skipped, yet the whole list is then cleared. If a delete throws, RemoveAll is not
    ''' reached and the list stays as it was.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim iDictEnumerator As IDictionaryEnumerator = mCol.GetEnumerator
            Dim mObj As BSNguoiDung
            Do While iDictEnumerator.MoveNext
                mObj = CType(iDictEnumerator.Value, BSNguoiDung)
                If (mObj.DataIOMethod = BLData60.ZENLETECEnumData.ZENLETECDatabeseIOMethod.ADO) Then
                    mObj.Delete(True)
                ElseIf (mObj.DataIOMethod = BLData60.ZENLETECEnumData.ZENLETECDatabeseIOMethod.EntityFramework) Then
                    mObj.Delete()
                End If
            Loop
            RemoveAll()
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Saves each user by its IO method: ADO passes True and EntityFramework uses the plain Save.
    ''' The collection itself is left unchanged.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim iDictEnumerator As IDictionaryEnumerator = mCol.GetEnumerator
            Dim mObj As BSNguoiDung
            Do While iDictEnumerator.MoveNext
                mObj = CType(iDictEnumerator.Value, BSNguoiDung)
                If (mObj.DataIOMethod = BLData60.ZENLETECEnumData.ZENLETECDatabeseIOMethod.ADO) Then
                    mObj.Save(True)
                ElseIf (mObj.DataIOMethod = BLData60.ZENLETECEnumData.ZENLETECDatabeseIOMethod.EntityFramework) Then
                    mObj.Save()
                End If
            Loop
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Chosen for non-Integer arguments, and looks up by key. A missing key or a failed cast shows
    ''' a message and returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BSNguoiDung
        Get
            Try
                Item = mCol.Item(vntIndexKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' An Integer argument binds here and reads by sorted position rather than by key. So col(0) is
    ''' the entry with the smallest key, and an integer key must be passed as Object to reach the
    ''' key lookup.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BSNguoiDung
        Get
            Try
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

    Public Function GetEnumerator() As System.Collections.IEnumerator _
   Implements System.Collections.IEnumerable.GetEnumerator
        ' Yields the users themselves in key order, which lets For Each over this collection see
        ' BSNguoiDung values rather than key/value pairs.
        GetEnumerator = mCol.Values.GetEnumerator
    End Function
    Public Sub Remove(ByRef mObj As BSNguoiDung)
        ' Looks up the key mObj.Count. It matches users added by the one-argument Add, and an
        ' absent key leaves the list unchanged.
        mCol.Remove(mObj.Count)
    End Sub
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub New()
        MyBase.New()
        TableName = "BS_DMUC_NguoiDung"
    End Sub
    ''' <summary>
    ''' The default table is assigned first and then replaced, so the resulting TableName is always
    ''' Table.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        TableName = "BS_DMUC_NguoiDung"
        TableName = Table
    End Sub
    ''' <summary>
    ''' Opens the user form modally for a new user that carries this collection's table. The form
    ''' gets this collection and a freshly loaded group list. The result is True only when the
    ''' dialog closes with OK, and False on cancel or on any exception.
    ''' </summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frmNhom As New frmNguoiDung
        Try
            With frmNhom
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .mObject = New BSNguoiDung(TableName)
                ' The object is bound to the form's controls before PrepareControls and ShowObject
                ' run, and ShowDialog comes last.
                .mObject.SetControlToObject(frmNhom)
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                ' The groups the form's combo offers, from this list's connection.
                .ColNhom = IIf(mvarTableNameNhom Is Nothing, New BSColNhom, New BSColNhom(mvarTableNameNhom))
                .ColNhom.DBWork = DBWork
                .ColNhom.DataIOMethod = DataIOMethod
                .ColNhom.LoadAll()
                .PrepareControls()
                .mObject.ShowObject()
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    .InputData = True
                Else
                    .InputData = False
                End If

            End With
            InputData = frmNhom.InputData
            frmNhom.Dispose()
            frmNhom = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function
    ''' <summary>
    ''' The sorter is removed so that rows keep the order they are added in, which is the
    ''' collection's key order. Each user then writes its own row.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If (Lv IsNot Nothing) Then
            Lv.ListViewItemSorter = Nothing
        End If
        ' The optional first row is a bold "Add New..." entry with one empty sub-item per column.
        ' Its tag, ZENLETEC_ADD_NEW, marks it so it can be told apart from user rows.
        If (AddItem) Then
            Dim mLvItem As New ListViewItem
            mLvItem.Text = "Add New..."
            mLvItem.Tag = "ZENLETEC_ADD_NEW"
            Lv.Items.Add(mLvItem)
            Dim nCol As Integer
            For nCol = 1 To Lv.Columns.Count
                mLvItem.SubItems.Add("")
            Next nCol
            mLvItem.Font = New Font(mLvItem.Font, mLvItem.Font.Style Or FontStyle.Bold)
        End If
        Dim mNhom As BSNguoiDung
        For Each mNhom In Me.mCol.Values
            mNhom.ShowToListView(Lv)
        Next mNhom
        Return True
    End Function
    ''' <summary>
    ''' The combo holds the user objects themselves, so each entry's text comes from the object's
    ''' ToString, and SelectedItem gives back a BSNguoiDung.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            cbShow.Items.Clear()
            Dim mNhom As BSNguoiDung
            For Each mNhom In Me.mCol.Values
                cbShow.Items.Add(mNhom)
                mNhom = Nothing
            Next
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Sub RemoveAll()
        Me.mCol.Clear()
    End Sub
    ''' <summary>
    ''' Passes IsAccess straight to every user's Save, without checking DataIOMethod as the
    ''' parameterless Save does. The first exception stops the loop and returns False.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            For Each mObj As BSNguoiDung In Me
                mObj.Save(IsAccess)
            Next
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            ' The values are copied first because Remove changes mCol, and changing a SortedList
            ' while enumerating it directly would throw. Each entry is removed through
            ' Remove(mObj), meaning by its Count key.
            For Each mObj As BSNguoiDung In New ArrayList(Me.mCol.Values)
                mObj.Delete(IsAccess)
                Me.Remove(mObj)
            Next
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Opens the user list window without waiting, as an MDI child when a parent is given. True
    ''' therefore means only that the window was shown, not that any data changed.
    ''' </summary>
    Public Overridable Function UpdateData(ByRef mObjLogin As BSNguoiDung, ByRef mColNhom As BSColNhom, Optional ByRef frmMDI As Form = Nothing) As Boolean
        Try
            Dim frm As New frmListviewBS
            If (frmMDI IsNot Nothing) Then
                frm.MdiParent = frmMDI
            End If
            frm.TypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassNguoiDung
            frm.mColNhom = mColNhom
            frm.mColNguoiDung = Me
            frm.UserLogin = mObjLogin
            frm.ShowCollectionToListview(True)
            frm.Show()
            frm = Nothing
            UpdateData = True
        Catch exp As Exception
            MessageBox.Show(exp.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overridable Overloads Function LoadByNhom(ByRef Nhom As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim mCommand As New OleDbCommand
        Dim mStoreName As String
        Try
            mStoreName = TableName & "_Load_ByNhom"
            mCommand.CommandText = mStoreName
            mCommand.Connection = ACCWork
            mCommand.Parameters.AddWithValue("@mvarNhom", Nhom)
            mCommand.CommandType = CommandType.StoredProcedure
            Dim mDataReader As OleDbDataReader = mCommand.ExecuteReader
            Dim mAr As ArrayList = New ArrayList
            Dim mRow() As Object
            Do While mDataReader.Read
                ReDim mRow(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mRow)
                mAr.Add(mRow)
                mRow = Nothing

            Loop
            mDataReader.Close()
            Dim obj As Object
            Dim mObj As BSNguoiDung
            For Each obj In mAr
                If Not GetObject(mObj, obj, True) Then Continue For
                Add(mObj)
                mObj = Nothing
            Next obj
            mCommand = Nothing
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' SQL Server version of LoadByNhom. It buffers rows the same way and builds each user with the
    ''' full GetObject, so decryption applies when IsCrytoUserName is set.
    ''' </summary>
    Public Overridable Overloads Function LoadByNhom(ByRef Nhom As Integer) As Boolean
        Dim mCommand As New SqlCommand
        Dim mStoreName As String
        Try
            mStoreName = TableName & "_Load_ByNhom"
            mCommand.CommandText = mStoreName
            mCommand.Connection = DBWork
            mCommand.Parameters.AddWithValue("@mvarNhom", Nhom)
            mCommand.CommandType = CommandType.StoredProcedure
            Dim mDataReader As SqlDataReader = mCommand.ExecuteReader
            Dim mAr As ArrayList = New ArrayList
            Dim mRow() As Object
            Do While mDataReader.Read
                ReDim mRow(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mRow)
                mAr.Add(mRow)
                mRow = Nothing
            Loop
            mDataReader.Close()
            Dim obj As Object
            Dim mObj As BSNguoiDung
            For Each obj In mAr
                If Not GetObject(mObj, obj) Then Continue For
                Add(mObj)
                mObj = Nothing
            Next obj
            mCommand = Nothing
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


End Class
