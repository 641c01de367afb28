' A module of shared constants: the database table names for users, groups, rights, user and group
' rights, activity tracking and access times, along with tree-root and add-new marker keys. It
' also holds a helper that selects all of a text box's text.
Imports PRINOVO.BSDeclare
Module mLib
    Public sTitle As String = "Northwind Sercurity Object Library"
    Public Const ZENLETEC_ROOT_TREEVIEW As String = "BNHROOTTREE"
    Public Const ADD_NEW_ITEM As String = "ZENLETEC_ADD_NEW"
    Public Const KEY_CRYT As String = "YOUR_CRYPT_KEY"
    Public Const TABLE_NguoiDung As String = "BS_DMUC_NguoiDung"
    Public Const TABLE_NhomNguoiDung As String = "BS_DMUC_Nhom"
    Public Const TABLE_CacQuyen As String = "BS_DMUC_Quyen"
    Public Const TABLE_QuyenNguoiDung As String = "BS_DMUC_QuyenNguoiDung"
    Public Const TABLE_QuyenNhomNguoiDung As String = "BS_DMUC_QuyenNhom"
    Public Const TABLE_TheoDoiHoatDong As String = "BS_DATA_TheoDoiHoatDong"
    Public Const TABLE_ThoiGianTN As String = "BS_DATA_ThoiGianTruyNhap"

    ''' <summary>
    ''' A start of 0 and a length equal to the whole text select everything, so the next keystroke
    ''' replaces it. For empty text, the selection is empty.
    ''' </summary>
    Public Sub SelectTextBox(ByRef txtSelect As TextBox)
        txtSelect.SelectionStart = 0
        txtSelect.SelectionLength = txtSelect.Text.Length
    End Sub

End Module
