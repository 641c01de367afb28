' Holds the application's settings as key/value text in a SortedList. Load fills it from
' SOLVIZA05.INI in the startup folder, splitting each line at "=" through GetKeyValue, and Save
' rewrites that file from the list. Between the two calls, the properties read and replace entries
' in the list, so a change reaches disk only when Save runs afterwards. Load, or a prior PathApp
' assignment, should come before Save so that the file name gets a folder. The mvar fields only
' mirror the last value read or set, while mCol is what Save writes, and Option Strict Off lets
' the Object values from mCol go into String fields without casts.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Imports System.io
''' <summary>
''' Settings loaded from SOLVIZA05.INI. Each file-backed property reads its value from mCol by an
''' upper-case key on every Get and writes it there on Set, so Save keeps what was set.
''' </summary>
Public Class BLHotelINI
    ''' <summary>
    ''' Set by Load to the startup folder plus "\" and put directly in front of the file name by
    ''' both Load and Save; unlike most fields it is never filled from mCol.
    ''' </summary>
    Private mvarPathApp As String = "" 'local copy
    Private mvarServerName As String = "" 'local copy
    Private mvarDatabaseName As String = "" 'local copy
    Private mvarDEF_UserName As String = "" 'local copy
    Private mvarDEF_PassWord As String = "" 'local copy
    Private mvarPathBMP As String = "" 'local copy
    ''' <summary>
    ''' Created with the default comparer, so keys are matched case-sensitively and kept in sorted
    ''' order. It holds every key read from the file, including lines without "=", plus any key
    ''' first created by a property Set.
    ''' </summary>
    Private mCol As SortedList = New SortedList
    ''' <summary>
    ''' Holds the last PathReports result after trimming and the added trailing backslash, not the
    ''' raw file text.
    ''' </summary>
    Private mVarPathReports As String = "" 'local copy
    Private mvarRestaurant As String = "" 'local copy
    Private mvarRestaurant1 As String = "" 'local copy
    Private mvarRestaurant2 As String = "" 'local copy
    Private mvarRestaurant3 As String = "" 'local copy
    Private mvarRestaurant4 As String = "" 'local copy
    Private mvarRestaurant5 As String = "" 'local copy
    Private mvarRestaurant6 As String = "" 'local copy
    Private mvarRestaurant7 As String = "" 'local copy
    'Biến trong iss_ini
    Private mvarMiniBar As String = "" 'local copy
    Private mvarPrintPreview As String = "" 'local copy
    Private mvarISS_DATABASE_NAME As String = "" 'local copy
    Private mvarISS_MA_KHO As String = "" 'local copy
    Private mvarISS_MA_DVCS As String = "" 'local copy
    Private mvarISS_MA_TKVT_NO As String = "" 'local copy
    Private mvarISS_MA_TKVT_CO As String = "" 'local copy
    Private mvarISS_MA_LOCATION As String = "" 'local copy
    Private mvarISS_MA_OUTLET As String = "" 'local copy
    Private mvarISS_MA_TIEN_TE As String = "" 'local copy
    Private mvarISS_MA_VU_VIEC As String = "" 'local copy
    Private mvarISS_MA_KHOAN_MUC As String = "" 'local copy
    Private mvarISS_MA_ISS1 As String = "" 'local copy
    Private mvarISS_MA_ISS2 As String = "" 'local copy
    Private mvarISS_MA_ISS3 As String = "" 'local copy
    Private mvarISS_MA_ISS4 As String = "" 'local copy
    Private mvarISS_MA_ISS5 As String = "" 'local copy
    Private mvarISS_MA_BO_PHAN As String = "" 'local copy
    'biến trong PA18_ini
    Private mvarPA18_MA_KS As String = "" 'local copy
    Private mvarPA18_TEN_KHACHSAN As String = "" 'local copy
    Private mvarPA18_DIACHI_KHACHSAN As String = "" 'local copy
    Private mvarPA18_PATH_DATABASE As String = "" 'local copy
    Private mvarPA18_TABLE_DATABASE As String = "" 'local copy
    Private mvarPA18_TABLE_DATABASE_2 As String = "" 'local copy
    Private mvarPA18_TABLE_DATABASE_3 As String = "" 'local copy
    Private mvarPA18_TABLE_DATABASE_4 As String = "" 'local copy
    Private mvarPA18_UID As String = "" 'local copy
    Private mvarPA18_CODE As String = "" 'local copy
    ''' <summary>
    ''' Lives only in memory; no mCol key backs it, so Load never fills it and Save never writes it.
    ''' </summary>
    Private mvarPA18_CHECK_VALID As String = ""
    Private mvarOUTLET_CODE As String = "" 'local copy
    Private mvarACCOUNT_CODE As String = "" 'local copy
    Private mvarCURRENCY_CODE As String = "" 'local copy
    Private mvarACCOUNT_CODE_FOOD As String = "" 'local copy
    Private mvarACCOUNT_CODE_BEV As String = "" 'local copy
    Private mvarACCOUNT_CODE_OTHER As String = "" 'local copy
    Private mvarKHONG_TINH_VAT As String = "" 'local copy
    Private mvarKHONG_TINH_SC As String = "" 'local copy
    Private mvarACCOUNT_CODE_SC As String = "" 'local copy
    Private mvarACCOUNT_CODE_TTDB As String = "" 'local copy
    Private mvarACCOUNT_CODE_VAT As String = "" 'local copy
    Private mvarPRINTER_INVOICE As String = "" 'local copy
    Private mvarPRINTER_CAPTAINORDER_KITCHEN As String = "" 'local copy
    Private mvarPRINTER_CAPTAINORDER_BAR As String = "" 'local copy
    Private mvarPRINTER_CAPTAINORDER_WHAT As String = "" 'local copy
    Private mvarPRINTER_REPORTS As String = "" 'local copy
    Private mvarKHONG_NHAP_VOUCHER_NO As String = "" 'local copy
    Private mvarTINH_DISCOUNT_SAU_THUE As String = "" 'local copy
    Private mvarPRINTER_CAPTAINORDER_MINS As String = "" 'local copy
    Private mvarPOS_INTERFACE As String = "" 'local copy
    Private mvarMAY_IN_NHIET As String = "" 'local copy
    Private mvarAUTO_SETTLED As String = "" 'local copy
    Private mvarPKM_PORT As String = "" 'local copy
    Private mvarSERVER_LINK As String = "" 'local copy
    Private mvarSERVER_LINK_DB As String = "" 'local copy
    Public Property SERVER_LINK_DB() As String
        Get
            ' When the key is absent, because the file lacks the line or Load was not run, the
            ' SortedList indexer returns Nothing rather than throwing, so this property returns
            ' Nothing.
            mvarSERVER_LINK_DB = mCol.Item("SERVER_LINK_DB")
            SERVER_LINK_DB = mvarSERVER_LINK_DB
        End Get
        Set(ByVal Value As String)
            mvarSERVER_LINK_DB = Value
            ' Assigning through the indexer adds the key if it is missing and replaces it
            ' otherwise, so a setting that was not in the file is written by the next Save in its
            ' sorted position.
            mCol.Item("SERVER_LINK_DB") = Value
        End Set
    End Property

    Public Property SERVER_LINK() As String
        Get
            ' The lookup is case-sensitive, so a file line written as server_link=x is stored
            ' under the lower-case key and this Get returns Nothing.
            mvarSERVER_LINK = mCol.Item("SERVER_LINK")
            SERVER_LINK = mvarSERVER_LINK
        End Get
        Set(ByVal Value As String)
            mvarSERVER_LINK = Value
            mCol.Item("SERVER_LINK") = Value
        End Set
    End Property

    Public Property PKM_PORT() As String
        Get
            ' Returned as the trimmed text after "=", with no numeric check in this class; for
            ' example, "PKM_PORT = 3 " yields "3".
            mvarPKM_PORT = mCol.Item("PKM_PORT")
            PKM_PORT = mvarPKM_PORT
        End Get
        Set(ByVal Value As String)
            mvarPKM_PORT = Value
            mCol.Item("PKM_PORT") = Value
        End Set
    End Property

    Public Property AUTO_SETTLED() As String
        Get
            ' The flag text is returned as it stands in the file; no conversion to Boolean happens
            ' here, so callers decide which spellings count as on.
            mvarAUTO_SETTLED = mCol.Item("AUTO_SETTLED")
            AUTO_SETTLED = mvarAUTO_SETTLED
        End Get
        Set(ByVal Value As String)
            mvarAUTO_SETTLED = Value
            mCol.Item("AUTO_SETTLED") = Value
        End Set
    End Property

    Public Property MAY_IN_NHIET() As String
        Get
            mvarMAY_IN_NHIET = mCol.Item("MAY_IN_NHIET")
            MAY_IN_NHIET = mvarMAY_IN_NHIET
        End Get
        Set(ByVal Value As String)
            mvarMAY_IN_NHIET = Value
            mCol.Item("MAY_IN_NHIET") = Value
        End Set
    End Property

    Public Property POS_INTERFACE() As String
        Get
            mvarPOS_INTERFACE = mCol.Item("POS_INTERFACE")
            POS_INTERFACE = mvarPOS_INTERFACE
        End Get
        Set(ByVal Value As String)
            mvarPOS_INTERFACE = Value
            mCol.Item("POS_INTERFACE") = Value
        End Set
    End Property

    Public Property PRINTER_CAPTAINORDER_MINS() As String
        Get
            ' Kept as text like every other setting; any number it holds is parsed by the caller.
            mvarPRINTER_CAPTAINORDER_MINS = mCol.Item("PRINTER_CAPTAINORDER_MINS")
            PRINTER_CAPTAINORDER_MINS = mvarPRINTER_CAPTAINORDER_MINS
        End Get
        Set(ByVal Value As String)
            mvarPRINTER_CAPTAINORDER_MINS = Value
            mCol.Item("PRINTER_CAPTAINORDER_MINS") = Value
        End Set
    End Property

    Public Property TINH_DISCOUNT_SAU_THUE() As String
        Get
            mvarTINH_DISCOUNT_SAU_THUE = mCol.Item("TINH_DISCOUNT_SAU_THUE")
            TINH_DISCOUNT_SAU_THUE = mvarTINH_DISCOUNT_SAU_THUE
        End Get
        Set(ByVal Value As String)
            mvarTINH_DISCOUNT_SAU_THUE = Value
            mCol.Item("TINH_DISCOUNT_SAU_THUE") = Value
        End Set
    End Property

    Public Property KHONG_NHAP_VOUCHER_NO() As String
        Get
            mvarKHONG_NHAP_VOUCHER_NO = mCol.Item("KHONG_NHAP_VOUCHER_NO")
            KHONG_NHAP_VOUCHER_NO = mvarKHONG_NHAP_VOUCHER_NO
        End Get
        Set(ByVal Value As String)
            mvarKHONG_NHAP_VOUCHER_NO = Value
            mCol.Item("KHONG_NHAP_VOUCHER_NO") = Value
        End Set
    End Property

    Public Property PRINTER_REPORTS() As String
        Get
            mvarPRINTER_REPORTS = mCol.Item("PRINTER_REPORTS")
            PRINTER_REPORTS = mvarPRINTER_REPORTS
        End Get
        Set(ByVal Value As String)
            mvarPRINTER_REPORTS = Value
            mCol.Item("PRINTER_REPORTS") = Value
        End Set
    End Property

    Public Property PRINTER_CAPTAINORDER_WHAT() As String
        Get
            mvarPRINTER_CAPTAINORDER_WHAT = mCol.Item("PRINTER_CAPTAINORDER_WHAT")
            PRINTER_CAPTAINORDER_WHAT = mvarPRINTER_CAPTAINORDER_WHAT
        End Get
        Set(ByVal Value As String)
            mvarPRINTER_CAPTAINORDER_WHAT = Value
            mCol.Item("PRINTER_CAPTAINORDER_WHAT") = Value
        End Set
    End Property

    Public Property PRINTER_CAPTAINORDER_BAR() As String
        Get
            mvarPRINTER_CAPTAINORDER_BAR = mCol.Item("PRINTER_CAPTAINORDER_BAR")
            PRINTER_CAPTAINORDER_BAR = mvarPRINTER_CAPTAINORDER_BAR
        End Get
        Set(ByVal Value As String)
            mvarPRINTER_CAPTAINORDER_BAR = Value
            mCol.Item("PRINTER_CAPTAINORDER_BAR") = Value
        End Set
    End Property

    Public Property PRINTER_CAPTAINORDER_KITCHEN() As String
        Get
            mvarPRINTER_CAPTAINORDER_KITCHEN = mCol.Item("PRINTER_CAPTAINORDER_KITCHEN")
            PRINTER_CAPTAINORDER_KITCHEN = mvarPRINTER_CAPTAINORDER_KITCHEN
        End Get
        Set(ByVal Value As String)
            mvarPRINTER_CAPTAINORDER_KITCHEN = Value
            mCol.Item("PRINTER_CAPTAINORDER_KITCHEN") = Value
        End Set
    End Property

    Public Property PRINTER_INVOICE() As String
        Get
            ' A line containing two "=" signs, such as "PRINTER_INVOICE=A=B", is dropped by
            ' GetKeyValue, so in that case this Get returns Nothing.
            mvarPRINTER_INVOICE = mCol.Item("PRINTER_INVOICE")
            PRINTER_INVOICE = mvarPRINTER_INVOICE
        End Get
        Set(ByVal Value As String)
            mvarPRINTER_INVOICE = Value
            mCol.Item("PRINTER_INVOICE") = Value
        End Set
    End Property

    Public Property ACCOUNT_CODE_VAT() As String
        Get
            mvarACCOUNT_CODE_VAT = mCol.Item("ACCOUNT_CODE_VAT")
            ACCOUNT_CODE_VAT = mvarACCOUNT_CODE_VAT
        End Get
        Set(ByVal Value As String)
            mvarACCOUNT_CODE_VAT = Value
            mCol.Item("ACCOUNT_CODE_VAT") = Value
        End Set
    End Property

    Public Property ACCOUNT_CODE_TTDB() As String
        Get
            mvarACCOUNT_CODE_TTDB = mCol.Item("ACCOUNT_CODE_TTDB")
            ACCOUNT_CODE_TTDB = mvarACCOUNT_CODE_TTDB
        End Get
        Set(ByVal Value As String)
            mvarACCOUNT_CODE_TTDB = Value
            mCol.Item("ACCOUNT_CODE_TTDB") = Value
        End Set
    End Property

    Public Property ACCOUNT_CODE_SC() As String
        Get
            mvarACCOUNT_CODE_SC = mCol.Item("ACCOUNT_CODE_SC")
            ACCOUNT_CODE_SC = mvarACCOUNT_CODE_SC
        End Get
        Set(ByVal Value As String)
            mvarACCOUNT_CODE_SC = Value
            mCol.Item("ACCOUNT_CODE_SC") = Value
        End Set
    End Property

    Public Property KHONG_TINH_VAT() As String
        Get
            ' A line "KHONG_TINH_VAT=" or a bare "KHONG_TINH_VAT" line gives "", while a missing
            ' line gives Nothing; both come back from this Get without error.
            mvarKHONG_TINH_VAT = mCol.Item("KHONG_TINH_VAT")
            KHONG_TINH_VAT = mvarKHONG_TINH_VAT
        End Get
        Set(ByVal Value As String)
            mvarKHONG_TINH_VAT = Value
            mCol.Item("KHONG_TINH_VAT") = Value
        End Set
    End Property

    Public Property KHONG_TINH_SC() As String
        Get
            mvarKHONG_TINH_SC = mCol.Item("KHONG_TINH_SC")
            KHONG_TINH_SC = mvarKHONG_TINH_SC
        End Get
        Set(ByVal Value As String)
            mvarKHONG_TINH_SC = Value
            mCol.Item("KHONG_TINH_SC") = Value
        End Set
    End Property

    Public Property CURRENCY_CODE() As String
        Get
            mvarCURRENCY_CODE = mCol.Item("CURRENCY_CODE")
            CURRENCY_CODE = mvarCURRENCY_CODE
        End Get
        Set(ByVal Value As String)
            mvarCURRENCY_CODE = Value
            mCol.Item("CURRENCY_CODE") = Value
        End Set
    End Property

    Public Property ACCOUNT_CODE_FOOD() As String
        Get
            mvarACCOUNT_CODE_FOOD = mCol.Item("ACCOUNT_CODE_FOOD")
            ACCOUNT_CODE_FOOD = mvarACCOUNT_CODE_FOOD
        End Get
        Set(ByVal Value As String)
            mvarACCOUNT_CODE_FOOD = Value
            mCol.Item("ACCOUNT_CODE_FOOD") = Value
        End Set
    End Property
    Public Property ACCOUNT_CODE_BEV() As String
        Get
            mvarACCOUNT_CODE_BEV = mCol.Item("ACCOUNT_CODE_BEV")
            ACCOUNT_CODE_BEV = mvarACCOUNT_CODE_BEV
        End Get
        Set(ByVal Value As String)
            mvarACCOUNT_CODE_BEV = Value
            mCol.Item("ACCOUNT_CODE_BEV") = Value
        End Set
    End Property
    Public Property ACCOUNT_CODE_OTHER() As String
        Get
            mvarACCOUNT_CODE_OTHER = mCol.Item("ACCOUNT_CODE_OTHER")
            ACCOUNT_CODE_OTHER = mvarACCOUNT_CODE_OTHER
        End Get
        Set(ByVal Value As String)
            mvarACCOUNT_CODE_OTHER = Value
            mCol.Item("ACCOUNT_CODE_OTHER") = Value
        End Set
    End Property
    Public Property ACCOUNT_CODE() As String
        Get
            mvarACCOUNT_CODE = mCol.Item("ACCOUNT_CODE")
            ACCOUNT_CODE = mvarACCOUNT_CODE
        End Get
        Set(ByVal Value As String)
            mvarACCOUNT_CODE = Value
            mCol.Item("ACCOUNT_CODE") = Value
        End Set
    End Property

    Public Property PA18_CHECK_VALID() As String
        Get
            ' Only the field is read, so the value starts as "" and lasts only for this object's
            ' lifetime.
            PA18_CHECK_VALID = mvarPA18_CHECK_VALID
        End Get
        Set(ByVal Value As String)
            mvarPA18_CHECK_VALID = Value
        End Set
    End Property
    
    Public Property OUTLET_CODE() As String
        Get
            ' OUTLET_CODE and ISS_MA_OUTLET are separate keys, so setting one leaves the other
            ' unchanged.
            mvarOUTLET_CODE = mCol.Item("OUTLET_CODE")
            OUTLET_CODE = mvarOUTLET_CODE
        End Get
        Set(ByVal Value As String)
            mvarOUTLET_CODE = Value
            mCol.Item("OUTLET_CODE") = Value
        End Set
    End Property
    Public Property PA18_CODE() As String
        Get
            mvarPA18_CODE = mCol.Item("PA18_CODE")
            PA18_CODE = mvarPA18_CODE
        End Get
        Set(ByVal Value As String)
            mvarPA18_CODE = Value
            mCol.Item("PA18_CODE") = Value
        End Set
    End Property

    Public Property PA18_UID() As String
        Get
            mvarPA18_UID = mCol.Item("PA18_UID")
            PA18_UID = mvarPA18_UID
        End Get
        Set(ByVal Value As String)
            mvarPA18_UID = Value
            mCol.Item("PA18_UID") = Value
        End Set
    End Property

    Public Property PA18_TABLE_DATABASE_4() As String
        Get
            mvarPA18_TABLE_DATABASE_4 = mCol.Item("PA18_TABLE_DATABASE_4")
            PA18_TABLE_DATABASE_4 = mvarPA18_TABLE_DATABASE_4
        End Get
        Set(ByVal Value As String)
            mvarPA18_TABLE_DATABASE_4 = Value
            mCol.Item("PA18_TABLE_DATABASE_4") = Value
        End Set
    End Property

    Public Property PA18_TABLE_DATABASE_3() As String
        Get
            mvarPA18_TABLE_DATABASE_3 = mCol.Item("PA18_TABLE_DATABASE_3")
            PA18_TABLE_DATABASE_3 = mvarPA18_TABLE_DATABASE_3
        End Get
        Set(ByVal Value As String)
            mvarPA18_TABLE_DATABASE_3 = Value
            mCol.Item("PA18_TABLE_DATABASE_3") = Value
        End Set
    End Property

    Public Property PA18_TABLE_DATABASE_2() As String
        Get
            mvarPA18_TABLE_DATABASE_2 = mCol.Item("PA18_TABLE_DATABASE_2")
            PA18_TABLE_DATABASE_2 = mvarPA18_TABLE_DATABASE_2
        End Get
        Set(ByVal Value As String)
            mvarPA18_TABLE_DATABASE_2 = Value
            mCol.Item("PA18_TABLE_DATABASE_2") = Value
        End Set
    End Property

    Public Property PA18_TABLE_DATABASE() As String
        Get
            ' This key and the suffixed keys _2, _3 and _4 are four independent entries; nothing
            ' here relates them.
            mvarPA18_TABLE_DATABASE = mCol.Item("PA18_TABLE_DATABASE")
            PA18_TABLE_DATABASE = mvarPA18_TABLE_DATABASE
        End Get
        Set(ByVal Value As String)
            mvarPA18_TABLE_DATABASE = Value
            mCol.Item("PA18_TABLE_DATABASE") = Value
        End Set
    End Property

    Public Property PA18_PATH_DATABASE() As String
        Get
            mvarPA18_PATH_DATABASE = mCol.Item("PA18_PATH_DATABASE")
            PA18_PATH_DATABASE = mvarPA18_PATH_DATABASE
        End Get
        Set(ByVal Value As String)
            mvarPA18_PATH_DATABASE = Value
            mCol.Item("PA18_PATH_DATABASE") = Value
        End Set
    End Property

    Public Property PA18_TEN_KHACHSAN() As String
        Get
            mvarPA18_TEN_KHACHSAN = mCol.Item("PA18_TEN_KHACHSAN")
            PA18_TEN_KHACHSAN = mvarPA18_TEN_KHACHSAN
        End Get
        Set(ByVal Value As String)
            mvarPA18_TEN_KHACHSAN = Value
            mCol.Item("PA18_TEN_KHACHSAN") = Value
        End Set
    End Property

    Public Property PA18_DIACHI_KHACHSAN() As String
        Get
            mvarPA18_DIACHI_KHACHSAN = mCol.Item("PA18_DIACHI_KHACHSAN")
            PA18_DIACHI_KHACHSAN = mvarPA18_DIACHI_KHACHSAN
        End Get
        Set(ByVal Value As String)
            mvarPA18_DIACHI_KHACHSAN = Value
            mCol.Item("PA18_DIACHI_KHACHSAN") = Value
        End Set
    End Property

    Public Property PA18_MA_KS() As String
        Get
            mvarPA18_MA_KS = mCol.Item("PA18_MA_KS")
            PA18_MA_KS = mvarPA18_MA_KS
        End Get
        Set(ByVal Value As String)
            mvarPA18_MA_KS = Value
            mCol.Item("PA18_MA_KS") = Value
        End Set
    End Property

    Public Property ISS_MA_BO_PHAN() As String
        Get
            mvarISS_MA_BO_PHAN = mCol.Item("ISS_MA_BO_PHAN")
            ISS_MA_BO_PHAN = mvarISS_MA_BO_PHAN
        End Get
        Set(ByVal Value As String)
            mvarISS_MA_BO_PHAN = Value
            mCol.Item("ISS_MA_BO_PHAN") = Value
        End Set
    End Property

    Public Property ISS_DATABASE_NAME() As String
        Get
            mvarISS_DATABASE_NAME = mCol.Item("ISS_DATABASE_NAME")
            ' ISS_DATABASE_NAME is a different key from DATABASE_NAME, which DatabaseName reads.
            ISS_DATABASE_NAME = mvarISS_DATABASE_NAME
        End Get
        Set(ByVal Value As String)
            mvarISS_DATABASE_NAME = Value
            mCol.Item("ISS_DATABASE_NAME") = Value
        End Set
    End Property

    Public Property ISS_MA_ISS5() As String
        Get
            mvarISS_MA_ISS5 = mCol.Item("ISS_MA_ISS5")
            ISS_MA_ISS5 = mvarISS_MA_ISS5
        End Get
        Set(ByVal Value As String)
            mvarISS_MA_ISS5 = Value
            mCol.Item("ISS_MA_ISS5") = Value
        End Set
    End Property

    Public Property ISS_MA_ISS4() As String
        Get
            mvarISS_MA_ISS4 = mCol.Item("ISS_MA_ISS4")
            ISS_MA_ISS4 = mvarISS_MA_ISS4
        End Get
        Set(ByVal Value As String)
            mvarISS_MA_ISS4 = Value
            mCol.Item("ISS_MA_ISS4") = Value
        End Set
    End Property

    Public Property ISS_MA_ISS3() As String
        Get
            mvarISS_MA_ISS3 = mCol.Item("ISS_MA_ISS3")
            ISS_MA_ISS3 = mvarISS_MA_ISS3
        End Get
        Set(ByVal Value As String)
            mvarISS_MA_ISS3 = Value
            mCol.Item("ISS_MA_ISS3") = Value
        End Set
    End Property

    Public Property ISS_MA_ISS2() As String
        Get
            mvarISS_MA_ISS2 = mCol.Item("ISS_MA_ISS2")
            ISS_MA_ISS2 = mvarISS_MA_ISS2
        End Get
        Set(ByVal Value As String)
            mvarISS_MA_ISS2 = Value
            mCol.Item("ISS_MA_ISS2") = Value
        End Set
    End Property

    Public Property ISS_MA_ISS1() As String
        Get
            mvarISS_MA_ISS1 = mCol.Item("ISS_MA_ISS1")
            ISS_MA_ISS1 = mvarISS_MA_ISS1
        End Get
        Set(ByVal Value As String)
            mvarISS_MA_ISS1 = Value
            mCol.Item("ISS_MA_ISS1") = Value
        End Set
    End Property

    Public Property ISS_MA_KHOAN_MUC() As String
        Get
            mvarISS_MA_KHOAN_MUC = mCol.Item("ISS_MA_KHOAN_MUC")
            ISS_MA_KHOAN_MUC = mvarISS_MA_KHOAN_MUC
        End Get
        Set(ByVal Value As String)
            mvarISS_MA_KHOAN_MUC = Value
            mCol.Item("ISS_MA_KHOAN_MUC") = Value
        End Set
    End Property

    Public Property ISS_MA_VU_VIEC() As String
        Get
            mvarISS_MA_VU_VIEC = mCol.Item("ISS_MA_VU_VIEC")
            ISS_MA_VU_VIEC = mvarISS_MA_VU_VIEC
        End Get
        Set(ByVal Value As String)
            mvarISS_MA_VU_VIEC = Value
            mCol.Item("ISS_MA_VU_VIEC") = Value
        End Set
    End Property

    Public Property ISS_MA_TIEN_TE() As String
        Get
            mvarISS_MA_TIEN_TE = mCol.Item("ISS_MA_TIEN_TE")
            ISS_MA_TIEN_TE = mvarISS_MA_TIEN_TE
        End Get
        Set(ByVal Value As String)
            mvarISS_MA_TIEN_TE = Value
            mCol.Item("ISS_MA_TIEN_TE") = Value
        End Set
    End Property

    Public Property ISS_MA_OUTLET() As String
        Get
            mvarISS_MA_OUTLET = mCol.Item("ISS_MA_OUTLET")
            ISS_MA_OUTLET = mvarISS_MA_OUTLET
        End Get
        Set(ByVal Value As String)
            mvarISS_MA_OUTLET = Value
            mCol.Item("ISS_MA_OUTLET") = Value
        End Set
    End Property

    Public Property ISS_MA_LOCATION() As String
        Get
            mvarISS_MA_LOCATION = mCol.Item("ISS_MA_LOCATION")
            ISS_MA_LOCATION = mvarISS_MA_LOCATION
        End Get
        Set(ByVal Value As String)
            mvarISS_MA_LOCATION = Value
            mCol.Item("ISS_MA_LOCATION") = Value
        End Set
    End Property

    Public Property ISS_MA_TKVT_CO() As String
        Get
            mvarISS_MA_TKVT_CO = mCol.Item("ISS_MA_TKVT_CO")
            ISS_MA_TKVT_CO = mvarISS_MA_TKVT_CO
        End Get
        Set(ByVal Value As String)
            mvarISS_MA_TKVT_CO = Value
            mCol.Item("ISS_MA_TKVT_CO") = Value
        End Set
    End Property

    Public Property ISS_MA_TKVT_NO() As String
        Get
            mvarISS_MA_TKVT_NO = mCol.Item("ISS_MA_TKVT_NO")
            ISS_MA_TKVT_NO = mvarISS_MA_TKVT_NO
        End Get
        Set(ByVal Value As String)
            mvarISS_MA_TKVT_NO = Value
            mCol.Item("ISS_MA_TKVT_NO") = Value
        End Set
    End Property

    Public Property ISS_MA_DVCS() As String
        Get
            mvarISS_MA_DVCS = mCol.Item("ISS_MA_DVCS")
            ISS_MA_DVCS = mvarISS_MA_DVCS
        End Get
        Set(ByVal Value As String)
            mvarISS_MA_DVCS = Value
            mCol.Item("ISS_MA_DVCS") = Value
        End Set
    End Property

    Public Property ISS_MA_KHO() As String
        Get
            mvarISS_MA_KHO = mCol.Item("ISS_MA_KHO")
            ISS_MA_KHO = mvarISS_MA_KHO
        End Get
        Set(ByVal Value As String)
            mvarISS_MA_KHO = Value
            mCol.Item("ISS_MA_KHO") = Value
        End Set
    End Property


    Public Property PrintPreview() As String
        Get
            ' The key is the all-capitals "PRINTPREVIEW" even though the property name is mixed
            ' case, so the file must spell it that way for the value to be found.
            mvarPrintPreview = mCol.Item("PRINTPREVIEW")
            PrintPreview = mvarPrintPreview
        End Get
        Set(ByVal Value As String)
            mvarPrintPreview = Value
            mCol.Item("PRINTPREVIEW") = Value
        End Set
    End Property

    Public Property MiniBar() As String
        Get
            ' Read from the upper-case key "MINIBAR"; a file line "MiniBar=1" would not match.
            mvarMiniBar = mCol.Item("MINIBAR")
            MiniBar = mvarMiniBar
        End Get
        Set(ByVal Value As String)
            mvarMiniBar = Value
            mCol.Item("MINIBAR") = Value
        End Set
    End Property

    Public Property Restaurant() As String
        Get
            ' "RESTAURANT" and "RESTAURANT1" through "RESTAURANT7" are eight separate keys, each
            ' with its own property and no shared numbering logic.
            mvarRestaurant = mCol.Item("RESTAURANT")
            Restaurant = mvarRestaurant
        End Get
        Set(ByVal Value As String)
            mvarRestaurant = Value
            mCol.Item("RESTAURANT") = Value
        End Set
    End Property

    Public Property Restaurant1() As String
        Get
            mvarRestaurant1 = mCol.Item("RESTAURANT1")
            Restaurant1 = mvarRestaurant1
        End Get
        Set(ByVal Value As String)
            mvarRestaurant1 = Value
            mCol.Item("RESTAURANT1") = Value
        End Set
    End Property

    Public Property Restaurant2() As String
        Get
            mvarRestaurant2 = mCol.Item("RESTAURANT2")
            Restaurant2 = mvarRestaurant2
        End Get
        Set(ByVal Value As String)
            mvarRestaurant2 = Value
            mCol.Item("RESTAURANT2") = Value
        End Set
    End Property

    Public Property Restaurant3() As String
        Get
            mvarRestaurant3 = mCol.Item("RESTAURANT3")
            Restaurant3 = mvarRestaurant3
        End Get
        Set(ByVal Value As String)
            mvarRestaurant3 = Value
            mCol.Item("RESTAURANT3") = Value
        End Set
    End Property

    Public Property Restaurant4() As String
        Get
            mvarRestaurant4 = mCol.Item("RESTAURANT4")
            Restaurant4 = mvarRestaurant4
        End Get
        Set(ByVal Value As String)
            mvarRestaurant4 = Value
            mCol.Item("RESTAURANT4") = Value
        End Set
    End Property

    Public Property Restaurant5() As String
        Get
            mvarRestaurant5 = mCol.Item("RESTAURANT5")
            Restaurant5 = mvarRestaurant5
        End Get
        Set(ByVal Value As String)
            mvarRestaurant5 = Value
            mCol.Item("RESTAURANT5") = Value
        End Set
    End Property

    Public Property Restaurant6() As String
        Get
            mvarRestaurant6 = mCol.Item("RESTAURANT6")
            Restaurant6 = mvarRestaurant6
        End Get
        Set(ByVal Value As String)
            mvarRestaurant6 = Value
            mCol.Item("RESTAURANT6") = Value
        End Set
    End Property

    Public Property Restaurant7() As String
        Get
            mvarRestaurant7 = mCol.Item("RESTAURANT7")
            Restaurant7 = mvarRestaurant7
        End Get
        Set(ByVal Value As String)
            mvarRestaurant7 = Value
            mCol.Item("RESTAURANT7") = Value
        End Set
    End Property

    Public Property DEF_UserName() As String
        Get
            ' A missing key yields Nothing from the indexer rather than an exception, so in that
            ' case the result here is Nothing, not the "" set in the Catch.
            Try
                mvarDEF_UserName = mCol.Item("DEF_USERNAME")
            Catch ex As Exception
                mvarDEF_UserName = ""
            End Try
            DEF_UserName = mvarDEF_UserName
        End Get
        Set(ByVal Value As String)
            mvarDEF_UserName = Value
            ' Save later writes this value to the INI as plain text, trimmed, like every other
            ' entry.
            mCol.Item("DEF_USERNAME") = Value
        End Set
    End Property

    Public Property DEF_PassWord() As String
        Get
            Try
                mvarDEF_PassWord = mCol.Item("DEF_PASSWORD")
            Catch ex As Exception
                mvarDEF_PassWord = ""
            End Try
            DEF_PassWord = mvarDEF_PassWord
        End Get
        Set(ByVal Value As String)
            mvarDEF_PassWord = Value
            mCol.Item("DEF_PASSWORD") = Value
        End Set
    End Property

    Public Property PathApp() As String
        Get
            ' Load overwrites this with the startup folder. A value set before Save must end in
            ' "\", because Save joins it straight onto the file name; for example, "C:\Cfg" gives
            ' "C:\CfgSOLVIZA05.INI".
            PathApp = mvarPathApp
        End Get
        Set(ByVal Value As String)
            mvarPathApp = Value
        End Set
    End Property

    Public Property PathBMP() As String
        Get
            Try
                ' Read from the key "PATHBMP", which has no underscore, unlike PATH_REPORTS.
                mvarPathBMP = mCol.Item("PATHBMP")
            Catch ex As Exception
                mvarPathBMP = ""
            End Try
            PathBMP = mvarPathBMP
        End Get
        Set(ByVal Value As String)
            mvarPathBMP = Value
            mCol.Item("PATHBMP") = Value
        End Set
    End Property
    Public Property ServerName() As String
        Get
            Try
                ' The key is "SERVER_NAME", with an underscore that the property name does not
                ' have.
                mvarServerName = mCol.Item("SERVER_NAME")
            Catch ex As Exception
                mvarServerName = ""
            End Try
            ServerName = mvarServerName
        End Get
        Set(ByVal Value As String)
            mvarServerName = Value
            mCol.Item("SERVER_NAME") = Value
        End Set
    End Property
    Public Property PathReports() As String
        Get
            Try
                mVarPathReports = mCol.Item("PATH_REPORTS")
            Catch ex As Exception
                mVarPathReports = ""
            End Try
            ' Trim then ensure one trailing backslash: " C:\Rep " becomes "C:\Rep\", "C:\Rep\" is
            ' left as it is, and a missing key (Nothing, which Trim turns into "") becomes just
            ' "\".
            mVarPathReports = Trim(mVarPathReports)
            If Right(mVarPathReports, 1) <> "\" Then
                mVarPathReports += "\"
            End If
            PathReports = mVarPathReports
        End Get
        Set(ByVal Value As String)
            ' Stored exactly as given; the backslash is added only on Get, so Save writes the path
            ' without it unless the caller included it.
            mVarPathReports = Value
            mCol.Item("PATH_REPORTS") = Value
        End Set
    End Property
    Public Property DatabaseName() As String
        Get
            Try
                ' The key is "DATABASE_NAME", distinct from ISS_DATABASE_NAME.
                mvarDatabaseName = mCol.Item("DATABASE_NAME")
            Catch ex As Exception
                mvarDatabaseName = ""
            End Try
            DatabaseName = mvarDatabaseName
        End Get
        Set(ByVal Value As String)
            mvarDatabaseName = Value
            mCol.Item("DATABASE_NAME") = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads SOLVIZA05.INI from the application folder into mCol and returns False on any error, such
    ''' as a missing file, without showing a message. mCol is not cleared first. Calling Load again
    ''' keeps the values already held and only adds keys that are new.
    ''' </summary>
    Public Function Load() As Boolean
        ' Set before the file is opened, so even when Load fails a later Save still targets the
        ' startup folder.
        mvarPathApp = Application.StartupPath + "\"
        Dim r As StreamReader
        Try
            ' A missing file makes this constructor throw, which sends control to the Catch and
            ' returns False. The text is read with StreamReader's default UTF-8 decoding, which a
            ' byte order mark can switch.
            r = New StreamReader(mvarPathApp + "SOLVIZA05.INI")
            Dim Str As String
            Do
                Str = r.ReadLine
                ' ReadLine returns Nothing only at end of stream; a blank line arrives as "" and
                ' is still passed to GetKeyValue.
                If Str Is Nothing Then Exit Do
                ' The result is ignored, so a line that cannot be added is skipped and the
                ' remaining lines are still read.
                Call GetKeyValue(Str)
            Loop
            r.Close()
            Load = True
        Catch ex As Exception
            Load = False
        End Try
        r = Nothing
    End Function

    Private Function GetKeyValue(ByVal Str As String) As Boolean
        Dim pchar As String = "="
        Dim RArr() As String = Nothing

        ' Example: " SERVER_NAME = X " is trimmed to "SERVER_NAME = X" and split into "SERVER_NAME
        ' " and " X", and each part is trimmed again when added.
        RArr = Str.Trim().Split(pchar)
        Try
            ' Upper bound 0 means the line has no "=", and 1 means exactly one. Two or more "="
            ' signs match neither branch, so the whole line is dropped, and Save will not write it
            ' back.
            If RArr.GetUpperBound(0) = 0 Then
                ' Lines with no "=", such as blank lines or section headers like "[Main]", become
                ' keys with an empty value, and Save writes them back as "[Main]=" or "=".
                mCol.Add(RArr(0).Trim, "")
            ElseIf RArr.GetUpperBound(0) = 1 Then
                ' Add throws ArgumentException for a key already present. The Catch below absorbs
                ' it, so the first occurrence of a key in the file wins and later duplicates are
                ' ignored.
                mCol.Add(RArr(0).Trim, RArr(1).Trim)
            End If
        Catch ex As Exception
            ' Load never reads this result; the exception only causes the current line to be
            ' skipped.
            GetKeyValue = False
        End Try
        RArr = Nothing
    End Function


    Public Function Save() As Boolean
        Dim w As StreamWriter
        Try
            ' This creates or overwrites the file. It depends on mvarPathApp having been set by
            ' Load or PathApp. Otherwise the path is just "SOLVIZA05.INI", relative to the current
            ' directory.
            w = New StreamWriter(mvarPathApp + "SOLVIZA05.INI")

            Dim Key, Value As String
            ' Index order is the SortedList's sorted key order, so the rewritten file lists keys
            ' alphabetically rather than in their original order.
            For i% = 0 To mCol.Count - 1
                ' Keys read by Load are already trimmed; this also trims keys added through a
                ' property Set.
                Key = mCol.GetKey(i).ToString.Trim
                ' An entry set to Nothing through a property has no object to call ToString on, so
                ' this throws and control goes to the Catch, which shows the error.
                Value = mCol.GetByIndex(i).ToString.Trim
                ' Each entry is written as Key=Value with no spaces, a form GetKeyValue reads back
                ' into the same key and value.
                w.WriteLine(Key + "=" + Value)
            Next

            ' Close flushes the buffered lines to disk; until then the file may be incomplete.
            w.Close()
            Save = True
        Catch ex As Exception
            Save = False
            ' Unlike Load, Save reports the failure to the user in a Windows Forms message box as
            ' well as returning False.
            MessageBox.Show(ex.Message, "Save Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        w = Nothing
    End Function
End Class
