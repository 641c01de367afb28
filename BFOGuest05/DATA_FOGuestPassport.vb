' Maps one guest passport record to an object that holds a passport image, a note, an image path,
' parent and parent-guest keys, and two user references, each with a time. Load runs the stored
' procedure TableName_Load for the current ID. GetObject then fills the fields by column position
' and loads both user objects over the same DBWork connection. Save calls TableName_Insert when ID
' is 0 and TableName_Update otherwise, sending the image as BMP bytes inside a transaction. Delete
' and DeleteByParent call their own procedures, and every failure is shown in a message box and
' returned as False.
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports PRINOVO
Imports DalneRen.BSHSubFunctions
Imports BLData60

Public Class DATA_FOGuestPassport
    Inherits BNHBaseDataClass
    ''' <summary>
    ''' Shared by all instances, it counts how many objects of this class have been constructed in
    ''' the process, because each constructor adds one to it.
    ''' </summary>
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' Copy of the shared counter taken at construction, so the first object gets 1 and the second
    ''' gets 2; it is read back through Count.
    ''' </summary>
    Private mvarCountMe As Integer
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property
    Private mvarIsSpyAction As Boolean = True
    Public Property IsSpyAction() As Boolean
        Get
            Return mvarIsSpyAction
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
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property

    Private mvarID As Integer
    Private mvarGUID As Guid
    Private mvarParent As Integer
    Private mvarParentGUID As Guid
    ''' <summary>
    ''' Kept as a Bitmap in memory but stored as BMP bytes, and Save serializes it, so it must be
    ''' set before Save is called.
    ''' </summary>
    Private mvarPassImage As Bitmap
    Private mvarGhiChu As String = ""
    Private mvarPathOfImage As String = ""
    ''' <summary>
    ''' Both constructors create this object. GetObject fills only its ID from the row and then has
    ''' it Load its other data itself.
    ''' </summary>
    Private mvarNguoiDung As BSNguoiDung
    ''' <summary>
    ''' Defaults to 1/1/1900, which is also the value GetObject uses when the column is null.
    ''' </summary>
    Private mvarTGTN As Date
    Private mvarNguoiDung2 As BSNguoiDung
    Private mvarTGTN2 As Date
    Private mvarParentGuest As Integer
    Private mvarParentGuestGUID As Guid
    Public Property ParentGuestGUID() As Guid
        Get
            ParentGuestGUID = mvarParentGuestGUID
        End Get
        Set(ByVal value As Guid)
            mvarParentGuestGUID = value
        End Set
    End Property
    Public Property ParentGuest() As Integer
        Get
            ParentGuest = mvarParentGuest
        End Get
        Set(ByVal value As Integer)
            mvarParentGuest = value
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
    Public Property GUID() As Guid
        Get
            GUID = mvarGUID
        End Get
        Set(ByVal Value As Guid)
            mvarGUID = Value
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
    Public Property ParentGUID() As Guid
        Get
            ParentGUID = mvarParentGUID
        End Get
        Set(ByVal Value As Guid)
            mvarParentGUID = Value
        End Set
    End Property
    Property PassImage() As Bitmap
        Get
            PassImage = mvarPassImage
        End Get
        Set(ByVal Value As Bitmap)
            mvarPassImage = Value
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
    Public Property PathOfImage() As String
        Get
            PathOfImage = mvarPathOfImage
        End Get
        Set(ByVal Value As String)
            mvarPathOfImage = Value
        End Set
    End Property
    Public Property NguoiDung() As BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BSNguoiDung)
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
    Public Property NguoiDung2() As BSNguoiDung
        Get
            NguoiDung2 = mvarNguoiDung2
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarNguoiDung2 = Value
        End Set
    End Property
    Public Property TGTN2() As Date
        Get
            TGTN2 = mvarTGTN2
        End Get
        Set(ByVal Value As Date)
            mvarTGTN2 = Value
        End Set
    End Property
    ''' <summary>
    ''' The reader must be positioned before the first row of the TableName_Load result. Columns are
    ''' read by ordinal 0 to 10, so the procedure's column order must match, and only the first row
    ''' is used.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            ' When the procedure returns no row, the reader is closed and False is returned.
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarGUID = IIf(myReader.IsDBNull(1), System.Guid.Empty, myReader.GetValue(1))
                mvarParent = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarParentGUID = IIf(myReader.IsDBNull(3), System.Guid.Empty, myReader.GetValue(3))
                ' The column holds the image's BMP bytes; the Bitmap is read back from them.
                mvarPassImage = If(myReader.IsDBNull(4), Nothing, New Bitmap(New MemoryStream(CType(myReader.GetValue(4), Byte()))))
                mvarGhiChu = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarPathOfImage = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                ' Only the user ID comes from this row; the rest of the user's data is filled by
                ' the Load calls below.
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarTGTN = IIf(myReader.IsDBNull(8), #1/1/1900#, myReader.GetValue(8))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarTGTN2 = IIf(myReader.IsDBNull(10), #1/1/1900#, myReader.GetValue(10))
            Else
                myReader.Close()
                Return False
            End If
            ' The reader is closed before the users load because their commands use the same
            ' connection, and a SqlConnection allows only one open reader unless multiple active
            ' result sets are enabled.
            myReader.Close()
            ' The user objects take this object's connection and IO method, so both must be
            ' assigned before each Load.
            mvarNguoiDung.DBWork = DBWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load()
            mvarNguoiDung2.DBWork = DBWork
            mvarNguoiDung2.DataIOMethod = DataIOMethod
            mvarNguoiDung2.Load()
            GetObject = True
        Catch ex As Exception
            ' Exit Function leaves the return value at its default, so the caller sees False.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Returns False when no row matched or reading the row fails.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim mySQL As SqlCommand
        Dim mySql_String As String

        mySQL = New SqlCommand
        'Read data from data base, with store procedure name is tablename + _Load
        Try
            ' With the default table name, this calls the procedure DATA_FOGuestPassport_Load with
            ' @mvarID.
            mySql_String = TableName & "_Load"
            mySQL.CommandText = mySql_String
            mySQL.Connection = DBWork

            mySQL.Parameters.AddWithValue("@mvarID", mvarID)
            mySQL.CommandType = CommandType.StoredProcedure

            Dim _Reader As SqlDataReader = mySQL.ExecuteReader()
            ' GetObject has already closed the reader whether or not a row matched.
            If Not GetObject(_Reader) Then Return False
            _Reader = Nothing
            mySQL = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

    Public Overrides Function Save() As Boolean
        Dim mySQL As New SqlCommand
        Dim _UpdateKey As Boolean
        If ID = 0 Then
            mySQL.CommandText = TableName + "_Insert"
            mySQL.Parameters.AddWithValue("@mvarID", mvarID)
            mySQL.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            _UpdateKey = True
            mySQL.Parameters.AddWithValue("@mvarID", mvarID)
            mySQL.CommandText = TableName + "_Update"
        End If
        mySQL.Connection = DBWork
        mySQL.CommandType = CommandType.StoredProcedure
        ' A GUID is assigned on the first save and kept afterwards, so it stays the same across
        ' later updates; DeleteByParent sends this value.
        If mvarGUID = System.Guid.Empty Then mvarGUID = System.Guid.NewGuid
        mySQL.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        mySQL.Parameters.AddWithValue("@mvarParent", mvarParent)
        mySQL.Parameters.AddWithValue("@mvarParentGUID", mvarParentGUID)
        Dim ms As MemoryStream = New MemoryStream()
        mvarPassImage.Save(ms, ImageFormat.Bmp)
        ' Only the bytes written, not the stream's whole buffer.
        Dim _Fig As Byte() = ms.ToArray()
        mySQL.Parameters.AddWithValue("@mvarPassImage", _Fig)

        mySQL.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        mySQL.Parameters.AddWithValue("@mvarPathOfImage", mvarPathOfImage)
        mySQL.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        ' mvarTGTN is handed to GetServeDate together with the connection before it is added, so
        ' the parameter carries whatever the field holds after that call.
        GetServeDate(mvarTGTN, DBWork)
        mySQL.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        ' On insert, the second user parameter gets the first user's ID and TGTN2 also passes
        ' through GetServeDate. On update, the stored NguoiDung2 ID and TGTN2 are sent unchanged.
        If ID = 0 Then
            mySQL.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
            GetServeDate(mvarTGTN2, DBWork)
        Else
            mySQL.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If

        mySQL.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        mySQL.Parameters.AddWithValue("@mvarParentGuest", mvarParentGuest)
        mySQL.Parameters.AddWithValue("@mvarParentGuestGUID", mvarParentGuestGUID)
        ' Every parameter, the image bytes included, is built before the transaction starts, so an
        ' exception while building them leaves Save without a message box or rollback.
        Dim _Tran As SqlTransaction
        Try
            _Tran = DBWork.BeginTransaction
            mySQL.Transaction = _Tran
            mySQL.ExecuteNonQuery()
            ' The output ID is read before the commit. If the insert returns 57, ID becomes 57,
            ' and the next Save on this object takes the update path.
            If ID = 0 Then mvarID = mySQL.Parameters("@mvarID").Value
            _Tran.Commit()
            Return True
        Catch ex As Exception
            ' The rollback undoes the statement run in this transaction, and the function then
            ' returns False after the error is shown.
            _Tran.Rollback()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        mySQL = Nothing
    End Function

    ''' <summary>
    ''' Sets empty GUIDs, fresh user objects and 1/1/1900 times, and uses DATA_FOGuestPassport as
    ''' the table name for all procedure names.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        mvarGUID = System.Guid.Empty
        mvarParentGUID = System.Guid.Empty
        mvarParentGuestGUID = System.Guid.Empty
        mvarNguoiDung = New BSNguoiDung
        mvarTGTN = #1/1/1900#
        mvarNguoiDung2 = New BSNguoiDung
        mvarTGTN2 = #1/1/1900#
        TableName = "DATA_FOGuestPassport"
    End Sub
    ''' <summary>
    ''' Applies the same defaults, then replaces the table name with Table. Passing "X" makes the
    ''' procedures X_Load, X_Insert, X_Update, X_Delete and X_Delete_ByParent.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        mvarGUID = System.Guid.Empty
        mvarParentGUID = System.Guid.Empty
        mvarParentGuestGUID = System.Guid.Empty
        mvarNguoiDung = New BSNguoiDung
        mvarTGTN = #1/1/1900#
        mvarNguoiDung2 = New BSNguoiDung
        mvarTGTN2 = #1/1/1900#
        TableName = "DATA_FOGuestPassport"
        TableName = Table
    End Sub
    Public Overrides Function Delete() As Boolean
        Dim mySQL As New SqlCommand
        If ID = 0 Then
            Return True
        End If
        mySQL = New SqlCommand
        mySQL.CommandText = TableName & "_Delete"
        mySQL.Connection = DBWork
        mySQL.CommandType = CommandType.StoredProcedure
        mySQL.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            mySQL.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
        mySQL = Nothing
    End Function

    ''' <summary>
    ''' Uses the same ID-0 guard as Delete but sends this object's GUID, not its ID, to
    ''' TableName_Delete_ByParent. It returns True when the procedure runs and the default False
    ''' after showing an error.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim mySQL As New SqlCommand
        If ID = 0 Then
            Return True
        End If
        mySQL = New SqlCommand
        mySQL.CommandText = TableName & "_Delete_ByParent"
        mySQL.Connection = DBWork
        mySQL.CommandType = CommandType.StoredProcedure
        mySQL.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        Try
            mySQL.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
        mySQL = Nothing
    End Function
End Class
