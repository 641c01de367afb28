' Holds one record of a tracked value change (a date, old and new numeric values, a flag type, a
' status, a user and a second date) and moves it between its fields, a SQL Server or OleDb
' database, an edit form and list views. Each database action has two overloads. The parameterless
' one uses DBWork through SqlClient, and the IsAccess one uses ACCWork through OleDb; both run
' stored procedures named TableName plus a suffix. Load fills the fields through GetObject and
' then loads the linked user. Save inserts when ID is 0 and updates otherwise. Show opens the form
' after ShowObject has copied the fields into it, and failures are caught, shown in a message box
' and mostly reported as a False or Nothing return.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Windows.Forms


Public Class BSTheoDoiGiaTri
    Inherits BLData60.BNHBaseDataClass

    ''' <summary>
    ''' Shared by every instance and raised by one in each constructor, so it counts all objects
    ''' built so far; it is never decreased.
    ''' </summary>
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' This instance's sequence number, taken from mvarCount at construction; the first object
    ''' built gets 1, the second 2, and so on.
    ''' </summary>
    Private mvarCountMe As Integer

    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property

    '   This property determine the action done by BSTheoDoiHanhDong
    Private mvarIsSpyAction As Boolean = True
    ''' <summary>
    ''' Only the SqlClient Save reads this flag, and it defaults to True, so history rows are
    ''' written unless a caller turns it off.
    ''' </summary>
    Public Property IsSpyAction() As Boolean
        Get
            IsSpyAction = mvarIsSpyAction
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSpyAction = Value
        End Set
    End Property

    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    Private mvarID As Integer
    Private mvarParent As Integer
    ''' <summary>
    ''' 1/1/1900 is used throughout as the "no date" marker; ShowObject shows the current time
    ''' instead, and GetObject loads it for null columns.
    ''' </summary>
    Private mvarNgayThang As Date = CDate("#1/1/1900#")
    Private mvarOldValue As Double
    Private mvarNewValue As Double
    Private mvarFlagType As TypeFlagType
    Private mvarStatus As Integer
    Private mvarNguoiDung As New PRINOVO.BSNguoiDung
    Private mvarTGTN As Date = CDate("#1/1/1900#")

    Enum TypeFlagType
        RoomNumber
        RoomRate
        RoomUpgrade
        Arrival
        Departure
        Comment
        GuestName
        Company
        Agent
        Payment
        RateCode
        Other = 99
    End Enum

    ''' <summary>
    ''' These four fields are not read by Load or written by Save; they only live in memory and are
    ''' carried over by Copy.
    ''' </summary>
    Private mvarOldString As String
    Private mvarNewString As String
    Private mvarOldDate As Date
    Private mvarNewDate As Date

    Public Property NewDate() As Date
        Get
            NewDate = mvarNewDate
        End Get
        Set(ByVal Value As Date)
            mvarNewDate = Value
        End Set
    End Property

    Public Property OldDate() As Date
        Get
            OldDate = mvarOldDate
        End Get
        Set(ByVal Value As Date)
            mvarOldDate = Value
        End Set
    End Property

    Public Property NewString() As String
        Get
            NewString = mvarNewString
        End Get
        Set(ByVal Value As String)
            mvarNewString = Value
        End Set
    End Property

    Public Property OldString() As String
        Get
            OldString = mvarOldString
        End Get
        Set(ByVal Value As String)
            mvarOldString = Value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property

    Public Property NgayThang() As Date
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property

    Public Property OldValue() As Double
        Get
            OldValue = mvarOldValue
        End Get
        Set(ByVal Value As Double)
            mvarOldValue = Value
        End Set
    End Property

    Public Property NewValue() As Double
        Get
            NewValue = mvarNewValue
        End Get
        Set(ByVal Value As Double)
            mvarNewValue = Value
        End Set
    End Property

    Public Property FlagType() As TypeFlagType
        Get
            FlagType = mvarFlagType
        End Get
        Set(ByVal Value As TypeFlagType)
            mvarFlagType = Value
        End Set
    End Property

    Public Property Status() As Integer
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As Integer)
            mvarStatus = Value
        End Set
    End Property

    Public Property NguoiDung() As PRINOVO.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As PRINOVO.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property

    Public Property TGTN() As Date
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property

    ''' <summary>
    ''' Both optional parameters are ByRef but are only read. The form is prepared first, then
    ''' filled by ShowObject, then its control states are set, and only then is it shown modally.
    ''' The result is True only when the dialog closes with OK, and False on any exception.
    ''' </summary>
    Public Overridable Function Show(Optional ByRef frmCaption As String = "", Optional ByRef mObjLogin As PRINOVO.BSNguoiDung = Nothing) As Boolean
        Dim frmTDGT As New frmTheoDoiGiaTri
        Try
            With frmTDGT
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                ' Hands this object to the form, so the form works on this instance rather than a
                ' copy.
                .mObject = Me

                If Not mObjLogin Is Nothing Then
                    .UserLogin = mObjLogin
                End If
                .PrepareControls()
                Me.ShowObject(frmTDGT)
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then Show = True
                .Dispose()
            End With
            frmTDGT = Nothing
        Catch e As System.Exception
            MessageBox.Show(e.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try
    End Function

    ''' <summary>
    ''' Copies fields into the form's controls as text. With the "###,###" format a value of 1234567
    ''' shows as 1,234,567 (separator by culture), but 0 would format as an empty string, so each
    ''' zero is written as 0 instead.
    ''' </summary>
    Friend Function ShowObject(ByRef frmRef As frmTheoDoiGiaTri) As Boolean
        Try
            With frmRef
                .txtNgayThang.Text = IIf(mvarNgayThang <> CDate("#1/1/1900#"), mvarNgayThang, Date.Now)
                .txtOldValue.Text = IIf(mvarOldValue <> 0, mvarOldValue.ToString("###,###"), 0)
                .txtNewValue.Text = IIf(mvarNewValue <> 0, mvarNewValue.ToString("###,###"), 0)
                ' The enum is shown as its number, so Comment appears as 5, and RoomNumber falls
                ' through to the plain 0.
                .txtFlagType.Text = IIf(mvarFlagType <> 0, CInt(mvarFlagType).ToString("###,###"), 0)
                .txtStatus.Text = IIf(mvarStatus <> 0, mvarStatus.ToString("###,###"), 0)

                ' FindStringExact returns -1 when no entry matches the user's trimmed name, and
                ' setting SelectedIndex to -1 leaves nothing selected.
                .cboNguoiDung.SelectedIndex = .cboNguoiDung.FindStringExact(mvarNguoiDung.UserName.Trim)
                ' GetServeDate is given the TGTN field on the work connection before the text box
                ' below is filled from that field.
                GetServeDate(mvarTGTN, Me.DBWork)
                .txtTGTN.Text = IIf(mvarTGTN <> CDate("#1/1/1900#"), mvarTGTN, Date.Now)

                ' An ID of 0 means the record has never been saved, so printing is turned off.
                If ID = 0 Then .cmdPrint.Enabled = False
            End With

            ShowObject = True
        Catch e As System.Exception
            MessageBox.Show(e.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ShowObject = False
        End Try
    End Function

    ''' <summary>
    ''' Reads at most one row. If the reader has no row, every field keeps its previous value, but
    ''' the user is still loaded by whatever ID it already holds. The column order 0 to 8 must match
    ''' the result of the _Load procedure. On an exception the reader is closed if still open and
    ''' the function returns its default False.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then
                ' Null columns load as 0, or 1/1/1900 for dates. IIf evaluates GetValue even for null
                ' columns.
                mvarID = IIf(myReader.IsDBNull(0) = True, 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1) = True, 0, myReader.GetValue(1))
                mvarNgayThang = IIf(myReader.IsDBNull(2) = True, CDate("#1/1/1900#"), myReader.GetValue(2))
                mvarOldValue = IIf(myReader.IsDBNull(3) = True, 0, myReader.GetValue(3))
                mvarNewValue = IIf(myReader.IsDBNull(4) = True, 0, myReader.GetValue(4))
                ' The column value is converted to the enum, so it must hold an integer matching a
                ' TypeFlagType member or a value the conversion accepts.
                mvarFlagType = IIf(myReader.IsDBNull(5) = True, 0, myReader.GetValue(5))
                mvarStatus = IIf(myReader.IsDBNull(6) = True, 0, myReader.GetValue(6))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(7) = True, 0, myReader.GetValue(7))
                mvarTGTN = IIf(myReader.IsDBNull(8) = True, CDate("#1/1/1900#"), myReader.GetValue(8))

            End If
            ' The reader is closed before the user is loaded, because that load is given this
            ' object's ACCWork connection just below.
            myReader.Close()

            'Sync DB working between classes
            mvarNguoiDung.ACCWork = Me.ACCWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod
            ' The user object is loaded by the ID read from column 7 through its Access overload,
            ' matching the OleDb path of this object.
            mvarNguoiDung.Load(True)
            GetObject = True
        Catch e As System.Exception
            If Not myReader Is Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(e.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Same column layout and null handling as the OleDb overload, but the user is loaded through
    ''' SqlClient on DBWork.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0) = True, 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1) = True, 0, myReader.GetValue(1))
                mvarNgayThang = IIf(myReader.IsDBNull(2) = True, CDate("#1/1/1900#"), myReader.GetValue(2))
                mvarOldValue = IIf(myReader.IsDBNull(3) = True, 0, myReader.GetValue(3))
                mvarNewValue = IIf(myReader.IsDBNull(4) = True, 0, myReader.GetValue(4))
                mvarFlagType = IIf(myReader.IsDBNull(5) = True, 0, myReader.GetValue(5))
                mvarStatus = IIf(myReader.IsDBNull(6) = True, 0, myReader.GetValue(6))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(7) = True, 0, myReader.GetValue(7))
                mvarTGTN = IIf(myReader.IsDBNull(8) = True, CDate("#1/1/1900#"), myReader.GetValue(8))
            End If
            myReader.Close()

            'Sync DB working between classes
            mvarNguoiDung.DBWork = Me.DBWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung.Load()
            GetObject = True
        Catch e As System.Exception
            If Not myReader Is Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(e.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Needs ID set and DBWork usable before the call. Runs the _Load procedure for that ID and
    ''' returns False when GetObject fails. GetObject has already shown its own message in that
    ''' case, so this method shows none.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim myCommand As New SqlCommand
        Dim myReader As SqlDataReader
        Dim CommandText As String

        Try
            CommandText = Me.TableName & "_Load"
            myCommand.CommandText = CommandText
            myCommand.Connection = Me.DBWork

            ' This Add(name, value) overload infers the parameter type from the value, here an
            ' Integer.
            myCommand.Parameters.Add("@mvarID", mvarID)

            myCommand.CommandType = CommandType.StoredProcedure

            myReader = myCommand.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Load = True
        Catch e As System.Exception
            MessageBox.Show(e.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' The Access counterpart of Load: the same _Load procedure and ID parameter, but on ACCWork,
    ''' with the reader parsed by the OleDb GetObject.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        Dim myReader As OleDbDataReader
        Dim CommandText As String

        Try
            CommandText = Me.TableName & "_Load"
            myCommand.CommandText = CommandText
            myCommand.Connection = Me.ACCWork

            myCommand.Parameters.Add("@mvarID", mvarID)

            myCommand.CommandType = CommandType.StoredProcedure

            myReader = myCommand.ExecuteReader
            If Not GetObject(myReader, True) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Load = True
        Catch e As System.Exception
            MessageBox.Show(e.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Inserts when ID is 0 and updates otherwise, then may add a history row. mvarIsEditMode
    ''' records which branch ran, because mvarID is overwritten after an insert and can no longer
    ''' tell the two apart.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim myCommand As New SqlCommand
        Dim mvarIsEditMode As Boolean

        If mvarID = 0 Then
            myCommand.CommandText = Me.TableName & "_Insert"
            ' On insert the ID goes in as an output parameter; the 0 passed in is only a
            ' placeholder for the value the procedure sets.
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            mvarIsEditMode = True
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.CommandText = Me.TableName & "_Update"
        End If
        myCommand.Connection = Me.DBWork

        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.Add("@mvarParent", mvarParent)
        myCommand.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        myCommand.Parameters.Add("@mvarOldValue", mvarOldValue)
        myCommand.Parameters.Add("@mvarNewValue", mvarNewValue)
        myCommand.Parameters.Add("@mvarFlagType", mvarFlagType)
        myCommand.Parameters.Add("@mvarStatus", mvarStatus)
        myCommand.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        myCommand.Parameters.Add("@mvarTGTN", mvarTGTN)
        Try
            myCommand.ExecuteNonQuery()
            ' After an insert the new key comes back in the output parameter; for example, an
            ' insert that creates row 57 leaves mvarID at 57, so a second Save on this object
            ' updates instead of inserting again.
            If mvarID = 0 Then mvarID = myCommand.Parameters("@mvarID").Value

            'Save history information
            If Me.mvarIsSpyAction Then
                Dim myAction As New BSTheoDoiHanhDong

                myAction.DBWork = Me.DBWork
                myAction.DataIOMethod = Me.DataIOMethod

                ' The history entry's Parent is the user object of this record, and ObjectID is
                ' the record's own key, which is known by now even for a fresh insert.
                myAction.Parent = mvarNguoiDung
                myAction.ObjectID = mvarID
                If mvarIsEditMode = True Then
                    myAction.ActionID = EnumHotelActionsInvoice.Edit
                Else : myAction.ActionID = EnumHotelActionsInvoice.Add
                End If
                myAction.TableID = 89
                GetServeDate(myAction.NgayThang, Me.DBWork)
                myAction.Save()

            End If

            Save = True
        Catch e As System.Exception
            MessageBox.Show(e.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCommand = Nothing
    End Function

    ''' <summary>
    ''' The OleDb version has no output parameter and no history logging. OleDb binds procedure
    ''' parameters by position rather than by name. For an insert the list therefore starts with
    ''' Parent, and for an update with ID, so the order of the Add calls must match the procedure's
    ''' parameter order.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand

        If mvarID = 0 Then
            myCommand.CommandText = Me.TableName & "_Insert"
        Else
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.CommandText = Me.TableName & "_Update"
        End If
        myCommand.Connection = ACCWork

        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.Add("@mvarParent", mvarParent)
        myCommand.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        myCommand.Parameters.Add("@mvarOldValue", mvarOldValue)
        myCommand.Parameters.Add("@mvarNewValue", mvarNewValue)
        myCommand.Parameters.Add("@mvarFlagType", mvarFlagType)
        myCommand.Parameters.Add("@mvarStatus", mvarStatus)
        myCommand.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        myCommand.Parameters.Add("@mvarTGTN", mvarTGTN)
        Try
            myCommand.ExecuteNonQuery()
            ' The new key is read with SELECT @@IDENTITY on the same connection right after the
            ' insert. If that query fails, a message is shown but Save still returns True with ID
            ' left at 0.
            If mvarID = 0 Then
                Dim mycmd As New OleDbCommand
                'Get current MaxIDNumber
                mycmd.Connection = Me.ACCWork
                mycmd.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = mycmd.ExecuteScalar
                    mycmd = Nothing
                Catch e As System.Exception
                    mycmd = Nothing
                    MessageBox.Show(e.Message.ToString & "Can't get object's ID after inserted to database", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            Save = True
        Catch e As System.Exception
            MessageBox.Show(e.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCommand = Nothing
    End Function

    ''' <summary>
    ''' Each new object gets the next sequence number, empty old and new strings, the 1/1/1900
    ''' marker in both extra dates, and the default table name.
    ''' </summary>
    Sub New()
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        mvarOldString = ""
        mvarNewString = ""
        mvarOldDate = CDate("#1/1/1900#")
        mvarNewDate = CDate("#1/1/1900#")
        Me.TableName = "BS_DATA_TheoDoiGiaTri"
    End Sub

    'Usage for Inherit class
    Sub New(ByVal Table As String)
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        Me.TableName = "BS_DATA_TheoDoiGiaTri"
        Me.TableName = Table
    End Sub

    ''' <summary>
    ''' Accepts a ListView or a ListViewItem. Given a ListView, it appends a new row first; given an
    ''' item, it rewrites that item in its own list. The Tag always points back to this object, and
    ''' the fields shown depend on the column count.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Try
            Dim lvItem As ListViewItem, lvCol As ListView
            If TypeOf Lv Is ListView Then
                lvCol = Lv
                lvItem = lvCol.Items.Add("")
                Dim i As Integer
                ' SubItems(0) is the item itself, so adding one subitem per column makes sure
                ' there is a slot for every column index used below.
                For i = 1 To lvCol.Columns.Count
                    lvItem.SubItems.Add("")
                Next
            Else
                lvItem = Lv
                lvCol = lvItem.ListView
            End If

            With lvItem
                .Tag = Me
                ' For example, with 3 columns the date goes in the first column and the old and
                ' new values in the next two. A list with 0 or more than 4 columns matches no case
                ' and gets only the Tag.
                Select Case lvCol.Columns.Count
                    Case 1
                        .Text = Me.mvarNgayThang
                    Case 2
                        .Text = Me.mvarNgayThang
                        .SubItems(1).Text = Me.mvarOldValue
                    Case 3
                        .Text = Me.mvarNgayThang
                        .SubItems(1).Text = Me.mvarOldValue
                        .SubItems(2).Text = Me.mvarNewValue
                    Case 4
                        .Text = Me.mvarNgayThang
                        .SubItems(1).Text = Me.mvarOldValue
                        .SubItems(2).Text = Me.mvarNewValue
                        .SubItems(3).Text = Me.mvarNguoiDung.UserName.Trim
                End Select
            End With
            lvItem = Nothing
            lvCol = Nothing
            ShowToListView = True
        Catch e As System.Exception
            MessageBox.Show(e.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Like the overload above, but with a ListView it rewrites the existing row at nPos instead of
    ''' adding one. That row must already have enough subitems; an index that is out of range ends
    ''' in the message box and a False return.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            Dim lvItem As ListViewItem, lvCol As ListView
            If TypeOf Lv Is ListView Then
                lvCol = Lv
                lvItem = lvCol.Items(nPos)

            Else
                lvItem = Lv
                lvCol = lvItem.ListView
            End If

            With lvItem
                .Tag = Me
                Select Case lvCol.Columns.Count
                    Case 1
                        .Text = Me.mvarNgayThang
                    Case 2
                        .Text = Me.mvarNgayThang
                        .SubItems(1).Text = Me.mvarOldValue
                    Case 3
                        .Text = Me.mvarNgayThang
                        .SubItems(1).Text = Me.mvarOldValue
                        .SubItems(2).Text = Me.mvarNewValue
                    Case 4
                        .Text = Me.mvarNgayThang
                        .SubItems(1).Text = Me.mvarOldValue
                        .SubItems(2).Text = Me.mvarNewValue
                        .SubItems(3).Text = Me.mvarNguoiDung.UserName.Trim
                End Select
            End With
            lvItem = Nothing
            lvCol = Nothing
            ShowToListView = True
        Catch e As System.Exception
            MessageBox.Show(e.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Builds a new object with the same connections, settings and field values but ID 0, so saving
    ''' it inserts a new row. NguoiDung is assigned by reference, so the copy and the original share
    ''' one user object. The copy gets its own sequence number from the constructor.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BSTheoDoiGiaTri
        Try
            Copy = New BSTheoDoiGiaTri
            Copy.TableName = Me.TableName
            Copy.DBWork = Me.DBWork
            Copy.ACCWork = Me.ACCWork
            Copy.DataIOMethod = Me.DataIOMethod
            Copy.Title = Me.Title
            Copy.IsSpyAction = mvarIsSpyAction
            Copy.ReportFileName = mvarReportFileName
            Copy.Parent = mvarParent
            Copy.NgayThang = mvarNgayThang
            Copy.OldValue = mvarOldValue
            Copy.NewValue = mvarNewValue
            Copy.FlagType = mvarFlagType
            Copy.Status = mvarStatus
            Copy.NguoiDung = mvarNguoiDung
            Copy.TGTN = mvarTGTN
            Copy.OldString = mvarOldString
            Copy.NewString = mvarNewString
            Copy.OldDate = mvarOldDate
            Copy.NewDate = mvarNewDate
            Copy.ID = 0
            ' Save is called only when asked, and its result is not checked, so a failed save
            ' still returns the unsaved copy. On an exception the function returns Nothing.
            If IsSave Then
                If IsAccess = False Then
                    Copy.Save()
                Else : Copy.Save(True)
                End If
            End If
        Catch e As System.Exception
            MessageBox.Show(e.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' An ID of 0 means the record was never stored, so there is nothing to remove and the result
    ''' is True without touching the database.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim myCommand As New SqlCommand

        If mvarID = 0 Then
            Delete = True
        Else
            myCommand = New SqlCommand
            myCommand.CommandText = Me.TableName & "_Delete"
            myCommand.Connection = Me.DBWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.Add("@mvarID", mvarID)
            Try
                myCommand.ExecuteNonQuery()
                Delete = True
            Catch e As System.Exception
                MessageBox.Show(e.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End Try
            myCommand = Nothing
        End If

    End Function

    ''' <summary>
    ''' Access counterpart of Delete: it runs the same _Delete procedure with the ID, on ACCWork,
    ''' and sets False explicitly on failure.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        If mvarID = 0 Then
            Delete = True
        Else
            myCommand = New OleDbCommand
            myCommand.CommandText = Me.TableName & "_Delete"
            myCommand.Connection = Me.ACCWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.Add("@mvarID", mvarID)
            Try
                myCommand.ExecuteNonQuery()
                Delete = True
            Catch e As System.Exception
                MessageBox.Show(e.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Delete = False
                Exit Function
            End Try
            myCommand = Nothing
        End If

    End Function

    ''' <summary>
    ''' Removes every row whose parent matches this object's Parent through the _Delete_ByParent
    ''' procedure. A Parent of 0 counts as success without any database call.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim myCommand As New SqlCommand

        If mvarParent = 0 Then
            DeleteByParent = True
        Else
            myCommand = New SqlCommand
            myCommand.CommandText = Me.TableName & "_Delete_ByParent"
            myCommand.Connection = Me.DBWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.Add("@mvarParent", mvarParent)
            Try
                myCommand.ExecuteNonQuery()
                DeleteByParent = True
            Catch e As System.Exception
                MessageBox.Show(e.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End Try
            myCommand = Nothing
        End If
    End Function

    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        If mvarParent = 0 Then
            DeleteByParent = True
        Else
            myCommand = New OleDbCommand
            myCommand.CommandText = Me.TableName & "_Delete_ByParent"
            myCommand.Connection = Me.ACCWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.Add("@mvarParent", mvarParent)
            Try
                myCommand.ExecuteNonQuery()
                DeleteByParent = True
            Catch e As System.Exception
                MessageBox.Show(e.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                DeleteByParent = False
                Exit Function
            End Try
            myCommand = Nothing
        End If
    End Function

End Class
