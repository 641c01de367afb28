' Holds one record of a table, by default DMUC_TaiKhoanGiamTru, and moves it between an edit form
' and either SQL Server (through DBWork) or an OleDb source (through ACCWork); each overload
' taking IsAccess picks the OleDb path. Show binds the form's controls to this object, fills them
' with ShowObject and opens the dialog, while TakeObject copies edited text back into the fields.
' Load and LoadByMa run stored procedures named from TableName and fill the fields through
' GetObject, which also loads the linked user. Save, Delete and DeleteByParent call further
' TableName-prefixed procedures, and the control event handlers highlight focus, turn Enter into
' Tab and filter keys.
Option Strict Off
Option Explicit On

Imports PRINOVO
Imports BLData60.BNHDataLibrary
Imports BLData60.BNHDataConstants
Imports BNHSSpecialClass
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports DalneRen.BSHSubFunctions
''' <summary>
''' The mvar fields mirror result columns 0 to 10 of the load procedures, and the same fields are
''' sent back as named parameters by Save.
''' </summary>
Public Class BLHAccTaiKhoanGiamTru
    Inherits BLData60.BNHBaseDataClass

#Region " Returned Code "

    ''' <summary>
    ''' Each constructor adds one to this shared counter and no shown code lowers it, so it counts
    ''' every instance created in the process.
    ''' </summary>
    Private Shared mintCount As Integer

#End Region

    ''' <summary>
    ''' The values 0 to 5 are kept as a plain Integer in mvarFlagType, so the form and the database
    ''' see only the number.
    ''' </summary>
    Public Enum TypeFlagType
        RoomCharge = 0
        MiniBar = 1
        Laundry = 2
        FoodBeverage = 3
        Telephone = 4
        OtherServices = 5
    End Enum
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get

        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    Dim mvarReportFileName As String

    ''' <summary>
    ''' These buttons stay Nothing until SetControlToObject copies them from the form; WithEvents
    ''' lets the Handles clauses below attach at that moment.
    ''' </summary>
    Private WithEvents cmdOK As Button
    Private WithEvents cmdCancel As Button
    Private WithEvents cmdNone As Button
    Private WithEvents cmdPrint As Button

#Region " Defined Variables "

    ''' <summary>
    ''' As with the buttons, these references are filled from the form, and any method that touches
    ''' them before that throws inside its Try and shows a message.
    ''' </summary>
    Private WithEvents txtParentOwners As TextBox
    Private WithEvents txtFlagType As TextBox
    Private WithEvents txtMa As TextBox
    Private WithEvents txtTen As TextBox
    Private WithEvents txtGhiChu As TextBox
    Private WithEvents txtStatus As TextBox
    Private WithEvents cboNguoiDung As ComboBox
    Private WithEvents txtCapDo As TextBox
    Private WithEvents txtTGTN As TextBox

#End Region

#Region " Defined Variables "

    ''' <summary>
    ''' Zero means the record has not been stored yet: Save then inserts, Delete returns True
    ''' without a call, and ShowObject disables Print.
    ''' </summary>
    Private mvarID As Integer
    ''' <summary>
    ''' DeleteByParent uses this value as its key, and a zero skips the delete.
    ''' </summary>
    Private mvarParent As Integer
    Private mvarParentOwners As Integer

    Private mvarFlagType As Integer
    Private mvarMa As String
    Private mvarTen As String
    Private mvarGhiChu As String
    Private mvarStatus As Integer
    ''' <summary>
    ''' Both constructors create this object, and GetObject sets its ID and then loads it to get the
    ''' user's details.
    ''' </summary>
    Private mvarNguoiDung As BSNguoiDung
    Private mvarCapDo As Integer
    ''' <summary>
    ''' GetObject sets this to 1/1/1900 when column 10 is null.
    ''' </summary>
    Private mvarTGTN As Date


#End Region

#Region " Object Properties "

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property Parent() As Integer
        Get
            Return mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property

    Public Property ParentOwners() As Integer
        Get
            Return mvarParentOwners
        End Get

        Set(ByVal Value As Integer)
            mvarParentOwners = Value
        End Set
    End Property

    ''' <summary>
    ''' Under Option Strict Off the Integer field converts to the enum and back implicitly, so any
    ''' integer can be stored, not only 0 to 5.
    ''' </summary>
    Public Property FlagType() As TypeFlagType
        Get
            Return mvarFlagType
        End Get

        Set(ByVal Value As TypeFlagType)
            mvarFlagType = Value
        End Set
    End Property

    Public Property Ma() As String
        Get
            Return mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property

    Public Property Ten() As String
        Get
            Return mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property

    Public Property GhiChu() As String
        Get
            Return mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property

    Public Property Status() As Integer
        Get
            Return mvarStatus
        End Get
        Set(ByVal Value As Integer)
            mvarStatus = Value
        End Set
    End Property

    Public Property NguoiDung() As BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarNguoiDung = Value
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

    Public Property TGTN() As Date
        Get
            Return mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property


#End Region

#Region " Object Methods "

    ' Show the screen for editing and updating the object

    Public Overridable Overloads Function Show(Optional ByRef frmCaption As String = "") As Boolean
        ' SetControlToObject must run before ShowObject because ShowObject writes to the bound
        ' control fields. Show keeps its default False unless the dialog closes with OK, and the
        ' form is disposed inside the With before the reference is cleared.
        Dim frmTaiKhoanGiamTru As New frmTaiKhoanGiamTru

        Try
            With frmTaiKhoanGiamTru
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .mObject = Me
                SetControlToObject(frmTaiKhoanGiamTru)
                .PrepareControls()
                Me.ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then Show = True
                .Dispose()
            End With
            frmTaiKhoanGiamTru = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try

    End Function

    ''' <summary>
    ''' Form members are read by late binding, so a form that lacks any of these names raises an
    ''' exception here, shows a message and returns False. Assigning each WithEvents field also
    ''' connects this class's handlers to that control.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            txtParentOwners = mForm.txtParentOwners
            txtFlagType = mForm.txtFlagType
            txtMa = mForm.txtMa
            txtTen = mForm.txtTen
            txtGhiChu = mForm.txtGhiChu
            txtStatus = mForm.txtStatus
            cboNguoiDung = mForm.cboNguoiDung
            txtCapDo = mForm.txtCapDo
            txtTGTN = mForm.txtTGTN
            cmdOK = mForm.cmdOK
            cmdCancel = mForm.cmdCancel
            cmdNone = mForm.cmdNone
            cmdPrint = mForm.cmdPrint
            SetControlToObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            SetControlToObject = False
        End Try
    End Function

    ''' <summary>
    ''' Numeric boxes go back to "0" and text boxes and the user combo to empty. The work is done on
    ''' the fields bound earlier, so SetControlToObject must have run first.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean

        Try
            txtParentOwners.Text = "0"
            txtFlagType.Text = "0"
            txtMa.Text = ""
            txtTen.Text = ""
            txtGhiChu.Text = ""
            txtStatus.Text = "0"
            cboNguoiDung.Text = ""
            txtCapDo.Text = "0"
            txtTGTN.Text = "0"

            ResetControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ResetControls = False
        End Try
    End Function

    Friend Function ShowObject() As Boolean

        Try
            ' The "######" format prints nothing for zero, so zero takes the other branch: 25
            ' gives "25", and 0 gives 0, which becomes "0". IIf evaluates both branches before it
            ' chooses.
            txtParentOwners.Text = IIf(mvarParentOwners <> 0, mvarParentOwners.ToString("######"), 0)
            txtFlagType.Text = IIf(mvarFlagType <> 0, mvarFlagType.ToString("######"), 0)
            txtMa.Text = mvarMa
            txtTen.Text = mvarTen
            txtGhiChu.Text = mvarGhiChu
            txtStatus.Text = IIf(mvarStatus <> 0, mvarStatus.ToString("######"), 0)
            ' FindStringExact returns -1 when the user name is not in the list, which leaves no
            ' item selected. txtTGTN is not filled here.
            cboNguoiDung.SelectedIndex = cboNguoiDung.FindStringExact(mvarNguoiDung.UserName)
            txtCapDo.Text = IIf(mvarCapDo <> 0, mvarCapDo.ToString("######"), 0)

            ' A record that has never been saved has no ID to print from, so Print is disabled.
            If ID = 0 Then cmdPrint.Enabled = False
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Friend Function TakeObject() As Boolean
        Try
            ' A blank box becomes 0, and non-numeric text makes CInt throw. The catch shows a
            ' message and the function returns its default False, but fields assigned before the
            ' failing box keep their new values. The user combo is not read here.
            mvarParentOwners = If(txtParentOwners.Text.Trim <> "", CInt(txtParentOwners.Text.Trim), 0)
            mvarFlagType = If(txtFlagType.Text.Trim <> "", CInt(txtFlagType.Text.Trim), 0)
            mvarMa = txtMa.Text.Trim
            mvarTen = txtTen.Text.Trim
            mvarGhiChu = txtGhiChu.Text.Trim
            mvarStatus = If(txtStatus.Text.Trim <> "", CInt(txtStatus.Text.Trim), 0)
            mvarCapDo = If(txtCapDo.Text.Trim <> "", CInt(txtCapDo.Text.Trim), 0)
            ' TGTN is not taken from the box: Save stamps it with the server's clock.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

#Region " Populating Methods "

    ''' <summary>
    ''' Reads at most the first row, by column position 0 to 10, so the column order of the
    ''' procedure's result must match. With no row the fields keep their old values and the function
    ''' still returns True. IsAccess serves only to make this overload distinct.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDb.OleDbDataReader, _
                                ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then

                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                ' Each IIf maps a database null to 0, "" or 1/1/1900. The chosen value is then
                ' converted implicitly to the field's type.
                mvarParentOwners = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarFlagType = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarMa = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarTen = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarGhiChu = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarStatus = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarCapDo = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarTGTN = IIf(myReader.IsDBNull(10), #1/1/1900#, myReader.GetValue(10))
            End If

            ' The reader is closed before the user load because that load runs its own command on
            ' the same connection.
            myReader.Close()

            ' support getting user FullName 
            mvarNguoiDung.ACCWork = Me.ACCWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod
            ' Passing True selects the user's OleDb load, matching the connection copied just
            ' above.
            mvarNguoiDung.Load(True)

            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' This is the SqlDataReader twin of the method above, with the same column order and null
    ''' defaults, and it loads the user over DBWork.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean

        Try
            If myReader.Read Then

                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarParentOwners = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))

                mvarFlagType = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarMa = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarTen = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarGhiChu = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarStatus = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarCapDo = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarTGTN = IIf(myReader.IsDBNull(10), #1/1/1900#, myReader.GetValue(10))

            End If

            myReader.Close()

            ' support getting user FullName 
            mvarNguoiDung.DBWork = Me.DBWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung.Load()

            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Runs TableName_Load with the current mvarID and lets GetObject fill the fields and close the
    ''' reader. An exception shows a message and returns the default False.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim myCommand As New SqlCommand
        Dim SqlStr As String
        Dim myDataReader As SqlDataReader

        Try
            SqlStr = TableName & "_Load"
            myCommand.CommandText = SqlStr
            myCommand.Connection = Me.DBWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)

            myCommand.CommandType = CommandType.StoredProcedure
            myDataReader = myCommand.ExecuteReader
            If Not GetObject(myDataReader) Then Return False
            myDataReader = Nothing
            myCommand = Nothing

            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Uses the same procedure name as the SQL version but over ACCWork, and uses the OleDb
    ''' GetObject.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand
        Dim SqlStr As String
        Dim myDataReader As OleDb.OleDbDataReader

        Try

            SqlStr = TableName & "_Load"
            myCommand.CommandText = SqlStr
            myCommand.Connection = Me.ACCWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)

            myCommand.CommandType = CommandType.StoredProcedure
            myDataReader = myCommand.ExecuteReader
            If Not GetObject(myDataReader, True) Then Return False
            myDataReader = Nothing
            myCommand = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Looks up the record by Ma instead of by ID. Unlike Load, an exception returns False without
    ''' a message, and a code with no matching row still returns True with the fields unchanged.
    ''' </summary>
    Public Function LoadByMa() As Boolean
        Dim myCommand As New SqlCommand
        Dim SqlStr As String
        Dim myDataReader As SqlDataReader

        Try
            SqlStr = TableName & "_Load_ByMa"
            myCommand.CommandText = SqlStr
            myCommand.Connection = Me.DBWork
            myCommand.Parameters.AddWithValue("@mvarMa", mvarMa)

            myCommand.CommandType = CommandType.StoredProcedure
            myDataReader = myCommand.ExecuteReader
            If Not GetObject(myDataReader) Then Return False
            myCommand = Nothing

            LoadByMa = True
        Catch ex As Exception
            LoadByMa = False
        End Try

    End Function

    ''' <summary>
    ''' OleDb binds stored-procedure parameters by position, so this single value fills the
    ''' procedure's first argument whatever name it carries.
    ''' </summary>
    Public Function LoadByMa(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        Dim SqlStr As String
        Dim myDataReader As OleDb.OleDbDataReader

        Try
            SqlStr = TableName & "_Load_ByMa"
            myCommand.CommandText = SqlStr
            myCommand.Connection = Me.ACCWork
            myCommand.Parameters.AddWithValue("@mvar", mvarMa)

            myCommand.CommandType = CommandType.StoredProcedure
            myDataReader = myCommand.ExecuteReader
            If Not GetObject(myDataReader, True) Then Return False
            myCommand = Nothing

            LoadByMa = True
        Catch ex As Exception
            LoadByMa = False
        End Try

    End Function

#End Region

#Region " Object Updating "

    Public Overrides Function Save() As Boolean
        Dim myCommand As New SqlCommand

        If mvarID = 0 Then

            myCommand.CommandText = TableName & "_Insert"
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            ' After the insert runs, the ID produced by the server is read back from this output
            ' parameter. For example, a new record with ID 0 gets 57, and its next Save takes the
            ' update path.
            myCommand.Parameters.Item("@mvarID").Direction = ParameterDirection.Output

        Else

            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"

        End If
        myCommand.Connection = Me.DBWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCommand.Parameters.AddWithValue("@mvarParentOwners", mvarParentOwners)
        myCommand.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        myCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
        myCommand.Parameters.AddWithValue("@mvarTen", mvarTen)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        myCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        myCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        myCommand.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        ' This call comes before AddWithValue because AddWithValue captures the field's value at
        ' the moment it is called.
        GetServeDate(mvarTGTN, Me.DBWork)
        myCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)

        Try
            myCommand.ExecuteNonQuery()
            If mvarID = 0 Then mvarID = myCommand.Parameters.Item("@mvarID").Value

            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try

        myCommand = Nothing
    End Function

    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand

        If mvarID = 0 Then

            myCommand.CommandText = TableName & "_Insert"

        Else

            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"

        End If
        myCommand.Connection = Me.ACCWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCommand.Parameters.AddWithValue("@mvarParentOwners", mvarParentOwners)
        myCommand.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        myCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
        myCommand.Parameters.AddWithValue("@mvarTen", mvarTen)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        myCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        myCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        myCommand.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        GetServeDate(mvarTGTN, Me.DBWork)
        myCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)

        ' Execute command
        Try
            myCommand.ExecuteNonQuery()
            ' Get current ID

            If mvarID = 0 Then

                Dim myCommand1 As New OleDbCommand

                myCommand1.Connection = Me.ACCWork
                ' SELECT @@IDENTITY returns the last identity value produced on this connection,
                ' which here is the row just inserted.
                myCommand1.CommandText = "SELECT @@IDENTITY "
                Try

                    ' If this query fails, a message is shown but Save still returns True and
                    ' mvarID stays 0, so a later Save takes the insert path again.
                    mvarID = myCommand1.ExecuteScalar
                    myCommand1 = Nothing

                Catch myException As Exception

                    myCommand1 = Nothing
                    MessageBox.Show(myException.Message.ToString + "Can't get object's ID after inserted to database", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

                End Try
            End If

            Save = True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try

        myCommand = Nothing
    End Function

#End Region

#Region " Object Initialization "

    ''' <summary>
    ''' Any change that leaves a box non-blank enables OK. Clearing a box does not disable OK again.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) _
                                Handles txtParentOwners.TextChanged, txtFlagType.TextChanged, _
                                        txtMa.TextChanged, txtTen.TextChanged, txtGhiChu.TextChanged, _
                                        txtStatus.TextChanged, txtCapDo.TextChanged, txtTGTN.TextChanged
        If sender.text.trim <> "" Then cmdOK.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter is turned into a Tab keystroke, so pressing it moves focus to the next control in tab
    ''' order.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMa.KeyDown _
        , txtParentOwners.KeyDown, txtFlagType.KeyDown, txtTen.KeyDown, txtGhiChu.KeyDown, txtStatus.KeyDown _
        , txtCapDo.KeyDown, txtTGTN.KeyDown

        Select Case e.KeyCode

            Case Keys.Enter : SendKeys.Send("{TAB}")

        End Select
    End Sub

    ''' <summary>
    ''' A focused editable box turns yellow and goes back to white on LostFocus. Read-only boxes are
    ''' left alone by both handlers.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) _
                           Handles txtParentOwners.GotFocus, txtFlagType.GotFocus, _
                                    txtMa.GotFocus, txtTen.GotFocus, txtGhiChu.GotFocus, _
                                    txtStatus.GotFocus, txtCapDo.GotFocus, txtTGTN.GotFocus

        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow

    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) _
                            Handles txtParentOwners.LostFocus, txtFlagType.LostFocus, _
                                    txtMa.LostFocus, txtTen.LostFocus, txtGhiChu.LostFocus, _
                                    txtStatus.LostFocus, txtCapDo.LostFocus, txtTGTN.LostFocus

        If Not sender.ReadOnly Then sender.BackColor = Color.White

    End Sub

    ''' <summary>
    ''' The strings start empty so that ToString's Trim and the Save parameters never meet Nothing.
    ''' TableName prefixes every procedure name, so Load calls DMUC_TaiKhoanGiamTru_Load.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Table name for object
        mintCount = mintCount + 1
        mvarMa = ""
        mvarTen = ""
        mvarGhiChu = ""
        mvarNguoiDung = New BSNguoiDung
        TableName = "DMUC_TaiKhoanGiamTru"
    End Sub

    ''' <summary>
    ''' The default name is set and then replaced, so New("X") makes Save call X_Insert or X_Update.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        ' Table name for object
        mintCount = mintCount + 1
        mvarMa = ""
        mvarTen = ""
        mvarGhiChu = ""
        mvarNguoiDung = New BSNguoiDung
        TableName = "DMUC_TaiKhoanGiamTru"
        TableName = Table
    End Sub

    ''' <summary>
    ''' Only the numeric boxes are filtered here. A key that IsNumber rejects is marked Handled, so
    ''' it never reaches the text.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As KeyPressEventArgs) _
                    Handles txtParentOwners.KeyPress, txtFlagType.KeyPress, txtCapDo.KeyPress _
                                , txtTGTN.KeyPress, txtStatus.KeyPress

        If Not IsNumber(e) Then
            e.Handled = True        '' disable the character
        End If
    End Sub

#End Region

#Region " List View Methods "

    ''' <summary>
    ''' When given a ListView, it appends a new item, which already holds its text as the first
    ''' subitem, and then adds one empty subitem per column. Given a ListViewItem, it reuses that
    ''' item and its owning list instead. Tag keeps this object so a selected row can lead back to
    ''' it.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Dim myItem As ListViewItem
        Dim nCol As Integer, nCols As Integer
        Dim myList As ListView

        Try
            If TypeOf (Lv) Is ListView Then

                myList = CType(Lv, ListView)
                myItem = myList.Items.Add("")
                nCols = myList.Columns.Count

                For nCol = 1 To nCols
                    myItem.SubItems.Add("")
                Next

            Else

                myItem = CType(Lv, ListViewItem)
                myList = myItem.ListView

            End If

            With myItem
                .Tag = Me

                ' The column count decides which fields are shown: 1 shows Ten, 2 shows Ma and
                ' Ten, 3 adds ParentOwners, and 4 adds FlagType. Any other count leaves the text
                ' blank but still sets Tag.
                Select Case myList.Columns.Count
                    Case 1
                        .Text = mvarTen
                    Case 2
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                    Case 3
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        ' The Integer is converted implicitly to text, so 12 shows as "12" and 0
                        ' as "0".
                        .SubItems(2).Text = mvarParentOwners
                    Case 4
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarParentOwners
                        .SubItems(3).Text = mvarFlagType
                End Select

            End With
            myItem = Nothing
            myList = Nothing

            ShowToListView = True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    ''' <summary>
    ''' Rewrites the existing row at index nPos rather than adding one. An index outside the list
    ''' throws, shows a message and returns False.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim myItem As ListViewItem
        Dim myList As ListView

        Try
            If TypeOf (Lv) Is ListView Then

                myList = CType(Lv, ListView)
                myItem = myList.Items(nPos)

            Else

                myItem = CType(Lv, ListViewItem)
                myList = myItem.ListView

            End If

            With myItem
                .Tag = Me

                Select Case myList.Columns.Count
                    Case 1
                        .Text = mvarTen
                    Case 2
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                    Case 3
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarParentOwners
                    Case 4
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarParentOwners
                        .SubItems(3).Text = mvarFlagType
                End Select

            End With
            myItem = Nothing
            myList = Nothing

            ShowToListView = True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

#End Region

    ''' <summary>
    ''' MemberwiseClone copies the fields one by one, so the copy shares the same user object as the
    ''' original. The copy's ID is reset to 0 so that an optional Save inserts a new row, and Save's
    ''' result is not checked.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BLHAccTaiKhoanGiamTru
        Try
            Copy = CType(Me.MemberwiseClone(), BLHAccTaiKhoanGiamTru)
            Copy.ID = 0

            If IsSave Then
                If IsAccess = False Then
                    Copy.Save()
                Else
                    Call Copy.Save(True)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' A zero ID has nothing to delete, so the call reports success at once. A failed call shows a
    ''' message and returns the default False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim myCommand As New SqlCommand

        If mvarID = 0 Then Return True
        myCommand = New SqlCommand
        myCommand.CommandText = TableName & "_Delete"
        myCommand.Connection = Me.DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing
    End Function

    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand

        If mvarID = 0 Then Return True
        myCommand = New OleDb.OleDbCommand
        myCommand.CommandText = TableName & "_Delete"
        myCommand.Connection = Me.ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        myCommand = Nothing
    End Function

    ''' <summary>
    ''' Runs TableName_Delete_ByParent to remove every row that carries this Parent value. A zero
    ''' Parent is treated as having nothing to remove and returns True.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim myCommand As New SqlCommand

        If mvarParent = 0 Then Return True
        myCommand = New SqlCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = Me.DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing

    End Function

    ''' <summary>
    ''' This is the OleDb version of DeleteByParent, using ACCWork, and it sets False explicitly
    ''' after a failure.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand

        If mvarParent = 0 Then Return True
        myCommand = New OleDb.OleDbCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = Me.ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try
        myCommand = Nothing

    End Function

    ''' <summary>
    ''' Lists and combo boxes show the trimmed Ten. The constructors and GetObject keep mvarTen a
    ''' string, so Trim has a value to work on.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarTen.Trim
    End Function
End Class
