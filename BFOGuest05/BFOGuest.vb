Imports System.Windows.Forms
Imports BLData60.BLIndex
Imports BLData60.BLMaTenParent
Imports BL05KhachHang1.BLKhachHang1

Imports PRINOVO.BSNguoiDung
Imports DalneRen.BSHSubFunctions
Imports DalneRen.BSTheoDoiHanhDong
''' <summary>
''' Keeps one guest record in memory and moves it to and from the database through stored procedures
''' named TableName plus a suffix, such as _Load, _Insert, _Update and _Delete. Load, LoadGUID and
''' LoadParentGUID run a procedure and pass its reader to GetObject. GetObject copies columns 0 to
''' 62 by ordinal into the fields, closes the reader, and then has each lookup object (Titles,
''' Languages, Country, Agent, Company, Source, CCMadeBy, NguoiDung, GuestType) load itself by the
''' ID just read, on the same DBWork connection. Save sends every field back, stamps TGTN with the
''' server date, fills empty GUIDs and, when IsSpyAction is on, writes an action record under the
''' NguoiDung object. ShowToListView shows the guest in a list row, and the shared methods read or
''' write single columns by guest ID without a loaded object.
''' </summary>
Public Class BFOGuest
    Inherits BLData60.BNHBaseDataClass

    ''' <summary>
    ''' Shared across all instances; it counts constructions, not live objects.
    ''' </summary>
    Private Shared mintCount As Integer
    ''' <summary>
    ''' Takes mintCount's value right after a constructor increments it, so the first object built
    ''' gets 1 and the second gets 2. MemberwiseClone in Copy carries the value over, so a copy
    ''' reports the same number as its source.
    ''' </summary>
    Private mvarCountMe As Integer
    Private mvarReportFileName As String
#Region "Danh dau theo doi hanh dong"
    ''' <summary>
    ''' On by default: every successful Save writes an insert or update action record unless this is
    ''' set to False.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True
#End Region
    Private mvarIsCheckProfileGuest As Boolean

    ''' <summary>
    ''' Guid.Empty until a load reads ordinal 39 or Save generates a new value. LoadGUID uses it as
    ''' its key.
    ''' </summary>
    Private mvarGUID As Guid
    ''' <summary>
    ''' Read from ordinal 40 and used as the key of LoadParentGUID. Save replaces Guid.Empty with a
    ''' fresh Guid, so after a save it is never empty.
    ''' </summary>
    Private mvarParentGUID As Guid
    Private mvarAccountCode As String
    Public Property ParentGUID() As Guid
        Get
            Return mvarParentGUID
        End Get
        Set(ByVal Value As Guid)
            mvarParentGUID = Value
        End Set
    End Property
    Public Property GUID() As Guid
        Get
            Return mvarGUID
        End Get
        Set(ByVal Value As Guid)
            mvarGUID = Value
        End Set
    End Property
    Public Property IsCheckProfileGuest() As Boolean
        Get
            Return mvarIsCheckProfileGuest
        End Get
        Set(ByVal Value As Boolean)
            mvarIsCheckProfileGuest = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the sequence number taken at construction. The setter discards the value.
    ''' </summary>
    Public Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property
    ''' <summary>
    ''' Read only by Save, after the row is written, to decide whether to write the action record.
    ''' </summary>
    Public Property IsSpyAction() As Boolean
        Get
            Return mvarIsSpyAction
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSpyAction = Value
        End Set
    End Property
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    ''' <summary>
    ''' Read from ordinal 62, the last column GetObject reads, and sent as the last Save parameter.
    ''' It starts at 1/1/1900 like the other dates.
    ''' </summary>
    Private mvarVisaDate As DateTime
    Public Property VisaDate() As DateTime
        Get
            Return mvarVisaDate
        End Get
        Set(ByVal value As DateTime)
            mvarVisaDate = value
        End Set
    End Property
    ''' <summary>
    ''' Reads the Zip column for one guest straight from DATA_FOGuest. NULL gives an empty string.
    ''' After an error, the message is shown and Nothing is returned.
    ''' </summary>
    Public Shared Function GetZipEMail(ByRef DBW As SqlClient.SqlConnection, ByVal nID As Integer) As String
        ' Shared, so it uses the DBW connection it is given and not an object's DBWork; the
        ' connection has to be open before ExecuteScalar runs.
        Dim StrSQL As String
        Dim cmdTemp As New SqlClient.SqlCommand
        Try
            StrSQL = "SELECT  Zip FROM    DATA_FOGuest  " _
                  & " WHERE ID = @nID"
            cmdTemp.CommandText = StrSQL
            ' nID is bound as a parameter, so it never becomes part of the SQL text.
            cmdTemp.Parameters.AddWithValue("@nID", nID)
            cmdTemp.Connection = DBW
            cmdTemp.CommandType = CommandType.Text
            ' ExecuteScalar returns the first column of the first row. When no guest has this ID
            ' it returns Nothing, and IsDBNull is False for Nothing, so that case takes the CStr
            ' branch and not the empty default.
            Dim val As Object = cmdTemp.ExecuteScalar()
            Dim sRet As String = ""
            If Not IsDBNull(val) Then sRet = CStr(val)
            cmdTemp = Nothing
            Return sRet
        Catch Exp As System.Exception
            ' A shared method has no instance Title, so the caption is a fixed string.
            MessageBox.Show(Exp.Message.ToString, "Error Get Zip", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' 0 marks a record that is not yet in the database. Save inserts when it is 0, Delete returns
    ''' True without sending a command, and Copy resets it to 0 so the copy becomes a new row.
    ''' </summary>
    Private mvarID As Integer

    ''' <summary>
    ''' Group key for DeleteByParent, which removes every row with the same value. A value of 0
    ''' makes that method send nothing.
    ''' </summary>
    Private mvarParent As Integer
    ''' <summary>
    ''' Holds the last name. FullName puts it first, and UpdateLastName and ScanPassport_Save write
    ''' the same GuestName column.
    ''' </summary>
    Private mvarGuestName As String
    Private mvarFistName As String
    ''' <summary>
    ''' Each lookup object like this one is created in the constructors. GetObject sets only its ID
    ''' from the row and then calls its Load, and Save sends back only that ID, never the lookup's
    ''' other fields.
    ''' </summary>
    Private mvarTitles As BLData60.BLIndex
    Private mvarAdress As String
    Private mvarZip As String
    Private mvarCity As String
    Private mvarProfession As String
    Private mvarNoOfGuest As Integer
    Private mvarPhone As String
    Private mvarLanguages As BLData60.BLIndex
    ''' <summary>
    ''' ScanPassport_Get joins the Country column to DMUC_CHQuocGia.ID, so this lookup's ID is that
    ''' table's key.
    ''' </summary>
    Private mvarCountry As BLData60.BLMaTenParent
    Private mvarNationality As String
    ''' <summary>
    ''' Agent and Company are both built on TABLE_KhachHang. AgentCompany and the list view use
    ''' Company whenever its ID is nonzero.
    ''' </summary>
    Private mvarAgent As BL05KhachHang1.BLKhachHang1
    Private mvarCompany As BL05KhachHang1.BLKhachHang1
    Private mvarSource As BLData60.BLMaTenParent
    ''' <summary>
    ''' Group number. SetMaxGroupsGuest sets it in memory to the highest number in use plus one, and
    ''' UpdateGroupsGuest writes a number without changing this field.
    ''' </summary>
    Private mvarGroupsGuest As Integer
    Private mvarPrefLast As String
    Private mvarComments As String
    Private mvarPassport As String
    Private mvarVisaNumber As String
    ''' <summary>
    ''' This date and the other date fields start at 1/1/1900 and go back to that value when their
    ''' column is NULL, because a Date cannot hold Nothing.
    ''' </summary>
    Private mvarVisaExpDate As Date
    Private mvarEntryPort As String
    Private mvarEntryDate As Date
    Private mvarADNumber As String
    Private mvarCCNo As String
    Private mvarCCExpDate As Date
    Private mvarCCMadeBy As BLData60.BLIndex
    Private mvarDeposit As Double
    Private mvarTaxCode As String
    Private mvarFlagType As Integer
    ''' <summary>
    ''' Loaded by the ID in ordinal 32. Save also passes this same object as the Parent of the
    ''' action record it writes.
    ''' </summary>
    Private mvarNguoiDung As PRINOVO.BSNguoiDung
    Private mvarCapDo As Integer
    ''' <summary>
    ''' Overwritten with the server date at the start of every Save, so a value assigned through
    ''' TGTN does not reach the database.
    ''' </summary>
    Private mvarTGTN As Date
    Private mvarGuestType As BLData60.BLIndex
    Private mvarBirthDay As Date
#Region "Define khoa lan thu 2 ngay 20/04/2007"
    ''' <summary>
    ''' Ordinal 37. Apart from Load and the Balance setter, only LoadBalance and UpdateBalance
    ''' change it, and each does so on its own procedure call.
    ''' </summary>
    Private mvarBalance As Double
#End Region
#Region "ID Truong huyen canh bao "
    ''' <summary>
    ''' Ordinal 38. UpdaIDFix writes this column and GetmaxIDFix reads its maximum, both through
    ''' procedure names that ignore TableName.
    ''' </summary>
    Private mvarIDFix As Integer
#End Region
    ''' <summary>
    ''' Ordinal 42. ScanPassport_Get returns this column as the passport expiry date, and
    ''' ScanPassport_Save writes that expiry date back into it.
    ''' </summary>
    Private mvarPassportDate As Date
#Region "Khai bao them thong tin"
    ''' <summary>
    ''' The 19 fields from here to the end of the region map to ordinals 43 to 61. GetObject reads
    ''' them inside its inner Try, so a shorter result set leaves them at their earlier values.
    ''' </summary>
    Private mvarKhachNN As String
    Private mvarGioiTinh As String
    Private mvarLoaiGiayTo As String
    Private mvarNgheNghiep As String
    Private mvarDanToc As String
    Private mvarTonGiao As String
    Private mvarMucDichLuuTru As String
    Private mvarQuocGia_New As String
    Private mvarTinh As String
    Private mvarHuyen As String
    Private mvarXa As String
    Private mvarSoNhaDuong As String
    Private mvarHanTamTru As Date
    Private mvarGhiChu As String
    Private mvarVietKieu As String
    Private mvarLoaiThiThuc As String
    Private mvarNoiCapThiThiThuc As String
    Private mvarLyDoHetHanTamTru As String
    Private mvarNoiDungLyDoHetHan As String
#End Region

    Public Property KhachNN() As String
        Get
            KhachNN = mvarKhachNN
        End Get
        Set(ByVal Value As String)
            mvarKhachNN = Value
        End Set
    End Property
    Public Property GioiTinh() As String
        Get
            GioiTinh = mvarGioiTinh
        End Get
        Set(ByVal Value As String)
            mvarGioiTinh = Value
        End Set
    End Property
    Public Property LoaiGiayTo() As String
        Get
            LoaiGiayTo = mvarLoaiGiayTo
        End Get
        Set(ByVal Value As String)
            mvarLoaiGiayTo = Value
        End Set
    End Property
    Public Property NgheNghiep() As String
        Get
            NgheNghiep = mvarNgheNghiep
        End Get
        Set(ByVal Value As String)
            mvarNgheNghiep = Value
        End Set
    End Property
    Public Property DanToc() As String
        Get
            DanToc = mvarDanToc
        End Get
        Set(ByVal Value As String)
            mvarDanToc = Value
        End Set
    End Property
    Public Property TonGiao() As String
        Get
            TonGiao = mvarTonGiao
        End Get
        Set(ByVal Value As String)
            mvarTonGiao = Value
        End Set
    End Property
    Public Property MucDichLuuTru() As String
        Get
            MucDichLuuTru = mvarMucDichLuuTru
        End Get
        Set(ByVal Value As String)
            mvarMucDichLuuTru = Value
        End Set
    End Property
    Public Property QuocGia_New() As String
        Get
            QuocGia_New = mvarQuocGia_New
        End Get
        Set(ByVal Value As String)
            mvarQuocGia_New = Value
        End Set
    End Property
    Public Property Tinh() As String
        Get
            Tinh = mvarTinh

        End Get
        Set(ByVal Value As String)
            mvarTinh = Value
        End Set
    End Property
    Public Property Huyen() As String
        Get
            Huyen = mvarHuyen
        End Get
        Set(ByVal Value As String)
            mvarHuyen = Value
        End Set
    End Property
    Public Property Xa() As String
        Get
            Xa = mvarXa
        End Get
        Set(ByVal Value As String)
            mvarXa = Value
        End Set
    End Property
    Public Property SoNhaDuong() As String
        Get
            SoNhaDuong = mvarSoNhaDuong
        End Get
        Set(ByVal Value As String)
            mvarSoNhaDuong = Value
        End Set
    End Property
    Public Property HanTamTru() As Date
        Get
            HanTamTru = mvarHanTamTru
        End Get
        Set(ByVal Value As Date)
            mvarHanTamTru = Value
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
    Public Property VietKieu() As String
        Get
            VietKieu = mvarVietKieu
        End Get
        Set(ByVal Value As String)
            mvarVietKieu = Value
        End Set
    End Property
    Public Property LoaiThiThuc() As String
        Get
            LoaiThiThuc = mvarLoaiThiThuc
        End Get
        Set(ByVal Value As String)
            mvarLoaiThiThuc = Value
        End Set
    End Property
    Public Property NoiCapThiThiThuc() As String
        Get
            NoiCapThiThiThuc = mvarNoiCapThiThiThuc
        End Get
        Set(ByVal Value As String)
            mvarNoiCapThiThiThuc = Value
        End Set
    End Property
    Public Property LyDoHetHanTamTru() As String
        Get
            LyDoHetHanTamTru = mvarLyDoHetHanTamTru
        End Get
        Set(ByVal Value As String)
            mvarLyDoHetHanTamTru = Value
        End Set
    End Property
    Public Property NoiDungLyDoHetHan() As String
        Get
            NoiDungLyDoHetHan = mvarNoiDungLyDoHetHan
        End Get
        Set(ByVal Value As String)
            mvarNoiDungLyDoHetHan = Value
        End Set
    End Property

    Public Property PassportDate() As Date
        Get
            PassportDate = mvarPassportDate
        End Get
        Set(ByVal Value As Date)
            mvarPassportDate = Value
        End Set
    End Property
    Public Property AccountCode() As String
        Get
            AccountCode = mvarAccountCode
        End Get
        Set(ByVal Value As String)
            mvarAccountCode = Value
        End Set
    End Property
    Public Property IDFix() As Integer
        Get
            IDFix = mvarIDFix
        End Get
        Set(ByVal Value As Integer)
            mvarIDFix = Value
        End Set
    End Property
#Region "Define khao lan thu 2 ngay 20/04/2007"
    Public Property Balance() As Double
        Get
            Balance = mvarBalance
        End Get
        Set(ByVal Value As Double)
            mvarBalance = Value
        End Set
    End Property
#End Region
    Public Property BirthDay() As Date
        Get
            BirthDay = mvarBirthDay
        End Get
        Set(ByVal Value As Date)
            mvarBirthDay = Value
        End Set
    End Property
    ''' <summary>
    ''' The company wins when its ID is nonzero. Otherwise the agent's name is returned even if the
    ''' agent ID is 0 too. Unlike the list view column, there is no fallback to Source.
    ''' </summary>
    Public ReadOnly Property AgentCompany() As String
        Get
            If mvarCompany.ID <> 0 Then
                AgentCompany = mvarCompany.Ten
            Else
                AgentCompany = mvarAgent.Ten
            End If
        End Get
    End Property
    ''' <summary>
    ''' GuestName holds the last name: GuestName 'Doe' and FistName 'Jane' give 'Doe, Jane'.
    ''' </summary>
    Public ReadOnly Property FullName() As String
        Get
            ' Both parts are joined as they stand, so two empty names give just ', ' and an empty
            ' first name gives 'Doe, '.
            FullName = mvarGuestName + ", " + mvarFistName
        End Get
    End Property
    ''' <summary>
    ''' Same fields in reverse order: 'Jane, Doe'.
    ''' </summary>
    Public ReadOnly Property FullNameVietNam() As String
        Get
            FullNameVietNam = mvarFistName + ", " + mvarGuestName
        End Get
    End Property

    ''' <summary>
    ''' First name, a space and the last name, with no comma: 'Jane Doe'.
    ''' </summary>
    Public ReadOnly Property FullNameVietNam_PA18() As String
        Get
            ' Two empty names give a single space.
            FullNameVietNam_PA18 = mvarFistName + " " + mvarGuestName
        End Get
    End Property
    ''' <summary>
    ''' Setting ID and then calling Load picks the row to read. Setting it to 0 makes the next Save
    ''' insert a new row instead of updating one.
    ''' </summary>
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
    Public Property GuestName() As String
        Get
            GuestName = mvarGuestName
        End Get
        Set(ByVal Value As String)
            mvarGuestName = Value
        End Set
    End Property
    Public Property FistName() As String
        Get
            FistName = mvarFistName
        End Get
        Set(ByVal Value As String)
            mvarFistName = Value
        End Set
    End Property
    Public Property Titles() As BLData60.BLIndex
        Get
            Titles = mvarTitles
        End Get
        Set(ByVal Value As BLData60.BLIndex)
            mvarTitles = Value
        End Set
    End Property
    Public Property Adress() As String
        Get
            Adress = mvarAdress
        End Get
        Set(ByVal Value As String)
            mvarAdress = Value
        End Set
    End Property
    Public Property Zip() As String
        Get
            Zip = mvarZip
        End Get
        Set(ByVal Value As String)
            mvarZip = Value
        End Set
    End Property
    Public Property City() As String
        Get
            City = mvarCity
        End Get
        Set(ByVal Value As String)
            mvarCity = Value
        End Set
    End Property
    Public Property Profession() As String
        Get
            Profession = mvarProfession
        End Get
        Set(ByVal Value As String)
            mvarProfession = Value
        End Set
    End Property
    Public Property NoOfGuest() As Integer
        Get
            NoOfGuest = mvarNoOfGuest
        End Get
        Set(ByVal Value As Integer)
            mvarNoOfGuest = Value
        End Set
    End Property
    Public Property Phone() As String
        Get
            Phone = mvarPhone
        End Get
        Set(ByVal Value As String)
            mvarPhone = Value
        End Set
    End Property
    Public Property Languages() As BLData60.BLIndex
        Get
            Languages = mvarLanguages
        End Get
        Set(ByVal Value As BLData60.BLIndex)
            mvarLanguages = Value
        End Set
    End Property
    Public Property Country() As BLData60.BLMaTenParent
        Get
            Country = mvarCountry
        End Get
        Set(ByVal Value As BLData60.BLMaTenParent)
            mvarCountry = Value
        End Set
    End Property
    Public Property Nationality() As String
        Get
            Nationality = mvarNationality
        End Get
        Set(ByVal Value As String)
            mvarNationality = Value
        End Set
    End Property
    Public Property Agent() As BL05KhachHang1.BLKhachHang1
        Get
            Agent = mvarAgent
        End Get
        Set(ByVal Value As BL05KhachHang1.BLKhachHang1)
            mvarAgent = Value
        End Set
    End Property

    Public Property Company() As BL05KhachHang1.BLKhachHang1
        Get
            Company = mvarCompany
        End Get
        Set(ByVal Value As BL05KhachHang1.BLKhachHang1)
            mvarCompany = Value
        End Set
    End Property

    Public Property Source() As BLData60.BLMaTenParent
        Get
            Source = mvarSource
        End Get
        Set(ByVal Value As BLData60.BLMaTenParent)
            mvarSource = Value
        End Set
    End Property
    Public Property GroupsGuest() As Integer
        Get
            GroupsGuest = mvarGroupsGuest
        End Get
        Set(ByVal Value As Integer)
            mvarGroupsGuest = Value
        End Set
    End Property
    Public Property PrefLast() As String
        Get
            PrefLast = mvarPrefLast
        End Get
        Set(ByVal Value As String)
            mvarPrefLast = Value
        End Set
    End Property
    Public Property Comments() As String
        Get
            Comments = mvarComments
        End Get
        Set(ByVal Value As String)
            mvarComments = Value
        End Set
    End Property
    Public Property Passport() As String
        Get
            Passport = mvarPassport
        End Get
        Set(ByVal Value As String)
            mvarPassport = Value
        End Set
    End Property
    Public Property VisaNumber() As String
        Get
            VisaNumber = mvarVisaNumber
        End Get
        Set(ByVal Value As String)
            mvarVisaNumber = Value
        End Set
    End Property
    Public Property VisaExpDate() As Date
        Get
            VisaExpDate = mvarVisaExpDate
        End Get
        Set(ByVal Value As Date)
            mvarVisaExpDate = Value
        End Set
    End Property
    Public Property EntryPort() As String
        Get
            EntryPort = mvarEntryPort
        End Get
        Set(ByVal Value As String)
            mvarEntryPort = Value
        End Set
    End Property
    Public Property EntryDate() As Date
        Get
            EntryDate = mvarEntryDate
        End Get
        Set(ByVal Value As Date)
            mvarEntryDate = Value
        End Set
    End Property
    Public Property ADNumber() As String
        Get
            ADNumber = mvarADNumber
        End Get
        Set(ByVal Value As String)
            mvarADNumber = Value
        End Set
    End Property
    Public Property CCNo() As String
        Get
            CCNo = mvarCCNo
        End Get
        Set(ByVal Value As String)
            mvarCCNo = Value
        End Set
    End Property
    Public Property CCExpDate() As Date
        Get
            CCExpDate = mvarCCExpDate
        End Get
        Set(ByVal Value As Date)
            mvarCCExpDate = Value
        End Set
    End Property
    Public Property CCMadeBy() As BLData60.BLIndex
        Get
            CCMadeBy = mvarCCMadeBy
        End Get
        Set(ByVal Value As BLData60.BLIndex)
            mvarCCMadeBy = Value
        End Set
    End Property
    Public Property Deposit() As Double
        Get
            Deposit = mvarDeposit
        End Get
        Set(ByVal Value As Double)
            mvarDeposit = Value
        End Set
    End Property
    Public Property TaxCode() As String
        Get
            TaxCode = mvarTaxCode
        End Get
        Set(ByVal Value As String)
            mvarTaxCode = Value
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

    Public Property TGTN() As Date
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property

    Public Property GuestType() As BLData60.BLIndex
        Get
            GuestType = mvarGuestType
        End Get
        Set(ByVal Value As BLData60.BLIndex)
            mvarGuestType = Value
        End Set
    End Property
    ''' <summary>
    ''' Fills this object from the first row of a reader made by one of the Load procedures, then
    ''' loads each lookup object by its ID. Errors are shown in a message box and never reach the
    ''' caller.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlClient.SqlDataReader) As Boolean
        Try
            ' Ordinals are fixed: column 0 must be ID, 1 Parent, and so on up to 62, in the order
            ' each Load procedure selects them. IIf evaluates both branches, so GetValue is called
            ' even on NULL, and the chosen value is then converted to the field type. When no row
            ' is read, the reader is closed and False is returned.
            If myReader.Read Then
                ' The row's own ID replaces mvarID. This matters for LoadGUID and LoadParentGUID,
                ' where the ID was not the key, so a later Save updates that row.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarGuestName = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarFistName = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                ' Only the lookup's ID is set here. Its name and other fields keep their old
                ' values until the Load calls that run after the reader closes.
                mvarTitles.ID = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarAdress = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarZip = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarCity = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarProfession = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                mvarNoOfGuest = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarPhone = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarLanguages.ID = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                mvarCountry.ID = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarNationality = IIf(myReader.IsDBNull(13), "", myReader.GetValue(13))
                mvarAgent.ID = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarCompany.ID = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
                mvarSource.ID = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
                mvarGroupsGuest = IIf(myReader.IsDBNull(17), 0, myReader.GetValue(17))
                mvarPrefLast = IIf(myReader.IsDBNull(18), "", myReader.GetValue(18))
                mvarComments = IIf(myReader.IsDBNull(19), "", myReader.GetValue(19))
                mvarPassport = IIf(myReader.IsDBNull(20), "", myReader.GetValue(20))
                mvarVisaNumber = IIf(myReader.IsDBNull(21), "", myReader.GetValue(21))
                ' A NULL date becomes 1/1/1900, the same value the constructors use, so callers
                ' test for that date to tell an unset date.
                mvarVisaExpDate = IIf(myReader.IsDBNull(22), #1/1/1900#, myReader.GetValue(22))
                mvarEntryPort = IIf(myReader.IsDBNull(23), "", myReader.GetValue(23))
                mvarEntryDate = IIf(myReader.IsDBNull(24), #1/1/1900#, myReader.GetValue(24))
                mvarADNumber = IIf(myReader.IsDBNull(25), "", myReader.GetValue(25))
                mvarCCNo = IIf(myReader.IsDBNull(26), "", myReader.GetValue(26))
                mvarCCExpDate = IIf(myReader.IsDBNull(27), #1/1/1900#, myReader.GetValue(27))
                mvarCCMadeBy.ID = IIf(myReader.IsDBNull(28), 0, myReader.GetValue(28))
                mvarDeposit = IIf(myReader.IsDBNull(29), 0, myReader.GetValue(29))
                mvarTaxCode = IIf(myReader.IsDBNull(30), "", myReader.GetValue(30))
                mvarFlagType = IIf(myReader.IsDBNull(31), 0, myReader.GetValue(31))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(32), 0, myReader.GetValue(32))
                mvarCapDo = IIf(myReader.IsDBNull(33), 0, myReader.GetValue(33))
                mvarTGTN = IIf(myReader.IsDBNull(34), #1/1/1900#, myReader.GetValue(34))
                mvarGuestType.ID = IIf(myReader.IsDBNull(35), 0, myReader.GetValue(35))
                mvarBirthDay = IIf(myReader.IsDBNull(36), #1/1/1900#, myReader.GetValue(36))
#Region "Define khoa lan thu 2 ngay 20/04/2007"
                mvarBalance = IIf(myReader.IsDBNull(37), 0, myReader.GetValue(37))
#End Region
                mvarIDFix = IIf(myReader.IsDBNull(38), 0, myReader.GetValue(38))
                ' Columns 39 to 62 are read inside their own Try. If the result set ends early,
                ' the first missing ordinal throws, the later fields keep their earlier values,
                ' and loading goes on with the lookups instead of stopping.
                Try
                    ' Guid.Empty on NULL lets the next Save give a row that never had a GUID a new
                    ' one.
                    mvarGUID = IIf(myReader.IsDBNull(39), Guid.Empty, myReader.GetValue(39))
                    mvarParentGUID = IIf(myReader.IsDBNull(40), Guid.Empty, myReader.GetValue(40))
                    mvarAccountCode = IIf(myReader.IsDBNull(41), "", myReader.GetValue(41))
                    mvarPassportDate = IIf(myReader.IsDBNull(42), #1/1/1900#, myReader.GetValue(42))
                    mvarKhachNN = IIf(myReader.IsDBNull(43), "", myReader.GetValue(43))
                    mvarGioiTinh = IIf(myReader.IsDBNull(44), "", myReader.GetValue(44))
                    mvarLoaiGiayTo = IIf(myReader.IsDBNull(45), "", myReader.GetValue(45))
                    mvarNgheNghiep = IIf(myReader.IsDBNull(46), "", myReader.GetValue(46))
                    mvarDanToc = IIf(myReader.IsDBNull(47), "", myReader.GetValue(47))
                    mvarTonGiao = IIf(myReader.IsDBNull(48), "", myReader.GetValue(48))
                    mvarMucDichLuuTru = IIf(myReader.IsDBNull(49), "", myReader.GetValue(49))
                    mvarQuocGia_New = IIf(myReader.IsDBNull(50), "", myReader.GetValue(50))
                    mvarTinh = IIf(myReader.IsDBNull(51), "", myReader.GetValue(51))
                    mvarHuyen = IIf(myReader.IsDBNull(52), "", myReader.GetValue(52))
                    mvarXa = IIf(myReader.IsDBNull(53), "", myReader.GetValue(53))
                    mvarSoNhaDuong = IIf(myReader.IsDBNull(54), "", myReader.GetValue(54))
                    mvarHanTamTru = IIf(myReader.IsDBNull(55), #1/1/1900#, myReader.GetValue(55))
                    mvarGhiChu = IIf(myReader.IsDBNull(56), "", myReader.GetValue(56))
                    mvarVietKieu = IIf(myReader.IsDBNull(57), "", myReader.GetValue(57))
                    mvarLoaiThiThuc = IIf(myReader.IsDBNull(58), "", myReader.GetValue(58))
                    mvarNoiCapThiThiThuc = IIf(myReader.IsDBNull(59), "", myReader.GetValue(59))
                    mvarLyDoHetHanTamTru = IIf(myReader.IsDBNull(60), "", myReader.GetValue(60))
                    mvarNoiDungLyDoHetHan = IIf(myReader.IsDBNull(61), "", myReader.GetValue(61))
                    mvarVisaDate = IIf(myReader.IsDBNull(62), #1/1/1900#, myReader.GetValue(62))

                Catch ex As Exception

                End Try

            Else
                ' When no row matched, no field has been assigned yet, so the object still holds
                ' whatever it held before the call.
                myReader.Close()
                Return False
            End If
            ' The reader is closed before the lookup objects load. They run their own commands on
            ' DBWork, and a SqlConnection without multiple active result sets allows only one open
            ' reader at a time.
            myReader.Close()

            ' Each lookup uses this object's connection and IO method before its Load, so every
            ' read goes over the same DBWork. The Boolean each Load returns is not used, and
            ' GetObject returns True once the last one finishes.
            mvarTitles.DBWork = DBWork
            mvarTitles.DataIOMethod = DataIOMethod
            mvarTitles.Load()

            mvarLanguages.DBWork = DBWork
            mvarLanguages.DataIOMethod = DataIOMethod
            mvarLanguages.Load()

            mvarCountry.DBWork = DBWork
            mvarCountry.DataIOMethod = DataIOMethod
            mvarCountry.Load()

            ' Agent and Company each run their Load even when their ID is 0. What that gives
            ' depends on the lookup class.
            mvarAgent.DBWork = DBWork
            mvarAgent.DataIOMethod = DataIOMethod
            mvarAgent.Load()
            mvarCompany.DBWork = DBWork
            mvarCompany.DataIOMethod = DataIOMethod
            mvarCompany.Load()

            mvarSource.DBWork = DBWork
            mvarSource.DataIOMethod = DataIOMethod
            mvarSource.Load()

            mvarCCMadeBy.DBWork = DBWork
            mvarCCMadeBy.DataIOMethod = DataIOMethod
            mvarCCMadeBy.Load()

            ' NguoiDung is loaded here by ID, and Save later hands this same object to the action
            ' record.
            mvarNguoiDung.DBWork = DBWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load()

            mvarGuestType.DBWork = DBWork
            mvarGuestType.DataIOMethod = DataIOMethod
            mvarGuestType.Load()
            Return True
        Catch Exp As System.Exception
            ' The reader may already be closed when the error comes from a lookup Load, so this
            ' checks first. GetObject then returns its default, False, which makes the calling
            ' Load method return False.
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' mvarID must be set first. Returns False if no row matched or GetObject failed.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim strSQL As String
        Dim cmdTemp As New SqlClient.SqlCommand
        Try
            ' With the default table name this runs DATA_FOGuest_Load.
            strSQL = TableName + "_Load"
            cmdTemp.CommandText = strSQL
            cmdTemp.Connection = DBWork
            cmdTemp.Parameters.AddWithValue("@mvarID", mvarID)
            cmdTemp.CommandType = CommandType.StoredProcedure
            ' GetObject closes this reader on each of its own paths: no row, success, and error.
            Dim myReader As SqlClient.SqlDataReader = cmdTemp.ExecuteReader()
            ' False here covers both no matching row and an error that GetObject has already
            ' shown.
            If Not GetObject(myReader) Then Return False
            cmdTemp = Nothing
            Return True
        Catch Exp As System.Exception
            Load = False
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same as Load, but keyed by GUID, which must be set first.
    ''' </summary>
    Public Function LoadGUID() As Boolean
        Dim strSQL As String
        Dim cmdTemp As New SqlClient.SqlCommand
        Try
            strSQL = TableName + "_Load_GUID"
            cmdTemp.CommandText = strSQL
            cmdTemp.Connection = DBWork
            cmdTemp.Parameters.AddWithValue("@mvarGUID", mvarGUID)
            cmdTemp.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = cmdTemp.ExecuteReader()
            ' On success every field, ID included, comes from the matched row, so a Save right
            ' after this updates that row.
            If Not GetObject(myReader) Then Return False
            cmdTemp = Nothing
            Return True
        Catch Exp As System.Exception
            LoadGUID = False
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Keyed by ParentGUID. If several rows share it, only the first row returned is read.
    ''' </summary>
    Public Function LoadParentGUID() As Boolean
        Dim strSQL As String
        Dim cmdTemp As New SqlClient.SqlCommand
        Try
            strSQL = TableName + "_Load_ParentGUID"
            cmdTemp.CommandText = strSQL
            cmdTemp.Connection = DBWork
            cmdTemp.Parameters.AddWithValue("@mvarParentGUID", mvarParentGUID)
            cmdTemp.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = cmdTemp.ExecuteReader()
            ' When several rows share the ParentGUID, which one comes first depends on the
            ' procedure's ordering.
            If Not GetObject(myReader) Then Return False
            cmdTemp = Nothing
            Return True
        Catch Exp As System.Exception
            LoadParentGUID = False
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Inserts or updates the row, passing every field as a parameter whose name must match the
    ''' stored procedures. Exceptions while the parameters are built are not caught here. If the
    ''' command fails, the message is shown and False is returned.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim cmdTemp As New SqlClient.SqlCommand
        ' False by default, so it stays False on the insert path and picks the insert action type
        ' later.
        Dim UpdateRecord As Boolean
        ' ID 0 marks a new record: the _Insert procedure returns the new key through the output
        ' parameter @mvarID. Any other ID updates that row through _Update.
        If mvarID = 0 Then
            cmdTemp.CommandText = TableName + "_Insert"
            cmdTemp.Parameters.AddWithValue("@mvarID", mvarID)
            cmdTemp.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            UpdateRecord = True
            cmdTemp.Parameters.AddWithValue("@mvarID", mvarID)
            cmdTemp.CommandText = TableName + "_Update"
        End If
        cmdTemp.Connection = DBWork
        cmdTemp.CommandType = CommandType.StoredProcedure

        ' SqlClient binds stored procedure parameters by name, so the order of these calls does
        ' not matter, but each name has to match a parameter of the procedure.
        cmdTemp.Parameters.AddWithValue("@mvarParent", mvarParent)
        cmdTemp.Parameters.AddWithValue("@mvarGuestName", mvarGuestName)
        cmdTemp.Parameters.AddWithValue("@mvarFistName", mvarFistName)
        ' Lookups are saved by ID only; their names are never written back.
        cmdTemp.Parameters.AddWithValue("@mvarTitles", mvarTitles.ID)
        cmdTemp.Parameters.AddWithValue("@mvarAdress", mvarAdress)
        cmdTemp.Parameters.AddWithValue("@mvarZip", mvarZip)
        cmdTemp.Parameters.AddWithValue("@mvarCity", mvarCity)
        cmdTemp.Parameters.AddWithValue("@mvarProfession", mvarProfession)
        cmdTemp.Parameters.AddWithValue("@mvarNoOfGuest", mvarNoOfGuest)
        cmdTemp.Parameters.AddWithValue("@mvarPhone", mvarPhone)
        cmdTemp.Parameters.AddWithValue("@mvarLanguages", mvarLanguages.ID)
        cmdTemp.Parameters.AddWithValue("@mvarCountry", mvarCountry.ID)
        cmdTemp.Parameters.AddWithValue("@mvarNationality", mvarNationality)
        cmdTemp.Parameters.AddWithValue("@mvarAgent", mvarAgent.ID)
        cmdTemp.Parameters.AddWithValue("@mvarCompany", mvarCompany.ID)
        cmdTemp.Parameters.AddWithValue("@mvarSource", mvarSource.ID)
        cmdTemp.Parameters.AddWithValue("@mvarGroupsGuest", mvarGroupsGuest)
        cmdTemp.Parameters.AddWithValue("@mvarPrefLast", mvarPrefLast)
        cmdTemp.Parameters.AddWithValue("@mvarComments", mvarComments)
        cmdTemp.Parameters.AddWithValue("@mvarPassport", mvarPassport)
        cmdTemp.Parameters.AddWithValue("@mvarVisaNumber", mvarVisaNumber)
        ' A date left at 1/1/1900 is sent as that date, not as NULL, so the stored row keeps the
        ' same marker GetObject reads back.
        cmdTemp.Parameters.AddWithValue("@mvarVisaExpDate", mvarVisaExpDate)
        cmdTemp.Parameters.AddWithValue("@mvarEntryPort", mvarEntryPort)
        cmdTemp.Parameters.AddWithValue("@mvarEntryDate", mvarEntryDate)
        cmdTemp.Parameters.AddWithValue("@mvarADNumber", mvarADNumber)
        cmdTemp.Parameters.AddWithValue("@mvarCCNo", mvarCCNo)
        cmdTemp.Parameters.AddWithValue("@mvarCCExpDate", mvarCCExpDate)
        cmdTemp.Parameters.AddWithValue("@mvarCCMadeBy", mvarCCMadeBy.ID)
        cmdTemp.Parameters.AddWithValue("@mvarDeposit", mvarDeposit)
        cmdTemp.Parameters.AddWithValue("@mvarTaxCode", mvarTaxCode)
        cmdTemp.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        cmdTemp.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        cmdTemp.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)

        ' Stays before the @mvarTGTN parameter is added. AddWithValue takes the value at the
        ' moment it is called, so whatever GetServeDate leaves in mvarTGTN is what gets saved.
        DalneRen.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)

        cmdTemp.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)

        cmdTemp.Parameters.AddWithValue("@mvarGuestType", mvarGuestType.ID)
        cmdTemp.Parameters.AddWithValue("@mvarBirthDay", mvarBirthDay)
#Region "Define khoa lan thu 2 ngay 20/04/2007"
        cmdTemp.Parameters.AddWithValue("@mvarBalance", mvarBalance)
#End Region
        cmdTemp.Parameters.AddWithValue("@mvarIDFix", mvarIDFix)
        ' Empty GUIDs are filled before saving, so every saved row has both keys set. A guest with
        ' no parent gets a fresh ParentGUID that differs from its own GUID. The new values stay on
        ' the object even if the command below fails.
        If mvarGUID = Guid.Empty Then mvarGUID = Guid.NewGuid
        If mvarParentGUID = Guid.Empty Then mvarParentGUID = Guid.NewGuid
        ' These are sent after the fill above, so the procedure always receives nonempty GUIDs.
        cmdTemp.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        cmdTemp.Parameters.AddWithValue("@mvarParentGUID", mvarParentGUID)
        cmdTemp.Parameters.AddWithValue("@mvarAccountCode", mvarAccountCode)
        cmdTemp.Parameters.AddWithValue("@mvarPassportDate", mvarPassportDate)
        cmdTemp.Parameters.AddWithValue("@mvarKhachNN", mvarKhachNN)
        cmdTemp.Parameters.AddWithValue("@mvarGioiTinh", mvarGioiTinh)
        cmdTemp.Parameters.AddWithValue("@mvarLoaiGiayTo", mvarLoaiGiayTo)
        cmdTemp.Parameters.AddWithValue("@mvarNgheNghiep", mvarNgheNghiep)
        cmdTemp.Parameters.AddWithValue("@mvarDanToc", mvarDanToc)
        cmdTemp.Parameters.AddWithValue("@mvarTonGiao", mvarTonGiao)
        cmdTemp.Parameters.AddWithValue("@mvarMucDichLuuTru", mvarMucDichLuuTru)
        cmdTemp.Parameters.AddWithValue("@mvarQuocGia_New", mvarQuocGia_New)
        cmdTemp.Parameters.AddWithValue("@mvarTinh", mvarTinh)
        cmdTemp.Parameters.AddWithValue("@mvarHuyen", mvarHuyen)
        cmdTemp.Parameters.AddWithValue("@mvarXa", mvarXa)
        cmdTemp.Parameters.AddWithValue("@mvarSoNhaDuong", mvarSoNhaDuong)
        cmdTemp.Parameters.AddWithValue("@mvarHanTamTru", mvarHanTamTru)
        cmdTemp.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        cmdTemp.Parameters.AddWithValue("@mvarVietKieu", mvarVietKieu)
        cmdTemp.Parameters.AddWithValue("@mvarLoaiThiThuc", mvarLoaiThiThuc)
        cmdTemp.Parameters.AddWithValue("@mvarNoiCapThiThiThuc", mvarNoiCapThiThiThuc)
        cmdTemp.Parameters.AddWithValue("@mvarLyDoHetHanTamTru", mvarLyDoHetHanTamTru)
        cmdTemp.Parameters.AddWithValue("@mvarNoiDungLyDoHetHan", mvarNoiDungLyDoHetHan)
        cmdTemp.Parameters.AddWithValue("@mvarVisaDate", mvarVisaDate)
        Try
            ' On the insert path the procedure fills @mvarID. An update returns no key, and mvarID
            ' stays as it was.
            cmdTemp.ExecuteNonQuery()

            ' Read back before logging, so the action record carries the new key and not 0.
            If mvarID = 0 Then
                ' Value comes back as Object and is converted to Integer on assignment.
                mvarID = cmdTemp.Parameters("@mvarID").Value
            End If

#Region "Ghi lai lich su noi dung thay doi"
            ' Only reached after the insert or update succeeded. UpdateRecord tells the two apart
            ' for the action type.
            If mvarIsSpyAction Then
                Dim NewAction As New DalneRen.BSTheoDoiHanhDong
                NewAction.DBWork = DBWork
                NewAction.DataIOMethod = DataIOMethod
                ' The guest's NguoiDung object is the user the action is recorded under, so it
                ' should be loaded before Save.
                NewAction.Parent = mvarNguoiDung
                ' ObjectID ties the record to this guest's ID, and TableID to the guest table
                ' constant, so both are needed to find the row the action refers to.
                NewAction.ObjectID = mvarID
                If UpdateRecord Then
                    NewAction.ActionID = PRINOVO.BSDMUC_HanhDong.enmUpdate
                Else
                    NewAction.ActionID = PRINOVO.BSDMUC_HanhDong.enmInsert
                End If
                NewAction.TableID = PRINOVO.BS_TABLE_INDEX.ConstHoanGuest
                ' The action time also comes from the server, like TGTN above, so it does not
                ' depend on the client clock.
                DalneRen.BSHSubFunctions.GetServeDate(NewAction.NgayThang, DBWork)
                ' Its result is not used: Save returns True once the guest row is written and this
                ' call returns.
                NewAction.Save()
            End If
#End Region

            Return True
        Catch Exp As System.Exception
            ' If anything in the logging step throws, the guest row has already been written but
            ' Save still shows the message and returns False.
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        cmdTemp = Nothing
    End Function
    ''' <summary>
    ''' Every string starts empty and every date at 1/1/1900, the same values GetObject uses for
    ''' NULL, so a new object and a row full of NULLs look alike. The lookup objects are created
    ''' here because GetObject, Save and the list views read their ID and Ten without checking for
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Incremented before mvarCountMe takes it, so the count starts at 1.
        mintCount += 1
        mvarAccountCode = ""
        mvarPassportDate = #1/1/1900#
        mvarCountMe = mintCount
        mvarGUID = Guid.Empty
        mvarParentGUID = Guid.Empty
        mvarAccountCode = ""
        mvarGuestName = ""
        mvarFistName = ""
        ' The mLib constant passed to each lookup picks the table it reads from; Agent and Company
        ' share TABLE_KhachHang.
        mvarTitles = New BLData60.BLIndex(mLib.TABLE_GuestTitle)
        mvarAdress = ""
        mvarZip = ""
        mvarCity = ""
        mvarProfession = ""
        mvarPhone = ""
        mvarLanguages = New BLData60.BLIndex(mLib.TABLE_GuestLanguages)
        mvarCountry = New BLData60.BLMaTenParent(mLib.TABLE_CHQuocGia)
        mvarNationality = ""
        mvarAgent = New BL05KhachHang1.BLKhachHang1(mLib.TABLE_KhachHang)
        mvarCompany = New BL05KhachHang1.BLKhachHang1(mLib.TABLE_KhachHang)
        mvarSource = New BLData60.BLMaTenParent(mLib.TABLE_GuestSource)
        mvarPrefLast = ""
        mvarComments = ""
        mvarPassport = ""
        mvarVisaNumber = ""
        mvarEntryPort = ""
        mvarADNumber = ""
        mvarCCNo = ""
        mvarCCMadeBy = New BLData60.BLIndex(mLib.TABLE_CCMadeBy)
        mvarTaxCode = ""
        ' Created without a table argument, unlike the other lookups.
        mvarNguoiDung = New PRINOVO.BSNguoiDung
        mvarGuestType = New BLData60.BLIndex(mLib.TABLE_GuestType)
        mvarVisaExpDate = #1/1/1900#
        mvarEntryDate = #1/1/1900#
        mvarCCExpDate = #1/1/1900#
        mvarBirthDay = #1/1/1900#
        mvarAccountCode = ""
        mvarPassportDate = #1/1/1900#
        mvarKhachNN = ""
        mvarGioiTinh = ""
        mvarLoaiGiayTo = ""
        mvarNgheNghiep = ""
        mvarDanToc = ""
        mvarTonGiao = ""
        mvarMucDichLuuTru = ""
        mvarQuocGia_New = ""
        mvarTinh = ""
        mvarHuyen = ""
        mvarXa = ""
        mvarSoNhaDuong = ""
        mvarHanTamTru = #1/1/1900#
        mvarGhiChu = ""
        mvarVietKieu = ""
        mvarLoaiThiThuc = ""
        mvarNoiCapThiThiThuc = ""
        mvarLyDoHetHanTamTru = ""
        mvarNoiDungLyDoHetHan = ""
        mvarVisaDate = #1/1/1900#

        ' Assigned after MyBase.New, so this is the value every procedure name in this class is
        ' built from.
        TableName = "DATA_FOGuest"
    End Sub
    ''' <summary>
    ''' Repeats the parameterless constructor step by step and differs only in TableName, which ends
    ''' up as Table. Any change to the defaults has to be made in both constructors.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mintCount += 1
        mvarAccountCode = ""
        mvarPassportDate = #1/1/1900#
        mvarCountMe = mintCount
        mvarGUID = Guid.Empty
        mvarParentGUID = Guid.Empty
        mvarAccountCode = ""
        mvarGuestName = ""
        mvarFistName = ""
        mvarTitles = New BLData60.BLIndex(mLib.TABLE_GuestTitle)
        mvarAdress = ""
        mvarZip = ""
        mvarCity = ""
        mvarProfession = ""
        mvarPhone = ""
        mvarLanguages = New BLData60.BLIndex(mLib.TABLE_GuestLanguages)
        mvarCountry = New BLData60.BLMaTenParent(mLib.TABLE_CHQuocGia)
        mvarNationality = ""
        mvarAgent = New BL05KhachHang1.BLKhachHang1(mLib.TABLE_KhachHang)
        mvarCompany = New BL05KhachHang1.BLKhachHang1(mLib.TABLE_KhachHang)
        mvarSource = New BLData60.BLMaTenParent(mLib.TABLE_GuestSource)
        mvarPrefLast = ""
        mvarComments = ""
        mvarPassport = ""
        mvarVisaNumber = ""
        mvarEntryPort = ""
        mvarADNumber = ""
        mvarCCNo = ""
        mvarCCMadeBy = New BLData60.BLIndex(mLib.TABLE_CCMadeBy)
        mvarTaxCode = ""
        mvarNguoiDung = New PRINOVO.BSNguoiDung
        mvarGuestType = New BLData60.BLIndex(mLib.TABLE_GuestType)
        mvarVisaExpDate = #1/1/1900#
        mvarEntryDate = #1/1/1900#
        mvarCCExpDate = #1/1/1900#
        mvarBirthDay = #1/1/1900#
        mvarAccountCode = ""
        mvarPassportDate = #1/1/1900#

        mvarKhachNN = ""
        mvarGioiTinh = ""
        mvarLoaiGiayTo = ""
        mvarNgheNghiep = ""
        mvarDanToc = ""
        mvarTonGiao = ""
        mvarMucDichLuuTru = ""
        mvarQuocGia_New = ""
        mvarTinh = ""
        mvarHuyen = ""
        mvarXa = ""
        mvarSoNhaDuong = ""
        mvarHanTamTru = #1/1/1900#
        mvarGhiChu = ""
        mvarVietKieu = ""
        mvarLoaiThiThuc = ""
        mvarNoiCapThiThiThuc = ""
        mvarLyDoHetHanTamTru = ""
        mvarNoiDungLyDoHetHan = ""
        mvarVisaDate = #1/1/1900#
        TableName = "DATA_FOGuest"
        ' Replaces the default table name, so every procedure built from TableName uses Table as
        ' its prefix; for example, Table 'X' calls X_Load and X_Insert. UpdaIDFix, GetmaxIDFix,
        ' UpdateLastName, GetZipEMail and both ScanPassport methods keep naming DATA_FOGuest.
        TableName = Table
    End Sub
    ''' <summary>
    ''' Given a ListView, adds a new row. Given a ListViewItem, refills that item in place, and the
    ''' item must already have enough subitems. Tag holds this object so the row leads back to it.
    ''' Only lists with 1 to 4 columns get text; any other column count only sets Tag.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Try
            Dim Lvi As ListViewItem
            Dim Lvw As ListView
            Dim I As Integer
            ' Lv is an Object, so both a ListView and a ListViewItem can be passed. Any other type
            ' fails at Lvi = Lv, and the Catch shows the message and returns False.
            If TypeOf Lv Is ListView Then
                Lvw = Lv
                ' The item starts with empty text, and the Select below fills it.
                Lvi = Lvw.Items.Add("")
                ' Adds one subitem per column on top of the item's own first subitem; for example,
                ' 4 columns give 5 subitems.
                For I = 1 To Lvw.Columns.Count
                    Lvi.SubItems.Add("")
                Next
            Else
                ' An item that is not yet in a ListView has Nothing as its ListView, so reading
                ' Columns below throws and False is returned.
                Lvi = Lv
                Lvw = Lvi.ListView
            End If
            With Lvi
                .Tag = Me
                ' For example, with 4 columns the row shows the last name, the first name, the
                ' company, agent or source name, and the guest type name.
                Select Case Lvw.Columns.Count
                    Case 1
                        .Text = mvarGuestName
                    Case 2
                        .Text = mvarGuestName
                        .SubItems(1).Text = mvarFistName
                    Case 3
                        .Text = mvarGuestName
                        .SubItems(1).Text = mvarFistName
                        ' The third column shows the company, else the agent, else the source
                        ' name. An ID of 0 means not set.
                        If mvarCompany.ID <> 0 Then
                            .SubItems(2).Text = mvarCompany.Ten
                        Else
                            If mvarAgent.ID <> 0 Then
                                .SubItems(2).Text = mvarAgent.Ten
                            Else
                                ' Reached when both the Company and the Agent ID are 0; the source
                                ' name is shown even if Source's ID is also 0.
                                .SubItems(2).Text = mvarSource.Ten
                            End If
                        End If
                    Case 4
                        .Text = mvarGuestName
                        .SubItems(1).Text = mvarFistName
                        If mvarCompany.ID <> 0 Then
                            .SubItems(2).Text = mvarCompany.Ten
                        Else
                            If mvarAgent.ID <> 0 Then
                                .SubItems(2).Text = mvarAgent.Ten
                            Else
                                .SubItems(2).Text = mvarSource.Ten
                            End If
                        End If
                        ' GuestType.Ten is filled by the lookup's Load, so an object that was
                        ' never loaded shows whatever that lookup holds.
                        .SubItems(3).Text = mvarGuestType.Ten
                End Select
            End With
            ' Clearing the local references leaves the row in the list untouched.
            Lvi = Nothing
            Lvw = Nothing
            Return True
        Catch Exp As System.Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fills the row the same way as the other overload, but for the existing row at index nPos. An
    ''' index outside the list raises an error, shows the message and returns False.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            Dim Lvi As ListViewItem
            Dim Lvw As ListView
            If TypeOf Lv Is ListView Then
                Lvw = Lv
                ' Items is zero-based, so nPos 0 is the first row, and nPos equal to the item
                ' count is already outside the list.
                Lvi = Lvw.Items(nPos)
            Else
                ' A ListViewItem is used as it is, and nPos is ignored.
                Lvi = Lv
                Lvw = Lvi.ListView
            End If
            With Lvi
                .Tag = Me
                Select Case Lvw.Columns.Count
                    Case 1
                        .Text = mvarGuestName
                    Case 2
                        .Text = mvarGuestName
                        .SubItems(1).Text = mvarFistName
                    Case 3
                        .Text = mvarGuestName
                        .SubItems(1).Text = mvarFistName
                        If mvarCompany.ID <> 0 Then
                            .SubItems(2).Text = mvarCompany.Ten
                        Else
                            If mvarAgent.ID <> 0 Then
                                .SubItems(2).Text = mvarAgent.Ten
                            Else
                                .SubItems(2).Text = mvarSource.Ten
                            End If
                        End If
                    Case 4
                        .Text = mvarGuestName
                        .SubItems(1).Text = mvarFistName
                        If mvarCompany.ID <> 0 Then
                            .SubItems(2).Text = mvarCompany.Ten
                        Else
                            If mvarAgent.ID <> 0 Then
                                .SubItems(2).Text = mvarAgent.Ten
                            Else
                                .SubItems(2).Text = mvarSource.Ten
                            End If
                        End If
                        .SubItems(3).Text = mvarGuestType.Ten
                End Select
            End With
            Lvi = Nothing
            Lvw = Nothing
            Return True
        Catch Exp As System.Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns a shallow copy with ID 0 and, when IsSave is True, saves it as a new row; IsAccess
    ''' picks the Save overload that takes a Boolean. MemberwiseClone copies references, so the copy
    ''' shares every lookup object with this one, and setting the copy's Agent.ID also changes the
    ''' original's. GUID and ParentGUID are copied as well, so a saved copy has the same GUIDs
    ''' unless they are reset to Guid.Empty before saving.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BFOGuest
        Try
            Copy = New BFOGuest
            Copy = CType(Me.MemberwiseClone(), BFOGuest)
            ' With ID 0, Save takes the insert path and the copy gets its own key back through
            ' @mvarID.
            Copy.ID = 0
            If IsSave Then
                If Not IsAccess Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch Exp As System.Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' An unsaved record (ID 0) counts as deleted without touching the database. A failed command
    ''' shows the message and returns False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim cmdTemp As New SqlClient.SqlCommand
        If mvarID = 0 Then
            Delete = True
            Exit Function
        End If
        cmdTemp = New SqlClient.SqlCommand
        ' With the default table name this runs DATA_FOGuest_Delete, keyed by ID alone.
        cmdTemp.CommandText = TableName + "_Delete"
        cmdTemp.Connection = DBWork
        cmdTemp.CommandType = CommandType.StoredProcedure

        cmdTemp.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            cmdTemp.ExecuteNonQuery()
            ' On failure the message is shown and the function returns its default, False. The
            ' in-memory fields, ID included, are left as they were after either outcome.
            Return True
        Catch Exp As System.Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmdTemp = Nothing
    End Function
    ''' <summary>
    ''' Same as Delete, but run on ACCWork through OleDb, which binds parameters by position rather
    ''' than by name.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim cmdTemp As New OleDb.OleDbCommand
        If mvarID = 0 Then
            Delete = True
            Exit Function
        End If
        cmdTemp = New OleDb.OleDbCommand
        cmdTemp.CommandText = TableName + "_Delete"
        ' ACCWork is a separate connection from DBWork, so this removes the row only from the
        ' database that ACCWork is connected to.
        cmdTemp.Connection = ACCWork
        cmdTemp.CommandType = CommandType.StoredProcedure

        cmdTemp.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            cmdTemp.ExecuteNonQuery()
            Return True
        Catch Exp As System.Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        cmdTemp = Nothing
    End Function
    ''' <summary>
    ''' Removes every row whose Parent equals this object's Parent, not only this record.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim cmdTemp As New SqlClient.SqlCommand
        ' The rows removed include this one. With Parent 0, nothing is sent and True is returned.
        If mvarParent = 0 Then
            DeleteByParent = True
            Exit Function
        End If
        cmdTemp = New SqlClient.SqlCommand
        cmdTemp.CommandText = TableName + "_Delete_ByParent"
        cmdTemp.Connection = DBWork
        cmdTemp.CommandType = CommandType.StoredProcedure

        cmdTemp.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            cmdTemp.ExecuteNonQuery()
            Return True
        Catch Exp As System.Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmdTemp = Nothing
    End Function
    ''' <summary>
    ''' OleDb counterpart of DeleteByParent, run on ACCWork.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim cmdTemp As New OleDb.OleDbCommand
        If mvarParent = 0 Then
            DeleteByParent = True
            Exit Function
        End If
        cmdTemp = New OleDb.OleDbCommand
        cmdTemp.CommandText = TableName + "_Delete_ByParent"
        ' Runs on ACCWork, so only rows in that database are removed.
        cmdTemp.Connection = ACCWork
        cmdTemp.CommandType = CommandType.StoredProcedure

        cmdTemp.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            cmdTemp.ExecuteNonQuery()
            DeleteByParent = True
        Catch Exp As System.Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try
        cmdTemp = Nothing
    End Function
    ''' <summary>
    ''' Writes only the group number for this ID. mvarGroupsGuest keeps its old value, unlike the
    ''' in-memory balance in UpdateBalance.
    ''' </summary>
    Public Function UpdateGroupsGuest(ByRef GroupsGuest As Integer) As Boolean
        ' The commands are built outside the Try. True is returned only after the procedure runs,
        ' and False, the default, is returned after an error message.
        Dim cmdTemp As New SqlClient.SqlCommand
        cmdTemp.Parameters.AddWithValue("@mvarID", mvarID)
        cmdTemp.Parameters.AddWithValue("@mvarGroupsGuest", GroupsGuest)
        cmdTemp.CommandText = TableName + "_UpdateGroupsGuest"
        cmdTemp.Connection = DBWork
        cmdTemp.CommandType = CommandType.StoredProcedure
        Try
            cmdTemp.ExecuteNonQuery()
            Return True
        Catch Exp As System.Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmdTemp = Nothing
    End Function
    ''' <summary>
    ''' Highest group number in use. Returns 0 when the column holds no value, when no row comes
    ''' back, or after an error.
    ''' </summary>
    Public Function GetMaxGroupsGuest() As Integer
        Dim strSQL As String
        Dim cmdTemp As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Try
            strSQL = TableName + "_GetMaxGroupsGuest"
            cmdTemp.CommandText = strSQL
            cmdTemp.Connection = DBWork
            cmdTemp.CommandType = CommandType.StoredProcedure
            myReader = cmdTemp.ExecuteReader()
            If myReader.Read Then
                ' The IIf result is converted to Integer when it is assigned to the function's
                ' return value.
                GetMaxGroupsGuest = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
            End If
            myReader.Close()
            myReader = Nothing
            cmdTemp = Nothing
        Catch Exp As System.Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Next group number is the highest in use plus one; for example, 41 gives 42, and a NULL
    ''' maximum gives 1. It is stored in GroupsGuest only in memory, and Save or UpdateGroupsGuest
    ''' writes it to the database. If no row comes back, the result is 0 and GroupsGuest is left
    ''' unchanged.
    ''' </summary>
    Public Function SetMaxGroupsGuest() As Integer
        Dim strSQL As String
        Dim cmdTemp As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Try
            ' Uses the same procedure as GetMaxGroupsGuest; the only differences are the added 1
            ' and the assignment to the field.
            strSQL = TableName + "_GetMaxGroupsGuest"
            cmdTemp.CommandText = strSQL
            cmdTemp.Connection = DBWork
            cmdTemp.CommandType = CommandType.StoredProcedure
            myReader = cmdTemp.ExecuteReader()
            If myReader.Read Then
                SetMaxGroupsGuest = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                SetMaxGroupsGuest += 1
                mvarGroupsGuest = SetMaxGroupsGuest
            End If
            myReader.Close()
            myReader = Nothing
            cmdTemp = Nothing
        Catch Exp As System.Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Controls that list this object as text show FullName.
    ''' </summary>
    Public Overrides Function ToString() As String
        ' With an empty guest this shows ', ', because FullName joins the two empty names with a
        ' comma and a space.
        Return FullName
    End Function
#Region "Define khoa lan thu 2 ngay 20/04/2007"
    ''' <summary>
    ''' Refreshes only the balance from the database. If no row comes back, Balance keeps its value.
    ''' </summary>
    Public Function LoadBalance() As Boolean
        Dim strSQL As String
        Dim cmdTemp As New SqlClient.SqlCommand
        Try
            strSQL = TableName + "_LoadBalance"
            cmdTemp.CommandText = strSQL
            cmdTemp.Connection = DBWork
            ' Keyed by mvarID, so it needs a saved ID. An ID with no row still returns True and
            ' leaves Balance unchanged.
            cmdTemp.Parameters.AddWithValue("@mvarID", mvarID)
            cmdTemp.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = cmdTemp.ExecuteReader()
            If myReader.Read Then
                mvarBalance = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
            End If
            myReader.Close()
            cmdTemp = Nothing
            Return True
        Catch Exp As System.Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The in-memory balance changes only after the procedure succeeds, so a failed update leaves
    ''' Balance as it was.
    ''' </summary>
    Public Function UpdateBalance(ByRef Value As Double) As Boolean
        Dim cmdTemp As New SqlClient.SqlCommand
        ' Value is ByRef but only read; the caller's variable is not changed.
        cmdTemp.Parameters.AddWithValue("@mvarID", mvarID)
        cmdTemp.Parameters.AddWithValue("@mvarBalance", Value)
        cmdTemp.CommandText = TableName + "_UpdateBalance"
        cmdTemp.Connection = DBWork
        cmdTemp.CommandType = CommandType.StoredProcedure
        Try
            cmdTemp.ExecuteNonQuery()
            ' For example, if the procedure throws, Balance keeps 100 even when 250 was passed.
            mvarBalance = Value
            Return True
        Catch Exp As System.Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmdTemp = Nothing
    End Function

    ''' <summary>
    ''' Shared, so it needs no loaded object. Writes only GuestName, the last name, for nIDGuest in
    ''' DATA_FOGuest. Nothing is sent as an empty string. No action record is written, and False is
    ''' returned after an error.
    ''' </summary>
    Public Shared Function UpdateLastName(ByRef DBW As SqlClient.SqlConnection, ByRef sNewValue As String, ByVal nIDGuest As Integer) As Boolean
        Dim SQLUP As New SqlClient.SqlCommand
        SQLUP.Connection = DBW
        ' Plain SQL with parameters on the DBW connection it is given. It returns True even when
        ' no row has this ID, because the row count from ExecuteNonQuery is not checked.
        Dim STRSQL As String = "UPDATE DATA_FOGuest Set [GuestName]=@GuestName Where ID = @nIDGuest"
        SQLUP.CommandText = STRSQL
        ' If(sNewValue, "") returns the empty string only when sNewValue is Nothing; any other
        ' string, spaces included, is written as given.
        SQLUP.Parameters.AddWithValue("@GuestName", If(sNewValue, ""))
        SQLUP.Parameters.AddWithValue("@nIDGuest", nIDGuest)
        SQLUP.CommandType = CommandType.Text
        Try
            SQLUP.ExecuteNonQuery()
            Return True
        Catch Exp As System.Exception
            MessageBox.Show(Exp.Message.ToString, "Update Guest Name", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return False
    End Function

#End Region

#Region "ID Truong huyen canh bao "
    ''' <summary>
    ''' The database gets the Double as passed, while the field keeps CInt of it, which rounds
    ''' halves to even: 2.5 becomes 2 and 3.5 becomes 4. The procedure name is fixed and does not
    ''' follow TableName.
    ''' </summary>
    Public Function UpdaIDFix(ByRef Value As Double) As Boolean
        Dim cmdTemp As New SqlClient.SqlCommand
        cmdTemp.Parameters.AddWithValue("@mvarID", mvarID)
        cmdTemp.Parameters.AddWithValue("@mvarIDFix", Value)
        cmdTemp.CommandText = "DATA_FOGuest_UpdateIDFix"
        cmdTemp.Connection = DBWork
        cmdTemp.CommandType = CommandType.StoredProcedure
        Try
            cmdTemp.ExecuteNonQuery()
            ' Runs only after the procedure succeeds, so a failed update leaves IDFix as it was.
            mvarIDFix = CInt(Value)
            Return True
        Catch Exp As System.Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmdTemp = Nothing
    End Function
    ''' <summary>
    ''' Returns 0 after any error, including a NULL result, because converting DBNull to Integer
    ''' throws inside the Try.
    ''' </summary>
    Public Shared Function GetmaxIDFix(ByRef DBW As SqlClient.SqlConnection) As Integer
        Dim cmdTemp As New SqlClient.SqlCommand
        cmdTemp.CommandText = "DATA_FOGuest_GetMaxIDFix"
        cmdTemp.Connection = DBW
        cmdTemp.CommandType = CommandType.StoredProcedure
        Dim nRet As Integer
        Try
            ' When the query returns no row, ExecuteScalar gives Nothing, and assigning Nothing to
            ' an Integer gives 0 without an error.
            nRet = cmdTemp.ExecuteScalar()
        Catch Exp As System.Exception
            MessageBox.Show(Exp.Message.ToString, "BFOGuest: Error GetmaxIDFix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmdTemp = Nothing
        Return nRet
    End Function
#End Region
#Region "Quet passport"
    ''' <summary>
    ''' The inner join leaves out guests whose Country has no match in DMUC_CHQuocGia. In that case
    ''' no row is read, the ByRef outputs keep what the caller passed in, and the result is still
    ''' True. NULL text becomes empty and NULL dates become 1/1/1900. False comes back only when the
    ''' query itself fails.
    ''' </summary>
    Public Shared Function ScanPassport_Get(ByRef DBWork As SqlClient.SqlConnection, ByVal nIDGuest As Integer, ByRef sFisrtName As String, ByRef sLastName As String, ByRef dBirthday As Date, ByRef sMaQuocGia As String, ByRef sTenQuocGia As String, ByRef sPassport As String, ByRef dPassportExpiry As Date, ByRef sGioiTinh As String) As Boolean
        Try
            Dim SQL As String
            Dim cmdTemp As New SqlClient.SqlCommand
            ' Selects eight columns in the order they are read below: FistName, GuestName,
            ' BirthDay, the country Ma and Ten, Passport, PassportDate and GioiTinh.
            SQL = "SELECT " & _
                  "dbo.DATA_FOGuest.FistName, " & _
                  "dbo.DATA_FOGuest.GuestName, " & _
                  "dbo.DATA_FOGuest.BirthDay, " & _
                  "dbo.DMUC_CHQuocGia.Ma, " & _
                  "dbo.DMUC_CHQuocGia.Ten, " & _
                  "dbo.DATA_FOGuest.Passport, " & _
                  "dbo.DATA_FOGuest.PassportDate, " & _
                    "dbo.DATA_FOGuest.GioiTinh " & _
                  "" & _
                  "  FROM            dbo.DATA_FOGuest INNER JOIN  " & _
                  "dbo.DMUC_CHQuocGia ON dbo.DATA_FOGuest.Country = dbo.DMUC_CHQuocGia.ID " & _
                  "WHERE        (dbo.DATA_FOGuest.ID = @nIDGuest )"
            cmdTemp.CommandText = SQL
            cmdTemp.Parameters.AddWithValue("@nIDGuest", nIDGuest)
            cmdTemp.Connection = DBWork
            cmdTemp.CommandType = CommandType.Text
            Dim DataReader As SqlClient.SqlDataReader
            ' Only the first row is read; the WHERE clause is on the guest ID.
            DataReader = cmdTemp.ExecuteReader()
            If DataReader.Read Then
                ' FistName goes to sFisrtName and GuestName goes to sLastName.
                sFisrtName = IIf(DataReader.IsDBNull(0), "", DataReader.GetValue(0))
                sLastName = IIf(DataReader.IsDBNull(1), "", DataReader.GetValue(1))
                dBirthday = IIf(DataReader.IsDBNull(2), #1/1/1900#, DataReader.GetValue(2))
                sMaQuocGia = IIf(DataReader.IsDBNull(3), "", DataReader.GetValue(3))
                sTenQuocGia = IIf(DataReader.IsDBNull(4), "", DataReader.GetValue(4))
                ' Only the country name is trimmed; for example 'France  ' becomes 'France'. The
                ' other strings are returned as stored.
                sTenQuocGia = sTenQuocGia.Trim
                sPassport = IIf(DataReader.IsDBNull(5), "", DataReader.GetValue(5))
                dPassportExpiry = IIf(DataReader.IsDBNull(6), #1/1/1900#, DataReader.GetValue(6))
                ' Each ByRef output is assigned only inside this branch, so when no row matches,
                ' every output keeps the value the caller passed in.
                sGioiTinh = IIf(DataReader.IsDBNull(7), "", DataReader.GetValue(7))
            End If
            DataReader.Close()
            Return True
        Catch Exp As System.Exception
            MessageBox.Show(Exp.Message.ToString, "Get Scan Passport", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes only the scanned fields: sLastName to GuestName, sFisrtName to FistName,
    ''' dPassportExpiry to PassportDate, and the country by its ID. No action record is written.
    ''' </summary>
    Public Shared Function ScanPassport_Save(ByRef DBWork As SqlClient.SqlConnection, ByVal nIDGuest As Integer, ByRef sFisrtName As String, ByRef sLastName As String, ByRef dBirthday As Date, ByRef nIDQuocGia As Integer, ByRef sPassport As String, ByRef dPassportExpiry As Date, ByRef sGioiTinh As String) As Boolean
        Try
            Dim cmdTemp As New SqlClient.SqlCommand
            Dim UpdateRecord As Boolean = True
            ' SqlClient binds these by name, so the order of the parameters does not matter, but
            ' the names have to match DATA_FOGuest_Update_ScanPasport.
            cmdTemp.Parameters.AddWithValue("@mvarID", nIDGuest)
            cmdTemp.CommandText = "DATA_FOGuest_Update_ScanPasport"
            cmdTemp.Connection = DBWork
            cmdTemp.CommandType = CommandType.StoredProcedure
            cmdTemp.Parameters.AddWithValue("@mvarGuestName", sLastName)
            cmdTemp.Parameters.AddWithValue("@mvarFistName", sFisrtName)
            cmdTemp.Parameters.AddWithValue("@mvarCountry", nIDQuocGia)
            cmdTemp.Parameters.AddWithValue("@mvarPassport", sPassport)
            ' Birthday, passport number and GioiTinh are written as well, on the same call.
            cmdTemp.Parameters.AddWithValue("@mvarBirthDay", dBirthday)
            cmdTemp.Parameters.AddWithValue("@mvarPassportDate", dPassportExpiry)
            cmdTemp.Parameters.AddWithValue("@mvarGioiTinh", sGioiTinh)
            Dim Tran As SqlClient.SqlTransaction
            Try
                ' SqlConnection does not support parallel transactions, so BeginTransaction throws
                ' if DBWork already has one pending.
                Tran = DBWork.BeginTransaction
                ' SqlClient rejects a command on a connection with a pending transaction unless
                ' the command's Transaction is set, so it is assigned before executing.
                cmdTemp.Transaction = Tran
                cmdTemp.ExecuteNonQuery()
                ' Commit runs only after the single update succeeds; any error before it goes to
                ' the rollback below.
                Tran.Commit()
            Catch ex As Exception
                Tran.Rollback()
                MessageBox.Show(ex.Message.ToString, "Save Scan Passport", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Nothing was written.
                Return False
            End Try
            cmdTemp = Nothing
            Return True
        Catch Exp As System.Exception
            MessageBox.Show(Exp.Message.ToString, "Save Scan Passport", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
#End Region
End Class
