' Holds one guest discount record, with discount values for room, food and beverage, minibar,
' laundry and other services plus a linked guest and user, and moves it between a dialog, list
' views, Xceed grids and either a SQL Server or an OleDb database. Show binds the form's controls
' to this object's WithEvents fields, fills them from the fields with ShowObject and opens the
' dialog, and TakeObject reads the controls back into the fields. Load, Save, Delete and
' DeleteByParent each come in a SqlClient form using DBWork and an OleDb form using ACCWork. Each
' of them calls a stored procedure whose name is TableName plus a suffix. After a row is read, the
' linked guest and user objects are loaded over the same connection.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports BLData60.BNHDataLibrary
Imports DalneRen.BSHSubFunctions
''' <summary>
''' TableName, DBWork, ACCWork, DataIOMethod and Title are used through Me but not declared here, so
''' every database call and error message depends on what the base class supplies.
''' </summary>
Public Class BLHDiscountGuest : Inherits BLData60.BNHBaseDataClass
#Region "Attributes"
    ''' <summary>
    ''' Shared by all instances: each constructor adds one to it, and nothing in this class ever
    ''' lowers it.
    ''' </summary>
    Private Shared mintCount As Int32
#End Region
#Region "Properties"
    Public Property ReportFileName() As String

    ''' <summary>
    ''' Zero marks a record not yet stored: Save inserts instead of updating, Delete and the
    ''' ID-based loads have nothing to match, and ShowObject disables Print.
    ''' </summary>
    Public Property ID() As Int32
        Get
            Return mvarID
        End Get
        Set(ByVal value As Int32)
            mvarID = value
        End Set
    End Property

    ''' <summary>
    ''' Rows that share a nonzero Parent are removed together by DeleteByParent; zero makes
    ''' DeleteByParent return True without touching the database.
    ''' </summary>
    Public Property Parent() As Int32
        Get
            Return mvarParent
        End Get
        Set(ByVal value As Int32)
            mvarParent = value
        End Set
    End Property

    ''' <summary>
    ''' Only the guest's ID goes into this record's row; the rest of the guest is filled by loading
    ''' it after GetObject reads the row.
    ''' </summary>
    Public Property Guest() As BFOGuest05.BFOGuest
        Get
            Return mvarGuest
        End Get
        Set(ByVal value As BFOGuest05.BFOGuest)
            mvarGuest = value
        End Set
    End Property

    ''' <summary>
    ''' 1/1/1900 is the no-date value: it is the constructor default and the NULL replacement in
    ''' GetObject, and ShowObject shows today's date in its place.
    ''' </summary>
    Public Property NgayThang() As Date
        Get
            Return mvarNgayThang
        End Get
        Set(ByVal value As Date)
            mvarNgayThang = value
        End Set
    End Property

    Public Property DiscountFB() As Double
        Get
            Return mvarDiscountFB
        End Get
        Set(ByVal value As Double)
            mvarDiscountFB = value
        End Set
    End Property

    Public Property DiscountRoom() As Double
        Get
            Return mvarDiscountRoom
        End Get
        Set(ByVal value As Double)
            mvarDiscountRoom = value
        End Set
    End Property

    Public Property DiscountMiniBar() As Double
        Get
            Return mvarDiscountMiniBar
        End Get
        Set(ByVal value As Double)
            mvarDiscountMiniBar = value
        End Set
    End Property

    Public Property DiscountLaundry() As Double
        Get
            Return mvarDiscountLaundry
        End Get
        Set(ByVal value As Double)
            mvarDiscountLaundry = value
        End Set
    End Property

    Public Property DiscountOtherSerices() As Double
        Get
            Return mvarDiscountOtherSerices
        End Get
        Set(ByVal value As Double)
            mvarDiscountOtherSerices = value
        End Set
    End Property

    ''' <summary>
    ''' Stored by ID only, loaded after the row is read, and matched in the dialog by UserName.
    ''' </summary>
    Public Property NguoiDung() As PRINOVO.BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(ByVal value As PRINOVO.BSNguoiDung)
            mvarNguoiDung = value
        End Set
    End Property

    Public Property CapDo() As Int32
        Get
            Return mvarCapDo
        End Get
        Set(ByVal value As Int32)
            mvarCapDo = value
        End Set
    End Property

    ''' <summary>
    ''' TakeObject overwrites this with the current time whatever the dialog holds, and the SQL Save
    ''' hands it to GetServeDate before sending it.
    ''' </summary>
    Public Property TGTN() As Date
        Get
            Return mvarTGTN
        End Get
        Set(ByVal value As Date)
            mvarTGTN = value
        End Set
    End Property

    Public Property FlagType() As Int32
        Get
            Return mvarFlagType
        End Get
        Set(ByVal value As Int32)
            mvarFlagType = value
        End Set
    End Property

    Public Property Status() As Int32
        Get
            Return mvarStatus
        End Get
        Set(ByVal value As Int32)
            mvarStatus = value
        End Set
    End Property

    Public Property GhiChu() As String
        Get
            Return mvarGhiChu
        End Get
        Set(ByVal value As String)
            mvarGhiChu = value
        End Set
    End Property
#End Region

#Region "Objects"
    ''' <summary>
    ''' Set in SetControlToObject. Because these are WithEvents fields, assigning a form's control
    ''' to one hooks that control to the Handles handlers in this class, so keystrokes and focus
    ''' changes on the form run code here.
    ''' </summary>
    Private WithEvents cmdOK As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents cmdNone As System.Windows.Forms.Button
    Private WithEvents cmdPrint As System.Windows.Forms.Button

    Private WithEvents cboGuest As System.Windows.Forms.ComboBox
    Private WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Private WithEvents txtDiscountFB As System.Windows.Forms.TextBox
    Private WithEvents txtDiscountRoom As System.Windows.Forms.TextBox
    Private WithEvents txtDiscountMiniBar As System.Windows.Forms.TextBox
    Private WithEvents txtDiscountLaundry As System.Windows.Forms.TextBox
    Private WithEvents txtDiscountOtherSerices As System.Windows.Forms.TextBox
    Private WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
    Private WithEvents txtCapDo As System.Windows.Forms.TextBox
    Private WithEvents txtTGTN As System.Windows.Forms.TextBox
    Private WithEvents txtFlagType As System.Windows.Forms.TextBox
    Private WithEvents txtStatus As System.Windows.Forms.TextBox
    Private WithEvents txtGhiChu As System.Windows.Forms.TextBox
#End Region

#Region "Members"
    Private mvarID As Int32
    Private mvarParent As Int32
    Private mvarGuest As BFOGuest05.BFOGuest
    Private mvarNgayThang As Date
    Private mvarDiscountFB As Double
    Private mvarDiscountRoom As Double
    Private mvarDiscountMiniBar As Double
    Private mvarDiscountLaundry As Double
    Private mvarDiscountOtherSerices As Double
    Private mvarNguoiDung As PRINOVO.BSNguoiDung
    Private mvarCapDo As Int32
    Private mvarTGTN As Date
    Private mvarFlagType As Int32
    Private mvarStatus As Int32
    Private mvarGhiChu As String
#End Region

#Region "Methods"
    ''' <summary>
    ''' Order matters: the controls must be bound before ShowObject writes to them, or the fields
    ''' are still Nothing. Returns True only when the dialog closes with OK; any other close leaves
    ''' the default False, and an exception returns Nothing, which a Boolean reads as False.
    ''' </summary>
    Public Overridable Function Show(Optional ByRef frmCaption As String = "") As Boolean
        Dim mForm As New frmDiscountGuest

        Try
            With mForm
                ' A blank or all-space caption keeps the form's own title.
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                ' Gives the form this same instance through its mObject member.
                .mObject = Me
                SetControlToObject(mForm)
                .PrepareControls()
                ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    Show = True
                End If
                ' Dispose is reached only when nothing above throws.
                .Dispose()
            End With
            mForm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Copies the form's controls into the WithEvents fields by late binding, so mForm may be any
    ''' form with members of exactly these names. A missing member throws at run time, and the
    ''' method then shows the message and returns False.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            cboGuest = mForm.cboGuest
            txtNgayThang = mForm.txtNgayThang
            txtDiscountFB = mForm.txtDiscountFB
            txtDiscountRoom = mForm.txtDiscountRoom
            txtDiscountMiniBar = mForm.txtDiscountMiniBar
            txtDiscountLaundry = mForm.txtDiscountLaundry
            txtDiscountOtherSerices = mForm.txtDiscountOtherSerices
            cboNguoiDung = mForm.cboNguoiDung
            txtCapDo = mForm.txtCapDo
            txtTGTN = mForm.txtTGTN
            txtFlagType = mForm.txtFlagType
            txtStatus = mForm.txtStatus
            txtGhiChu = mForm.txtGhiChu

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

    ''' <summary>
    ''' Puts the dialog into its blank state: text and combo boxes empty, numeric boxes "0". The
    ''' buttons are left as they are.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            cboGuest.Text = ""
            txtNgayThang.Text = ""
            txtDiscountFB.Text = "0"
            txtDiscountRoom.Text = "0"
            txtDiscountMiniBar.Text = "0"
            txtDiscountLaundry.Text = "0"
            txtDiscountOtherSerices.Text = "0"
            cboNguoiDung.Text = ""
            txtCapDo.Text = "0"
            txtTGTN.Text = ""
            txtFlagType.Text = "0"
            txtStatus.Text = "0"
            txtGhiChu.Text = ""

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the fields into the bound controls. SetControlToObject must have run first, or the
    ''' first control access throws and the method returns False.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Try
            ' A guest not in the list (a new record) leaves nothing selected.
            cboGuest.SelectedIndex = cboGuest.FindStringExact(mvarGuest.FullName)
            ' The 1/1/1900 no-date value is shown as today's date rather than as 1900.
            txtNgayThang.Text = IIf(mvarNgayThang <> #1/1/1900#, mvarNgayThang.ToShortDateString(), Today())
            ' A zero rate is written as 0. Other values keep their fractional part, so 12.6 shows
            ' as "12.6" in the current culture's format.
            txtDiscountFB.Text = IIf(mvarDiscountFB <> 0, mvarDiscountFB.ToString("R"), 0)
            txtDiscountRoom.Text = IIf(mvarDiscountRoom <> 0, mvarDiscountRoom.ToString("R"), 0)
            txtDiscountMiniBar.Text = IIf(mvarDiscountMiniBar <> 0, mvarDiscountMiniBar.ToString("R"), 0)
            txtDiscountLaundry.Text = IIf(mvarDiscountLaundry <> 0, mvarDiscountLaundry.ToString("R"), 0)
            txtDiscountOtherSerices.Text = IIf(mvarDiscountOtherSerices <> 0, mvarDiscountOtherSerices.ToString("R"), 0)
            ' A user whose UserName is not in the list gets index -1, so nothing is selected.
            cboNguoiDung.SelectedIndex = cboNguoiDung.FindStringExact(mvarNguoiDung.UserName)
            ' The "######" format turns 0 into an empty string, which is why the IIf writes zero
            ' as 0; 42 shows as "42".
            txtCapDo.Text = IIf(mvarCapDo <> 0, mvarCapDo.ToString("######"), 0)
            txtTGTN.Text = IIf(mvarTGTN <> #1/1/1900#, mvarTGTN.ToShortDateString(), Today())
            txtFlagType.Text = IIf(mvarFlagType <> 0, mvarFlagType.ToString("######"), 0)
            txtStatus.Text = IIf(mvarStatus <> 0, mvarStatus.ToString("######"), 0)
            txtGhiChu.Text = mvarGhiChu

            ' Print is disabled for an unsaved record. This method never enables it, so a saved
            ' record keeps whatever state the form gave the button.
            If ID = 0 Then
                cmdPrint.Enabled = False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the controls back with current-culture conversions, one field at a time. If a
    ''' conversion throws, for example "abc" in a discount box, the fields before it already hold
    ''' their new values, the message is shown and the result is the default False.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            If txtNgayThang.Text.Trim <> "" Then
                ' The trimmed text is converted to a Date implicitly, so it must parse as a date
                ' in the current culture; an empty box becomes the no-date value 1/1/1900.
                mvarNgayThang = txtNgayThang.Text.Trim
            Else
                mvarNgayThang = #1/1/1900#
            End If
            ' An empty box means 0. Otherwise CDbl parses the text using the current culture's
            ' decimal separator, so "12,5" and "12.5" are read differently by culture.
            mvarDiscountFB = If(txtDiscountFB.Text.Trim <> "", CDbl(txtDiscountFB.Text.Trim), 0)
            mvarDiscountRoom = If(txtDiscountRoom.Text.Trim <> "", CDbl(txtDiscountRoom.Text.Trim), 0)
            mvarDiscountMiniBar = If(txtDiscountMiniBar.Text.Trim <> "", CDbl(txtDiscountMiniBar.Text.Trim), 0)
            mvarDiscountLaundry = If(txtDiscountLaundry.Text.Trim <> "", CDbl(txtDiscountLaundry.Text.Trim), 0)
            mvarDiscountOtherSerices = If(txtDiscountOtherSerices.Text.Trim <> "", CDbl(txtDiscountOtherSerices.Text.Trim), 0)
            ' CInt rounds a fractional entry to the nearest even integer on a tie: "2.5" becomes 2
            ' and "3.5" becomes 4.
            mvarCapDo = If(txtCapDo.Text.Trim <> "", CInt(txtCapDo.Text.Trim), 0)
            ' The time stamp comes from the clock, not from txtTGTN.
            mvarTGTN = Date.Now
            mvarFlagType = If(txtFlagType.Text.Trim <> "", CInt(txtFlagType.Text.Trim), 0)
            mvarStatus = If(txtStatus.Text.Trim <> "", CInt(txtStatus.Text.Trim), 0)
            mvarGhiChu = txtGhiChu.Text.Trim

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#Region "Common functions for Object: Load..."
    ''' <summary>
    ''' Reads at most one row. Columns 0 to 14 must come from the _Load procedure in this order, and
    ''' NULL becomes 0, an empty string or the 1/1/1900 "no date" value. If there is no row, the fields keep their values and the
    ''' related objects are still loaded with their current IDs.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then
                ' IIf evaluates both arguments, so GetValue runs even for NULL columns; it returns
                ' DBNull there without throwing, and IIf picks the replacement value.
                mvarID = CInt(IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0)))
                mvarParent = CInt(IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1)))
                mvarGuest.ID = CInt(IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2)))
                mvarNgayThang = CDate(IIf(myReader.IsDBNull(3), #1/1/1900#, myReader.GetValue(3)))
                mvarDiscountFB = CDbl(IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4)))
                mvarDiscountRoom = CDbl(IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5)))
                mvarDiscountMiniBar = CDbl(IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6)))
                mvarDiscountLaundry = CDbl(IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7)))
                mvarDiscountOtherSerices = CDbl(IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8)))
                mvarNguoiDung.ID = CInt(IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9)))
                mvarCapDo = CInt(IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10)))
                mvarTGTN = CDate(IIf(myReader.IsDBNull(11), #1/1/1900#, myReader.GetValue(11)))
                mvarFlagType = CInt(IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12)))
                mvarStatus = CInt(IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13)))
                mvarGhiChu = CStr(IIf(myReader.IsDBNull(14), "", myReader.GetValue(14)))
            End If
            ' The reader is closed before the guest and user loads because those run their own
            ' commands on the same connection, and ADO.NET refuses a new command while a reader is
            ' open on it.
            myReader.Close()
            ' The linked objects take this object's Access connection and I/O mode, and Load(True)
            ' sends each one down its OleDb path.
            mvarGuest.ACCWork = Me.ACCWork
            mvarGuest.DataIOMethod = Me.DataIOMethod
            mvarGuest.Load(True)
            mvarNguoiDung.ACCWork = Me.ACCWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung.Load(True)

            Return True
        Catch ex As Exception
            ' The reader is closed only if still open. The result stays the default False, which
            ' makes Load return False.
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = CInt(IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0)))
                mvarParent = CInt(IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1)))
                mvarGuest.ID = CInt(IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2)))
                mvarNgayThang = CDate(IIf(myReader.IsDBNull(3), #1/1/1900#, myReader.GetValue(3)))
                mvarDiscountFB = CDbl(IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4)))
                mvarDiscountRoom = CDbl(IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5)))
                mvarDiscountMiniBar = CDbl(IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6)))
                mvarDiscountLaundry = CDbl(IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7)))
                mvarDiscountOtherSerices = CDbl(IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8)))
                mvarNguoiDung.ID = CInt(IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9)))
                mvarCapDo = CInt(IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10)))
                mvarTGTN = CDate(IIf(myReader.IsDBNull(11), #1/1/1900#, myReader.GetValue(11)))
                mvarFlagType = CInt(IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12)))
                mvarStatus = CInt(IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13)))
                mvarGhiChu = CStr(IIf(myReader.IsDBNull(14), "", myReader.GetValue(14)))
            End If
            myReader.Close()
            ' Same steps as the OleDb overload, but on the SQL connection and through each linked
            ' object's parameterless Load.
            mvarGuest.DBWork = Me.DBWork
            mvarGuest.DataIOMethod = Me.DataIOMethod
            mvarGuest.Load()
            mvarNguoiDung.DBWork = Me.DBWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung.Load()

            Return True
        Catch ex As Exception
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Runs TableName_Load with the current ID and hands the reader to GetObject, so ID must be set
    ''' before the call. An exception shows a message and returns Nothing, which reads as False.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim mySQL As String
        Dim myCommand As New SqlCommand

        Try
            mySQL = Me.TableName & "_Load"
            myCommand.CommandText = mySQL
            myCommand.Connection = Me.DBWork
            ' SqlClient binds stored-procedure parameters by name, so @mvarID must match the
            ' procedure's parameter name.
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = System.Data.CommandType.StoredProcedure

            Dim myReader As SqlDataReader
            myReader = myCommand.ExecuteReader
            If Not Me.GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' OleDb counterpart of Load; IsAccess only selects this overload.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim mySQL As String
        Dim myCommand As New OleDbCommand

        Try
            mySQL = Me.TableName & "_Load"
            myCommand.CommandText = mySQL
            myCommand.Connection = Me.ACCWork
            ' OleDb binds parameters by position, so the ID must be the procedure's first
            ' parameter and its name only labels it.
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = System.Data.CommandType.StoredProcedure

            Dim myReader As OleDbDataReader
            myReader = myCommand.ExecuteReader
            If Not Me.GetObject(myReader, True) Then Return False
            myReader = Nothing
            myCommand = Nothing

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Inserts when ID is 0 and updates otherwise, through TableName_Insert or TableName_Update.
    ''' The parameters are built before the Try, so only the execution is covered by the Catch.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim myCommand As New SqlCommand

        If mvarID = 0 Then
            myCommand.CommandText = Me.TableName & "_Insert"
            ' On insert, @mvarID is an output parameter; its value after execution becomes the new
            ' ID.
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = Me.TableName & "_Update"
        End If
        myCommand.Connection = Me.DBWork
        myCommand.CommandType = System.Data.CommandType.StoredProcedure

        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCommand.Parameters.AddWithValue("@mvarGuest", mvarGuest.ID)
        myCommand.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        myCommand.Parameters.AddWithValue("@mvarDiscountFB", mvarDiscountFB)
        myCommand.Parameters.AddWithValue("@mvarDiscountRoom", mvarDiscountRoom)
        myCommand.Parameters.AddWithValue("@mvarDiscountMiniBar", mvarDiscountMiniBar)
        myCommand.Parameters.AddWithValue("@mvarDiscountLaundry", mvarDiscountLaundry)
        myCommand.Parameters.AddWithValue("@mvarDiscountOtherSerices", mvarDiscountOtherSerices)
        myCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        myCommand.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        ' GetServeDate receives mvarTGTN and the SQL connection just before the value is added, so
        ' the parameter carries mvarTGTN as it stands after that call.
        GetServeDate(mvarTGTN, Me.DBWork)
        myCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        myCommand.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        myCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)

        Try
            myCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                ' Only inserts take the returned ID; an update keeps its own. For example, a new
                ' row returned as 57 sets ID to 57, so the next Save updates that row instead of
                ' inserting again.
                mvarID = CInt(myCommand.Parameters("@mvarID").Value)
            End If

            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        ' Reached after both success and failure, since the Catch does not return.
        myCommand = Nothing
    End Function

        ''' <summary>
        ''' OleDb counterpart of Save. Parameters match by position, so on insert the list starts at
        ''' Parent with no ID, and on update the ID comes first; the procedures must declare them in
        ''' this order.
        ''' </summary>
        Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
            Dim myCommand As New OleDbCommand

            If mvarID = 0 Then
                myCommand.CommandText = Me.TableName & "_Insert"
            Else
                myCommand.Parameters.AddWithValue("@mvarID", mvarID)
                myCommand.CommandText = Me.TableName & "_Update"
            End If
            myCommand.Connection = Me.ACCWork
            myCommand.CommandType = System.Data.CommandType.StoredProcedure

            myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
            myCommand.Parameters.AddWithValue("@mvarGuest", mvarGuest.ID)
            myCommand.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
            myCommand.Parameters.AddWithValue("@mvarDiscountFB", mvarDiscountFB)
            myCommand.Parameters.AddWithValue("@mvarDiscountRoom", mvarDiscountRoom)
            myCommand.Parameters.AddWithValue("@mvarDiscountMiniBar", mvarDiscountMiniBar)
            myCommand.Parameters.AddWithValue("@mvarDiscountLaundry", mvarDiscountLaundry)
            myCommand.Parameters.AddWithValue("@mvarDiscountOtherSerices", mvarDiscountOtherSerices)
            myCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
            myCommand.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
            ' Unlike the SQL path, TGTN goes to the database exactly as it is in the field.
            myCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
            myCommand.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
            myCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
            myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)

            Try
                myCommand.ExecuteNonQuery()
                If mvarID = 0 Then
                    Dim gCommand As New OleDbCommand
                    gCommand.Connection = Me.ACCWork
                    ' @@IDENTITY on the same connection returns the identity value created by the
                    ' insert just run.
                    gCommand.CommandText = "SELECT @@IDENTITY "
                    Try
                        mvarID = CInt(gCommand.ExecuteScalar())
                        gCommand = Nothing
                    Catch ex As Exception
                        gCommand = Nothing
                        MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If

                Save = True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Save = False
            End Try
            myCommand = Nothing
        End Function

#Region "Handled Events"
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.TextChanged, txtDiscountFB.TextChanged, txtDiscountRoom.TextChanged, txtDiscountMiniBar.TextChanged, txtDiscountLaundry.TextChanged, txtDiscountOtherSerices.TextChanged, txtCapDo.TextChanged, txtTGTN.TextChanged, txtFlagType.TextChanged, txtStatus.TextChanged, txtGhiChu.TextChanged
        ' Any non-blank edit enables OK, and clearing a box never disables it again; sender is
        ' read by late binding.
        If sender.text.trim() <> "" Then cmdOK.Enabled = True
    End Sub
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNgayThang.KeyDown, txtDiscountFB.KeyDown, txtDiscountRoom.KeyDown, txtDiscountMiniBar.KeyDown, txtDiscountLaundry.KeyDown, txtDiscountOtherSerices.KeyDown, txtCapDo.KeyDown, txtTGTN.KeyDown, txtFlagType.KeyDown, txtStatus.KeyDown, txtGhiChu.KeyDown
        ' Enter acts as Tab and moves focus to the next control in tab order.
        If e.KeyCode = Windows.Forms.Keys.Enter Then System.Windows.Forms.SendKeys.Send("{TAB}")
    End Sub
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.GotFocus, txtDiscountFB.GotFocus, txtDiscountRoom.GotFocus, txtDiscountMiniBar.GotFocus, txtDiscountLaundry.GotFocus, txtDiscountOtherSerices.GotFocus, txtCapDo.GotFocus, txtTGTN.GotFocus, txtFlagType.GotFocus, txtStatus.GotFocus, txtGhiChu.GotFocus
        ' A focused editable box turns yellow, and a read-only one keeps its colour.
        If Not sender.ReadOnly Then sender.BackColor = System.Drawing.Color.Yellow
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.LostFocus, txtDiscountFB.LostFocus, txtDiscountRoom.LostFocus, txtDiscountMiniBar.LostFocus, txtDiscountLaundry.LostFocus, txtDiscountOtherSerices.LostFocus, txtCapDo.LostFocus, txtTGTN.LostFocus, txtFlagType.LostFocus, txtStatus.LostFocus, txtGhiChu.LostFocus
        ' White is restored when focus leaves, again skipping read-only boxes.
        If Not sender.ReadOnly Then sender.BackColor = System.Drawing.Color.White
    End Sub
#End Region

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Both constructors set the Xceed grid and SmartUI license keys first. They then start the
    ''' record with new guest and user objects, so GetObject, ShowObject and Save can reach their
    ''' members without null checks, and with 1/1/1900 as the no-date value.
    ''' </summary>
    Public Sub New()
        Xceed.Grid.Licenser.LicenseKey = "XCEED-GRID-LICENSE-KEY"
        Xceed.SmartUI.Licenser.LicenseKey = "XCEED-SMARTUI-LICENSE-KEY"
        mintCount = mintCount + 1
        mvarGuest = New BFOGuest05.BFOGuest
        mvarNgayThang = #1/1/1900#
        mvarNguoiDung = New PRINOVO.BSNguoiDung
        mvarTGTN = #1/1/1900#
        mvarGhiChu = ""
        Me.TableName = "DATA_CHDiscountGuest"
    End Sub

    ''' <summary>
    ''' Same set-up as the default constructor, after which Table replaces the default table name,
    ''' so the procedures become Table_Load, Table_Insert and so on.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        Xceed.Grid.Licenser.LicenseKey = "XCEED-GRID-LICENSE-KEY"
        Xceed.SmartUI.Licenser.LicenseKey = "XCEED-SMARTUI-LICENSE-KEY"
        mintCount = mintCount + 1
        mvarGuest = New BFOGuest05.BFOGuest
        mvarNgayThang = #1/1/1900#
        mvarNguoiDung = New PRINOVO.BSNguoiDung
        mvarTGTN = #1/1/1900#
        mvarGhiChu = ""
        Me.TableName = "DATA_CHDiscountGuest"
        Me.TableName = Table
    End Sub
#End Region

    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDiscountFB.KeyPress, txtDiscountRoom.KeyPress, txtDiscountMiniBar.KeyPress, txtDiscountLaundry.KeyPress, txtDiscountOtherSerices.KeyPress, txtStatus.KeyPress, txtFlagType.KeyPress, txtCapDo.KeyPress
        ' A keystroke that IsNumber rejects is dropped by marking it handled. The two date boxes
        ' and the note box are not wired to this handler, so they accept any key.
        If Not IsNumber(e) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Given a ListView, adds a new item; given a ListViewItem, fills it and uses its owner list.
    ''' The column count picks the layout, and a count other than 6 to 9 leaves the item with only
    ''' its Tag set. The Tag holds this object, so a row can be traced back to its record.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Dim lsvItem As ListViewItem
        Dim lsv As ListView
        Dim i, cCount As Int32

        Try
            If TypeOf Lv Is ListView Then
                lsv = CType(Lv, ListView)
                lsvItem = lsv.Items.Add("")
                cCount = lsv.Columns.Count
                ' A new item already has one subitem for its own text, so after this loop it holds
                ' cCount + 1 subitems, enough for every index up to SubItems(cCount - 1).
                For i = 1 To cCount : lsvItem.SubItems.Add("") : Next
            Else : lsvItem = CType(Lv, ListViewItem)
            End If
            If lsv Is Nothing Then lsv = lsvItem.ListView

            With lsvItem
                .Tag = Me
                ' With 7 columns, for example, column 0 gets the guest ID and column 1 the name,
                ' followed by Room, FB, Laundry, MiniBar and Other; the Double values become text
                ' by implicit conversion.
                Select Case lsv.Columns.Count
                    Case 6
                        .Text = mvarGuest.FullName
                        .SubItems(1).Text = mvarDiscountRoom
                        .SubItems(2).Text = mvarDiscountFB
                        .SubItems(3).Text = mvarDiscountLaundry
                        .SubItems(4).Text = mvarDiscountMiniBar
                        .SubItems(5).Text = mvarDiscountOtherSerices
                    Case 7
                        .Text = mvarGuest.ID
                        .SubItems(1).Text = mvarGuest.FullName
                        .SubItems(2).Text = mvarDiscountRoom
                        .SubItems(3).Text = mvarDiscountFB
                        .SubItems(4).Text = mvarDiscountLaundry
                        .SubItems(5).Text = mvarDiscountMiniBar
                        .SubItems(6).Text = mvarDiscountOtherSerices
                    Case 8
                        .Text = mvarGuest.ID
                        .SubItems(1).Text = mvarGuest.FullName
                        .SubItems(2).Text = mvarGuest.Passport
                        .SubItems(3).Text = mvarDiscountRoom
                        .SubItems(4).Text = mvarDiscountFB
                        .SubItems(5).Text = mvarDiscountLaundry
                        .SubItems(6).Text = mvarDiscountMiniBar
                        .SubItems(7).Text = mvarDiscountOtherSerices
                    Case 9
                        .Text = mvarGuest.ID
                        .SubItems(1).Text = mvarGuest.FullName
                        .SubItems(2).Text = mvarGuest.Passport
                        .SubItems(3).Text = mvarGuest.BirthDay
                        .SubItems(4).Text = mvarDiscountRoom
                        .SubItems(5).Text = mvarDiscountFB
                        .SubItems(6).Text = mvarDiscountLaundry
                        .SubItems(7).Text = mvarDiscountMiniBar
                        .SubItems(8).Text = mvarDiscountOtherSerices
                End Select
            End With
            lsvItem = Nothing
            lsv = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the existing item at nPos instead of adding one. An nPos outside the list throws,
    ''' and the method then shows the message and returns False.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Int32) As Boolean
        Dim lsvItem As ListViewItem
        Dim lsv As ListView

        Try
            If TypeOf Lv Is ListView Then
                lsv = CType(Lv, ListView)
                lsvItem = lsv.Items.Item(nPos)
            Else : lsvItem = CType(Lv, ListViewItem)
            End If
            If lsv Is Nothing Then lsv = lsvItem.ListView

            With lsvItem
                .Tag = Me
                Select Case lsv.Columns.Count
                    Case 6
                        .Text = mvarGuest.FullName
                        .SubItems(1).Text = mvarDiscountRoom
                        .SubItems(2).Text = mvarDiscountFB
                        .SubItems(3).Text = mvarDiscountLaundry
                        .SubItems(4).Text = mvarDiscountMiniBar
                        .SubItems(5).Text = mvarDiscountOtherSerices
                    Case 7
                        .Text = mvarGuest.ID
                        .SubItems(1).Text = mvarGuest.FullName
                        .SubItems(2).Text = mvarDiscountRoom
                        .SubItems(3).Text = mvarDiscountFB
                        .SubItems(4).Text = mvarDiscountLaundry
                        .SubItems(5).Text = mvarDiscountMiniBar
                        .SubItems(6).Text = mvarDiscountOtherSerices
                    Case 8
                        .Text = mvarGuest.ID
                        .SubItems(1).Text = mvarGuest.FullName
                        .SubItems(2).Text = mvarGuest.Passport
                        .SubItems(3).Text = mvarDiscountRoom
                        .SubItems(4).Text = mvarDiscountFB
                        .SubItems(5).Text = mvarDiscountLaundry
                        .SubItems(6).Text = mvarDiscountMiniBar
                        .SubItems(7).Text = mvarDiscountOtherSerices
                    Case 9
                        .Text = mvarGuest.ID
                        .SubItems(1).Text = mvarGuest.FullName
                        .SubItems(2).Text = mvarGuest.Passport
                        .SubItems(3).Text = mvarGuest.BirthDay
                        .SubItems(4).Text = mvarDiscountRoom
                        .SubItems(5).Text = mvarDiscountFB
                        .SubItems(6).Text = mvarDiscountLaundry
                        .SubItems(7).Text = mvarDiscountMiniBar
                        .SubItems(8).Text = mvarDiscountOtherSerices
                End Select
            End With
            lsvItem = Nothing
            lsv = Nothing

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' MemberwiseClone copies the fields, so the copy shares this record's guest and user objects,
    ''' and changes made through either show in both. ID is reset to 0 so that a Save inserts a new
    ''' row. IsSave saves at once, with IsAccess choosing the OleDb path, and the Save result is not
    ''' checked.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BLHDiscountGuest
        Try
            Copy = CType(Me.MemberwiseClone(), BLHDiscountGuest)
            Copy.ID = 0
            If IsSave Then
                If Not IsAccess Then
                    Copy.Save()
                Else : Copy.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' An unsaved record (ID 0) counts as deleted without touching the database. A failed delete
    ''' shows the message and returns the default False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim myCommand As New SqlCommand

        If mvarID = 0 Then Return True
        myCommand = New SqlCommand
        myCommand.CommandText = Me.TableName & "_Delete"
        myCommand.Connection = Me.DBWork
        myCommand.CommandType = System.Data.CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing
    End Function

    ''' <summary>
    ''' OleDb counterpart of Delete, with the same ID 0 shortcut.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand

        If mvarID = 0 Then Return True
        myCommand = New OleDbCommand
        myCommand.CommandText = Me.TableName & "_Delete"
        myCommand.Connection = Me.ACCWork
        myCommand.CommandType = System.Data.CommandType.StoredProcedure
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
    ''' Deletes every row that shares this record's Parent. It runs only when this record has a
    ''' Parent.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim myCommand As New SqlCommand

        If mvarParent = 0 Then Return True
        myCommand = New SqlCommand
        myCommand.CommandText = Me.TableName & "_Delete_ByParent"
        myCommand.Connection = Me.DBWork
        myCommand.CommandType = System.Data.CommandType.StoredProcedure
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
    ''' OleDb counterpart of DeleteByParent, running the same procedure over the Access connection.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand

        If mvarParent = 0 Then Return True
        myCommand = New OleDbCommand
        myCommand.CommandText = Me.TableName & "_Delete_ByParent"
        myCommand.Connection = Me.ACCWork
        myCommand.CommandType = System.Data.CommandType.StoredProcedure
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
    ''' Adds a new grid row and fills cells by column name, with the column count choosing which
    ''' cells. The grid's columns must carry exactly these names ("Code", "Name", "Dis. Room" and so
    ''' on), or the cell lookup throws and the method returns False.
    ''' </summary>
    Public Function ShowToXceedGrid(ByRef grid As Xceed.Grid.GridControl) As Boolean
        Dim nRow As Xceed.Grid.DataRow

        Try
            nRow = grid.DataRows.AddNew()
            nRow.Tag = Me
            With grid
                Select Case grid.Columns.Count
                    Case 6
                        nRow.Cells("Name").Value = mvarGuest.FullName
                        nRow.Cells("Dis. Room").Value = mvarDiscountRoom
                        nRow.Cells("Dis. FB").Value = mvarDiscountFB
                        nRow.Cells("Dis. Laundry").Value = mvarDiscountLaundry
                        nRow.Cells("Dis. MiniBar").Value = mvarDiscountMiniBar
                        nRow.Cells("Dis. Other").Value = mvarDiscountOtherSerices
                    Case 7
                        nRow.Cells("Code").Value = mvarGuest.ID
                        nRow.Cells("Name").Value = mvarGuest.FullName
                        nRow.Cells("Dis. Room").Value = mvarDiscountRoom
                        nRow.Cells("Dis. FB").Value = mvarDiscountFB
                        nRow.Cells("Dis. Laundry").Value = mvarDiscountLaundry
                        nRow.Cells("Dis. MiniBar").Value = mvarDiscountMiniBar
                        nRow.Cells("Dis. Other").Value = mvarDiscountOtherSerices
                    Case 8
                        nRow.Cells("Code").Value = mvarGuest.ID
                        nRow.Cells("Name").Value = mvarGuest.FullName
                        nRow.Cells("Passport").Value = mvarGuest.Passport
                        nRow.Cells("Dis. Room").Value = mvarDiscountRoom
                        nRow.Cells("Dis. FB").Value = mvarDiscountFB
                        nRow.Cells("Dis. Laundry").Value = mvarDiscountLaundry
                        nRow.Cells("Dis. MiniBar").Value = mvarDiscountMiniBar
                        nRow.Cells("Dis. Other").Value = mvarDiscountOtherSerices
                    Case 9
                        nRow.Cells("Code").Value = mvarGuest.ID
                        nRow.Cells("Name").Value = mvarGuest.FullName
                        nRow.Cells("Passport").Value = mvarGuest.Passport
                        nRow.Cells("Birth Day").Value = mvarGuest.BirthDay
                        nRow.Cells("Dis. Room").Value = mvarDiscountRoom
                        nRow.Cells("Dis. FB").Value = mvarDiscountFB
                        nRow.Cells("Dis. Laundry").Value = mvarDiscountLaundry
                        nRow.Cells("Dis. MiniBar").Value = mvarDiscountMiniBar
                        nRow.Cells("Dis. Other").Value = mvarDiscountOtherSerices
                End Select
            End With
            ' EndEdit commits the new row's values to the grid.
            nRow.EndEdit()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Refreshes an existing grid row, choosing the layout from the column count of the row's
    ''' parent grid.
    ''' </summary>
    Public Function ShowToXceedGrid(ByRef mRow As Xceed.Grid.DataRow) As Boolean
        Try
            mRow.Tag = Me
            With mRow
                Select Case mRow.ParentGrid.Columns.Count
                    Case 6
                        .Cells("Name").Value = mvarGuest.FullName
                        .Cells("Dis. Room").Value = mvarDiscountRoom
                        .Cells("Dis. FB").Value = mvarDiscountFB
                        .Cells("Dis. Laundry").Value = mvarDiscountLaundry
                        .Cells("Dis. MiniBar").Value = mvarDiscountMiniBar
                        .Cells("Dis. Other").Value = mvarDiscountOtherSerices
                    Case 7
                        .Cells("Code").Value = mvarGuest.ID
                        .Cells("Name").Value = mvarGuest.FullName
                        .Cells("Dis. Room").Value = mvarDiscountRoom
                        .Cells("Dis. FB").Value = mvarDiscountFB
                        .Cells("Dis. Laundry").Value = mvarDiscountLaundry
                        .Cells("Dis. MiniBar").Value = mvarDiscountMiniBar
                        .Cells("Dis. Other").Value = mvarDiscountOtherSerices
                    Case 8
                        .Cells("Code").Value = mvarGuest.ID
                        .Cells("Name").Value = mvarGuest.FullName
                        .Cells("Passport").Value = mvarGuest.Passport
                        .Cells("Dis. Room").Value = mvarDiscountRoom
                        .Cells("Dis. FB").Value = mvarDiscountFB
                        .Cells("Dis. Laundry").Value = mvarDiscountLaundry
                        .Cells("Dis. MiniBar").Value = mvarDiscountMiniBar
                        .Cells("Dis. Other").Value = mvarDiscountOtherSerices
                    Case 9
                        .Cells("Code").Value = mvarGuest.ID
                        .Cells("Name").Value = mvarGuest.FullName
                        .Cells("Passport").Value = mvarGuest.Passport
                        .Cells("Birth Day").Value = mvarGuest.BirthDay
                        .Cells("Dis. Room").Value = mvarDiscountRoom
                        .Cells("Dis. FB").Value = mvarDiscountFB
                        .Cells("Dis. Laundry").Value = mvarDiscountLaundry
                        .Cells("Dis. MiniBar").Value = mvarDiscountMiniBar
                        .Cells("Dis. Other").Value = mvarDiscountOtherSerices
                End Select
            End With
            mRow.EndEdit()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
