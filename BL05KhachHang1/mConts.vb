''' <summary>
''' Holds library-wide values: table names handed to data classes, key strings, date and number
''' format patterns, a mutable title string, and BNH_MIN_DATE. The rate code class uses BNH_MIN_DATE
''' both as the initial value of its date fields and as the value it stores when a date column is
''' null.
''' </summary>
Module mConts
    Public Const TABLE_KhachHang = "DMUC_CHKhachHang"
    Public Const TABLE_KhoHang = "DMUC_KHKhoHang"
    Public Const TABLE_PhanLoaiKhachHang = "DMUC_CHPhanLoaiKhachHang"
    Public Const TABLE_DiaChi = ""
    Public Const TABLE_VatTu = "DMUC_CHVatTu"
    Public Const TABLE_NhomHang = "DMUC_CHNhomHang"
    Public Const TABLE_LyDo = "DMUC_KHLyDo"
    Public Const ADD_NEW_ITEM = "BNH_ADDNEW"
    Public Const FORMAT_DATE = "MM/dd/yyyy"
    Public Const FORMAT_DATE_TIME = "ddMMMyyyy HH:mm"
    Public Const FORMAT_NUMBER = "###,###"
    Public Const FORMAT_CURRENTCY = "###,###.00"
    Public Const BNH_ROOT_TREEVIEW = "BNHROOTTREE"
    Public Const BNH_MIN_DATE As Date = #1/1/1900#
    Public sTitle As String = "ZennoLix ERP library class for customer"

    Public Const TABLE_ReserMarket = "DMUC_FOReservationMarket"
    Public Const TABLE_ReservType = "DMUC_FOReservationType"
    Public Const TABLE_ReservSource = "DMUC_FOReservationSource"

End Module
