Imports Xunit
Imports PRINOVO

' PRINOVO: the host's part as the example does it (collections and objects over
' Example.SQLOpen), the forms filled in as a user does through Dialogs. Every test makes its own
' users, groups and rights under new names.
Public Class PRINOVOTests
    ''' <summary>
    ''' A prefix plus the first eight hex digits of a new GUID, so names from reruns and from other
    ''' tests don't clash.
    ''' </summary>
    Private Shared Function NewName(ByVal sPrefix As String) As String
        Return sPrefix & Guid.NewGuid.ToString("N").Substring(0, 8)
    End Function

    ' A user stored as the user manager stores one (its password hashed on insert).
    Private Shared Function NewUser(ByVal sPassword As String, Optional ByVal nNhom As Integer = 0) As BSNguoiDung
        ' nNhom 0 leaves the user without a group, as does entering a user with no group picked.
        Dim nd As New BSNguoiDung
        nd.DBWork = Example.SQLOpen
        nd.UserName = NewName("nd")
        nd.Password = sPassword
        nd.Description = "Kiểm thử"
        nd.Nhom.ID = nNhom
        ' With no ID set, Save inserts and gives nd its new ID, which GiveRight and the asserts
        ' use.
        Assert.True(nd.Save())
        Return nd
    End Function

    ' The right nQuyen given to the user.
    Private Shared Sub GiveRight(ByVal nd As BSNguoiDung, ByVal nQuyen As Integer)
        ' Stores one user-right link; the rights that are checked later are read from these rows.
        Dim pq As New BSPhanQuyenNguoiDung
        pq.DBWork = Example.SQLOpen
        pq.Parent.ID = nd.ID
        pq.Quyen.ID = nQuyen
        Assert.True(pq.Save())
    End Sub

    ''' <summary>
    ''' A fresh user found by name; when no row matches, its ID stays 0, which the group test relies
    ''' on after it deletes a group.
    ''' </summary>
    Private Shared Function Loaded(ByVal sUser As String) As BSNguoiDung
        Loaded = New BSNguoiDung
        Loaded.DBWork = Example.SQLOpen
        Loaded.UserName = sUser
        Loaded.LoadByUserName()
    End Function

    ''' <summary>
    ''' Types the name and password and presses OK. A refused entry brings a message box, closed by
    ''' the second step, and then the dialog again, where Cancel ends it. On success the remaining
    ''' steps go unused. A successful login leaves the user in Example.mUser.
    ''' </summary>
    Private Shared Function LogsIn(ByVal sUser As String, ByVal sPassword As String) As Boolean
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtUserName", sUser), Dialogs.Type("txtPassword", sPassword), Dialogs.Click("cmdOK")), _
                               Dialogs.Close, Dialogs.Click("cmdCancel"))
            Return Example.LogIn()
        End Using
    End Function

    ''' <summary>
    ''' The whole group catalogue, loaded; its UpdateData opens the group list window.
    ''' </summary>
    Private Shared Function Groups() As BSColNhom
        Groups = New BSColNhom
        Groups.DBWork = Example.SQLOpen
        Groups.LoadAll()
    End Function

    ''' <summary>
    ''' All users, loaded; their UpdateData opens the user list window, given a current user (or
    ''' Nothing) and the groups.
    ''' </summary>
    Private Shared Function Users() As BSColNguoiDung
        Users = New BSColNguoiDung
        Users.DBWork = Example.SQLOpen
        Users.LoadAll()
    End Function

    ' The list window the job opened (modeless) and its list.
    Private Shared Function ListWindow(ByRef lv As ListView) As frmListviewBS
        ' UpdateData leaves its list window open without waiting, so the window is found among the
        ' open forms; the last frmListviewBS wins, and its list comes back through lv.
        For Each f As Form In Application.OpenForms
            If TypeOf f Is frmListviewBS Then ListWindow = f
        Next
        lv = ListWindow.Controls.Find("lvListview", True)(0)
    End Function

    ' Selects the one row whose first column is sText ("<Thêm mới>.." is the add row).
    Private Shared Function Row(ByVal lv As ListView, ByVal sText As String) As ListViewItem
        ' Every row is set selected or not, so the window's handlers, which act on the selection,
        ' see only the match; the function returns Nothing when no row matches and the last match
        ' when several do.
        For Each itm As ListViewItem In lv.Items
            itm.Selected = (itm.Text = sText)
            If itm.Selected Then Row = itm
        Next
    End Function

    ' The OK button of a message box that asks OK / Cancel.
    Private Shared ReadOnly ClickOK As Action(Of Form) = Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()

    ' A user created in the user manager (after a retyped password that differs is refused) is
    ' stored with its group, is found by its name and logs in; the list holds the hash that is stored.
    <Fact>
    Public Sub UserManagerCreatesAUserWhoLogsIn()
        Assert.True(TestHost.OpenDatabase())
        ' Logging in as admin first makes Example.mUser a loaded user to pass as the current user.
        Assert.True(LogsIn("admin", "admin"))
        Dim sUser As String = NewName("nd")
        Users().UpdateData(Example.mUser, Groups())
        Dim lv As ListView = Nothing
        Dim frm As frmListviewBS = ListWindow(lv)
        Try
            Row(lv, "<Thêm mới>..")
            ' On the first try the retyped password differs. OK is pressed later so the next step
            ' can close the Error box, and the same dialog then takes the right retype and the
            ' group Quản trị, which is group 1.
            Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtUserName", sUser), Dialogs.Type("txtPassword", "mk1"), Dialogs.Type("txtRetypePass", "mk2"), Dialogs.ClickLater("cmdOk")), _
                                   Dialogs.Close, _
                                   Dialogs.Both(Dialogs.Type("txtRetypePass", "mk1"), Dialogs.Pick("cboNhom", "Quản trị"), Dialogs.Click("cmdOk")))
                ' The handler is called directly, as a double-click on the selected add row would
                ' call it; the dialog it shows is modal, so the steps run while the handler waits.
                frm.lvListview_DoubleClick(Nothing, EventArgs.Empty)
                Assert.Equal(New String() {"Người dùng", "Error", "Người dùng"}, d.Seen.ToArray)
            End Using
            ' The Tag of the new row is the user object; its Password equals the stored value,
            ' which is the hash and not mk1.
            Dim nd As BSNguoiDung = Row(lv, sUser).Tag
            Assert.Equal(1, Loaded(sUser).Nhom.ID)
            Assert.Equal(Loaded(sUser).Password, nd.Password)
            Assert.True(LogsIn(sUser, "mk1"))
            Assert.True(nd.CheckUserName(sUser))
        Finally
            ' Closing the modeless window keeps the next ListWindow call from finding it.
            frm.Close()
        End Try
    End Sub

    ' A password reset in the list lets the new password in and refuses the old one.
    <Fact>
    Public Sub ResettingAPasswordInTheListRefusesTheOldOne()
        Assert.True(TestHost.OpenDatabase())
        Dim nd As BSNguoiDung = NewUser("cu")
        Users().UpdateData(Nothing, Groups())
        Dim lv As ListView = Nothing
        Dim frm As frmListviewBS = ListWindow(lv)
        Try
            Row(lv, nd.UserName)
            Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtNewPassword", "moi"), Dialogs.Type("txtNewPasswordConfirm", "moi"), Dialogs.Click("cmdOk")), Dialogs.Close)
                ' The menu item at index 6 opens the reset dialog; after its OK a message box
                ' appears, which the second step closes.
                lv.ContextMenu.MenuItems(6).PerformClick()
                Assert.Equal(2, d.Seen.Count)
            End Using
        Finally
            frm.Close()
        End Try
        Assert.False(LogsIn(nd.UserName, "cu"))
        Assert.True(LogsIn(nd.UserName, "moi"))
    End Sub

    ' A copy is a new user with the original's group, its password boxes empty for the one
    ' typed; the original keeps its ID.
    <Fact>
    Public Sub CopyingAUserAddsAnotherAndKeepsTheOriginal()
        Assert.True(TestHost.OpenDatabase())
        Dim nd As BSNguoiDung = NewUser("goc", 1)
        Dim sCopy As String = NewName("nd")
        Dim sBoxes As String = Nothing
        Users().UpdateData(Nothing, Groups())
        Dim lv As ListView = Nothing
        Dim frm As frmListviewBS = ListWindow(lv)
        Try
            Dim itm As ListViewItem = Row(lv, nd.UserName)
            ' The first action reads both password boxes before anything is typed; they are
            ' asserted to be empty.
            Using d As New Dialogs(Dialogs.Both(Sub(f) sBoxes = f.Controls.Find("txtPassword", True)(0).Text & f.Controls.Find("txtRetypePass", True)(0).Text, _
                                                Dialogs.Type("txtUserName", sCopy), Dialogs.Type("txtPassword", "ban"), Dialogs.Type("txtRetypePass", "ban"), Dialogs.Click("cmdOk")))
                ' The menu item at index 4 copies the selected user; the original row's Tag keeps
                ' its ID, and the copy gets a row of its own.
                lv.ContextMenu.MenuItems(4).PerformClick()
            End Using
            Assert.Equal("", sBoxes)
            Assert.Equal(nd.ID, CType(itm.Tag, BSNguoiDung).ID)
            Assert.NotNull(Row(lv, sCopy))
        Finally
            frm.Close()
        End Try
        Assert.Equal(nd.UserName, Loaded(nd.UserName).UserName)
        Assert.NotEqual(nd.ID, Loaded(sCopy).ID)
        Assert.Equal(1, Loaded(sCopy).Nhom.ID)
        Assert.True(LogsIn(sCopy, "ban"))
    End Sub

    ' The user window lists the user's own rights.
    <Fact>
    Public Sub TheUserWindowListsTheUsersRights()
        Assert.True(TestHost.OpenDatabase())
        Dim nd As BSNguoiDung = NewUser("quyen")
        ' Rights 2 and 5 are given; the expected texts are built from the catalogue loaded next,
        ' as code and name.
        GiveRight(nd, 2)
        GiveRight(nd, 5)
        Dim col As New BLData60.BLColMaTenParent("BS_DMUC_Quyen")
        col.DBWork = Example.SQLOpen
        col.LoadAll()
        Dim sRights As New List(Of String)
        Users().UpdateData(Nothing, Groups())
        Dim lv As ListView = Nothing
        Dim frm As frmListviewBS = ListWindow(lv)
        Try
            Row(lv, nd.UserName)
            ' Reads each row of lvQuyen as its text plus its second cell, then cancels so nothing
            ' changes.
            Using d As New Dialogs(Dialogs.Both(Sub(f) sRights.AddRange(CType(f.Controls.Find("lvQuyen", True)(0), ListView).Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text)), _
                                                Dialogs.Click("cmdCancel")))
                frm.lvListview_DoubleClick(Nothing, EventArgs.Empty)
            End Using
        Finally
            frm.Close()
        End Try
        Dim sExpected As New List(Of String)
        For Each q As BLData60.BLMaTenParent In col
            If q.ID = 2 Or q.ID = 5 Then sExpected.Add(q.Ma & " " & q.Ten)
        Next
        ' Both lists are sorted, because the window's order is not part of the check.
        Assert.Equal(sExpected.OrderBy(Function(x) x), sRights.OrderBy(Function(x) x))
    End Sub

    ' An edit in the list is saved; a user deleted there can no longer log in.
    <Fact>
    Public Sub EditingAndDeletingAUserInTheList()
        Assert.True(TestHost.OpenDatabase())
        Dim nd As BSNguoiDung = NewUser("xoa")
        Users().UpdateData(Nothing, Groups())
        Dim lv As ListView = Nothing
        Dim frm As frmListviewBS = ListWindow(lv)
        Try
            ' Row selects the user, so the double-click handler edits that user.
            Row(lv, nd.UserName)
            Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtDescription", "Đã sửa"), Dialogs.Click("cmdOk")))
                frm.lvListview_DoubleClick(Nothing, EventArgs.Empty)
            End Using
            Assert.Equal("Đã sửa", Loaded(nd.UserName).Description)
            Row(lv, nd.UserName)
            ' mnuGroupDelete_Click asks for confirmation in an OK / Cancel box, which ClickOK
            ' answers.
            Using d As New Dialogs(ClickOK)
                frm.mnuGroupDelete_Click(Nothing, EventArgs.Empty)
            End Using
            Assert.Null(Row(lv, nd.UserName))
        Finally
            frm.Close()
        End Try
        ' Once deleted, the user is refused, and LogsIn closes the message and cancels.
        Assert.False(LogsIn(nd.UserName, "xoa"))
    End Sub

    ' Users entered in a row are each saved, with the group picked in the filled combo
    ' (the second, with none picked, without a group).
    <Fact>
    Public Sub EnteringUsersInARowSavesEach()
        Assert.True(TestHost.OpenDatabase())
        Dim sUser1 As String = NewName("nd"), sUser2 As String = NewName("nd")
        Dim col As New BSColNguoiDung
        col.DBWork = Example.SQLOpen
        ' InputData keeps one dialog open across entries. Each OK saves a user and the next is
        ' typed on the same form, so all of it is one step; cmdNone ends the input. The second
        ' user, with no group picked, is stored with group 0.
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtUserName", sUser1), Dialogs.Type("txtPassword", "p1"), Dialogs.Type("txtRetypePass", "p1"), Dialogs.Pick("cboNhom", "Quản trị"), Dialogs.Click("cmdOk"), _
                                            Dialogs.Type("txtUserName", sUser2), Dialogs.Type("txtPassword", "p2"), Dialogs.Type("txtRetypePass", "p2"), Dialogs.Click("cmdOk"), _
                                            Dialogs.Click("cmdNone")))
            Assert.True(col.InputData("Nhập người dùng"))
        End Using
        ' The collection holds each user saved during the input.
        Assert.Equal(2, col.Count)
        Assert.Equal(1, Loaded(sUser1).Nhom.ID)
        Assert.Equal(0, Loaded(sUser2).Nhom.ID)
        Assert.True(LogsIn(sUser2, "p2"))
    End Sub

    ' A group created, edited and deleted in the group manager; its users go with it.
    <Fact>
    Public Sub GroupManagerCreatesEditsAndDeletesAGroup()
        Assert.True(TestHost.OpenDatabase())
        Dim sCode As String = NewName("N")
        Groups().UpdateData()
        Dim lv As ListView = Nothing
        Dim frm As frmListviewBS = ListWindow(lv)
        Try
            Row(lv, "<Thêm mới>..")
            Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtGroupCode", sCode), Dialogs.Type("txtGroupName", "Nhóm " & sCode), Dialogs.Click("cmdOk")))
                frm.lvListview_DoubleClick(Nothing, EventArgs.Empty)
            End Using
            ' Row here also selects the new group, so the next double-click edits it.
            Dim nh As BSNhom = Row(lv, sCode).Tag
            Assert.NotEqual(0, nh.ID)
            Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtDescription", "Đã sửa"), Dialogs.Click("cmdOk")))
                frm.lvListview_DoubleClick(Nothing, EventArgs.Empty)
            End Using
            Dim nhLoaded As New BSNhom
            nhLoaded.DBWork = Example.SQLOpen
            nhLoaded.ID = nh.ID
            nhLoaded.Load()
            Assert.Equal("Đã sửa", nhLoaded.Description)
            ' A user in the new group; deleting the group deletes this user too, so loading it by
            ' name leaves ID 0.
            Dim nd As BSNguoiDung = NewUser("nhom", nh.ID)
            Row(lv, sCode)
            Using d As New Dialogs(ClickOK)
                frm.mnuGroupDelete_Click(Nothing, EventArgs.Empty)
            End Using
            Assert.Null(Row(lv, sCode))
            Assert.Equal(0, Loaded(nd.UserName).ID)
        Finally
            frm.Close()
        End Try
    End Sub

    ' Groups entered in a row are each saved.
    <Fact>
    Public Sub EnteringGroupsInARowSavesEach()
        Assert.True(TestHost.OpenDatabase())
        Dim sCode1 As String = NewName("N"), sCode2 As String = NewName("N")
        Dim col As New BSColNhom
        col.DBWork = Example.SQLOpen
        ' Same pattern as for the users: two OKs on one dialog, then cmdNone.
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtGroupCode", sCode1), Dialogs.Type("txtGroupName", "Một"), Dialogs.Click("cmdOk"), _
                                            Dialogs.Type("txtGroupCode", sCode2), Dialogs.Type("txtGroupName", "Hai"), Dialogs.Click("cmdOk"), _
                                            Dialogs.Click("cmdNone")))
            Assert.True(col.InputData("Nhập nhóm"))
        End Using
        For Each sCode As String In New String() {sCode1, sCode2}
            Dim nh As New BSNhom
            nh.DBWork = Example.SQLOpen
            ' A code that is missing leaves ID 0, so a nonzero ID shows that each group was
            ' stored.
            nh.LoadByGroupCode(sCode)
            Assert.NotEqual(0, nh.ID)
        Next
    End Sub

    ' A wrong old password, a new one typed differently twice and an empty new one are
    ' refused; after the change the old password no longer logs in.
    <Fact>
    Public Sub ChangingThePasswordRefusesTheOldOne()
        Assert.True(TestHost.OpenDatabase())
        Dim nd As BSNguoiDung = NewUser("cu")
        ' ChangePassword acts on this logged-in user.
        Assert.True(LogsIn(nd.UserName, "cu"))
        Dim bEmptyOK As Boolean = True
        ' Six forms are seen. The first is a wrong old password, then its message. Next come the
        ' right old password with a different confirm, then its message. Last, the new box is
        ' cleared while OK's Enabled is read, valid entries are typed, OK is pressed and a closing
        ' message follows. The boxes keep earlier input, so each try types only what changes.
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtOldPassWord", "sai"), Dialogs.Type("txtNewPassword", "moi"), Dialogs.Type("txtNewPasswordConfirm", "moi"), Dialogs.ClickLater("cmdOk")), _
                               Dialogs.Close, _
                               Dialogs.Both(Dialogs.Type("txtOldPassWord", "cu"), Dialogs.Type("txtNewPasswordConfirm", "khac"), Dialogs.ClickLater("cmdOk")), _
                               Dialogs.Close, _
                               Dialogs.Both(Dialogs.Type("txtNewPassword", ""), Sub(f) bEmptyOK = f.Controls.Find("cmdOk", True)(0).Enabled, _
                                            Dialogs.Type("txtNewPassword", "moi"), Dialogs.Type("txtNewPasswordConfirm", "moi"), Dialogs.Click("cmdOk")), _
                               Dialogs.Close)
            Assert.True(Example.mUser.ChangePassword())
            Assert.Equal(6, d.Seen.Count)
        End Using
        Assert.False(bEmptyOK)
        Assert.False(LogsIn(nd.UserName, "cu"))
        Assert.True(LogsIn(nd.UserName, "moi"))
    End Sub

    ' A right given to the user is allowed by the check, another is refused with a message.
    <Fact>
    Public Sub ARightGivenToTheUserIsChecked()
        Assert.True(TestHost.OpenDatabase())
        Dim nd As BSNguoiDung = NewUser("quyen")
        GiveRight(nd, 4)
        Assert.True(LogsIn(nd.UserName, "quyen"))
        ' LoadRight reads the logged-in user's rights before CheckRight is asked about them.
        Example.mUser.LoadRight()
        Assert.True(Example.mUser.CheckRight(4, False))
        ' A right that was not given brings one message box, closed by the step, and CheckRight
        ' returns False.
        Using d As New Dialogs(Dialogs.Close)
            Assert.False(Example.mUser.CheckRight(5))
            Assert.Equal(1, d.Seen.Count)
        End Using
    End Sub

    ' A right entered from the catalogue's list is stored and listed; deleted there, it is gone.
    <Fact>
    Public Sub RightsCatalogueCreatesAndDeletesARight()
        Assert.True(TestHost.OpenDatabase())
        Dim sMa As String = NewName("Q")
        ' The right catalogue, loaded and handed to UpdateDataRights, which opens its list window.
        Dim col As New BLData60.BLColMaTenParent("BS_DMUC_Quyen")
        col.DBWork = Example.SQLOpen
        col.LoadAll()
        BSSubFunction.UpdateDataRights(col, Nothing)
        Dim lv As ListView = Nothing
        Dim frm As frmListviewBS = ListWindow(lv)
        Try
            Row(lv, "<Thêm mới>..")
            ' After OK the entry dialog shows again for another right, so the second step cancels
            ' it.
            Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtMa", sMa), Dialogs.Type("txtTen", "Quyền thử"), Dialogs.Click("cmdOK")), Dialogs.Click("cmdCancel"))
                frm.lvListview_DoubleClick(Nothing, EventArgs.Empty)
            End Using
            Dim q As BLData60.BLMaTenParent = Row(lv, sMa).Tag
            Dim qLoaded As New BLData60.BLMaTenParent("BS_DMUC_Quyen")
            qLoaded.DBWork = Example.SQLOpen
            qLoaded.ID = q.ID
            qLoaded.Load()
            Assert.Equal(sMa, qLoaded.Ma)
            Row(lv, sMa)
            Using d As New Dialogs(ClickOK)
                frm.mnuGroupDelete_Click(Nothing, EventArgs.Empty)
            End Using
            Assert.Null(Row(lv, sMa))
            ' Ma is cleared before the reload, so an empty Ma shows that Load found no row rather
            ' than keeping the old value.
            qLoaded.Ma = ""
            qLoaded.Load()
            Assert.Equal("", qLoaded.Ma)
        Finally
            frm.Close()
        End Try
    End Sub

    ' A login entered in the record dialog (a wrong date refused first) is listed by the
    ' access-time report with the user's group.
    <Fact>
    Public Sub AccessTimesEnteredAreListedInTheReport()
        Assert.True(TestHost.OpenDatabase())
        Dim nd As BSNguoiDung = NewUser("tg", 1)
        ' Dates are typed in month/day/year form. 13/45/2024 is not a valid date, so OK raises a
        ' message box, closed by the second step, before the valid entry is saved and cmdNone ends
        ' the input.
        Dim sNgay As String = Today.ToString("MM/dd/yyyy")
        Dim col As New BSColThoiGianTruyNhap
        col.DBWork = Example.SQLOpen
        Using d As New Dialogs(Dialogs.Both(Dialogs.Pick("cboUserName", nd.UserName), Dialogs.Type("txtLogIn", "13/45/2024"), Dialogs.ClickLater("cmdOk")), _
                               Dialogs.Close, _
                               Dialogs.Both(Dialogs.Type("txtLogIn", sNgay), Dialogs.Type("txtLogOut", sNgay), Dialogs.Click("cmdOk"), Dialogs.Click("cmdNone")))
            Assert.True(col.InputData("Nhập thời gian truy nhập"))
            Assert.Equal(3, d.Seen.Count)
        End Using
        Assert.Equal(1, col.Count)
        Dim dNgay As Date = Today
        ' The report covers today alone and opens a list window; the user's row shows the name of
        ' group 1, Quản trị, in its second cell.
        BSSubFunction.ShowSpyTracerTime(Example.SQLOpen, BLData60.ZENLETECEnumData.ZENLETECDatabeseIOMethod.EntityFramework, dNgay, dNgay)
        Dim lv As ListView = Nothing
        Dim frm As frmListviewBS = ListWindow(lv)
        Try
            Dim itm As ListViewItem = Row(lv, nd.UserName)
            Assert.Equal("Quản trị", itm.SubItems(1).Text)
        Finally
            frm.Close()
        End Try
    End Sub

    ' The record dialog of a login lists the user's actions of that day and refuses a wrong date.
    <Fact>
    Public Sub TheRecordDialogListsTheSessionsActions()
        Assert.True(TestHost.OpenDatabase())
        Dim nd As BSNguoiDung = NewUser("hd")
        ' An action at 9:00 falls inside the 8:00 to 17:00 session saved next, so the session's
        ' dialog lists exactly one action.
        Dim hd As New DalneRen.BSTheoDoiHanhDong
        hd.DBWork = Example.SQLOpen
        hd.Parent = nd
        hd.ActionID = 1
        hd.TableID = 40
        hd.ObjectID = 7
        hd.NgayThang = Today.AddHours(9)
        Assert.True(hd.Save())
        Dim tg As New BSThoiGianTruyNhap
        tg.DBWork = Example.SQLOpen
        tg.UserName = nd
        tg.LogIn = Today.AddHours(8)
        tg.LogOut = Today.AddHours(17)
        Assert.True(tg.Save())
        Dim nActions As Integer = -1
        ' The dialog's first ListView holds the session's actions. An impossible logout date with
        ' OK raises a message, which is closed, and Cancel makes Show return False.
        Using d As New Dialogs(Dialogs.Both(Sub(f) nActions = f.Controls.OfType(Of ListView)().First().Items.Count, _
                                            Dialogs.Type("txtLogOut", "99/99/9999"), Dialogs.ClickLater("cmdOk")), _
                               Dialogs.Close, Dialogs.Click("cmdCancel"))
            Assert.False(tg.Show("Thời gian truy nhập"))
            Assert.Equal(3, d.Seen.Count)
        End Using
        Assert.Equal(1, nActions)
        ' OK with nothing typed keeps the times of day.
        Using d As New Dialogs(Dialogs.Both(Dialogs.Pick("cboUserName", "admin"), Dialogs.Pick("cboUserName", nd.UserName), Dialogs.Click("cmdOk")))
            Assert.True(tg.Show("Thời gian truy nhập"))
        End Using
        Assert.Equal(Today.AddHours(8), tg.LogIn)
        Assert.Equal(Today.AddHours(17), tg.LogOut)
    End Sub
End Class
