' Holds one group record (ID, code, name, description and an integer level) and moves it between a
' database, a dialog form and ListView rows. Database work goes through stored procedures whose
' names are TableName plus a suffix such as _Load, _Insert, _Update or _Delete. Each operation has
' a SQL Server overload that uses DBWork and an IsAccess overload that uses ACCWork through OleDb.
' Show binds this object's WithEvents fields to the controls of a frmNhom, fills them with
' ShowObject and, on OK, copies the edits back with TakeObject; it does not save anything itself.
' Errors are caught and shown in a message box rather than rethrown, and the Boolean result
' reports success.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms
Imports BLData60
Imports BLData60.BNHDataLibrary
''' <summary>
''' Overrides Load, Save and Delete in both a SqlClient form and an OleDb form, choosing the OleDb
''' form through an extra IsAccess argument whose value is never read.
''' </summary>
Public Class BSNhom
    Inherits BNHBaseDataClass
    ''' <summary>
    ''' These fields stay Nothing until SetControlToObject points them at a form's controls, so
    ''' ShowObject, TakeObject and ResetControls fail before that call. The handlers declared
    ''' further down also attach to whichever controls were bound last.
    ''' </summary>
    Private WithEvents cmdOK As Button
    Private WithEvents cmdCancel As Button
    Private WithEvents cmdNone As Button
    Private WithEvents cmdPrint As Button
    Private WithEvents txtGroupCode As TextBox
    Private WithEvents txtGroupName As TextBox
    Private WithEvents txtDescription As TextBox
    Private WithEvents txtCapDo As TextBox

    ''' <summary>
    ''' Shared by every instance, this counter rises by one in each constructor; it is never
    ''' reduced, so each object's Count stays distinct for the life of the process.
    ''' </summary>
    Private Shared mintCount As Integer
    Private mvarID As Integer '//local copy
    Private mvarGroupName As String '//local copy
    Private mvarDescription As String '//local copy
    Private mvarCapDo As Integer

    ''' <summary>
    ''' Created in each constructor, this rights collection is filled lazily by LoadRight and keyed
    ''' by this group's ID.
    ''' </summary>
    Private mvarRights As BSColPhanQuyenNguoiDung
    Private mvarReportFileName As String '//local copy
    Private mvarGroupCode As String '//local copy
    Private mvarIsLoadedRights As Boolean '//Quyen da duoc nap
    ''' <summary>
    ''' This per-instance number comes from mintCount at construction, for example 3 for the third
    ''' object built, and Copy sets it explicitly.
    ''' </summary>
    Private mvarCountMe As Integer '//local copy
    Private mvarAddToSQLServer As Boolean '//local copy
    '================================================================================================================
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property
    '================================================================================================================
    Public Property GroupCode() As String
        Get
            GroupCode = mvarGroupCode
        End Get
        Set(ByVal Value As String)
            mvarGroupCode = Value
        End Set
    End Property
    '================================================================================================================
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    '================================================================================================================
    Public Property AddToSQLServer() As Boolean
        Get
            AddToSQLServer = mvarAddToSQLServer
        End Get
        Set(ByVal Value As Boolean)
            mvarAddToSQLServer = Value
        End Set
    End Property
    '================================================================================================================
    Public Property Rights() As BSColPhanQuyenNguoiDung
        Get
            Rights = mvarRights
        End Get
        Set(ByVal Value As BSColPhanQuyenNguoiDung)
            mvarRights = Value
        End Set
    End Property
    '=================================================================================================================
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Public Property GroupName() As String
        Get
            GroupName = mvarGroupName
        End Get
        Set(ByVal Value As String)
            mvarGroupName = Value
        End Set
    End Property
    Public Property Description() As String
        Get
            Description = mvarDescription
        End Get
        Set(ByVal Value As String)
            mvarDescription = Value
        End Set
    End Property
    Public Property CapDo() As Integer
        Get
            CapDo = mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property
    ''' <summary>
    ''' Runs the edit dialog: the steps must run in this order because ShowObject writes into
    ''' controls that SetControlToObject has just bound. PrepareControls on the form runs in
    ''' between. Returns True only when the dialog closes with OK, after TakeObject has copied the
    ''' edited text back into the fields. The caller must still call Save to persist the changes.
    ''' </summary>
    Public Function Show(Optional ByRef frmCaption As String = "") As Boolean
        Dim mForm As New frmNhom
        Try
209:        With mForm
                ' A blank or whitespace-only caption keeps the form's own title.
                If Trim(frmCaption) <> "" Then .Text = frmCaption

230:            .mObject = Me
                SetControlToObject(mForm)
240:            .PrepareControls()
                ShowObject()

248:            .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    TakeObject()
                    Show = True
                Else
                    Show = False
                End If
            End With
            mForm.Dispose()
            mForm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try
    End Function
    '================================================================================================================
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            txtGroupCode = mForm.txtGroupCode
            txtGroupName = mForm.txtGroupName
            txtDescription = mForm.txtDescription
            txtCapDo = mForm.txtCapDo
            cmdOK = mForm.cmdOK
            cmdCancel = mForm.cmdCancel
            cmdNone = mForm.cmdNone
            cmdPrint = mForm.cmdPrint
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    '================================================================================================================
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            txtGroupCode.Text = ""
            txtGroupName.Text = ""
            txtDescription.Text = ""
            txtCapDo.Text = "0"
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    '================================================================================================================

    Friend Function ShowObject() As Boolean
        Try
            txtGroupCode.Text = mvarGroupCode

            txtGroupName.Text = mvarGroupName

            txtDescription.Text = mvarDescription

            ' A nonzero level is shown with digit grouping, so 1500 appears as "1,500" under a
            ' culture that groups with commas. Zero is shown as "0" rather than as an empty
            ' string, because the "###,###" format yields an empty string for zero.
            txtCapDo.Text = IIf(mvarCapDo <> 0, mvarCapDo.ToString("###,###"), 0)

            ' A record with ID 0 has not been stored yet, so printing is disabled. The button is
            ' never re-enabled here.
            If ID = 0 Then
                cmdPrint.Enabled = False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    '================================================================================================================

    Friend Function TakeObject() As Boolean
        Try
            mvarGroupCode = txtGroupCode.Text.Trim

            mvarGroupName = txtGroupName.Text.Trim

            mvarDescription = txtDescription.Text.Trim

            ' CInt parses using the current culture. If the text cannot be converted, the
            ' exception is shown, the remaining fields are left unchanged, and the function
            ' returns the default False.
            mvarCapDo = If(txtCapDo.Text.Trim <> "", CInt(txtCapDo.Text.Trim), 0)

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '================================================================================================================
    Public Overloads Overrides Function Load() As Boolean
        Dim DRead As SqlDataReader
        Dim Com As New SqlCommand
        Dim strSQL As String
        Try
            strSQL = TableName + "_Load"
360:        Com.CommandText = strSQL
            Com.Connection = DBWork
            Com.Parameters.AddWithValue("@mvarID", mvarID)
            Com.CommandType = CommandType.StoredProcedure
375:        DRead = Com.ExecuteReader

            ' If no row matches, every field keeps its earlier value and the method still returns
            ' True.
            If DRead.Read Then
                ' Each IIf replaces a database NULL with 0 or an empty string, so the fields never
                ' hold DBNull.
                mvarID = IIf(DRead.IsDBNull(0), 0, DRead.GetValue(0))
                mvarGroupName = IIf(DRead.IsDBNull(1), "", DRead.GetValue(1))
                mvarDescription = IIf(DRead.IsDBNull(2), "", DRead.GetValue(2))
                mvarCapDo = IIf(DRead.IsDBNull(3), 0, DRead.GetValue(3))
                mvarGroupCode = IIf(DRead.IsDBNull(4), "", DRead.GetValue(4))
            End If
            DRead.Close()
            Com = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    '================================================================================================================

    Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim DRead As OleDbDataReader
        Dim Com As New OleDbCommand
        Dim strSQL As String
        Try
            strSQL = TableName + "_Load"
360:        Com.CommandText = strSQL
            Com.Connection = ACCWork
            Com.Parameters.AddWithValue("@mvarID", mvarID)
            Com.CommandType = CommandType.StoredProcedure
375:        DRead = Com.ExecuteReader

            If DRead.Read Then
                mvarID = IIf(DRead.IsDBNull(0), 0, DRead.GetValue(0))
                mvarGroupName = IIf(DRead.IsDBNull(1), "", DRead.GetValue(1))
                mvarDescription = IIf(DRead.IsDBNull(2), "", DRead.GetValue(2))
                mvarCapDo = IIf(DRead.IsDBNull(3), 0, DRead.GetValue(3))
                mvarGroupCode = IIf(DRead.IsDBNull(4), "", DRead.GetValue(4))
            End If
            DRead.Close()
            Com = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    '================================================================================================================
    Public Overridable Overloads Function LoadByGroupCode(ByRef Code As String) As Boolean
        Dim DRead As SqlDataReader
        Dim Com As New SqlCommand
        Dim strSQL As String
        Try
            strSQL = TableName + "_Load_ByGroupCode"
360:        Com.CommandText = strSQL
            Com.Connection = DBWork
            Com.Parameters.AddWithValue("@mvarGroupCode", Code)
            Com.CommandType = CommandType.StoredProcedure

375:        DRead = Com.ExecuteReader
            If DRead.Read Then
                mvarID = IIf(DRead.IsDBNull(0), 0, DRead.GetValue(0))
                mvarGroupName = IIf(DRead.IsDBNull(1), "", DRead.GetValue(1))
                mvarDescription = IIf(DRead.IsDBNull(2), "", DRead.GetValue(2))
                mvarCapDo = IIf(DRead.IsDBNull(3), 0, DRead.GetValue(3))
                mvarGroupCode = IIf(DRead.IsDBNull(4), "", DRead.GetValue(4))
            End If
            DRead.Close()
            Com = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '================================================================================================================
    Public Overridable Overloads Function LoadByGroupCode(ByRef Code As String, ByRef IsAccess As Boolean) As Boolean
        Dim DRead As OleDbDataReader
        Dim Com As New OleDbCommand
        Dim strSQL As String
        Try
            strSQL = TableName + "_Load_ByGroupCode"
360:        Com.CommandText = strSQL
            Com.Connection = ACCWork
            Com.Parameters.AddWithValue("@mvarGroupCode", Code)
            Com.CommandType = CommandType.StoredProcedure

375:        DRead = Com.ExecuteReader
            If DRead.Read Then
                mvarID = IIf(DRead.IsDBNull(0), 0, DRead.GetValue(0))
                mvarGroupName = IIf(DRead.IsDBNull(1), "", DRead.GetValue(1))
                mvarDescription = IIf(DRead.IsDBNull(2), "", DRead.GetValue(2))
                mvarCapDo = IIf(DRead.IsDBNull(3), 0, DRead.GetValue(3))
                mvarGroupCode = IIf(DRead.IsDBNull(4), "", DRead.GetValue(4))
            End If
            DRead.Close()
            Com = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '================================================================================================================
    Public Overloads Overrides Function Save() As Boolean
        Dim Com As New SqlCommand
        If mvarID = 0 Then
            Com.CommandText = TableName & "_Insert"
            Com.Parameters.AddWithValue("@mvarID", mvarID)
            Com.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            Com.Parameters.AddWithValue("@mvarID", mvarID)
            Com.CommandText = TableName & "_Update"
        End If
        Com.Connection = DBWork
        Com.CommandType = CommandType.StoredProcedure

932:    Com.Parameters.AddWithValue("@mvarGroupName", mvarGroupName)
        Com.Parameters.AddWithValue("@mvarDescription", mvarDescription)
        Com.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        Com.Parameters.AddWithValue("@mvarGroupCode", mvarGroupCode)

        Try
            Com.ExecuteNonQuery()
            If mvarID = 0 Then
                mvarID = Com.Parameters("@mvarID").Value
            End If
            Save = True
        Catch E As Exception
            MessageBox.Show(E.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        Com = Nothing
    End Function
    '================================================================================================================
    Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim Com As New OleDbCommand
        If mvarID = 0 Then
            Com.CommandText = TableName & "_Insert"
        Else
            Com.Parameters.AddWithValue("@mvarID", mvarID)
            Com.CommandText = TableName & "_Update"
        End If
        Com.Connection = ACCWork
        Com.CommandType = CommandType.StoredProcedure

932:    Com.Parameters.AddWithValue("@mvarGroupName", mvarGroupName)
        Com.Parameters.AddWithValue("@mvarDescription", mvarDescription)
        Com.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        Com.Parameters.AddWithValue("@mvarGroupCode", mvarGroupCode)

        Try
            Com.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim Com5 As New OleDbCommand
                Com5.Connection = ACCWork
                Com5.CommandText = "SELECT @@IDENTITY "
                ' If reading the new ID fails, the message is shown but Save still returns True,
                ' and mvarID stays 0.
                Try
                    mvarID = CInt(Com5.ExecuteScalar)
                    Com5 = Nothing
                Catch ex As Exception
                    Com5 = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            Save = True
        Catch E As Exception
            MessageBox.Show(E.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        Com = Nothing
    End Function
    ''' <summary>
    ''' Enables OK as soon as any of the four boxes holds non-blank text. Clearing a box afterwards
    ''' does not disable the button again.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGroupCode.TextChanged, txtGroupName.TextChanged, _
    txtCapDo.TextChanged, txtDescription.TextChanged

        If sender.text.trim <> "" Then
            cmdOK.Enabled = True
        End If

    End Sub
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGroupCode.KeyDown, txtGroupName.KeyDown, _
    txtCapDo.KeyDown, txtDescription.KeyDown
        ' Turns Enter into Tab, so the user moves field by field with Enter.
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Gives the focused editable box a yellow background, and txt_UnHilight restores white on
    ''' Leave. Read-only boxes keep their colour. Sender is used late-bound.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGroupCode.GotFocus, txtGroupName.GotFocus, _
    txtCapDo.GotFocus, txtDescription.GotFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGroupCode.Leave, txtGroupName.Leave, _
    txtCapDo.Leave, txtDescription.Leave
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub
    '################################################################################################################
    '####     Constructor / Destructor
    '################################################################################################################
    Public Sub New()
        ' Each new object, including the throwaway one made in Copy, takes the next counter value
        ' as its Count.
        mintCount = mintCount + 1
        mvarCountMe = mintCount

        mvarGroupName = ""
        mvarDescription = ""
        mvarGroupCode = ""

        ' The rights collection is always built for "BS_DMUC_QuyenNhom", whichever constructor is
        ' used. TableName defaults to "BS_DMUC_Nhom", so procedures such as "BS_DMUC_Nhom_Load"
        ' are called.
        mvarRights = New BSColPhanQuyenNguoiDung("BS_DMUC_QuyenNhom")
        TableName = "BS_DMUC_Nhom"
    End Sub
    ''' <summary>
    ''' Lets the caller choose the procedure prefix. For example, New BSNhom("X") makes Save call
    ''' "X_Insert" or "X_Update".
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mintCount = mintCount + 1
        mvarCountMe = mintCount

        mvarGroupName = ""
        mvarDescription = ""
        mvarGroupCode = ""

        mvarRights = New BSColPhanQuyenNguoiDung("BS_DMUC_QuyenNhom")
        TableName = Table
    End Sub

    ''' <summary>
    ''' Cancels any key press in the level box that IsNumber rejects, so such characters never reach
    ''' the text.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCapDo.KeyPress
        If Not IsNumber(e) Then e.Handled = True
    End Sub
    '================================================================================================================
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Dim liNew As ListViewItem
        Dim nTotalFields As Integer
        Dim i As Integer
        Dim obList As ListView
        Try
            If TypeOf (Lv) Is ListView Then
                obList = CType(Lv, ListView)
                ' The new row gets one empty subitem per column on top of its main text, so
                ' indexes 1 to 3 exist when the four-column case below writes them.
                liNew = obList.Items.Add("")
                nTotalFields = obList.Columns.Count()
                For i = 1 To nTotalFields
                    liNew.SubItems.Add("")
                Next
            Else
                liNew = CType(Lv, ListViewItem)
                obList = liNew.ListView
            End If
            With liNew
                .Tag = Me

                ' The number of columns decides how many fields are shown, in the order code,
                ' name, description and level. With no columns or more than four, only Tag is set.
                Select Case obList.Columns.Count
                    Case 1
                        .Text = mvarGroupCode
                    Case 2
                        .Text = mvarGroupCode
                        .SubItems(1).Text = mvarGroupName
                    Case 3
                        .Text = mvarGroupCode
                        .SubItems(1).Text = mvarGroupName
                        .SubItems(2).Text = mvarDescription
                    Case 4
                        .Text = mvarGroupCode
                        .SubItems(1).Text = mvarGroupName
                        .SubItems(2).Text = mvarDescription
                        ' The integer level is written into the text through an implicit
                        ' conversion to String.
                        .SubItems(3).Text = mvarCapDo
                End Select

            End With
            liNew = Nothing
            obList = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the existing row at index nPos without adding subitems. The row must already have
    ''' enough subitems for the column count, or the write fails and is reported.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim liNew As ListViewItem
        Dim obList As ListView
        Try
            If TypeOf (Lv) Is ListView Then
                obList = CType(Lv, ListView)
                liNew = obList.Items(nPos)
            Else
                liNew = CType(Lv, ListViewItem)
                obList = liNew.ListView
            End If
            With liNew
                .Tag = Me

                Select Case obList.Columns.Count
                    Case 1
                        .Text = mvarGroupCode
                    Case 2
                        .Text = mvarGroupCode
                        .SubItems(1).Text = mvarGroupName
                    Case 3
                        .Text = mvarGroupCode
                        .SubItems(1).Text = mvarGroupName
                        .SubItems(2).Text = mvarDescription
                    Case 4
                        .Text = mvarGroupCode
                        .SubItems(1).Text = mvarGroupName
                        .SubItems(2).Text = mvarDescription
                        .SubItems(3).Text = mvarCapDo
                End Select

            End With
            liNew = Nothing
            obList = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Builds a new unsaved record from this one and, when IsSave is True, inserts it through the
    ''' SQL or Access Save.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BSNhom
        Try
            ' This object is created only to take the next counter value; it is then replaced by
            ' the clone.
            Copy = New BSNhom
            ' The copy is another object with this one's values and its own key (Count).
            Dim nCount As Integer = Copy.Count
            ' MemberwiseClone copies fields shallowly, so the clone shares this object's Rights
            ' collection and bound control references. It also inherits the rights-loaded flag.
            Copy = CType(Me.MemberwiseClone(), BSNhom)
            Copy.mvarCountMe = nCount
            ' Resetting ID to 0 makes the following Save run the insert branch and assign the
            ' clone its own ID.
            Copy.ID = 0
            If IsSave = True Then
                If Not IsAccess Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '================================================================================================================
    Public Overloads Overrides Function Delete() As Boolean
        Dim Com As New SqlCommand
        If mvarID = 0 Then Return True

        Com = New SqlCommand
        Com.CommandText = TableName & "_Delete"
        Com.Connection = DBWork
        Com.CommandType = CommandType.StoredProcedure

        Com.Parameters.AddWithValue("@mvarID", mvarID)

        Try
            Com.ExecuteNonQuery()
            Return True

        Catch E As Exception
            MessageBox.Show(E.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Com = Nothing
    End Function
    '================================================================================================================
    Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim Com As New OleDbCommand
        If mvarID = 0 Then Return True

        Com = New OleDbCommand
        Com.CommandText = TableName & "_Delete"
        Com.Connection = ACCWork
        Com.CommandType = CommandType.StoredProcedure

        Com.Parameters.AddWithValue("@mvarID", mvarID)

        Try
            Com.ExecuteNonQuery()
            Return True

        Catch E As Exception
            MessageBox.Show(E.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        Com = Nothing
    End Function
    ''' <summary>
    ''' Loads this group's rights only once. After the first successful call the flag short-circuits
    ''' every later call, even if the ID has changed since.
    ''' </summary>
    Public Function LoadRight() As Boolean
        Try
            If mvarIsLoadedRights Then Return True
            ' The collection gets this object's connection and DataIOMethod before loading, so it
            ' reads from the same database as this record.
            mvarRights.DBWork = DBWork
            mvarRights.DataIOMethod = DataIOMethod
            mvarRights.LoadByParent(mvarID)
            mvarIsLoadedRights = True
            LoadRight = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '================================================================================================================

    Public Overrides Function ToString() As String
        Return Me.mvarGroupName.Trim
    End Function

 End Class
