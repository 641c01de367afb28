' Shared helpers that open the action-history list and the user and group permission dialogs, and
' read the date from the database server. Each helper that loads data copies the caller's open
' SqlConnection and BNHDatabeseIOMethod onto each collection before loading it, so the class holds
' no connection of its own. The four list helpers differ only in which Load method filters the
' history and in the window title. The two permission helpers fill their form's collections, call
' PrepareControls and show the form modally. The form helpers catch any error, show its message
' and return False, while GetServeDate returns False with a fallback date and shows nothing.
Imports BLData60.BNHEnumData
Imports System.Data.SqlClient
Imports PRINOVO
Imports PRINOVO.BSSubFunction
''' <summary>
''' Holds only Shared functions and no fields, so callers use it without an instance and nothing
''' carries over between calls.
''' </summary>
Public Class BSHSubFunctions

    ''' <summary>
    ''' Lists the logged actions with one action ID between NgayDau and NgayCuoi. If
    ''' LoadByNgayThangVaHanhDong returns False, no form opens and the function ends without a
    ''' Return, so it yields the Boolean default False, the same result it gives after an exception.
    ''' </summary>
    Public Shared Function ShowSpyTracerAction(ByVal nActionID As Integer, ByRef SQLOpen As System.Data.SqlClient.SqlConnection, ByRef DataIO As BNHDatabeseIOMethod, ByRef NgayDau As Date, ByRef NgayCuoi As Date, Optional ByRef frmMDI As System.Windows.Forms.Form = Nothing) As Boolean
        Try
            Dim mCol As New BSColTheoDoiHanhDong
            mCol.DBWork = SQLOpen
            mCol.DataIOMethod = DataIO
            Dim IsOK As Boolean
            ' Only this Boolean decides whether a window opens; the count is not checked, so a
            ' True result with no rows opens an empty list titled with 0 actions.
            IsOK = mCol.LoadByNgayThangVaHanhDong(nActionID, NgayDau, NgayCuoi)
            If IsOK Then
                Dim frm As New frmListviewBS
                With frm
                    ' Without a parent the list opens as a top-level window; with one it becomes
                    ' an MDI child of that form.
                    If (Not IsNothing(frmMDI)) Then
                        .MdiParent = frmMDI
                    End If
                    .TypeClass = TypePhanLoaiObejctBS._frmTheoDoiThaoTac
                    ' The dates are joined with &, so they appear in the current culture's default
                    ' date format; with 12 loaded actions the title ends in "Total Actions: 12".
                    .Text = "Action List Form: " & NgayDau & " To: " & NgayCuoi & "   -   Total Actions: " & mCol.Count
                    .mColActions = mCol
                    .ShowCollectionToListview(False)
                    ' Show is modeless, so the function returns True as soon as the window
                    ' appears, not when the user closes it.
                    .Show()
                End With
                Return True

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "RenleZa Hotel Security", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as the action filter above, but limited to the logged actions on one object ID
    ''' within the date range.
    ''' </summary>
    Public Shared Function ShowSpyTracerObjectID(ByVal ObjectID As Integer, ByRef SQLOpen As System.Data.SqlClient.SqlConnection, ByRef DataIO As BNHDatabeseIOMethod, ByRef NgayDau As Date, ByRef NgayCuoi As Date, Optional ByRef frmMDI As System.Windows.Forms.Form = Nothing) As Boolean
        Try
            Dim mCol As New BSColTheoDoiHanhDong
            mCol.DBWork = SQLOpen
            mCol.DataIOMethod = DataIO
            Dim IsOK As Boolean
            IsOK = mCol.LoadByNgayThangVaObjectID(ObjectID, NgayDau, NgayCuoi)
            If IsOK Then
                Dim frm As New frmListviewBS
                With frm
                    If (Not IsNothing(frmMDI)) Then
                        .MdiParent = frmMDI
                    End If
                    .TypeClass = TypePhanLoaiObejctBS._frmTheoDoiThaoTac
                    .Text = "Action of Object Form: " & NgayDau & " To: " & NgayCuoi & "   -   Total Actions: " & mCol.Count
                    .mColActions = mCol
                    .ShowCollectionToListview(False)
                    .Show()
                End With
                Return True

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "RenleZa Hotel Security", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Overload with no date range: LoadByObjectID takes only the object ID, and the title shows
    ''' that ID instead of dates, e.g. "Action of Object: 42   -   Total Actions: 7".
    ''' </summary>
    Public Shared Function ShowSpyTracerObjectID(ByVal ObjectID As Integer, ByRef SQLOpen As System.Data.SqlClient.SqlConnection, ByRef DataIO As BNHDatabeseIOMethod, Optional ByRef frmMDI As System.Windows.Forms.Form = Nothing) As Boolean
        Try
            Dim mCol As New BSColTheoDoiHanhDong
            mCol.DBWork = SQLOpen
            mCol.DataIOMethod = DataIO
            Dim IsOK As Boolean
            IsOK = mCol.LoadByObjectID(ObjectID)
            If IsOK Then
                Dim frm As New frmListviewBS
                With frm
                    If (Not IsNothing(frmMDI)) Then
                        .MdiParent = frmMDI
                    End If
                    .TypeClass = TypePhanLoaiObejctBS._frmTheoDoiThaoTac
                    .Text = "Action of Object: " & ObjectID & "   -   Total Actions: " & mCol.Count
                    .mColActions = mCol
                    .ShowCollectionToListview(False)
                    .Show()
                End With
                Return True

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "RenleZa Hotel Security", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Overload with no action or object filter, which loads the logged actions between the two
    ''' dates.
    ''' </summary>
    Public Shared Function ShowSpyTracerAction(ByRef SQLOpen As System.Data.SqlClient.SqlConnection, ByRef DataIO As BNHDatabeseIOMethod, ByRef NgayDau As Date, ByRef NgayCuoi As Date, Optional ByRef frmMDI As System.Windows.Forms.Form = Nothing) As Boolean
        Try
            Dim mCol As New BSColTheoDoiHanhDong
            mCol.DBWork = SQLOpen
            mCol.DataIOMethod = DataIO
            Dim IsOK As Boolean
            IsOK = mCol.LoadByNgayThang(NgayDau, NgayCuoi)
            If IsOK Then
                Dim frm As New frmListviewBS
                With frm
                    If (Not IsNothing(frmMDI)) Then
                        .MdiParent = frmMDI
                    End If
                    .TypeClass = TypePhanLoaiObejctBS._frmTheoDoiThaoTac
                    .Text = "Action List Form: " & NgayDau & " To: " & NgayCuoi & "   -   Total Actions: " & mCol.Count
                    .mColActions = mCol
                    .ShowCollectionToListview(False)
                    .Show()
                End With
                Return True

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "RenleZa Hotel Security", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Limits the date range to one user by passing mObj.ID to the load; a Nothing mObj fails on
    ''' that read and ends in the catch block with False.
    ''' </summary>
    Public Shared Function ShowSpyTracerAction(ByRef mObj As BSNguoiDung, ByRef SQLOpen As System.Data.SqlClient.SqlConnection, ByRef DataIO As BNHDatabeseIOMethod, ByRef NgayDau As Date, ByRef NgayCuoi As Date, Optional ByRef frmMDI As System.Windows.Forms.Form = Nothing) As Boolean
        Try
            Dim mCol As New BSColTheoDoiHanhDong
            mCol.DBWork = SQLOpen
            mCol.DataIOMethod = DataIO
            Dim IsOK As Boolean
            IsOK = mCol.LoadByNgayThangVaUser(NgayDau, NgayCuoi, mObj.ID)
            If IsOK Then
                Dim frm As New frmListviewBS
                With frm
                    If (Not IsNothing(frmMDI)) Then
                        .MdiParent = frmMDI
                    End If
                    .TypeClass = TypePhanLoaiObejctBS._frmTheoDoiThaoTac
                    ' Unlike the English titles of the other list helpers, this one is in
                    ' Vietnamese and includes the user's UserName.
                    .Text = "Danh sách Action của " & mObj.UserName & "  từ: " & NgayDau & " đến: " & NgayCuoi & "   -   Tổng số Action: " & mCol.Count
                    .mColActions = mCol
                    .ShowCollectionToListview(False)
                    .Show()
                End With
                Return True

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "RenleZa Hotel Security", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Opens the per-user permission dialog and returns True only when it closes with
    ''' DialogResult.OK; cancelling, closing it any other way, or an error gives False.
    ''' </summary>
    Public Shared Function SetPermissionUser(ByRef mObjLogin As BSNguoiDung, ByRef SQLOpen As System.Data.SqlClient.SqlConnection, ByRef DataIO As BNHDatabeseIOMethod) As Boolean
        Try
            Dim ColNguoiDung As New BSColNguoiDung
            ColNguoiDung.DBWork = SQLOpen
            ColNguoiDung.DataIOMethod = DataIO
            ColNguoiDung.LoadAll(0)
            ' The groups, for the group picker of a user without a group (Apply group).
            Dim mColNhom As New BSColNhom
            mColNhom.DBWork = SQLOpen
            mColNhom.DataIOMethod = DataIO
            mColNhom.LoadAll()
            Dim frmPhanQuyen As New frmPhanQuyenNguoiDung
            With frmPhanQuyen
                .Text = "Phân quyền người dùng"
                ' CreateHeaderListview runs before any collection is attached, and PrepareControls
                ' runs only after the users, groups, login user, mObject and rights are all set.
                .CreateHeaderListview()
                .ColNguoiDung = ColNguoiDung
                .ColNhom = mColNhom
                .UserLogin = mObjLogin
                ' Every error box of the form takes its caption from mObject.
                .mObject = New BSPhanQuyenNguoiDung
                .mObject.Title = .Text
                ' The rights come from a BLColMaTenParent built on the BS_DMUC_Quyen table name.
                ' It is bound to the same connection and IO method before LoadAll, like the other
                ' collections.
                .ColQuyen = New BLData60.BLColMaTenParent("BS_DMUC_Quyen")
                .ColQuyen.DBWork = SQLOpen
                .ColQuyen.DataIOMethod = DataIO
                .ColQuyen.LoadAll()
                .PrepareControls()
                ' ShowDialog blocks until the form closes, so DialogResult is read only once the
                ' user is done.
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    Return True
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Phân quyền", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Group counterpart of SetPermissionUser: it loads only the groups, and it builds mObject from
    ''' the BS_DMUC_QuyenNhom table name, where the user dialog uses the parameterless constructor.
    ''' </summary>
    Public Shared Function SetPermissionGroup(ByRef mObjLogin As BSNguoiDung, ByRef SQLOpen As System.Data.SqlClient.SqlConnection, ByRef DataIO As BNHDatabeseIOMethod) As Boolean

        Try
            Dim mColNhom As New BSColNhom
            mColNhom.DBWork = SQLOpen
            mColNhom.DataIOMethod = DataIO
            mColNhom.LoadAll()
            Dim frmPhanQuyen As New frmPhanQuyenNhom
            With frmPhanQuyen
                .Text = "Phân quyền cho nhóm"
                ' IsNhom is already True when CreateHeaderListview builds the headers.
                .IsNhom = True
                .CreateHeaderListview()
                .ColNhom = mColNhom
                .UserLogin = mObjLogin
                .mObject = New BSPhanQuyenNguoiDung("BS_DMUC_QuyenNhom")
                .mObject.Title = .Text
                .ColQuyen = New BLData60.BLColMaTenParent("BS_DMUC_Quyen")
                .ColQuyen.DBWork = SQLOpen
                .ColQuyen.DataIOMethod = DataIO
                .ColQuyen.LoadAll()
                .PrepareControls()
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    Return True
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Phân quyền", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Reads the current date and time from the SQL Server with getdate(), so the time comes from
    ''' the server clock rather than the local machine. The value goes out through mDateServe, and
    ''' the return value tells whether it is real.
    ''' </summary>
    Public Shared Function GetServeDate(ByRef mDateServe As Date, ByRef SQLOpen As System.Data.SqlClient.SqlConnection) As Boolean
        Dim sqlcmd As New SqlCommand
        Try
            ' No query runs on a connection that is not Open; the function never opens or closes
            ' the connection itself, so the caller must open it first.
            If SQLOpen.State = ConnectionState.Open Then
                sqlcmd.Connection = SQLOpen
                sqlcmd.CommandText = "select getdate()"
                sqlcmd.CommandType = CommandType.Text
                ' ExecuteScalar returns the first column of the first row, which here is the
                ' single datetime produced by getdate().
                mDateServe = CDate(sqlcmd.ExecuteScalar())
                sqlcmd = Nothing
                Return True
            Else
                ' #1/1/1900# is the fallback on both failure paths, so callers should check the
                ' Boolean rather than the date.
                mDateServe = #1/1/1900#
                Return False
            End If
        Catch ex As Exception
            sqlcmd = Nothing
            mDateServe = #1/1/1900#
            ' Any error is swallowed without a message and reported only through False and the
            ' fallback date.
            Return False
        End Try
    End Function
End Class
