' Shared constants and a helper for the library: the table names used for users, groups, rights,
' activity tracking and access times, a title string, a tree-root key and an add-new marker.
Imports BLData60
Module mLib
    Public Const KEY_CRYT As String = "<HASH_KEY>" ' gia tri HashPassword

    Public Const TABLE_TheoDoiHoatDong As String = "BS_DATA_TheoDoiHoatDong"
    Public Const TABLE_CacQuyen As String = "BS_DMUC_Quyen"
    Public Const TABLE_NhomNguoiDung As String = "BS_DMUC_Nhom"
    Public Const TABLE_QuyenNhomNguoiDung As String = "BS_DMUC_QuyenNhom"
    Public Const TABLE_NguoiDung As String = "BS_DMUC_NguoiDung"
    Public Const TABLE_QuyenNguoiDung As String = "BS_DMUC_QuyenNguoiDung"
    Public Const TABLE_ThoiGianTN As String = "BS_DATA_ThoiGianTruyNhap"

    ''' <summary>
    ''' Selects the whole text; with empty text both values are 0, giving an empty selection.
    ''' </summary>
    Public Sub SelectTextBox(ByRef txtSelect As System.Windows.Forms.TextBox)
        txtSelect.SelectionStart = 0
        txtSelect.SelectionLength = txtSelect.Text.Length
    End Sub
    ''' <summary>
    ''' A public field, not a Const, so callers can change the title.
    ''' </summary>
    Public sTitle As String = "RenleZa Security Object Library"
    'utilitys
    Public Const ZENLETEC_ROOT_TREEVIEW As String = "BNHROOTTREE"
    Public Const ADD_NEW_ITEM As String = "ZENLETEC_ADD_NEW"
End Module
