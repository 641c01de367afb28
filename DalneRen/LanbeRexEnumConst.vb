' Numeric codes for the hotel system's user actions and tables, plus a two-member enum that reuses
' two of the action codes. Every member is given an explicit value, so moving a line keeps its
' number, while renumbering a member changes the integer its name converts to.
Imports BLData60.BNHEnumData
''' <summary>
''' Serves only as a container, so callers reach the enums as LanbeRexEnumConst.SystemActionID and
''' LanbeRexEnumConst.SystemTableID.
''' </summary>
Public Class LanbeRexEnumConst

    ''' <summary>
    ''' Action codes backed by Integer. The values do not form one unbroken sequence: there are gaps
    ''' between the runs, and later runs start at 500 and 3900, so a new member needs a number that
    ''' no other member uses.
    ''' </summary>
    Public Enum SystemActionID
        InsertData = 1
        ShowData = 2
        UpdateData = 4
        DeleteData = 5
        'Roomm Rate Transaction
        Cancellation = 5
        ''' <summary>
        ''' Reservation and in-house each take five consecutive codes in New, Show, Update, Delete,
        ''' Cancel order: 6 to 10 and 11 to 15.
        ''' </summary>
        NewReservation = 6
        ShowReservation = 7
        UpdateReservation = 8
        DeleteReservation = 9
        CancelReservation = 10
        NewInHouse = 11
        ShowInHouse = 12
        UpdateInHouse = 13
        DeleteInHouse = 14
        CancelInHouse = 15
        'Danh muc
        NewGuest = 16
        ''' <summary>
        ''' The run that starts at NewGuest = 16 gives Guest, Company, Agent, MiniBar, Laundry, FB
        ''' and OtherServices four codes each, in New, Show, Update, Delete order, ending at 43. For
        ''' a code n in this run, (n - 16) \ 4 gives the entity's position; UpdateAgent 26 gives 10
        ''' \ 4 = 2, the third entity.
        ''' </summary>
        ShowGuest = 17
        UpdateGuest = 18
        DeleteGuest = 19
        NewCompany = 20
        ShowCompany = 21
        UpdateCompany = 22
        DeleteCompany = 23
        NewAgent = 24
        ShowAgent = 25
        UpdateAgent = 26
        DeleteAgent = 27
        NewMiniBar = 28
        ShowMiniBar = 29
        UpdateMiniBar = 30
        DeleteMinibar = 31
        NewLaundry = 32
        ShowLaundry = 33
        UpdateLaundry = 34
        DeleteLaundry = 35
        NewFB = 36
        ShowFB = 37
        UpdateFB = 38
        DeleteFB = 39
        NewOtherServices = 40
        ShowOtherServices = 41
        UpdateOtherServices = 42
        DeleteOtherServices = 43

        'ROOM STATUS
        UpdateStatusRoom = 48
        'Exchange RATE
        ChangeExchangeRate = 49
        ' Security Administator
        SetRights = 50
        ''' <summary>
        ''' SetRights is 50 and SystemConfiguration 51. They follow UpdateStatusRoom 48 and
        ''' ChangeExchangeRate 49, and no member takes 44 to 47.
        ''' </summary>
        SystemConfiguration = 51
        ' Report
        ShowReportAdmin = 52
        ShowReportFrontOffice = 53
        ShowReportAccount = 54
        ChangePriceItemInFB = 55
        ChangeRoomRate = 56
        ChangePriceItemInFO = 57
        ChangePriceItemInHSKP = 58
        'Discount
        ChangeDiscountRoomRate = 59
        ChangeDiscountFB = 60
        ChangeDiscountMiniBar = 61
        ChangeDiscountLaundry = 62
        ChangeDiscountOtherServices = 63
        'Folio
        PrintFolio = 64

        DeleteFolio = 65
        RoutingFolio = 66
        BreakFolio = 67
        CombineFolio = 68
        RunNight = 69
        ShowFolio = 70
        UpdateFolio = 71
        NewFolio = 72

        ' System Option
        ChangeSystemOption = 73

        ChangeRoomType = 74
        ' RoomStatus
        BlockUnblockRoomStatus = 75
        ''' <summary>
        ''' These two room-status codes, 75 and 76, are separate from UpdateStatusRoom 48.
        ''' </summary>
        ChangeStatusRoom = 76
        'InHouse
        CheckIn = 77
        CheckOut = 78
        ChangeRateInHouse = 79
        'Room Assignment
        ChangeRoom = 80
        UpgrateRoom = 81
        ChangeRateCode = 82
        ' Folio
        FilterFolio = 83
        ''' <summary>
        ''' The folio codes from FilterFolio 83 to CorrectionFolio 93 have no gap. The Adjust codes
        ''' 87 to 92 cover room charge, FB, MiniBar, Laundry, Telephone and OtherServices, in that
        ''' order.
        ''' </summary>
        SplitFolio = 84
        RebateFolio = 85
        TransferFolio = 86
        AdjustRoomCharge = 87
        AdjustFB = 88
        AdjustMiniBar = 89
        AdjustLaundry = 90
        AdjustTelephone = 91
        AdjustOtherServices = 92
        CorrectionFolio = 93
        ' SYSADM
        ShowSpyTraceTime = 94
        ''' <summary>
        ''' ShowSpyTraceTime is 94 and ShowSpyTraceAction 95, so
        ''' CInt(SystemActionID.ShowSpyTraceAction) gives 95.
        ''' </summary>
        ShowSpyTraceAction = 95
        ' FB

        OpenItemFB = 96
        Payment = 97
        GeneralDataFB = 98
        ReActiveReservatin = 99
        ReActiveInHouseReser = 100
        CancelCheckOut = 101
        CancelCheckIn = 102

        ' Housekeeping

        CombineRoom = 103
        BreakeRoom = 104
        ' Report
        ReportGuestInHouse = 105
        ReportArrival = 106
        ReportDeparture = 107
        ReportCompanyAgent = 108
        ReportReservation = 109
        ReportRoomRate = 110
        ReportRoomStatus = 111
        DeleteInvoiceVAT = 112
        ShowInvoiceVAT = 113
        ' FOLIO
        AdminFB = 114
        AdvanceRoomCharge = 115
        ManualRoomCharge = 116

        ' A/R
        AR_NewAccountReceivable = 117
        ''' <summary>
        ''' The AR codes 117 to 122 and 126 to 128 are split by the HSKP lost-and-found codes 123 to
        ''' 125, so the AR members do not form one contiguous range.
        ''' </summary>
        AR_EditAccountReceivable = 118
        AR_DeleteAccountReceivable = 119
        AR_OverriesBlackList = 120
        AR_TransferTrace_Insert = 121
        AR_TransferTrace_update = 122

        HSKP_NewLostAndFound = 123
        HSKP_EditLostAndFound = 124
        HSKP_DeleteLostAndFound = 125
        AR_NewAccountDetails = 126
        AR_EditAccountDetails = 127
        AR_DeleteAccountDetails = 128
        'Ticket
        TK_NewTicket = 129
        ''' <summary>
        ''' Ticket takes 129 to 132 and Events 133 to 136, each again in New, Show, Update, Delete
        ''' order.
        ''' </summary>
        TK_ShowTicket = 130
        TK_UpdateTicket = 131
        TK_DeleteTicket = 132
        'Events
        EV_NewEvents = 133
        EV_ShowEvents = 134
        EV_UpdateEvents = 135
        EV_DeleteEvents = 136
        'FB
        NormOfMeals = 137
        UnSetGroupMaster = 138
        OverridesNightAudit = 139
        PrintFolioFB = 140
        UndoNightAuditor = 141
        SetExchangeRate = 142

        ''' <summary>
        ''' From 143 to 148, PhieuNhap gets Input, Edit and Delete codes, then PhieuXuat gets the
        ''' same three.
        ''' </summary>
        InputPhieuNhap = 143
        EditPhieuNhap = 144
        DeletePhieuNhap = 145
        InputPhieuXuat = 146
        EditPhieuXuat = 147
        DeletePhieuXuat = 148
        ' Hskp
        AssignRoomRight = 149
        OverFullReservation = 150
        ShowRoomPlan = 151
        ShowRoomRack = 152
        ChangeFixRate = 153
        ''' <summary>
        ''' The Prohit codes are spread across two places, 154 to 156 here and 168 to 170 further
        ''' down.
        ''' </summary>
        ProhitChangeRateOnRateCode = 154
        ProhitChangeRateUnderRateCode = 155
        ProhitCorrectionFB = 156

        TransferToAccount = 157
        EditDataTransfer = 158

        ''' <summary>
        ''' The three OverridesNight_ codes, 159 to 161, are separate from OverridesNightAudit 139
        ''' and UndoNightAuditor 141.
        ''' </summary>
        OverridesNight_EditInHouse = 159
        OverridesNight_CancelCheckOut = 160
        OverridesNight_EditFolioCheckOut = 161
        ' IN HOUSE
        AdvanceBalance = 162
        ExportFolio = 163
        ' Bill in
        RePrintFolioFO = 164
        RePrintPOSInvoice = 165
        ' FB
        NewItemsAfterPrintPOS = 166
        OverridesDoNotMove = 167
        ProhitOverridesNoPos = 168
        ProhitAssignRoomToVD = 169
        ProhitShowRateOnProfile = 170

        ''' <summary>
        ''' The numbering jumps from 170 to 173 here, so no member takes 171 or 172.
        ''' </summary>
        CreateKeyCard = 173

        CheckInToVD = 174
        EditCode_NhomHangPOS = 175
        CheckInToUnInpected = 176
        ResetVATNumber = 177
        ''' <summary>
        ''' After ResetVATNumber 177, a separate run starts at 500 and goes on to 502.
        ''' </summary>
        DeleteOnFolio = 500
        POSEditOrderAfterSetled = 501
        EditKetNoi_ISS = 502
        'Cancellation Voucher
        CancellationFB = 3900
        ''' <summary>
        ''' This run starts at CancellationFB = 3900 and rises by one through ChangeToInspected =
        ''' 3922, far above the lower codes; CorrectionFB is 3901.
        ''' </summary>
        CorrectionFB = 3901
        PrintVoucherFB = 3902
        PaymentFB = 3903
        PrintAliasFB = 3904
        PrintOrderFB = 3905
        ChangeRoomInFBVoucher = 3906
        MergeGuetsProfile = 3907
        MergeCompanyProfile = 3908
        MergeAgentProfile = 3909
        AssignRoom = 3910
        SetGroupMaster = 3911
        RoutingRoom = 3912
        ActiveInvoiceVAT = 3913
        CancelInvoiceVAT = 3914
        InsertPostOtherCode = 3915
        UpdatePostOtherCode = 3916
        UpdatePayment = 3917
        Condense = 3918
        ChangeDepartureDate = 3919
        SetToNoShow = 3920
        ChangeToISS = 3921
        ChangeToInspected = 3922
    End Enum

    ''' <summary>
    ''' Table codes backed by Integer, running from 1 to 107 with no gap, then 110 to 117 and 120 to
    ''' 125.
    ''' </summary>
    Public Enum SystemTableID
        DMUC_FODonGiaPhong = 1   'DonGiaPhong
        DMUC_FODonGiaHangHoa = 2  'DonGiaHangHoa
        DMUC_FODonGiaDichVu = 3 'DonGiaDichVu
        DMUC_CHNhomHang = 4
        DMUC_FOTrangThaiPhong = 5
        DMUC_FOLoaiPhong = 6
        DMUC_CHTinhTrang = 7
        DMUC_CHPhanLoaiGiayTo = 8
        DMUC_CHHangHoaDichVu = 9
        DMUC_CHDoDung = 10
        DMUC_FOMiniBar = 11
        DATA_FOChiTietDinhMucHangHoaMiniBar = 12
        DMUC_FOPhong = 13
        DATA_FOChiTietDoDungTrongPhong = 14
        DATA_CHThongTinGiayTo = 15
        DMUC_FONhaHang = 16
        DMUC_CHPhanLoaiKhachHang = 17
        DMUC_CHKhachHang = 18
        DATA_FOGiaoDichDienThoai = 19
        DMUC_CHDonViTienTe = 20
        DATA_FOTransactRooms = 21
        DMUC_FOGuestTitle = 22
        DMUC_FOGuestType = 23
        DMUC_CHGuestLanguages = 24
        DMUC_FOGuestSource = 25
        DMUC_CHCreditCardMadeBy = 26
        DMUC_FOReservationMarket = 27
        DMUC_CHPaymentMethod = 28
        DMUC_CHQuocGia = 29
        DMUC_FODiscountAuthority = 30
        DMUC_FOSpecial = 31
        DMUC_FOPackages = 32
        DMUC_FODiscountReason = 33
        DMUC_FOReservationSource = 34
        DMUC_FOReservationType = 35
        DMUC_FORateCode = 36
        DATA_FOPaymentExpenses = 37
        DATA_FOFlyInformation = 38
        DATA_FOReservation = 39
        DATA_FOGuest = 40
        BS_DATA_ThoiGianTruyNhap = 41
        BS_DMUC_Nhom = 42
        BS_DMUC_NguoiDung = 43
        ''' <summary>
        ''' BS_DMUC_Quyen is 44 and BS_DMUC_QuyenNhom is 46. Their names match the table-name
        ''' strings that the permission helpers pass to BLColMaTenParent and BSPhanQuyenNguoiDung,
        ''' but those calls pass the text, not these numbers.
        ''' </summary>
        BS_DMUC_Quyen = 44
        BS_DMUC_QuyenNguoiDung = 45
        BS_DMUC_QuyenNhom = 46
        BS_DATA_TheoDoiHoatDong = 47
        DATA_CHTheoDoiTyGia = 48
        DMUC_CHTuyChon = 49
        DATA_FOMessage = 50
        DATA_FOTracerMessage = 51
        DATA_CHTheoDoiGiaTri = 52
        DATA_FOGroupFolio = 53
        DATA_FOChiTietGiaoDichNhaHang54 = 54
        DMUC_CHTaiKhoanThongKe = 55
        DATA_FOGiaoDichNhaHang = 56
        DMUC_CHKieuThanhToan = 57
        DATA_CHAcountSummaryReport = 58
        DATA_CHAccountBalanceReport = 59
        DATA_FOChiTietGiaoDichMiniBar = 60
        DATA_FOChiTietGiaoDichLaundry = 61
        DATA_FOChiTietGiaoDichHangHoaDichVuKhac = 62
        DATA_FOFolio = 63
        DATA_FOGroupFolioPayment = 64
        DATA_FOGiaoDichHangHoaMiniBar = 65
        DATA_GiaoDichHangHoaDichVuKhac = 66
        DATA_GiaoDichQuanAoGiatLa = 67
        DATA_HSKRoomStatus = 68
        DATA_HSKRoomAssignment = 69
        DATA_CHCustomerDiscount = 70
        DATA_CHCustomerFree = 71
        DATA_CHCustomerFreeItem = 72
        DMUC_TaiKhoanGiamTru = 73
        DMUC_CHResortServices = 74
        DATA_CHCheckTicket = 75
        DATA_CHKhachHang2 = 76
        DATA_CHTicket = 77
        DATA_CHChiTietTicket = 78
        DMUC_RSKindTicket = 79
        DMUC_CHLocation = 80
        DATA_RSMassage = 81
        DATA_RSGirl = 82
        DATA_FORebate = 83
        DATA_HSKDetailSupuvisorCheckList = 84
        DATA_HSKSupervisorCheckList = 85
        DATA_BOMGiaoDichDienThoai = 86
        DMUC_HSKPQuanAoGiatLa = 87
        DATA_HSKBlockRooms = 88
        BS_DATA_TheoDoiGiaTri = 89
        DATA_FONightAuditor = 90
        DMUC_FBTable = 91
        DATA_FOInvoiceVAT = 92
        DMUC_CHTaiKhoan = 93
        DATA_FOPostingCode = 94
        DMUC_CHDinhMucSanPham = 95
        DATA_KHPhieuXuatNhap = 96
        DATA_KHDonHangXuatNhap = 97
        DATA_FOChiTietDinhMucNhaHang = 98
        DATA_CHNightTemp = 99

        DATA_ARReminderLetter = 100
        DATA_ARAcountName = 101
        DATA_ARDetails = 102
        DATA_ARTransferTracer = 103
        DATA_HSKPLostFound = 104
        DATA_FOEvents = 105
        DATA_FOTicket = 106
        DMUC_CHDinhNghiaTK = 107

        ''' <summary>
        ''' Numbering resumes at 110 after DMUC_CHDinhNghiaTK = 107, so no member takes 108 or 109.
        ''' </summary>
        DMUC_CHDoTieuHaoPhong = 110
        DATA_FOSpyPrintFolio = 111
        DATA_FOCancellationReason = 112
        DMUC_FOCancelReason = 113
        DATA_FOExtraCharge = 114
        DATA_HSKPRoomAttendant = 115
        DMUC_FOPackagesDetails = 116

        DATA_FOTransactRoomsRateDetails = 117
        ''' <summary>
        ''' The codes jump from 117 to 120 here, so no member takes 118 or 119.
        ''' </summary>
        DATA_FOMember = 120
        DATA_CHMemberType = 121
        DATA_FOEventDeposite = 122
        DATA_FOExchangeForeign = 123

        ''' <summary>
        ''' The last two codes, 124 and 125, continue the run that began at 120.
        ''' </summary>
        DMUC_CHHangHoaDichVu_LostBreak = 124
        DATA_FOGiaoDichHangHoaLostBroken = 125
    End Enum
End Class

''' <summary>The actions on a logged value change, as SystemActionID codes.</summary>
Public Enum EnumHotelActionsInvoice
    ''' <summary>
    ''' Add converts to 1 because it is defined as the InsertData code, and both enums are backed by
    ''' Integer.
    ''' </summary>
    Add = LanbeRexEnumConst.SystemActionID.InsertData
    ''' <summary>
    ''' Edit is 4, the same as UpdateData. No member here equals 2 or 5, so ShowData and DeleteData
    ''' have no counterpart in this enum.
    ''' </summary>
    Edit = LanbeRexEnumConst.SystemActionID.UpdateData
End Enum
