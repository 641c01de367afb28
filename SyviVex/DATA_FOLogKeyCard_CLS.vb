' Maps one row of the key-card log table to an object and moves it between that object and either
' SQL Server (DBWork) or Access (ACCWork), mostly through stored procedures named TableName plus a
' suffix such as _Load, _Insert, _Update, _Delete or _Delete_ByParent. The ID field drives the
' flow: Load reads the row whose ID is already set, while Save inserts when ID is 0, keeps the new
' key, and updates otherwise. Both GetObject readers copy the first result row into the private
' fields by column position, then load the related user object over the same connection. Most
' methods catch errors, show them in a message box and return False instead of throwing.
Imports BLData60
Imports System.Data.SqlClient
Imports PRINOVO
Imports BLData60.ZENLETECBaseDataClass
Imports System.Data.OleDb
Imports System.Windows.Forms

Public Class DATA_FOLogKeyCard_CLS
    Inherits ZENLETECBaseDataClass
    ''' <summary>
    ''' Shared by every instance: each constructor adds one, so this counts objects created in the
    ''' process, not rows in the table.
    ''' </summary>
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' Ordinal this instance received at construction; the third object built reports Count = 3.
    ''' </summary>
    Private mvarCountMe As Integer
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property
#Region "Nhung Property Thuong"
    ''' <summary>
    ''' Defaults to True, so every SQL Save also writes an action-log entry unless a caller turns
    ''' this off before saving.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True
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
    ''' <summary>
    ''' Procedure names are built from TableName, so an object from this constructor calls
    ''' DATA_FOLogKeyCard_Load, DATA_FOLogKeyCard_Insert and so on.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        TableName = "DATA_FOLogKeyCard"
    End Sub
    ''' <summary>
    ''' The second assignment overwrites the first, so the given Table alone decides the procedure
    ''' names: passing "X" makes Load call X_Load and Delete call X_Delete.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        TableName = "DATA_FOLogKeyCard"
        TableName = Table
    End Sub
#End Region
    ''' <summary>
    ''' Values 0 to 3 are what the Parent property takes and stores as a plain integer; CheckOutKey,
    ''' for example, is stored as 2.
    ''' </summary>
    Public Enum LockStatus
        CreateKey = 0
        CreateKeySuccess = 1
        CheckOutKey = 2
        CheckOutKeySucsess = 3
    End Enum

#Region "Class Properties"
    '	Column Name	DataType	ColumnSize	AllowNulls
    'ID	int	4	False
    'Parent	int	4	True
    'InHouse	int	4	True
    'CardNo	int	4	True
    'SoPhong	nvarchar	10	True
    'DateIn	datetime	8	True
    'DateOut	datetime	8	True
    'TGTN	datetime	8	True
    'NguoiDung	int	4	True
    'CapDo	int	4	True
    'GhiChu	ntext	16	True

    Private mvarID As Integer
    Private mvarParent As Integer
    Private mvarInHouse As Integer
    Private mvarCardNo As Integer
    Private mvarSoPhong As String = ""
    ''' <summary>
    ''' 1/1/1900 serves as the empty-date value for the three dates, and the readers also use it in
    ''' place of a NULL date column.
    ''' </summary>
    Private mvarDateIn As Date = #1/1/1900#
    Private mvarDateOut As Date = #1/1/1900#
    Private mvarTGTN As Date = #1/1/1900#
    ''' <summary>
    ''' Only this user object's ID is read from or written to the row; the readers fill in the rest
    ''' of it by calling its Load.
    ''' </summary>
    Private mvarNguoiDung As New BSNguoiDung
    Private mvarCapDo As Integer
    Private mvarGhiChu As String = ""
    Private mvarGuestName As String = ""
    Private mvarUserName As String = ""
    Private mvarIsCopyKey As Integer
#End Region
#Region "Lam Viec voi access"
    ''' <summary>
    ''' Reads at most one row and matches columns by position 0 to 12, in the order ID, Parent,
    ''' InHouse, CardNo, SoPhong, DateIn, DateOut, TGTN, user ID, CapDo, GhiChu, GuestName,
    ''' UserName, so the _Load procedure must return them in that order. With no row, every field
    ''' keeps its earlier value. Returns True on success; on an error the reader is closed, a
    ''' message is shown and the result stays False.
    ''' </summary>
    Private Overloads Function GetObject(ByRef myReader As OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then
                ' IIf evaluates both branches, but GetValue on a NULL column only returns DBNull,
                ' which the condition then discards in favour of 0, "" or 1/1/1900.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarInHouse = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarCardNo = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarSoPhong = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarDateIn = IIf(myReader.IsDBNull(5), #1/1/1900#, myReader.GetValue(5))
                mvarDateOut = IIf(myReader.IsDBNull(6), #1/1/1900#, myReader.GetValue(6))
                mvarTGTN = IIf(myReader.IsDBNull(7), #1/1/1900#, myReader.GetValue(7))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarCapDo = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarGhiChu = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarGuestName = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                mvarUserName = IIf(myReader.IsDBNull(12), "", myReader.GetValue(12))
            End If
            ' The reader is closed before the user's Load runs its own command, because a
            ' connection with an open data reader cannot run a second command.
            myReader.Close()
            ' The user object borrows this object's connection and IO method, so both must be
            ' assigned before its Load is called.
            mvarNguoiDung.ACCWork = ACCWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load(True)
            GetObject = True
        Catch ex As Exception
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region "Lam viec voi SQL"
    ''' <summary>
    ''' Same positional mapping as the Access reader plus column 13 for IsCopyKey, so the SQL _Load
    ''' procedure has to return fourteen columns; the user is then loaded over DBWork.
    ''' </summary>
    Private Overloads Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarInHouse = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarCardNo = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarSoPhong = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarDateIn = IIf(myReader.IsDBNull(5), #1/1/1900#, myReader.GetValue(5))
                mvarDateOut = IIf(myReader.IsDBNull(6), #1/1/1900#, myReader.GetValue(6))
                mvarTGTN = IIf(myReader.IsDBNull(7), #1/1/1900#, myReader.GetValue(7))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarCapDo = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarGhiChu = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarGuestName = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                mvarUserName = IIf(myReader.IsDBNull(12), "", myReader.GetValue(12))
                mvarIsCopyKey = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
            End If
            myReader.Close()
            mvarNguoiDung.DBWork = DBWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load()
            GetObject = True
        Catch ex As Exception
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Load() As Boolean
        Dim mycm As New System.Data.SqlClient.SqlCommand
        Dim tbl As String
        Try
            tbl = TableName & "_Load"
            mycm.CommandText = tbl
            mycm.Connection = DBWork
            mycm.Parameters.AddWithValue("@mvarID", mvarID)
            mycm.CommandType = CommandType.StoredProcedure
            ' Load returns True even when no row matches @mvarID.
            Dim myReader As SqlDataReader = mycm.ExecuteReader
            If Not GetObject(myReader) Then Return False

            myReader = Nothing

            mycm = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim mycm As New System.Data.OleDb.OleDbCommand
        Dim tbl As String
        Try
            tbl = TableName & "_Load"
            mycm.CommandText = tbl
            mycm.Connection = ACCWork
            mycm.Parameters.AddWithValue("@mvarID", mvarID)
            mycm.CommandType = CommandType.StoredProcedure
            Dim myReader As OleDbDataReader = mycm.ExecuteReader
            If Not GetObject(myReader, True) Then Return False

            myReader = Nothing

            mycm = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
#Region "Save dinh nghia chung"
    Overrides Function Save() As Boolean
#Region "Overrides function Save for Sql Server"
        Dim mycm As New System.Data.SqlClient.SqlCommand
        Dim myTrans As SqlClient.SqlTransaction = Nothing

        If mvarID = 0 Then
            mycm.CommandText = TableName & "_Insert"
            mycm.Parameters.AddWithValue("@mvarID", mvarID)
            mycm.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            Dim IsForUpdate As Boolean = True
            mycm.Parameters.AddWithValue("@mvarID", mvarID)
            mycm.CommandText = TableName & "_Update"
        End If
        mycm.Connection = DBWork
        mycm.CommandType = CommandType.StoredProcedure
        mycm.Parameters.AddWithValue("@mvarParent", mvarParent)
        mycm.Parameters.AddWithValue("@mvarInHouse", mvarInHouse)
        mycm.Parameters.AddWithValue("@mvarCardNo", mvarCardNo)
        mycm.Parameters.AddWithValue("@mvarSoPhong", mvarSoPhong)
        mycm.Parameters.AddWithValue("@mvarDateIn", mvarDateIn)
        mycm.Parameters.AddWithValue("@mvarDateOut", mvarDateOut)
        ' The field and the connection are handed to GetServeDate just before TGTN is bound, so
        ' whatever value the field holds after that call is what gets stored and what the action
        ' log later uses as its date.
        DalneRen.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
        mycm.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)

        mycm.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        mycm.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        mycm.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        mycm.Parameters.AddWithValue("@mvarGuestName", mvarGuestName)
        mycm.Parameters.AddWithValue("@mvarUserName", mvarUserName)
        mycm.Parameters.AddWithValue("@mvarIsCopyKey", mvarIsCopyKey)
        Try
            myTrans = DBWork.BeginTransaction
            mycm.Transaction = myTrans
            mycm.ExecuteNonQuery()
            If mvarID = 0 Then
                ' The insert procedure must fill its output @mvarID; that value becomes this
                ' object's key, so a second Save on the same object updates rather than inserting
                ' again.
                mvarID = mycm.Parameters("@mvarID").Value
            End If


            ' The commit comes before the action log is written, so the log entry is not part of
            ' the key-card row's transaction.
            myTrans.Commit()
            If mvarIsSpyAction = True Then
                ' The action log has no table code for the key-card log, so only the action,
                ' the row and the user are written.
                With New DalneRen.BSTheoDoiHanhDong
                    .DBWork = DBWork
                    .DataIOMethod = DataIOMethod
                    .Title = Title
                    ' The log's parent is the same user object whose ID was bound to
                    ' @mvarNguoiDung, and ObjectID is the key just read back or already held.
                    .Parent = mvarNguoiDung
                    .ObjectID = mvarID
                    .ActionID = DalneRen.LanbeRexEnumConst.SystemActionID.CreateKeyCard
                    .NgayThang = mvarTGTN
                    .Save()
                End With
            End If
            Save = True

        Catch ex As Exception
            If myTrans IsNot Nothing Then
                myTrans.Rollback()
            End If
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try

        mycm = Nothing

#End Region
    End Function
    ''' <summary>
    ''' Shared, so no instance is needed, and it always calls DATA_FOLogKeyCard_GetMaxID whatever
    ''' TableName holds. It returns one more than the scalar: a maximum of 41 gives 42, and a NULL
    ''' maximum from an empty table gives 1. With no result row the scalar is Nothing, which is not
    ''' DBNull, and CInt(Nothing) is 0, so that also gives 1. Any error returns -1 without a
    ''' message, so callers must test for it.
    ''' </summary>
    Overloads Shared Function GetMaxID(ByRef DBW As SqlConnection) As Integer
        Try
            Dim mycm As New System.Data.SqlClient.SqlCommand
            Dim tbl As String
            tbl = "DATA_FOLogKeyCard" & "_GetMaxID"
            mycm.CommandText = tbl
            mycm.Connection = DBW
            mycm.CommandType = CommandType.StoredProcedure
            Dim scalar As Object = mycm.ExecuteScalar
            Dim maxID As Integer = 0

            If Not IsDBNull(scalar) Then
                maxID = CInt(scalar)
            End If
            maxID += 1
            GetMaxID = maxID
        Catch ex As Exception
            GetMaxID = -1
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Access path of Save, run without a transaction. OleDb binds parameters by position rather
    ''' than by name, so the order below must match the procedure's own parameter list; an insert
    ''' starts at Parent because no ID is sent.
    ''' </summary>
    Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
#Region "Overrides function Save for Microsoft Accesss"
        Dim mycm As New System.Data.OleDb.OleDbCommand

        If mvarID = 0 Then
            mycm.CommandText = TableName & "_Insert"

        Else
            mycm.Parameters.AddWithValue("@mvarID", mvarID)
            mycm.CommandText = TableName & "_Update"
        End If

        mycm.Connection = ACCWork
        mycm.CommandType = CommandType.StoredProcedure
        mycm.Parameters.AddWithValue("@mvarParent", mvarParent)
        mycm.Parameters.AddWithValue("@mvarInHouse", mvarInHouse)
        mycm.Parameters.AddWithValue("@mvarCardNo", mvarCardNo)
        mycm.Parameters.AddWithValue("@mvarSoPhong", mvarSoPhong)
        mycm.Parameters.AddWithValue("@mvarDateIn", mvarDateIn)
        mycm.Parameters.AddWithValue("@mvarDateOut", mvarDateOut)
        DalneRen.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
        mycm.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)

        mycm.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        mycm.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        mycm.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        mycm.Parameters.AddWithValue("@mvarGuestName", mvarGuestName)
        mycm.Parameters.AddWithValue("@mvarUserName", mvarUserName)

        Try
            mycm.ExecuteNonQuery()
            'Nếu thêm mới thì phai lấy ID mới nạp vào mvarID
            If mvarID = 0 Then
                ' @@IDENTITY is scoped to the connection, so it must run on ACCWork straight after
                ' the insert and before any other insert on that connection.
                Dim mycm0 As New OleDbCommand
                mycm0.Connection = ACCWork
                mycm0.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = mycm0.ExecuteScalar()
                    mycm0 = Nothing
                Catch ex As Exception
                    mycm0 = Nothing
                    ' If this lookup fails, mvarID stays 0 while Save still returns True, so a
                    ' later Save on this object takes the insert branch again.
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        mycm = Nothing
#End Region
    End Function
    ''' <summary>
    ''' Copy returns a new object with every value of this one and ID 0, so a Save of the copy
    ''' inserts it as a new row and this object keeps its own row.
    ''' </summary>
    Public Overloads Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As DATA_FOLogKeyCard_CLS
        Try
            Copy = New DATA_FOLogKeyCard_CLS
            ' MemberwiseClone copies fields shallowly, so the copy shares this object's user
            ' object and also carries over its instance number from Count.
            Copy = MemberwiseClone()
            Copy.ID = 0

            ' The Boolean returned by Save is not passed on, so a caller that asked for saving can
            ' check the copy's ID to see whether a key was assigned.
            If IsSave = True Then
                If IsAccess = False Then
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
    ''' An ID of 0 means the object was never stored, so it returns True without touching the
    ''' database; otherwise TableName_Delete removes the row with that ID, and an error leaves the
    ''' result False after the message.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
#Region "overrides function Delete for Sql Server Data"
        Dim mycm As New System.Data.SqlClient.SqlCommand
        If mvarID = 0 Then
            Return True
        End If
        mycm = New System.Data.SqlClient.SqlCommand
        mycm.CommandText = TableName & "_Delete"
        mycm.Connection = DBWork
        mycm.CommandType = CommandType.StoredProcedure
        mycm.Parameters.AddWithValue("@mvarID", mvarID)

        Try
            mycm.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        mycm = Nothing
#End Region
    End Function
    ''' <summary>
    ''' Access form of Delete, with the same rule for an ID of 0 and the same TableName_Delete
    ''' procedure run on ACCWork.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
#Region "overrides function Delete for Ms Access data"
        Dim mycm As New System.Data.OleDb.OleDbCommand
        If mvarID = 0 Then
            Return True
        End If
        mycm = New System.Data.OleDb.OleDbCommand
        mycm.CommandText = TableName & "_Delete"
        mycm.Connection = ACCWork
        mycm.CommandType = CommandType.StoredProcedure
        mycm.Parameters.AddWithValue("@mvarID", mvarID)

        Try
            mycm.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        mycm = Nothing
#End Region
    End Function
    Public Function DeleteByParent() As Boolean
#Region "overrides function Delete for Sql Server Data"
        Dim mycm As New System.Data.SqlClient.SqlCommand
        ' Rows are removed by Parent: all rows sharing mvarParent go, including other records'
        ' rows. Nothing runs while mvarParent is 0.
        If mvarParent = 0 Then
            Return True
        End If
        mycm = New System.Data.SqlClient.SqlCommand
        mycm.CommandText = TableName & "_Delete_ByParent"
        mycm.Connection = DBWork
        mycm.CommandType = CommandType.StoredProcedure
        mycm.Parameters.AddWithValue("@mvarParent", mvarParent)

        ' Success returns True; an error leaves the result False once the message has been shown.
        Try
            mycm.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        mycm = Nothing
#End Region
    End Function
    ''' <summary>
    ''' Access form of DeleteByParent, calling TableName_Delete_ByParent on ACCWork with the same
    ''' skip when Parent is 0.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
#Region "overrides function Delete for Ms Access data"
        Dim mycm As New System.Data.OleDb.OleDbCommand
        If mvarParent = 0 Then
            Return True
        End If
        mycm = New System.Data.OleDb.OleDbCommand
        mycm.CommandText = TableName & "_Delete_ByParent"
        mycm.Connection = ACCWork
        mycm.CommandType = CommandType.StoredProcedure
        mycm.Parameters.AddWithValue("@mvarParent", mvarParent)

        Try
            mycm.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try

        mycm = Nothing
#End Region
    End Function
    ''' <summary>
    ''' Adds one row for mObj to Lv, and Tag holds the object itself so code reading the row can
    ''' reach the record. The item gets one empty subitem per column on top of its own text subitem,
    ''' so with 6 columns it has 7 and indexes 1 to 5 are in range. Only a 6-column list is filled,
    ''' with room, guest, date in, date out, user name and TGTN; any other column count leaves a
    ''' blank row that still carries its tag.
    ''' </summary>
    Public Overloads Shared Function ShowToListView(ByVal mObj As DATA_FOLogKeyCard_CLS, ByRef Lv As ListView) As Boolean
        'Đổ dữ liệu vào ListView
        Try
            Dim count As Integer
            Dim Lvi As ListViewItem
            'Chuan bi Lv
            If TypeOf Lv Is ListView Then
                Lvi = Lv.Items.Add("")
                For count = 1 To Lv.Columns.Count
                    Lvi.SubItems.Add("")
                Next
            End If
            With Lvi
                'Tạo listItem mới để bắt đầu nạp dữ liệu
                Lvi.Tag = mObj
                Select Case Lv.Columns.Count
                    'Các trường hợp theo số cột hiển thị
                    Case 6
                        Lvi.Text = mObj.SoPhong
                        Lvi.SubItems(1).Text = mObj.GuestName
                        ' The dates become text through VB's implicit conversion in the current
                        ' culture's format, so an empty date appears as 1/1/1900 written in that
                        ' format.
                        Lvi.SubItems(2).Text = mObj.DateIn
                        Lvi.SubItems(3).Text = mObj.DateOut
                        Lvi.SubItems(4).Text = mObj.UserName
                        Lvi.SubItems(5).Text = mObj.TGTN
                End Select
            End With
            Lvi = Nothing
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Show Listview", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Property GuestName() As String
        Get
            Return mvarGuestName
        End Get
        Set(ByVal Value As String)
            mvarGuestName = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting ID decides Save's branch, 0 inserting and any other value updating that row, and
    ''' Load and Delete both key on it as well.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    ''' <summary>
    ''' Typed as LockStatus but kept in an Integer field, so whatever number the row holds comes
    ''' back cast to the enum, even outside 0 to 3, while both Saves and DeleteByParent use the raw
    ''' number.
    ''' </summary>
    Public Property Parent() As LockStatus
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As LockStatus)
            mvarParent = Value
        End Set
    End Property
    Public Property InHouse() As Integer
        Get
            InHouse = mvarInHouse
        End Get
        Set(ByVal Value As Integer)
            mvarInHouse = Value
        End Set
    End Property
    Public Property CardNo() As Integer
        Get
            CardNo = mvarCardNo
        End Get
        Set(ByVal Value As Integer)
            mvarCardNo = Value
        End Set
    End Property
    Public Property SoPhong() As String
        Get
            SoPhong = mvarSoPhong
        End Get
        Set(ByVal Value As String)
            mvarSoPhong = Value
        End Set
    End Property
    Public Property DateIn() As Date
        Get
            DateIn = mvarDateIn
        End Get
        Set(ByVal Value As Date)
            mvarDateIn = Value
        End Set
    End Property
    Public Property DateOut() As Date
        Get
            DateOut = mvarDateOut
        End Get
        Set(ByVal Value As Date)
            mvarDateOut = Value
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
    Public Property NguoiDung() As PRINOVO.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As PRINOVO.BSNguoiDung)
            mvarNguoiDung = Value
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
    Public Property GhiChu() As String
        Get
            GhiChu = mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property
    Public Property IsCopyKey() As Integer
        Get
            Return mvarIsCopyKey
        End Get
        Set(ByVal Value As Integer)
            mvarIsCopyKey = Value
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
End Class
