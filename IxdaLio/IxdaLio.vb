''' <summary>
''' Holds shared definitions for a hotel front-office program: enums with explicit integer values
''' and string constants covering room states, manager report codes and their labels, folio posting
''' and payment codes, account and currency IDs, and display formats. Most members are compile-time
''' constants or enum values, so the classes keep no runtime state and need no setup before use. Two
''' helpers sit at the end. A shared function reads the interface language from the current user's
''' registry and returns Nothing on any failure. An instance method passes a flag to an external
''' exit function declared privately in the same class.
''' </summary>
Public Class SOLVIZADefineRoom
    Public Enum TypeRoom
        Normal = 0
        Dump = 1
    End Enum
    ''' <summary>
    ''' Values are explicit and not in declaration order (SmallDatPhong is 3 but listed first), so
    ''' reordering members leaves every stored or compared value unchanged.
    ''' </summary>
    Public Enum TypeTrangThaiPhong
        SmallDatPhong = 3
        CoKhach = 1
        KhongKhach = 2
    End Enum
    ''' <summary>
    ''' The values skip 2, so a cast from an integer 2 yields a value that matches no named member.
    ''' </summary>
    Public Enum TypeTinhTrangPhong
        OK = 1
        OOO = 3
        OOS = 4
    End Enum
    Public Enum TypePhongSach
        PhongSach = 0
        PhongBan = 1
    End Enum
    Public Const LEN_DUMP_ROOM As Integer = 5
End Class

''' <summary>
''' Report line codes are strings, not numbers, so they compare and sort as text: "309.1" sorts
''' after "309" and before "31".
''' </summary>
Public Class SOLVIZADefineStringReport
    #Region "Common Variables "
    Public Const MA_MGR_RPT_RMS_TOTAL As String = "100"
    Public Const MA_MGR_RPT_RMS_OOO As String = "101"
    Public Const MA_MGR_RPT_RMS_TOTAL_OOO As String = "102"
    Public Const MA_MGR_RPT_RMS_OOS As String = "103"
    Public Const MA_MGR_RPT_RMS_OCC As String = "110"
    Public Const MA_MGR_RPT_RMS_HSU As String = "111"
    Public Const MA_MGR_RPT_RMS_COMP As String = "112"
    Public Const MA_MGR_RPT_RMS_OCC_COMP_HSU As String = "113"
    Public Const MA_MGR_RPT_RMS_OCC_OOO As String = "114"
    Public Const MA_MGR_RPT_RMS_OCC_COMP_OOO As String = "115"
    Public Const MA_MGR_RPT_RMS_AVAIL_OOO As String = "116"
    Public Const MA_MGR_RPT_RMS_OCC_PERCEN As String = "117"
    Public Const MA_MGR_RPT_RMS_OCC_OOO_PERCEN As String = "118"
    Public Const MA_MGR_RPT_RMS_OCC_COMP_HSU_PERCEN As String = "119"
    Public Const MA_MGR_RPT_RMS_OCC_COMP_HSU_OOO_PERCEN As String = "120"
    ''' <summary>
    ''' The _1 and _2 variants take 122 and 123, while 121 is declared further down, so the
    ''' declaration order does not follow numeric order.
    ''' </summary>
    Public Const MA_MGR_RPT_RMS_OCC_COMP_HSU_1 As String = "122"
    Public Const MA_MGR_RPT_RMS_OCC_COMP_HSU_2 As String = "123"


    Public Const MA_MGR_RPT_RMS_AVAIL As String = "121"

    Public Const MA_MGR_RPT_GUEST_INHOUSE As String = "200"
    Public Const MA_MGR_RPT_GUETS_CANCEL As String = "201"
    Public Const MA_MGR_RPT_GUETS_NOSHOW As String = "202"
    Public Const MA_MGR_RPT_GUETS_ENRLY_DEP As String = "203"
    Public Const MA_MGR_RPT_GUETS_LATE_CANCEL As String = "204"
    Public Const MA_MGR_RPT_GUETS_RES_MADE_TODAY As String = "205"
    Public Const MA_MGR_RPT_GUETS_EXTENDED_STAY As String = "206"

    Public Const MA_MGR_RPT_RMS_ARR As String = "210"
    Public Const MA_MGR_RPT_GUETS_ARR As String = "211"

    Public Const MA_MGR_RPT_RMS_DEP As String = "220"
    Public Const MA_MGR_RPT_GUETS_DEP As String = "221"

    Public Const MA_MGR_RPT_GUETS_EXTEND As String = "230"
    Public Const MA_MGR_RPT_GUETS_WALKIN As String = "231"
    Public Const MA_MGR_RPT_GUETS_DAYUSE As String = "232"

    Public Const MA_MGR_RPT_RMS_ARR_TOMARROW As String = "240"
    Public Const MA_MGR_RPT_RMS_DEP_TOMARROW As String = "250"

    Public Const MA_MGR_RPT_GUETS_ARR_TOMARROW As String = "241"
    Public Const MA_MGR_RPT_GUETS_DEP_TOMARROW As String = "251"

    Public Const MA_MGR_RPT_GUETS_VIP As String = "252"

    Public Const MA_MGR_RPT_RMS_REVENUE As String = "300"
    Public Const MA_MGR_RPT_RMS_ARR_RATE_WITHOUT_COMP As String = "301"
    Public Const MA_MGR_RPT_RMS_AVERAGE_ROOM_RATE As String = "302"
    Public Const MA_MGR_RPT_RMS_ARR_HSU_COM As String = "303"
    Public Const MA_MGR_RPT_RMS_REVENUE_FB As String = "304"
    Public Const MA_MGR_RPT_RMS_REVENUE_OTHER As String = "305"
    Public Const MA_MGR_RPT_RMS_REVENUE_OTHER_OUTLET As String = "306"
    Public Const MA_MGR_RPT_RMS_REVENUE_SPA As String = "307"
    Public Const MA_MGR_RPT_TOTAL_REVENUE As String = "309"
    ''' <summary>
    ''' These three codes are sub-lines of MA_MGR_RPT_TOTAL_REVENUE, formed by appending ".1" to
    ''' ".3" to its code "309".
    ''' </summary>
    Public Const MA_MGR_RPT_TOTAL_REVENUE_SC As String = "309.1"
    Public Const MA_MGR_RPT_TOTAL_REVENUE_VAT As String = "309.2"
    Public Const MA_MGR_RPT_TOTAL_REVENUE_PLUSPLUS As String = "309.3"

    Public Const MA_MGR_RPT_GUETS_CORP As String = "400"
    Public Const MA_MGR_RPT_GUETS_GROUP As String = "401"
    Public Const MA_MGR_RPT_GUETS_TRAVEL As String = "402"
    Public Const MA_MGR_RPT_GUETS_RESV_SOURCE As String = "403"
    Public Const MA_MGR_RPT_GUETS_DIRECT As String = "404"
    Public Const MA_MGR_RPT_OCCUPANCY_TOMARROW As String = "501"
    Public Const MA_MGR_RPT_PERCENT_OCC_NEXT7 As String = "502"
    Public Const MA_MGR_RPT_TOTAL_PAYMENT As String = "600"

    ''' <summary>
    ''' Display labels pair with the codes above by name plus the _TEN suffix. Not every code has
    ''' one; for example, the _PERCEN codes have none. One pair differs in word order:
    ''' RMS_ARR_RATE_WITHOUT_COMP against RMS_RATE_ARR_WITHOUT_COMP_TEN.
    ''' </summary>
    Public Const MA_MGR_RPT_RMS_TOTAL_TEN As String = "Total Rooms In Hotel"
    Public Const MA_MGR_RPT_RMS_OOO_TEN As String = "Out Of Order"
    Public Const MA_MGR_RPT_RMS_TOTAL_OOO_TEN As String = "Total Rooms-OOO"
    Public Const MA_MGR_RPT_RMS_OOS_TEN As String = "Out Of Services Rooms"
    Public Const MA_MGR_RPT_RMS_OCC_TEN As String = "Rooms Occupied"
    Public Const MA_MGR_RPT_RMS_HSU_TEN As String = "House Use"
    Public Const MA_MGR_RPT_RMS_COMP_TEN As String = "Complimentary Rooms"
    Public Const MA_MGR_RPT_RMS_OCC_COMP_HSU_TEN As String = "Room OCC-Comp/HSU"
    Public Const MA_MGR_RPT_RMS_OCC_OOO_TEN As String = "% Rooms OCC-OOO"
    Public Const MA_MGR_RPT_RMS_OCC_COMP_OOO_TEN As String = "% Rooms OCC-OOO-Comp"
    Public Const MA_MGR_RPT_RMS_AVAIL_OOO_TEN As String = "Available Rooms-OOO"

    Public Const MA_MGR_RPT_GUEST_INHOUSE_TEN As String = "Guets In House"
    Public Const MA_MGR_RPT_GUETS_CANCEL_TEN As String = "Cancellation for day"
    Public Const MA_MGR_RPT_GUETS_NOSHOW_TEN As String = "No-Shows"
    Public Const MA_MGR_RPT_GUETS_ENRLY_DEP_TEN As String = "Ernly Derparture"
    Public Const MA_MGR_RPT_GUETS_LATE_CANCEL_TEN As String = "Late Cancenllation"


    Public Const MA_MGR_RPT_RMS_ARR_TEN As String = "Room Arrivals"
    Public Const MA_MGR_RPT_GUETS_ARR_TEN As String = "Guest Arrivals"

    Public Const MA_MGR_RPT_RMS_DEP_TEN As String = "Room Departures"
    Public Const MA_MGR_RPT_GUETS_DEP_TEN As String = "Guests Departures"

    Public Const MA_MGR_RPT_GUETS_EXTEND_TEN As String = "Extended Stay"
    Public Const MA_MGR_RPT_GUETS_WALKIN_TEN As String = "Walk In"
    Public Const MA_MGR_RPT_GUETS_DAYUSE_TEN As String = "Day Use"

    Public Const MA_MGR_RPT_RMS_ARR_TOMARROW_TEN As String = "Arri. Room Tomorrow"
    Public Const MA_MGR_RPT_RMS_DEP_TOMARROW_TEN As String = "Dep. Room Tomorrow"

    Public Const MA_MGR_RPT_GUETS_ARR_TOMARROW_TEN As String = "Arri. Guest Tomorrow"
    Public Const MA_MGR_RPT_GUETS_DEP_TOMARROW_TEN As String = "Dep. GuestsTomorrow"

    Public Const MA_MGR_RPT_RMS_REVENUE_TEN As String = "Room Revenue"
    Public Const MA_MGR_RPT_RMS_RATE_ARR_WITHOUT_COMP_TEN As String = "ARR Without Comps"

    Public Const MA_MGR_RPT_GUETS_CORP_TEN As String = "Company Guests"
    Public Const MA_MGR_RPT_GUETS_GROUP_TEN As String = "Groups Guests"
    Public Const MA_MGR_RPT_GUETS_TRAVEL_TEN As String = "Travel Agent Guests"
    Public Const MA_MGR_RPT_GUETS_RESV_SOURCE_TEN As String = "Reservation Source Guests"
    Public Const MA_MGR_RPT_GUETS_DIRECT_TEN As String = "Direct Guest"
    Public Const MA_MGR_RPT_OCCUPANCY_TOMARROW_TEN As String = "Occupancy Tomarrow"
    Public Const MA_MGR_RPT_PERCENT_OCC_NEXT7_TEN As String = "% Occupancy next 7 days"
    #End Region	'Common Variables 
End Class

''' <summary>
''' Groups the folio posting definitions: the kind of charge, how it was posted, payment purpose,
''' line status, amount category, and the string codes that identify each charge and payment.
''' </summary>
Public Class SOLVIZADefineTypeObject
    Public Enum TypeFlagParent
        RoomCharge = 0
        RestaurantCharge = 1
        MiniBarCharge = 2
        LaundryCharge = 3
        TelephoneCharge = 4
        OtherCharge = 5
        OtherPostingCode = 6
        Ticket = 7
        Massage = 8
        Payment = 9
        Rebate = 10
        LostBroken = 11
    End Enum
    Public Enum TypeFlagTypePost
        Automation = 0
        Manual = 1
        ManualAdvaceRoomCharge = 2
    End Enum
    ''' <summary>
    ''' Numbering starts at 1, so a default (zero) value of this enum matches no named member.
    ''' </summary>
    Public Enum TypePaymentReceived
        Reservation_Deposit = 1
        Interim_Prepaid = 2
        CheckOut_Payment = 3
        Cancel_Payment = 4
        NoShow_Payment = 5
        Exchange_Paymment = 6
    End Enum
    ''' <summary>
    ''' Rebate is 10 rather than the next number, which keeps it equal to TypeFlagParent.Rebate and
    ''' TypeTagDetailsObject.TienRebate.
    ''' </summary>
    Public Enum TypeStatus
        Active = 0
        Correction = 1
        Cancellation = 2
        CheckOut = 3
        Rebate = 10
    End Enum
    Public Enum TypeStatusEvent
        Reservation = 0
        Correction = 1
        Cancellation = 2
        CheckOut = 3
    End Enum
    ''' <summary>
    ''' TienPayment is 9 and TienRebate is 10, the same numbers as Payment and Rebate in
    ''' TypeFlagParent.
    ''' </summary>
    Public Enum TypeTagDetailsObject
        TienHangHoa = 0
        TienDichVu = 1
        TienThue = 2
        TienKhongPhanBiet = 3
        TienPayment = 9
        TienRebate = 10
    End Enum
    ''' <summary>
    ''' These rate codes hold the same text as SYMBOL_HOUSE_USE and SYMBOL_COMPIMENTARY below, so a
    ''' string test against either constant gives the same result.
    ''' </summary>
    Public Const MA_RATECODE_HOUSEUSE As String = "HSU"
    Public Const MA_RATECODE_COMPLIMENTARY As String = "COMP"
    Public Const MA_RATECODE_SHARED_GUETS As String = "SHARE"
    ''' <summary>
    ''' Each five-character payment code begins with this three-character prefix. For example, the
    ''' first LEN_MAIN_CODE characters of "90003" are "900".
    ''' </summary>
    Public Const MA_PAYMENT As String = "900"
    Public Const MA_PAYMENT_CASH_VND As String = "90001"
    Public Const MA_PAYMENT_CASH_USD As String = "90002"
    ''' <summary>
    ''' Card codes run 90003 to 90007 in the same order as TypeMakerCreditCard IDs 1 to 5, so the
    ''' code equals 90002 plus the ID (JCB: 90002 + 5 = 90007). ID_OTHER (9) and "90012" do not
    ''' follow this pattern.
    ''' </summary>
    Public Const MA_PAYMENT_CREDIT_CARD_VISA As String = "90003"
    Public Const MA_PAYMENT_CREDIT_CARD_MASTER As String = "90004"
    Public Const MA_PAYMENT_CREDIT_CARD_AMEX As String = "90005"
    Public Const MA_PAYMENT_CREDIT_CARD_DINNER As String = "90006"
    Public Const MA_PAYMENT_CREDIT_CARD_JCB As String = "90007"
    Public Const MA_PAYMENT_CITY_LEDGER As String = "90008"
    Public Const MA_PAYMENT_GUEST_LEDGER As String = "90009"
    Public Const MA_PAYMENT_ENTERTAIMENT As String = "90010"
    Public Const MA_PAYMENT_HOUSE_ACOUNT As String = "90011"
    Public Const MA_PAYMENT_CREDIT_CARD_OTHER As String = "90012"
    Public Const MA_PAYMENT_BANK_TRANFER As String = "90013"

    ''' <summary>
    ''' Its first three characters are "205", the same as MA_OTHER_CHARGE.
    ''' </summary>
    Public Const MA_LOST_BROKEN As String = "20511"

    ''' <summary>
    ''' The charge codes 200 to 206 and the rebate codes 100 to 106 below share their last two
    ''' digits per charge kind. For example, the laundry charge is "203" and its rebate is "103".
    ''' </summary>
    Public Const MA_ROOM_CHARGE As String = "200"
    Public Const MA_RESTAURANT_CHARGE As String = "201"
    Public Const MA_MINIBAR_CHARGE As String = "202"
    Public Const MA_LAUNDRY_CHARGE As String = "203"
    Public Const MA_TEL_CHARGE As String = "204"
    Public Const MA_TEL_CHARGE_IDD As String = "207"
    Public Const MA_OTHER_CHARGE As String = "205"
    Public Const MA_OTHER_POSTING_CHARGE As String = "206"
    ''' <summary>
    ''' These markers are five characters long, like the payment sub-codes, but they contain letters
    ''' and zeros instead of a numeric prefix.
    ''' </summary>
    Public Const MA_CONDENSE As String = "00000"
    Public Const MA_COMBINE As String = "0000A"
    Public Const MA_COMMENT As String = "000AA"
    Public Const MA_ALIAS As String = "00AAA"
    Public Const MA_ROOM_CHARGE_DAY_USE As String = "300"
    Public Const MA_ROOM_CHARGE_MANUAL As String = "301"
    Public Const MA_ROOM_CHARGE_VAT As String = "302"
    Public Const MA_ROOM_CHARGE_SC As String = "303"

    Public Const MA_REABATE_ROOM_CHARGE As String = "100"
    Public Const MA_REABATE_RESTAURANT_CHARGE As String = "101"
    Public Const MA_REABATE_MINIBAR_CHARGE As String = "102"
    Public Const MA_REABATE_LAUNDRY_CHARGE As String = "103"
    Public Const MA_REABATE_TEL_CHARGE As String = "104"
    Public Const MA_REABATE_OTHER_CHARGE As String = "105"
    Public Const MA_REABATE_OTHER_POSTING_CHARGE As String = "106"
    ''' <summary>
    ''' Three is the length of the main codes such as "200" and "900"; longer codes such as "20511"
    ''' and "90001" extend one of them.
    ''' </summary>
    Public Const LEN_MAIN_CODE As Integer = 3
    Public Const SYMBOL_AGENT As String = "AGENT"
    Public Const SYMBOL_CORP As String = "CORP"
    Public Const SYMBOL_LSTG As String = "LTSG"
    Public Const SYMBOL_WALKIN As String = "WI"
    Public Const SYMBOL_HOUSE_USE As String = "HSU"
    Public Const SYMBOL_COMPIMENTARY As String = "COMP"

    #Region "Common Variables "
    Public Const TEN_LOAI_REPORT_FREE As String = "FREE TIME"
    Public Const TEN_LOAI_REPORT_CASHIER As String = "CASHIER TIME"
    Public Const TEN_LOAI_REPORT_NIGHT As String = "NIGHT TIME"

    #End Region	'Common Variables 
End Class

''' <summary>
''' Holds the currency, card maker and payment method IDs, the package posting patterns, and the
''' Vietnamese labels used for invoices and payments.
''' </summary>
Public Class LANVITECDefineAccount
 
    Public Enum TypeDonViTienTe
        ID_VND = 1
        ID_USD = 2
    End Enum
    Public Enum TypeMakerCreditCard
        ID_VISA = 1
        ID_MASTER = 2
        ID_AMEX = 3
        ID_DINNER = 4
        ID_JCB = 5
        ID_OTHER = 9
    End Enum
    Public Enum TypePaymentMethodID
        ID_Cash = 1
        ID_CreditCard = 2
        ID_CityLedger = 3
        ID_GuestLesged = 4
        ID_HouseAccount = 5
        ID_Entertaiment = 6
    End Enum
    ''' <summary>
    ''' The value of FisrtnLastNight (3) equals FisrtNight Or LastNight (1 Or 2).
    ''' </summary>
    Public Enum TypePostExtra_Package
        AllNights = 0
        FisrtNight = 1
        LastNight = 2
        FisrtnLastNight = 3
        WekenDays = 4
    End Enum


    ''' <summary>
    ''' These labels contain Vietnamese diacritics, so the source file's encoding must keep them
    ''' intact.
    ''' </summary>
    Public Const TEN_LIEN_TUC_HOA_DON As String = "Liên tục HĐ"
    Public Const TEN_HOA_DON_HUY As String = "Hoá đơn huỷ"
    Public Const TEN_KHACH_NGOAI As String = "Khch ngoài"
    Public Const TEN_KHACH_LEI As String = "Khách lẻ"
    Public Const TEN_CHUYEN_SANG_PHONG As String = "Chuyển sang HĐ phòng"
    Public Const TEN_TIENMAT_VND As String = "Tiền mặt - VNĐ"
    Public Const TEN_TIENMAT_USD As String = "Tiền mặt - USD"
    Public Const TEN_TRA_CHAM As String = "Trả chậm"
    ''' <summary>
    ''' Single-letter codes that are compared as strings, so case matters: "d" does not equal "D".
    ''' </summary>
    Public Const MA_TINHCHAT_TAIKHOAN_D As String = "D"
    Public Const MA_TINHCHAT_TAIKHOAN_C As String = "C"
End Class

Public Class ZENLETECDefineApps
    Public Const ZENLETEC_ROOT_TREEVIEW As String = "BNHROOTTREE"
    Public Const ADD_NEW_ITEM As String = "ZENLETEC_ADDNEW"
    ''' <summary>
    ''' Numbering starts at 1, so zero is not a named customer kind.
    ''' </summary>
    Public Enum TypePhanLoaiKhachHang
        ZENLETECKhachHang = 1
        ZENLETECNhaCungCap = 2
        ZENLETECNoiBo = 3
        ZENLETECWalkIn = 4
        ZENLETECAgent = 5
        ZENLETECCompany = 6
        ZENLETECOther = 7
    End Enum
    ''' <summary>
    ''' Restaurant item groups run 3 and 6 to 12, interleaved with other kinds, and
    ''' ZENLETECNguyenLieu jumps to 20.
    ''' </summary>
    Public Enum TypePhanLoaiHangHoaDichVu
        ZENLETECHangHoaMiniBar = 1
        ZENLETECDichVu = 2
        ZENLETECHangHoaNhaHang1 = 3
        ZENLETECHangHoaGiatLa = 4
        ZENLETECHangHoa = 5
        ZENLETECHangHoaNhaHang2 = 6
        ZENLETECHangHoaNhaHang3 = 7
        ZENLETECHangHoaNhaHang4 = 8
        ZENLETECHangHoaNhaHang5 = 9
        ZENLETECHangHoaNhaHang6 = 10
        ZENLETECHangHoaNhaHang7 = 11
        ZENLETECHangHoaNhaHang8 = 12
        ZENLETECNguyenLieu = 20
    End Enum
    ''' <summary>
    ''' The two date patterns differ only in order: FORMAT_DATE puts the month first and
    ''' FORMAT_DATE_VN puts the day first, so the same text parses to different dates under each.
    ''' </summary>
    Public Const FORMAT_DATE As String = "MM/dd/yyyy"
    Public Const FORMAT_DATE_VN As String = "dd/MM/yyyy"
    Public Const FORMAT_DATE_TIME As String = "ddMMMyyyy HH:mm"
    ''' <summary>
    ''' With .NET custom numeric formats, 1234.5 gives "1,234.50" here and "1,235" with
    ''' FORMAT_NUMBER_VN. The group and decimal marks come from the culture in use.
    ''' </summary>
    Public Const FORMAT_NUMBER As String = "###,###,###,##0.00"
    Public Const FORMAT_NUMBER_VN As String = "###,###,###,##0"

    ''' <summary>
    ''' Because no digit placeholder is required, 1234.5 gives "1,234.5" and zero gives an empty
    ''' string.
    ''' </summary>
    Public Const FORMAT_CURRENTCY As String = "###,###,###.##"
    Public Const SOLVIZA_DEF_LOCAL_COUNTRY As String = "VN"
    Public Const SOLVIZA_DEF_LOCAL_COUNTRY2 As String = "VNM"

    ''' <summary>
    ''' The values are 0, 1, 2 and 4, so EWX_FORCE can be combined with Or: EWX_REBOOT Or EWX_FORCE
    ''' gives 6.
    ''' </summary>
    Public Enum TypeExitWindows
        EWX_SHUTDOWN = 1
        EWX_LOGOFF = 0
        EWX_REBOOT = 2
        EWX_FORCE = 4
    End Enum
    ''' <summary>
    ''' This enum and TYPE_OUTLET_CODE below have identical members and values, but they are
    ''' separate types, so moving a value between them goes through its integer.
    ''' </summary>
    Public Enum TypeOutetCode
        FO = 100
        POS = 300
    End Enum
    Public Enum TYPE_OUTLET_CODE
        FO = 100
        POS = 300
    End Enum
    ''' <summary>
    ''' Minus one serves as the general error value.
    ''' </summary>
    Public Const ZENLETEC_ERR_GENERAL As Integer = - 1
    ''' <summary>
    ''' Both bounds are date literals, which VB reads in month/day/year order whatever the culture.
    ''' </summary>
    Public Const ZENLETEC_MIN_DATE As Date = #1/1/1900#
    Public Const ZENLETEC_MAX_DATE As Date = #1/1/2070#
    ''' <summary>
    ''' This is an instance method, unlike the shared registry reader, so it needs an object of this
    ''' class. It passes nFlag (for example, a TypeExitWindows value) with a reserved 0 and discards
    ''' the returned Long.
    ''' </summary>
    Public Sub ExitWindows(ByVal nFlag As Integer)
        ExitWindowsEx(nFlag, 0)
    End Sub

    ''' <summary>
    ''' Opens the per-user subkey, reads its "UILanguage" value and returns it as text. OpenSubKey
    ''' returns Nothing when the key is absent, and the resulting exception goes to the Catch block,
    ''' so a missing key or value yields Nothing.
    ''' </summary>
    Public Shared Function ReadRegistryKeyLangauge() As String
        Try
            Dim objRegistry As Microsoft.Win32.RegistryKey
            objRegistry = Microsoft.Win32.Registry.CurrentUser
            objRegistry = objRegistry.OpenSubKey("Software\\ZennoLix\\FOManagment\\UILanguage")
            Dim objValueRegistry As Object = objRegistry.GetValue("UILanguage")
            ' The key is closed before ToString runs, so the handle is released on the success
            ' path. An exception thrown earlier skips this line.
            objRegistry.Close()
            Return objValueRegistry.ToString

        Catch ex As Exception
            ' Callers must handle Nothing; every exception in the Try block ends up here.
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Private, so it is reached only through ExitWindows. The Long parameters are 64-bit in
    ''' VB.NET, and the Integer flag widens to fit them.
    ''' </summary>
    Private Declare Function ExitWindowsEx Lib "tuser32" (ByVal uFlags As Long, ByVal dwReserved As Long) As Long
End Class
