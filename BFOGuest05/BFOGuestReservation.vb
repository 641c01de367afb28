' Holds one guest record of a reservation, moves it between a database and an edit dialog, and
' writes it into list view rows. Each data operation comes in two forms: the parameterless one
' uses a SQL Server connection (DBWork), and the one taking IsAccess uses an OleDb connection
' (ACCWork); both call stored procedures named BFOGuestReservation_*. Title, country, agent,
' company, source and guest type are held as look-up objects. The guest row stores only their IDs,
' and each look-up object then loads itself. Show binds the dialog's controls to this object's
' WithEvents fields, fills the combo boxes and copies values in with ShowObject; on OK, TakeObject
' copies them back, and saving is left to the caller. Most database and form methods catch their
' own exceptions, show them in a message box titled with Title, and return False or Nothing rather
' than rethrowing.
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports System.Data.OleDb
Imports System.Data.OleDb.OleDbType
Imports BL05KhachHang1.BLKhachHang1
Imports BLData60.BLIndex
Imports BLData60.BLMaTenParent
''' <summary>
''' Inherits the base data class, which supplies the members used here but not declared here:
''' DBWork, ACCWork, DataIOMethod, Title and TableName.
''' </summary>
Public Class BFOGuestReservation
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Counts the instances created. Each constructor adds one and nothing shown subtracts, and
    ''' being Shared, it is one count for all instances.
    ''' </summary>
    Private Shared mintCount As Integer
#Region " Properties "
    Public Property ReportFileName() As String

#Region " Control Name "
    ''' <summary>
    ''' The WithEvents fields start empty and are pointed at the dialog's controls by
    ''' SetControlToObject. Assigning them is what attaches the Handles clauses below (cmdOK.Click
    ''' and the numeric KeyPress filter) to that dialog's controls.
    ''' </summary>
    Private WithEvents cmdOK As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents cmdNone As System.Windows.Forms.Button
    Private WithEvents cmdPrint As System.Windows.Forms.Button
    Private WithEvents txtGuestName As System.Windows.Forms.TextBox
    Private WithEvents txtFistName As System.Windows.Forms.TextBox
    Private WithEvents cboTitles As System.Windows.Forms.ComboBox
    Private WithEvents txtAdress As System.Windows.Forms.TextBox
    Private WithEvents txtCity As System.Windows.Forms.TextBox
    Private WithEvents txtPhone As System.Windows.Forms.TextBox
    Private WithEvents cboCountry As System.Windows.Forms.ComboBox
    Private WithEvents cboAgent As System.Windows.Forms.ComboBox
    Private WithEvents cboCompany As System.Windows.Forms.ComboBox
    Private WithEvents cboSource As System.Windows.Forms.ComboBox
    Private WithEvents txtGroupsGuest As System.Windows.Forms.TextBox
    Private WithEvents txtFlagType As System.Windows.Forms.TextBox
    Private WithEvents cboGuestType As System.Windows.Forms.ComboBox
#End Region
    'Order in database's field
    Dim mvarID As Integer
    Dim mvarParent As Integer
    Dim mvarGuestName As String = ""
    Dim mvarFistName As String = ""
    ''' <summary>
    ''' Look-up objects are created per instance with their table names. Load sets only their ID and
    ''' then lets each one load itself, and TakeObject replaces them with the objects picked in the
    ''' combo boxes.
    ''' </summary>
    Dim mvarTitles As New BLData60.BLIndex(mLib.TABLE_GuestTitle)
    Dim mvarAdress As String = ""
    Dim mvarCity As String = ""
    Dim mvarPhone As String = ""
    Dim mvarCountry As New BLData60.BLMaTenParent(mLib.TABLE_CHQuocGia)
    Dim mvarAgent As New BL05KhachHang1.BLKhachHang1(mLib.TABLE_KhachHang)
    Dim mvarCompany As New BL05KhachHang1.BLKhachHang1(mLib.TABLE_KhachHang)
    Dim mvarSource As New BLData60.BLMaTenParent(mLib.TABLE_GuestSource)
    ''' <summary>
    ''' GroupsGuest and FlagType are plain integers, typed into digit-filtered text boxes and shown
    ''' as "0" when zero.
    ''' </summary>
    Dim mvarGroupsGuest As Integer
    Dim mvarFlagType As Integer
    Dim mvarGuestType As New BLData60.BLIndex(mLib.TABLE_GuestType)
   
#Region " Object's properties MUST have "
    ''' <summary>
    ''' ID 0 means the guest is not yet stored: Save then inserts, Delete does nothing, and
    ''' ShowObject disables printing.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    ''' <summary>
    ''' Parent is stored with the row and is the key that DeleteByParent removes by.
    ''' </summary>
    Public Property Parent() As Integer
        Get
            Return mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
#End Region
    Public Property GuestName() As String
        Get
            Return mvarGuestName
        End Get
        Set(ByVal Value As String)
            mvarGuestName = Value
        End Set
    End Property
    Public Property FistName() As String
        Get
            Return mvarFistName
        End Get
        Set(ByVal Value As String)
            mvarFistName = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting Titles, like the other look-up properties, swaps the object reference; Save stores
    ''' only that object's ID.
    ''' </summary>
    Public Property Titles() As BLData60.BLIndex
        Get
            Return mvarTitles
        End Get
        Set(ByVal Value As BLData60.BLIndex)
            mvarTitles = Value
        End Set
    End Property
    Public Property Adress() As String
        Get
            Return mvarAdress
        End Get
        Set(ByVal Value As String)
            mvarAdress = Value
        End Set
    End Property
    Public Property City() As String
        Get
            Return mvarCity
        End Get
        Set(ByVal Value As String)
            mvarCity = Value
        End Set
    End Property
    Public Property Phone() As String
        Get
            Return mvarPhone
        End Get
        Set(ByVal Value As String)
            mvarPhone = Value
        End Set
    End Property
    Public Property Country() As BLData60.BLMaTenParent
        Get
            Return mvarCountry
        End Get
        Set(ByVal Value As BLData60.BLMaTenParent)
            mvarCountry = Value
        End Set
    End Property
    Public Property Agent() As BL05KhachHang1.BLKhachHang1
        Get
            Return mvarAgent
        End Get
        Set(ByVal Value As BL05KhachHang1.BLKhachHang1)
            mvarAgent = Value
        End Set
    End Property
    Public Property Company() As BL05KhachHang1.BLKhachHang1
        Get
            Return mvarCompany
        End Get
        Set(ByVal Value As BL05KhachHang1.BLKhachHang1)
            mvarCompany = Value
        End Set
    End Property
    Public Property Source() As BLData60.BLMaTenParent
        Get
            Return mvarSource
        End Get
        Set(ByVal Value As BLData60.BLMaTenParent)
            mvarSource = Value
        End Set
    End Property
    Public Property GroupsGuest() As Integer
        Get
            Return mvarGroupsGuest
        End Get
        Set(ByVal Value As Integer)
            mvarGroupsGuest = Value
        End Set
    End Property
    Public Property FlagType() As Integer
        Get
            Return mvarFlagType
        End Get
        Set(ByVal Value As Integer)
            mvarFlagType = Value
        End Set
    End Property
    Public Property GuestType() As BLData60.BLIndex
        Get
            Return mvarGuestType
        End Get
        Set(ByVal Value As BLData60.BLIndex)
            mvarGuestType = Value
        End Set
    End Property
#End Region
#Region " Object's functions MUST have "
    ''' <summary>
    ''' Opens the edit dialog on this guest, its combo boxes listing the look-up rows of DBWork.
    ''' True when OK took the entries back into the object; saving is left to the caller.
    ''' </summary>
    Public Function Show(Optional ByRef frmCaption As String = "") As Boolean
        Dim mForm As New frmGuestReservation
        Try
            ' A blank or spaces-only caption keeps the form's own title.
            If Trim(frmCaption) <> "" Then mForm.Text = frmCaption
            ' Binding must come first, because the combo fills and ShowObject below all go through
            ' the fields it sets, which are still Nothing before it runs.
            If Not SetControlToObject(mForm) Then Return False
            Dim mColTitles As New BLData60.BLColIndex(mLib.TABLE_GuestTitle)
            Dim mColGuestType As New BLData60.BLColIndex(mLib.TABLE_GuestType)
            Dim mColCountry As New BLData60.BLColMaTenParent(mLib.TABLE_CHQuocGia)
            Dim mColSource As New BLData60.BLColMaTenParent(mLib.TABLE_GuestSource)
            Dim mColKhachHang As New BL05KhachHang1.BLColKhachHang1(mLib.TABLE_KhachHang)
            ' The five collections are handled through Object, so these members are late-bound.
            ' Each collection gets this object's SQL connection, IO method and title before
            ' LoadAll, and the one customer collection fills both the agent and company boxes.
            For Each mCol As Object In New Object() {mColTitles, mColGuestType, mColCountry, mColSource, mColKhachHang}
                mCol.DBWork = Me.DBWork
                mCol.DataIOMethod = Me.DataIOMethod
                mCol.Title = Me.Title
                mCol.LoadAll()
            Next
            mColTitles.ShowToComboBox(Me.cboTitles)
            mColGuestType.ShowToComboBox(Me.cboGuestType)
            ' Country and source rows are added as the objects themselves, so SelectedItem in
            ' TakeObject yields a BLMaTenParent directly.
            For Each mObj As BLData60.BLMaTenParent In mColCountry
                Me.cboCountry.Items.Add(mObj)
            Next
            For Each mObj As BLData60.BLMaTenParent In mColSource
                Me.cboSource.Items.Add(mObj)
            Next
            mColKhachHang.ShowToComboBox(Me.cboAgent)
            mColKhachHang.ShowToComboBox(Me.cboCompany)
            ' ShowObject runs after all boxes are filled, since it selects items by their text and
            ' an empty box would find nothing.
            ShowObject()
            ' Only OK gives True. The dialog's result is set by cmdOK_Click after a successful
            ' TakeObject, and the form is disposed in Finally whatever the outcome.
            Return mForm.ShowDialog() = DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            mForm.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Copies control references from the form by name through late binding, so any form exposing
    ''' controls with these names works. A missing name throws, is reported, and yields False.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            'Reference to controls names
            Me.txtGuestName = mForm.txtGuestName
            Me.txtFistName = mForm.txtFistName
            Me.cboTitles = mForm.cboTitles
            Me.txtAdress = mForm.txtAdress
            Me.txtCity = mForm.txtCity
            Me.txtPhone = mForm.txtPhone
            Me.cboCountry = mForm.cboCountry
            Me.cboAgent = mForm.cboAgent
            Me.cboCompany = mForm.cboCompany
            Me.cboSource = mForm.cboSource
            Me.txtGroupsGuest = mForm.txtGroupsGuest
            Me.txtFlagType = mForm.txtFlagType
            Me.cboGuestType = mForm.cboGuestType

            Me.cmdOK = mForm.cmdOK
            Me.cmdCancel = mForm.cmdCancel
            Me.cmdNone = mForm.cmdNone
            Me.cmdPrint = mForm.cmdPrint
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Clears every input. The two numeric boxes get 0, which converts to the text "0", matching
    ''' how ShowObject shows a zero.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            'Reset here
            Me.txtGuestName.Text = ""
            Me.txtFistName.Text = ""
            Me.cboTitles.Text = ""
            Me.txtAdress.Text = ""
            Me.txtCity.Text = ""
            Me.txtPhone.Text = ""
            Me.cboCountry.Text = ""
            Me.cboAgent.Text = ""
            Me.cboCompany.Text = ""
            Me.cboSource.Text = ""
            Me.txtGroupsGuest.Text = 0
            Me.txtFlagType.Text = 0
            Me.cboGuestType.Text = ""
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Copies the fields into the bound controls, so SetControlToObject must have run first.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Try
            Me.txtGuestName.Text = mvarGuestName
            Me.txtFistName.Text = mvarFistName
            ' FindStringExact returns -1 when no item's text equals Ten. Setting SelectedIndex to
            ' -1 leaves the box with no selection, so TakeObject then keeps the current look-up
            ' object.
            Me.cboTitles.SelectedIndex = Me.cboTitles.FindStringExact(mvarTitles.Ten)
            Me.txtAdress.Text = mvarAdress
            Me.txtCity.Text = mvarCity
            Me.txtPhone.Text = mvarPhone
            Me.cboCountry.SelectedIndex = Me.cboCountry.FindStringExact(mvarCountry.Ten)
            Me.cboAgent.SelectedIndex = Me.cboAgent.FindStringExact(mvarAgent.Ten)
            Me.cboCompany.SelectedIndex = Me.cboCompany.FindStringExact(mvarCompany.Ten)
            Me.cboSource.SelectedIndex = Me.cboSource.FindStringExact(mvarSource.Ten)
            ' Zero is special-cased because formatting 0 with "#.##" yields an empty string; for
            ' example, 0 shows as "0" while 12 shows as "12".
            Me.txtGroupsGuest.Text = IIf(mvarGroupsGuest <> 0, mvarGroupsGuest.ToString("#.##"), 0)
            Me.txtFlagType.Text = IIf(mvarFlagType <> 0, mvarFlagType.ToString("#.##"), 0)
            Me.cboGuestType.SelectedIndex = Me.cboGuestType.FindStringExact(mvarGuestType.Ten)
            ' A guest not yet saved has ID 0, so printing is switched off; nothing here switches
            ' it back on.
            If Me.ID = 0 Then
                Me.cmdPrint.Enabled = False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reads the controls back into the fields and returns True on success. On an exception it
    ''' shows the message and returns the Boolean default False, so OK does not close the dialog.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            mvarGuestName = Me.txtGuestName.Text.Trim
            mvarFistName = Me.txtFistName.Text.Trim
            mvarAdress = Me.txtAdress.Text.Trim
            mvarCity = Me.txtCity.Text.Trim
            mvarPhone = Me.txtPhone.Text.Trim

            'Other properties here
            mvarGroupsGuest = If(txtGroupsGuest.Text.Trim <> "", CInt(txtGroupsGuest.Text.Trim), 0)
            mvarFlagType = If(txtFlagType.Text.Trim <> "", CInt(txtFlagType.Text.Trim), 0)
            ' The combo boxes hold the look-up objects themselves (Show fills them).
            If Me.cboTitles.SelectedItem IsNot Nothing Then mvarTitles = Me.cboTitles.SelectedItem
            If Me.cboCountry.SelectedItem IsNot Nothing Then mvarCountry = Me.cboCountry.SelectedItem
            If Me.cboAgent.SelectedItem IsNot Nothing Then mvarAgent = Me.cboAgent.SelectedItem
            If Me.cboCompany.SelectedItem IsNot Nothing Then mvarCompany = Me.cboCompany.SelectedItem
            If Me.cboSource.SelectedItem IsNot Nothing Then mvarSource = Me.cboSource.SelectedItem
            If Me.cboGuestType.SelectedItem IsNot Nothing Then mvarGuestType = Me.cboGuestType.SelectedItem
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Reads the row whose ID is mvarID through SQL Server, then has each look-up object load
    ''' itself. Returns False when no row matches or on an error.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim dtrTmp As SqlDataReader
        Dim cmdTmp As New SqlCommand()
        Dim strSQL As String
        Try
            strSQL = "BFOGuestReservation_Load"
            cmdTmp.CommandText = strSQL
            cmdTmp.Connection = DBWork
            cmdTmp.Parameters.AddWithValue("@mvarID", mvarID)
            cmdTmp.CommandType = CommandType.StoredProcedure
            dtrTmp = cmdTmp.ExecuteReader()
            ' Columns are read by position 0 to 14, so the result set of BFOGuestReservation_Load
            ' must keep this exact column order. If no row comes back, the reader is closed and
            ' Load returns False.
            If dtrTmp.Read() Then
                ' A NULL column becomes 0 for numbers and an empty string for text; only the ID of
                ' each look-up object is set here.
                mvarID = IIf(dtrTmp.IsDBNull(0), 0, dtrTmp.GetValue(0))
                mvarParent = IIf(dtrTmp.IsDBNull(1), 0, dtrTmp.GetValue(1))
                mvarGuestName = IIf(dtrTmp.IsDBNull(2), "", dtrTmp.GetValue(2))
                mvarFistName = IIf(dtrTmp.IsDBNull(3), "", dtrTmp.GetValue(3))
                mvarTitles.ID = IIf(dtrTmp.IsDBNull(4), 0, dtrTmp.GetValue(4))
                mvarAdress = IIf(dtrTmp.IsDBNull(5), "", dtrTmp.GetValue(5))
                mvarCity = IIf(dtrTmp.IsDBNull(6), "", dtrTmp.GetValue(6))
                mvarPhone = IIf(dtrTmp.IsDBNull(7), "", dtrTmp.GetValue(7))
                mvarCountry.ID = IIf(dtrTmp.IsDBNull(8), 0, dtrTmp.GetValue(8))
                mvarAgent.ID = IIf(dtrTmp.IsDBNull(9), 0, dtrTmp.GetValue(9))
                mvarCompany.ID = IIf(dtrTmp.IsDBNull(10), 0, dtrTmp.GetValue(10))
                mvarSource.ID = IIf(dtrTmp.IsDBNull(11), 0, dtrTmp.GetValue(11))
                mvarGroupsGuest = IIf(dtrTmp.IsDBNull(12), 0, dtrTmp.GetValue(12))
                mvarFlagType = IIf(dtrTmp.IsDBNull(13), 0, dtrTmp.GetValue(13))
                mvarGuestType.ID = IIf(dtrTmp.IsDBNull(14), 0, dtrTmp.GetValue(14))
            Else
                dtrTmp.Close()
                Return False
            End If
            ' The reader is closed before the look-up objects are given this same connection and
            ' loaded, because an open SqlDataReader keeps the connection busy unless multiple
            ' active result sets are enabled.
            dtrTmp.Close()
            ' Load returns True whatever these look-up loads return.
            mvarTitles.DBWork = Me.DBWork
            mvarTitles.DataIOMethod = Me.DataIOMethod
            mvarTitles.Load()
            mvarCountry.DBWork = Me.DBWork
            mvarCountry.DataIOMethod = Me.DataIOMethod
            mvarCountry.Load()
            mvarAgent.DBWork = Me.DBWork
            mvarAgent.DataIOMethod = Me.DataIOMethod
            mvarAgent.Load()
            mvarCompany.DBWork = Me.DBWork
            mvarCompany.DataIOMethod = Me.DataIOMethod
            mvarCompany.Load()
            mvarSource.DBWork = Me.DBWork
            mvarSource.DataIOMethod = Me.DataIOMethod
            mvarSource.Load()
            mvarGuestType.DBWork = Me.DBWork
            mvarGuestType.DataIOMethod = Me.DataIOMethod
            mvarGuestType.Load()
            cmdTmp = Nothing
            Return True
        Catch ex As Exception
            If dtrTmp IsNot Nothing AndAlso Not dtrTmp.IsClosed Then dtrTmp.Close()
            Load = False
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same steps as Load but through OleDb on ACCWork, passing True to the look-up loads so they
    ''' take the OleDb path as well.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim dtrTmp As OleDbDataReader
        Dim cmdTmp As New OleDbCommand()
        Dim strSQL As String
        Try
            strSQL = "BFOGuestReservation_Load"
            cmdTmp.CommandText = strSQL
            cmdTmp.Connection = ACCWork
            ' OleDb binds parameters by position, so this single ID value is what the stored query
            ' receives first, whatever its parameter is named.
            cmdTmp.Parameters.AddWithValue("@mvarID", mvarID)
            cmdTmp.CommandType = CommandType.StoredProcedure
            dtrTmp = cmdTmp.ExecuteReader()
            ' Uses the same 15-column order and the same NULL defaults as the SQL Server Load.
            If dtrTmp.Read() Then
                mvarID = IIf(dtrTmp.IsDBNull(0), 0, dtrTmp.GetValue(0))
                mvarParent = IIf(dtrTmp.IsDBNull(1), 0, dtrTmp.GetValue(1))
                mvarGuestName = IIf(dtrTmp.IsDBNull(2), "", dtrTmp.GetValue(2))
                mvarFistName = IIf(dtrTmp.IsDBNull(3), "", dtrTmp.GetValue(3))
                mvarTitles.ID = IIf(dtrTmp.IsDBNull(4), 0, dtrTmp.GetValue(4))
                mvarAdress = IIf(dtrTmp.IsDBNull(5), "", dtrTmp.GetValue(5))
                mvarCity = IIf(dtrTmp.IsDBNull(6), "", dtrTmp.GetValue(6))
                mvarPhone = IIf(dtrTmp.IsDBNull(7), "", dtrTmp.GetValue(7))
                mvarCountry.ID = IIf(dtrTmp.IsDBNull(8), 0, dtrTmp.GetValue(8))
                mvarAgent.ID = IIf(dtrTmp.IsDBNull(9), 0, dtrTmp.GetValue(9))
                mvarCompany.ID = IIf(dtrTmp.IsDBNull(10), 0, dtrTmp.GetValue(10))
                mvarSource.ID = IIf(dtrTmp.IsDBNull(11), 0, dtrTmp.GetValue(11))
                mvarGroupsGuest = IIf(dtrTmp.IsDBNull(12), 0, dtrTmp.GetValue(12))
                mvarFlagType = IIf(dtrTmp.IsDBNull(13), 0, dtrTmp.GetValue(13))
                mvarGuestType.ID = IIf(dtrTmp.IsDBNull(14), 0, dtrTmp.GetValue(14))
            Else
                dtrTmp.Close()
                Return False
            End If
            ' Closed before the look-up objects are loaded over the same ACCWork connection.
            dtrTmp.Close()
            mvarTitles.ACCWork = Me.ACCWork
            mvarTitles.DataIOMethod = Me.DataIOMethod
            mvarTitles.Load(True)
            mvarCountry.ACCWork = Me.ACCWork
            mvarCountry.DataIOMethod = Me.DataIOMethod
            mvarCountry.Load(True)
            mvarAgent.ACCWork = Me.ACCWork
            mvarAgent.DataIOMethod = Me.DataIOMethod
            mvarAgent.Load(True)
            mvarCompany.ACCWork = Me.ACCWork
            mvarCompany.DataIOMethod = Me.DataIOMethod
            mvarCompany.Load(True)
            mvarSource.ACCWork = Me.ACCWork
            mvarSource.DataIOMethod = Me.DataIOMethod
            mvarSource.Load(True)
            mvarGuestType.ACCWork = Me.ACCWork
            mvarGuestType.DataIOMethod = Me.DataIOMethod
            mvarGuestType.Load(True)
            cmdTmp = Nothing
            Return True
        Catch ex As Exception
            If dtrTmp IsNot Nothing AndAlso Not dtrTmp.IsClosed Then dtrTmp.Close()
            Load = False
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Inserts when mvarID is 0 and updates otherwise, passing each look-up object's ID rather than
    ''' its text. The parameters are built outside the Try, so an error there reaches the caller.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim cmdTmp As New SqlCommand()
        'Check ID
        If mvarID = 0 Then
            cmdTmp.CommandText = "BFOGuestReservation_Insert"
            ' On insert, @mvarID is an output parameter whose initial 0 is replaced by the
            ' procedure, and its value is copied back to mvarID after execution.
            cmdTmp.Parameters.AddWithValue("@mvarID", mvarID)
            cmdTmp.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            cmdTmp.Parameters.AddWithValue("@mvarID", mvarID)
            cmdTmp.CommandText = "BFOGuestReservation_Update"
        End If
        'Save
        cmdTmp.Connection = DBWork
        cmdTmp.CommandType = CommandType.StoredProcedure
        'Database's field parameters follow
        cmdTmp.Parameters.AddWithValue("@mvarParent", mvarParent)
        cmdTmp.Parameters.AddWithValue("@mvarGuestName", mvarGuestName)
        cmdTmp.Parameters.AddWithValue("@mvarFistName", mvarFistName)
        cmdTmp.Parameters.AddWithValue("@mvarTitles", mvarTitles.ID)
        cmdTmp.Parameters.AddWithValue("@mvarAdress", mvarAdress)
        cmdTmp.Parameters.AddWithValue("@mvarCity", mvarCity)
        cmdTmp.Parameters.AddWithValue("@mvarPhone", mvarPhone)
        cmdTmp.Parameters.AddWithValue("@mvarCountry", mvarCountry.ID)
        cmdTmp.Parameters.AddWithValue("@mvarAgent", mvarAgent.ID)
        cmdTmp.Parameters.AddWithValue("@mvarCompany", mvarCompany.ID)
        cmdTmp.Parameters.AddWithValue("@mvarSource", mvarSource.ID)
        cmdTmp.Parameters.AddWithValue("@mvarGroupsGuest", mvarGroupsGuest)
        cmdTmp.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        cmdTmp.Parameters.AddWithValue("@mvarGuestType", mvarGuestType.ID)
        Try
            cmdTmp.ExecuteNonQuery()
            ' Only a new row (ID still 0) takes the returned key. For example, an insert that
            ' yields 57 leaves ID at 57, so a second Save then updates that row.
            If mvarID = 0 Then mvarID = cmdTmp.Parameters("@mvarID").Value
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        cmdTmp = Nothing
    End Function
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim cmdTmp As New OleDbCommand()
        'Check ID
        If mvarID = 0 Then
            cmdTmp.CommandText = "BFOGuestReservation_Insert"
        Else
            cmdTmp.Parameters.AddWithValue("@mvarID", mvarID)
            cmdTmp.CommandText = "BFOGuestReservation_Update"
        End If
        'Save
        cmdTmp.Connection = ACCWork
        cmdTmp.CommandType = CommandType.StoredProcedure
        'Database's field parameters follow
        cmdTmp.Parameters.AddWithValue("@mvarParent", mvarParent)
        cmdTmp.Parameters.AddWithValue("@mvarGuestName", mvarGuestName)
        cmdTmp.Parameters.AddWithValue("@mvarFistName", mvarFistName)
        cmdTmp.Parameters.AddWithValue("@mvarTitles", mvarTitles.ID)
        cmdTmp.Parameters.AddWithValue("@mvarAdress", mvarAdress)
        cmdTmp.Parameters.AddWithValue("@mvarCity", mvarCity)
        cmdTmp.Parameters.AddWithValue("@mvarPhone", mvarPhone)
        cmdTmp.Parameters.AddWithValue("@mvarCountry", mvarCountry.ID)
        cmdTmp.Parameters.AddWithValue("@mvarAgent", mvarAgent.ID)
        cmdTmp.Parameters.AddWithValue("@mvarCompany", mvarCompany.ID)
        cmdTmp.Parameters.AddWithValue("@mvarSource", mvarSource.ID)
        cmdTmp.Parameters.AddWithValue("@mvarGroupsGuest", mvarGroupsGuest)
        cmdTmp.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        cmdTmp.Parameters.AddWithValue("@mvarGuestType", mvarGuestType.ID)
        Try
            cmdTmp.ExecuteNonQuery()
        ' @@IDENTITY returns the last autonumber created on this connection, so the query must run
        ' on ACCWork right after the insert, before anything else inserts on it.
        If mvarID = 0 Then
            Dim cmd As New OleDb.OleDbCommand
            cmd.Connection = ACCWork
            cmd.CommandText = "SELECT @@IDENTITY "
            Try
                mvarID = cmd.ExecuteScalar()
                cmd = Nothing
            Catch ex As Exception
                cmd = Nothing
                MessageBox.Show(ex.Message.ToString() & "Can't get object's ID after inserted to database", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        cmdTmp = Nothing
    End Function
#End Region
    ''' <summary>
    ''' Sets the table name to DATA_FOGuest and counts the instance.
    ''' </summary>
    Public Sub New()
        mintCount = mintCount + 1
        TableName = "DATA_FOGuest"
    End Sub
    ''' <summary>
    ''' The Table argument is what the table name ends up as.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mintCount = mintCount + 1
        TableName = "DATA_FOGuest"
        TableName = Table
    End Sub

#Region " Control events "

    'Code in here
    Private Sub Check_NumberData(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGroupsGuest.KeyPress, txtFlagType.KeyPress
        ' Swallows any key that IsNumber rejects by marking it handled, so the text box never
        ' receives it. This covers typed keys only, not text set by code.
        If Not BLData60.BNHDataLibrary.IsNumber(e) Then
            e.Handled = True
        End If
    End Sub

    ' OK closes the dialog only once the entries are taken back into the object.
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        ' FindForm gives the dialog holding the button, and setting its DialogResult closes the
        ' modal dialog with OK. A failed TakeObject leaves the dialog open.
        If TakeObject() Then cmdOK.FindForm().DialogResult = DialogResult.OK
    End Sub
#End Region

#Region " Other functions "
    ''' <summary>
    ''' Writes this guest into a list view row: given a ListView it appends a new row, and given a
    ''' ListViewItem it fills that row. The number of columns decides which fields appear, and the
    ''' row's Tag points back to this object.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Dim aryRowValue As ListViewItem
        Dim intCount As Integer
        Dim recLv As ListView
        Try
            If TypeOf (Lv) Is ListView Then
                recLv = Lv
                ' A new item already has one subitem for its text, and one more is added per
                ' column. This leaves spare slots, so subitem indexes 1 to 3 exist for up to four
                ' columns.
                aryRowValue = recLv.Items.Add("")
                For intCount = 1 To recLv.Columns.Count
                    aryRowValue.SubItems.Add("")
                Next intCount
            Else

                aryRowValue = Lv
                recLv = aryRowValue.ListView
            End If
            With aryRowValue
                .Tag = Me
                ' Column counts other than 1 to 4 match no case, so only Tag is set.
                Select Case recLv.Columns.Count
                    Case 1
                        'Value list follow reccorecLvng to columns order
                        .Text = mvarGuestName
                    Case 2
                        .Text = mvarGuestName
                        .SubItems.Item(1).Text = mvarFistName
                    Case 3
                        .Text = mvarGuestName
                        .SubItems.Item(1).Text = mvarFistName
                        ' The third column shows the first linked party found: the company when
                        ' its ID is nonzero, else the agent, else the source. For example, company
                        ' ID 0 and agent ID 7 shows the agent's name.
                        If mvarCompany.ID <> 0 Then
                            .SubItems.Item(2).Text = mvarCompany.Ten
                        Else
                            If mvarAgent.ID <> 0 Then
                                .SubItems.Item(2).Text = mvarAgent.Ten
                            Else
                                .SubItems.Item(2).Text = mvarSource.Ten
                            End If
                        End If
                    Case 4
                        .Text = mvarGuestName
                        .SubItems.Item(1).Text = mvarFistName
                        If mvarCompany.ID <> 0 Then
                            .SubItems.Item(2).Text = mvarCompany.Ten
                        Else
                            If mvarAgent.ID <> 0 Then
                                .SubItems.Item(2).Text = mvarAgent.Ten
                            Else
                                .SubItems.Item(2).Text = mvarSource.Ten
                            End If
                        End If
                        .SubItems.Item(3).Text = mvarGuestType.Ten
                End Select
            End With
            aryRowValue = Nothing
            recLv = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Refreshes the existing row at index nPos instead of adding one. nPos must be a valid index,
    ''' or the exception is reported and the function returns False; with a ListViewItem, nPos is
    ''' ignored.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim rowValue As ListViewItem
        Dim recLv As ListView
        Try
            If TypeOf (Lv) Is ListView Then
                recLv = Lv
                rowValue = recLv.Items(nPos)
            Else
                rowValue = Lv
                recLv = rowValue.ListView
            End If
            With rowValue
                .Tag = Me
                ' Column layout and the company, agent, source fallback match the first overload,
                ' and the row must already have subitems up to the column count.
                Select Case recLv.Columns.Count
                    Case 1
                        'Value list follow recLvng to columns order
                        .Text = mvarGuestName
                    Case 2
                        .Text = mvarGuestName
                        .SubItems.Item(1).Text = mvarFistName
                    Case 3
                        .Text = mvarGuestName
                        .SubItems.Item(1).Text = mvarFistName
                        If mvarCompany.ID <> 0 Then
                            .SubItems.Item(2).Text = mvarCompany.Ten
                        Else
                            If mvarAgent.ID <> 0 Then
                                .SubItems.Item(2).Text = mvarAgent.Ten
                            Else
                                .SubItems.Item(2).Text = mvarSource.Ten
                            End If
                        End If
                    Case 4
                        .Text = mvarGuestName
                        .SubItems.Item(1).Text = mvarFistName
                        If mvarCompany.ID <> 0 Then
                            .SubItems.Item(2).Text = mvarCompany.Ten
                        Else
                            If mvarAgent.ID <> 0 Then
                                .SubItems.Item(2).Text = mvarAgent.Ten
                            Else
                                .SubItems.Item(2).Text = mvarSource.Ten
                            End If
                        End If
                        .SubItems.Item(3).Text = mvarGuestType.Ten
                End Select
            End With
            rowValue = Nothing
            recLv = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Joins the two name fields with no separator, so "A" and "B" give "AB".
    ''' </summary>
    Public ReadOnly Property FullName() As String
        Get
            Return mvarGuestName & mvarFistName
        End Get
    End Property
    ''' <summary>
    ''' Returns a copy with ID 0 and, when IsSave is True, saves it at once through SQL Server or,
    ''' with IsAccess, through OleDb. On an error it returns Nothing.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BFOGuestReservation
        Try
            Copy = New BFOGuestReservation()
            ' Copy is a shallow copy of this instance, so the lookup objects are shared. Setting ID
            ' to 0 below clears only the copy's ID, so the Save that follows inserts a new row and
            ' the copy takes the new ID.
            Copy = CType(Me.MemberwiseClone(), BFOGuestReservation)
            Copy.ID = 0
            If IsSave Then
                If Not IsAccess Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' An unsaved guest (ID 0) has no row, so Delete returns True without touching the database;
    ''' otherwise it deletes by ID through the stored procedure.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim cmdTmp As New SqlCommand()
        'Check ID
        If mvarID = 0 Then Return True
        cmdTmp = New SqlCommand()
        cmdTmp.CommandText = "BFOGuestReservation_Delete"
        'Save
        cmdTmp.Connection = DBWork
        cmdTmp.CommandType = CommandType.StoredProcedure
        'Database's field parameters follow
        cmdTmp.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            cmdTmp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmdTmp = Nothing
    End Function
    ''' <summary>
    ''' OleDb version of Delete on ACCWork; an error is reported and returns False.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim cmdTmp As New OleDbCommand()
        'Check ID
        If mvarID = 0 Then Return True
        cmdTmp = New OleDb.OleDbCommand()
        cmdTmp.CommandText = "BFOGuestReservation_Delete"
        'Save
        cmdTmp.Connection = ACCWork
        cmdTmp.CommandType = CommandType.StoredProcedure
        'Database's field parameters follow
        cmdTmp.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            cmdTmp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        cmdTmp = Nothing
    End Function
    ''' <summary>
    ''' Deletes every row sharing this object's Parent in one stored procedure call. A Parent of 0
    ''' does nothing and returns True.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim cmdTmp As New SqlCommand()
        'Check ID
        If mvarParent = 0 Then Return True
        cmdTmp = New SqlCommand()
        cmdTmp.CommandText = "BFOGuestReservation_Delete_ByParent"
        'Save
        cmdTmp.Connection = DBWork
        cmdTmp.CommandType = CommandType.StoredProcedure
        'Database's field parameters follow
        cmdTmp.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            cmdTmp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmdTmp = Nothing
    End Function
    ''' <summary>
    ''' OleDb version of DeleteByParent on ACCWork, with the same Parent 0 shortcut and False on an
    ''' error.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim cmdTmp As New OleDbCommand()
        'Check ID
        If mvarParent = 0 Then Return True
        cmdTmp = New OleDb.OleDbCommand()
        cmdTmp.CommandText = "BFOGuestReservation_Delete_ByParent"
        'Save
        cmdTmp.Connection = ACCWork
        cmdTmp.CommandType = CommandType.StoredProcedure
        'Database's field parameters follow
        cmdTmp.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            cmdTmp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        cmdTmp = Nothing
    End Function
#End Region
End Class
