' Holds one shift-tracking record and moves it between its fields and a database through stored
' procedures, most of them named as TableName plus a suffix. There are two parallel paths:
' SqlClient commands on DBWork, and OleDb commands on ACCWork, which the IsAccess overloads use.
' Each Load variant runs a procedure and passes the reader to GetObject, which copies the first
' row's twelve columns by position into the fields. Save inserts when ID is 0 and captures the new
' ID, and updates otherwise; Delete and DeleteByParent remove rows; the shared CloseShiftByNight
' runs a closing procedure without any instance. Errors caught inside the methods are shown in a
' MessageBox and reported by returning False instead of being rethrown.
Imports System.Data.SqlClient
Imports BLData60
Imports System.Windows.Forms


Public Class BS_DATA_TraceShift
    Inherits BNHBaseDataClass
#Region "Attributes"
    ''' <summary>
    ''' Shared by every instance: each constructor and each Copy adds one, so it counts objects
    ''' created in this process, not database rows.
    ''' </summary>
    Private Shared mvarCount As Integer ' dùng để lưu giữ số lượng obj được tạo ra
    ''' <summary>
    ''' Snapshot of mvarCount taken when this object was created, so the third object built gets 3.
    ''' </summary>
    Private mvarCountMe As Integer ' dùng biết đây là obj thứ mấy

    Private mvarReportFileName As String
    ''' <summary>
    ''' Zero means the record has not been stored yet; Save picks insert or update from it, Delete
    ''' skips the database on it, and Load fetches the row with this key.
    ''' </summary>
    Private mvarID As Integer

    '-------------Declare local variables------------    
    Private mvarParent As Integer
    Private mvarShiftCode As String = ""
    Private mvarNgayThang As Date = "#1/1/1900#"
    Private mvarUserName As Integer
    Private mvarUserNameLogin As String = ""
    Private mvarOpenTime As Date = "#1/1/1900#"
    Private mvarCloseTime As Date = "#1/1/1900#"

    ''' <summary>
    ''' Saved and loaded as its integer value: GetObject reads column 8, and a NULL there becomes 0,
    ''' which is Opened.
    ''' </summary>
    Public Enum TypeStatus
        Opened = 0
        Closed = 1
    End Enum
    Private mvarStatus As TypeStatus
    Private mvarFlagType As Integer
    '--   0: Ca bình thường
    '--   1: Gán vào đầu ngày hôm sau để kết: ca đêm qua sáng hôm sau, lấy FirstLogin new
    '--   2: Gán vào cuối ngày hôm trước để check: ca đêm qua sáng hôm sau, lấy lastLogout mới Nhất 
    Private mvarCloseBy As String = ""
    Private mvarGhiChu As String = ""
#End Region
#Region "Properties"
    ''' <summary>
    ''' Returns this object's creation number, not how many records exist.
    ''' </summary>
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

    ''' <summary>
    ''' Callers set ID before calling Load, since Load and Load(IsAccess) key the procedure on
    ''' mvarID.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    '-------------Declare local properties------------    
    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    Public Property ShiftCode() As String
        Get
            ShiftCode = mvarShiftCode
        End Get
        Set(ByVal Value As String)
            mvarShiftCode = Value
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
    Public Property UserName() As Integer
        Get
            UserName = mvarUserName
        End Get
        Set(ByVal Value As Integer)
            mvarUserName = Value
        End Set
    End Property
    Public Property UserNameLogin() As String
        Get
            UserNameLogin = mvarUserNameLogin
        End Get
        Set(ByVal Value As String)
            mvarUserNameLogin = Value
        End Set
    End Property

    Public Property OpenTime() As Date
        Get
            OpenTime = mvarOpenTime
        End Get
        Set(ByVal Value As Date)
            mvarOpenTime = Value
        End Set
    End Property
    Public Property CloseTime() As Date
        Get
            CloseTime = mvarCloseTime
        End Get
        Set(ByVal Value As Date)
            mvarCloseTime = Value
        End Set
    End Property
    Public Property Status() As TypeStatus
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As TypeStatus)
            mvarStatus = Value
        End Set
    End Property

    Public Property FlagType() As Integer
        Get
            FlagType = mvarFlagType
        End Get
        Set(ByVal Value As Integer)
            mvarFlagType = Value
        End Set
    End Property
    Public Property CloseBy() As String
        Get
            CloseBy = mvarCloseBy
        End Get
        Set(ByVal Value As String)
            mvarCloseBy = Value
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
#End Region
#Region "Private "
    ''' <summary>
    ''' IsAccess is not read; it only separates this OleDb overload from the SqlClient one below.
    ''' </summary>
    Private Function GetObject(ByRef myReader As System.Data.OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        GetObject = False
        Try
            ' Only the first row is read and any further rows are ignored. If there is no row, the
            ' fields keep their earlier values and the function still returns True, so callers
            ' cannot tell "no match" from a match by the result alone.
            If myReader.Read Then           'move to the next row
                ' Columns are read by ordinal 0 to 11, so every procedure feeding this must return
                ' them in exactly this order. IIf evaluates both branches, so GetValue runs even
                ' on NULL; the DBNull it returns is then discarded.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarShiftCode = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))

                ' NULL dates become 1/1/1900, the same date the Save procedures later receive for
                ' an empty time.
                mvarNgayThang = IIf(myReader.IsDBNull(3), #1/1/1900#, myReader.GetValue(3))
                mvarUserName = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarUserNameLogin = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarOpenTime = IIf(myReader.IsDBNull(6), #1/1/1900#, myReader.GetValue(6))
                mvarCloseTime = IIf(myReader.IsDBNull(7), #1/1/1900#, myReader.GetValue(7))
                mvarStatus = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarFlagType = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarCloseBy = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarGhiChu = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))

            Else
                'No data to load
            End If
            ' Closing here frees the connection for the next command, because only one open reader
            ' per connection is allowed unless the connection string permits more.
            myReader.Close()            'clean up
            GetObject = True
        Catch ex As Exception
            ' On failure the reader is closed if it is still open, the message is shown, and the
            ' function returns the False set at the start.
            If Not myReader Is Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' SqlClient twin of the OleDb reader above, with the same column layout, the same NULL
    ''' defaults and the same first-row-only rule.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        GetObject = False
        Try
            If myReader.Read Then           'move to the next row
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarShiftCode = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))

                mvarNgayThang = IIf(myReader.IsDBNull(3), #1/1/1900#, myReader.GetValue(3))
                mvarUserName = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarUserNameLogin = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))

                mvarOpenTime = IIf(myReader.IsDBNull(6), #1/1/1900#, myReader.GetValue(6))
                mvarCloseTime = IIf(myReader.IsDBNull(7), #1/1/1900#, myReader.GetValue(7))
                mvarStatus = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarFlagType = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarCloseBy = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarGhiChu = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
            Else
                'No data to load
            End If
            myReader.Close()            'clean up
            GetObject = True
        Catch ex As Exception
            myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
#Region "Public"
    ''' <summary>
    ''' Returns True whenever the procedure ran, even if no row matched the ID; False when GetObject
    ''' fails.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim myCommand As New SqlCommand
        Load = False
        Try
            ' Because the name comes from TableName, an object built with New(Table) loads from
            ' that table's procedure instead.
            Dim sql As String = TableName & "_Load"
            myCommand.CommandText = sql
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader
            myReader = myCommand.ExecuteReader()
            '--Call the Private Function which is used to populate the object
            If Not GetObject(myReader) Then Return False
            ' Reached only when GetObject returned True, which includes the case where no row
            ' matched.
            myReader = Nothing
            myCommand = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Loads the record the procedure selects for a login name and a date into this object; it
    ''' returns True even when nothing matched, leaving the fields unchanged.
    ''' </summary>
    Public Function LoadFirstLogin(ByVal sUserName As String, ByVal dNgayThang As Date) As Boolean
        Dim myCommand As New SqlCommand
        LoadFirstLogin = False
        Try
            ' A fixed procedure name that does not follow TableName, unlike Load, Save and Delete.
            Dim sql As String = "BS_DATA_TraceShift_Load_First_Login"
            myCommand.CommandText = sql
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarUserName", sUserName)
            myCommand.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader
            myReader = myCommand.ExecuteReader()
            '--Call the Private Function which is used to populate the object
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            LoadFirstLogin = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Loads the record the procedure selects for a user key and a status, for example the user's
    ''' Opened shift.
    ''' </summary>
    Public Function LoadByUserStatus(ByVal nUserID As Integer, ByVal nStatus As TypeStatus) As Boolean
        Dim myCommand As New SqlCommand
        LoadByUserStatus = False
        Try
            Dim sql As String = "BS_DATA_TraceShift_Load_ByStatus_USer"
            myCommand.CommandText = sql
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarUserName", nUserID)
            ' An enum handed to AddWithValue is sent as its underlying integer, so Opened goes as
            ' 0 and Closed as 1.
            myCommand.Parameters.AddWithValue("@mvarStatus", nStatus)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader
            myReader = myCommand.ExecuteReader()
            '--Call the Private Function which is used to populate the object
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            LoadByUserStatus = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Same lookup as above, with a date as a third filter, sent to a separate procedure.
    ''' </summary>
    Public Function LoadByUserStatus(ByVal nUserID As Integer, ByVal nStatus As TypeStatus, ByVal dNgayThang As Date) As Boolean
        Dim myCommand As New SqlCommand
        LoadByUserStatus = False
        Try
            Dim sql As String = "BS_DATA_TraceShift_Load_ByStatus_USer_NgayThang"
            myCommand.CommandText = sql
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarUserName", nUserID)
            myCommand.Parameters.AddWithValue("@mvarStatus", nStatus)
            myCommand.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader
            myReader = myCommand.ExecuteReader()
            '--Call the Private Function which is used to populate the object
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            LoadByUserStatus = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' OleDb path on ACCWork. The IsAccess value is ignored; calling this overload is what selects
    ''' the OleDb path.
    ''' </summary>
    Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand
        Load = False
        Try
            Dim sql As String = TableName & "_Load"
            myCommand.CommandText = sql
            myCommand.Connection = ACCWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As OleDb.OleDbDataReader
            myReader = myCommand.ExecuteReader()
            '--Call the Private Function which is used to populate the object
            If Not GetObject(myReader, True) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    Public Overrides Function Save() As Boolean
        Dim myCommand As New SqlCommand
        ' A zero ID chooses the insert procedure; any other value updates the row with that ID.
        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"
            ' The ID parameter is an output here, so the insert procedure can hand back the new
            ' key, which is read after execution.
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        ' Both insert and update receive the same eleven value parameters after the ID.
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCommand.Parameters.AddWithValue("@mvarShiftCode", mvarShiftCode)
        myCommand.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        myCommand.Parameters.AddWithValue("@mvarUserName", mvarUserName)
        myCommand.Parameters.AddWithValue("@mvarUserNameLogin", mvarUserNameLogin)
        myCommand.Parameters.AddWithValue("@mvarOpenTime", mvarOpenTime)
        myCommand.Parameters.AddWithValue("@mvarCloseTime", mvarCloseTime)
        myCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        myCommand.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        myCommand.Parameters.AddWithValue("@mvarCloseBy", mvarCloseBy)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)

        Dim tnx As SqlTransaction
        Try
            ' BeginTransaction needs DBWork to be open already, and a SqlCommand on a connection
            ' with a pending local transaction must carry that transaction, or ExecuteNonQuery
            ' throws.
            tnx = DBWork.BeginTransaction
            myCommand.Transaction = tnx
            myCommand.ExecuteNonQuery()
            ' The new key is read before the commit; for example, an ID of 0 becomes whatever
            ' value the insert procedure wrote to @mvarID, such as 57.
            If mvarID = 0 Then
                mvarID = myCommand.Parameters("@mvarID").Value
            End If
            tnx.Commit()
            Save = True
        Catch ex As Exception
            ' tnx is still Nothing if BeginTransaction itself threw, and that case is guarded
            ' here; otherwise the insert or update is undone.
            If tnx IsNot Nothing Then tnx.Rollback()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCommand = Nothing
    End Function

    ''' <summary>
    ''' OleDb save on ACCWork, with no transaction; the insert passes no ID parameter, and the new
    ''' key is fetched afterwards.
    ''' </summary>
    Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand
        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"
        Else
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        ' OleDb binds parameters by position rather than by name, so the order of these calls must
        ' match the procedure's parameter order.
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCommand.Parameters.AddWithValue("@mvarShiftCode", mvarShiftCode)
        myCommand.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        myCommand.Parameters.AddWithValue("@mvarUserName", mvarUserName)
        myCommand.Parameters.AddWithValue("@mvarUserNameLogin", mvarUserNameLogin)
        myCommand.Parameters.AddWithValue("@mvarOpenTime", mvarOpenTime)
        myCommand.Parameters.AddWithValue("@mvarCloseTime", mvarCloseTime)
        myCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        myCommand.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        myCommand.Parameters.AddWithValue("@mvarCloseBy", mvarCloseBy)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)

        Try
            myCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim cmdIdentity As New OleDb.OleDbCommand
                cmdIdentity.Connection = ACCWork
                ' @@IDENTITY returns the last identity value generated on this connection, so it
                ' has to run on ACCWork straight after the insert.
                cmdIdentity.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = cmdIdentity.ExecuteScalar
                    cmdIdentity = Nothing
                Catch ex As Exception
                    cmdIdentity = Nothing
                    ' If the key cannot be fetched, mvarID stays 0 and the outer Try still returns
                    ' True.
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCommand = Nothing

    End Function

    ''' <summary>
    ''' Numbers the object through the shared counter and sets the default table name that every
    ''' TableName-based procedure name is built from.
    ''' </summary>
    Sub New()
        MyBase.New()
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        TableName = "BS_DATA_TraceShift"

    End Sub
    Sub New(ByVal Table As String)
        MyBase.New()
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        TableName = "BS_DATA_TraceShift"

        ' Replaces the default, so a Table of "T" makes Load call "T_Load", Save call "T_Insert"
        ' or "T_Update", and Delete call "T_Delete".
        TableName = Table
    End Sub
    ''' <summary>
    ''' Returns a shallow member-wise copy with its own creation number and ID 0, and can save it at
    ''' once. It returns the copy even if that save fails, and Nothing if the cloning itself threw.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BS_DATA_TraceShift
        Dim CopyObj As BS_DATA_TraceShift
        Try
            CopyObj = CType(Me.MemberwiseClone(), BS_DATA_TraceShift)
            mvarCount = mvarCount + 1
            CopyObj.mvarCountMe = mvarCount
            ' Resetting ID makes the copy's Save take the insert path, so a new row is created
            ' instead of overwriting the source row.
            CopyObj.ID = 0
            If IsSave Then
                If IsAccess = False Then
                    CopyObj.Save()
                Else
                    CopyObj.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Copy = CopyObj
    End Function
    Public Overrides Function Delete() As Boolean
        Dim myCommand As New SqlCommand
        ' An unsaved object counts as already deleted and returns True without touching the
        ' database; after a real delete the fields, including ID, keep their values.
        If mvarID = 0 Then
            Return True
        Else
            myCommand = New SqlCommand
            myCommand.CommandText = TableName & "_Delete"
            myCommand.Connection = DBWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)

            Try
                myCommand.ExecuteNonQuery()
                Delete = True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try

            myCommand = Nothing
        End If
    End Function

    ''' <summary>
    ''' OleDb twin of Delete on ACCWork, with the same zero-ID shortcut and the same result rules.
    ''' </summary>
    Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand
        If mvarID = 0 Then
            Return True
        Else
            myCommand = New OleDb.OleDbCommand
            myCommand.CommandText = TableName & "_Delete"
            myCommand.Connection = ACCWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)

            Try
                myCommand.ExecuteNonQuery()
                Delete = True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
            myCommand = Nothing
        End If

    End Function
    Public Function DeleteByParent() As Boolean
        Dim myCommand As New SqlCommand
        ' The procedure receives only Parent. Every row sharing this Parent value is targeted, not
        ' just this record.
        If mvarParent = 0 Then
            ' A Parent of 0 returns True without deleting anything, so rows whose Parent is 0
            ' cannot be removed through this method.
            Return True
        Else
            myCommand = New SqlCommand
            myCommand.CommandText = TableName & "_Delete_ByParent"
            myCommand.Connection = DBWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
            Try
                myCommand.ExecuteNonQuery()
                DeleteByParent = True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
            myCommand = Nothing
        End If
    End Function

    ''' <summary>
    ''' OleDb twin of DeleteByParent on ACCWork; IsAccess only selects this overload.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand
        If mvarParent = 0 Then
            Return True
        Else
            myCommand = New OleDb.OleDbCommand
            myCommand.CommandText = TableName & "_Delete_ByParent"
            myCommand.Connection = ACCWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)

            Try
                myCommand.ExecuteNonQuery()
                DeleteByParent = True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
            myCommand = Nothing
        End If

    End Function
#End Region


    ''' <summary>
    ''' Shared, so it runs on the connection the caller passes in rather than an instance's DBWork.
    ''' Only the closer's name is sent, and which shifts get closed is decided by the procedure; it
    ''' returns True when the procedure ran without error.
    ''' </summary>
    Public Shared Function CloseShiftByNight(ByRef DBW As SqlConnection, ByVal sUserNameClose As String) As Boolean
        Dim myCommand As New SqlCommand
        myCommand.CommandText = "BS_DATA_TraceShift_CLOSE_SHIFT"
        myCommand.Parameters.AddWithValue("@mvarCloseBy", sUserNameClose)
        myCommand.Connection = DBW
        myCommand.CommandType = CommandType.StoredProcedure
        Try
            myCommand.ExecuteNonQuery()
            CloseShiftByNight = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Close Shift", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        myCommand = Nothing
    End Function
End Class
