''' <summary>
''' Holds the constants shared across the program: an add-new marker, date and number format
''' patterns, a floor date, an error code, table names, grid column captions, a settings file name
''' and a set of key strings. As Public Const members of a Module, they can be used by bare name
''' anywhere in the project, and their values are fixed when the code is compiled.
''' </summary>
Module mLib

#Region "Constant declarations"
    Public Const ADD_NEW_ITEM As String = "ZENLETEC_ADDNEW"
    ''' <summary>
    ''' A .NET custom pattern giving a two-digit month, two-digit day and four-digit year; "/" is
    ''' the culture's date separator, so some cultures print a different character unless an
    ''' invariant culture is passed.
    ''' </summary>
    Public Const FORMAT_DATE As String = "MM/dd/yyyy"
    ''' <summary>
    ''' "MMM" is the culture's abbreviated month name, placed directly before the day and year with
    ''' no separator, and "HH" is a 24-hour clock; ":" is the culture's time separator.
    ''' </summary>
    Public Const FORMAT_DATE_TIME As String = "MMMddyyyy HH:mm:ss"
    ''' <summary>
    ''' "#" is an optional digit, so there are no leading zeros, zero formats as an empty string,
    ''' fractions round to whole numbers, and values longer than six digits still show every integer
    ''' digit.
    ''' </summary>
    Public Const FORMAT_NUMBER As String = "######"
    ''' <summary>
    ''' Always gives exactly two decimals but no forced leading digit: 12.5 gives "12.50", 3.456
    ''' rounds to "3.46", and 0.5 gives ".50".
    ''' </summary>
    Public Const FORMAT_CURRENTCY As String = "######.00"
    ''' <summary>
    ''' A Visual Basic date literal is always read as month/day/year, whatever the machine's locale,
    ''' so this value does not vary between installations.
    ''' </summary>
    Public Const ZENLETEC_MIN_DATE As DateTime = #1/1/1900#
    Public Const ZENLETEC_ERR_CODE As Integer = -1

#Region "Constant declarations for Table Names"
    ''' <summary>
    ''' The stored names carry DMUC_ or DATA_ prefixes that the constant names leave out, so search
    ''' for the string value, not the constant name, when matching against the database.
    ''' </summary>
    Public Const TABLE_KhachHang As String = "DMUC_CHKhachHang"
    Public Const TABLE_TheDoiTyGia As String = "DATA_CHTheoDoiTyGia"
    Public Const TABLE_DonViTienTe As String = "DMUC_CHDonViTienTe"
#End Region

#Region "Constant declarations for XceedGrid"
    ''' <summary>
    ''' Several captions contain spaces or periods (for example "Birth Day" and "Dis. Room"), so any
    ''' code that uses them as column keys must match them exactly as written.
    ''' </summary>
    Public Const GRID_COL_MA As String = "Code"
    Public Const GRID_COL_TEN As String = "Name"
    Public Const GRID_COL_PASSPORT As String = "Passport"
    Public Const GRID_COL_BIRTHDAY As String = "Birth Day"
    Public Const GRID_COL_DISCOUNT_ROOM As String = "Dis. Room"
    Public Const GRID_COL_DISCOUNT_FB As String = "Dis. FB"
    Public Const GRID_COL_DISCOUNT_MINIBAR As String = "Dis. MiniBar"
    Public Const GRID_COL_DISCOUNT_LAUNDRY As String = "Dis. Laundry"
    Public Const GRID_COL_DISCOUNT_OTHER As String = "Dis. Other"
    Public Const GRID_COL_DIACHI As String = "Address"
    Public Const GRID_COL_NGUOI As String = "Contact Person"
#End Region

#Region "Constant declarations for App Key Insits"
    ''' <summary>
    ''' A bare file name with no folder, so the file it reaches depends on how callers combine it
    ''' with a directory, and on the current directory if it is used alone.
    ''' </summary>
    Public Const CONFIG_FILENAME As String = "SOLVIZA05.INI"
    ''' <summary>
    ''' Each key value below repeats its constant name without the STR_KEY_ prefix, so changing a
    ''' value changes the text that callers match, even though the constant name stays the same.
    ''' </summary>
    Public Const STR_KEY_SERVER_NAME As String = "SERVER_NAME"
    Public Const STR_KEY_DATABASE_NAME As String = "DATABASE_NAME"
    Public Const STR_KEY_DEF_USERNAME As String = "DEF_USERNAME"
    Public Const STR_KEY_DEF_PASSWORD As String = "DEF_PASSWORD"
    Public Const STR_KEY_PATHBMP As String = "PATHBMP"
    Public Const STR_KEY_PATH_REPORTS As String = "PATH_REPORTS"
    Public Const STR_KEY_MINIBAR As String = "MINIBAR"
    Public Const STR_KEY_PRINTPREVIEW As String = "PRINTPREVIEW"
    Public Const STR_KEY_RESTAURANT As String = "RESTAURANT"
    ''' <summary>
    ''' The numbered keys 1 to 7 extend the unnumbered RESTAURANT key above rather than replacing
    ''' it.
    ''' </summary>
    Public Const STR_KEY_RESTAURANT1 As String = "RESTAURANT1"
    Public Const STR_KEY_RESTAURANT2 As String = "RESTAURANT2"
    Public Const STR_KEY_RESTAURANT3 As String = "RESTAURANT3"
    Public Const STR_KEY_RESTAURANT4 As String = "RESTAURANT4"
    Public Const STR_KEY_RESTAURANT5 As String = "RESTAURANT5"
    Public Const STR_KEY_RESTAURANT6 As String = "RESTAURANT6"
    Public Const STR_KEY_RESTAURANT7 As String = "RESTAURANT7"
    Public Const STR_KEY_OUTLET_CODE As String = "OUTLET_CODE"
    Public Const STR_KEY_ACCOUNT_CODE As String = "ACCOUNT_CODE"
    Public Const STR_KEY_CURRENCY_CODE As String = "CURRENCY_CODE"
    Public Const STR_KEY_KHONG_TINH_VAT As String = "KHONG_TINH_VAT"
    Public Const STR_KEY_KHONG_TINH_SC As String = "KHONG_TINH_SC"
    Public Const STR_KEY_ACCOUNT_CODE_FOOD As String = "ACCOUNT_CODE_FOOD"
    Public Const STR_KEY_ACCOUNT_CODE_BEV As String = "ACCOUNT_CODE_BEV"
    Public Const STR_KEY_ACCOUNT_CODE_OTHER As String = "ACCOUNT_CODE_OTHER"
    Public Const STR_KEY_ACCOUNT_CODE_SC As String = "ACCOUNT_CODE_SC"
    Public Const STR_KEY_ACCOUNT_CODE_TTDB As String = "ACCOUNT_CODE_TTDB"
    Public Const STR_KEY_ACCOUNT_CODE_VAT As String = "ACCOUNT_CODE_VAT"
    Public Const STR_KEY_ISS_DATABASE_NAME As String = "ISS_DATABASE_NAME"
    Public Const STR_KEY_ISS_MA_KHO As String = "ISS_MA_KHO"
    Public Const STR_KEY_ISS_MA_DVCS As String = "ISS_MA_DVCS"
    Public Const STR_KEY_ISS_MA_TKVT_NO As String = "ISS_MA_TKVT_NO"
    Public Const STR_KEY_ISS_MA_TKVT_CO As String = "ISS_MA_TKVT_CO"
    Public Const STR_KEY_ISS_MA_LOCATION As String = "ISS_MA_LOCATION"
    Public Const STR_KEY_ISS_MA_OUTLET As String = "ISS_MA_OUTLET"
    Public Const STR_KEY_ISS_MA_TIEN_TE As String = "ISS_MA_TIEN_TE"
    Public Const STR_KEY_ISS_MA_VU_VIEC As String = "ISS_MA_VU_VIEC"
    Public Const STR_KEY_ISS_MA_KHOAN_MUC As String = "ISS_MA_KHOAN_MUC"
    ''' <summary>
    ''' The ISS1 to ISS5 keys form a numbered series, each a separate entry.
    ''' </summary>
    Public Const STR_KEY_ISS_MA_ISS1 As String = "ISS_MA_ISS1"
    Public Const STR_KEY_ISS_MA_ISS2 As String = "ISS_MA_ISS2"
    Public Const STR_KEY_ISS_MA_ISS3 As String = "ISS_MA_ISS3"
    Public Const STR_KEY_ISS_MA_ISS4 As String = "ISS_MA_ISS4"
    Public Const STR_KEY_ISS_MA_ISS5 As String = "ISS_MA_ISS5"
    Public Const STR_KEY_ISS_MA_BO_PHAN As String = "ISS_MA_BO_PHAN"
    Public Const STR_KEY_PA18_MA_KS As String = "PA18_MA_KS"
    Public Const STR_KEY_PA18_TEN_KHACHSAN As String = "PA18_TEN_KHACHSAN"
    Public Const STR_KEY_PA18_DIACHI_KHACHSAN As String = "PA18_DIACHI_KHACHSAN"
    Public Const STR_KEY_PA18_PATH_DATABASE As String = "PA18_PATH_DATABASE"
    Public Const STR_KEY_PA18_TABLE_DATABASE As String = "PA18_TABLE_DATABASE"
    ''' <summary>
    ''' The numbering starts at 2; the first table uses the unsuffixed PA18_TABLE_DATABASE key
    ''' above.
    ''' </summary>
    Public Const STR_KEY_PA18_TABLE_DATABASE_2 As String = "PA18_TABLE_DATABASE_2"
    Public Const STR_KEY_PA18_TABLE_DATABASE_3 As String = "PA18_TABLE_DATABASE_3"
    Public Const STR_KEY_PA18_TABLE_DATABASE_4 As String = "PA18_TABLE_DATABASE_4"
    Public Const STR_KEY_PA18_UID As String = "PA18_UID"
    Public Const STR_KEY_PA18_CODE As String = "PA18_CODE"
    Public Const STR_KEY_PA18_CHECK_VALID As String = "PA18_CHECK_VALID"
    Public Const STR_KEY_PRINTER_INVOICE As String = "PRINTER_INVOICE"
    Public Const STR_KEY_PRINTER_CAPTAINORDER_KITCHEN As String = "PRINTER_CAPTAINORDER_KITCHEN"
    Public Const STR_KEY_PRINTER_CAPTAINORDER_BAR As String = "PRINTER_CAPTAINORDER_BAR"
    Public Const STR_KEY_PRINTER_CAPTAINORDER_MINS As String = "PRINTER_CAPTAINORDER_MINS"
    Public Const STR_KEY_PRINTER_CAPTAINORDER_WHAT As String = "PRINTER_CAPTAINORDER_WHAT"
    Public Const STR_KEY_PRINTER_REPORTS As String = "PRINTER_REPORTS"
    Public Const STR_KEY_KHONG_NHAP_VOUCHER_NO As String = "KHONG_NHAP_VOUCHER_NO"
    Public Const STR_KEY_TINH_DISCOUNT_SAU_THUE As String = "TINH_DISCOUNT_SAU_THUE"
    Public Const STR_KEY_POS_INTERFACE As String = "POS_INTERFACE"
    Public Const STR_KEY_MAY_IN_NHIET As String = "MAY_IN_NHIET"
    Public Const STR_KEY_AUTO_SETTLED As String = "AUTO_SETTLED"
    Public Const STR_KEY_PKM_PORT As String = "PKM_PORT"
    Public Const STR_KEY_SERVER_LINK As String = "SERVER_LINK"
    Public Const STR_KEY_SERVER_LINK_DB As String = "SERVER_LINK_DB"
#End Region

#End Region

End Module
