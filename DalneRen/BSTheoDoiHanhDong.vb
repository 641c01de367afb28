' Holds one record made of a parent BSNguoiDung, a TableID, an ActionID, an ObjectID and a date in
' NgayThang, and moves it between the database, a dialog form and ListView rows. Load, Save,
' Delete and DeleteByParent each come in two forms: a SqlClient form that runs on DBWork, and an
' IsAccess overload that runs on ACCWork through OleDb. Both forms call stored procedures named
' from TableName plus a suffix. Show opens frmTheoDoiHoatDong and binds the form's controls into
' this object's WithEvents fields with SetControlToObject; only after that can ShowObject,
' TakeObject and ResetControls work. TableShow and ActionShow turn the numeric codes into display
' text, and ShowToListView writes that text into list columns.
Imports BLData60.BNHDataLibrary
''' <summary>
''' Each instance is built with a new parent object and a sequence number. Callers set the three
''' codes or call Load, then Save, Show or ShowToListView.
''' </summary>
Public Class BSTheoDoiHanhDong
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Shared by all instances. Each constructor adds one to it, so it counts objects built in this
    ''' process, not rows in the database.
    ''' </summary>
    Private Shared mintCount As Integer
    ''' <summary>
    ''' This instance's sequence number, copied from mintCount at construction. The first object
    ''' built gets 1 and the third gets 3.
    ''' </summary>
    Private mvarCountMe As Integer
    ''' <summary>
    ''' Returns this object's sequence number, not a count of items. A copy made by Copy keeps its
    ''' source's number, because MemberwiseClone copies this field.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get

            Return mvarCountMe
        End Get
    End Property
    '======================================================================
    ' Using for form
    '-----------------------------------------------------
    ' Properties names may not match to table's fields names
    '-----------------------------------------------------
    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    ''' <summary>
    ''' These WithEvents fields stay Nothing until SetControlToObject assigns the form's controls to
    ''' them. That assignment is what connects the Handles-clause procedures further down to those
    ''' controls.
    ''' </summary>
    Private WithEvents cmdOK As Button
    Private WithEvents cmdCancel As Button
    Private WithEvents cmdNone As Button
    Private WithEvents cmdPrint As Button
    Private WithEvents txtTableID As TextBox
    Private WithEvents txtActionID As TextBox
    Private WithEvents txtObjectID As TextBox
    ''' <summary>
    ''' Key of the stored row; 0 means not yet saved. With 0, Save inserts, Delete returns without
    ''' touching the database, and ShowObject disables cmdPrint.
    ''' </summary>
    Private mvarID As Integer     ' Use for key fields
    Private mvarParent As PRINOVO.BSNguoiDung        ' Use for Parent
    Private mvarTableID As Integer
    Private mvarActionID As Integer
    Private mvarObjectID As Integer
    Private mvarNgayThang As Date
    Public Property NgayThang() As Date
        Get
            Return mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns a fixed table name for TableID. The mapping is by number only, so renumbering or
    ''' reusing a case changes what every existing record displays.
    ''' </summary>
    Public ReadOnly Property TableShow() As String
        Get
            'Lua chon table
            Select Case TableID
                Case 1
                    ' Several names, here and for codes 3, 5, 12, 67, 79 and 105, end with a
                    ' space, and the space is returned as part of the text.
                    Return "DMUC_FODonGiaPhong "
                Case 2
                    Return "DMUC_FODonGiaHangHoa"
                Case 3
                    Return "DMUC_FODonGiaDichVu "
                Case 4
                    Return "DMUC_CHNhomHang"
                Case 5
                    Return "DMUC_FOTrangThaiPhong "
                Case 6
                    Return "DMUC_FOLoaiPhong"
                Case 7
                    Return "DMUC_CHTinhTrang"
                Case 8
                    Return "DMUC_CHPhanLoaiGiayTo"
                Case 9
                    Return "DMUC_CHHangHoaDichVu"
                Case 10
                    Return "DMUC_CHDoDung"
                Case 11
                    Return "DMUC_FOMiniBar"
                Case 12
                    Return "DATA_FOChiTietDinhMucHangHoaMiniBar "
                Case 13
                    Return "DMUC_FOPhong"
                Case 14
                    Return "DATA_FOChiTietDoDungTrongPhong"
                Case 15
                    Return "DATA_CHThongTinGiayTo"
                Case 16
                    Return "DMUC_FONhaHang"
                Case 17
                    Return "DMUC_CHPhanLoaiKhachHang"
                Case 18
                    Return "DMUC_CHKhachHang"
                Case 19
                    Return "DATA_FOGiaoDichDienThoai"
                Case 20
                    Return "DMUC_CHDonViTienTe"
                Case 21
                    Return "DATA_FOTransactRooms"
                Case 22
                    Return "DMUC_FOGuestTitle"
                Case 23
                    Return "DMUC_FOGuestType"
                Case 24
                    Return "DMUC_CHGuestLanguages"
                Case 25
                    Return "DMUC_FOGuestSource"
                Case 26
                    Return "DMUC_CHCreditCardMadeBy"
                Case 27
                    Return "DMUC_FOReservationMarket"
                Case 28
                    Return "DMUC_CHPaymentMethod"
                Case 29
                    Return "DMUC_CHQuocGia"
                Case 30
                    Return "DMUC_FODiscountAuthority"
                Case 31
                    Return "DMUC_FOSpecial"
                Case 32
                    Return "DMUC_FOPackages"
                Case 33
                    Return "DMUC_FODiscountReason"
                Case 34
                    Return "DMUC_FOReservationSource"
                Case 35
                    Return "DMUC_FOReservationType"
                Case 36
                    Return "DMUC_FORateCode"
                Case 37
                    Return "DATA_FOPaymentExpenses"
                Case 38
                    Return "DATA_FOFlyInformation"
                Case 39
                    Return "DATA_FOReservation"
                Case 40
                    Return "DATA_FOGuest"
                Case 41
                    Return "BS_DATA_ThoiGianTruyNhap"
                Case 42
                    Return "BS_DMUC_Nhom"
                Case 43
                    Return "BS_DMUC_NguoiDung"
                Case 44
                    Return "BS_DMUC_Quyen"
                Case 45
                    Return "BS_DMUC_QuyenNguoiDung"
                Case 46
                    Return "BS_DMUC_QuyenNhom"
                Case 47
                    Return "BS_DATA_TheoDoiHoatDong"
                Case 48
                    Return "DATA_CHTheoDoiTyGia"
                Case 49
                    Return "DMUC_CHTuyChon"
                Case 50
                    Return "DATA_FOMessage"
                Case 51
                    Return "DATA_FOTracerMessage"
                Case 52
                    Return "DATA_CHTheoDoiGiaTri"                 ' TraceValue 
                Case 53
                    Return "DATA_FOGroupFolio"
                Case 54
                    Return "DATA_FOChiTietGiaoDichNhaHang"
                Case 55
                    Return "DMUC_CHTaiKhoanThongKe"
                Case 56
                    Return "DATA_FOGiaoDichNhaHang"
                Case 57
                    Return "DMUC_CHKieuThanhToan"     ' ChargeType 
                Case 58
                    Return "DATA_CHAcountSummaryReport"
                Case 59
                    Return "DATA_CHAccountBalanceReport"
                Case 60
                    Return "DATA_FOChiTietGiaoDichMiniBar"
                Case 61
                    Return "DATA_FOChiTietGiaoDichLaundry"
                Case 62
                    Return "DATA_FOChiTietGiaoDichHangHoaDichVuKhac"
                Case 63
                    Return "DATA_FOFolio"
                Case 64
                    Return "DATA_FOGroupFolioPayment"
                Case 65
                    Return "DATA_FOGiaoDichHangHoaMiniBar"
                Case 66
                    Return "DATA_GiaoDichHangHoaDichVuKhac"
                Case 67
                    Return "DATA_GiaoDichQuanAoGiatLa "
                Case 68
                    Return "DATA_HSKRoomStatus"
                Case 69
                    Return "DATA_HSKRoomAssignment"
                Case 70
                    Return "DATA_CHCustomerDiscount"
                Case 71
                    Return "DATA_CHCustomerFree"   ' gIFT
                Case 72
                    Return "DATA_CHCustomerFreeItem"   ' Gift
                Case 73
                    Return "DMUC_TaiKhoanGiamTru"
                Case 74
                    Return "DMUC_CHResortServices"
                Case 75
                    Return "DATA_CHCheckTicket"
                Case 76
                    Return "DATA_CHKhachHang2"
                Case 77
                    Return "DATA_CHTicket"
                Case 78
                    Return "DATA_CHChiTietTicket"
                Case 79
                    Return "DMUC_RSKindTicket "
                Case 80
                    Return "DMUC_CHLocation"    ' Location of resort services
                Case 81
                    Return "DATA_RSMassage"
                Case 82
                    Return "DATA_RSGirl"
                Case 83
                    Return "DATA_FORebate"
                Case 84
                    Return "DATA_HSKDetailSupuvisorCheckList"
                Case 85
                    Return "DATA_HSKSupervisorCheckList"
                Case 86
                    Return "DATA_BOMGiaoDichDienThoai"   ' Phone session in BOM
                Case 87
                    Return "DMUC_HSKPQuanAoGiatLa"
                Case 88
                    Return "DATA_HSKBlockRooms"
                Case 89
                    Return "BS_DATA_TheoDoiGiaTri"
                Case 90
                    Return "DATA_FONightAuditor"
                Case 91
                    Return "DMUC_FBTable"
                Case 92
                    Return "DATA_FOInvoiceVAT"
                Case 93
                    Return "DMUC_CHTaiKhoan"
                Case 94
                    Return "DATA_FOPostingCode"
                Case 95
                    Return "DMUC_CHDinhMucSanPham"
                Case 96
                    Return "DATA_KHPhieuXuatNhap"
                Case 97
                    Return "DATA_KHDonHangXuatNhap"
                Case 98
                    Return "DATA_FOChiTietDinhMucNhaHang"
                Case 99
                    Return "DATA_CHNightTemp"
                Case 100
                    Return "DATA_ARReminderLetter"
                Case 101
                    Return "DATA_ARAcountName"
                Case 102
                    Return "DATA_ARDetails"
                Case 103
                    Return "DATA_ARTranferTracer"
                Case 104
                    Return "DATA_HSKPLostFound"
                Case 105
                    Return "DATA_FOEvents "
                Case 106
                    Return "DATA_FOTicket"
                Case 107
                    Return "DMUC_CHDinhNghiaTK"
                Case 108
                    ' Codes 108 and 109 return an empty string, so such rows show a blank table
                    ' cell rather than the "Incorrect Table" text.
                    Return ""
                Case 109
                    Return ""
                Case 110
                    Return "DMUC_CHDoTieuHaoPhong"
                Case 111
                    Return "DATA_FOSpyPrintFolio"
                Case 112
                    Return "DATA_FOCancellationReason"
                Case 113
                    Return "DMUC_FOCancelReason"
                Case 114
                    Return "DATA_FOExtraCharge"
                Case 115
                    Return "DATA_HSKPRoomAttendant"
                Case 116
                    Return "DMUC_FOPackagesDetails"
                Case 117
                    Return "DATA_FOTransactRoomsRateDetails"
                ' There are no cases for 118 and 119, so those codes reach Case Else. For example,
                ' TableID 118 gives "Incorrect Table - 118".
                Case 120
                    Return "DATA_FOMember"
                Case 121

                    Return "DATA_CHMemberType"

                Case 122
                    Return "DATA_FOEventDeposite"

                Case 123
                    Return "DATA_FOExchangeForeign"
                Case 124
                    Return "DMUC_CHHangHoaDichVuLostBroken"
                ' Also catches 0, so a new object whose TableID was never set shows "Incorrect
                ' Table - 0". The & operator turns the integer into text.
                Case Else
                    Return "Incorrect Table - " & TableID
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Maps ActionID to a label. The cases are not in numeric order and there is no Case Else, so
    ''' an unmatched code leaves the Select and reaches the Return after it.
    ''' </summary>
    Public ReadOnly Property ActionShow() As String
        Get
            Select Case ActionID
                ' Codes above 3899 form a separate group: 3900 to 3914, 3917 to 3920, and 3922.
                ' ActionID 3921, for instance, matches no case and gives "Incorrect Action -
                ' 3921".
                Case 3922
                    Return "Change To Inspected"
                Case 15
                    Return "Cancel In House"
                Case 5
                    Return "Cancellation"
                Case 10
                    Return "Cancel Reservation"
                Case 27
                    Return "Delete Agent"
                Case 23
                    Return "Delete Company"
                Case 39
                    Return "Delete Food & Beverage"
                Case 19
                    Return "Delete Guest"
                Case 14
                    Return "Delete In House"
                Case 35
                    Return "Delete Laundry"
                Case 31
                    Return "Delete Minibar"
                Case 43
                    Return "Delete Other Services"
                Case 9
                    Return "Delete Reservation"
                Case 1
                    Return "Insert Data"
                Case 24
                    Return "New Agent"
                Case 20
                    Return "New Company"
                Case 36
                    Return "New Food and Beverage"
                Case 16
                    Return "New Guest"
                Case 11
                    Return "New In House"
                Case 32
                    Return "New Laundry"
                Case 28
                    Return "New Mini Bar"
                Case 40
                    Return "New Other Services"
                Case 6
                    Return "New Reservation"
                Case 25
                    Return "Show Agent"
                Case 21
                    Return "Show Company"
                Case 2
                    Return "Show Data"
                Case 37
                    Return "Show Food & Beverage"
                Case 17
                    Return "Show Guest"
                Case 12
                    Return "Show In House"
                Case 33
                    Return "Show Laundry"
                Case 29
                    Return "Show MiniBar"
                Case 41
                    Return "Show Other Services"
                Case 7
                    Return "Show Reservation"
                Case 26
                    Return "Update Agent"
                Case 22
                    Return "Update Company"
                Case 4
                    Return "Update Data"
                Case 38
                    Return "Update Food &Beverage"
                Case 18
                    Return "Update Guest"
                Case 13
                    Return "Update In House"
                Case 34
                    Return "Update Laundry"
                Case 30
                    Return "Update Mini Bar"
                Case 42
                    Return "Update Other Services"
                Case 8
                    Return "Update Reservation"
                Case 48
                    Return "Update Status Room"
                Case 49
                    Return "Change Exchange Rate"
                Case 50
                    Return "Set Right"
                Case 51
                    Return "System Setup Configuration"
                Case 52
                    Return "Show Report Admin"
                Case 53
                    Return "Show Report Front Office"
                Case 54
                    Return "Show Report Account"
                Case 55
                    Return "Change Price Item In FB"
                Case 56
                    Return "Change Room Rate"
                Case 57
                    Return "Change Price Item In FO"
                Case 58
                    Return "Change Price Item In HSKP"
                Case 59
                    Return "Change Discount Room Rate"
                Case 60
                    Return "Change Discount F&B"
                Case 61
                    Return "Change Discount MiniBar"
                Case 62
                    Return "Change Discount Laundry"
                Case 63
                    Return "Change Discount Other Services"
                Case 64
                    Return "Print Folio"
                Case 65
                    Return "Delete Folio"
                Case 66
                    Return "Routing Folio"
                Case 67
                    Return "Break Folio"
                Case 68
                    Return "Combine Folio"
                Case 69
                    Return "New Manual Folio"
                Case 70
                    Return "Show Folio"
                Case 71
                    Return "Update Folio"
                Case 72
                    Return "New Folio"
                Case 73
                    Return "Change System Options"
                Case 74
                    Return "Change Room Type"
                Case 75
                    Return "Block/Unblock Room Status"
                Case 76
                    Return "Change Status Room"
                Case 77
                    Return "Check In"
                Case 78
                    Return "Check Out"
                Case 79
                    Return "Change Rate InHouse"
                Case 80
                    Return "Change Room"
                Case 81
                    Return "Upgrate Room"
                Case 82
                    Return "Change Rate Code"
                Case 83
                    Return "Filter Folio"
                Case 84
                    Return "Split Folio"
                Case 85
                    Return "Rebate Folio"
                Case 86
                    Return "Transfer Folio"
                Case 87
                    Return "Adjust Room Charge"
                Case 88
                    Return "Adjust F and B"
                Case 89
                    Return "Adjust Mini Bar"
                Case 90
                    Return "Adjust Laundry"
                Case 91
                    Return "Adjust Telephone"
                Case 92
                    Return "Adjust Other Services"
                Case 93
                    Return "Correction Folio"
                Case 94
                    Return "Show Spy Trace Time"
                Case 95
                    Return "ShowSpy Trace Action"
                Case 96
                    Return "OpenItem F and B"
                Case 97
                    Return "Payment Folio"
                Case 99
                    Return "Re Active Reservation"
                Case 100
                    Return "Re Active In House Reservation"
                Case 101
                    Return "Cancel Check Out"
                Case 102
                    Return "Cancel Check In"
                Case 98
                    Return "General Data In FB"
                Case 103
                    Return "Combine Room"
                Case 104
                    Return "Breake Room"

                Case 3900
                    Return "Cancellation F and B"
                Case 3901
                    Return "Correction F and B"
                Case 3902
                    Return "Print Voucher FB"
                Case 3903
                    Return "Payment FB"
                Case 3904
                    Return "Print Alias FB"
                Case 3905
                    Return "Print Order FB"
                Case 3906
                    Return "Change Room In FB Voucher"

                Case 3907
                    Return "Merge Guets Profile"
                Case 3908
                    Return "Merge Company Profile"
                Case 3909
                    Return "Merge Agent Profile"
                Case 3910
                    Return "Assign Room"
                Case 3911
                    Return "Set Group Master"
                Case 3912
                    Return "Routing Room"
                Case 3913
                    Return "CancelIation Invoice VAT"
                ' Codes 3913 and 3914 return the same text, so a list cannot tell them apart.
                ' Likewise, 3910 and 149 both read "Assign Room".
                Case 3914
                    Return "CancelIation Invoice VAT"
                Case 112
                    Return "Delete Invoice VAT"
                Case 3917
                    Return "Correction Payment"
                Case 3918
                    Return "Condense Folio"
                Case 3919
                    Return "Change Departure Date"
                Case 105
                    Return "Report Guest InHouse"
                Case 106
                    Return "Report Arrival"
                Case 107
                    Return "Report Departure"
                Case 108
                    Return "Report Company Agent"
                Case 109
                    Return "Report Reservation"
                Case 110
                    Return "Report Room Rate"
                Case 111
                    Return "Report Room Status"
                Case 113
                    Return "Show Invoice VAT"
                Case 114
                    Return "Admin Food and Beverage"

                Case 115
                    Return "Advance Room Charge"
                Case 116
                    Return "Manual Room Charge"
                Case 117
                    Return "New Account Receivable"
                Case 118
                    Return "Edit Account Receivable "
                Case 119
                    Return "Delete Account Receivable "
                Case 120
                    Return "Overrides BlackList "
                Case 121
                    Return "Transfer Trace Insert "
                Case 122
                    Return "Transfer Trace update "
                Case 123
                    Return "New Lost And Found"
                Case 124
                    Return "Edit Lost And Found "
                Case 125
                    Return "Delete Lost And Found "
                Case 126
                    Return "New AR Account Details"
                Case 127
                    Return "Edit AR Account Details"
                Case 128
                    Return "Delete AR Account Details"
                Case 3920
                    Return "Set Booking to NoShow"
                Case 138
                    Return "Unset Group Master"
                Case 140
                    Return "Print Folio FB"
                Case 141
                    Return "Undo Night Auditor"
                Case 142
                    Return "Set Exchange Rate"
                Case 143
                    Return "Input Sheet Income"
                Case 144
                    Return "Edit Sheet Incom"
                Case 145
                    Return "Delete  Sheet Incom"

                Case 146
                    Return "Input Sheet Out"
                Case 147
                    Return "Edit Sheet Out"
                Case 148
                    Return "Delete Sheet Out"
                Case 149
                    Return "Assign Room"
                Case 150
                    Return "Over Full Reservation"
                Case 151
                    Return "Show Room Plan"
                Case 152
                    Return "Show Room Rack"
                Case 153
                    Return "Change Fix Rate"
            End Select
            ' Reached only when no case matched, because every case returns. ActionID 0 on a new
            ' object gives "Incorrect Action - 0".
            Return "Incorrect Action - " & ActionID
        End Get
    End Property
    Public Property ID() As Integer
        Get

            Return mvarID
        End Get
        Set(ByVal Value As Integer)

            mvarID = Value
        End Set
    End Property

    Public Property Parent() As PRINOVO.BSNguoiDung
        Get
            ' Assigning to the property name sets the value the Get returns.
            Parent = mvarParent
        End Get
        Set(ByVal Value As PRINOVO.BSNguoiDung)
            mvarParent = Value
        End Set
    End Property

    ''' <summary>
    ''' Overridable, and TableShow reads it through this property, so an override in a subclass also
    ''' changes the displayed table name. ShowObject, TakeObject and Save use mvarTableID directly,
    ''' so an override does not reach them.
    ''' </summary>
    Public Overridable Property TableID() As Integer        ' Lua chon table
        Get
            TableID = mvarTableID
        End Get
        Set(ByVal Value As Integer)
            mvarTableID = Value
        End Set
    End Property

    ''' <summary>
    ''' TableID's note holds here too: ActionShow goes through this property, while ShowObject,
    ''' TakeObject and Save use mvarActionID directly.
    ''' </summary>
    Public Overridable Property ActionID() As Integer       ' Huong hanh dong trong tac nghiep tren CSDL
        Get
            ActionID = mvarActionID
        End Get
        Set(ByVal Value As Integer)
            mvarActionID = Value
        End Set
    End Property

    ''' <summary>
    ''' Save, ShowObject and the fifth list column read mvarObjectID directly, so overriding this
    ''' property does not change what they use.
    ''' </summary>
    Public Overridable Property ObjectID() As Integer
        Get
            ObjectID = mvarObjectID
        End Get
        Set(ByVal Value As Integer)
            mvarObjectID = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True only when the dialog closes with DialogResult.OK; Cancel or closing the window
    ''' leaves the function's default of False. frmCaption is passed ByRef but only read.
    ''' </summary>
    Public Overridable Function Show(Optional ByRef frmCaption As String = "") As Boolean
        Dim frm As frmTheoDoiHoatDong
        frm = New frmTheoDoiHoatDong
        Try
            With frm
                ' A caption made only of spaces counts as empty, so the form keeps its own title.
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .mObject = Me
                ' Must run before ShowObject, which writes into txtTableID and the other bound
                ' fields; those stay Nothing until this binding is done.
                SetControlToObject(frm)
                .PrepareControls()
                ' Fills the bound text boxes from the fields before the dialog opens, so the user
                ' sees the current values.
                ShowObject()
                ' Blocks until the form closes. While it is open, the key, focus and text events
                ' of the bound controls run the handlers in this class.
                .ShowDialog()
                If .DialogResult = System.Windows.Forms.DialogResult.OK Then Show = True
            End With
            ' Runs after DialogResult has been read, since the form cannot be queried once it is
            ' disposed.
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            ' Any error from building or showing the form is shown with Title as the caption, and
            ' Show returns False.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try
    End Function
    '====================== Properties =====================================
    '=======================================================================
    '---------Set and Get control properties for form ----------------------
    '=======================================================================
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            ' mForm is typed Object, so each member below is found by name at run time. A form
            ' that lacks one of these members raises an error, which is shown, and the function
            ' returns False.
            With mForm
                ' Storing a control in a WithEvents field connects its Handles-clause procedures
                ' to that control and disconnects them from any control held before.
                txtTableID = .txtTableID
                txtActionID = .txtActionID
                txtObjectID = .txtObjectID
                cmdOK = .cmdOK
                cmdCancel = .cmdCancel
                cmdNone = .cmdNone
                cmdPrint = .cmdPrint
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    '------------Reset controls -------------------------------------------
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        ' Writes through the fields bound by SetControlToObject rather than through mForm, so it
        ' works only after that call.
        Try
            With mForm
                txtTableID.Text = "0"
                txtActionID.Text = "0"
                txtObjectID.Text = "0"
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Friend Function ShowObject() As Boolean
        '-----------------------------------------------------
        ' Add statements to display property value on form's controls
        '-----------------------------------------------------
        Try
            ' For a nonzero value, the "###,###" pattern adds group separators: 1234 shows as
            ' "1,234" under a culture whose separator is a comma. For 0 the pattern would produce
            ' an empty string, so IIf supplies 0 instead, which becomes "0" when stored in Text.
            txtTableID.Text = IIf(mvarTableID <> 0, mvarTableID.ToString("###,###"), 0)
            txtActionID.Text = IIf(mvarActionID <> 0, mvarActionID.ToString("###,###"), 0)
            txtObjectID.Text = IIf(mvarObjectID <> 0, mvarObjectID.ToString("###,###"), 0)
            ' A record with ID 0 has not been saved, so printing is switched off. Nothing in this
            ' class switches the button back on.
            If ID = 0 Then cmdPrint.Enabled = False

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reverse of ShowObject: reads the three text boxes back into the fields, without any property
    ''' setters in between.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        '-----------------------------------------------------
        ' Add statements to take property value from form's controls
        ' Return false if data is not validated. 
        '-----------------------------------------------------
        Try
            ' A blank or all-space box reads as 0. Text that CInt cannot convert raises an error,
            ' which is shown; fields assigned before the failing line keep their new values, and
            ' the rest keep their old ones.
            mvarTableID = CInt(IIf(txtTableID.Text.Trim <> "", txtTableID.Text.Trim, "0"))
            mvarActionID = CInt(IIf(txtActionID.Text.Trim <> "", txtActionID.Text.Trim, "0"))
            mvarObjectID = CInt(IIf(txtObjectID.Text.Trim <> "", txtObjectID.Text.Trim, "0"))
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '=======================================================================
    '-----------------Database interactive -----------------------------
    '=======================================================================
    Public Overrides Function Load() As Boolean
        Dim sSQL As String
        ' Runs the stored procedure TableName_Load with @mvarID on DBWork. It reads the first row
        ' by column position: ID, parent ID, TableID, ActionID, ObjectID, then the date, so the
        ' procedure's column order must match.
        Dim dbCmd As New System.Data.SqlClient.SqlCommand
        Dim dbReader As SqlClient.SqlDataReader
        Try
            sSQL = TableName & "_Load"
            dbCmd.CommandText = sSQL
            dbCmd.Connection = DBWork
            dbCmd.Parameters.Add("@mvarID", mvarID)
            dbCmd.CommandType = CommandType.StoredProcedure
            dbReader = dbCmd.ExecuteReader
            ' If no row comes back, the fields keep their values, yet the parent is still loaded
            ' and True is returned.
            If dbReader.Read = True Then
                ' IIf evaluates both arguments. GetValue on a null column returns DBNull.Value
                ' rather than raising, so the IsDBNull test still picks 0 for nulls.
                mvarID = IIf(dbReader.IsDBNull(0), 0, dbReader.GetValue(0))
                mvarParent.ID = IIf(dbReader.IsDBNull(1), 0, dbReader.GetValue(1))
                mvarTableID = IIf(dbReader.IsDBNull(2), 0, dbReader.GetValue(2))
                mvarActionID = IIf(dbReader.IsDBNull(3), 0, dbReader.GetValue(3))
                mvarObjectID = IIf(dbReader.IsDBNull(4), 0, dbReader.GetValue(4))
                mvarNgayThang = IIf(dbReader.IsDBNull(5), #1/1/1900#, dbReader.GetValue(5))
            End If
            ' Closed before mvarParent.Load, which runs on the same connection. A SqlConnection
            ' without multiple active result sets allows only one open reader at a time.
            Call dbReader.Close()
            ' The parent gets the same connection and DataIOMethod, so it loads from the same
            ' store, using the ID just read from column 1.
            mvarParent.DBWork = DBWork
            mvarParent.DataIOMethod = DataIOMethod
            mvarParent.Load()
            dbCmd = Nothing
            Return True
        Catch ex As Exception
            ' dbReader is Nothing if the error came before ExecuteReader. Otherwise an open reader
            ' is closed here so the shared connection can run later commands.
            If Not dbReader Is Nothing AndAlso Not dbReader.IsClosed Then dbReader.Close()
            Load = False
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb counterpart of Load. It uses the same procedure name, parameter and column order, runs
    ''' on ACCWork, and loads the parent with Load(True) so the parent follows the same path.
    ''' </summary>
    Public Overrides Overloads Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim sSQL As String
        Dim dbCmd As New System.Data.OleDb.OleDbCommand
        Dim dbReader As OleDb.OleDbDataReader
        Try
            sSQL = TableName & "_Load"
            dbCmd.CommandText = sSQL
            dbCmd.Connection = ACCWork
            dbCmd.Parameters.Add("@mvarID", mvarID)
            dbCmd.CommandType = CommandType.StoredProcedure
            dbReader = dbCmd.ExecuteReader
            If dbReader.Read = True Then
                mvarID = IIf(dbReader.IsDBNull(0), 0, dbReader.GetValue(0))
                mvarParent.ID = IIf(dbReader.IsDBNull(1), 0, dbReader.GetValue(1))
                mvarTableID = IIf(dbReader.IsDBNull(2), 0, dbReader.GetValue(2))
                mvarActionID = IIf(dbReader.IsDBNull(3), 0, dbReader.GetValue(3))
                mvarObjectID = IIf(dbReader.IsDBNull(4), 0, dbReader.GetValue(4))
                mvarNgayThang = IIf(dbReader.IsDBNull(5), #1/1/1900#, dbReader.GetValue(5))
            End If
            Call dbReader.Close()
            mvarParent.ACCWork = ACCWork
            mvarParent.DataIOMethod = DataIOMethod
            ' Passing True selects the parent's OleDb overload, matching the ACCWork connection
            ' set just above.
            mvarParent.Load(True)
            dbCmd = Nothing
            Return True
        Catch ex As Exception
            If Not dbReader Is Nothing AndAlso Not dbReader.IsClosed Then dbReader.Close()
            Load = False
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Save() As Boolean
        ' Inserts when mvarID is 0 and updates otherwise. Both cases run stored procedures named
        ' from TableName on DBWork.
        Dim dbCmd As New System.Data.SqlClient.SqlCommand
        '-----------------------------------------------------
        ' 1.Save Master table
        '-----------------------------------------------------
        If mvarID = 0 Then
            dbCmd.CommandText = TableName & "_Insert"
            dbCmd.Parameters.Add("@mvarID", mvarID)
            ' On insert, @mvarID is an output parameter; the procedure must set it so the new key
            ' can be read back after ExecuteNonQuery.
            dbCmd.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            ' On update, the existing key is sent as an input, and the procedure locates the row
            ' by it.
            dbCmd.Parameters.Add("@mvarID", mvarID)
            dbCmd.CommandText = TableName & "_Update"
        End If
        dbCmd.Connection = DBWork
        dbCmd.CommandType = CommandType.StoredProcedure
        '-----------------------------------------------------
        ' Add statements to set command's parameters
        '----------------------------------------------------
        dbCmd.Parameters.Add("@mvarParent", mvarParent.ID)
        ' The remaining values follow in a fixed order: parent ID, TableID, ActionID, ObjectID,
        ' date. The parent's ID is taken as it is now, so an unsaved parent sends 0.
        dbCmd.Parameters.Add("@mvarTableID", mvarTableID)
        dbCmd.Parameters.Add("@mvarActionID", mvarActionID)
        dbCmd.Parameters.Add("@mvarObjectID", mvarObjectID)
        dbCmd.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        Try
            dbCmd.ExecuteNonQuery()
            ' Example: a new object with ID 0 whose procedure returns 57 ends with mvarID 57. The
            ' next Save on that object then takes the update branch instead of inserting again.
            If mvarID = 0 Then mvarID = CInt(dbCmd.Parameters("@mvarID").Value)
            Save = True
        Catch ex As Exception
            ' On failure the message is shown and Save returns False; after a failed insert mvarID
            ' is still 0.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        dbCmd = Nothing
    End Function
    Public Overrides Overloads Function Save(ByRef IsAccess As Boolean) As Boolean
        ' OleDb binds stored-procedure parameters by position, not by name. So the insert sends no
        ' key at all, and the five values after it must be added in the procedure's own order.
        Dim dbCmd As New System.Data.OleDb.OleDbCommand

        '-----------------------------------------------------
        ' 1.Save Master table
        '-----------------------------------------------------
        If mvarID = 0 Then
            ' The insert command gets no @mvarID parameter; the new key is fetched by a separate
            ' query after the insert.
            dbCmd.CommandText = TableName & "_Insert"
        Else
            dbCmd.Parameters.Add("@mvarID", mvarID)
            dbCmd.CommandText = TableName & "_Update"
        End If
        dbCmd.Connection = ACCWork
        dbCmd.CommandType = CommandType.StoredProcedure
        '-----------------------------------------------------
        ' Add statements to set command's parameters
        '-----------------------------------------------------
        dbCmd.Parameters.Add("@mvarParent", mvarParent.ID)
        dbCmd.Parameters.Add("@mvarTableID", mvarTableID)
        dbCmd.Parameters.Add("@mvarActionID", mvarActionID)
        dbCmd.Parameters.Add("@mvarObjectID", mvarObjectID)
        dbCmd.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        Try
            dbCmd.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim cmd As OleDb.OleDbCommand
                cmd = New OleDb.OleDbCommand
                cmd.Connection = ACCWork
                ' @@IDENTITY returns the last identity value created on this connection. It
                ' therefore runs on ACCWork straight after the insert, before anything else
                ' inserts on that connection.
                cmd.CommandText = "SELECT @@IDENTITY "
                Try
                    ' If this read fails, the message is shown and Save returns False with ID
                    ' still 0.
                    mvarID = cmd.ExecuteScalar
                    cmd = Nothing
                Catch ex As Exception
                    cmd = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            ' Reached once the command, and for an insert the key query, have both succeeded.
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        dbCmd = Nothing
    End Function
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtTableID.TextChanged, _
            txtActionID.TextChanged, _
            txtObjectID.TextChanged
        ' Enables cmdOK as soon as any of the three boxes holds non-blank text; it never disables
        ' it again, so clearing a box afterwards leaves OK enabled. sender is Object, so its text
        ' member is found at run time.
        If sender.text.trim <> "" Then
            cmdOK.Enabled = True
        End If
    End Sub

    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtTableID.KeyDown, _
            txtActionID.KeyDown, _
            txtObjectID.KeyDown
        ' Turns Enter into Tab, moving focus to the next control in tab order.
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtTableID.GotFocus, _
            txtActionID.GotFocus, _
            txtObjectID.GotFocus
        ' Read-only boxes keep their colour. Editable ones turn yellow while focused and back to
        ' white in txt_UnHilight.
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) _
       Handles txtTableID.LostFocus, _
       txtActionID.LostFocus, _
       txtObjectID.LostFocus
        ' Sets white rather than restoring the earlier colour, so an editable box that started in
        ' another colour is white after its first visit.
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Takes the next number from mintCount, creates an empty parent and sets the default procedure
    ''' prefix.
    ''' </summary>
    Public Sub New()
        MyBase.new()
        mintCount = mintCount + 1
        mvarCountMe = mintCount
        mvarParent = New PRINOVO.BSNguoiDung
        ' Load, Save and Delete build procedure names from this, for example
        ' "BS_DATA_TheoDoiHoatDong_Insert".
        TableName = "BS_DATA_TheoDoiHoatDong"

    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.new()
        mintCount = mintCount + 1
        mvarCountMe = mintCount
        mvarParent = New PRINOVO.BSNguoiDung
        TableName = "BS_DATA_TheoDoiHoatDong"
        ' The caller's Table replaces the default just set, so the same class can run against
        ' procedures with another prefix.
        TableName = Table
    End Sub
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTableID.KeyPress, txtActionID.KeyPress, txtObjectID.KeyPress
        ' Drops any key press for which IsNumber(e) is False. Text that arrives by paste does not
        ' raise KeyPress, so TakeObject's CInt can still meet other characters.
        If Not IsNumber(e) Then
            e.Handled = True    'If not a number then ignore
        End If
    End Sub
    '-----------------------------------------------------
    ' Add additional procedure members: Bindinng to listview if you want
    '-----------------------------------------------------
    Public Overridable Function ShowToListView(ByRef Lv As Object) As Boolean
        ' Given a ListView, adds a new row; given a ListViewItem, rewrites that item in place.
        ' Either way the item's Tag holds this object, so the row can be mapped back to it.
        Dim item As ListViewItem
        Dim nColumns As Integer
        Dim j As Integer
        Dim List As ListView
        Try
            If TypeOf (Lv) Is ListView Then
                List = CType(Lv, ListView)
                item = List.Items.Add("")
                nColumns = List.Columns.Count
                ' Adds one blank subitem per column on top of the item's own text, giving nColumns
                ' + 1 subitems. Example: 5 columns give indices 0 to 5, so every index used below
                ' exists.
                For j = 1 To nColumns
                    item.SubItems.Add("")
                Next
            Else
                ' Any other argument type fails this cast and the error is shown. An existing item
                ' must already have as many subitems as the list has columns, or the index used
                ' below raises.
                item = CType(Lv, ListViewItem)
                List = item.ListView
            End If
            With item
                .Tag = Me
                '-----------------------------------------------------
                ' Add statements to display item's text: .text or .subitems(1).text ....
                '-----------------------------------------------------
                Select Case List.Columns.Count
                    ' The column count decides how many fields are written. One column shows the
                    ' parent's UserName, and each further column adds ActionShow, TableShow, the
                    ' date and ObjectID, in that order. With 0 or more than 5 columns, only Tag is
                    ' set.
                    Case 1
                        .Text = Parent.UserName

                    Case 2
                        .Text = Parent.UserName
                        .SubItems(1).Text = ActionShow
                    Case 3
                        .Text = Parent.UserName
                        .SubItems(1).Text = ActionShow
                        .SubItems(2).Text = TableShow
                    Case 4
                        .Text = Parent.UserName
                        .SubItems(1).Text = ActionShow
                        .SubItems(2).Text = TableShow
                        ' CStr formats the date with the current culture. A date that was null in
                        ' the database shows as 1 January 1900 in that format.
                        .SubItems(3).Text = CStr(mvarNgayThang)

                    Case 5
                        .Text = Parent.UserName
                        .SubItems(1).Text = ActionShow
                        .SubItems(2).Text = TableShow
                        .SubItems(3).Text = CStr(mvarNgayThang)
                        .SubItems(4).Text = CStr(mvarObjectID)

                End Select
            End With
            ' Drops only the local reference; the row stays in the list.
            item = Nothing
            List = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '=====================================================================================
    ' Lisview at position 
    '=====================================================================================

    Public Overridable Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        ' Updates the row at position nPos in place instead of adding one. nPos is zero-based, and
        ' a value outside the list raises an error, which is shown, and the function returns its
        ' default False.
        Dim item As ListViewItem
        Dim List As ListView

        Try
            If TypeOf (Lv) Is ListView Then
                List = CType(Lv, ListView)
                item = List.Items.Item(nPos)
            Else
                item = CType(Lv, ListViewItem)
                List = item.ListView
            End If
            With item
                .Tag = Me
                ' Same column rules as the other overload. The row at nPos must already have
                ' enough subitems for the column count.
                Select Case List.Columns.Count
                    Case 1
                        .Text = Parent.UserName
                    Case 2
                        .Text = Parent.UserName
                        .SubItems(1).Text = ActionShow
                    Case 3
                        .Text = Parent.UserName
                        .SubItems(1).Text = ActionShow
                        .SubItems(2).Text = TableShow
                    Case 4
                        .Text = Parent.UserName
                        .SubItems(1).Text = ActionShow
                        .SubItems(2).Text = TableShow
                        .SubItems(3).Text = CStr(mvarNgayThang)

                    Case 5
                        .Text = Parent.UserName
                        .SubItems(1).Text = ActionShow
                        .SubItems(2).Text = TableShow
                        .SubItems(3).Text = CStr(mvarNgayThang)
                        .SubItems(4).Text = CStr(mvarObjectID)

                End Select
            End With
            item = Nothing
            List = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns a copy with ID 0, so saving it adds a new row rather than overwriting the source.
    ''' IsSave chooses whether to save at once, and IsAccess chooses which provider to use.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BSTheoDoiHanhDong
        Try
            ' This constructor call still adds one to mintCount even though its object is replaced
            ' on the next line.
            Copy = New BSTheoDoiHanhDong
            ' MemberwiseClone copies field values only. The copy shares the same mvarParent object
            ' and the same bound controls as the source, so setting Copy.Parent.ID also changes
            ' the source's parent.
            Copy = CType(Me.MemberwiseClone(), BSTheoDoiHanhDong)
            ' Reset so that Save takes the insert branch and gives the copy its own key. Save's
            ' result is not passed on; Copy returns the object either way.
            Copy.ID = 0
            If IsSave Then
                If Not IsAccess Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Delete() As Boolean
        '-----------------------------------------------------
        ' Modify objects's detail table before deleting master table
        '-----------------------------------------------------
        Dim dbCmd As New System.Data.SqlClient.SqlCommand
        ' ID 0 means the record was never stored, so True is returned without calling the
        ' database.
        If mvarID = 0 Then Return True
        dbCmd = New System.Data.SqlClient.SqlCommand
        ' Sends only the key to TableName_Delete. On an error the message is shown and the
        ' function returns its default False.
        dbCmd.CommandText = TableName & "_Delete"
        dbCmd.Connection = DBWork
        dbCmd.CommandType = CommandType.StoredProcedure
        dbCmd.Parameters.Add("@mvarID", mvarID)
        Try
            dbCmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        dbCmd = Nothing
    End Function
    Public Overrides Overloads Function Delete(ByRef IsAccess As Boolean) As Boolean
        ' OleDb counterpart of Delete, running the same procedure name on ACCWork.
        Dim dbCmd As New System.Data.OleDb.OleDbCommand
        '-----------------------------------------------------
        ' Modify objects's detail table before deleting master table
        '-----------------------------------------------------
        If mvarID = 0 Then Return True
        dbCmd = New System.Data.OleDb.OleDbCommand
        dbCmd.CommandText = TableName & "_Delete"
        dbCmd.Connection = ACCWork
        dbCmd.CommandType = CommandType.StoredProcedure
        dbCmd.Parameters.Add("@mvarID", mvarID)
        Try
            dbCmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        dbCmd = Nothing
    End Function

    Public Function DeleteByParent() As Boolean
        Dim dbCmd As New System.Data.SqlClient.SqlCommand
        ' Returns True without a call when the parent's ID is 0.
        If mvarParent.ID = 0 Then Return True
        dbCmd = New System.Data.SqlClient.SqlCommand
        ' Sends the parent's ID, not this object's ID, so the procedure selects rows by parent
        ' rather than a single row by key.
        dbCmd.CommandText = TableName & "_Delete_ByParent"
        dbCmd.Connection = DBWork
        dbCmd.CommandType = CommandType.StoredProcedure
        dbCmd.Parameters.Add("@mvarParent", mvarParent.ID)
        Try
            dbCmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        dbCmd = Nothing
    End Function
    ''' <summary>
    ''' OleDb form of DeleteByParent on ACCWork. As in the SqlClient form, a parent ID of 0 returns
    ''' True with no database call.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim dbCmd As New System.Data.OleDb.OleDbCommand
        If mvarParent.ID = 0 Then Return True
        dbCmd = New System.Data.OleDb.OleDbCommand
        dbCmd.CommandText = TableName & "_Delete_ByParent"
        dbCmd.Connection = ACCWork
        dbCmd.CommandType = CommandType.StoredProcedure
        dbCmd.Parameters.Add("@mvarParent", mvarParent.ID)
        Try
            dbCmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try
        dbCmd = Nothing
    End Function

End Class
