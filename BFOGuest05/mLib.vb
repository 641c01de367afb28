''' <summary>
''' Shared constants used across the program: a minimum-date and error-code marker, a combobox
''' add-new marker, format strings, and table names, which are public variables rather than
''' constants and so can be reassigned at runtime.
''' </summary>
Module mLib
    Public Const BNH_MIN_DATE As Date = #1/1/1900#
    Public Const BNH_ERR_CODE As Integer = -1
    'Add new item in Combobox
    Public Const ADD_NEW_ITEM As String = "BNH_ADDNEW"

    'Format
    Public Const FORMAT_DATE As String = "dd/MM/yyyy"
    Public Const FORMAT_DATE_TIME As String = "ddMMMyyyy HH:mm"
    ''' <summary>
    ''' Optional digits drop leading zeros and trailing fractional zeros, so 0.5 formats as ".5", 3
    ''' as "3", and 0 as an empty string.
    ''' </summary>
    Public Const FORMAT_NUMBER As String = "#.##"
    Public Const FORMAT_CURRENTCY As String = "############.##"
    'Tablename
    Public TABLE_Guest As String = "DATA_FOGuest"
    Public TABLE_GuestType As String = "DMUC_FOGuestType"
    Public TABLE_GuestLanguages As String = "DMUC_CHGuestLanguages"
    Public TABLE_GuestTitle As String = "DMUC_FOGuestTitle"

    Public TABLE_CCMadeBy As String = "DMUC_CHCreditCardMadeBy"
    Public TABLE_GuestSource As String = "DMUC_FOGuestSource"
    Public TABLE_CHQuocGia As String = "DMUC_CHQuocGia"
    Public TABLE_KhachHang As String = "DMUC_CHKhachHang"

End Module
