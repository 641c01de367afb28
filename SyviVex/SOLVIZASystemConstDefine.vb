' Groups three enumerations as nested types of one public class, giving named integer codes for
' system option keys, door lock systems and telephone exchange (PABX) systems. The types hold no
' state and declare no methods. Each member's numeric value comes only from its position: the
' first member's start value plus its place in the list. Blank lines and comment lines inside an
' enumeration do not change any value.
Namespace Global
Public Class SOLVIZASystemConstDefine

    ''' <summary>
    ''' Only the first member has an explicit value. Every later member is one more than the member
    ''' before it. Inserting, removing or reordering a member therefore changes the number of every
    ''' member below it, and any code or saved data that relies on those numbers would then point at
    ''' a different option. New members are safest added at the end.
    ''' </summary>
    Public Enum SystemOptions
        ''' <summary>
        ''' Starting at 1 means no option has the value 0, which is the default of an uninitialised
        ''' variable of this enum type. Counting on from here, TienTeNgamDinh is 2 and ChongLenThue
        ''' is 3.
        ''' </summary>
        UserDefault = 1
        TienTeNgamDinh
        ChongLenThue

        ''' <summary>
        ''' The blank line above does not leave a gap in the numbering, so this member is 4,
        ''' directly after ChongLenThue at 3.
        ''' </summary>
        NhaHangNgamDinh
        LTSP
        NightAuditorType
        NightAuditorTime
        TimeDelayNoShow
        VATChargeFactor
        ServicesChargeFactor
        ArrivalDefaultAdd
        NightStay
        ExtraBed
        TimeDelayForServe
        MinibarIncludeVAT
        LaundryInculdeVAT
        OtherServicesIncludeVAT
        MinibarMustInputDetailItems
        LaundryMustInputDetailsItems
        RoomChargeIncludedVATAndSC
        CheckVATInvoiceWhenCheckOut
        TimeToChangePMHousekeeping
        AutomaticSendEmail
        EmailAddress
        EmailAltertive
        TimeToSendEmail
        SMTPDefault
        EmailFrom
        AR_InputeVoucherCityLedger
        AR_CheckDateWhenInput
        FO_AutoUpdateGuest
        FO_InputDescriptionForCancelReservation
        CheckLimitCityLedger
        AutomacticApplyVATChargeFB
        AutomacticApplyServiceChargeFB
        DefaultCurrencyAtFB
        DefaultCurrencyAtOtherOutlet
        PrintResgistrationCardWhenWlakIN
        TotalFloor
        TotalRoomInFloor
        FloorStartRoom
        GridHeight
        GridWidth
        AllowedChangeArrivalDate
        AllowedChangeDepartureDate
        ShowPlanByFloor
        AutoCancelCutOfDate
        AutoInputVoucherNumber

        ''' <summary>
        ''' Counting on from UserDefault at 1, AutoInputVoucherNumber is 48, so this member is 49
        ''' despite the blank line. MinibarIncludedSC is 50 and OtherServiceIncludeSC is 51.
        ''' </summary>
        LaundryIncludeSC
        MinibarIncludedSC
        OtherServiceIncludeSC


        ''' <summary>
        ''' The two blank lines above leave no gap either, so this member is 52.
        ''' </summary>
        VoucherMinibarRequireNumber
        VoucherLaundryRequireNumber
        VoucherOtherRequireNumber
        RebateRequireNumber
        AutoChargeLateCO
        TimeToCheckOut
        LateChechOut1
        LateCheckOut2
        OTO1
        OTO2
        TimeAcceptCancelCI
        AutoChargeBankFee
        COM_EnableComunicationPABX
        COM_COMPortToPABX
        COM_COMPortToLockSystem
        COM_IPPABXServer
        COM_IPLockServer
        COM_IPPortToPABX
        COM_IPPortToLockSystem
        COM_EnableLockSystem
        COM_BaudRateToPABX
        COM_BaudRateToLockSystem
        LockSystem
        PABXSystem
        CodeLocal
        VAT_FB
        InputUserNameWhenShowFolio
        IntergratedWithISS
        TaoPhieuXuatKho_POS
        TaoPhieuThu_FO
        TaoPhieuThu_POS
        TachThueKhiChuyenDuLieu
        TaoPhieuXuatKho_Minibar
        TaoPhieuXuatKho_HSKP
        CheckCreditCardNumber
        GiaNhapVaoDaBaoGomVAT
        '-------------------------------------------------------------------------------
        'Quản lý giảm giá và thiết lập RateCode
        '-------------------------------------------------------------------------------
        TuDongTachThueTrenCacTKTK
        TuDongTachBreakfats
        TyleGiamGiaSoVoiRateCode

        SoLuongCopyHoaDonPOSKhiIn
        BatBuocInFolioTruocKhiCheckOut
        KiemTraThongTinHoSoKhach
        TheoDoiCongNoTheoTungPhong
        KetNoiVoiPABX

        NhapSoFolioNgaySauKhiIn
        AutomaticGenerateInvoiceNo
        ConnectWithCookingOrder
        SoLeCuaTienSauDauPhay

        'Tích hợp ISS_COM
        TenCSDL_ISS
        Ma_DVCS_ISS

        SoLuongKhachLeNgamDinh
        SoLuongKhachDoanNGamDinh

        DonGiaExtraBedKhachLe
        DonGiaExtraBedKhachDoan
        '------22-03-2011-----
        'Tính tiền theo giờ
        TuDongTinhTienTheoGio
        TuDongTinhTienTheoGio_BlockDau
        TuDongTinhTienTheoGio_BlockTiepTheo
        TuDongTinhTienTheoGio_SoDungSai


        ' Thiết lập hiển thị in phiếu thông báo
        Print_GuestInHouse
        Print_Arrival
        Print_Departure

        '//City Ledger
        CheckCityLedger_Company
        Check_RateCode
        Check_Res_Source
        Check_Res_Type
        Check_Res_Market
        PostRoomChargeSharedGuests
        TruyenKhach_CI_ToDay_PA18
        ConnectingRooms

        FO_InputDescriptionForCancelCheckIn
        FO_InputDescriptionForCancelCheckOut

        TachTaiKhoan2013

        Check_Birthday
        Check_Passport
        Check_Nationality

        TuDongGanAutoID
        DateTimeFormat
        AttachCommentRouting

        DefaultSummaryWhenPrintFolio
        Check_COM_AGENT
        CheckOutletPayment
        SoNgayNgamDinh_Forecast
        SoNgayNgamDinh_RoomRack
        AutoChangeRateWithExchangeRate
        AutoChangeRateCodeForDayUse
        TuInHoaDonGTGT_FO
        DisableHSU
        DisableCOMP
        AutoApplyGuestAddressSameCompany
        KhongThayDoiHoaDonKhiDaIn
        MaDVCS_ISS2
        HeThongKeToan1So

        KhachCheckOutMoiDoDoanhThu

        AutoSetMaster
        AutoGenCommentMinibar
        AutoGenISSVoucher
        KyHieuHoaDonGTGT
        DienGiaiFolioLayTheoVN
        KhongLayVoucherNoVaoDienGiaiFolio
        TuDongLayPaymentMethod

        NgamDinhInGTGT_FO
        LayNgayHienThoiKhiInHoaDon
        DoiTienCoHachToan
        GhiLaiCacFolioNO
        GiaPOSChuaBaoGomThuePhi

        EmailCustomerService
        eInvoice

        AutoCheckTracerUnressolved
    End Enum

    '----------------------------------------------------------------------
    'System Lock 
    '-----------------------------------------------------------------------
    Public Enum SystemLOCK
        ''' <summary>
        ''' With no explicit value, numbering starts at 0, so NONE is 0 and HANDSOME, the twelfth
        ''' member, is 11.
        ''' </summary>
        NONE
        ONITY
        HUNE
        ORBITA
        BETECH
        BINGO
        ADEL
        HAFELE
        SANTOS
        VINGCARD
        TEMIC
        HANDSOME
    End Enum
    '----------------------------------------------------------------------
    'DevelopPABX 
    '-----------------------------------------------------------------------
    Public Enum SystemPABX
        ''' <summary>
        ''' Numbering also starts at 0 here, so None is 0 and Nec is 5. As in the other
        ''' enumerations, reordering these members changes their values.
        ''' </summary>
        None
        Alcaltel
        Panasonic
        Siemens
        SamSung
        Nec
    End Enum

End Class
End Namespace
