' Holds one session record (ID, Parent, user, login and logout times) and moves it between a
' database, the frmThoiGianTruyNhap dialog and list views. Database work goes through stored
' procedures whose names are TableName plus a suffix (_Load, _Insert, _Update, _Delete,
' _Delete_ByParent). Each SQL Server method has an OleDb twin, picked by passing IsAccess, that
' uses ACCWork instead of DBWork. Show binds the form's controls with SetControlToObject before
' ShowObject fills them, and the event handlers and TakeObject also rely on that binding. 1/1/1900
' serves as the "no date" value: the constructors, Load on null columns and TakeObject on blank
' text all write it, and LogOutShow turns it into a message.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Public Class BSThoiGianTruyNhap
    Inherits BLData60.ZENLETECBaseDataClass
    ''' <summary>
    ''' Shared across all instances and raised by each constructor, so the third object built in a
    ''' process gets Count 3 through mvarCountMe.
    ''' </summary>
    Shared mintCount As Integer
    Private mvarReportFileName As String
    Private mvarCountMe As Integer
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal vData As String)
            mvarReportFileName = vData
        End Set
    End Property
    '============================[SCREEN ELEMENTs]=========================
    Private WithEvents cmdOK As Button
    ''' <summary>
    ''' These WithEvents fields start as Nothing and are pointed at the dialog's controls by
    ''' SetControlToObject, which is what attaches the Handles routines below to those controls.
    ''' </summary>
    Private WithEvents cmdCancel As Button
    Private WithEvents cmdNone As Button
    Private WithEvents cmdPrint As Button
    Private WithEvents cboUserName As ComboBox

    Private WithEvents txtLogIn As TextBox
    Private WithEvents txtLogOut As TextBox
    Private WithEvents lvCacHanhDong As ListView
    '=============================[Follows]================================
    Private mvarID As Integer
    Private mvarParent As Integer
    Private mvarUserName As BSNguoiDung
    Private mvarLogIn As Date
    Private mvarLogOut As Date
    ''' <summary>
    ''' Returns a fixed message in place of the 1/1/1900 value that a null column, a blank text box
    ''' or a new object leaves; the four-column layout of ShowToListView uses this text for the
    ''' logout column.
    ''' </summary>
    Public ReadOnly Property LogOutShow() As String
        Get
            If mvarLogOut = CDate("#1/1/1900#") Then
                LogOutShow = "Thoát không hợp lệ"
            Else
                ' The Date-to-String conversion follows the current culture's date format.
                LogOutShow = mvarLogOut
            End If
        End Get
    End Property
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property

    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal value As Integer)
            mvarParent = value
        End Set
    End Property

    Public Property UserName() As BSNguoiDung
        Get
            UserName = mvarUserName
        End Get
        Set(ByVal value As BSNguoiDung)
            mvarUserName = value
        End Set
    End Property

    Public Property LogIn() As Date
        Get
            LogIn = mvarLogIn
        End Get
        Set(ByVal value As Date)
            mvarLogIn = value
        End Set
    End Property

    Public Property LogOut() As Date
        Get
            LogOut = mvarLogOut
        End Get
        Set(ByVal value As Date)
            mvarLogOut = value
        End Set
    End Property
    ''' <summary>
    ''' Returns True only when the dialog closes with OK; a caption made only of blanks keeps the
    ''' form's own title.
    ''' </summary>
    Public Function Show(Optional ByRef frmCaption As String = "") As Boolean
        Dim frm As New frmThoiGianTruyNhap
        Try
            With frm
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                .mObject = Me
                ' ShowObject writes through the fields that SetControlToObject binds here, so this
                ' call must come before it.
                SetControlToObject(frm)
                .PrepareControls()
                ShowObject()
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    Show = True
                End If
            End With
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Late-bound access, so the form must expose controls with exactly these names. If one is
    ''' missing, the error is caught, fields set before it stay bound, and False is returned.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            cboUserName = mForm.cboUserName
            txtLogIn = mForm.txtLogIn
            txtLogOut = mForm.txtLogOut
            lvCacHanhDong = mForm.lvCacHanhDong
            cmdOK = mForm.cmdOK
            cmdCancel = mForm.cmdCancel
            cmdNone = mForm.cmdNone
            cmdPrint = mForm.cmdPrint
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears only the user combo and the two date boxes, through the fields bound by
    ''' SetControlToObject.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            cboUserName.Text = ""
            txtLogIn.Text = ""
            txtLogOut.Text = ""
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Copies the object into the bound controls and reloads the action list. FindStringExact
    ''' returns -1 when no entry matches the user's name, which leaves the combo with no selection.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Try
            cboUserName.SelectedIndex = cboUserName.FindStringExact(mvarUserName.UserName)
            ' New records hold 1/1/1900, not Nothing, so they display that date. Today's date is
            ' used only when the value is Nothing.
            txtLogIn.Text = IIf(mvarLogIn <> Nothing, mvarLogIn.ToString(), Date.Today)
            txtLogOut.Text = IIf(mvarLogOut <> Nothing, mvarLogOut.ToString(), Date.Today)
            ShowCacHanhDong()
            ' Print is only ever disabled here, never enabled, so an unsaved record (ID 0) cannot
            ' print, while saved records keep whatever state the form set.
            If ID = 0 Then cmdPrint.Enabled = False
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    '==========================================================================
    Private mvarTableNameCacHanhDong As String
    ''' <summary>
    ''' Prefix for the action-log procedure; while it is Nothing, ShowCacHanhDong falls back to
    ''' mLib.TABLE_TheoDoiHoatDong.
    ''' </summary>
    Public Property TableNameCacHanhDong() As String
        Get
            TableNameCacHanhDong = mvarTableNameCacHanhDong
        End Get
        Set(ByVal value As String)
            mvarTableNameCacHanhDong = value
        End Set
    End Property
    ''' <summary>
    ''' Lists the user's actions of this session (from the login's day to the logout's) that the
    ''' action log TableNameCacHanhDong (BS_DATA_TheoDoiHoatDong by default) holds.
    ''' </summary>
    Public Function ShowCacHanhDong() As Boolean
        Try
            lvCacHanhDong.Items.Clear()
            ' Items are cleared on every call, but headers are added only once, so repeated
            ' refreshes don't duplicate the columns.
            If lvCacHanhDong.Columns.Count = 0 Then
                lvCacHanhDong.Columns.Add("Thời gian", 140, HorizontalAlignment.Left)
                lvCacHanhDong.Columns.Add("Hành động", 80, HorizontalAlignment.Left)
                lvCacHanhDong.Columns.Add("Bảng", 70, HorizontalAlignment.Left)
                lvCacHanhDong.Columns.Add("Đối tượng", 80, HorizontalAlignment.Left)
            End If
            ' A record with no user (ID 0) shows an empty list and reports success without
            ' querying.
            If mvarUserName.ID = 0 Then Return True
            Dim mCommand As New SqlCommand
            ' With TableNameCacHanhDong set to X, the procedure called is
            ' X_Load_ByNgayThangVaUser; only Nothing triggers the fallback.
            mCommand.CommandText = IIf(mvarTableNameCacHanhDong Is Nothing, mLib.TABLE_TheoDoiHoatDong, mvarTableNameCacHanhDong) & "_Load_ByNgayThangVaUser"
            mCommand.Connection = DBWork
            mCommand.CommandType = CommandType.StoredProcedure
            mCommand.Parameters.AddWithValue("@mvarNgayDau", mvarLogIn)
            ' The end of the range is the logout time only when it falls after login. A login at
            ' 08:00 with logout at 10:30 queries 08:00 to 10:30; with the 1/1/1900 logout it
            ' queries 08:00 to 08:00.
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", IIf(mvarLogOut > mvarLogIn, mvarLogOut, mvarLogIn))
            mCommand.Parameters.AddWithValue("@mvarUserID", mvarUserName.ID)
            ' This list always reads through the SQL Server connection DBWork; there is no OleDb
            ' path for it.
            Dim mReader As SqlDataReader = mCommand.ExecuteReader()
            ' Columns: 0 ID, 1 user, 2 TableID, 3 ActionID, 4 ObjectID, 5 NgayThang
            While mReader.Read
                ' Display order differs from column order: time (5) first, then the action (3),
                ' table (2) and object (4) values, shown as the raw values the reader returns.
                Dim itm As ListViewItem = lvCacHanhDong.Items.Add(mReader.GetValue(5).ToString)
                itm.SubItems.Add(mReader.GetValue(3).ToString)
                itm.SubItems.Add(mReader.GetValue(2).ToString)
                itm.SubItems.Add(mReader.GetValue(4).ToString)
            End While
            mReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function ShowCacHanhDong(ByRef Lv As ListView, Optional ByRef AddNew As Boolean = True) As Boolean

    End Function
    ''' <summary>
    ''' Reads the two date boxes back into the object; the user combo is not read here. Blank text
    ''' becomes 1/1/1900. Text that CDate cannot parse raises, shows a message and returns False; if
    ''' only the logout text is bad, the login has already been updated.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try


            If txtLogIn.Text.Trim <> "" Then
                mvarLogIn = CDate(txtLogIn.Text.Trim)
            Else
                mvarLogIn = CDate("#1/1/1900#")
            End If
            If txtLogOut.Text.Trim <> "" Then
                mvarLogOut = CDate(txtLogOut.Text.Trim)
            Else
                mvarLogOut = CDate("#1/1/1900#")
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '==========================================================================
    Public Overrides Function Load() As Boolean
        ' Fetches the row for mvarID through TableName_Load. Columns 0 to 4 map to ID, Parent,
        ' user ID, login and logout, with nulls becoming 0 or 1/1/1900. When no row comes back,
        ' the fields keep their values and True is still returned.
        Dim mCommand As New SqlCommand
        Dim mReader As SqlClient.SqlDataReader
        Try
            Dim strStoredName As String
            strStoredName = TableName & "_Load"
            mCommand.CommandText = strStoredName
            mCommand.Connection = DBWork
            mCommand.Parameters.AddWithValue("@mvarID", mvarID)
            mCommand.CommandType = CommandType.StoredProcedure

            mReader = mCommand.ExecuteReader()

            If mReader.Read = True Then
                mvarID = IIf(mReader.IsDBNull(0), 0, mReader.GetValue(0))
                mvarParent = IIf(mReader.IsDBNull(1), 0, mReader.GetValue(1))
                mvarUserName.ID = IIf(mReader.IsDBNull(2), 0, mReader.GetValue(2))
                mvarLogIn = IIf(mReader.IsDBNull(3), CDate("#1/1/1900#"), mReader.GetValue(3))
                mvarLogOut = IIf(mReader.IsDBNull(4), CDate("#1/1/1900#"), mReader.GetValue(4))
            End If
            mReader.Close()

            'Load Child Parent
            mvarUserName.DBWork = DBWork
            ' The user object gets the same connection and IO method, then loads by the user ID
            ' just read, or by the one it already held when no row matched.
            mvarUserName.DataIOMethod = DataIOMethod
            mvarUserName.Load()
            mCommand = Nothing
            Return True
        Catch ex As Exception
            Load = False
            ' The reader may be Nothing, if ExecuteReader was not reached, or already closed, so
            ' it is closed only when still open.
            If Not mReader Is Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Mirrors Load() over ACCWork with the same column mapping and loads the user through its
    ''' Load(True).
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim mCommand As New OleDbCommand
        Dim mReader As OleDbDataReader
        Try
            Dim strStoredName As String
            strStoredName = TableName & "_Load"
            mCommand.CommandText = strStoredName
            mCommand.Connection = ACCWork
            mCommand.Parameters.AddWithValue("@mvarID", mvarID)
            mCommand.CommandType = CommandType.StoredProcedure

            mReader = mCommand.ExecuteReader()

            If mReader.Read = True Then
                mvarID = IIf(mReader.IsDBNull(0), 0, mReader.GetValue(0))
                mvarParent = IIf(mReader.IsDBNull(1), 0, mReader.GetValue(1))
                mvarUserName.ID = IIf(mReader.IsDBNull(2), 0, mReader.GetValue(2))
                mvarLogIn = IIf(mReader.IsDBNull(3), CDate("#1/1/1900#"), mReader.GetValue(3))
                mvarLogOut = IIf(mReader.IsDBNull(4), CDate("#1/1/1900#"), mReader.GetValue(4))
            End If
            mReader.Close()

            'Load Child Parent
            mvarUserName.ACCWork = ACCWork
            mvarUserName.DataIOMethod = DataIOMethod
            mvarUserName.Load(True)
            mCommand = Nothing
            Return True
        Catch ex As Exception
            Load = False
            If Not mReader Is Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Save() As Boolean
        Dim mCommand As New SqlCommand
        If mvarID = 0 Then
            mCommand.CommandText = TableName & "_Insert"
            mCommand.Parameters.AddWithValue("@mvarID", mvarID)
            mCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            mCommand.Parameters.AddWithValue("@mvarID", mvarID)
            mCommand.CommandText = TableName & "_Update"
        End If
        mCommand.Connection = DBWork
        mCommand.CommandType = CommandType.StoredProcedure

        ' These four parameters follow @mvarID in both branches; the user is sent as its ID only.
        mCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        mCommand.Parameters.AddWithValue("@mvarUserName", mvarUserName.ID)
        mCommand.Parameters.AddWithValue("@mvarLogIn", mvarLogIn)
        mCommand.Parameters.AddWithValue("@mvarLogOut", mvarLogOut)

        Try
            mCommand.ExecuteNonQuery()
            ' Only an insert reads the output parameter back; an update keeps the ID it was called
            ' with.
            If mvarID = 0 Then
                mvarID = mCommand.Parameters("@mvarID").Value
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        mCommand = Nothing
    End Function
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim mCommand As New OleDbCommand
        If mvarID = 0 Then
            mCommand.CommandText = TableName & "_Insert"
        Else
            mCommand.Parameters.AddWithValue("@mvarID", mvarID)
            mCommand.CommandText = TableName & "_Update"
        End If
        mCommand.Connection = ACCWork
        mCommand.CommandType = CommandType.StoredProcedure

        mCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        mCommand.Parameters.AddWithValue("@mvarUserName", mvarUserName.ID)
        mCommand.Parameters.AddWithValue("@mvarLogIn", mvarLogIn)
        mCommand.Parameters.AddWithValue("@mvarLogOut", mvarLogOut)

        Try
            mCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                'Get autoincrement's value from database
                Dim mCmd As New OleDbCommand
                ' @@IDENTITY is read on the same ACCWork connection right after the insert, so no
                ' other insert may run on that connection in between.
                mCmd.Connection = ACCWork
                mCmd.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = mCmd.ExecuteScalar()
                    mCmd = Nothing
                Catch ex As Exception
                    mCmd = Nothing
                    ' A failed ID lookup shows its own message, but Save still returns True.
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        mCommand = Nothing
    End Function



    ''' <summary>
    ''' Typing into either date box enables OK once its text is not blank; nothing here disables it
    ''' again.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLogOut.TextChanged, txtLogIn.TextChanged
        If sender.text.trim <> "" Then cmdOK.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter moves focus to the next control, as Tab would.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLogOut.KeyDown, txtLogIn.KeyDown

        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If

    End Sub

    ''' <summary>
    ''' Editable date boxes turn yellow on focus and back to white when focus leaves (below);
    ''' read-only boxes keep their colour.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLogOut.GotFocus, txtLogIn.GotFocus

        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub

    Private Sub txt_UnHilight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLogOut.LostFocus, txtLogIn.LostFocus

        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Creates the user object up front so Load, ShowObject and Save can use mvarUserName.ID
    ''' without a null check, and sets both dates to 1/1/1900.
    ''' </summary>
    Public Sub New()
        mintCount += 1
        mvarCountMe = mintCount
        mvarUserName = New BSNguoiDung
        mvarLogIn = CDate("#1/1/1900#")
        mvarLogOut = CDate("#1/1/1900#")
        MyBase.TableName = "BS_DATA_ThoiGianTruyNhap"
    End Sub
    ''' <summary>
    ''' Same setup as the default constructor, but the given Table replaces the default TableName;
    ''' Copy uses this to keep the source's table.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mintCount += 1
        mvarCountMe = mintCount
        mvarUserName = New BSNguoiDung
        mvarLogIn = CDate("#1/1/1900#")
        mvarLogOut = CDate("#1/1/1900#")
        MyBase.TableName = "BS_DATA_ThoiGianTruyNhap"
        MyBase.TableName = Table
    End Sub

    ''' <summary>
    ''' Lv may be a ListView, which gets a new row, or an existing ListViewItem, which is rewritten
    ''' in place; either way Tag holds this object. The column count picks the fields, and any count
    ''' other than 1 to 4 sets only Tag.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Dim itmX As ListViewItem
        Dim Lvw As ListView
        Try
            If TypeOf Lv Is ListView Then
                Lvw = Lv
                itmX = Lvw.Items.Add("")
                ' Items.Add already supplies subitem 0, so a four-column view ends up with five
                ' subitems: 1 to 3 are filled below and 4 stays blank.
                For ii As Integer = 1 To Lvw.Columns.Count
                    itmX.SubItems.Add("")

                Next ii
            Else
                itmX = Lv
                Lvw = itmX.ListView
            End If
            With itmX
                .Tag = Me
                Select Case Lvw.Columns.Count
                    Case 1
                        .Text = mvarUserName.UserName
                    Case 2
                        .Text = mvarUserName.UserName
                        .SubItems(1).Text = mvarLogIn
                    Case 3
                        .Text = mvarUserName.UserName
                        .SubItems(1).Text = mvarLogIn
                        ' The three-column layout shows the raw logout date, so an unclosed
                        ' session appears as 1/1/1900, unlike the four-column layout, which uses
                        ' LogOutShow.
                        .SubItems(2).Text = mvarLogOut
                    Case 4
                        .Text = mvarUserName.UserName
                        ' Needs the user's Nhom to be set; if it is Nothing, the error is caught
                        ' and False returned.
                        .SubItems(1).Text = mvarUserName.Nhom.GroupName
                        .SubItems(2).Text = mvarLogIn
                        .SubItems(3).Text = LogOutShow
                End Select
            End With
            itmX = Nothing
            Lvw = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Overwrites the row at index nPos without adding subitems, so that row must already have one
    ''' subitem per filled column; a missing subitem or an out-of-range nPos raises and returns
    ''' False.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim itmX As ListViewItem
        Dim Lvw As ListView
        Try
            If TypeOf Lv Is ListView Then
                Lvw = Lv
                itmX = Lvw.Items(nPos)
            Else
                itmX = Lv
                Lvw = itmX.ListView
            End If
            With itmX
                .Tag = Me
                Select Case Lvw.Columns.Count
                    Case 1
                        .Text = mvarUserName.UserName
                    Case 2
                        .Text = mvarUserName.UserName
                        .SubItems(1).Text = mvarLogIn
                    Case 3
                        .Text = mvarUserName.UserName
                        .SubItems(1).Text = mvarLogIn
                        .SubItems(2).Text = mvarLogOut
                    Case 4
                        .Text = mvarUserName.UserName
                        .SubItems(1).Text = mvarUserName.Nhom.GroupName
                        .SubItems(2).Text = mvarLogIn
                        .SubItems(3).Text = LogOutShow
                End Select
            End With
            itmX = Nothing
            Lvw = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds a new record with the same table, connections, field values, Title and report
    ''' settings, then optionally saves it through the SQL Server (default) or the Access path
    ''' chosen by IsAccess.
    ''' </summary>
    Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BSThoiGianTruyNhap
        Try
            Copy = New BSThoiGianTruyNhap(TableName)
            Copy.DBWork = DBWork
            Copy.ACCWork = ACCWork
            Copy.DataIOMethod = DataIOMethod
            Copy.Parent = mvarParent
            Copy.UserName = mvarUserName
            Copy.LogIn = mvarLogIn
            Copy.LogOut = mvarLogOut
            Copy.Title = Title
            Copy.ReportFileName = mvarReportFileName
            Copy.TableNameCacHanhDong = mvarTableNameCacHanhDong
            ' ID 0 makes Save take its insert branch, so the copy becomes a new row instead of
            ' overwriting the source.
            Copy.ID = 0
            If IsSave Then
                If Not IsAccess Then Copy.Save() Else Copy.Save(True)
            End If

            Return Copy
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' An unsaved record (ID 0) counts as deleted without a database call. Otherwise
    ''' TableName_Delete gets the ID; a failure shows a message and returns False. The object's
    ''' fields, ID included, are left as they were.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim mCommand As New SqlCommand
        If mvarID = 0 Then Return True
        mCommand = New SqlCommand
        mCommand.CommandText = TableName & "_Delete"
        mCommand.Connection = DBWork
        mCommand.CommandType = CommandType.StoredProcedure

        mCommand.Parameters.AddWithValue("@mvarID", mvarID)

        Try
            mCommand.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        mCommand = Nothing
    End Function
    ''' <summary>
    ''' Access twin of Delete() over ACCWork, with the same ID 0 shortcut.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim mCommand As New OleDbCommand
        If mvarID = 0 Then Return True
        mCommand = New OleDbCommand
        mCommand.CommandText = TableName & "_Delete"
        mCommand.Connection = ACCWork
        mCommand.CommandType = CommandType.StoredProcedure

        mCommand.Parameters.AddWithValue("@mvarID", mvarID)

        Try
            mCommand.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        mCommand = Nothing
    End Function

    ''' <summary>
    ''' Passes mvarParent to TableName_Delete_ByParent whatever this object's ID is; Parent 0
    ''' returns True without a call.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim mCommand As New SqlCommand
        If mvarParent = 0 Then Return True
        mCommand = New SqlCommand
        mCommand.CommandText = TableName & "_Delete_ByParent"
        mCommand.Connection = DBWork
        mCommand.CommandType = CommandType.StoredProcedure

        mCommand.Parameters.AddWithValue("@mvarParent", mvarParent)

        Try
            mCommand.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        mCommand = Nothing
    End Function
    ''' <summary>
    ''' Access twin of DeleteByParent() over ACCWork, with the same Parent 0 shortcut.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim mCommand As New OleDbCommand
        If mvarParent = 0 Then Return True
        mCommand = New OleDbCommand
        mCommand.CommandText = TableName & "_Delete_ByParent"
        mCommand.Connection = ACCWork
        mCommand.CommandType = CommandType.StoredProcedure

        mCommand.Parameters.AddWithValue("@mvarParent", mvarParent)

        Try
            mCommand.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try
        mCommand = Nothing
    End Function
End Class
