Imports System.Data.SqlClient

''' <summary>
''' The example host of the library parts: it does what the host program does for them (reads
''' SOLVIZA05.INI beside it, opens the SQL Server connection, sets the IO method, logs the user
''' in) and then opens the job its command line names.
''' </summary>
Public Module Example
    ''' <summary>
    ''' Shared by every job below; OpenDatabase opens it once, and each business object gets it
    ''' through its DBWork property or as a parameter.
    ''' </summary>
    Public SQLOpen As SqlConnection
    ''' <summary>
    ''' Set only by LogIn; the jobs use it as the acting user, for logs, rights and shift lookups.
    ''' </summary>
    Public mUser As PRINOVO.BSNguoiDung

    ''' <summary>
    ''' Returns False without touching SQLOpen when the INI cannot be read; a failing Open throws
    ''' instead, and Main's handler shows that message.
    ''' </summary>
    Public Function OpenDatabase() As Boolean
        Dim mHotelINI As New SyviVex.BLHotelINI
        If Not mHotelINI.Load() Then
            MessageBox.Show("SOLVIZA05.INI không đọc được!", "Example", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' The builder quotes each value, so a server name or password containing a semicolon or
        ' equals sign cannot break the connection string.
        Dim csb As New SqlConnectionStringBuilder
        csb.DataSource = mHotelINI.ServerName
        csb.InitialCatalog = mHotelINI.DatabaseName
        csb.UserID = mHotelINI.DEF_UserName
        csb.Password = mHotelINI.DEF_PassWord
        ' The connection stays open for the whole run and is never closed here; every job borrows
        ' it.
        SQLOpen = New SqlConnection(csb.ConnectionString)
        SQLOpen.Open()
        Return True
    End Function

    ' Logs the user in through the log-in dialog; the user is then mUser.
    Public Function LogIn() As Boolean
        ' OpenDatabase must have run first, because the user object is bound to SQLOpen before its
        ' log-in dialog queries it.
        mUser = New PRINOVO.BSNguoiDung
        mUser.DBWork = SQLOpen
        mUser.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHEntity
        ' The job runs only when this returns True; otherwise Main writes a console line and ends.
        Return mUser.LogIn()
    End Function

    ''' <summary>
    ''' Runs in a fixed order: open the database, log in, then dispatch on the first argument. Any
    ''' exception from any job ends in the single message box at the end.
    ''' </summary>
    Public Sub Main(ByVal args() As String)
        ' Must run before any form or control is created, or the dialogs draw with the classic
        ' style.
        Application.EnableVisualStyles()
        Try
            ' OpenDatabase has already shown its own message on a False return, so Main exits
            ' silently.
            If Not OpenDatabase() Then Exit Sub
            If Not LogIn() Then
                Console.WriteLine("Not logged in.")
                Exit Sub
            End If
            Dim sJob As String = IIf(args.Length > 0, args(0), "login")
            ' Lower-casing makes the job names case-insensitive, so "KhachHang" and "khachhang"
            ' pick the same branch.
            Select Case LCase(sJob)
                Case "login"
                    Console.WriteLine("Logged in: " & mUser.UserName)
                    MessageBox.Show("Đã đăng nhập: " & mUser.UserName, "Example", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case "khachhang", "nhapkhachhang", "dskhachhang"
                    ' The customer kinds and rate codes the customer dialog lists, and the customers.
                    Dim mColLoai As New BLData60.BLColIndex("DMUC_CHPhanLoaiKhachHang")
                    Dim mColRate As New BLData60.BLColIndex("DMUC_FORateCode")
                    Dim mColKH As New BL05KhachHang1.BLColKhachHang1
                    ' Treating the two index lists and the customer list as their common base
                    ' class lets one loop give all three the same connection, IO method and title.
                    For Each mData As BLData60.BNHBaseDataClass In New BLData60.BNHBaseDataClass() {mColLoai, mColRate, mColKH}
                        mData.DBWork = SQLOpen
                        mData.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHEntity
                        mData.Title = "Khách hàng"
                    Next
                    ' Both catalogues are loaded before any dialog, because the customer dialogs
                    ' and the kind combo are filled from them.
                    mColLoai.LoadAll()
                    mColRate.LoadAll()
                    If LCase(sJob) = "nhapkhachhang" Then
                        ' New customers in a row, each saved on OK.
                        mColKH.InputData(mColLoai, mColRate, "Nhập khách hàng")
                        ' Count is read after the input loop closes, so it reports how many
                        ' customers the collection holds at that point.
                        Console.WriteLine("Entered: " & mColKH.Count)
                    ElseIf LCase(sJob) = "khachhang" Then
                        ' The customer whose code follows the job name (or a new one), saved on OK.
                        Dim mKH As New BL05KhachHang1.BLKhachHang1
                        mKH.DBWork = SQLOpen
                        mKH.DataIOMethod = mColKH.DataIOMethod
                        mKH.Title = mColKH.Title
                        ' In a single-line If the colon keeps both statements under the condition,
                        ' so LoadByMa runs only when a code was given; without one the object
                        ' stays new.
                        If args.Length > 1 Then mKH.Ma = args(1) : mKH.LoadByMa()
                        ' AndAlso stops at the first False: Save runs only after the dialog
                        ' returns True, and the ID is printed only when Save also succeeds.
                        If mKH.Show(mColLoai, mColRate) AndAlso mKH.Save() Then Console.WriteLine("Saved: " & mKH.ID)
                    Else
                        ' The lists (all, by code, like code, by kind); double-click edits or adds,
                        ' Delete deletes, a selected row shows its account code and address.
                        Dim frmDS As New Form With {.Text = "Danh sách khách hàng", .ClientSize = New Size(760, 420), .StartPosition = FormStartPosition.CenterScreen}
                        Dim txtMa As New TextBox With {.Name = "txtMa", .Location = New Point(8, 8), .Width = 120}
                        Dim cmdMa As New Button With {.Name = "cmdMa", .Text = "Theo mã", .Location = New Point(136, 6), .Width = 90}
                        Dim cmdLikeMa As New Button With {.Name = "cmdLikeMa", .Text = "Mã bắt đầu", .Location = New Point(232, 6), .Width = 90}
                        Dim cmdAll As New Button With {.Name = "cmdAll", .Text = "Tất cả", .Location = New Point(328, 6), .Width = 90}
                        Dim cboLoai As New ComboBox With {.Name = "cboLoai", .Location = New Point(424, 8), .Width = 200, .DropDownStyle = ComboBoxStyle.DropDownList}
                        ' HideSelection False keeps the selected row highlighted while focus is on
                        ' the buttons, and the selected row drives the label below.
                        Dim lv As New ListView With {.Name = "lvKhachHang", .View = View.Details, .FullRowSelect = True, .HideSelection = False, .Location = New Point(8, 40), .Size = New Size(744, 346)}
                        Dim lblTK As New Label With {.Name = "lblTK", .Location = New Point(8, 394), .Size = New Size(744, 20)}
                        For Each sCol As String In New String() {"Mã", "Tên", "Địa chỉ", "Điện thoại", "Người giao dịch"}
                            lv.Columns.Add(sCol, 145)
                        Next
                        frmDS.Controls.AddRange(New Control() {txtMa, cmdMa, cmdLikeMa, cmdAll, cboLoai, lv, lblTK})
                        ' The combo gets the same kinds as the dialogs; choosing one fires
                        ' SelectedIndexChanged and reloads the list by that kind.
                        mColLoai.ShowToComboBox(cboLoai)
                        ' One loader for every button: 1 loads by exact code, 2 by code prefix, 3
                        ' by the selected kind, anything else loads all. RemoveAll first keeps
                        ' results of earlier searches from piling up in the collection.
                        Dim Hien As Action(Of Integer) = Sub(nLoad)
                                                             mColKH.RemoveAll()
                                                             Select Case nLoad
                                                                 Case 1 : mColKH.LoadByMa(txtMa.Text.Trim)
                                                                 Case 2 : mColKH.LoadLikeMa(txtMa.Text.Trim)
                                                                 ' The combo item is cast to BLIndex to read its ID;
                                                                 ' with nothing selected the cast yields Nothing and
                                                                 ' reading ID throws, which the outer handler
                                                                 ' reports.
                                                                 Case 3 : mColKH.LoadByFlagType(CType(cboLoai.SelectedItem, BLData60.BLIndex).ID)
                                                                 Case Else : mColKH.LoadAll()
                                                             End Select
                                                             lv.Items.Clear()
                                                             ' Cleared because the old text describes a row that
                                                             ' no longer exists after the reload.
                                                             lblTK.Text = ""
                                                             mColKH.ShowToListView(lv, True)
                                                         End Sub
                        ' The lambdas take no parameters; VB's relaxed delegates let them handle
                        ' events whose sender and e are simply dropped.
                        AddHandler cmdMa.Click, Sub() Hien(1)
                        AddHandler cmdLikeMa.Click, Sub() Hien(2)
                        AddHandler cmdAll.Click, Sub() Hien(0)
                        AddHandler cboLoai.SelectedIndexChanged, Sub() Hien(3)
                        AddHandler lv.DoubleClick, Sub()
                                                       If lv.SelectedItems.Count = 0 Then Exit Sub
                                                       Dim itm As ListViewItem = lv.SelectedItems(0)
                                                       ' TryCast gives Nothing for a row whose Tag is not a
                                                       ' customer, which is the case taken as adding rather
                                                       ' than editing.
                                                       Dim mKH As BL05KhachHang1.BLKhachHang1 = TryCast(itm.Tag, BL05KhachHang1.BLKhachHang1)
                                                       If mKH Is Nothing Then
                                                           mColKH.InputData(mColLoai, mColRate, "Nhập khách hàng")
                                                           ' After new-customer input the whole list is
                                                           ' reloaded with all customers, whatever filter was
                                                           ' shown before.
                                                           Hien(0)
                                                       ElseIf mKH.Show(mColLoai, mColRate) AndAlso mKH.Save() Then
                                                           ' Only the edited row is redrawn from the saved
                                                           ' object; the rest of the list is left as it was.
                                                           mKH.ShowToListView(itm)
                                                       End If
                                                   End Sub
                        AddHandler lv.KeyDown, Sub(sender As Object, e As KeyEventArgs)
                                                   ' OrElse short-circuits, so SelectedItems(0) is read
                                                   ' only when Delete was pressed and a row is
                                                   ' selected.
                                                   If e.KeyCode <> Keys.Delete OrElse lv.SelectedItems.Count = 0 Then Exit Sub
                                                   Dim itm As ListViewItem = lv.SelectedItems(0)
                                                   Dim mKH As BL05KhachHang1.BLKhachHang1 = TryCast(itm.Tag, BL05KhachHang1.BLKhachHang1)
                                                   If mKH Is Nothing Then Exit Sub
                                                   ' The customer is deleted only after Yes, and leaves
                                                   ' the collection and the list only when Delete
                                                   ' returns True; on False both stay as they are.
                                                   If MessageBox.Show("Xoá khách hàng " & mKH.Ma & " - " & mKH.Ten & "?", mKH.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes AndAlso mKH.Delete() Then
                                                       mColKH.Remove(mKH)
                                                       lv.Items.Remove(itm)
                                                   End If
                                               End Sub
                        AddHandler lv.SelectedIndexChanged, Sub()
                                                                ' Rows without a customer Tag are skipped, leaving
                                                                ' the label unchanged.
                                                                If lv.SelectedItems.Count = 0 OrElse Not TypeOf lv.SelectedItems(0).Tag Is BL05KhachHang1.BLKhachHang1 Then Exit Sub
                                                                Dim nID As Integer = CType(lv.SelectedItems(0).Tag, BL05KhachHang1.BLKhachHang1).ID
                                                                ' Each selection change makes two separate lookups
                                                                ' by the customer ID, one for the account code and
                                                                ' one for the address text.
                                                                lblTK.Text = "Mã kế toán: " & BL05KhachHang1.BLKhachHang1.GetAccountCode(SQLOpen, nID) & "    Địa chỉ: " & BL05KhachHang1.BLKhachHang1.GetDiaChiText(SQLOpen, nID)
                                                            End Sub
                        ' Fills the list with all customers before the dialog opens, so it never
                        ' starts empty.
                        Hien(0)
                        frmDS.ShowDialog()
                    End If
                Case "nhatky", "phanquyen", "phanquyennhom", "theodoigiatri", "giaoca"
                    ' DalneRen, all over SQL Server.
                    Dim mIO As BLData60.BNHEnumData.BNHDatabeseIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHEntity
                    Dim dNgay As Date = Today
                    ' The second argument is lower-cased so it can be joined with the job into one
                    ' Select key.
                    Dim sKind As String = If(args.Length > 1, LCase(args(1)), "")
                    ' With three arguments the ID is the third; otherwise the second is read as a
                    ' number. Example: "nhatky action 7" gives kind "action" and ID 7;
                    ' "theodoigiatri 15" gives kind "15" and ID 15; Val of a word such as "user"
                    ' gives 0.
                    Dim nID As Integer = If(args.Length > 2, CInt(Val(args(2))), CInt(Val(sKind)))
                    ' The key always has a space, so a job with no second argument matches as e.g.
                    ' "phanquyen "; any other kind falls to Case Else.
                    Select Case LCase(sJob) & " " & sKind
                        Case "nhatky "
                            ' Every action of today.
                            DalneRen.BSHSubFunctions.ShowSpyTracerAction(SQLOpen, mIO, dNgay, dNgay)
                        Case "nhatky user"
                            ' The logged-in user's actions of today.
                            DalneRen.BSHSubFunctions.ShowSpyTracerAction(mUser, SQLOpen, mIO, dNgay, dNgay)
                        Case "nhatky action"
                            ' Action N of today ("nhatky action N").
                            DalneRen.BSHSubFunctions.ShowSpyTracerAction(nID, SQLOpen, mIO, dNgay, dNgay)
                        Case "nhatky object", "nhatky objectall"
                            ' The actions on object N of today, or of every day ("objectall").
                            If sKind = "object" Then
                                ' Passing today as both dates limits the view to today; the
                                ' overload without dates covers every day.
                                DalneRen.BSHSubFunctions.ShowSpyTracerObjectID(nID, SQLOpen, mIO, dNgay, dNgay)
                            Else
                                DalneRen.BSHSubFunctions.ShowSpyTracerObjectID(nID, SQLOpen, mIO)
                            End If
                        Case "phanquyen "
                            ' A user's rights.
                            DalneRen.BSHSubFunctions.SetPermissionUser(mUser, SQLOpen, mIO)
                        Case "phanquyennhom "
                            ' A group's rights.
                            DalneRen.BSHSubFunctions.SetPermissionGroup(mUser, SQLOpen, mIO)
                        Case "theodoigiatri "
                            ' Value changes entered in a row, each saved (and logged) on OK.
                            Dim mColGT As New DalneRen.BSColTheoDoiGiaTri
                            mColGT.DBWork = SQLOpen
                            mColGT.DataIOMethod = mIO
                            mColGT.Title = "Theo dõi giá trị"
                            mColGT.NguoiDung = mUser
                            ' True and the acting user are passed with the title; the collection's
                            ' NguoiDung is also set to mUser first.
                            mColGT.InputData("Nhập thay đổi giá trị", True, mUser)
                            Console.WriteLine("Entered: " & mColGT.Count)
                        ' Takes the user name of the one running the example.
                        Case "giaoca dem"
                            ' Every open shift closed by night.
                            If DalneRen.BS_DATA_TraceShift.CloseShiftByNight(SQLOpen, mUser.UserName) Then Console.WriteLine("Shifts closed")
                        Case "giaoca "
                            ' The shift the user has open, shown to be closed (saved on OK); with
                            ' none open, new shifts are entered.
                            Dim mCa As New DalneRen.BS_DATA_TraceShift
                            mCa.DBWork = SQLOpen
                            mCa.DataIOMethod = mIO
                            mCa.Title = "Giao ca"
                            ' Looks up the shift this user has in the Opened status; the object's
                            ' ID is nonzero only when such a shift was loaded.
                            mCa.LoadByUserStatus(mUser.ID, DalneRen.BS_DATA_TraceShift.TypeStatus.Opened)
                            If mCa.ID <> 0 Then
                                ' Save runs only when the close dialog returns True.
                                If DalneRen.BS_DATA_TraceShift_CTRL.Show(mCa, "Đóng ca") AndAlso mCa.Save() Then Console.WriteLine("Saved: " & mCa.ID)
                            Else
                                Dim mColCa As New DalneRen.BS_DATA_TraceShift_COLL
                                mColCa.DBWork = SQLOpen
                                mColCa.DataIOMethod = mIO
                                mColCa.Title = mCa.Title
                                ' The input routine receives the connection directly as well as
                                ' the collection that collects the new shifts.
                                DalneRen.BS_DATA_TraceShift_CTRL.InputData(SQLOpen, mColCa, "Mở ca", True)
                                Console.WriteLine("Entered: " & mColCa.Count)
                            End If
                        Case Else
                            ' With a record ID: that value change, saved on OK.
                            If LCase(sJob) <> "theodoigiatri" Then Throw New ArgumentException("Không có việc: " & sJob & " " & sKind)
                            Dim mGT As New DalneRen.BSTheoDoiGiaTri
                            mGT.DBWork = SQLOpen
                            mGT.DataIOMethod = mIO
                            mGT.Title = "Theo dõi giá trị"
                            mGT.ID = nID
                            ' Each step runs only if the previous returned True: a record that
                            ' fails to load is never shown, and a cancelled dialog is never saved.
                            If mGT.Load() AndAlso mGT.Show("", mUser) AndAlso mGT.Save() Then Console.WriteLine("Saved: " & mGT.ID)
                    End Select
                    ' The audit-trail window opens modeless; the example runs until it is closed.
                    If Application.OpenForms.Count > 0 Then Application.Run(Application.OpenForms(0))
                Case "nguoidung", "nhapnguoidung", "nhom", "nhapnhom"
                    ' PRINOVO: the users and the groups, over SQL Server.
                    Dim mColNhom As New PRINOVO.BSColNhom
                    Dim mColND As New PRINOVO.BSColNguoiDung
                    ' Same shared-settings loop as for customers, but titles differ per
                    ' collection, so they are set after the loop.
                    For Each mData As BLData60.BNHBaseDataClass In New BLData60.BNHBaseDataClass() {mColNhom, mColND}
                        mData.DBWork = SQLOpen
                        mData.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHEntity
                    Next
                    mColNhom.Title = "Nhóm người dùng"
                    mColND.Title = "Người dùng"
                    Select Case LCase(sJob)
                        Case "nguoidung"
                            ' The user manager (create, edit, delete, reset password, copy).
                            mColNhom.LoadAll()
                            mColND.LoadAll()
                            ' Groups are loaded before the user manager opens, because UpdateData
                            ' receives them along with the acting user.
                            mColND.UpdateData(mUser, mColNhom)
                        Case "nhapnguoidung"
                            ' New users in a row, each saved on OK.
                            mColND.InputData("Nhập người dùng")
                            Console.WriteLine("Entered: " & mColND.Count)
                        Case "nhom"
                            ' The group manager (create, edit, delete).
                            mColNhom.LoadAll()
                            mColNhom.UpdateData()
                        Case "nhapnhom"
                            ' New groups in a row, each saved on OK.
                            mColNhom.InputData("Nhập nhóm người dùng")
                            Console.WriteLine("Entered: " & mColNhom.Count)
                    End Select
                    ' Application.Run on the first open form keeps the message loop alive until
                    ' that form closes; when the job left no form open the program goes straight
                    ' on.
                    If Application.OpenForms.Count > 0 Then Application.Run(Application.OpenForms(0))
                Case "doimatkhau"
                    ' The logged-in user's password, the old one checked and the new one typed twice.
                    If mUser.ChangePassword() Then Console.WriteLine("Password changed: " & mUser.UserName)
                Case "kiemtraquyen"
                    ' Each right of the catalogue checked for the logged-in user.
                    Dim mColQuyen As New BLData60.BLColMaTenParent("BS_DMUC_Quyen")
                    mColQuyen.DBWork = SQLOpen
                    mColQuyen.LoadAll()
                    ' The user's rights are loaded once before the loop, so each CheckRight tests
                    ' against that list; False is passed as its second argument.
                    mUser.LoadRight()
                    Dim sQuyen As String = ""
                    For Each mQuyen As BLData60.BLMaTenParent In mColQuyen
                        ' Each line is "[x] " or "[  ] " followed by code and name, building one
                        ' text for both the console and the message box.
                        sQuyen &= IIf(mUser.CheckRight(mQuyen.ID, False), "[x] ", "[  ] ") & mQuyen.Ma & " - " & mQuyen.Ten & vbCrLf
                    Next
                    Console.Write(sQuyen)
                    MessageBox.Show(sQuyen, "Quyền của " & mUser.UserName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case "cacquyen", "truynhap"
                    If LCase(sJob) = "cacquyen" Then
                        ' The rights catalogue (list, create, delete).
                        Dim mColCacQuyen As New BLData60.BLColMaTenParent("BS_DMUC_Quyen")
                        mColCacQuyen.DBWork = SQLOpen
                        mColCacQuyen.Title = "Các quyền"
                        mColCacQuyen.LoadAll()
                        PRINOVO.BSSubFunction.UpdateDataRights(mColCacQuyen, Nothing)
                    Else
                        ' The logins of the last 30 days (dates passed ByRef, so not Today itself).
                        Dim dDen As Date = Today
                        ' This call takes a different IO enum from the other jobs; dDen is a
                        ' variable rather than Today so the ByRef parameters have storage.
                        PRINOVO.BSSubFunction.ShowSpyTracerTime(SQLOpen, BLData60.ZENLETECEnumData.ZENLETECDatabeseIOMethod.EntityFramework, dDen.AddDays(-30), dDen)
                    End If
                    If Application.OpenForms.Count > 0 Then Application.Run(Application.OpenForms(0))
                Case "nhaptruynhap"
                    ' Login/logout times entered in a row, each saved on OK.
                    Dim mColTG As New PRINOVO.BSColThoiGianTruyNhap
                    mColTG.DBWork = SQLOpen
                    mColTG.Title = "Thời gian truy nhập"
                    mColTG.InputData("Nhập thời gian truy nhập")
                    Console.WriteLine("Entered: " & mColTG.Count)
                Case "timkhach"
                    ' The guest search; the guest chosen is shown.
                    Dim mGuest As BFOGuest05.BFOGuest = BFOGuest05.BFOColGuest.SearchGuest1(SQLOpen, BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHEntity, "", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                    If mGuest IsNot Nothing Then
                        Console.WriteLine("Guest: " & mGuest.ID & " " & mGuest.FullName)
                        MessageBox.Show("Đã chọn khách: " & mGuest.FullName & " (" & mGuest.Passport & ")", "Tìm khách", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Case "khachdatphong"
                    ' A new reservation guest (or the ID given) edited in its dialog, saved on OK.
                    Dim mGR As New BFOGuest05.BFOGuestReservation
                    mGR.DBWork = SQLOpen
                    mGR.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHEntity
                    mGR.Title = "Khách đặt phòng"
                    ' Both the ID assignment and Load sit under the If; without an ID a new
                    ' reservation guest is shown.
                    If args.Length > 1 Then mGR.ID = CInt(Val(args(1))) : mGR.Load()
                    If mGR.Show() AndAlso mGR.Save() Then Console.WriteLine("Saved: " & mGR.ID)
                Case "tuychon", "nhaptuychon", "tygia", "taikhoangiamtru", "giamgiakhach", "giamgiacongty"
                    ' SyviVex: with a code or ID after the job name, that record is shown and
                    ' saved on OK; without, new records are entered in a row, each saved on OK, then looked up.
                    Dim mIO As BLData60.BNHEnumData.BNHDatabeseIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHEntity
                    Dim sKey As String = If(args.Length > 1, args(1), "")
                    Dim sMsg As String = ""
                    Select Case LCase(sJob)
                        Case "tuychon"
                            ' The option of that code (VATChargeFactor by default), saved and logged.
                            Dim mOpt As New SyviVex.BLHotelOptions With {.DBWork = SQLOpen, .DataIOMethod = mIO, .Title = "Tùy chọn hệ thống"}
                            ' An empty key falls back to the VATChargeFactor code, so "tuychon"
                            ' alone edits that option.
                            mOpt.Ma = If(sKey = "", "VATChargeFactor", sKey)
                            ' ID <> 0 is required after the load, so a code with no stored option
                            ' shows nothing; Save takes the user so the change is logged against
                            ' them.
                            If mOpt.LoadByMa() AndAlso mOpt.ID <> 0 AndAlso mOpt.Show() AndAlso mOpt.Save(mUser) Then Console.WriteLine("Saved: " & mOpt.Ma & " = " & mOpt.GiaTri)
                        Case "nhaptuychon"
                            ' Options entered in a row (input mode).
                            Dim mColOpt As New SyviVex.BLColHotelOptions With {.DBWork = SQLOpen, .DataIOMethod = mIO, .Title = "Tùy chọn hệ thống"}
                            mColOpt.InputData("Nhập tùy chọn")
                            Console.WriteLine("Entered: " & mColOpt.Count)
                        Case "tygia"
                            ' The rates of the currencies.
                            Dim mColDVTT As New BLData60.BLColIndex("DMUC_CHDonViTienTe") With {.DBWork = SQLOpen, .DataIOMethod = mIO, .Title = "Tỷ giá"}
                            mColDVTT.LoadAll()
                            If sKey <> "" Then
                                Dim mTG As New SyviVex.BLTheoDoiTyGia With {.DBWork = SQLOpen, .DataIOMethod = mIO, .Title = "Tỷ giá", .ID = CInt(Val(sKey))}
                                If mTG.Load() AndAlso mTG.Show(mColDVTT) AndAlso mTG.Save() Then Console.WriteLine("Saved: " & mTG.ID)
                            Else
                                Dim mColTG As New SyviVex.BLColTheoDoiTyGia With {.DBWork = SQLOpen, .DataIOMethod = mIO, .Title = "Tỷ giá"}
                                mColTG.InputData(mColDVTT, "Nhập tỷ giá")
                                For Each mTG As SyviVex.BLTheoDoiTyGia In mColTG
                                    Dim dTyGia As Double, sTyGia As String = "1 " & mTG.Currency1.Ten & " = "
                                    ' The text "1 X = " keys on the first currency, and InStr
                                    ' skips it once present. Example: two entered rates both from
                                    ' one currency add only the first; the rate shown is the
                                    ' latest stored one, fetched into dTyGia.
                                    If InStr(sMsg, sTyGia) = 0 AndAlso SyviVex.SOLVIZASubFunctions.GetLastesExchangeRate(dTyGia, SQLOpen, mTG.Currency1.ID, mTG.Currency2.ID) Then sMsg &= sTyGia & dTyGia & " " & mTG.Currency2.Ten & vbCrLf
                                Next
                            End If
                        Case "taikhoangiamtru"
                            ' Deduction accounts, looked up by code.
                            Dim mTK As New SyviVex.BLHAccTaiKhoanGiamTru With {.DBWork = SQLOpen, .DataIOMethod = mIO, .Title = "Tài khoản giảm trừ", .Ma = sKey}
                            If sKey <> "" Then
                                If mTK.LoadByMa() AndAlso mTK.ID <> 0 AndAlso mTK.Show() AndAlso mTK.Save() Then Console.WriteLine("Saved: " & mTK.ID)
                            Else
                                Dim mColTK As New SyviVex.BLHColAccTaiKhoanGiamTru With {.DBWork = SQLOpen, .DataIOMethod = mIO, .Title = mTK.Title}
                                mColTK.InputData("Nhập tài khoản giảm trừ")
                                ' The one mTK object is reused: its code is set from each entered
                                ' account and reloaded, so each line shows the stored name, ID and
                                ' user.
                                For Each mNhap As SyviVex.BLHAccTaiKhoanGiamTru In mColTK
                                    mTK.Ma = mNhap.Ma
                                    If mTK.LoadByMa() Then sMsg &= mTK.Ma & " - " & mTK.Ten & " (ID " & mTK.ID & ", " & mTK.NguoiDung.UserName & ")" & vbCrLf
                                Next
                            End If
                        Case "giamgiakhach"
                            ' Per-guest discounts, then every guest's discount listed (and the grid tried).
                            Dim mColGG As New SyviVex.BLHColDiscountGuest With {.DBWork = SQLOpen, .DataIOMethod = mIO, .Title = "Giảm giá khách"}
                            If sKey <> "" Then
                                Dim mGG As New SyviVex.BLHDiscountGuest With {.DBWork = SQLOpen, .DataIOMethod = mIO, .Title = mColGG.Title, .ID = CInt(Val(sKey))}
                                If mGG.Load() AndAlso mGG.Show() AndAlso mGG.Save() Then Console.WriteLine("Saved: " & mGG.ID)
                            Else
                                mColGG.InputData("Nhập giảm giá khách")
                            End If
                            ' Cleared before LoadAll so the records just entered are not listed
                            ' twice.
                            mColGG.RemoveAll()
                            mColGG.LoadAll()
                            Dim frmDS As New Form With {.Text = "Giảm giá khách", .ClientSize = New Size(640, 300), .StartPosition = FormStartPosition.CenterScreen}
                            Dim lv As New ListView With {.Name = "lvGiamGia", .View = View.Details, .Dock = DockStyle.Fill}
                            For Each sCol As String In New String() {"Khách", "Phòng", "F&B", "Giặt là", "MiniBar", "Khác"}
                                lv.Columns.Add(sCol, 100)
                            Next
                            frmDS.Controls.Add(lv)
                            ' A docked button with DialogResult OK closes the modal form without
                            ' any handler.
                            frmDS.Controls.Add(New Button With {.Name = "cmdDong", .Text = "Đóng", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK})
                            mColGG.ShowToListView(lv)
                            frmDS.ShowDialog()
                            ' Only a LicenseException from the grid is caught here and its message
                            ' reported; any other exception reaches Main's handler.
                            Try
                                mColGG.ShowToXceedGrid(New Xceed.Grid.GridControl)
                            Catch ex As System.ComponentModel.LicenseException
                                sMsg = ex.Message
                            End Try
                        Case "giamgiacongty"
                            ' Discounts of the companies and agents by length of stay, looked up for
                            ' a stay of DayFrom nights.
                            Dim mColKH As New BL05KhachHang1.BLColKhachHang1 With {.DBWork = SQLOpen, .DataIOMethod = mIO, .Title = "Giảm giá công ty"}
                            ' Both loads are called on the same collection, companies then agents,
                            ' with no RemoveAll between them.
                            mColKH.LoadByFlagType2(SyviVex.BLHDiscountComAgent.TypeFlagType.Com)
                            mColKH.LoadByFlagType2(SyviVex.BLHDiscountComAgent.TypeFlagType.Agent)
                            If sKey <> "" Then
                                Dim mGC As New SyviVex.BLHDiscountComAgent With {.DBWork = SQLOpen, .DataIOMethod = mIO, .Title = mColKH.Title, .ID = CInt(Val(sKey))}
                                If mGC.Load() AndAlso mGC.Show(mColKH) AndAlso mGC.Save() Then Console.WriteLine("Saved: " & mGC.ID)
                            Else
                                Dim mColGC As New SyviVex.BLHColDiscountComAgent With {.DBWork = SQLOpen, .DataIOMethod = mIO, .Title = mColKH.Title}
                                mColGC.InputData(mColKH, "Nhập giảm giá công ty", True, mUser)
                                For Each mGC As SyviVex.BLHDiscountComAgent In mColGC
                                    Dim mTim As New SyviVex.BLHDiscountComAgent With {.DBWork = SQLOpen, .DataIOMethod = mIO, .Title = mColKH.Title}
                                    ' A fresh lookup object per entered row finds the discount
                                    ' whose day range holds DayFrom; the F&B discount and note
                                    ' come from separate static lookups with the same company and
                                    ' day count.
                                    If mTim.LoadByComAgentAndDayTrongKhoang(mGC.ComAgent.ID, mGC.DayFrom) Then sMsg &= mTim.ComAgent.Ten & ", " & mGC.DayFrom & " ngày (" & mTim.DayShow & "): phòng " & mTim.DiscountRoom & ", F&B " & _
                                        SyviVex.BLHDiscountComAgent.LoadLastDiscountFBBySoNgayO(SQLOpen, mGC.ComAgent.ID, mGC.DayFrom) & ", " & SyviVex.BLHDiscountComAgent.LoadLastGhiChuByNgayTrongKhoang(SQLOpen, mGC.ComAgent.ID, mGC.DayFrom) & vbCrLf
                                Next
                            End If
                    End Select
                    ' The results gathered by the branches above are shown in one box, and only
                    ' when there is something to show.
                    If sMsg <> "" Then MessageBox.Show(sMsg, "Example", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    ' An unknown job name only shows this message; nothing else runs.
                    MessageBox.Show("Không có việc: " & sJob, "Example", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        Catch ex As Exception
            ' Catches failures from every job, including a failing connection open, so the program
            ' ends with a message box rather than an unhandled exception.
            MessageBox.Show(ex.Message, "Example", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Module
