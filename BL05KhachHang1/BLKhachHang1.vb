' Holds one customer record from the DMUC_CHKhachHang table, or from another table named at
' construction, and moves it between memory, a SQL Server or OleDb database, a detail dialog and a
' ListView. Each database call uses a stored procedure named from TableName plus a suffix such as
' _Load, _Insert, _Update, _Delete or _Delete_ByParent, with parameters taken from the private
' fields. Loading reads one row by column position into the fields, closes the reader, and then
' loads the address, classification and user child objects over the same connection. Both
' constructors create those child objects first, so loading and saving can read their IDs. Saving
' inserts when ID is zero and updates otherwise; the SQL Server path also fills empty GUIDs and
' stamps TGTN with the server clock before it sends the row.
Imports System.Data.OleDb
Imports System.Data.SqlClient
''' <summary>
''' The shown code uses TableName, Title, DBWork, ACCWork and DataIOMethod from the base class. It
''' overrides the base Load, Save and Delete in two forms: one for SQL Server and one for OleDb,
''' where the OleDb form takes a Boolean argument.
''' </summary>
Public Class BLKhachHang1
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' This shared counter is raised by one in each constructor and is never lowered in this class.
    ''' It counts how many objects have been created in the process, not how many are alive.
    ''' </summary>
    Shared mintCount As Integer
    ''' <summary>
    ''' Holds this object's creation serial, copied from mintCount when the object is built. Copy
    ''' overwrites it on a clone so that the clone does not report the source's number.
    ''' </summary>
    Private mvarCountMe As Integer
    ''' <summary>
    ''' Returns the creation serial. For example, the third object built in the process reads 3, and
    ''' Copy gives the clone the next number in the sequence.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property

    Private mvarReportFileName As String

    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property

    Private WithEvents cmdOK As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents cmdNone As System.Windows.Forms.Button
    Private WithEvents cmdPrint As System.Windows.Forms.Button


    ''''''''''''''''''''''''''''''''''
    '-- Class's Properties
    Private mvarID As Integer
    ''' <summary>
    ''' Both DeleteByParent overloads send GeoCode as their only parameter, so this value selects
    ''' the rows those calls remove.
    ''' </summary>
    Private mvarGeoCode As Integer

    Private mvarMa As String
    Private mvarTen As String

    ''' <summary>
    ''' Only the address ID is stored in the customer row. GetObject writes that ID into this object
    ''' and then calls its own Load to fill in the rest.
    ''' </summary>
    Private mvarDiaChi As BLData60.BLDiaChi
    ''' <summary>
    ''' This is a plain-text address saved next to the address ID. ShowToListView uses it for the
    ''' address column, and the shared GetDiaChiText reads it straight from the table.
    ''' </summary>
    Private mvarDiaChiText As String
    Private mvarGiamDoc As String
    Private mvarDienThoai As String
    Private mvarFax As String
    Private mvarTaiKhoan As String
    Private mvarMaSoThue As String
    Private mvarKeToanTruong As String
    Private mvarNguoiGiaoDich As String
    Private mvarWebSite As String
    Private mvarEmail As String
    Private mvarGhiChu As String
    Private mvarStore1 As String
    Private mvarStore2 As String
    Private mvarStore3 As Integer
    Private mvarStore4 As Double

    ''' <summary>
    ''' The constructors bind this to the DMUC_CHPhanLoaiKhachHang table. Only its ID is written to
    ''' the customer row, and the rest is loaded through its own Load.
    ''' </summary>
    Private mvarFlagType As BLData60.BLIndex
    ''' <summary>
    ''' Only the ID of this user object is persisted. GetObject sets the ID and then asks the object
    ''' to load itself.
    ''' </summary>
    Private mvarNguoiDung As PRINOVO.BSNguoiDung
    Private mvarCapDo As Integer
    ''' <summary>
    ''' The SQL Save replaces this with the server time before writing. When the column is null on
    ''' load, or the server time cannot be read, it becomes 1 January 1900.
    ''' </summary>
    Private mvarTGTN As Date
    Private mvarRateCode As Integer
    Private mvarAccCode As String
    Private mvarSalesID As String
    Private mvarIsPrintRate As Boolean
    Private mvarIsRateNet As Boolean  '--Tra Dai Ly Theo Gia Net

    Private mvarTenDayDu As String
    ''' <summary>
    ''' Guid.Empty marks this as unassigned. The SQL Save gives each of the three GUID fields a
    ''' fresh value before writing when it is still empty.
    ''' </summary>
    Private mvarGUID As Guid
    Private mvarDiaChiGUID As Guid
    Private mvarRCGUID As Guid
    ''' <summary>
    ''' Only the SQL Save and the SQL load read or write this field, at column position 33. The
    ''' OleDb paths and SaveWithID leave it out.
    ''' </summary>
    Private mvarRateCode2 As Integer

#Region " Properties "

    ' mvarRateCode2 
    Public Property RateCode2() As Integer
        Get
            Return mvarRateCode2
        End Get
        Set(ByVal Value As Integer)
            mvarRateCode2 = Value
        End Set
    End Property

    ' mvarRCGUID 
    Public Property RCGUID() As Guid
        Get
            Return mvarRCGUID
        End Get
        Set(ByVal Value As Guid)
            mvarRCGUID = Value
        End Set
    End Property
    ' mvarDiaChiGUID 
    Public Property DiaChiGUID() As Guid
        Get
            Return mvarDiaChiGUID
        End Get
        Set(ByVal Value As Guid)
            mvarDiaChiGUID = Value
        End Set
    End Property
    ' mvarGUID 
    Public Property GUID() As Guid
        Get
            Return mvarGUID
        End Get
        Set(ByVal Value As Guid)
            mvarGUID = Value
        End Set
    End Property
    ' mvarTenDayDu 
    Public Property TenDayDu() As String
        Get
            Return mvarTenDayDu
        End Get
        Set(ByVal Value As String)
            mvarTenDayDu = Value
        End Set
    End Property
    ' mvarIsPrintRate 
    Public Property IsPrintRate() As Boolean
        Get
            Return mvarIsPrintRate
        End Get
        Set(ByVal Value As Boolean)
            mvarIsPrintRate = Value
        End Set
    End Property
    Public Property IsRateNet() As Boolean
        Get
            Return mvarIsRateNet
        End Get
        Set(ByVal Value As Boolean)
            mvarIsRateNet = Value
        End Set
    End Property
    ' mvarSalesID 
    Public Property SalesID() As String
        Get
            Return mvarSalesID
        End Get
        Set(ByVal Value As String)
            mvarSalesID = Value
        End Set
    End Property
    ' mvarRateCode 
    Public Property RateCode() As Integer
        Get
            Return mvarRateCode
        End Get
        Set(ByVal Value As Integer)
            mvarRateCode = Value
        End Set
    End Property
    ' mvarAccCode 
    Public Property AccCode() As String
        Get
            Return mvarAccCode
        End Get
        Set(ByVal Value As String)
            mvarAccCode = Value
        End Set
    End Property
    ''' <summary>
    '''  Value:  mvarID 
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
    '''  Value:  mvarGeoCode 
    ''' </summary>
    Public Property GeoCode() As Integer
        Get
            Return mvarGeoCode
        End Get
        Set(ByVal Value As Integer)
            mvarGeoCode = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarMa 
    ''' </summary>
    Public Property Ma() As String
        Get
            Return mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarTen 
    ''' </summary>
    Public Property Ten() As String
        Get
            Return mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarDiaChi 
    ''' </summary>
    Public Property DiaChi() As BLData60.BLDiaChi
        Get
            Return mvarDiaChi
        End Get
        Set(ByVal Value As BLData60.BLDiaChi)
            mvarDiaChi = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarDiaChiText 
    ''' </summary>
    Public Property DiaChiText() As String
        Get
            Return mvarDiaChiText
        End Get
        Set(ByVal Value As String)
            mvarDiaChiText = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarGiamDoc 
    ''' </summary>
    Public Property GiamDoc() As String
        Get
            Return mvarGiamDoc
        End Get
        Set(ByVal Value As String)
            mvarGiamDoc = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarDienThoai 
    ''' </summary>
    Public Property DienThoai() As String
        Get
            Return mvarDienThoai
        End Get
        Set(ByVal Value As String)
            mvarDienThoai = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarFax 
    ''' </summary>
    Public Property Fax() As String
        Get
            Return mvarFax
        End Get
        Set(ByVal Value As String)
            mvarFax = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarTaiKhoan 
    ''' </summary>
    Public Property TaiKhoan() As String
        Get
            Return mvarTaiKhoan
        End Get
        Set(ByVal Value As String)
            mvarTaiKhoan = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarMaSoThue 
    ''' </summary>
    Public Property MaSoThue() As String
        Get
            Return mvarMaSoThue
        End Get
        Set(ByVal Value As String)
            mvarMaSoThue = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarKeToanTruong 
    ''' </summary>
    Public Property KeToanTruong() As String
        Get
            Return mvarKeToanTruong
        End Get
        Set(ByVal Value As String)
            mvarKeToanTruong = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarNguoiGiaoDich 
    ''' </summary>
    Public Property NguoiGiaoDich() As String
        Get
            Return mvarNguoiGiaoDich
        End Get
        Set(ByVal Value As String)
            mvarNguoiGiaoDich = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarWebSite 
    ''' </summary>
    Public Property WebSite() As String
        Get
            Return mvarWebSite
        End Get
        Set(ByVal Value As String)
            mvarWebSite = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarEmail 
    ''' </summary>
    Public Property Email() As String
        Get
            Return mvarEmail
        End Get
        Set(ByVal Value As String)
            mvarEmail = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarGhiChu 
    ''' </summary>
    Public Property GhiChu() As String
        Get
            Return mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarStore1 
    ''' </summary>
    Public Property Store1() As String
        Get
            Return mvarStore1
        End Get
        Set(ByVal Value As String)
            mvarStore1 = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarStore2 
    ''' </summary>
    Public Property Store2() As String
        Get
            Return mvarStore2
        End Get
        Set(ByVal Value As String)
            mvarStore2 = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarStore3 
    ''' </summary>
    Public Property Store3() As Integer
        Get
            Return mvarStore3
        End Get
        Set(ByVal Value As Integer)
            mvarStore3 = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarStore4 
    ''' </summary>
    Public Property Store4() As Double
        Get
            Return mvarStore4
        End Get
        Set(ByVal Value As Double)
            mvarStore4 = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarFlagType 
    ''' </summary>
    Public Property FlagType() As BLData60.BLIndex
        Get
            Return mvarFlagType
        End Get
        Set(ByVal Value As BLData60.BLIndex)
            mvarFlagType = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarNguoiDung 
    ''' </summary>
    Public Property NguoiDung() As PRINOVO.BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(ByVal Value As PRINOVO.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarCapDo 
    ''' </summary>
    Public Property CapDo() As Integer
        Get
            Return mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property

    ''' <summary>
    '''  Value:  mvarTGTN 
    ''' </summary>
    Public Property TGTN() As Date
        Get
            Return mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property

#End Region

#Region " Methods "


    ''' <summary>
    ''' Opens the modal detail form to edit this object. The form receives this object through
    ''' mObject, plus the classification and rate-code collections for its lists. The result is True
    ''' only when the form closes with OK.
    ''' </summary>
    Public Function Show(ByRef mColPhanLoai As BLData60.BLColIndex, ByRef mColRateCode As Object, _
        Optional ByRef frmCaption As String = "", Optional ByRef bNotChangeKind As Boolean = False) As Boolean

        Dim frmaDetail As New frmKhachHang1
        Try
            With frmaDetail
                ' The caption is replaced only when it is not blank after trimming; an empty or
                ' all-space argument keeps the form's own title.
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                ' The form works on this same instance rather than a copy, so edits made in the
                ' dialog appear in this object's fields.
                .mObject = Me
                .ColFlagType = mColPhanLoai
                .ColRateCode = mColRateCode
                ' The object and both collections are handed over before PrepareControls and
                ' ShowObject run; keep that order if more setup is added.
                .PrepareControls()
                .ShowObject()
                ' When True, this locks the classification combo so the dialog cannot change the
                ' customer's FlagType.
                If bNotChangeKind Then
                    .cboFlagType.Enabled = False
                End If

                .ShowDialog()
                ' Cancel, closing the window or any result other than OK gives False, even if
                ' fields were changed in the dialog.
                If .DialogResult = DialogResult.OK Then
                    Show = True
                Else
                    Show = False
                End If
            End With
            frmaDetail.Dispose()
            frmaDetail = Nothing
        Catch ex As Exception
            ' Errors are shown in a message box titled with the base Title. The method then
            ' returns False rather than raising the error.
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try
    End Function

    ''' <summary>
    ''' Reads one customer's AccCode over a connection the caller has already opened. The integer ID
    ''' is joined into the SQL text as a number. For example, nID 12 with a stored value of "  131 "
    ''' returns "131".
    ''' </summary>
    Public Shared Function GetAccountCode(ByVal DBW As SqlConnection, _
        ByVal nID As Integer) As String

        Try
            Dim cmd As New SqlCommand
            Dim objResult As Object
            Dim szResult As String
            Dim mStrConn As String

            mStrConn = "SELECT  AccCode " & _
                        " FROM    DMUC_CHKhachHang " & _
                        "WHERE ID=" & nID

            cmd.CommandText = mStrConn
            cmd.Connection = DBW
            cmd.CommandType = CommandType.Text
            objResult = cmd.ExecuteScalar()
            ' ExecuteScalar gives DBNull when the column is null and Nothing when no row has that
            ' ID. Both cases map to an empty string.
            If Not IsDBNull(objResult) Then
                If Not objResult Is Nothing Then
                    GetAccountCode = CStr(objResult).Trim
                Else
                    GetAccountCode = ""
                End If
            Else
                GetAccountCode = ""
            End If

        Catch ex As Exception
            ' Any failure, including a closed connection, also returns an empty string without a
            ' message, so a caller sees the same result as for a blank code.
            GetAccountCode = ""
        End Try

    End Function


    ''' <summary>
    ''' Reads the stored address text for one customer ID over the caller's connection. Unlike
    ''' GetAccountCode, the value is returned without trimming, and errors are shown in a box titled
    ''' "Error Get DiaChiText".
    ''' </summary>
    Public Shared Function GetDiaChiText(ByRef DBW As SqlConnection, _
        ByVal nID As Integer) As String

        Dim cmd As New SqlCommand
        Dim szSQL As String
        Dim objResult As Object
        Dim szReturn As String = ""

        Try
            szSQL = "SELECT  DiaChiText" & _
                    " FROM    DMUC_CHKhachHang  " & _
                    " WHERE ID = " & nID
            cmd.CommandText = szSQL
            cmd.Connection = DBW
            cmd.CommandType = CommandType.Text
            objResult = cmd.ExecuteScalar
            ' A null column leaves szReturn at its starting empty string.
            If Not IsDBNull(objResult) Then
                szReturn = CStr(objResult)
            End If

            cmd = Nothing
            Return szReturn
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error Get DiaChiText", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function


#Region "Load"


    ''' <summary>
    ''' Loads the row whose ID is already set in this object, using the TableName_Load procedure on
    ''' DBWork. GetObject copies the row into the fields, closes the reader and reloads the three
    ''' child objects. The method returns True even when no row matched, in which case the customer
    ''' fields keep their old values.
    ''' </summary>
    Public Overloads Overrides Function Load() As Boolean

        Dim myReader As SqlDataReader = Nothing
        Try
            Dim cmd As New SqlCommand
            Dim mStrConn As String

            mStrConn = Me.TableName & "_Load"

            cmd.CommandText = mStrConn
            cmd.Connection = MyBase.DBWork

            cmd.Parameters.AddWithValue("@mvarID", mvarID)

            cmd.CommandType = CommandType.StoredProcedure

            myReader = cmd.ExecuteReader
            ' Errors raised while the child objects load come back to the catch below, which shows
            ' them and returns False.
            GetObject(myReader)

            myReader = Nothing
            cmd = Nothing

            Return True

        Catch ex As Exception
            ' The reader is closed here only if the failure happened before GetObject had closed
            ' it.
            If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
            Load = False
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Reads only the first row, by ordinal position 0 to 33, so the procedure's column order must
    ''' match these indexes exactly; a new column needs a new index here. Because IIf evaluates both
    ''' branches, GetValue is also called on null columns, but its result is discarded in that case.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean

        If myReader.Read Then
            ' IIf returns Object, and each assignment converts it to the field's type at run time.
            ' A column whose value cannot convert, such as text going into an Integer field,
            ' raises an error that reaches the caller's catch.
            mvarID = IIf(Not myReader.IsDBNull(0), myReader.GetValue(0), 0)
            mvarGeoCode = IIf(Not myReader.IsDBNull(1), myReader.GetValue(1), 0)
            mvarMa = IIf(Not myReader.IsDBNull(2), myReader.GetValue(2), "")
            mvarTen = IIf(Not myReader.IsDBNull(3), myReader.GetValue(3), "")
            ' Only the address key comes from this row; the full address is loaded by
            ' mvarDiaChi.Load further down.
            mvarDiaChi.ID = IIf(Not myReader.IsDBNull(4), myReader.GetValue(4), 0)
            mvarDiaChiText = IIf(Not myReader.IsDBNull(5), myReader.GetValue(5), "")
            mvarGiamDoc = IIf(Not myReader.IsDBNull(6), myReader.GetValue(6), "")
            mvarDienThoai = IIf(Not myReader.IsDBNull(7), myReader.GetValue(7), "")
            mvarFax = IIf(Not myReader.IsDBNull(8), myReader.GetValue(8), "")
            mvarTaiKhoan = IIf(Not myReader.IsDBNull(9), myReader.GetValue(9), "")
            mvarMaSoThue = IIf(Not myReader.IsDBNull(10), myReader.GetValue(10), "")
            mvarKeToanTruong = IIf(Not myReader.IsDBNull(11), myReader.GetValue(11), "")
            mvarNguoiGiaoDich = IIf(Not myReader.IsDBNull(12), myReader.GetValue(12), "")
            mvarWebSite = IIf(Not myReader.IsDBNull(13), myReader.GetValue(13), "")
            mvarEmail = IIf(Not myReader.IsDBNull(14), myReader.GetValue(14), "")
            mvarGhiChu = IIf(Not myReader.IsDBNull(15), myReader.GetValue(15), "")
            mvarStore1 = IIf(Not myReader.IsDBNull(16), myReader.GetValue(16), "")
            mvarStore2 = IIf(Not myReader.IsDBNull(17), myReader.GetValue(17), "")
            mvarStore3 = IIf(Not myReader.IsDBNull(18), myReader.GetValue(18), 0)
            mvarStore4 = IIf(Not myReader.IsDBNull(19), myReader.GetValue(19), 0)
            mvarFlagType.ID = IIf(Not myReader.IsDBNull(20), myReader.GetValue(20), 0)
            mvarNguoiDung.ID = IIf(Not myReader.IsDBNull(21), myReader.GetValue(21), 0)
            mvarCapDo = IIf(Not myReader.IsDBNull(22), myReader.GetValue(22), 0)
            ' A null date becomes 1 January 1900, the same value GetServeDate reports when it
            ' fails.
            mvarTGTN = IIf(Not myReader.IsDBNull(23), myReader.GetValue(23), New Date(1900, 1, 1))
            mvarRateCode = IIf(Not myReader.IsDBNull(24), myReader.GetValue(24), 0)
            mvarAccCode = IIf(Not myReader.IsDBNull(25), myReader.GetValue(25), "")
            mvarSalesID = IIf(Not myReader.IsDBNull(26), myReader.GetValue(26), "")
            ' The 0 used for null converts to False, so a null flag reads as not set.
            mvarIsPrintRate = IIf(Not myReader.IsDBNull(27), myReader.GetValue(27), 0)
            mvarIsRateNet = IIf(Not myReader.IsDBNull(28), myReader.GetValue(28), 0)
            mvarTenDayDu = IIf(Not myReader.IsDBNull(29), myReader.GetValue(29), "")
            ' A null GUID becomes Guid.Empty, which makes the next SQL Save create a new one.
            mvarGUID = IIf(Not myReader.IsDBNull(30), myReader.GetValue(30), System.Guid.Empty)
            mvarDiaChiGUID = IIf(Not myReader.IsDBNull(31), myReader.GetValue(31), System.Guid.Empty)
            mvarRCGUID = IIf(Not myReader.IsDBNull(32), myReader.GetValue(32), System.Guid.Empty)
            mvarRateCode2 = IIf(Not myReader.IsDBNull(33), myReader.GetValue(33), 0)

        End If

        ' The reader is closed before the children load because they query the same DBWork
        ' connection, and a SqlConnection without multiple active result sets allows only one open
        ' reader at a time.
        myReader.Close()

        ' Each child receives this object's connection and IO method before its Load, so it reads
        ' from the same database as the parent. This runs even when no row was read, in which case
        ' the children reload with their existing IDs.
        With mvarDiaChi
            .DBWork = Me.DBWork
            .DataIOMethod = Me.DataIOMethod
            .Load()
        End With

        With mvarFlagType
            .DBWork = Me.DBWork
            .DataIOMethod = Me.DataIOMethod
            .Load()
        End With

        With mvarNguoiDung
            .DBWork = Me.DBWork
            .DataIOMethod = Me.DataIOMethod
            .Load()
        End With
    End Function

    ''' <summary>
    ''' This is the OleDb version of Load on ACCWork. The Boolean argument only selects this
    ''' overload and is not read. It copies columns 0 to 23 only, so RateCode, AccCode and every
    ''' later field keep their current values.
    ''' </summary>
    Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean

        Try
            Dim cmd As New OleDbCommand
            Dim mStrConn As String

            mStrConn = Me.TableName & "_Load"

            cmd.CommandText = mStrConn
            cmd.Connection = MyBase.ACCWork

            cmd.Parameters.AddWithValue("@mvarID", mvarID)

            cmd.CommandType = CommandType.StoredProcedure

            Dim myReader As OleDbDataReader = cmd.ExecuteReader
            If myReader.Read Then
                mvarID = IIf(Not myReader.IsDBNull(0), myReader.GetValue(0), 0)
                mvarGeoCode = IIf(Not myReader.IsDBNull(1), myReader.GetValue(1), 0)
                mvarMa = IIf(Not myReader.IsDBNull(2), myReader.GetValue(2), "")
                mvarTen = IIf(Not myReader.IsDBNull(3), myReader.GetValue(3), "")
                mvarDiaChi.ID = IIf(Not myReader.IsDBNull(4), myReader.GetValue(4), 0)
                mvarDiaChiText = IIf(Not myReader.IsDBNull(5), myReader.GetValue(5), "")
                mvarGiamDoc = IIf(Not myReader.IsDBNull(6), myReader.GetValue(6), "")
                mvarDienThoai = IIf(Not myReader.IsDBNull(7), myReader.GetValue(7), "")
                mvarFax = IIf(Not myReader.IsDBNull(8), myReader.GetValue(8), "")
                mvarTaiKhoan = IIf(Not myReader.IsDBNull(9), myReader.GetValue(9), "")
                mvarMaSoThue = IIf(Not myReader.IsDBNull(10), myReader.GetValue(10), "")
                mvarKeToanTruong = IIf(Not myReader.IsDBNull(11), myReader.GetValue(11), "")
                mvarNguoiGiaoDich = IIf(Not myReader.IsDBNull(12), myReader.GetValue(12), "")
                mvarWebSite = IIf(Not myReader.IsDBNull(13), myReader.GetValue(13), "")
                mvarEmail = IIf(Not myReader.IsDBNull(14), myReader.GetValue(14), "")
                mvarGhiChu = IIf(Not myReader.IsDBNull(15), myReader.GetValue(15), "")
                mvarStore1 = IIf(Not myReader.IsDBNull(16), myReader.GetValue(16), "")
                mvarStore2 = IIf(Not myReader.IsDBNull(17), myReader.GetValue(17), "")
                mvarStore3 = IIf(Not myReader.IsDBNull(18), myReader.GetValue(18), 0)
                mvarStore4 = IIf(Not myReader.IsDBNull(19), myReader.GetValue(19), 0)
                mvarFlagType.ID = IIf(Not myReader.IsDBNull(20), myReader.GetValue(20), 0)
                mvarNguoiDung.ID = IIf(Not myReader.IsDBNull(21), myReader.GetValue(21), 0)
                mvarCapDo = IIf(Not myReader.IsDBNull(22), myReader.GetValue(22), 0)
                mvarTGTN = IIf(Not myReader.IsDBNull(23), myReader.GetValue(23), New Date(1900, 1, 1))
            End If

            ' The reader is closed before the child loads so that they can use ACCWork.
            myReader.Close()

            With mvarDiaChi
                .ACCWork = Me.ACCWork
                .DataIOMethod = Me.DataIOMethod
                ' Calling Load(True) makes each child use its own OleDb overload, matching the
                ' connection set just above.
                .Load(True)
            End With

            With mvarFlagType
                .ACCWork = Me.ACCWork
                .DataIOMethod = Me.DataIOMethod
                .Load(True)
            End With

            With mvarNguoiDung
                .ACCWork = Me.ACCWork
                .DataIOMethod = Me.DataIOMethod
                .Load(True)
            End With

            cmd = Nothing

            Return True

        Catch ex As Exception
            Load = False
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByMa() As Boolean

        Dim myReader As SqlDataReader = Nothing
        Try
            Dim cmd As New SqlCommand
            Dim mStrConn As String

            ' Looks the record up by its code in Ma, which must be set before the call. Failures
            ' are swallowed without a message and give False. A code with no match also returns
            ' False and leaves the fields unchanged.
            mStrConn = Me.TableName & "_Load_ByMa"

            cmd.CommandText = mStrConn
            cmd.Connection = MyBase.DBWork

            cmd.Parameters.AddWithValue("@mvarMa", mvarMa)

            cmd.CommandType = CommandType.StoredProcedure

            myReader = cmd.ExecuteReader
            ' An unknown code returns here before GetObject, so the child objects are not reloaded
            ' and no field changes.
            If Not myReader.HasRows Then
                myReader.Close()
                Return False
            End If
            GetObject(myReader)

            myReader = Nothing

            cmd = Nothing

            Return True

        Catch ex As Exception
            ' This catch shows no message, so any failure looks the same to the caller as a code
            ' that was not found.
            If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
            LoadByMa = False
        End Try

    End Function

#End Region 'Load

#Region "Save"

    ''' <summary>
    ''' Inserts through TableName_InsertWithID using the ID already in the object instead of a
    ''' generated one. Unlike Save, it sends TGTN as it stands without a server stamp, does not
    ''' assign GUIDs, and does not send TenDayDu, the GUID fields or RateCode2.
    ''' </summary>
    Public Function SaveWithID() As Boolean

        Dim cmd As New SqlCommand

        cmd.CommandText = Me.TableName & "_InsertWithID"
        cmd.Connection = MyBase.DBWork

        cmd.CommandType = CommandType.StoredProcedure

        cmd.Parameters.AddWithValue("@mvarID", mvarID)
        cmd.Parameters.AddWithValue("@mvarGeoCode", mvarGeoCode)
        cmd.Parameters.AddWithValue("@mvarMa", mvarMa)
        cmd.Parameters.AddWithValue("@mvarTen", mvarTen)
        cmd.Parameters.AddWithValue("@mvarDiaChi", mvarDiaChi.ID)
        cmd.Parameters.AddWithValue("@mvarDiaChiText", mvarDiaChiText)
        cmd.Parameters.AddWithValue("@mvarGiamDoc", mvarGiamDoc)
        cmd.Parameters.AddWithValue("@mvarDienThoai", mvarDienThoai)
        cmd.Parameters.AddWithValue("@mvarFax", mvarFax)
        cmd.Parameters.AddWithValue("@mvarTaiKhoan", mvarTaiKhoan)
        cmd.Parameters.AddWithValue("@mvarMaSoThue", mvarMaSoThue)
        cmd.Parameters.AddWithValue("@mvarKeToanTruong", mvarKeToanTruong)
        cmd.Parameters.AddWithValue("@mvarNguoiGiaoDich", mvarNguoiGiaoDich)
        cmd.Parameters.AddWithValue("@mvarWebSite", mvarWebSite)
        cmd.Parameters.AddWithValue("@mvarEmail", mvarEmail)
        cmd.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        cmd.Parameters.AddWithValue("@mvarStore1", mvarStore1)
        cmd.Parameters.AddWithValue("@mvarStore2", mvarStore2)
        cmd.Parameters.AddWithValue("@mvarStore3", mvarStore3)
        cmd.Parameters.AddWithValue("@mvarStore4", mvarStore4)
        cmd.Parameters.AddWithValue("@mvarFlagType", mvarFlagType.ID)
        cmd.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        cmd.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        cmd.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        cmd.Parameters.AddWithValue("@mvarRateCode", mvarRateCode)
        cmd.Parameters.AddWithValue("@mvarAccCode", mvarAccCode)
        cmd.Parameters.AddWithValue("@mvarSalesID", mvarSalesID)
        cmd.Parameters.AddWithValue("@mvarIsPrintRate", mvarIsPrintRate)
        cmd.Parameters.AddWithValue("@mvarIsRateNet", mvarIsRateNet)

        ' Only the execution is guarded. An error returns False after a message box, and the
        ' object's fields are left as they were.
        Try
            cmd.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sets mDateServe to the server's current time using SELECT GETDATE(). The connection must
    ''' already be open. Otherwise, or on any error, it sets 1 January 1900 and returns False.
    ''' </summary>
    Public Shared Function GetServeDate(ByRef mDateServe As Date, ByRef SQLOpen As SqlClient.SqlConnection) As Boolean
        Try
            If SQLOpen.State = ConnectionState.Open Then
                Dim cmd As New SqlClient.SqlCommand
                cmd.Connection = SQLOpen
                cmd.CommandText = "select getdate()"
                mDateServe = cmd.ExecuteScalar
                cmd = Nothing
                Return True
            Else
                mDateServe = New DateTime(1900, 1, 1)
                Return False
            End If

        Catch ex As Exception
            mDateServe = New DateTime(1900, 1, 1)
            Return False
        End Try

    End Function

    Public Overloads Overrides Function Save() As Boolean

        Dim cmd As New SqlClient.SqlCommand

        ' When ID is 0, TableName_Insert is used with @mvarID as an output parameter; otherwise
        ' TableName_Update receives the existing ID as input.
        If mvarID = 0 Then
            cmd.CommandText = Me.TableName & "_Insert"

            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            ' The output direction lets the procedure return the new key, which is copied into
            ' mvarID after the insert succeeds.
            cmd.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.CommandText = Me.TableName & "_Update"
        End If
        cmd.Connection = MyBase.DBWork

        cmd.CommandType = CommandType.StoredProcedure

        '----------Gán giá trị GUID------------
        If mvarGUID = System.Guid.Empty Then
            mvarGUID = System.Guid.NewGuid
        End If

        If mvarDiaChiGUID = System.Guid.Empty Then
            mvarDiaChiGUID = System.Guid.NewGuid
        End If
        If mvarRCGUID = System.Guid.Empty Then
            mvarRCGUID = System.Guid.NewGuid
        End If
        cmd.Parameters.AddWithValue("@mvarGeoCode", mvarGeoCode)
        cmd.Parameters.AddWithValue("@mvarMa", mvarMa)
        cmd.Parameters.AddWithValue("@mvarTen", mvarTen)
        cmd.Parameters.AddWithValue("@mvarDiaChi", mvarDiaChi.ID)
        cmd.Parameters.AddWithValue("@mvarDiaChiText", mvarDiaChiText)
        cmd.Parameters.AddWithValue("@mvarGiamDoc", mvarGiamDoc)
        cmd.Parameters.AddWithValue("@mvarDienThoai", mvarDienThoai)
        cmd.Parameters.AddWithValue("@mvarFax", mvarFax)
        cmd.Parameters.AddWithValue("@mvarTaiKhoan", mvarTaiKhoan)
        cmd.Parameters.AddWithValue("@mvarMaSoThue", mvarMaSoThue)
        cmd.Parameters.AddWithValue("@mvarKeToanTruong", mvarKeToanTruong)
        cmd.Parameters.AddWithValue("@mvarNguoiGiaoDich", mvarNguoiGiaoDich)
        cmd.Parameters.AddWithValue("@mvarWebSite", mvarWebSite)
        cmd.Parameters.AddWithValue("@mvarEmail", mvarEmail)
        cmd.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        cmd.Parameters.AddWithValue("@mvarStore1", mvarStore1)
        cmd.Parameters.AddWithValue("@mvarStore2", mvarStore2)
        cmd.Parameters.AddWithValue("@mvarStore3", mvarStore3)
        cmd.Parameters.AddWithValue("@mvarStore4", mvarStore4)
        cmd.Parameters.AddWithValue("@mvarFlagType", mvarFlagType.ID)
        cmd.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        cmd.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        'kiểm tra sự tồn tại SQL
        GetServeDate(mvarTGTN, MyBase.DBWork)

        ' The line just above overwrote mvarTGTN with the server time and ignored its result. A
        ' closed connection leaves 1 January 1900, and any value the caller had set is lost on
        ' every SQL save.
        cmd.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        cmd.Parameters.AddWithValue("@mvarRateCode", mvarRateCode)
        cmd.Parameters.AddWithValue("@mvarAccCode", mvarAccCode)
        cmd.Parameters.AddWithValue("@mvarSalesID", mvarSalesID)
        cmd.Parameters.AddWithValue("@mvarIsPrintRate", mvarIsPrintRate)
        cmd.Parameters.AddWithValue("@mvarIsRateNet", mvarIsRateNet)
        cmd.Parameters.AddWithValue("@mvarTenDayDu", mvarTenDayDu)
        cmd.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        cmd.Parameters.AddWithValue("@mvarDiaChiGUID", mvarDiaChiGUID)
        cmd.Parameters.AddWithValue("@mvarRCGUID", mvarRCGUID)
        cmd.Parameters.AddWithValue("@mvarRateCode2", mvarRateCode2)

        Try
            cmd.ExecuteNonQuery()
            ' ID can still be 0 here only on the insert path.
            If mvarID = 0 Then
                ' For example, if the insert creates identity 57, ID becomes 57 and the next Save
                ' on this object updates that row instead of inserting another.
                mvarID = cmd.Parameters("@mvarID").Value
            End If
            Save = True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try

        cmd = Nothing


    End Function

    ''' <summary>
    ''' This OleDb save inserts or updates through the same procedure names on ACCWork. It sends
    ''' only the fields up to TGTN, with no GUIDs and no server time stamp. OleDb binds stored
    ''' procedure parameters by position, so their order here must follow the procedure's parameter
    ''' list; on update, ID goes first.
    ''' </summary>
    Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean

        Dim cmd As New OleDbCommand

        If mvarID = 0 Then
            cmd.CommandText = Me.TableName & "_Insert"
        Else
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.CommandText = Me.TableName & "_Update"
        End If
        cmd.Connection = MyBase.ACCWork

        cmd.CommandType = CommandType.StoredProcedure

        cmd.Parameters.AddWithValue("@mvarGeoCode", mvarGeoCode)
        cmd.Parameters.AddWithValue("@mvarMa", mvarMa)
        cmd.Parameters.AddWithValue("@mvarTen", mvarTen)
        cmd.Parameters.AddWithValue("@mvarDiaChi", mvarDiaChi.ID)
        cmd.Parameters.AddWithValue("@mvarDiaChiText", mvarDiaChiText)
        cmd.Parameters.AddWithValue("@mvarGiamDoc", mvarGiamDoc)
        cmd.Parameters.AddWithValue("@mvarDienThoai", mvarDienThoai)
        cmd.Parameters.AddWithValue("@mvarFax", mvarFax)
        cmd.Parameters.AddWithValue("@mvarTaiKhoan", mvarTaiKhoan)
        cmd.Parameters.AddWithValue("@mvarMaSoThue", mvarMaSoThue)
        cmd.Parameters.AddWithValue("@mvarKeToanTruong", mvarKeToanTruong)
        cmd.Parameters.AddWithValue("@mvarNguoiGiaoDich", mvarNguoiGiaoDich)
        cmd.Parameters.AddWithValue("@mvarWebSite", mvarWebSite)
        cmd.Parameters.AddWithValue("@mvarEmail", mvarEmail)
        cmd.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        cmd.Parameters.AddWithValue("@mvarStore1", mvarStore1)
        cmd.Parameters.AddWithValue("@mvarStore2", mvarStore2)
        cmd.Parameters.AddWithValue("@mvarStore3", mvarStore3)
        cmd.Parameters.AddWithValue("@mvarStore4", mvarStore4)
        cmd.Parameters.AddWithValue("@mvarFlagType", mvarFlagType.ID)
        cmd.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        cmd.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        cmd.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)

        Try
            cmd.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim ocm As New OleDbCommand
                ocm.Connection = MyBase.ACCWork
                ' @@IDENTITY returns the last identity value created on this connection, which is
                ' how the new key is read back after the insert.
                ocm.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = ocm.ExecuteScalar
                    ocm = Nothing
                Catch ex As Exception
                    ' If this read fails, a message is shown but Save still returns True, and ID
                    ' stays 0.
                    ocm = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            Save = True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try

        cmd = Nothing


    End Function

#End Region 'Save

#End Region 'Methods

#Region "Constructor"

    ''' <summary>
    ''' Takes the next serial number, sets every string field to empty and creates the child
    ''' objects. This lets GetObject and Save use DiaChi.ID, FlagType.ID and NguoiDung.ID without
    ''' null checks, and sets the default table name.
    ''' </summary>
    Public Sub New()

        MyBase.New()
        mintCount = mintCount + 1
        mvarCountMe = mintCount

        mvarGUID = System.Guid.Empty
        mvarDiaChiGUID = System.Guid.Empty
        mvarRCGUID = System.Guid.Empty

        mvarTenDayDu = ""
        mvarRateCode2 = 0
        mvarAccCode = ""
        mvarSalesID = ""
        mvarMa = ""
        mvarTen = ""
        mvarDiaChi = New BLData60.BLDiaChi
        mvarDiaChiText = ""
        mvarGiamDoc = ""
        mvarDienThoai = ""
        mvarFax = ""
        mvarTaiKhoan = ""
        mvarMaSoThue = ""
        mvarKeToanTruong = ""
        mvarNguoiGiaoDich = ""
        mvarWebSite = ""
        mvarEmail = ""
        mvarGhiChu = ""
        mvarStore1 = ""
        mvarStore2 = ""
        mvarFlagType = New BLData60.BLIndex("DMUC_CHPhanLoaiKhachHang")
        mvarNguoiDung = New PRINOVO.BSNguoiDung
        MyBase.TableName = "DMUC_CHKhachHang"

    End Sub

    ''' <summary>
    ''' Does the same setup as the parameterless constructor but then replaces TableName with Table.
    ''' The procedure names are built from that name, while FlagType stays bound to the
    ''' classification table.
    ''' </summary>
    Public Sub New(ByVal Table As String)

        MyBase.New()
        mintCount = mintCount + 1
        mvarCountMe = mintCount

        mvarGUID = System.Guid.Empty
        mvarDiaChiGUID = System.Guid.Empty
        mvarRCGUID = System.Guid.Empty

        mvarTenDayDu = ""
        mvarRateCode2 = 0
        mvarAccCode = ""
        mvarSalesID = ""
        mvarMa = ""
        mvarTen = ""
        mvarDiaChi = New BLData60.BLDiaChi
        mvarDiaChiText = ""
        mvarGiamDoc = ""
        mvarDienThoai = ""
        mvarFax = ""
        mvarTaiKhoan = ""
        mvarMaSoThue = ""
        mvarKeToanTruong = ""
        mvarNguoiGiaoDich = ""
        mvarWebSite = ""
        mvarEmail = ""
        mvarGhiChu = ""
        mvarStore1 = ""
        mvarStore2 = ""
        mvarFlagType = New BLData60.BLIndex("DMUC_CHPhanLoaiKhachHang")
        mvarNguoiDung = New PRINOVO.BSNguoiDung
        MyBase.TableName = "DMUC_CHKhachHang"
        MyBase.TableName = Table

    End Sub


    ''' <summary>
    ''' Writes this object into a ListView row. Passing a ListView appends a new row; passing a
    ''' ListViewItem refills that row. Any object of another type fails the conversion, the catch
    ''' shows the error, and the function returns False.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean

        Dim itFound As System.Windows.Forms.ListViewItem
        Dim Lvw As System.Windows.Forms.ListView
        Dim nSubItem As Integer
        Dim ii As Integer

        Dim itmX As System.Windows.Forms.ListViewItem

        Try

            If TypeOf Lv Is ListView Then
                Lvw = Lv
                ' The item text counts as subitem 0, and the loop adds one subitem per column. For
                ' example, 4 columns give 5 subitems, of which indexes 1 to 3 are filled below.
                itFound = Lvw.Items.Add("")
                For ii = 1 To Lvw.Columns.Count
                    itFound.SubItems.Add("")
                Next
            Else
                itFound = Lv
                Lvw = itFound.ListView
            End If

            With itFound
                ' Tag points back to this object, so code that handles the row can reach the
                ' customer it shows.
                .Tag = Me
                ' The number of columns picks the layout: 1 shows the name; 2 shows the code and
                ' name; 3 shows the name, address and phone; 4 to 6 add the code first and then
                ' the contact person and note in turn. Any other count sets only the Tag.
                Select Case Lvw.Columns.Count
                    Case 1
                        .Text = mvarTen

                    Case 2
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen

                    Case 3
                        .Text = mvarTen
                        .SubItems(1).Text = mvarDiaChiText
                        .SubItems(2).Text = mvarDienThoai

                    Case 4
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarDiaChiText
                        .SubItems(3).Text = mvarDienThoai

                    Case 5
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarDiaChiText
                        .SubItems(3).Text = mvarDienThoai
                        .SubItems(4).Text = mvarNguoiGiaoDich

                    Case 6
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarDiaChiText
                        .SubItems(3).Text = mvarDienThoai
                        .SubItems(4).Text = mvarNguoiGiaoDich
                        .SubItems(5).Text = mvarGhiChu

                End Select

            End With

            itFound = Nothing
            Lvw = Nothing

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function


    ''' <summary>
    ''' Refills the row at index nPos of a ListView, or the given item, using the same layout as the
    ''' overload above. The row must already hold enough subitems for the column count, or the index
    ''' error is caught and shown.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean

        Dim itFound As System.Windows.Forms.ListViewItem
        Dim Lvw As System.Windows.Forms.ListView
        Dim nSubItem As Integer
        Dim ii As Integer

        Try

            If TypeOf Lv Is ListView Then
                Lvw = Lv
                itFound = Lvw.Items(nPos)
            Else
                itFound = Lv
                Lvw = itFound.ListView
            End If

            With itFound
                .Tag = Me
                Select Case Lvw.Columns.Count
                    Case 1
                        .Text = mvarTen

                    Case 2
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen

                    Case 3
                        .Text = mvarTen
                        .SubItems(1).Text = mvarDiaChiText
                        .SubItems(2).Text = mvarDienThoai

                    Case 4
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarDiaChiText
                        .SubItems(3).Text = mvarDienThoai

                    Case 5
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarDiaChiText
                        .SubItems(3).Text = mvarDienThoai
                        .SubItems(4).Text = mvarNguoiGiaoDich

                    Case 6
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarDiaChiText
                        .SubItems(3).Text = mvarDienThoai
                        .SubItems(4).Text = mvarNguoiGiaoDich
                        .SubItems(5).Text = mvarGhiChu

                End Select
            End With
            itFound = Nothing
            Lvw = Nothing

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Returns a shallow copy with ID 0, saved by the chosen path when IsSave is True.
    ''' MemberwiseClone copies references, so the clone shares the same address, classification and
    ''' user objects as the source and also keeps its GUID values.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BLKhachHang1

        Dim mObject As BLKhachHang1
        Try
            ' This instance exists only to take the next serial number from the shared counter;
            ' the clone below replaces it, so each Copy raises the counter by one.
            mObject = New BLKhachHang1
            Dim nCount As Integer = mObject.Count
            mObject = CType(Me.MemberwiseClone(), BLKhachHang1)
            mObject.mvarCountMe = nCount
            ' A zero ID makes Save insert a new row instead of overwriting the source record.
            mObject.ID = 0
            If IsSave Then
                If IsAccess = False Then
                    mObject.Save()
                Else
                    mObject.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return mObject

    End Function

#Region "Delete"

    ''' <summary>
    ''' Deletes the row through TableName_Delete by ID. An object with no ID returns True without
    ''' any database call. The fields, including ID, are left unchanged afterwards, so a later Save
    ''' would run the update procedure.
    ''' </summary>
    Public Overloads Overrides Function Delete() As Boolean

        If mvarID = 0 Then Return True

        Dim cmd As New SqlCommand
        cmd = New SqlCommand
        cmd.CommandText = Me.TableName & "_Delete"
        cmd.Connection = MyBase.DBWork

        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarID", mvarID)

        Try
            cmd.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        cmd = Nothing

    End Function

    ''' <summary>
    ''' This is the OleDb form of Delete on ACCWork; the Boolean argument only selects this
    ''' overload.
    ''' </summary>
    Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean

        If mvarID = 0 Then Return True

        Dim cmd As New OleDbCommand
        cmd = New OleDbCommand
        cmd.CommandText = Me.TableName & "_Delete"
        cmd.Connection = MyBase.ACCWork

        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarID", mvarID)

        Try
            cmd.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        cmd = Nothing

    End Function

    ''' <summary>
    ''' The guard tests ID, but the only parameter sent is GeoCode, so the TableName_Delete_ByParent
    ''' procedure decides from that value which rows to remove.
    ''' </summary>
    Public Function DeleteByParent() As Boolean

        If mvarID = 0 Then Return True

        Dim cmd As New SqlCommand
        cmd = New SqlCommand
        cmd.CommandText = Me.TableName & "_Delete_ByParent"
        cmd.Connection = MyBase.DBWork

        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarGeoCode", mvarGeoCode)

        Try
            cmd.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        cmd = Nothing

    End Function

    ''' <summary>
    ''' This is the OleDb form of DeleteByParent, with the same ID guard and the same GeoCode
    ''' parameter.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean

        If mvarID = 0 Then Return True

        Dim cmd As New OleDbCommand
        cmd = New OleDbCommand
        cmd.CommandText = Me.TableName & "_Delete_ByParent"
        cmd.Connection = MyBase.ACCWork

        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarGeoCode", mvarGeoCode)

        Try
            cmd.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        cmd = Nothing

    End Function


    ''' <summary>
    ''' Returns the name without surrounding spaces. The constructors and loads keep Ten as a string
    ''' rather than Nothing; a Nothing assigned through the Ten property would make Trim throw.
    ''' </summary>
    Overrides Function ToString() As String

        Return mvarTen.Trim()

    End Function

#End Region 'Delete

#End Region 'Friend Functions

End Class
