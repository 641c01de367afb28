Option Strict Off
Option Explicit On

Imports BLData60
Imports BLData60.ZENLETECEnumData
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices


''' <summary>
''' Shared helpers for the user, group and rights screens: they encrypt and decrypt strings in
''' place, open frmListviewBS windows over loaded collections, create rights records, and delete
''' chosen objects after a confirmation prompt. The list window is told what it shows by setting
''' TypeClass to a TypePhanLoaiObejctBS value and assigning the matching collection field before
''' calling ShowCollectionToListview and Show. Every delete helper has the same shape: ask first,
''' delete each object, then keep an optional owning collection and ListView in step. Exceptions in
''' the UI helpers are caught and shown in a message box, so callers then get False or Nothing.
''' </summary>
Public Class BSSubFunction
    ''' <summary>
    ''' Each alias reuses a BSClass value, so CongTy equals 1 and compares equal to BSClassNguoiDung
    ''' wherever TypeClass is tested.
    ''' </summary>
    Public Enum TypePhanLoaiObejctBS
        BSClassNguoiDung = 1
        BSClassNhom = 2
        BSClassPhanQuyenNguoiDung = 3
        BSClassPhanQuyenNhom = 4
        BSClassMaTenParentCacQuyen = 5
        BSClassThoiGianTruyNhap = 6
        BSClassTheoDoiHanhDong = 7
        ' The names DalneRen's list window uses for the same windows.
        CongTy = BSClassNguoiDung
        Group_Roles = BSClassNhom
        NhanVien = BSClassPhanQuyenNguoiDung
        QuanTriVien = BSClassPhanQuyenNhom
        Quyen = BSClassMaTenParentCacQuyen
        AccessFactor = BSClassThoiGianTruyNhap
        NguoiDung = BSClassTheoDoiHanhDong
        ''' <summary>
        ''' Both NguoiDung and _frmTheoDoiThaoTac resolve to 7, so they cannot be told apart at run
        ''' time.
        ''' </summary>
        _frmTheoDoiThaoTac = BSClassTheoDoiHanhDong
    End Enum
    'Dinh nghia khoa gon
    Public Const KEY_CRYT As String = "G56Q7"

    ''' <summary>
    ''' Value is passed ByRef and replaced with its plain text. There is no Try, so an error from
    ''' BSSymmCrypto reaches the caller; True means only that the call returned.
    ''' </summary>
    Public Shared Function Decrypting(ByRef Value As String) As Boolean
        Dim cryptdata As New BSSymmCrypto
        cryptdata.Provider = BSSymmCrypto.SymmProvEnum.DES
        Value = cryptdata.Decrypting(Value, KEY_CRYT)
        Decrypting = True
    End Function

    ''' <summary>
    ''' Same as Decrypting in reverse: DES with KEY_CRYT, overwriting Value in place and returning
    ''' True whenever no exception is raised.
    ''' </summary>
    Public Shared Function Encrypting(ByRef Value As String) As Boolean
        Dim cryptdata As New BSSymmCrypto
        cryptdata.Provider = BSSymmCrypto.SymmProvEnum.DES
        Value = cryptdata.Encrypting(Value, KEY_CRYT)
        Encrypting = True
    End Function
    ''' <summary>
    ''' Unlike the DES helpers, Provider is not set here. The two local strings are passed straight
    ''' to BSSymmCrypto.EncryptingMd5, and its result replaces Value.
    ''' </summary>
    Public Shared Function EncryptingMd5(ByRef Value As String) As Boolean
        Dim cryptdata As New BSSymmCrypto
        Dim pass1 As String = "A63HT1"
        Dim pass2 As String = "UY298D"
        Value = cryptdata.EncryptingMd5(Value, pass1, pass2)
        EncryptingMd5 = True
    End Function
    ''' <summary>
    ''' Returns True only when LoadByLogIn reports success for the NgayDau to NgayCuoi range.
    ''' Otherwise no window opens and the result stays False, as it also does after a caught
    ''' exception.
    ''' </summary>
    Public Shared Function ShowSpyTracerTime(ByRef SQLOpen As SqlConnection, ByRef DataIO As ZENLETECEnumData.ZENLETECDatabeseIOMethod, ByRef NgayDau As Date, ByRef NgayCuoi As Date, Optional ByRef frmMDI As Form = Nothing) As Boolean
        Try
            Dim ColTNhap As New BSColThoiGianTruyNhap
            ColTNhap.DBWork = SQLOpen
            ColTNhap.DataIOMethod = DataIO
            If ColTNhap.LoadByLogIn(NgayDau, NgayCuoi) Then
                Dim frmListv As New frmListviewBS
                'MDI cha
                If Not frmMDI Is Nothing Then
                    frmListv.MdiParent = frmMDI
                End If
                frmListv.TypeClass = TypePhanLoaiObejctBS.BSClassThoiGianTruyNhap
                ' The caption is built from both dates and ColTNhap.Count after loading, so it
                ' reports how many access records were loaded.
                frmListv.Text = "Danh sách truy nhập từ: " & NgayDau & " đến: " & NgayCuoi & "   -   Tổng số lượt truy nhập: " & ColTNhap.Count
                frmListv.mColThoiGianTN = ColTNhap
                frmListv.ShowCollectionToListview(True)
                frmListv.Show()
                ' The window was opened modelessly with Show, so clearing this local reference
                ' leaves it open.
                frmListv = Nothing
                ShowSpyTracerTime = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Opens the list window over an already loaded rights collection without querying first.
    ''' frmMDI is ByRef but may be Nothing, in which case the window opens as a top-level form.
    ''' </summary>
    Public Shared Function UpdateDataRights(ByRef mColRight As BLColMaTenParent, ByRef frmMDI As Form) As Boolean
        Try
            Dim frmListv As New frmListviewBS
            'MDI cha
            If Not frmMDI Is Nothing Then
                frmListv.MdiParent = frmMDI
            End If
            frmListv.TypeClass = TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen
            frmListv.mColRights = mColRight
            frmListv.ShowCollectionToListview(True)
            frmListv.Show()
            frmListv = Nothing
            UpdateDataRights = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Returns the collection filled by InputData, or Nothing if an exception was caught. mColAdd,
    ''' when given, also receives each created item.
    ''' </summary>
    Friend Shared Function CreateInputMaTenParent(ByRef SQLOpen As SqlConnection, ByRef TypeCreate As TypePhanLoaiObejctBS, ByRef mObjParent As BLMaTenParent, Optional ByRef mColAdd As BLColMaTenParent = Nothing) As BLColMaTenParent
        Try
            Dim mColCreate As New BLColMaTenParent
            ' Only the rights type gets a table-bound collection with a title. Any other value
            ' keeps the empty collection created above.
            Select Case TypeCreate
                Case TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen
                    mColCreate = New BLColMaTenParent("BS_DMUC_Quyen")
                    mColCreate.Title = "Các quyền"
            End Select
            ' The connection and the DataInputStore mode are set on the collection before
            ' InputData runs on it.
            mColCreate.DBWork = SQLOpen
            mColCreate.DataIOMethod = ZENLETECDatabeseIOMethod.DataInputStore

            With mColCreate
                .InputData(mColCreate.Title, , , mObjParent)
            End With
            If Not mColAdd Is Nothing Then
                Dim mParent As BLMaTenParent
                For Each mParent In mColCreate
                    mColAdd.Add(mParent)
                    mParent = Nothing
                Next
            End If
            CreateInputMaTenParent = mColCreate
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Returns True even when some Delete calls fail. It returns False only on Cancel or a caught
    ''' exception.
    ''' </summary>
    Friend Shared Function DeleteMaTenParent(ByRef TypeDelete As TypePhanLoaiObejctBS, ByRef mColDel As BLColMaTenParent, Optional ByRef mColEffect As BLColMaTenParent = Nothing, Optional ByRef lvShow As ListView = Nothing) As Boolean
        Try
            Dim sMes As String
            If TypeDelete = TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen Then
                sMes = "Xoá các quyền này?" & vbCr & vbCr & _
                "Nếu xoá sẽ không có cách nào khôi phục lại được!"
            End If

            ' Button2 makes Cancel the default, so pressing Enter on the prompt deletes nothing.
            If MessageBox.Show(sMes, "Xoá đối tượng", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then Exit Function

            Dim mParentObj As BLMaTenParent
            For Each mParentObj In mColDel
                If mParentObj.Delete Then
                    If Not mColEffect Is Nothing Then
                        mColEffect.Remove(mParentObj)
                    End If
                    If Not lvShow Is Nothing Then
                        ' The object being deleted is expected to match the first still-selected
                        ' ListView row, so mColDel must follow the selection order.
                        lvShow.Items.RemoveAt(lvShow.SelectedItems.Item(0).Index)
                    End If
                ElseIf Not lvShow Is Nothing Then
                    ' A row whose delete failed is deselected, so the next object lines up with
                    ' the new first selected row.
                    lvShow.SelectedItems.Item(0).Selected = False
                End If
                mParentObj = Nothing
            Next
            ' mColDel is emptied whatever the outcome, so the caller cannot use it to find out
            ' which objects failed.
            mColDel.RemoveAll()
            DeleteMaTenParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Returns True only if every group's Delete succeeded. Cancel, any single failure, or a caught
    ''' exception yields False.
    ''' </summary>
    Public Shared Function DeleteGroup(ByRef mColDel As BSColNhom, Optional ByRef mColEffect As BSColNhom = Nothing, Optional ByRef lvShow As ListView = Nothing) As Boolean
        Try

            If MessageBox.Show("Xoá các nhóm này và các Người dùng trong nhóm?" & vbCr & vbCr & _
              "Nếu xoá sẽ không có cách nào khôi phục lại được!", "Xoá nhóm", _
              MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then Exit Function

            Dim mGroupObj As BSNhom
            Dim bDeleted As Boolean = True
            For Each mGroupObj In mColDel
                If mGroupObj.Delete Then
                    If Not mColEffect Is Nothing Then
                        mColEffect.Remove(mGroupObj)
                    End If
                    If Not lvShow Is Nothing Then
                        ' Relies on the same pairing as the other helpers: the current group is
                        ' the first selected row of lvShow.
                        lvShow.Items.RemoveAt(lvShow.SelectedItems.Item(0).Index)
                    End If
                Else
                    bDeleted = False
                    If Not lvShow Is Nothing Then
                        lvShow.SelectedItems.Item(0).Selected = False
                    End If
                End If
                mGroupObj = Nothing
            Next
            mColDel.RemoveAll()
            DeleteGroup = bDeleted
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Mirrors DeleteGroup for users: one failed Delete makes the result False, while the other
    ''' users are still deleted and removed.
    ''' </summary>
    Public Shared Function DeleteUsers(ByRef mColDel As BSColNguoiDung, Optional ByRef mColEffect As BSColNhom = Nothing, Optional ByRef lvShow As ListView = Nothing) As Boolean
        Try

            If MessageBox.Show("Xoá các Người dùng này?" & vbCr & vbCr & _
                "Nếu xoá sẽ không có cách nào khôi phục lại được!", "Xoá người dùng", _
                MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then Exit Function

            Dim mObj As BSNguoiDung
            Dim bDeleted As Boolean = True
            For Each mObj In mColDel
                If mObj.Delete Then
                    If Not mColEffect Is Nothing Then
                        mColEffect.Remove(mObj)
                    End If
                    If Not lvShow Is Nothing Then
                        lvShow.Items.RemoveAt(lvShow.SelectedItems.Item(0).Index)
                    End If
                Else
                    bDeleted = False
                    If Not lvShow Is Nothing Then
                        lvShow.SelectedItems.Item(0).Selected = False
                    End If
                End If
                mObj = Nothing
            Next
            ' The list of chosen users is cleared after the loop, so a repeat call with the same
            ' collection does nothing.
            mColDel.RemoveAll()
            DeleteUsers = bDeleted
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
End Class
