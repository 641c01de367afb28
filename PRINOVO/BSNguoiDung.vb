Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports BLData60

Public Class BSNguoiDung
    Inherits BNHBaseDataClass
    ''' <summary>
    ''' Shared across all instances; each constructor increments it, so it counts how many objects
    ''' of this class have been built in the process.
    ''' </summary>
    Private Shared mintCount As Integer
    ''' <summary>
    ''' Sequence number given to this instance at construction; Copy overwrites it on the clone so
    ''' the clone keeps the number of the throwaway instance it created.
    ''' </summary>
    Private mvarCountMe As Integer 'local copy
    ''' <summary>
    ''' Read-only per-instance sequence number taken from mvarCountMe; two objects built one after
    ''' the other get consecutive values, for example 5 and 6.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property

    ''' <summary>
    ''' These WithEvents fields start empty and are bound to a form's controls by
    ''' SetControlToObject; the Handles clauses below only fire once that binding is made.
    ''' </summary>
    Private WithEvents cmdOK As Button
    Private WithEvents cmdCancel As Button
    Private WithEvents cmdNone As Button
    Private WithEvents txtUserName As TextBox
    Private WithEvents txtPassword As TextBox
    Private WithEvents txtRetypePass As TextBox
    Private WithEvents txtDescription As TextBox
    Private WithEvents cboNhom As ComboBox
    Private WithEvents txtCapDo As TextBox
    Private WithEvents txtCapDo2 As TextBox
    Private WithEvents chkPOS As CheckBox
    Private WithEvents txtFullName As TextBox
    Public Enum TypeStatusControls
        ShowOnly
        ChangePassword
        ' Showing a user leaves its password read-only.
        [ReadOnly] = ShowOnly
    End Enum

    ''' <summary>
    ''' Holds "1" or "0" in practice: TakeObject writes "1" when chkPOS is checked, and ShowObject
    ''' checks the box only for an exact "1".
    ''' </summary>
    Public Property CheckCode() As String
        Get
            Return mvarCheckCode
        End Get
        Set(ByVal Value As String)
            mvarCheckCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored and sent to the _Insert/_Update procedures as-is; Load reads it from column 6, with a
    ''' null read as 0.
    ''' </summary>
    Public Property OpenTime() As Integer
        Get
            Return mvarOpenTime
        End Get
        Set(ByVal Value As Integer)
            mvarOpenTime = Value
        End Set
    End Property

    ''' <summary>
    ''' True once LoadRight or LoadRight2 has succeeded; both methods set it, and nothing in this
    ''' class clears it.
    ''' </summary>
    Public ReadOnly Property IsLoadedRights() As Boolean
        Get
            Return mvarIsLoadedRights
        End Get
    End Property

    ''' <summary>
    ''' When True, UserName and Description are DES-encrypted before every write and search and
    ''' decrypted after every read, so it must be set before Load, Save, LogIn or CheckUserName.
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
    ''' Fills Rights from the rights table for this user's ID, at most once per object; on an
    ''' exception it shows the message and returns False, leaving the loaded flag unset so a later
    ''' call retries.
    ''' </summary>
    Public Function LoadRight() As Boolean
        Try
            ' LoadRight and LoadRight2 share this flag, so whichever runs first decides what
            ' Rights holds, and the other then returns True without loading.
            If mvarIsLoadedRights Then
                Return True
            End If
            ' The rights collection uses the same connection and IO method as this user, so DBWork
            ' must be set before calling.
            mvarRights.DBWork = Me.DBWork
            mvarRights.DataIOMethod = Me.DataIOMethod
            mvarRights.LoadByParent(mvarID)
            mvarIsLoadedRights = True
            LoadRight = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function


    ''' <summary>
    ''' Same as LoadRight except that the rights are filled by LoadByParent2.
    ''' </summary>
    Public Function LoadRight2() As Boolean
        Try
            If mvarIsLoadedRights Then
                Return True
            End If
            mvarRights.DBWork = Me.DBWork
            mvarRights.DataIOMethod = Me.DataIOMethod
            mvarRights.LoadByParent2(mvarID)
            mvarIsLoadedRights = True
            LoadRight2 = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Forced to True by the getter whenever the IO method is SQL Server; otherwise it keeps
    ''' whatever was last set.
    ''' </summary>
    Private mvarAddToSQLServer As Boolean = False 'local copy

    'quyền sử dụng nhóm này
    Private mvarRights As BSColPhanQuyenNguoiDung 'local copy
    ''' <summary>
    ''' Set through IsCrytoUserName; read by every load, save, login and name check.
    ''' </summary>
    Private mvarIsCrytoUserName As Boolean 'local copy
    ''' <summary>
    ''' Cache flag for the rights list; see LoadRight.
    ''' </summary>
    Private mvarIsLoadedRights As Boolean 'local copy
    ''' <summary>
    ''' Set to a new collection on the rights table by both constructors; CheckRight and GetRight
    ''' scan only what it holds.
    ''' </summary>
    Public Property Rights() As BSColPhanQuyenNguoiDung
        Get
            Return mvarRights
        End Get
        Set(ByVal Value As BSColPhanQuyenNguoiDung)
            mvarRights = Value
        End Set
    End Property


    ''' <summary>
    ''' The getter writes True into the field when DataIOMethod is AdoSqlServer, so after one read
    ''' under SQL Server, a previous False cannot be read back.
    ''' </summary>
    Public Property AddToSQLServer() As Boolean
        Get
            If DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.AdoSqlServer Then
                Me.mvarAddToSQLServer = True

            End If
            Return mvarAddToSQLServer
        End Get
        Set(ByVal Value As Boolean)
            mvarAddToSQLServer = Value
        End Set
    End Property

    'local copy
    Private mvarID As Integer

    Private mvarUserName As String 'local copy
    Private mvarPassword As String 'local copy
    Private mvarFullName As String 'local copy
    Private mvarDescription As String 'local copy
    ''' <summary>
    ''' Only the ID is filled by the load methods; Load and Load(True) then call mvarNhom.Load so
    ''' that GroupName is available to ShowObject and ShowToListView.
    ''' </summary>
    Private mvarNhom As BSNhom     'local copy
    Private mvarCapDo As Integer   'local copy
    Private mvarCapDo2 As Integer   'local copy
    Private mvarOpenTime As Integer
    Private mvarJobTitle As String
    Private mvarCheckCode As String


    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return mvarUserName
        End Get
        Set(ByVal Value As String)
            mvarUserName = Value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return mvarPassword
        End Get
        Set(ByVal Value As String)
            mvarPassword = Value
        End Set
    End Property

    Public Property FullName() As String
        Get
            Return mvarFullName
        End Get
        Set(ByVal Value As String)
            mvarFullName = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mvarDescription
        End Get
        Set(ByVal Value As String)
            mvarDescription = Value
        End Set
    End Property

    Public Property Nhom() As BSNhom
        Get
            Return mvarNhom
        End Get
        Set(ByVal Value As BSNhom)
            mvarNhom = Value
        End Set
    End Property

    Public Property CapDo() As Integer
        Get
            Return mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property

    Public Property CapDo2() As Integer
        Get
            Return mvarCapDo2
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo2 = Value
        End Set
    End Property
    Public Property JobTitle() As String
        Get
            Return mvarJobTitle
        End Get
        Set(ByVal Value As String)
            mvarJobTitle = Value
        End Set
    End Property
    ''' <summary>
    ''' Opens the edit dialog for this user and returns True only when it closes with OK; errors
    ''' show a message and return False.
    ''' </summary>
    Public Function Show(ByRef mColNhom As BSColNhom, _
       ByRef mColRight As BLColMaTenParent, _
       Optional ByRef frmCaption As String = "") As Boolean
        Dim frm As New frmNguoiDung
        Try
            With frm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .mObject = Me
                .CreateHeaderListview()
                .ColNhom = mColNhom
                .ColRight = mColRight

                ' Binding must come before ShowObject, which writes into the bound controls, and
                ' before PrepareControls runs on the form.
                SetControlToObject(frm)
                .PrepareControls()
                ShowObject()
                ' Rights must be loaded before they are listed in lvQuyen; LoadRight returns at
                ' once if they are already loaded.
                LoadRight()
                Rights.ShowToListViewQuyen(.lvQuyen)

                ' ID 0 means the user has not been saved yet, so the dialog opens in the state
                ' that lets a password be typed; a saved user opens as ShowOnly.
                If mvarID = 0 Then
                    .SetSatusControl(TypeStatusControls.ChangePassword)
                Else
                    .SetSatusControl(TypeStatusControls.ShowOnly)
                End If
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    Show = True
                End If
            End With
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try
    End Function

    ''' <summary>
    ''' Points each WithEvents field at the control of the same name on mForm by late binding, which
    ''' attaches this class's Handles methods to those controls; a control missing from the form
    ''' raises an error, shows a message and returns False.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean

        'Lấy form chính
        Try

            txtUserName = mForm.txtUserName
            txtPassword = mForm.txtPassword
            txtRetypePass = mForm.txtRetypePass
            txtDescription = mForm.txtDescription
            cboNhom = mForm.cboNhom
            txtCapDo = mForm.txtCapDo
            txtCapDo2 = mForm.txtCapDo2
            txtFullName = mForm.txtFullName
            chkPOS = mForm.chkPOS

            'Lấy tool bar
            cmdOK = mForm.cmdOK
            cmdCancel = mForm.cmdCancel
            cmdNone = mForm.cmdNone
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Blanks the bound controls, sets both level boxes to "0" and replaces Nhom with a new empty
    ''' group; SetControlToObject must have run first.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            txtUserName.Text = ""
            txtPassword.Text = ""
            txtRetypePass.Text = ""
            txtDescription.Text = ""
            txtFullName.Text = ""
            cboNhom.Text = ""
            ' Replacing the object rather than clearing it detaches this user from any group
            ' instance it shared with another object.
            Nhom = New BSNhom
            txtCapDo.Text = "0"
            txtCapDo2.Text = "0"
            chkPOS.Checked = False
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ' Show Object len Form 
    Friend Function ShowObject() As Boolean

        Try
            With Me
                txtUserName.Text = mvarUserName
                txtPassword.Text = mvarPassword
                txtRetypePass.Text = mvarPassword
                txtDescription.Text = mvarDescription
                ' FindStringExact returns -1 when the group name is not in the list, which leaves
                ' the combo with no selection.
                cboNhom.SelectedIndex = cboNhom.FindStringExact(mvarNhom.GroupName)
                ' The "###,###" pattern turns 0 into an empty string, so zero is written as "0"
                ' instead; 1234 becomes "1,234" with the current culture's group separator.
                txtCapDo.Text = IIf(mvarCapDo <> 0, mvarCapDo.ToString("###,###"), 0)
                txtCapDo2.Text = IIf(mvarCapDo2 <> 0, mvarCapDo2.ToString("###,###"), 0)
                txtFullName.Text = mvarFullName
                ' Any value other than exactly "1", including "" after a null load, leaves the box
                ' unchecked.
                If mvarCheckCode = "1" Then
                    chkPOS.Checked = True
                Else
                    chkPOS.Checked = False
                End If
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function
    'Take giá trị từ Form để fill vào đối tượng
    Friend Function TakeObject() As Boolean
        Try
            With Me
                mvarUserName = txtUserName.Text.Trim
                mvarPassword = txtPassword.Text.Trim
                mvarDescription = txtDescription.Text.Trim
                mvarFullName = txtFullName.Text.Trim
                ' An empty box gives 0; text that CInt cannot convert raises an error, which shows
                ' a message and makes the function return False.
                mvarCapDo = If(txtCapDo.Text.Trim <> "", CInt(txtCapDo.Text.Trim), 0)
                mvarCapDo2 = If(txtCapDo2.Text.Trim <> "", CInt(txtCapDo2.Text.Trim), 0)
                If chkPOS.Checked Then
                    mvarCheckCode = "1"
                Else
                    mvarCheckCode = "0"
                End If
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Runs the "&lt;TableName&gt;_Load" procedure for mvarID on DBWork and copies the first row
    ''' into the fields; if no row comes back the fields keep their values and the method still
    ''' returns True.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim SQL As New SqlCommand
        Try
            Dim strSQL As String = TableName & "_Load"
            Dim Rs As SqlDataReader
            SQL.CommandText = strSQL
            SQL.Connection = Me.DBWork

            SQL.Parameters.AddWithValue("@mvarID", mvarID)
            SQL.CommandType = CommandType.StoredProcedure
            Rs = SQL.ExecuteReader()

            ' Columns are read by position, 0 to 8 then 10 and 11; column 9 is not used. Null
            ' becomes 0 for numbers and "" for text.
            If Rs.Read Then
                mvarID = IIf(Rs.IsDBNull(0), 0, Rs.GetValue(0))
                mvarUserName = IIf(Rs.IsDBNull(1), "", Rs.GetValue(1))
                mvarPassword = IIf(Rs.IsDBNull(2), "", Rs.GetValue(2))
                mvarDescription = IIf(Rs.IsDBNull(3), "", Rs.GetValue(3))
                mvarNhom.ID = IIf(Rs.IsDBNull(4), 0, Rs.GetValue(4))
                mvarCapDo = IIf(Rs.IsDBNull(5), 0, Rs.GetValue(5))
                mvarOpenTime = IIf(Rs.IsDBNull(6), 0, Rs.GetValue(6))
                mvarCheckCode = IIf(Rs.IsDBNull(7), "", Rs.GetValue(7))
                mvarJobTitle = IIf(Rs.IsDBNull(8), "", Rs.GetValue(8))

                Dim symm As New BSSymmCrypto
                symm.Provider = BSSymmCrypto.SymmProvEnum.DES
                ' Decryption happens only after the raw text is in the fields, so with the flag
                ' off the stored text is kept as read.
                If mvarIsCrytoUserName Then
                    mvarUserName = symm.Decrypting(mvarUserName, "<DES_KEY>")
                    mvarDescription = symm.Decrypting(mvarDescription, "<DES_KEY>")
                End If
                mvarCapDo2 = IIf(Rs.IsDBNull(10), 0, Rs.GetValue(10))
                mvarFullName = IIf(Rs.IsDBNull(11), "", Rs.GetValue(11))
            End If
            Rs.Close()

            ' The group is loaded even when no user row was found, in which case it uses whatever
            ' group ID the object already held.
            mvarNhom.DBWork = Me.DBWork
            mvarNhom.DataIOMethod = Me.DataIOMethod
            mvarNhom.Load()
            SQL = Nothing
            Return True
        Catch ex As Exception
            Load = False
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function


    ''' <summary>
    ''' Access variant of Load using ACCWork and OleDb; it fills the same fields except JobTitle,
    ''' which it does not read from column 8.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim SQL As New OleDbCommand
        Try
            Dim strSQL As String = TableName & "_Load"
            Dim Rs As OleDbDataReader
            SQL.CommandText = strSQL
            SQL.Connection = Me.ACCWork

            SQL.Parameters.AddWithValue("@mvarID", mvarID)
            SQL.CommandType = CommandType.StoredProcedure
            Rs = SQL.ExecuteReader()

            If Rs.Read Then
                mvarID = IIf(Rs.IsDBNull(0), 0, Rs.GetValue(0))
                mvarUserName = IIf(Rs.IsDBNull(1), "", Rs.GetValue(1))
                mvarPassword = IIf(Rs.IsDBNull(2), "", Rs.GetValue(2))
                mvarDescription = IIf(Rs.IsDBNull(3), "", Rs.GetValue(3))
                mvarNhom.ID = IIf(Rs.IsDBNull(4), 0, Rs.GetValue(4))
                mvarCapDo = IIf(Rs.IsDBNull(5), 0, Rs.GetValue(5))
                mvarOpenTime = IIf(Rs.IsDBNull(6), 0, Rs.GetValue(6))
                mvarCheckCode = IIf(Rs.IsDBNull(7), "", Rs.GetValue(7))
                mvarCapDo2 = IIf(Rs.IsDBNull(10), 0, Rs.GetValue(10))
                mvarFullName = IIf(Rs.IsDBNull(11), "", Rs.GetValue(11))
                Dim symm As New BSSymmCrypto
                symm.Provider = BSSymmCrypto.SymmProvEnum.DES
                If mvarIsCrytoUserName Then
                    mvarUserName = symm.Decrypting(mvarUserName, "<DES_KEY>")
                    mvarDescription = symm.Decrypting(mvarDescription, "<DES_KEY>")
                End If
            End If
            Rs.Close()
            ' The group is given the Access connection and loaded through its own Access overload.
            mvarNhom.ACCWork = Me.ACCWork
            mvarNhom.DataIOMethod = Me.DataIOMethod
            mvarNhom.Load(True)
            SQL = Nothing
            Return True
        Catch ex As Exception
            Load = False
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    Public Function SavePWD(ByVal sNewPWD As String) As Boolean

    End Function


    ''' <summary>
    ''' Inserts when ID is 0 and updates otherwise, through "&lt;TableName&gt;_Insert" or
    ''' "&lt;TableName&gt;_Update" on DBWork; after an insert the new ID is taken from the output
    ''' parameter.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim strEncode As String = "<MD5_ENCODE_KEY>"
        Dim strCode As String = "<MD5_CODE_KEY>"
        Dim _
            symm As New BSSymmCrypto

        Dim SQL As New SqlCommand
        Dim strUser As String
        ' The steps before the Try are outside its handler, so an exception from hashing or
        ' parameter setup goes to the caller instead of a message box.
        If mvarID = 0 Then 'Add New 
            SQL.CommandText = TableName & "_Insert"

            SQL.Parameters.AddWithValue("@mvarID", mvarID)
            SQL.Parameters("@mvarID").Direction = ParameterDirection.Output
            Dim strPWD As String
            ' A new user's password is hashed with EncryptingMd5 before it is stored, so LogIn can
            ' compare it with the hash of what is typed.
            strPWD = symm.EncryptingMd5(mvarPassword, strEncode, strCode)
            SQL.Parameters.AddWithValue("@mvarPassword", strPWD)
        Else 'update
            SQL.Parameters.AddWithValue("@mvarID", mvarID)
            SQL.CommandText = TableName & "_Update"
            Dim strPWD As String
            ' An update sends mvarPassword unchanged, so it must already hold the stored hash, as
            ' it does after Load or after ChangePassword hashes the new one.
            strPWD = mvarPassword
            SQL.Parameters.AddWithValue("@mvarPassword", strPWD)
        End If

        SQL.Connection = Me.DBWork
        SQL.CommandType = CommandType.StoredProcedure

        symm.Provider = BSSymmCrypto.SymmProvEnum.DES
        Dim strDescription As String
        ' The name and description are encrypted into locals, so the fields keep their plain text
        ' after saving.
        If mvarIsCrytoUserName Then
            strUser = symm.Encrypting(mvarUserName, "<DES_KEY>")
            strDescription = symm.Encrypting(mvarDescription, "<DES_KEY>")
        Else
            strUser = mvarUserName
            strDescription = mvarDescription
        End If

        SQL.Parameters.AddWithValue("@mvarUserName", strUser)
        SQL.Parameters.AddWithValue("@mvarDescription", strDescription)
        SQL.Parameters.AddWithValue("@mvarNhom", mvarNhom.ID)
        SQL.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        SQL.Parameters.AddWithValue("@mvarOpenTime", mvarOpenTime)
        SQL.Parameters.AddWithValue("@mvarCheckCode", mvarCheckCode)
        SQL.Parameters.AddWithValue("@mvarCapDo2", mvarCapDo2)
        SQL.Parameters.AddWithValue("@mvarFullName", mvarFullName)

        Try
            SQL.ExecuteNonQuery()
            If mvarID = 0 Then
                ' Only a new record reads the output parameter; for example, an insert the
                ' database numbers 42 leaves ID = 42, and the next Save becomes an update.
                mvarID = SQL.Parameters("@mvarID").Value
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        SQL = Nothing
    End Function
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean

        Dim SQL As New OleDbCommand
        Dim strUser As String

        If mvarID = 0 Then 'Add New 
            SQL.CommandText = TableName & "_Insert"
        Else 'update
            SQL.Parameters.AddWithValue("@mvarID", mvarID)
            SQL.CommandText = TableName & "_Update"

        End If

        SQL.Connection = Me.ACCWork
        SQL.CommandType = CommandType.StoredProcedure


        Dim symm As New BSSymmCrypto
        symm.Provider = BSSymmCrypto.SymmProvEnum.DES
        Dim strDescription As String
        If mvarIsCrytoUserName Then
            strUser = symm.Encrypting(mvarUserName, "<DES_KEY>")
            strDescription = symm.Encrypting(mvarDescription, "<DES_KEY>")
        Else
            strUser = mvarUserName
            strDescription = mvarDescription
        End If
        Dim strPWD As String
        strPWD = mvarPassword
        ' Same hashing rule as the SQL Server Save: only a new user's password is hashed here.
        If mvarID = 0 Then strPWD = symm.EncryptingMd5(mvarPassword, "<MD5_ENCODE_KEY>", "<MD5_CODE_KEY>")
        ' OleDb binds parameters by position, so the order of these AddWithValue calls must match
        ' the parameter order of the Access procedures.
        SQL.Parameters.AddWithValue("@mvarUserName", strUser)
        SQL.Parameters.AddWithValue("@mvarPassword", strPWD)
        SQL.Parameters.AddWithValue("@mvarDescription", strDescription)
        SQL.Parameters.AddWithValue("@mvarNhom", mvarNhom.ID)
        SQL.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)

        SQL.Parameters.AddWithValue("@mvarOpenTime", mvarOpenTime)
        SQL.Parameters.AddWithValue("@mvarCheckCode", mvarCheckCode)
        SQL.Parameters.AddWithValue("@mvarCapDo2", mvarCapDo2)

        SQL.Parameters.AddWithValue("@mvarFullName", mvarFullName)


        Try
            SQL.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim SQL2 As New OleDbCommand
                SQL2.Connection = Me.ACCWork
                ' The identity query runs on the same connection as the insert, since @@IDENTITY
                ' reports the last identity generated on that connection.
                SQL2.CommandText = "SELECT @@IDENTITY "

                ' If the ID cannot be read, a message is shown but the save still returns True and
                ' ID stays 0.
                Try
                    mvarID = SQL2.ExecuteScalar
                    SQL2 = Nothing
                Catch ex As Exception
                    SQL2 = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        SQL = Nothing
    End Function

    ''' <summary>
    ''' Enables OK as soon as any of the four watched boxes holds non-blank text; nothing here
    ''' disables it again.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserName.TextChanged, txtDescription.TextChanged, txtPassword.TextChanged, txtCapDo.TextChanged
        If sender.text.trim <> "" Then
            cmdOK.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter is turned into a Tab key press, so Enter moves focus to the next control.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUserName.KeyDown, txtDescription.KeyDown, txtPassword.KeyDown, txtCapDo.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Read-only boxes keep their colour; editable ones turn yellow on focus and back to white when
    ''' focus leaves, by the handler below.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserName.GotFocus, txtDescription.GotFocus, txtPassword.GotFocus, txtCapDo.GotFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserName.LostFocus, txtDescription.LostFocus, txtPassword.LostFocus, txtCapDo.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub


    ''' <summary>
    ''' Starts every text field at "" and both levels, OpenTime and CheckCode at "0", with an empty
    ''' group and a rights collection on BS_DMUC_QuyenNguoiDung, so the properties never return
    ''' Nothing on a new object.
    ''' </summary>
    Public Sub New()
        mintCount = mintCount + 1
        mvarCountMe = mintCount

        mvarUserName = ""
        mvarPassword = ""
        mvarDescription = ""
        ' The string "0" is converted to the Integer 0 on assignment.
        mvarCapDo = "0"
        mvarOpenTime = "0"
        mvarCheckCode = "0"
        mvarJobTitle = ""
        mvarCapDo2 = "0"
        mvarFullName = ""
        mvarNhom = New BSNhom

        'Xác định các thành phần cơ bản
        mvarRights = New BSColPhanQuyenNguoiDung("BS_DMUC_QuyenNguoiDung")
        TableName = "BS_DMUC_NguoiDung"
    End Sub
    ''' <summary>
    ''' Same set-up as the default constructor, but the user table name becomes Table; the rights
    ''' table name stays fixed.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mintCount = mintCount + 1
        mvarCountMe = mintCount

        mvarUserName = ""
        mvarPassword = ""
        mvarDescription = ""
        mvarCapDo = "0"
        mvarOpenTime = "0"
        mvarCheckCode = "0"
        mvarJobTitle = ""
        mvarCapDo2 = "0"
        mvarFullName = ""
        mvarNhom = New BSNhom

        'Xác định các thành phần cơ bản
        mvarRights = New BSColPhanQuyenNguoiDung("BS_DMUC_QuyenNguoiDung")
        TableName = "BS_DMUC_NguoiDung"

        ' Overwrites the default set just above, so every "<TableName>_..." procedure name is
        ' built from Table.
        TableName = Table
    End Sub
    ''' <summary>
    ''' Only txtCapDo is filtered; BNHDataLibrary.IsNumber decides which keys pass, and any other
    ''' key press is swallowed by setting Handled.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCapDo.KeyPress
        If Not BNHDataLibrary.IsNumber(e) Then
            e.Handled = True
        End If
    End Sub

#Region "Added method"
    ''' <summary>
    ''' Lv may be a ListView, in which case a new row is added, or a ListViewItem, which is
    ''' refreshed in place; Tag is set to this object so the row can be mapped back to it.
    ''' </summary>
    Public Function ShowToListView( _
        ByRef Lv As Object) As Boolean
        Try
            Dim itm As ListViewItem, strValue As String
            Dim myListView As ListView

            If TypeOf (Lv) Is ListView Then
                myListView = Lv
                itm = myListView.Items.Add("")
                Dim iPos As Integer
                ' One sub-item is added per column on top of the item text; with 3 columns the row
                ' gets sub-items 1 to 3, so indexes 1 and 2 used below exist.
                For iPos = 1 To myListView.Columns.Count
                    itm.SubItems.Add("")
                Next
            Else
                ' Any Lv that is neither a ListView nor a ListViewItem fails this cast; the error
                ' is shown and the function returns False.
                itm = Lv
                myListView = itm.ListView
            End If

            With itm
                .Tag = Me
                ' Only lists of 1, 2 or 3 columns get text; any other column count leaves the row
                ' blank apart from its Tag.
                Select Case myListView.Columns.Count
                    Case 1
                        .Text = mvarUserName
                    Case 2
                        .Text = mvarUserName
                        .SubItems(1).Text = mvarDescription
                        'ascên listview danh sách người dùng
                    Case 3
                        .Text = mvarUserName
                        .SubItems(1).Text = mvarDescription
                        .SubItems(2).Text = mvarNhom.GroupName
                End Select

            End With

            itm = Nothing
            myListView = Nothing
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the existing row at index nPos instead of adding one; an index outside the list
    ''' raises an error that is shown as a message, with a False result.
    ''' </summary>
    Public Function ShowToListView( _
        ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            Dim itm As ListViewItem, strValue As String
            Dim myListView As ListView

            If TypeOf (Lv) Is ListView Then
                myListView = Lv
                itm = myListView.Items.Item(nPos)

            Else
                itm = Lv
                myListView = itm.ListView
            End If

            With itm
                .Tag = Me
                Select Case myListView.Columns.Count
                    Case 1
                        .Text = mvarUserName
                    Case 2
                        .Text = mvarUserName
                        .SubItems(1).Text = mvarDescription
                    Case 3
                        .Text = mvarUserName
                        .SubItems(1).Text = mvarDescription
                        .SubItems(2).Text = mvarNhom.GroupName
                End Select

            End With

            itm = Nothing
            myListView = Nothing
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BSNguoiDung
        Try
            Copy = New BSNguoiDung
            ' The copy is another object with this one's values and its own key (Count).
            Dim nCount As Integer = Copy.Count
            ' MemberwiseClone copies field by field, so the clone shares the same Nhom and Rights
            ' objects with this one.
            Copy = Me.MemberwiseClone
            Copy.mvarCountMe = nCount
            ' Clearing the ID makes the clone's Save take the insert path, which gives it a new ID
            ' and hashes its password again.
            Copy.ID = 0
            If IsSave Then
                If Not IsAccess Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Nothing is sent for an unsaved user (ID 0). Otherwise the SQL Server path does not remove
    ''' the row: it sets CapDo to 1 in BS_DMUC_NguoiDung, and that table name does not follow
    ''' TableName.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim SQL As New SqlCommand
        'Kiem tra neu chua co Nhom hien tai thi bo qua
        If mvarID = 0 Then
            Return True
        End If
        SQL = New SqlCommand
        SQL.Connection = Me.DBWork
        SQL.CommandType = CommandType.Text
        SQL.CommandText = "UPDATE BS_DMUC_NguoiDung SET CapDo=1 Where ID=" & mvarID

        Try
            SQL.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        SQL = Nothing
    End Function

    ''' <summary>
    ''' The Access path calls "&lt;TableName&gt;_Delete" with the ID, leaving removal to that
    ''' procedure.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim SQL As New OleDbCommand
        'Kiem tra neu chua co Nhom hien tai thi bo qua
        If mvarID = 0 Then
            Return True
        End If
        SQL = New OleDbCommand
        SQL.CommandText = TableName & "_Delete"
        SQL.Connection = Me.ACCWork
        SQL.CommandType = CommandType.StoredProcedure

        SQL.Parameters.AddWithValue("@mvarID", mvarID)

        Try
            SQL.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        SQL = Nothing
    End Function
    ''' <summary>
    ''' Calls "&lt;TableName&gt;_Delete_ByParent" with the user name as the key, but only for a
    ''' saved user (ID not 0).
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim SQL As New SqlCommand
        'Kiem tra neu chua co Nhom hien tai thi bo qua
        If mvarID = 0 Then
            Return True
        End If
        SQL = New SqlCommand
        SQL.CommandText = TableName & "_Delete_ByParent"
        SQL.Connection = Me.DBWork
        SQL.CommandType = CommandType.StoredProcedure

        SQL.Parameters.AddWithValue("@mvarUserName", mvarUserName)

        Try
            SQL.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        SQL = Nothing
    End Function

    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim SQL As New OleDbCommand
        'Kiem tra neu chua co Nhom hien tai thi bo qua
        If mvarID = 0 Then
            Return True
        End If
        SQL = New OleDbCommand

        SQL.CommandText = TableName & "_Delete_ByParent"
        SQL.Connection = Me.ACCWork
        SQL.CommandType = CommandType.StoredProcedure

        SQL.Parameters.AddWithValue("@mvarUserName", mvarUserName)

        Try
            SQL.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        SQL = Nothing
    End Function

    ''' <summary>
    ''' Creates a server login with this user's name and password, with the current database as its
    ''' default, then adds a database user for that login.
    ''' </summary>
    Public Function AddUserTOSQLServer() As Boolean
        Dim SQL As New SqlCommand
        Try
            ' The database name is captured before USE Master switches the connection, since
            ' DBWork.Database would then report master.
            Dim strDataBase As String = DBWork.Database
            SQL.Connection = DBWork
            SQL.CommandText = ("USE Master")
            SQL.ExecuteNonQuery()
            ' sp_addlogin runs in master; the login must exist before sp_adduser below can map it
            ' into the application database.
            SQL.CommandText = ("EXEC sp_addlogin @LoginName, @LoginPassword, @DefaultDatabase")
            SQL.Parameters.AddWithValue("@LoginName", mvarUserName.Trim)
            SQL.Parameters.AddWithValue("@LoginPassword", mvarPassword.Trim)
            SQL.Parameters.AddWithValue("@DefaultDatabase", strDataBase)
            SQL.ExecuteNonQuery()
            ' The login parameters are cleared before switching back, and only the login name is
            ' added again for sp_adduser.
            SQL.Parameters.Clear()
            SQL.CommandText = "USE " & strDataBase
            SQL.ExecuteNonQuery()
            SQL.CommandText = "EXEC sp_adduser @LoginName"
            SQL.Parameters.AddWithValue("@LoginName", mvarUserName.Trim)
            SQL.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        SQL = Nothing
    End Function

    ''' <summary>
    ''' Replaces the caller's reference with a new user on the same connection and shows the login
    ''' dialog; the caller's variable is replaced even when login is cancelled, and the result is
    ''' False then.
    ''' </summary>
    Public Function ChangeUser(ByRef mObj As BSNguoiDung) As Boolean
        Try
            mObj = New BSNguoiDung
            mObj.DBWork = Me.DBWork
            mObj.DataIOMethod = Me.DataIOMethod
            If mObj.LogIn() Then
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Check UserName", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Asks for the old and new passwords with frmChangePass, hashes the new one and saves it;
    ''' returns True only when the dialog closes with OK.
    ''' </summary>
    Public Function ChangePassword() As Boolean
        Dim strEncode As String = "<MD5_ENCODE_KEY>"
        Dim strCode As String = "<MD5_CODE_KEY>"
        Dim _
            symm As New BSSymmCrypto
        Dim frm As frmChangePass
        Dim strNewPassword As String
        Try
            frm = New frmChangePass
            ' The form receives the stored hash, not plain text, so any old-password check in the
            ' form compares against that value.
            frm.OLD_PASSWORD = mvarPassword
            frm.Text = "Thay đổi mật khẩu cho: " & mvarUserName.ToUpper
            frm.mvarCheckCode = mvarCheckCode
            frm.ShowDialog()

            If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim strOldPassword As String = frm.txtOldPassWord.Text.Trim
                strNewPassword = frm.txtNewPassword.Text.Trim
                mvarPassword = symm.EncryptingMd5(strNewPassword, strEncode, strCode)
                ' ID is not 0 for a loaded user, so Save takes the update path and stores the
                ' already-hashed password unchanged.
                Me.Save()
                MessageBox.Show("Change password successfuly!", "Sample Access Control", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Change Password Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        frm.Close()
        frm = Nothing
    End Function
    ''' <summary>
    ''' Same flow as ChangePassword, but the form is told not to check the old password, and
    ''' CheckCode is not passed to it.
    ''' </summary>
    Public Function ChangePasswordWithoutOldPassword() As Boolean
        Dim strEncode As String = "<MD5_ENCODE_KEY>"
        Dim strCode As String = "<MD5_CODE_KEY>"
        Dim _
            symm As New BSSymmCrypto
        Dim frm As frmChangePass
        Dim strNewPassword As String
        Try
            frm = New frmChangePass
            frm.OLD_PASSWORD = mvarPassword
            frm.IsNotCheckOldPassword = True
            frm.Text = "Thay đổi mật khẩu cho: " & mvarUserName.ToUpper
            frm.ShowDialog()

            If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim strOldPassword As String = frm.txtOldPassWord.Text.Trim
                strNewPassword = frm.txtNewPassword.Text.Trim
                mvarPassword = symm.EncryptingMd5(strNewPassword, strEncode, strCode)
                Me.Save()
                MessageBox.Show("Change password successfuly!", "Sample Access Control", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Change Password Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        frm.Close()
        frm = Nothing
    End Function


    ''' <summary>
    ''' Returns True when a row with that user name exists in TableName, and False when none does or
    ''' the query fails.
    ''' </summary>
    Public Function CheckUserName(ByVal UserName As String) As Boolean
        Dim SQL As New SqlCommand
        Dim strSQL As String
        Dim Rs As SqlDataReader
        Try
            Dim symm As New BSSymmCrypto
            symm.Provider = BSSymmCrypto.SymmProvEnum.DES
            Dim strUser As String = UserName
            ' Stored names are encrypted when the flag is on, so the search value is encrypted the
            ' same way to match.
            If mvarIsCrytoUserName Then strUser = symm.Encrypting(UserName, "<DES_KEY>")

            strSQL = "SELECT UserName FROM " & TableName & " WHERE UserName=@UserName"
            SQL.CommandText = strSQL
            SQL.Parameters.AddWithValue("@UserName", strUser)
            SQL.Connection = Me.DBWork
            SQL.CommandType = CommandType.Text
            Rs = SQL.ExecuteReader()
            If Rs.Read Then
                CheckUserName = True
            End If
            Rs.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Check UserName", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Shows the login form, looks the typed name up, and compares the MD5 hash of the typed
    ''' password with the stored one; a wrong password or unknown name shows a message and calls
    ''' LogIn again, so each failed try adds one level of recursion until success or Cancel.
    ''' </summary>
    Public Function LogIn() As Boolean
        Dim strEncode As String = "<MD5_ENCODE_KEY>"
        Dim strCode As String = "<MD5_CODE_KEY>"
        Try
            Dim FRM As New frmLog_In
            With FRM
                ' Prefills the form from the fields, so a retry shows the last name while the
                ' password box stays empty after a failure.
                .txtUserName.Text = mvarUserName
                .txtPassword.Text = mvarPassword
                .txtUserName.Select()
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    'Check người dùng này có trong CSDL không nếu có phải có cấp độ khác het
                    'Thì mới cho dăng nhập
                    If mvarIsCrytoUserName Then
                        Dim symm As New BSSymmCrypto
                        symm.Provider = BSSymmCrypto.SymmProvEnum.DES
                        mvarUserName = symm.Encrypting(.txtUserName.Text.Trim, "<DES_KEY>")
                    Else
                        mvarUserName = .txtUserName.Text.Trim
                    End If
                    ' LoadByUserName fills mvarID only when the name matches, so this check
                    ' depends on ID being 0 beforehand, as it is for the new object ChangeUser
                    ' creates.
                    LoadByUserName()
                    If mvarID <> 0 Then
                        'Check pwd
                        Dim symm As New BSSymmCrypto
                        Dim strPWD As String
                        ' The typed password is hashed with the same keys Save uses for new users,
                        ' so equal strings mean the passwords match.
                        strPWD = symm.EncryptingMd5(.txtPassword.Text.Trim, strEncode, strCode)
                        If mvarPassword.Trim = strPWD Then
                            LogIn = True
                        Else
                            MessageBox.Show("Mật khẩu không hợp lệ!", "LogIn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' Clearing the password empties the box on the re-shown form.
                            mvarPassword = ""
                            LogIn = LogIn()
                        End If
                    Else
                        MessageBox.Show("Không tìm thấy người dùng này!", "LogIn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        LogIn = LogIn()
                    End If
                Else
                    ' Cancel or close returns False without looking anything up.
                    LogIn = False
                End If
                .Close()
            End With
            FRM = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Check User Name", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Same login loop as LogIn(), but on a form the caller supplies, accessed by late binding; it
    ''' needs txtUserName and txtPassword controls, and the same form is shown again for every
    ''' retry.
    ''' </summary>
    Public Function LogIn(ByRef frmRef As Object) As Boolean
        Dim strEncode As String = "<MD5_ENCODE_KEY>"
        Dim strCode As String = "<MD5_CODE_KEY>"
        ' Anything that is not a Form does nothing and returns False.
        If TypeOf (frmRef) Is Form Then
            Try
                With frmRef
                    .txtUserName.Text = mvarUserName
                    .txtPassword.Text = mvarPassword
                    .txtUserName.Select()
                    .ShowDialog()
                    If .DialogResult = Windows.Forms.DialogResult.OK Then
                        'Check người dùng này có trong CSDL không nếu có phải có cấp độ khác het
                        'Thì mới cho dăng nhập
                        If mvarIsCrytoUserName Then
                            Dim symm As New BSSymmCrypto
                            symm.Provider = BSSymmCrypto.SymmProvEnum.DES
                            mvarUserName = symm.Encrypting(.txtUserName.Text.Trim, "<DES_KEY>")
                        Else
                            mvarUserName = .txtUserName.Text.Trim
                        End If
                        LoadByUserName()
                        If mvarID <> 0 Then
                            'Check pwd
                            Dim symm As New BSSymmCrypto
                            Dim strPWD As String
                            strPWD = symm.EncryptingMd5(frmRef.txtPassword.Text.Trim, strEncode, strCode)
                            If mvarPassword.Trim = strPWD Then
                                LogIn = True
                            Else
                                MessageBox.Show("Mật khẩu không hợp lệ!", "LogIn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                mvarPassword = ""
                                LogIn = LogIn(frmRef)
                            End If
                        Else
                            MessageBox.Show("Không tìm thấy người dùng này!", "LogIn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            LogIn = LogIn(frmRef)
                        End If
                    Else
                        LogIn = False
                    End If
                    .Close()
                End With
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Check User Name", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Function

    ''' <summary>
    ''' Looks the user up by mvarUserName through "&lt;TableName&gt;_Load_ByUserName" and fills the
    ''' same columns as Load, but does not load the group's details, so only Nhom.ID is refreshed.
    ''' </summary>
    Public Overridable Function LoadByUserName() As Boolean
        Dim SQL As New SqlCommand
        Try
            Dim strSQL As String = TableName & "_Load_ByUserName"
            Dim Rs As SqlDataReader
            SQL.CommandText = strSQL
            SQL.Connection = Me.DBWork

            ' With encryption on, mvarUserName must already hold the encrypted name, as LogIn
            ' arranges, and it is decrypted again after the read.
            SQL.Parameters.AddWithValue("@mvarUserName", mvarUserName)
            SQL.CommandType = CommandType.StoredProcedure
            Rs = SQL.ExecuteReader()

            If Rs.Read Then
                mvarID = IIf(Rs.IsDBNull(0), 0, Rs.GetValue(0))
                mvarUserName = IIf(Rs.IsDBNull(1), "", Rs.GetValue(1))
                mvarPassword = IIf(Rs.IsDBNull(2), "", Rs.GetValue(2))
                mvarDescription = IIf(Rs.IsDBNull(3), "", Rs.GetValue(3))
                mvarNhom.ID = IIf(Rs.IsDBNull(4), 0, Rs.GetValue(4))
                mvarCapDo = IIf(Rs.IsDBNull(5), 0, Rs.GetValue(5))
                mvarOpenTime = IIf(Rs.IsDBNull(6), 0, Rs.GetValue(6))
                mvarCheckCode = IIf(Rs.IsDBNull(7), "", Rs.GetValue(7))
                mvarJobTitle = IIf(Rs.IsDBNull(8), "", Rs.GetValue(8))
                mvarCapDo2 = IIf(Rs.IsDBNull(10), 0, Rs.GetValue(10))
                mvarFullName = IIf(Rs.IsDBNull(11), "", Rs.GetValue(11))

                Dim symm As New BSSymmCrypto
                symm.Provider = BSSymmCrypto.SymmProvEnum.DES
                If mvarIsCrytoUserName Then
                    mvarUserName = symm.Decrypting(mvarUserName, "<DES_KEY>")
                    mvarDescription = symm.Decrypting(mvarDescription, "<DES_KEY>")
                End If
            End If
            Rs.Close()

            SQL = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Access variant of LoadByUserName, using ACCWork and the same column positions.
    ''' </summary>
    Public Overridable Function LoadByUserName(ByRef IsAccess As Boolean) As Boolean
        Dim SQL As New OleDbCommand
        Try
            Dim strSQL As String = TableName & "_Load_ByUserName"
            Dim Rs As OleDbDataReader
            SQL.CommandText = strSQL
            SQL.Connection = Me.ACCWork

            SQL.Parameters.AddWithValue("@mvarUserName", mvarUserName)
            SQL.CommandType = CommandType.StoredProcedure
            Rs = SQL.ExecuteReader()

            If Rs.Read Then
                mvarID = IIf(Rs.IsDBNull(0), 0, Rs.GetValue(0))
                mvarUserName = IIf(Rs.IsDBNull(1), "", Rs.GetValue(1))
                mvarPassword = IIf(Rs.IsDBNull(2), "", Rs.GetValue(2))
                mvarDescription = IIf(Rs.IsDBNull(3), "", Rs.GetValue(3))
                mvarNhom.ID = IIf(Rs.IsDBNull(4), 0, Rs.GetValue(4))
                mvarCapDo = IIf(Rs.IsDBNull(5), 0, Rs.GetValue(5))
                mvarOpenTime = IIf(Rs.IsDBNull(6), 0, Rs.GetValue(6))
                mvarCheckCode = IIf(Rs.IsDBNull(7), "", Rs.GetValue(7))
                mvarJobTitle = IIf(Rs.IsDBNull(8), "", Rs.GetValue(8))
                mvarCapDo2 = IIf(Rs.IsDBNull(10), 0, Rs.GetValue(10))
                mvarFullName = IIf(Rs.IsDBNull(11), "", Rs.GetValue(11))

                Dim symm As New BSSymmCrypto
                symm.Provider = BSSymmCrypto.SymmProvEnum.DES
                If mvarIsCrytoUserName Then
                    mvarUserName = symm.Decrypting(mvarUserName, "<DES_KEY>")
                    mvarDescription = symm.Decrypting(mvarDescription, "<DES_KEY>")
                End If
            End If
            Rs.Close()

            SQL = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' The trimmed user name is what lists and combo boxes show for this object.
    ''' </summary>
    Public Overrides Function ToString() As String
        ToString = mvarUserName.Trim
    End Function

    ''' <summary>
    ''' Returns True when any loaded right has Quyen.ID equal to mRightID; otherwise it returns
    ''' False and, unless bShowMsg is False, shows a not-allowed message. It looks only at Rights,
    ''' so LoadRight must have filled it first.
    ''' </summary>
    Public Function CheckRight(ByRef mRightID As Integer, Optional ByVal bShowMsg As Boolean = True) As Boolean
        Try
            For Each Role As BSPhanQuyenNguoiDung In Rights
                If Role.Quyen.ID = mRightID Then
                    Return True
                End If
            Next
            If bShowMsg Then
                MessageBox.Show("Actions is not Allowed!" & vbCr & _
                           "Please contact to Administrator for details information!", "Sample Access Control", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Behaves the same as CheckRight: a linear scan of Rights for mRightID, with the same optional
    ''' message when nothing matches.
    ''' </summary>
    Public Function GetRight(ByRef mRightID As Integer, Optional ByVal bShowMsg As Boolean = True) As Boolean
        Try
            For Each Role As BSPhanQuyenNguoiDung In Rights
                If Role.Quyen.ID = mRightID Then
                    Return True
                End If
            Next
            If bShowMsg Then
                MessageBox.Show("Actions is not Allowed!" & vbCr & _
                           "Please contact to Administrator for details information!", "Sample Access Control", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
