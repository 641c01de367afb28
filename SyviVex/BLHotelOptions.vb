' Holds one option row (ID, Parent, Ma, Ten, GiaTri, GhiChu) and moves it between a database, an
' edit dialog and list views. Each database operation has a SqlClient overload that uses DBWork
' and an OleDb overload, taking IsAccess, that uses ACCWork. Both call stored procedures named
' TableName plus a suffix such as _Load, _Insert, _Update or _Delete. Show wires the dialog's
' controls into the WithEvents fields, copies the fields into them and runs the dialog modally,
' while TakeObject copies edited text back. Save chooses insert or update by whether ID is 0 and
' stores the new key in ID, so later saves update that same row.
Option Strict Off
Option Explicit On

Imports BLData60.BNHBaseDataClass
Imports System.Windows.Forms
Imports DalneRen.BSHSubFunctions
Imports PRINOVO.BSNguoiDung

Public Class BLHotelOptions
    Inherits BLData60.BNHBaseDataClass

    ''' <summary>
    ''' Shared across all instances. Each constructor adds one, so it counts the objects created in
    ''' this process; no shown code reads it or lowers it.
    ''' </summary>
    Shared mintCount As Integer
    'Report filename skin
    Private mvarReportFileName As String
    ''' <summary>
    ''' Only the Save overload that takes a login checks this flag. When it is True, which is the
    ''' default, that overload writes an action log row after each save.
    ''' </summary>
    Public Property IsSpyAction As Boolean = True
    Public Property ReportFileName() As String
        Get
            Return (mvarReportFileName)
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

#Region "Member variables of class"
    ' Biến của frm nhập thông tin 
    Private WithEvents cmdOK As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents cmdNone As System.Windows.Forms.Button
    Private WithEvents cmdPrint As System.Windows.Forms.Button
    Private WithEvents txtMa As System.Windows.Forms.TextBox
    Private WithEvents txtTen As System.Windows.Forms.TextBox
    Private WithEvents txtGiaTri As System.Windows.Forms.TextBox
    Private WithEvents txtGhiChu As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Zero means the object has no database row yet. In that case Save inserts, Delete returns
    ''' True without calling the database, and ShowObject disables printing.
    ''' </summary>
    Private mvarID As Global.SOLVIZASystemConstDefine.SystemOptions
    ''' <summary>
    ''' Parent key used by DeleteByParent to remove all rows that share it; 0 there means nothing is
    ''' deleted.
    ''' </summary>
    Dim mvarParent As Integer
    Dim mvarMa As String
    Dim mvarTen As String
    Dim mvarGiaTri As String
    Dim mvarGhiChu As String

#End Region

#Region "Public properties & method & function"

    Public Property ID() As Global.SOLVIZASystemConstDefine.SystemOptions
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Global.SOLVIZASystemConstDefine.SystemOptions)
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
    Public Property Ma() As String
        Get
            Ma = mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property
    Public Property Ten() As String
        Get
            Ten = mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property
    Public Property GiaTri() As String
        Get
            GiaTri = mvarGiaTri
        End Get
        Set(ByVal Value As String)
            mvarGiaTri = Value
        End Set
    End Property
    Public Property GhiChu() As String
        Get
            GhiChu = mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True only when the dialog closes with DialogResult.OK; Cancel, closing the window or
    ''' any exception gives False. A caption that is blank after Trim keeps the form's own title.
    ''' </summary>
    Public Overridable Function Show(Optional ByRef frmCaption As String = "") As Boolean
        Dim r As Boolean
        Dim frm As New frmHotelOptions
        Try
            With frm
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                .mObject = Me
                ' The order matters. SetControlToObject must run first so that ShowObject writes
                ' into this form's text boxes. Reversed, the fields are still Nothing, and
                ' ShowObject fails and shows a message.
                SetControlToObject(frm)
                .PrepareControls()
                ShowObject()
                .SetStatusControls()
                ' ShowDialog blocks until the form closes, and DialogResult is read afterwards. A
                ' form shown modally is not disposed on close, which is why Dispose is called
                ' here.
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    r = True
                End If
                .Dispose()
            End With
            frm = Nothing
            Return r
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
#End Region

#Region "Private method of class"


    ''' <summary>
    ''' Binds by member name at run time, which Option Strict Off allows, so mForm can be any form
    ''' that has these eight members. A missing member throws, shows a message and returns False.
    ''' Once the fields are assigned, the Handles clauses below receive that form's events.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            'gán các control của form vào đối tượng
            txtMa = mForm.txtMa
            txtTen = mForm.txtTen
            txtGiaTri = mForm.txtGiaTri
            txtGhiChu = mForm.txtGhiChu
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
    ''' Blanks only the four text boxes through the wired fields; mForm itself is not read, so
    ''' SetControlToObject must already have run.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            ' Gán trắng ô nhap liệu
            txtMa.Text = ""
            txtTen.Text = ""
            txtGiaTri.Text = ""
            txtGhiChu.Text = ""
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Besides copying the fields in, it disables Ma and Ten, so only GiaTri and GhiChu can be
    ''' edited in the dialog.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Try
            'Gán mvar vào control, gọi khi mở form và load đối tượng lên form
            txtMa.Text = mvarMa
            txtTen.Text = mvarTen
            txtGiaTri.Text = mvarGiaTri
            txtGhiChu.Text = mvarGhiChu
            txtMa.Enabled = False
            txtTen.Enabled = False
            If Me.ID = 0 Then
                cmdPrint.Enabled = False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The reverse of ShowObject: it copies the trimmed box text into the fields, so "  abc " is
    ''' stored as "abc". Nothing reaches the database until Save is called.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            'Gán control vào trong lớp gọi khi OK
            mvarMa = txtMa.Text.Trim
            mvarTen = txtTen.Text.Trim
            mvarGiaTri = txtGiaTri.Text.Trim
            mvarGhiChu = txtGhiChu.Text.Trim
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

#End Region

#Region "Load data from database"
    ''' <summary>
    ''' Fills the fields from the first row only, reading columns by position 0 to 5 as ID, Parent,
    ''' Ma, Ten, GiaTri, GhiChu, so the procedure's column order must match. With no row, the fields
    ''' stay unchanged and the result is still True. The reader is closed here in every outcome.
    ''' IsAccess only selects this overload and is not read.
    ''' </summary>
    Private Function GetObject(ByRef myReader As System.Data.OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then    ' Nếu có mẩu tin đầu tiên
                'Đọc mẩu tin và chuyển vào các mvar
                mvarID = CType(IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0)), Global.SOLVIZASystemConstDefine.SystemOptions)
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarMa = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarTen = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarGiaTri = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarGhiChu = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
            End If
            myReader.Close()
            Return True
        Catch ex As Exception
            If Not myReader.IsClosed Then myReader.Close()
            ' After an exception the function ends without a Return, so it yields False and the
            ' calling Load stops.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The SqlDataReader twin of the method above, with the same column positions and NULL
    ''' defaults.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlClient.SqlDataReader) As Boolean
        Try
            If myReader.Read Then    ' Nếu có mẩu tin đầu tiên
                'Đọc mẩu tin và chuyển vào các mvar
                mvarID = CType(IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0)), Global.SOLVIZASystemConstDefine.SystemOptions)
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarMa = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarTen = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarGiaTri = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarGhiChu = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
            End If
            myReader.Close()
            Return True
        Catch ex As Exception
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Loads by the current ID, so set ID first. With the default table this calls
    ''' DMUC_CHTuyChon_Load. ExecuteReader needs DBWork already open, and this method neither opens
    ''' nor closes it. On any exception it shows a message and falls off the end, returning False.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim cmd As New System.Data.SqlClient.SqlCommand
        Dim strSQL As String
        Try
            ' pattern: table_Load
            strSQL = TableName & "_Load"
            cmd.CommandText = strSQL
            cmd.Connection = DBWork
            'thông số 1
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader
            myReader = cmd.ExecuteReader()
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            cmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OleDb twin that runs against ACCWork. OleDb binds parameters by position rather than by
    ''' name, so the one ID parameter fills the procedure's first parameter.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New System.Data.OleDb.OleDbCommand
        Dim strSQL As String
        Try
            ' pattern: table_Load
            strSQL = TableName & "_Load"
            cmd.CommandText = strSQL
            cmd.Connection = ACCWork
            'thông số 1
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.CommandType = CommandType.StoredProcedure
            Dim myReader As System.Data.OleDb.OleDbDataReader
            myReader = cmd.ExecuteReader()
            If Not GetObject(myReader, True) Then Return False
            myReader = Nothing
            cmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Looks the row up by Ma instead of ID, so set Ma first. Unlike Load, a failure returns False
    ''' without showing a message.
    ''' </summary>
    Public Function LoadByMa() As Boolean
        Dim cmd As New System.Data.SqlClient.SqlCommand
        Dim strSQL As String

        Try
            ' pattern: table_Load_ByMa
            strSQL = TableName & "_Load_ByMa"
            cmd.CommandText = strSQL
            cmd.Connection = DBWork
            'thông số 1
            cmd.Parameters.AddWithValue("@mvarMa", mvarMa)
            cmd.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader
            myReader = cmd.ExecuteReader()
            If Not GetObject(myReader) Then Return False
            cmd = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function LoadByMa(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New System.Data.OleDb.OleDbCommand
        Dim strSQL As String
        Try
            ' pattern: table_Load_ByMa
            strSQL = TableName & "_Load_ByMa"
            cmd.CommandText = strSQL
            cmd.Connection = ACCWork
            'thông số 1
            cmd.Parameters.AddWithValue("@mvar", mvarMa)
            cmd.CommandType = CommandType.StoredProcedure
            Dim myReader As System.Data.OleDb.OleDbDataReader
            myReader = cmd.ExecuteReader()
            If Not GetObject(myReader, True) Then Return False
            cmd = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Save data to database"
    ''' <summary>
    ''' Makes the same insert or update choice as Save(), and also writes an action log row when
    ''' IsSpyAction is set. The login object becomes the log row's Parent.
    ''' </summary>
    Public Overloads Function Save(ByRef mObjLogin As PRINOVO.BSNguoiDung) As Boolean
        Dim cmdPro As New System.Data.SqlClient.SqlCommand
        Dim isUpdate As Boolean
        ' With ID 0 it inserts, and @mvarID becomes an output parameter that returns the new key.
        ' For example, a new object with ID 0 calls _Insert, the procedure sets @mvarID to 15, and
        ' ID becomes 15, so the next Save calls _Update with @mvarID = 15.
        If mvarID = 0 Then
            cmdPro.CommandText = TableName & "_Insert"
            cmdPro.Parameters.AddWithValue("@mvarID", mvarID)
            cmdPro.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            isUpdate = True
            cmdPro.Parameters.AddWithValue("@mvarID", mvarID)
            cmdPro.CommandText = TableName & "_Update"
        End If

        cmdPro.Connection = DBWork
        cmdPro.CommandType = Data.CommandType.StoredProcedure
        cmdPro.Parameters.AddWithValue("@mvarParent", mvarParent)
        cmdPro.Parameters.AddWithValue("@mvarMa", mvarMa)
        cmdPro.Parameters.AddWithValue("@mvarTen", mvarTen)
        cmdPro.Parameters.AddWithValue("@mvarGiaTri", mvarGiaTri)
        cmdPro.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        Try
            cmdPro.ExecuteNonQuery()
            ' ID is still 0 here only on the insert path, because an update starts with a nonzero
            ' ID and keeps it.
            If mvarID = 0 Then
                mvarID = CType(cmdPro.Parameters("@mvarID").Value, Global.SOLVIZASystemConstDefine.SystemOptions)
            End If
            ' The log runs after the key is read back, so ObjectID holds the new key after an
            ' insert. If the log's Save throws, the catch below shows a message and returns False
            ' even though the option row is already written.
            If Me.IsSpyAction = True Then
                ' The log object uses the same connection and DataIOMethod, so it writes to the
                ' same database as the option row.
                With New DalneRen.BSTheoDoiHanhDong
                    .DBWork = DBWork
                    .DataIOMethod = Me.DataIOMethod
                    .Parent = mObjLogin
                    .ObjectID = mvarID
                    If isUpdate Then
                        .ActionID = 73
                    Else
                        .ActionID = 73
                    End If

                    ' Each log row gets fixed TableID and ActionID values. Its NgayThang is filled
                    ' by GetServeDate through the log's own connection.
                    .TableID = 49
                    GetServeDate(.NgayThang, .DBWork)
                    .Save()
                End With
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        cmdPro = Nothing
    End Function
    ''' <summary>
    ''' OleDb twin of Save() against ACCWork, with no log row. An insert sends no ID. Because
    ''' binding is by position, an update sends ID first, then Parent, Ma, Ten, GiaTri and GhiChu,
    ''' and the procedures' parameters must be in that order.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim cmdPro As New System.Data.OleDb.OleDbCommand
        If mvarID = 0 Then
            cmdPro.CommandText = TableName & "_Insert"
        Else
            cmdPro.Parameters.AddWithValue("@mvarID", mvarID)
            cmdPro.CommandText = TableName & "_Update"
        End If

        cmdPro.Connection = ACCWork
        cmdPro.CommandType = Data.CommandType.StoredProcedure
        cmdPro.Parameters.AddWithValue("@mvarParent", mvarParent)
        cmdPro.Parameters.AddWithValue("@mvarMa", mvarMa)
        cmdPro.Parameters.AddWithValue("@mvarTen", mvarTen)
        cmdPro.Parameters.AddWithValue("@mvarGiaTri", mvarGiaTri)
        cmdPro.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        Try
            cmdPro.ExecuteNonQuery()
            If mvarID = 0 Then
                ' The OleDb insert returns no key, so it is read with SELECT @@IDENTITY on the
                ' same ACCWork connection right after the insert. If that read fails, a message is
                ' shown but Save still returns True and ID stays 0, so the next Save takes the
                ' insert path again.
                Dim cmdTemp As New OleDb.OleDbCommand
                cmdTemp.Connection = ACCWork
                cmdTemp.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = cmdTemp.ExecuteScalar
                    cmdTemp = Nothing
                Catch ex As Exception
                    cmdTemp = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        cmdPro = Nothing
    End Function
#End Region

#Region "Control events"
    ''' <summary>
    ''' Enables OK as soon as any of the four boxes holds non-blank text. Clearing the boxes
    ''' afterwards does not disable it again.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    txtMa.TextChanged, txtTen.TextChanged, txtGiaTri.TextChanged, _
    txtGhiChu.TextChanged
        If sender.text.trim <> "" Then
            cmdOK.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Pressing Enter sends a Tab keystroke, so Enter moves focus through the fields in tab order.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
    txtMa.KeyDown, txtTen.KeyDown, txtGiaTri.KeyDown, txtGhiChu.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' A focused box turns yellow and goes back to white on LostFocus, while read-only boxes keep
    ''' their colour. ShowObject disables Ma and Ten rather than making them read-only, and disabled
    ''' boxes cannot take focus.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    txtMa.GotFocus, txtTen.GotFocus, txtGiaTri.GotFocus, txtGhiChu.GotFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    txtMa.LostFocus, txtTen.LostFocus, txtGiaTri.LostFocus, txtGhiChu.LostFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Text fields start as "" rather than Nothing, so ToString and ShowToListView work on an
    ''' object that was never loaded. TableName defaults to DMUC_CHTuyChon, and every procedure name
    ''' is built from it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mintCount = mintCount + 1
        mvarMa = ""
        mvarTen = ""
        mvarGiaTri = ""
        mvarGhiChu = ""
        TableName = "DMUC_CHTuyChon"
    End Sub
    ''' <summary>
    ''' Sets the default table and then replaces it with Table, so the procedures become Table_Load,
    ''' Table_Insert and so on.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mintCount = mintCount + 1
        mvarMa = ""
        mvarTen = ""
        mvarGiaTri = ""
        mvarGhiChu = ""
        TableName = "DMUC_CHTuyChon"
        TableName = Table
    End Sub
    ''' <summary>
    ''' When given a ListView, it adds a new row. SubItems counts the item itself at index 0, so
    ''' adding Columns.Count blanks gives Columns.Count + 1 entries. For example, 3 columns give 4
    ''' entries, and indices 1 and 2 are filled below.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        'truyền listview dưới dạng ListView hay Listviewitem
        'nếu là listview thì thêm mới listviewitem sau đó mới xử lý
        'nếu là listviewitem thì xử lý luôn.
        Try
            Dim lvw As System.Windows.Forms.ListView
            Dim lvwitm As System.Windows.Forms.ListViewItem
            Dim i As Integer
            If TypeOf Lv Is System.Windows.Forms.ListView Then
                lvw = CType(Lv, System.Windows.Forms.ListView)
                'gán lvwitm là phần thêm vào của listview
                lvwitm = lvw.Items.Add("")
                For i = 1 To lvw.Columns.Count
                    lvwitm.SubItems.Add("")
                Next
            Else
                lvwitm = CType(Lv, System.Windows.Forms.ListViewItem)
                lvw = lvwitm.ListView
            End If
            With lvwitm
                ' Tag keeps a reference to this object, so a caller can get the object back from a
                ' selected row.
                .Tag = Me
                ' The column count picks the fields shown: 1 shows Ten; 2 shows Ma and Ten; 3 adds
                ' GiaTri; 4 adds GhiChu. Any other count, such as 0 or 5 or more, leaves the text
                ' blank but still sets Tag.
                Select Case lvw.Columns.Count
                    Case 1
                        .Text = mvarTen
                    Case 2
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                    Case 3
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarGiaTri
                    Case 4
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarGiaTri
                        .SubItems(3).Text = mvarGhiChu
                End Select
            End With
            lvwitm = Nothing
            lvw = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Overwrites the existing row at nPos instead of adding one. That row must already have enough
    ''' subitems for the column count. If nPos or a subitem index is out of range, it throws, shows
    ''' a message and returns False.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        'truyền listview dưới dạng ListView hay Listviewitem
        'nếu là listview thì lấy listviewitem tại vị trí nPos sau đó mới xử lý
        'nếu là listviewitem thì xử lý luôn.
        Try
            Dim lvw As System.Windows.Forms.ListView
            Dim lvwitm As System.Windows.Forms.ListViewItem
            If TypeOf Lv Is System.Windows.Forms.ListView Then
                lvw = CType(Lv, System.Windows.Forms.ListView)
                lvwitm = lvw.Items.Item(nPos)
            Else
                lvwitm = CType(Lv, System.Windows.Forms.ListViewItem)
                lvw = lvwitm.ListView
            End If
            With lvwitm
                .Tag = Me
                Select Case lvw.Columns.Count
                    Case 1
                        .Text = mvarTen
                    Case 2
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                    Case 3
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarGiaTri
                    Case 4
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarGiaTri
                        .SubItems(3).Text = mvarGhiChu
                End Select
            End With
            lvwitm = Nothing
            lvw = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' MemberwiseClone makes a shallow copy: values are copied, and reference fields point to the
    ''' same objects as in this instance. Setting ID to 0 makes the copy's next save insert a new
    ''' row. When IsSave is False, the copy is returned without being saved.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BLHotelOptions
        Try
            Copy = New BLHotelOptions
            Copy = CType(Me.MemberwiseClone(), BLHotelOptions)
            Copy.ID = 0
            If IsSave = True Then
                If IsAccess = False Then
                    ' Save() is the SqlClient overload and writes no log row; Save(True) is the
                    ' OleDb overload.
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

#Region "Delete"
    ''' <summary>
    ''' An ID of 0 means the object was never stored, so it returns True without contacting the
    ''' database. An exception shows a message and the function returns False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim cmd As New System.Data.SqlClient.SqlCommand
        If mvarID = 0 Then
            Return True
        End If
        cmd = New System.Data.SqlClient.SqlCommand
        cmd.CommandText = TableName & "_Delete"
        cmd.Connection = DBWork
        cmd.CommandType = Data.CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
    End Function
    ''' <summary>
    ''' OleDb twin of Delete against ACCWork, with the same zero-ID shortcut.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New System.Data.OleDb.OleDbCommand
        If mvarID = 0 Then
            Return True
        End If
        cmd = New OleDb.OleDbCommand
        cmd.CommandText = TableName & "_Delete"
        cmd.Connection = ACCWork
        cmd.CommandType = Data.CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        cmd = Nothing
    End Function

    ''' <summary>
    ''' Removes every row whose parent equals mvarParent through TableName_Delete_ByParent. When
    ''' mvarParent is 0, it returns True without calling the database.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim cmd As New System.Data.SqlClient.SqlCommand
        If mvarParent = 0 Then
            Return True
        End If
        cmd = New SqlClient.SqlCommand
        cmd.CommandText = TableName & "_Delete_ByParent"
        cmd.Connection = DBWork
        cmd.CommandType = Data.CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
    End Function
    ''' <summary>
    ''' OleDb twin of DeleteByParent against ACCWork; a Parent of 0 also returns True without a
    ''' database call.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New System.Data.OleDb.OleDbCommand
        If mvarParent = 0 Then
            Return True
        End If
        cmd = New OleDb.OleDbCommand
        cmd.CommandText = TableName & "_Delete_ByParent"
        cmd.Connection = ACCWork
        cmd.CommandType = Data.CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        cmd = Nothing
    End Function


#End Region

    'ToString
    Public Overrides Function ToString() As String
        ' This is the text shown wherever the object is displayed by its ToString, for example as
        ' an item in a ListBox or ComboBox.
        Return mvarTen.Trim
    End Function

#Region "Misc function"
    ''' <summary>
    ''' Performs the same insert or update and key read-back as Save(mObjLogin), but never writes a
    ''' log row, whatever IsSpyAction is. Copy saves through this overload.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim cmdPro As New System.Data.SqlClient.SqlCommand
        If mvarID = 0 Then
            cmdPro.CommandText = TableName & "_Insert"
            cmdPro.Parameters.AddWithValue("@mvarID", mvarID)
            cmdPro.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            cmdPro.Parameters.AddWithValue("@mvarID", mvarID)
            cmdPro.CommandText = TableName & "_Update"
        End If

        cmdPro.Connection = DBWork
        cmdPro.CommandType = Data.CommandType.StoredProcedure
        cmdPro.Parameters.AddWithValue("@mvarParent", mvarParent)
        cmdPro.Parameters.AddWithValue("@mvarMa", mvarMa)
        cmdPro.Parameters.AddWithValue("@mvarTen", mvarTen)
        cmdPro.Parameters.AddWithValue("@mvarGiaTri", mvarGiaTri)
        cmdPro.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        Try
            cmdPro.ExecuteNonQuery()
            If mvarID = 0 Then
                mvarID = CType(cmdPro.Parameters("@mvarID").Value, Global.SOLVIZASystemConstDefine.SystemOptions)
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        cmdPro = Nothing
    End Function

#End Region

End Class
