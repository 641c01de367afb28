' Keeps a sorted in-memory collection of guest objects, fills it from SQL Server stored
' procedures, and saves, deletes, lists or searches them. Each loader runs one procedure and
' buffers every row as an object array. It closes the reader, and only then turns each row into a
' guest through GetObject or the lighter GetObjectMini and stores it with the Add overload keyed
' by the guest's Count. The connection, data I/O method, table name, title and report file name
' set on the collection are copied onto every guest it builds. The nine lookup table-name
' properties are copied onto each guest's lookup objects before those are loaded. Save and Delete
' pass the work to each stored guest's own Save or Delete, and SearchGuest1 wraps a fresh
' collection in a search dialog.
#Region " Imports "
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.sqlTypes
Imports BLData60
Imports PRINOVO.BNHEnumSecurty
Imports PRINOVO.BNHEnumSecurty.BNHSecuritydata
Imports PRINOVO.BNHClassSecurty
Imports PRINOVO.BNHClassSecurty.BNHSecurityDataClass
Imports System.Windows.Forms
Imports DalneRen
Imports BL05KhachHang1

#End Region
Public Class BFOColGuest
    Inherits BNHBaseDataClass
    Implements System.Collections.IEnumerable
#Region "Attributes"
    ''' <summary>
    ''' Values are BFOGuest objects, and the key depends on which Add overload stored them.
    ''' Enumeration, the positional Item and every For Each here follow ascending key order.
    ''' SortedList must compare keys with each other, so keys of types that cannot be compared make
    ''' Add throw, which Add reports in a message box.
    ''' </summary>
    Dim mCol As New SortedList
    'Properties
    Public Property IsSaveInput As Boolean
    ''' <summary>
    ''' Passed to each built guest only when it is not Nothing, so a guest's own value is kept
    ''' otherwise.
    ''' </summary>
    Public Property ReportFileName As String
    ''' <summary>
    ''' These nine names are used only in GetObject, one per lookup object. When a name is Nothing,
    ''' that lookup keeps whatever table name it already has before its Load call.
    ''' </summary>
    Private mvarTableNameTitles As String
    Private mvarTableNameLanguages As String
    Private mvarTableNameCountry As String
    Private mvarTableNameAgent As String
    Private mvarTableNameCompany As String
    Private mvarTableNameSource As String
    Private mvarTableNameCCMadeBy As String
    Private mvarTableNameNguoiDung As String
    Private mvarTableNameGuestType As String
#End Region
    Public Property TableNameTitles() As String
        Get
            Return mvarTableNameTitles
        End Get
        Set(ByVal value As String)
            mvarTableNameTitles = value
        End Set
    End Property
    Public Property TableNameLanguages() As String
        Get
            Return mvarTableNameLanguages
        End Get
        Set(ByVal value As String)
            mvarTableNameLanguages = value
        End Set
    End Property
    Public Property TableNameCountry() As String
        Get
            Return mvarTableNameCountry
        End Get
        Set(ByVal value As String)
            mvarTableNameCountry = value
        End Set
    End Property
    Public Property TableNameAgent() As String
        Get
            Return mvarTableNameAgent
        End Get
        Set(ByVal value As String)
            mvarTableNameAgent = value
        End Set
    End Property
    Public Property TableNameCompany() As String
        Get
            Return mvarTableNameCompany
        End Get
        Set(ByVal value As String)
            mvarTableNameCompany = value
        End Set
    End Property
    Public Property TableNameSource() As String
        Get
            Return mvarTableNameSource
        End Get
        Set(ByVal value As String)
            mvarTableNameSource = value
        End Set
    End Property
    Public Property TableNameCCMadeBy() As String
        Get
            Return mvarTableNameCCMadeBy
        End Get
        Set(ByVal value As String)
            mvarTableNameCCMadeBy = value
        End Set
    End Property
    Public Property TableNameNguoiDung() As String
        Get
            Return mvarTableNameNguoiDung
        End Get
        Set(ByVal value As String)
            mvarTableNameNguoiDung = value
        End Set
    End Property
    Public Property TableNameGuestType() As String
        Get
            Return mvarTableNameGuestType
        End Get
        Set(ByVal value As String)
            mvarTableNameGuestType = value
        End Set
    End Property
    ''' <summary>
    ''' Keys the guest by its own Count value. A key already in the list makes SortedList.Add throw,
    ''' so the guest is not stored and the error appears in a message box instead of reaching the
    ''' caller. The loaders always use this overload.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOGuest)
        Try
            mCol.Add(mObj.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the guest under a key the caller chooses. A duplicate or Nothing key is rejected by
    ''' SortedList and only reported in a message box.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOGuest, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The value of KeyID is never read; passing any Boolean just selects this overload, which keys
    ''' the guest by its ID.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOGuest, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a complete guest from one buffered row by reading columns by position, so the
    ''' procedure's column order must match these indices. A null column becomes 0, an empty string,
    ''' a fixed default date or a new Guid. The function returns True only when it reaches the end.
    ''' Any exception shows a message box and falls through to the default False, which makes the
    ''' calling loader stop.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BFOGuest, ByRef mRow As Object) As Boolean
        Try
            mObj = New BFOGuest
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If ReportFileName IsNot Nothing Then mObj.ReportFileName = ReportFileName
            ' IIf evaluates both branches and returns Object, so the value is converted to the
            ' property's type on assignment. A column whose type cannot be converted throws here
            ' and ends in the outer catch.
            mObj.ID = IIf(IsDBNull(mRow(0)) = False, mRow(0), 0)
            mObj.Parent = IIf(IsDBNull(mRow(1)) = False, mRow(1), 0)
            mObj.GuestName = IIf(IsDBNull(mRow(2)) = False, mRow(2), "")
            mObj.FistName = IIf(IsDBNull(mRow(3)) = False, mRow(3), "")

            ' Only the lookup's ID comes from the row. Its other data is filled later by the Load
            ' call further down, which must run after the ID has been set.
            mObj.Titles.ID = IIf(IsDBNull(mRow(4)) = False, mRow(4), 0)

            mObj.Adress = IIf(IsDBNull(mRow(5)) = False, mRow(5), "")
            mObj.Zip = IIf(IsDBNull(mRow(6)) = False, mRow(6), "")
            mObj.City = IIf(IsDBNull(mRow(7)) = False, mRow(7), "")
            mObj.Profession = IIf(IsDBNull(mRow(8)) = False, mRow(8), "")
            mObj.NoOfGuest = IIf(IsDBNull(mRow(9)) = False, mRow(9), 0)
            mObj.Phone = IIf(IsDBNull(mRow(10)) = False, mRow(10), "")

            mObj.Languages.ID = IIf(IsDBNull(mRow(11)) = False, mRow(11), 0)
            mObj.Country.ID = IIf(IsDBNull(mRow(12)) = False, mRow(12), 0)

            mObj.Nationality = IIf(IsDBNull(mRow(13)) = False, mRow(13), "")

            mObj.Agent.ID = IIf(IsDBNull(mRow(14)) = False, mRow(14), 0)
            mObj.Company.ID = IIf(IsDBNull(mRow(15)) = False, mRow(15), 0)
            mObj.Source.ID = IIf(IsDBNull(mRow(16)) = False, mRow(16), 0)

            mObj.GroupsGuest = IIf(IsDBNull(mRow(17)) = False, mRow(17), 0)
            mObj.PrefLast = IIf(IsDBNull(mRow(18)) = False, mRow(18), "")
            mObj.Comments = IIf(IsDBNull(mRow(19)) = False, mRow(19), "")
            mObj.Passport = IIf(IsDBNull(mRow(20)) = False, mRow(20), "")
            mObj.VisaNumber = IIf(IsDBNull(mRow(21)) = False, mRow(21), "")
            ' Every nullable date column in this method falls back to the same fixed date built in
            ' code, not to Nothing.
            mObj.VisaExpDate = IIf(IsDBNull(mRow(22)) = False, mRow(22), New Date(1899, 12, 30))
            mObj.EntryPort = IIf(IsDBNull(mRow(23)) = False, mRow(23), "")
            mObj.EntryDate = IIf(IsDBNull(mRow(24)) = False, mRow(24), New Date(1899, 12, 30))
            mObj.ADNumber = IIf(IsDBNull(mRow(25)) = False, mRow(25), "")
            mObj.CCNo = IIf(IsDBNull(mRow(26)) = False, mRow(26), "")
            mObj.CCExpDate = IIf(IsDBNull(mRow(27)) = False, mRow(27), New Date(1899, 12, 30))
            mObj.CCMadeBy.ID = IIf(IsDBNull(mRow(28)) = False, mRow(28), 0)

            mObj.Deposit = IIf(IsDBNull(mRow(29)) = False, mRow(29), 0)
            mObj.TaxCode = IIf(IsDBNull(mRow(30)) = False, mRow(30), "")
            mObj.FlagType = IIf(IsDBNull(mRow(31)) = False, mRow(31), 0)

            mObj.NguoiDung.ID = IIf(IsDBNull(mRow(32)) = False, mRow(32), 0)
            mObj.CapDo = IIf(IsDBNull(mRow(33)) = False, mRow(33), 0)

            mObj.TGTN = IIf(IsDBNull(mRow(34)) = False, mRow(34), New Date(1899, 12, 30))
            mObj.GuestType.ID = IIf(IsDBNull(mRow(35)) = False, mRow(35), 0)
            mObj.BirthDay = IIf(IsDBNull(mRow(36)) = False, mRow(36), New Date(1899, 12, 30))
            mObj.Balance = IIf(IsDBNull(mRow(37)) = False, mRow(37), 0)
            mObj.IDFix = IIf(IsDBNull(mRow(38)) = False, mRow(38), 0)
            ' Columns from 39 onward sit in their own Try with an empty Catch, so a row with fewer
            ' columns still produces a guest. For example, a row of 41 values sets GUID and
            ' ParentGUID, then mRow(41) throws. AccountCode and every later field keep the
            ' defaults BFOGuest gives them, and loading continues with the lookups.
            Try
                ' A null GUID gets a newly generated Guid. Loading the same null row twice
                ' therefore gives two different values.
                mObj.GUID = IIf(IsDBNull(mRow(39)) = False, mRow(39), System.Guid.NewGuid)
                mObj.ParentGUID = IIf(IsDBNull(mRow(40)) = False, mRow(40), System.Guid.NewGuid)

                mObj.AccountCode = IIf(IsDBNull(mRow(41)) = False, mRow(41), "")
                mObj.PassportDate = IIf(IsDBNull(mRow(42)) = False, mRow(42), New Date(1899, 12, 30))
                mObj.KhachNN = IIf(IsDBNull(mRow(43)) = False, mRow(43), "")
                mObj.GioiTinh = IIf(IsDBNull(mRow(44)) = False, mRow(44), "")
                mObj.LoaiGiayTo = IIf(IsDBNull(mRow(45)) = False, mRow(45), "")
                mObj.NgheNghiep = IIf(IsDBNull(mRow(46)) = False, mRow(46), "")
                mObj.DanToc = IIf(IsDBNull(mRow(47)) = False, mRow(47), "")
                mObj.TonGiao = IIf(IsDBNull(mRow(48)) = False, mRow(48), "")
                mObj.MucDichLuuTru = IIf(IsDBNull(mRow(49)) = False, mRow(49), "")
                mObj.QuocGia_New = IIf(IsDBNull(mRow(50)) = False, mRow(50), "")
                mObj.Tinh = IIf(IsDBNull(mRow(51)) = False, mRow(51), "")
                mObj.Huyen = IIf(IsDBNull(mRow(52)) = False, mRow(52), "")
                mObj.Xa = IIf(IsDBNull(mRow(53)) = False, mRow(53), "")
                mObj.SoNhaDuong = IIf(IsDBNull(mRow(54)) = False, mRow(54), "")
                mObj.HanTamTru = IIf(IsDBNull(mRow(55)) = False, mRow(55), New Date(1899, 12, 30))
                mObj.GhiChu = IIf(IsDBNull(mRow(56)) = False, mRow(56), "")
                mObj.VietKieu = IIf(IsDBNull(mRow(57)) = False, mRow(57), "")
                mObj.LoaiThiThuc = IIf(IsDBNull(mRow(58)) = False, mRow(58), "")
                mObj.NoiCapThiThiThuc = IIf(IsDBNull(mRow(59)) = False, mRow(59), "")
                mObj.LyDoHetHanTamTru = IIf(IsDBNull(mRow(60)) = False, mRow(60), "")
                mObj.NoiDungLyDoHetHan = IIf(IsDBNull(mRow(61)) = False, mRow(61), "")
                mObj.VisaDate = IIf(IsDBNull(mRow(62)) = False, mRow(62), New Date(1899, 12, 30))
            Catch ex As Exception

            End Try
            ' Each of the nine lookups (title, language, country, agent, company, source, card
            ' maker, user, guest type) gets the collection's connection and I/O method and then
            ' loads itself. That is nine extra Load calls per guest, so a load of 50 rows issues
            ' 450 of them after the main procedure.
            mObj.Titles.DBWork = Me.DBWork
            mObj.Titles.DataIOMethod = Me.DataIOMethod
            If Me.TableNameTitles IsNot Nothing Then mObj.Titles.TableName = Me.TableNameTitles
            ' Runs on DBWork while no reader is open, which is why the loaders finish and close
            ' their reader before calling GetObject.
            mObj.Titles.Load()

            mObj.Languages.DBWork = Me.DBWork
            mObj.Languages.DataIOMethod = Me.DataIOMethod
            If Me.TableNameLanguages IsNot Nothing Then mObj.Languages.TableName = Me.TableNameLanguages
            mObj.Languages.Load()

            mObj.Country.DBWork = Me.DBWork
            mObj.Country.DataIOMethod = Me.DataIOMethod
            If Me.TableNameCountry IsNot Nothing Then mObj.Country.TableName = Me.TableNameCountry
            mObj.Country.Load()

            mObj.Agent.DBWork = Me.DBWork
            mObj.Agent.DataIOMethod = Me.DataIOMethod
            If Me.TableNameAgent IsNot Nothing Then mObj.Agent.TableName = Me.TableNameAgent
            mObj.Agent.Load()

            mObj.Company.DBWork = Me.DBWork
            mObj.Company.DataIOMethod = Me.DataIOMethod
            If Me.TableNameCompany IsNot Nothing Then mObj.Company.TableName = Me.TableNameCompany
            mObj.Company.Load()

            mObj.Source.DBWork = Me.DBWork
            mObj.Source.DataIOMethod = Me.DataIOMethod
            If Me.TableNameSource IsNot Nothing Then mObj.Source.TableName = Me.TableNameSource
            mObj.Source.Load()

            mObj.CCMadeBy.DBWork = Me.DBWork
            mObj.CCMadeBy.DataIOMethod = Me.DataIOMethod
            If Me.TableNameCCMadeBy IsNot Nothing Then mObj.CCMadeBy.TableName = Me.TableNameCCMadeBy
            mObj.CCMadeBy.Load()

            mObj.NguoiDung.DBWork = Me.DBWork
            mObj.NguoiDung.DataIOMethod = Me.DataIOMethod
            If Me.TableNameNguoiDung IsNot Nothing Then mObj.NguoiDung.TableName = Me.TableNameNguoiDung
            mObj.NguoiDung.Load()

            mObj.GuestType.DBWork = Me.DBWork
            mObj.GuestType.DataIOMethod = Me.DataIOMethod
            If Me.TableNameGuestType IsNot Nothing Then mObj.GuestType.TableName = Me.TableNameGuestType
            mObj.GuestType.Load()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Fills only the identity, name, address, phone, comment, passport, birthday and GUID columns
    ''' and loads no lookups. Searches in mini mode make no database calls per row, and lookup IDs
    ''' and all other fields keep BFOGuest's defaults. Column indices are the same as in GetObject,
    ''' so the procedure's full column layout is still expected.
    ''' </summary>
    Private Function GetObjectMini(ByRef mObj As BFOGuest, ByRef mRow As Object) As Boolean
        Try
            mObj = New BFOGuest
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If ReportFileName IsNot Nothing Then mObj.ReportFileName = ReportFileName
            mObj.ID = IIf(IsDBNull(mRow(0)) = False, mRow(0), 0)
            mObj.Parent = IIf(IsDBNull(mRow(1)) = False, mRow(1), 0)
            mObj.GuestName = IIf(IsDBNull(mRow(2)) = False, mRow(2), "")
            mObj.FistName = IIf(IsDBNull(mRow(3)) = False, mRow(3), "")
            mObj.Adress = IIf(IsDBNull(mRow(5)) = False, mRow(5), "")
            mObj.Zip = IIf(IsDBNull(mRow(6)) = False, mRow(6), "")
            mObj.City = IIf(IsDBNull(mRow(7)) = False, mRow(7), "")
            mObj.Profession = IIf(IsDBNull(mRow(8)) = False, mRow(8), "")
            mObj.Phone = IIf(IsDBNull(mRow(10)) = False, mRow(10), "")
            mObj.Comments = IIf(IsDBNull(mRow(19)) = False, mRow(19), "")
            mObj.Passport = IIf(IsDBNull(mRow(20)) = False, mRow(20), "")
            mObj.BirthDay = IIf(IsDBNull(mRow(36)) = False, mRow(36), New Date(1899, 12, 30))
            Try
                ' Only this read is guarded, so a row with 39 or fewer columns still yields a
                ' guest without a GUID.
                mObj.GUID = IIf(IsDBNull(mRow(39)) = False, mRow(39), System.Guid.NewGuid)
            Catch ex As Exception

            End Try
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Appends every row from the procedure named after TableName to the collection; existing
    ''' entries are not cleared first. With the parameterless constructor the procedure is
    ''' DATA_FOGuest_Load_All. DBWork must already be an open connection for ExecuteReader to
    ''' succeed.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Dim Cmd As New SqlClient.SqlCommand
        Dim Sql As String
        Try
            Sql = TableName & "_Load_All"
            Cmd.CommandText = Sql
            Cmd.Connection = DBWork
            Cmd.CommandType = CommandType.StoredProcedure
            Dim extData As New ArrayList()
            ' The Using blocks dispose the reader and then the command before any row is turned
            ' into a guest. Without MARS a SqlConnection allows only one open reader, and the
            ' lookup loads inside GetObject need the same connection.
            Using Cmd
                Using extReader As SqlDataReader = Cmd.ExecuteReader()
                    Do While extReader.Read()
                        ' Each row becomes a fresh array sized to FieldCount. GetValues copies the
                        ' values in column order, with DBNull for nulls, so the arrays stay valid
                        ' after the reader closes.
                        Dim obj(extReader.FieldCount - 1) As Object
                        extReader.GetValues(obj)
                        extData.Add(obj)
                    Loop
                End Using
            End Using
            For Each myRow As Object In extData
                Dim Obj1 As BFOGuest
                ' GetObject has already shown its own error. Returning here leaves the guests from
                ' earlier rows in the collection and skips the remaining rows.
                If Not GetObject(Obj1, myRow) Then Return False
                Add(Obj1)
                Obj1 = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns a new collection holding the same guest objects whose Parent equals ParentID, keyed
    ''' by their Count. The new collection gets the default table name but no connection or I/O
    ''' method. If an exception occurs, the message box is shown and whatever was gathered so far is
    ''' returned through the function-name variable.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As BFOColGuest
        Try
            FindAllChildrent = New BFOColGuest
            For Each FObj As BFOGuest In mCol.Values
                If FObj.Parent = ParentID Then FindAllChildrent.Add(FObj)
            Next
            Return FindAllChildrent
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Dim Cmd As New SqlClient.SqlCommand
        Dim Sql As String
        Try
            Sql = TableName & "_Load_ByParent"
            Cmd.CommandText = Sql
            Cmd.Connection = DBWork
            Cmd.Parameters.AddWithValue("@mvarParent", Parent)
            Cmd.CommandType = CommandType.StoredProcedure
            Dim extData As New ArrayList()
            Using Cmd
                Using extReader As SqlDataReader = Cmd.ExecuteReader()
                    Do While extReader.Read()
                        Dim obj(extReader.FieldCount - 1) As Object
                        extReader.GetValues(obj)
                        extData.Add(obj)
                    Loop
                End Using
            End Using
            For Each myRow As Object In extData
                Dim Obj1 As BFOGuest
                If Not GetObject(Obj1, myRow) Then Return False
                Add(Obj1)
                Obj1 = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByIDFix(ByRef IDFix As Integer) As Boolean
        Dim Cmd As New SqlClient.SqlCommand
        Dim Sql As String
        Try
            Sql = TableName & "_Load_ByIDFix"
            Cmd.CommandText = Sql
            Cmd.Connection = DBWork
            Cmd.Parameters.AddWithValue("@mvarIDFix", IDFix)
            Cmd.CommandType = CommandType.StoredProcedure
            Dim extData As New ArrayList()
            Using Cmd
                Using extReader As SqlDataReader = Cmd.ExecuteReader()
                    Do While extReader.Read()
                        Dim obj(extReader.FieldCount - 1) As Object
                        extReader.GetValues(obj)
                        extData.Add(obj)
                    Loop
                End Using
            End Using
            For Each myRow As Object In extData
                Dim Obj1 As BFOGuest
                If Not GetObject(Obj1, myRow) Then Return False
                Add(Obj1)
                Obj1 = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Sends both name parts to the _Load_LikeName procedure. The matching itself happens in that
    ''' procedure. bIsMini picks GetObjectMini, which skips the nine lookup loads per row.
    ''' </summary>
    Public Function LoadLikeName(ByRef GuestName As String, ByRef FirstName As String, Optional bIsMini As Boolean = False) As Boolean
        Dim Cmd As New SqlClient.SqlCommand
        Dim Sql As String
        Try
            Sql = TableName & "_Load_LikeName"
            Cmd.CommandText = Sql
            Cmd.Connection = DBWork
            Cmd.Parameters.AddWithValue("@mvarGuestName", GuestName)
            ' The FirstName argument is bound to the parameter spelled @mvarFistName, the name the
            ' procedure expects.
            Cmd.Parameters.AddWithValue("@mvarFistName", FirstName)
            Cmd.CommandType = CommandType.StoredProcedure
            Dim extData As New ArrayList()
            Using Cmd
                Using extReader As SqlDataReader = Cmd.ExecuteReader()
                    Do While extReader.Read()
                        Dim obj(extReader.FieldCount - 1) As Object
                        extReader.GetValues(obj)
                        extData.Add(obj)
                    Loop
                End Using
            End Using
            For Each myRow As Object In extData
                Dim Obj1 As BFOGuest
                ' The mini path gives guests without lookup data. Callers that later read Titles,
                ' Country or the other lookups need the full path.
                If bIsMini = True Then
                    If Not GetObjectMini(Obj1, myRow) Then Return False
                Else
                    If Not GetObject(Obj1, myRow) Then Return False
                End If
                Add(Obj1)
                Obj1 = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The procedure name here is fixed, so a collection built with a different table name still
    ''' searches the default guest table by phone.
    ''' </summary>
    Public Function LoadLikePhone(ByRef sPhone As String, Optional bIsMini As Boolean = False) As Boolean
        Dim Cmd As New SqlClient.SqlCommand
        Dim Sql As String
        Try
            Sql = "DATA_FOGuest_Load_LikePhone"
            Cmd.CommandText = Sql
            Cmd.Connection = DBWork
            Cmd.Parameters.AddWithValue("@mvarPhone", sPhone)
            Cmd.CommandType = CommandType.StoredProcedure
            Dim extData As New ArrayList()
            Using Cmd
                Using extReader As SqlDataReader = Cmd.ExecuteReader()
                    Do While extReader.Read()
                        Dim obj(extReader.FieldCount - 1) As Object
                        extReader.GetValues(obj)
                        extData.Add(obj)
                    Loop
                End Using
            End Using
            For Each myRow As Object In extData
                Dim Obj1 As BFOGuest
                If bIsMini = True Then
                    If Not GetObjectMini(Obj1, myRow) Then Return False
                Else
                    If Not GetObject(Obj1, myRow) Then Return False
                End If
                Add(Obj1)
                Obj1 = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadLikePassport(ByRef sPassport As String, Optional bIsMini As Boolean = False) As Boolean
        Dim Cmd As New SqlClient.SqlCommand
        Dim Sql As String
        Try
            Sql = "DATA_FOGuest_Load_LikePassport"
            Cmd.CommandText = Sql
            Cmd.Connection = DBWork
            Cmd.Parameters.AddWithValue("@mvarPassport", sPassport)
            Cmd.CommandType = CommandType.StoredProcedure
            Dim extData As New ArrayList()
            Using Cmd
                Using extReader As SqlDataReader = Cmd.ExecuteReader()
                    Do While extReader.Read()
                        Dim obj(extReader.FieldCount - 1) As Object
                        extReader.GetValues(obj)
                        extData.Add(obj)
                    Loop
                End Using
            End Using
            For Each myRow As Object In extData
                Dim Obj1 As BFOGuest
                If bIsMini = True Then
                    If Not GetObjectMini(Obj1, myRow) Then Return False
                Else
                    If Not GetObject(Obj1, myRow) Then Return False
                End If
                Add(Obj1)
                Obj1 = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    Public Function LoadLikeEmail(ByRef sEmail As String, Optional bIsMini As Boolean = False) As Boolean
        Dim Cmd As New SqlClient.SqlCommand
        Dim Sql As String
        Try
            Sql = "DATA_FOGuest_Load_LikeEmail"
            Cmd.CommandText = Sql
            Cmd.Connection = DBWork
            Cmd.Parameters.AddWithValue("@mvarEmail", sEmail)
            Cmd.CommandType = CommandType.StoredProcedure
            Dim extData As New ArrayList()
            Using Cmd
                Using extReader As SqlDataReader = Cmd.ExecuteReader()
                    Do While extReader.Read()
                        Dim obj(extReader.FieldCount - 1) As Object
                        extReader.GetValues(obj)
                        extData.Add(obj)
                    Loop
                End Using
            End Using
            For Each myRow As Object In extData
                Dim Obj1 As BFOGuest
                If bIsMini = True Then
                    If Not GetObjectMini(Obj1, myRow) Then Return False
                Else
                    If Not GetObject(Obj1, myRow) Then Return False
                End If
                Add(Obj1)
                Obj1 = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Unlike the phone, passport and e-mail searches, the procedure name follows TableName and
    ''' takes only the family-name part.
    ''' </summary>
    Public Function LoadLikeGuestName(ByRef GuestName As String, Optional bIsMini As Boolean = False) As Boolean
        Dim Cmd As New SqlClient.SqlCommand
        Dim Sql As String
        Try
            Sql = TableName & "_Load_LikeGuestName"
            Cmd.CommandText = Sql
            Cmd.Connection = DBWork
            Cmd.Parameters.AddWithValue("@mvarGuestName", GuestName)
            Cmd.CommandType = CommandType.StoredProcedure
            Dim extData As New ArrayList()
            Using Cmd
                Using extReader As SqlDataReader = Cmd.ExecuteReader()
                    Do While extReader.Read()
                        Dim obj(extReader.FieldCount - 1) As Object
                        extReader.GetValues(obj)
                        extData.Add(obj)
                    Loop
                End Using
            End Using
            For Each myRow As Object In extData
                Dim Obj1 As BFOGuest
                If bIsMini = True Then
                    If Not GetObjectMini(Obj1, myRow) Then Return False
                Else
                    If Not GetObject(Obj1, myRow) Then Return False
                End If
                Add(Obj1)
                Obj1 = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Calls the _Load_LikeFistName procedure with the same spelling in its parameter. Results are
    ''' appended like the other searches.
    ''' </summary>
    Public Function LoadLikeFirstName(ByRef FistName As String, Optional bIsMini As Boolean = False) As Boolean
        Dim Cmd As New SqlClient.SqlCommand
        Dim Sql As String
        Try
            Sql = TableName & "_Load_LikeFistName"
            Cmd.CommandText = Sql
            Cmd.Connection = DBWork
            Cmd.Parameters.AddWithValue("@mvarFistName", FistName)
            Cmd.CommandType = CommandType.StoredProcedure
            Dim extData As New ArrayList()
            Using Cmd
                Using extReader As SqlDataReader = Cmd.ExecuteReader()
                    Do While extReader.Read()
                        Dim obj(extReader.FieldCount - 1) As Object
                        extReader.GetValues(obj)
                        extData.Add(obj)
                    Loop
                End Using
            End Using
            For Each myRow As Object In extData
                Dim Obj1 As BFOGuest
                If bIsMini = True Then
                    If Not GetObjectMini(Obj1, myRow) Then Return False
                Else
                    If Not GetObject(Obj1, myRow) Then Return False
                End If
                Add(Obj1)
                Obj1 = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Deletes each guest according to its own DataIOMethod. Stored-procedure guests call
    ''' Delete(True) and statement guests call Delete(). Guests with any other method are not
    ''' deleted, but RemoveAll still drops every entry afterwards. An exception ends the walk with a
    ''' message box and False, and the collection is then left uncleared.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim FObj As BFOGuest
            Dim myEnumerator As System.Collections.IDictionaryEnumerator = mCol.GetEnumerator()
            While myEnumerator.MoveNext()
                FObj = CType(myEnumerator.Value, BFOGuest)
                ' The check reads each guest's own DataIOMethod, not the collection's, so a mixed
                ' collection is handled per guest.
                If FObj.DataIOMethod = Hotel_DefIODM_SQL_SP Then
                    FObj.Delete(True)
                ElseIf FObj.DataIOMethod = Hotel_DefIODM_SQL_Statement Then
                    FObj.Delete()
                End If
            End While
            ' Runs only after the loop completes. Clearing during the walk would invalidate the
            ' SortedList enumerator.
            RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Saves like Delete chooses. Stored-procedure guests use Save(True), statement guests use
    ''' Save(), and any other method is skipped. The collection is left unchanged, and the first
    ''' exception stops the remaining saves.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim FObj As BFOGuest
            Dim myEnumerator As System.Collections.IDictionaryEnumerator = mCol.GetEnumerator()
            While myEnumerator.MoveNext()
                FObj = CType(myEnumerator.Value, BFOGuest)
                If FObj.DataIOMethod = Hotel_DefIODM_SQL_SP Then
                    FObj.Save(True)
                ElseIf FObj.DataIOMethod = Hotel_DefIODM_SQL_Statement Then
                    FObj.Save()
                End If
            End While
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Looks up by key. The non-generic SortedList returns Nothing for a missing key, and a key
    ''' that cannot be compared with the stored keys throws into the message box. An argument typed
    ''' Integer binds to the positional overload below, so an integer key must be passed as Object
    ''' to reach this one.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BFOGuest
        Get
            Try
                Item = mCol(vntIndexKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Walks the guests in key order and returns the one at the zero-based position. It returns
    ''' Nothing when nPos is negative or not less than Count.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BFOGuest
        Get
            Try
                Dim itm As BFOGuest

                Dim n As Integer

                For Each itm In Me

                    ' For example, with stored keys 3, 7 and 9, nPos 1 matches on the second pass
                    ' and returns the guest under key 7.
                    If n = nPos Then Return itm

                    n = n + 1

                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' Reached when the loop runs out without a match or after an exception has been shown.
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property
    ''' <summary>
    ''' Exposes only the values, in ascending key order, so For Each over the collection yields
    ''' BFOGuest objects, not dictionary entries.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function

    ''' <summary>
    ''' Removes by the guest's Count, the same key the single-argument Add uses. A missing key is
    ''' silently ignored by SortedList.Remove.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BFOGuest)
        mCol.Remove(mObj.Count)
    End Sub
    ''' <summary>
    ''' Removes by an explicit key. A missing key does nothing, and a Nothing key raises an error
    ''' that is only shown in a message box.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The default table name feeds the procedure names built in LoadAll, LoadByParent,
    ''' LoadByIDFix, LoadLikeName, LoadLikeGuestName and LoadLikeFirstName, and is copied to each
    ''' built guest.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        TableName = "DATA_FOGuest"

    End Sub
    ''' <summary>
    ''' The given table name replaces the default, so those procedure prefixes and every built
    ''' guest's TableName follow it.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        TableName = "DATA_FOGuest"
        TableName = Table
    End Sub
    ''' <summary>
    ''' Adds rows to the list view without clearing it; each guest draws its own row through its
    ''' ShowToListView. The optional first row is a placeholder for creating a new guest. The
    ''' function has no Try and returns True whenever it finishes.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        ' Removing the sorter keeps the rows in the order they are added: placeholder first, then
        ' guests in collection key order.
        If Not Lv Is Nothing Then Lv.ListViewItemSorter = Nothing
        Dim Lvi As ListViewItem
        Dim i As Integer
        If AddItem = True Then
            Lvi = New ListViewItem
            Lvi.Text = "Add New..."
            ' The tag marks the placeholder so handlers can tell it apart from guest rows, whose
            ' tags are set by each guest.
            Lvi.Tag = "BNH_ADDNEW"
            Lv.Items.Add(Lvi)
            ' Gives the placeholder an empty subitem per column so it has cells to show in every
            ' column.
            For i = 1 To Lv.Columns.Count
                Lvi.SubItems.Add("")
            Next
            ' Builds a new font from the item's current one with Bold added to its existing style.
            Lvi.Font = New Drawing.Font(Lvi.Font, Lvi.Font.Style Or Drawing.FontStyle.Bold)
        End If
        For Each Fobj As BFOGuest In mCol.Values
            Fobj.ShowToListView(Lv)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Replaces the combo's items with the guest objects themselves, so the selected item can be
    ''' cast back to BFOGuest. What the list shows comes from each guest's ToString.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As System.Windows.Forms.ComboBox) As Boolean
        Try
            cbShow.Items.Clear()
            For Each FObj As BFOGuest In mCol.Values
                cbShow.Items.Add(FObj)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Only empties the in-memory list; nothing is deleted from the database.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
    ''' <summary>
    ''' Unlike the parameterless Save, this passes the flag straight to every guest whatever its
    ''' DataIOMethod, and keeps the collection intact.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            For Each FObj As BFOGuest In Me
                FObj.Save(IsAccess)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Deletes every guest with the given flag and drops it from the collection as it goes. On an
    ''' exception the guests already handled are gone and the rest stay.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            ' The loop walks a copied list of values because Remove changes mCol, and changing a
            ' SortedList while enumerating it directly would throw.
            For Each FObj As BFOGuest In New ArrayList(mCol.Values)
                FObj.Delete(IsAccess)
                Remove(FObj)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Shared Function SearchGuest1(ByRef SQLOpen As SqlConnection, _
                                        ByRef IOMethod As BNHEnumData.BNHDatabeseIOMethod, _
                                        ByRef ReportFileName As String, _
                                        ByRef mvarColCCMadeBy As BLColIndex, _
                                        ByRef mvarColTitles As BLColIndex, _
                                        ByRef mvarColGuestType As BLColIndex, _
                                        ByRef mvarColLanguagues As BLColIndex, _
                                        ByRef mvarColQuocGia As BLColMaTenParent, _
                                        ByRef mvarColPhanLoaiKhach As BLColIndex, _
                                        ByRef mvarColAgent As BLColKhachHang1, _
                                        ByRef mvarColCompany As BLColKhachHang1) As BFOGuest
        ' The search dialog lists the guests found by name, phone, passport or e-mail; OK gives
        ' back the one chosen. Finding a guest needs none of the look-up lists.
        Dim mFrm As New frmSearchGuest
        Try
            ' The dialog gets an empty collection carrying the caller's connection, I/O method and
            ' report file. It uses the dialog caption as its title, so errors from the collection
            ' show that caption.
            mFrm.ColGuest = New BFOColGuest
            mFrm.ColGuest.DBWork = SQLOpen
            mFrm.ColGuest.DataIOMethod = IOMethod
            mFrm.ColGuest.ReportFileName = ReportFileName
            mFrm.ColGuest.Title = mFrm.Text
            ' The chosen guest comes from the Tag of the first selected list row. If OK is
            ' returned with no row selected, the index throws, the message box is shown and
            ' Nothing is returned.
            If mFrm.ShowDialog() = DialogResult.OK Then Return mFrm.lvGuest.SelectedItems(0).Tag
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mFrm.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on every path, including the early Return, so the form is always disposed
            ' before the function exits.
            mFrm.Dispose()
        End Try
        Return Nothing
    End Function
End Class
