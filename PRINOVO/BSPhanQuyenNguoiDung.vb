' Holds one link between a user (BSNguoiDung) and a role (BLMaTenParent on BS_DMUC_Quyen) and
' moves it between a form, list views and the database. Database work runs stored procedures whose
' names are TableName plus a suffix such as _Load or _Insert, in two parallel forms: SqlClient
' over DBWork, and OleDb over ACCWork through the overloads that take IsAccess. Load reads the
' three IDs first and then asks the parent and role objects to load themselves on the same
' connection; Save inserts when ID is 0 and updates otherwise, keeping the new ID. On the form
' side, SetControlToObject must run before ResetControls or ShowObject, because those use the
' controls it binds. Most methods catch their own exceptions, show them in a message box titled
' Title and report failure through their Boolean result.
Imports BLData60
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class BSPhanQuyenNguoiDung
    Inherits BLData60.ZENLETECBaseDataClass

    Public Enum TypeStatusControls
        ShowOnly = 1
        EnableAfterSave = 2
    End Enum

    ''' <summary>
    ''' Shared by all instances: each constructor adds one and stores the result in mvarCountMe, so
    ''' the third object created in the process reports Count = 3. Nothing shown here ever lowers
    ''' it.
    ''' </summary>
    Private Shared mintCount As Integer
    Private mvarReportFileName As String
    Private mvarCountMe As Integer

    Private WithEvents cmdOK As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents cmdNone As System.Windows.Forms.Button
    Private WithEvents cmdPrint As System.Windows.Forms.Button
    Private WithEvents cboQuyen As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' An ID of 0 marks a link that is not yet stored: Save then inserts, Delete returns True
    ''' without touching the database, and ShowObject disables the print button.
    ''' </summary>
    Private mvarID As Int32
    ''' <summary>
    ''' Both constructors create this and mvarQuyen, so Load, Save and the list view methods can use
    ''' their members without a Nothing check.
    ''' </summary>
    Private mvarParent As BSNguoiDung
    Private mvarQuyen As BLData60.BLMaTenParent

    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property

    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    Public Property ID() As Int32
        Get
            ID = mvarID
        End Get
        Set(ByVal value As Int32)
            mvarID = value
        End Set
    End Property

    Public Property Parent() As BSNguoiDung
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarParent = Value
        End Set
    End Property

    Public Property Quyen() As BLData60.BLMaTenParent
        Get
            Quyen = mvarQuyen
        End Get
        Set(ByVal Value As BLData60.BLMaTenParent)
            mvarQuyen = Value
        End Set
    End Property

    Function Show(Optional ByRef frmCaption As String = "") As Boolean

    End Function

    ''' <summary>
    ''' mForm is late bound, so the form must expose members with exactly these names; a missing one
    ''' fails only at run time, and the exception is shown and turned into False.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            cboQuyen = mForm.cboQuyen
            cmdOK = mForm.cmdOK
            cmdCancel = mForm.cmdCancel
            cmdNone = mForm.cmdNone
            cmdPrint = mForm.cmdPrint
            SetControlToObject = True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            SetControlToObject = False
        End Try
    End Function

    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            ' Needs the controls bound by SetControlToObject; if cboQuyen is still Nothing, the
            ' exception is caught and the result is False. Only the role is replaced, while ID and
            ' Parent keep their values.
            cboQuyen.Text = ""
            Quyen = New BLData60.BLMaTenParent()
            ResetControls = True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            ResetControls = False
        End Try
    End Function

    Friend Function ShowObject() As Boolean
        Try
            ' FindStringExact matches the role name against the combo items and returns -1 when
            ' none matches, so setting SelectedIndex to that result clears the selection.
            cboQuyen.SelectedIndex = cboQuyen.FindStringExact(mvarQuyen.Ten)
            ' Printing is offered only for a stored link. For example, after an insert Save sets
            ' ID to the new key, and the next ShowObject enables the button.
            If ID = 0 Then
                Me.cmdPrint.Enabled = False
            Else
                Me.cmdPrint.Enabled = True
            End If
            ShowObject = True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            ShowObject = False
        End Try
    End Function

    Friend Function TakeObject() As Boolean
        Try
            TakeObject = True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Load() As Boolean
        Dim objCommand As New System.Data.SqlClient.SqlCommand
        Dim SQLcommand As String

        Try
            ' With the default table this runs BS_DMUC_QuyenNguoiDung_Load, passing the current ID
            ' as @mvarID.
            SQLcommand = TableName & "_Load"
            objCommand.CommandText = SQLcommand
            objCommand.Connection = DBWork
            objCommand.Parameters.AddWithValue("@mvarID", mvarID)
            objCommand.CommandType = CommandType.StoredProcedure
            Dim Reader As SqlClient.SqlDataReader
            Reader = objCommand.ExecuteReader()
            ' Only the first row is read. If none comes back, ID and both child IDs keep their old
            ' values and the child loads below still run.
            If Reader.Read() Then
                ' Columns are taken by position: 0 is the link ID, 1 the user ID and 2 the role
                ' ID, and a database NULL becomes 0.
                mvarID = IIf(Reader.IsDBNull(0), 0, Reader.GetValue(0))
                mvarParent.ID = IIf(Reader.IsDBNull(1), 0, Reader.GetValue(1))
                mvarQuyen.ID = IIf(Reader.IsDBNull(2), 0, Reader.GetValue(2))
            End If
            ' The reader is closed before the child loads because they reuse the same connection,
            ' which cannot run another command while a reader is still open on it.
            Reader.Close()

            ' Each child gets this object's connection and DataIOMethod before its Load, so both
            ' are read through the same database as the link.
            mvarParent.DBWork = DBWork
            mvarParent.DataIOMethod = DataIOMethod
            mvarParent.Load()
            mvarQuyen.DBWork = DBWork
            mvarQuyen.DataIOMethod = DataIOMethod
            mvarQuyen.Load()
            objCommand = Nothing
            Load = True
        Catch ex As System.Exception
            Load = False
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The value of IsAccess is never read; choosing this overload is what selects the OleDb path
    ''' over ACCWork.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim objCommand As New System.Data.OleDb.OleDbCommand
        Dim SQLcommand As String

        Try
            SQLcommand = TableName & "_Load"
            objCommand.CommandText = SQLcommand
            objCommand.Connection = ACCWork
            objCommand.Parameters.AddWithValue("@mvarID", mvarID)
            objCommand.CommandType = CommandType.StoredProcedure
            Dim Reader As System.Data.OleDb.OleDbDataReader
            Reader = objCommand.ExecuteReader()
            If Reader.Read() Then
                mvarID = IIf(Reader.IsDBNull(0), 0, Reader.GetValue(0))
                mvarParent.ID = IIf(Reader.IsDBNull(1), 0, Reader.GetValue(1))
                mvarQuyen.ID = IIf(Reader.IsDBNull(2), 0, Reader.GetValue(2))
            End If
            Reader.Close()

            mvarParent.ACCWork = ACCWork
            mvarParent.DataIOMethod = DataIOMethod
            mvarParent.Load(True)
            mvarQuyen.ACCWork = ACCWork
            mvarQuyen.DataIOMethod = DataIOMethod
            mvarQuyen.Load(True)
            objCommand = Nothing
            Load = True
        Catch ex As System.Exception
            Load = False
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Save() As Boolean
        Dim objCommand As New System.Data.SqlClient.SqlCommand

        If mvarID = 0 Then
            objCommand.CommandText = TableName & "_Insert"
            objCommand.Parameters.AddWithValue("@mvarID", mvarID)
            ' On insert @mvarID is an output parameter, so the procedure writes the new key back
            ' into it.
            objCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            objCommand.Parameters.AddWithValue("@mvarID", mvarID)
            objCommand.CommandText = TableName & "_Update"
        End If
        objCommand.Connection = DBWork
        objCommand.CommandType = CommandType.StoredProcedure

        objCommand.Parameters.AddWithValue("@mvarParent", mvarParent.ID)
        objCommand.Parameters.AddWithValue("@mvarQuyen", mvarQuyen.ID)

        Try
            objCommand.ExecuteNonQuery()
            ' ID is still 0 only after an insert, so this reads the key the procedure returned.
            ' For example, if the insert creates row 57, ID becomes 57 and a later Save runs the
            ' update.
            If mvarID = 0 Then mvarID = objCommand.Parameters.Item("@mvarID").Value
            Save = True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Save = False
        End Try
        objCommand = Nothing
    End Function

    ''' <summary>
    ''' OleDb binds parameters by position rather than by name, so the order they are added here
    ''' must match the procedure's parameter order: insert sends user and role only, and update
    ''' sends ID, user, role.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim objCommand As New System.Data.OleDb.OleDbCommand

        If mvarID = 0 Then
            objCommand.CommandText = TableName & "_Insert"
        Else
            objCommand.Parameters.AddWithValue("@mvarID", mvarID)
            objCommand.CommandText = TableName & "_Update"
        End If
        objCommand.Connection = ACCWork
        objCommand.CommandType = CommandType.StoredProcedure

        objCommand.Parameters.AddWithValue("@mvarParent", mvarParent.ID)
        objCommand.Parameters.AddWithValue("@mvarQuyen", mvarQuyen.ID)

        Try
            objCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                'Get last ID from Web Database
                Dim objWebCommand As New System.Data.OleDb.OleDbCommand
                objWebCommand.Connection = ACCWork
                ' The insert sends no output parameter, so the new key is read back with
                ' @@IDENTITY on the same connection straight after it.
                objWebCommand.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = objWebCommand.ExecuteScalar()
                    objWebCommand = Nothing
                Catch ex As System.Exception
                    objWebCommand = Nothing
                    ' If this read fails, the message is shown but Save still returns True, and
                    ' mvarID stays 0.
                    System.Windows.Forms.MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                End Try
            End If
            Save = True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Save = False
        End Try
        objCommand = Nothing
    End Function

    ''' <summary>
    ''' Uses the default table BS_DMUC_QuyenNguoiDung and a role object bound to BS_DMUC_Quyen.
    ''' </summary>
    Sub New()
        mintCount = mintCount + 1
        mvarCountMe = mintCount
        mvarParent = New BSNguoiDung()
        mvarQuyen = New BLData60.BLMaTenParent("BS_DMUC_Quyen")
        TableName = "BS_DMUC_QuyenNguoiDung"
    End Sub

    Sub New(ByVal Table As String)
        mintCount = mintCount + 1
        mvarCountMe = mintCount
        mvarParent = New BSNguoiDung()
        mvarQuyen = New BLData60.BLMaTenParent("BS_DMUC_Quyen")
        TableName = "BS_DMUC_QuyenNguoiDung"
        ' The table name passed in replaces the default, so New("X") makes Load call X_Load and
        ' Save call X_Insert or X_Update.
        TableName = Table
    End Sub

    ''' <summary>
    ''' Given a ListView, this appends a new row; given a ListViewItem, it rewrites that row in its
    ''' own list. The column count picks the layout, and any count other than 1, 2 or 3 writes no
    ''' text.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Try
            Dim objItem As ListViewItem
            Dim objLv As ListView
            Dim i As Integer
            If TypeOf (Lv) Is ListView Then
                objLv = CType(Lv, ListView)
                objItem = objLv.Items.Add("")
                ' The new item already has one subitem holding its Text, and this loop adds one
                ' per column. With 3 columns the item has 4 subitems, so indices 1 and 2 used
                ' below exist.
                For i = 1 To objLv.Columns.Count
                    objItem.SubItems.Add("")
                Next
            Else
                objItem = CType(Lv, ListViewItem)
                objLv = objItem.ListView
            End If
            With objItem
                ' Tag keeps this object, so a caller can get the link back from a selected row.
                .Tag = Me
                Select Case objLv.Columns.Count
                    Case 1
                        .Text = mvarParent.UserName
                    Case 2
                        .Text = mvarParent.UserName
                        .SubItems(1).Text = mvarQuyen.Ten
                    Case 3
                        ' With three columns the row shows user name, user description and role
                        ' name.
                        .Text = mvarParent.UserName
                        .SubItems(1).Text = mvarParent.Description
                        .SubItems(2).Text = mvarQuyen.Ten
                End Select
            End With
            objItem = Nothing
            objLv = Nothing
            Return True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' With a ListView, this rewrites the existing row at nPos and adds no subitems, so that row
    ''' must already have enough of them. A bad index throws; the exception is caught and the result
    ''' is False.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            Dim objItem As ListViewItem
            Dim objLv As ListView
            If TypeOf (Lv) Is ListView Then
                objLv = CType(Lv, ListView)
                objItem = objLv.Items.Item(nPos)
            Else
                objItem = CType(Lv, ListViewItem)
                objLv = objItem.ListView
            End If
            With objItem
                .Tag = Me
                Select Case objLv.Columns.Count
                    Case 1
                        .Text = mvarParent.UserName
                    Case 2
                        .Text = mvarParent.UserName
                        .SubItems(1).Text = mvarQuyen.Ten
                    Case 3
                        .Text = mvarParent.UserName
                        .SubItems(1).Text = mvarParent.Description
                        .SubItems(2).Text = mvarQuyen.Ten
                End Select
            End With
            objItem = Nothing
            objLv = Nothing
            Return True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same row handling as ShowToListView, but the columns centre on the role: one column shows
    ''' the role name, two show code and name, and three put the user name before them.
    ''' </summary>
    Public Function ShowToListViewQuyen(ByRef Lv As Object) As Boolean
        Try
            Dim objItem As ListViewItem
            Dim objLv As ListView
            Dim i As Integer
            If TypeOf (Lv) Is ListView Then
                objLv = CType(Lv, ListView)
                objItem = objLv.Items.Add("")
                For i = 1 To objLv.Columns.Count
                    objItem.SubItems.Add("")
                Next
            Else
                objItem = CType(Lv, ListViewItem)
                objLv = objItem.ListView
            End If
            With objItem
                .Tag = Me
                Select Case objLv.Columns.Count
                    Case 1
                        .Text = mvarQuyen.Ten
                    Case 2
                        .Text = mvarQuyen.Ma
                        .SubItems(1).Text = mvarQuyen.Ten
                    Case 3
                        .Text = mvarParent.UserName

                        .SubItems(1).Text = mvarQuyen.Ma
                        .SubItems(2).Text = mvarQuyen.Ten
                End Select
            End With
            objItem = Nothing
            objLv = Nothing
            Return True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rewrites an existing row with the role-centred layout of ShowToListViewQuyen; nPos must be a
    ''' valid index in the given ListView.
    ''' </summary>
    Public Function ShowToListViewQuyen(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            Dim objItem As ListViewItem
            Dim objLv As ListView
            If TypeOf (Lv) Is ListView Then
                objLv = CType(Lv, ListView)
                objItem = objLv.Items.Item(nPos)
            Else
                objItem = CType(Lv, ListViewItem)
                objLv = objItem.ListView
            End If
            With objItem
                .Tag = Me
                Select Case objLv.Columns.Count
                    Case 1
                        .Text = mvarQuyen.Ten
                    Case 2
                        .Text = mvarQuyen.Ma
                        .SubItems(1).Text = mvarQuyen.Ten
                    Case 3
                        .Text = mvarParent.UserName
                        .SubItems(1).Text = mvarQuyen.Ma
                        .SubItems(2).Text = mvarQuyen.Ten
                End Select
            End With
            objItem = Nothing
            objLv = Nothing
            Return True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BSPhanQuyenNguoiDung
        Try
            ' The copy keeps this object's table name, so its Save runs the same procedures.
            Copy = New BSPhanQuyenNguoiDung(TableName)
            Copy.Parent = mvarParent
            Copy.Quyen = mvarQuyen
            Copy.ReportFileName = mvarReportFileName
            Copy.Title = Title
            Copy.DBWork = DBWork
            Copy.ACCWork = ACCWork
            Copy.DataIOMethod = DataIOMethod
            ' Setting ID to 0 makes the copy's Save insert a new row rather than update the
            ' source's row.
            Copy.ID = 0
            ' The copy is stored only when IsSave is True, and IsAccess picks the OleDb path. For
            ' example, Copy(False, True) runs Save() over DBWork, and the copy's ID becomes the
            ' new key.
            If IsSave Then
                If Not IsAccess Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch ex As System.Exception
            ' After an exception the message is shown, and the function returns whatever Copy held
            ' at that point, which is Nothing if the constructor itself failed.
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
        Dim objCommand As New System.Data.SqlClient.SqlCommand
        Dim objWebCommand As System.Data.SqlClient.SqlCommand
        ' An unsaved link has no row to remove, so the result is True and no procedure runs.
        If mvarID = 0 Then Return True
        objWebCommand = New System.Data.SqlClient.SqlCommand
        objWebCommand.CommandText = TableName & "_Delete"
        objWebCommand.Connection = DBWork
        objWebCommand.CommandType = CommandType.StoredProcedure
        objWebCommand.Parameters.AddWithValue("@mvarID", mvarID)

        Try
            ' When the procedure fails, the message is shown and the result keeps the Boolean
            ' default of False.
            objWebCommand.ExecuteNonQuery()
            Delete = True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
        objCommand = Nothing
    End Function

    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim objCommand As New System.Data.OleDb.OleDbCommand
        Dim objWebCommand As System.Data.OleDb.OleDbCommand
        If mvarID = 0 Then Return True
        objWebCommand = New System.Data.OleDb.OleDbCommand
        objWebCommand.CommandText = TableName & "_Delete"
        objWebCommand.Connection = ACCWork
        objWebCommand.CommandType = CommandType.StoredProcedure
        objWebCommand.Parameters.AddWithValue("@mvarID", mvarID)

        Try
            objWebCommand.ExecuteNonQuery()
            Delete = True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Delete = False
        End Try
        objCommand = Nothing
    End Function


    Public Function DeleteByParent() As Boolean
        Dim objCommand As New System.Data.SqlClient.SqlCommand
        Dim objWebCommand As System.Data.SqlClient.SqlCommand
        ' A parent with ID 0 has no stored links, so there is nothing to delete.
        If mvarParent.ID = 0 Then Return True
        objWebCommand = New System.Data.SqlClient.SqlCommand
        ' With the default table this runs BS_DMUC_QuyenNguoiDung_Delete_ByParent, keyed only on
        ' the user ID, so this object's own ID and role play no part.
        objWebCommand.CommandText = TableName & "_Delete_ByParent"
        objWebCommand.Connection = DBWork
        objWebCommand.CommandType = CommandType.StoredProcedure
        objWebCommand.Parameters.AddWithValue("@mvarParent", mvarParent.ID)

        Try
            objWebCommand.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
        objCommand = Nothing
    End Function

    Public Function DeleteByParentQuyen() As Boolean
        Dim objCommand As New System.Data.SqlClient.SqlCommand
        Dim objWebCommand As System.Data.SqlClient.SqlCommand
        ' This removes only the links that match both the user and the role. As with
        ' DeleteByParent, a parent with ID 0 returns True without running the procedure.
        If mvarParent.ID = 0 Then Return True
        objWebCommand = New System.Data.SqlClient.SqlCommand
        objWebCommand.CommandText = TableName & "_Delete_ByParentQuyen"
        objWebCommand.Connection = DBWork
        objWebCommand.CommandType = CommandType.StoredProcedure
        objWebCommand.Parameters.AddWithValue("@mvarParent", mvarParent.ID)
        ' The role ID is sent as it stands; a role ID of 0 is not checked here the way the parent
        ' ID is.
        objWebCommand.Parameters.AddWithValue("@mvarQuyen", mvarQuyen.ID)

        Try
            objWebCommand.ExecuteNonQuery()
            DeleteByParentQuyen = True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
        objCommand = Nothing
    End Function

    ''' <summary>
    ''' This is the Access variant. It removes every link of mvarParent.ID through ACCWork and
    ''' returns True early when the parent's ID is 0.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim objCommand As New System.Data.OleDb.OleDbCommand
        Dim objWebCommand As System.Data.OleDb.OleDbCommand
        If mvarParent.ID = 0 Then Return True
        objWebCommand = New System.Data.OleDb.OleDbCommand
        objWebCommand.CommandText = TableName & "_Delete_ByParent"
        objWebCommand.Connection = ACCWork
        objWebCommand.CommandType = CommandType.StoredProcedure
        objWebCommand.Parameters.AddWithValue("@mvarParent", mvarParent.ID)

        Try
            objWebCommand.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            ' Unlike the SqlClient DeleteByParent, this variant sets False on failure itself
            ' instead of relying on the function's default value.
            DeleteByParent = False
        End Try
        objCommand = Nothing
    End Function

End Class
