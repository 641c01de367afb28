Imports Xunit
Imports DalneRen

' DalneRen: the audit-trail windows, the user and group permission editors, the server
' clock and action-log records, the value-change log and the shifts, as the example opens them
' after the log in (admin), over the SQL Server stand-in.
Public Class DalneRenTests
    ''' <summary>
    ''' The entity IO method passed to every collection and window call below.
    ''' </summary>
    Private Const IO As BLData60.BNHEnumData.BNHDatabeseIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHEntity

    ''' <summary>
    ''' Every instance opens the database and logs in through the login dialog as admin.
    ''' Example.mUser is then admin, which is the user name the permission editors and log rows
    ''' carry.
    ''' </summary>
    Public Sub New()
        Assert.True(TestHost.OpenDatabase())
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtUserName", "admin"), Dialogs.Type("txtPassword", "admin"), Dialogs.Click("cmdOK")))
            Assert.True(Example.LogIn())
        End Using
    End Sub

    ''' <summary>
    ''' "dr" plus eight hex characters of a new GUID. This keeps user and group names unique across
    ''' runs, so combos can pick them by text.
    ''' </summary>
    Private Shared Function NewName() As String
        Return "dr" & Guid.NewGuid.ToString("N").Substring(0, 8)
    End Function

    ' A user of no group, made through PRINOVO's class.
    Private Shared Function NewUser() As PRINOVO.BSNguoiDung
        ' Saved immediately so the returned object has the ID that log rows and rights refer to.
        Dim mObj As New PRINOVO.BSNguoiDung
        mObj.DBWork = Example.SQLOpen
        mObj.UserName = NewName()
        mObj.Description = "DalneRen"
        Assert.True(mObj.Save())
        Return mObj
    End Function

    Private Shared Function NewGroup() As PRINOVO.BSNhom
        ' Saved at once for the same reason, so the group's ID can own rights.
        Dim mObj As New PRINOVO.BSNhom
        mObj.DBWork = Example.SQLOpen
        mObj.GroupName = NewName()
        mObj.Description = "DalneRen"
        Assert.True(mObj.Save())
        Return mObj
    End Function

    ''' <summary>
    ''' Writes one action-log row for user nUser, with the given action and object, always on the
    ''' users table. Its date comes from the server clock via GetServeDate, so the row falls on the
    ''' server's day, which the audit-window date filters use.
    ''' </summary>
    Private Shared Function Logged(ByVal nUser As Integer, ByVal nAction As Integer, ByVal nObject As Integer) As BSTheoDoiHanhDong
        Dim mObj As New BSTheoDoiHanhDong
        mObj.DBWork = Example.SQLOpen
        mObj.Parent.ID = nUser
        mObj.ActionID = nAction
        mObj.TableID = LanbeRexEnumConst.SystemTableID.BS_DMUC_NguoiDung
        mObj.ObjectID = nObject
        Assert.True(BSHSubFunctions.GetServeDate(mObj.NgayThang, Example.SQLOpen))
        Assert.True(mObj.Save())
        Return mObj
    End Function

    ' The action-log rows (table, action) written for an object.
    Private Shared Function LogOf(ByVal nObject As Integer) As List(Of String)
        Dim mCol As New BSColTheoDoiHanhDong
        mCol.DBWork = Example.SQLOpen
        Assert.True(mCol.LoadByObjectID(nObject))
        Dim l As New List(Of String)
        For Each mObj As BSTheoDoiHanhDong In mCol
            l.Add(mObj.TableID & "/" & mObj.ActionID & "/" & mObj.Parent.UserName)
        Next
        Return l
    End Function

    ' The "Set Right" rows of admin for an object (a user's or a group's ID).
    Private Shared Function RightsLogged(ByVal nObject As Integer) As Integer
        ' Counted before and after an editor session. A result of nLogged + 1 means the session
        ' wrote exactly one such row.
        Return LogOf(nObject).Where(Function(s) s = "43/50/admin").Count
    End Function

    ''' <summary>
    ''' Searches child controls recursively and casts the first match. It throws when no control has
    ''' that name.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal f As Form, ByVal sName As String) As T
        Return CType(f.Controls.Find(sName, True)(0), T)
    End Function

    ''' <summary>
    ''' Selects the last item whose text matches. The assert catches a name that is not in the list.
    ''' </summary>
    Private Shared Sub Pick(ByVal cbo As ComboBox, ByVal sText As String)
        For Each o As Object In cbo.Items
            If o.ToString = sText Then cbo.SelectedItem = o
        Next
        Assert.Equal(sText, cbo.SelectedItem.ToString)
    End Sub

    ' The rows of the audit-trail window a ShowSpyTracer function opened, closed after reading.
    Private Shared Function WindowRows(ByVal bShown As Boolean) As List(Of String)
        ' The ShowSpyTracer functions return whether the window opened. The window read is the
        ' most recently opened frmListviewBS.
        Assert.True(bShown)
        Dim frm As frmListviewBS = Application.OpenForms.OfType(Of frmListviewBS)().Last
        Dim lv As ListView = Find(Of ListView)(frm, "lvListview")
        Assert.Equal(5, lv.Columns.Count)
        Dim l As New List(Of String)
        For Each it As ListViewItem In lv.Items
            ' Each row is read as columns 0, 1 and 4, for example user name, action name and
            ' object ID, as sSet below shows.
            l.Add(it.Text & "/" & it.SubItems(1).Text & "/" & it.SubItems(4).Text)
        Next
        ' Closed so the next call's Last finds the new window, not this one.
        frm.Close()
        Return l
    End Function

    ' The actions of a day, of one user and of one object (with and without dates, and of one
    ' action) in the audit-trail window.
    <Fact>
    Public Sub TheAuditWindowShowsTheActionsOfADayAUserAndAnObject()
        Dim mUser As PRINOVO.BSNguoiDung = NewUser()
        ' A random object ID in a high range keeps other runs' rows away from it. The two rows use
        ' nObj and nObj + 1, so each object filter matches only one of them.
        Dim nObj As Integer = New Random().Next(100000000, 2000000000)
        Logged(mUser.ID, LanbeRexEnumConst.SystemActionID.SetRights, nObj)
        Logged(mUser.ID, LanbeRexEnumConst.SystemActionID.InsertData, nObj + 1)
        Dim dNgay As Date = Today
        Dim sSet As String = mUser.UserName & "/Set Right/" & nObj
        Dim sAdd As String = mUser.UserName & "/Insert Data/" & (nObj + 1)

        ' The day filter alone also shows other users' rows, so only containment is checked.
        Dim lDay As List(Of String) = WindowRows(BSHSubFunctions.ShowSpyTracerAction(Example.SQLOpen, IO, dNgay, dNgay))
        Assert.Contains(sSet, lDay)
        Assert.Contains(sAdd, lDay)
        ' Filtered by the new user, exactly the two rows appear, in the order they were logged.
        Assert.Equal(New String() {sSet, sAdd}, WindowRows(BSHSubFunctions.ShowSpyTracerAction(mUser, Example.SQLOpen, IO, dNgay, dNgay)).ToArray)
        Assert.Equal(New String() {sSet}, WindowRows(BSHSubFunctions.ShowSpyTracerObjectID(nObj, Example.SQLOpen, IO, dNgay, dNgay)).ToArray)
        ' The overload without dates still finds the row by object ID.
        Assert.Equal(New String() {sAdd}, WindowRows(BSHSubFunctions.ShowSpyTracerObjectID(nObj + 1, Example.SQLOpen, IO)).ToArray)
        Assert.Contains(sSet, WindowRows(BSHSubFunctions.ShowSpyTracerAction(LanbeRexEnumConst.SystemActionID.SetRights, Example.SQLOpen, IO, dNgay, dNgay)))
        ' Another day has none of them.
        Dim dHomQua As Date = dNgay.AddDays(-1)
        ' A range of yesterday excludes rows stamped today.
        Assert.Empty(WindowRows(BSHSubFunctions.ShowSpyTracerObjectID(nObj, Example.SQLOpen, IO, dHomQua, dHomQua)))
    End Sub

    ' Rights given to a user are saved with their log row on OK, a right given twice is kept
    ' once, a right taken is deleted at once.
    <Fact>
    Public Sub TheUserEditorGivesAndTakesRights()
        Dim mUser As PRINOVO.BSNguoiDung = NewUser()
        Dim nGiven, nTaken As Integer
        Dim nLogged As Integer = RightsLogged(mUser.ID)
        Using d As New Dialogs(Sub(f)
                                   Pick(Find(Of ComboBox)(f, "cboNguoiDung"), mUser.UserName)
                                   Dim lvAll As ListView = Find(Of ListView)(f, "lvRightsAvaible")
                                   Dim lvUser As ListView = Find(Of ListView)(f, "lvQuyen")
                                   lvAll.Items(3).Selected = True
                                   lvAll.Items(4).Selected = True
                                   Find(Of Button)(f, "cmdAdd").PerformClick()
                                   ' The second click with the same selection adds nothing.
                                   ' Duplicate rights are kept once, as the count of 2 shows.
                                   Find(Of Button)(f, "cmdAdd").PerformClick()
                                   Assert.Equal(2, lvUser.Items.Count)
                                   ' OK saves both rights and writes one log row. The editor stays
                                   ' open for the removal that follows.
                                   Find(Of Button)(f, "cmdOk").PerformClick()
                                   ' The row Tags hold the right-assignment objects; their right
                                   ' IDs are read after the save.
                                   nTaken = CType(lvUser.Items(0).Tag, PRINOVO.BSPhanQuyenNguoiDung).Quyen.ID
                                   nGiven = CType(lvUser.Items(1).Tag, PRINOVO.BSPhanQuyenNguoiDung).Quyen.ID
                                   lvUser.Items(0).Selected = True
                                   ' Remove deletes at once, without another OK. After Cancel the
                                   ' database holds only nGiven.
                                   Find(Of Button)(f, "cmdRemove").PerformClick()
                                   Find(Of Button)(f, "cmdCancel").PerformClick()
                               End Sub)
            ' SetPermissionUser returns False because the window ended with Cancel, even though
            ' changes were already saved.
            Assert.False(BSHSubFunctions.SetPermissionUser(Example.mUser, Example.SQLOpen, IO))
            Assert.Equal(New String() {"Phân quyền người dùng"}, d.Seen.ToArray)
        End Using
        Dim mLoaded As New PRINOVO.BSNguoiDung
        mLoaded.DBWork = Example.SQLOpen
        mLoaded.ID = mUser.ID
        mLoaded.LoadRight()
        Assert.Equal(1, mLoaded.Rights.Count)
        Assert.True(mLoaded.CheckRight(nGiven, False))
        Assert.False(mLoaded.CheckRight(nTaken, False))
        ' One log row came from the OK; the Remove wrote none.
        Assert.Equal(nLogged + 1, RightsLogged(mUser.ID))
    End Sub

    ' A user of no group picks one (frmInputData1Combo) and takes its rights.
    <Fact>
    Public Sub AUserOfNoGroupTakesTheRightsOfTheGroupPicked()
        Dim mUser As PRINOVO.BSNguoiDung = NewUser()
        Dim mGroup As PRINOVO.BSNhom = NewGroup()
        ' Built on the group-rights table, so it saves right 6 as a right of mGroup.
        Dim mRight As New PRINOVO.BSPhanQuyenNguoiDung("BS_DMUC_QuyenNhom")
        mRight.DBWork = Example.SQLOpen
        mRight.Parent.ID = mGroup.ID
        mRight.Quyen.ID = 6
        Assert.True(mRight.Save())
        ' The editor picks the user and clicks Apply group later. A window is closed, then the
        ' group chooser picks the group and OKs, and finally the editor, now showing the group's
        ' one right, gets OK and Cancel.
        Using d As New Dialogs(Sub(f)
                                   Pick(Find(Of ComboBox)(f, "cboNguoiDung"), mUser.UserName)
                                   Dialogs.ClickLater("cmdApplyGroup")(f)
                               End Sub, _
                               Dialogs.Close, _
                               Sub(f)
                                   Pick(Find(Of ComboBox)(f, "cboCombo1"), mGroup.GroupName)
                                   Find(Of Button)(f, "cmdOK").PerformClick()
                               End Sub, _
                               Sub(f)
                                   Assert.Equal(1, Find(Of ListView)(f, "lvQuyen").Items.Count)
                                   Find(Of Button)(f, "cmdOk").PerformClick()
                                   Find(Of Button)(f, "cmdCancel").PerformClick()
                               End Sub)
            BSHSubFunctions.SetPermissionUser(Example.mUser, Example.SQLOpen, IO)
            ' Four windows open in all; the third is the group chooser.
            Assert.Equal(4, d.Seen.Count)
            Assert.Equal("Chọn nhóm", d.Seen(2))
        End Using
        Dim mLoaded As New PRINOVO.BSNguoiDung
        mLoaded.DBWork = Example.SQLOpen
        mLoaded.ID = mUser.ID
        mLoaded.LoadRight()
        Assert.Equal(1, mLoaded.Rights.Count)
        ' The user now holds right 6, taken from the group.
        Assert.True(mLoaded.CheckRight(6, False))
    End Sub

    ' Rights given to a group are saved with their log row on OK (one given twice is kept
    ' once); Remove all takes them out of the database.
    <Fact>
    Public Sub TheGroupEditorGivesRightsAndRemoveAllTakesThem()
        Dim mGroup As PRINOVO.BSNhom = NewGroup()
        Dim nLogged As Integer = RightsLogged(mGroup.ID)
        Using d As New Dialogs(Sub(f)
                                   Pick(Find(Of ComboBox)(f, "cboNguoiDung"), mGroup.GroupName)
                                   Dim lvAll As ListView = Find(Of ListView)(f, "lvRightsAvaible")
                                   lvAll.Items(1).Selected = True
                                   lvAll.Items(2).Selected = True
                                   Find(Of Button)(f, "cmdAdd").PerformClick()
                                   ' Item 1 is selected again and added a second time. The count
                                   ' of 2 shows it was not duplicated.
                                   lvAll.Items(1).Selected = True
                                   Find(Of Button)(f, "cmdAdd").PerformClick()
                                   Assert.Equal(2, Find(Of ListView)(f, "lvQuyen").Items.Count)
                                   Find(Of Button)(f, "cmdOk").PerformClick()
                                   Find(Of Button)(f, "cmdCancel").PerformClick()
                               End Sub)
            BSHSubFunctions.SetPermissionGroup(Example.mUser, Example.SQLOpen, IO)
        End Using
        ' Both rights reached the database, with one log row for the OK.
        Assert.Equal(2, GroupRights(mGroup.ID))
        Assert.Equal(nLogged + 1, RightsLogged(mGroup.ID))

        Using d As New Dialogs(Sub(f)
                                   Pick(Find(Of ComboBox)(f, "cboNguoiDung"), mGroup.GroupName)
                                   Assert.Equal(2, Find(Of ListView)(f, "lvQuyen").Items.Count)
                                   ' Remove all takes the rights out of the database straight
                                   ' away; the session ends with Cancel, not OK.
                                   Find(Of Button)(f, "cmdRemoveAll").PerformClick()
                                   Find(Of Button)(f, "cmdCancel").PerformClick()
                               End Sub)
            BSHSubFunctions.SetPermissionGroup(Example.mUser, Example.SQLOpen, IO)
        End Using
        Assert.Equal(0, GroupRights(mGroup.ID))
    End Sub

    ''' <summary>
    ''' Loads a group's rights from the database into a fresh object and counts them.
    ''' </summary>
    Private Shared Function GroupRights(ByVal nGroup As Integer) As Integer
        Dim mObj As New PRINOVO.BSNhom
        mObj.DBWork = Example.SQLOpen
        mObj.ID = nGroup
        mObj.LoadRight()
        Return mObj.Rights.Count
    End Function

    ' The server clock, and on a closed connection the 1/1/1900 failure.
    <Fact>
    Public Sub TheServerClockIsReadOnlyOnAnOpenConnection()
        Dim dServer As Date
        Assert.True(BSHSubFunctions.GetServeDate(dServer, Example.SQLOpen))
        ' The server date must lie within five minutes either side of the local clock.
        Assert.InRange(dServer, Now.AddMinutes(-5), Now.AddMinutes(5))
        ' A connection built from the same string but never opened. GetServeDate fails on it and
        ' sets the date to 1/1/1900.
        Dim cn As New System.Data.SqlClient.SqlConnection(Example.SQLOpen.ConnectionString)
        Assert.False(BSHSubFunctions.GetServeDate(dServer, cn))
        Assert.Equal(#1/1/1900#, dServer)
    End Sub

    ' An action-log record saved, loaded back, listed by its user, and the list deleted.
    <Fact>
    Public Sub AnActionLogRecordIsSavedLoadedListedAndDeleted()
        Dim mUser As PRINOVO.BSNguoiDung = NewUser()
        ' Two rows for object 49 by the new user, with actions 73 and 4. Only the first is loaded
        ' back.
        Dim mFirst As BSTheoDoiHanhDong = Logged(mUser.ID, 73, 49)
        Logged(mUser.ID, 4, 49)
        Dim mLoaded As New BSTheoDoiHanhDong
        mLoaded.DBWork = Example.SQLOpen
        mLoaded.ID = mFirst.ID
        Assert.True(mLoaded.Load())
        Assert.Equal(mUser.UserName, mLoaded.Parent.UserName)
        Assert.Equal(73, mLoaded.ActionID)
        ' Logged always sets the users table, which reads back as 43.
        Assert.Equal(43, mLoaded.TableID)
        ' The stored date is compared within one second either side of the value saved.
        Assert.InRange(mLoaded.NgayThang, mFirst.NgayThang.AddSeconds(-1), mFirst.NgayThang.AddSeconds(1))

        Dim mCol As New BSColTheoDoiHanhDong
        mCol.DBWork = Example.SQLOpen
        Assert.True(mCol.LoadByParent(mUser.ID))
        Assert.Equal(2, mCol.Count)
        ' Delete removes every loaded row; the fresh load by the same user then finds none.
        Assert.True(mCol.Delete())
        Assert.True(mCol.LoadByParent(mUser.ID))
        Assert.Equal(0, mCol.Count)
    End Sub

    ' Value changes entered (the user combo lists the users), saved with an Add log row,
    ' listed; one opened, changed and saved with an Edit log row.
    <Fact>
    Public Sub AValueChangeIsEnteredListedAndEdited()
        Dim mCol As New BSColTheoDoiGiaTri
        mCol.DBWork = Example.SQLOpen
        mCol.DataIOMethod = IO
        mCol.Title = "Theo dõi giá trị"
        Using d As New Dialogs(Sub(f)
                                   Assert.Contains("admin", Find(Of ComboBox)(f, "cboNguoiDung").Items.Cast(Of Object).Select(Function(o) o.ToString))
                                   Dialogs.Type("txtOldValue", "100000")(f)
                                   Dialogs.Type("txtNewValue", "120000")(f)
                                   Dialogs.Type("txtFlagType", "1")(f)
                                   Find(Of Button)(f, "cmdOk").PerformClick()
                                   ' cmdNone after the OK ends input, so exactly one record is
                                   ' added.
                                   Find(Of Button)(f, "cmdNone").PerformClick()
                               End Sub)
            Assert.True(mCol.InputData("", True, Example.mUser))
        End Using
        Assert.Equal(1, mCol.Count)
        Dim nID As Integer = mCol(0).ID
        ' The new record's ID has an Add log row by admin.
        Assert.Contains("89/1/admin", LogOf(nID))

        Dim mDay As New BSColTheoDoiGiaTri
        mDay.DBWork = Example.SQLOpen
        Dim dNgay As Date = Today
        ' Loaded for today's date. ShowToListView fills the old value, new value and user into
        ' columns 1 to 3.
        Assert.True(mDay.LoadByNgayThang(dNgay, dNgay))
        Dim lv As New ListView
        For Each s As String In New String() {"Date", "Old", "New", "User"}
            lv.Columns.Add(s)
        Next
        mDay.ShowToListView(lv)
        ' Single fails if the new record is missing from the list or appears twice.
        Dim it As ListViewItem = lv.Items.Cast(Of ListViewItem).Single(Function(i) CType(i.Tag, BSTheoDoiGiaTri).ID = nID)
        Assert.Equal(New String() {"100000", "120000", "admin"}, New String() {it.SubItems(1).Text, it.SubItems(2).Text, it.SubItems(3).Text})

        Dim mGT As New BSTheoDoiGiaTri
        mGT.DBWork = Example.SQLOpen
        mGT.ID = nID
        Assert.True(mGT.Load())
        ' A cleared number box saves 0.
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtNewValue", "125000"), Dialogs.Type("txtFlagType", ""), Dialogs.ClickLater("cmdOk")), Dialogs.Close, Dialogs.Click("cmdCancel"))
            Assert.True(mGT.Show("", Example.mUser))
        End Using
        ' Saving the edited record writes the Edit log row checked next.
        Assert.True(mGT.Save())
        Assert.Contains("89/4/admin", LogOf(nID))
        mGT = New BSTheoDoiGiaTri
        mGT.DBWork = Example.SQLOpen
        mGT.ID = nID
        Assert.True(mGT.Load())
        Assert.Equal(125000.0, mGT.NewValue)
        ' The cleared FlagType box was stored as 0.
        Assert.Equal(0, mGT.FlagType)
    End Sub

    ' A date that is no date is refused and nothing is entered.
    <Fact>
    Public Sub AWrongDateIsRefused()
        Dim mGT As New BSColTheoDoiGiaTri
        mGT.DBWork = Example.SQLOpen
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtNgayThang", "abc"), Dialogs.ClickLater("cmdOk")), Dialogs.Close, Dialogs.Click("cmdCancel"))
            mGT.InputData("Giá trị", True, Example.mUser)
            ' The captions are the entry dialog, an untitled window that is closed, and the entry
            ' dialog again, which is cancelled.
            Assert.Equal(New String() {"Giá trị", "", "Giá trị"}, d.Seen.ToArray)
        End Using
        Assert.Equal(0, mGT.Count)

        Dim mCa As New BS_DATA_TraceShift_COLL
        mCa.DBWork = Example.SQLOpen
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtOpenTime", "xyz"), Dialogs.ClickLater("cmdOk")), Dialogs.Close, Dialogs.Click("cmdCancel"))
            BS_DATA_TraceShift_CTRL.InputData(Example.SQLOpen, mCa, "Ca", True)
            ' The shift entry follows the same path for a bad open time: three windows, and
            ' nothing added.
            Assert.Equal(3, d.Seen.Count)
        End Using
        Assert.Equal(0, mCa.Count)
    End Sub

    ' A shift opened (entered), found as the user's open shift and first login of the day,
    ' closed in its dialog and saved; listed by date.
    <Fact>
    Public Sub AShiftIsOpenedAndClosed()
        Dim mUser As PRINOVO.BSNguoiDung = NewUser()
        Dim mCol As New BS_DATA_TraceShift_COLL
        mCol.DBWork = Example.SQLOpen
        mCol.DataIOMethod = IO
        mCol.Title = "Giao ca"
        ' The user-name box takes the user's ID as text, and the login box takes the name. The
        ' close time is left empty.
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtShiftCode", "CA1"), Dialogs.Type("txtUserName", CStr(mUser.ID)), _
                                            Dialogs.Type("txtUserNameLogin", mUser.UserName), Dialogs.Type("txtCloseTime", ""), _
                                            Dialogs.Click("cmdOk"), Dialogs.Click("cmdNone")))
            Assert.True(BS_DATA_TraceShift_CTRL.InputData(Example.SQLOpen, mCol, "Mở ca", True))
        End Using
        Assert.Equal(1, mCol.Count)
        Dim nID As Integer = mCol(0).ID
        Assert.NotEqual(0, nID)

        Dim mCa As New BS_DATA_TraceShift
        mCa.DBWork = Example.SQLOpen
        ' Found by login name and day, as the first login of today.
        Assert.True(mCa.LoadFirstLogin(mUser.UserName, Today))
        Assert.Equal(nID, mCa.ID)
        mCa = New BS_DATA_TraceShift
        mCa.DBWork = Example.SQLOpen
        Assert.True(mCa.LoadByUserStatus(mUser.ID, BS_DATA_TraceShift.TypeStatus.Opened))
        Assert.Equal(nID, mCa.ID)
        ' The empty close time was stored as 1/1/1900.
        Assert.Equal(#1/1/1900#, mCa.CloseTime)
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtStatus", "1"), Dialogs.Type("txtCloseBy", "admin"), Dialogs.Click("cmdOk")))
            ' Status 1 and the closer are set in the dialog. The change is stored by the Save that
            ' follows.
            Assert.True(BS_DATA_TraceShift_CTRL.Show(mCa, "Đóng ca"))
        End Using
        Assert.True(mCa.Save())

        Dim mClosed As New BS_DATA_TraceShift
        mClosed.DBWork = Example.SQLOpen
        Assert.True(mClosed.LoadByUserStatus(mUser.ID, BS_DATA_TraceShift.TypeStatus.Closed, Today))
        Assert.Equal(nID, mClosed.ID)
        Assert.Equal("admin", mClosed.CloseBy)
        Dim mOpen As New BS_DATA_TraceShift
        mOpen.DBWork = Example.SQLOpen
        ' With no open shift left, the lookup still returns True but leaves ID 0, so "none found"
        ' is not a failure.
        Assert.True(mOpen.LoadByUserStatus(mUser.ID, BS_DATA_TraceShift.TypeStatus.Opened))
        Assert.Equal(0, mOpen.ID)

        Dim mDay As New BS_DATA_TraceShift_COLL
        mDay.DBWork = Example.SQLOpen
        Dim dNgay As Date = Today
        Assert.True(mDay.LoadByNgayThang(dNgay, dNgay))
        Assert.NotNull(mDay.FindByID(nID))
    End Sub

    ' Closing by night closes every open shift; one begun the day before is marked over night.
    <Fact>
    Public Sub ClosingByNightClosesTheOpenShifts()
        Dim mUser As PRINOVO.BSNguoiDung = NewUser()
        Dim nIDs As New List(Of Integer)
        ' Two shifts for the same user, one begun a day ago and one now, saved without setting a
        ' status.
        For Each dNgay As Date In New Date() {Now.AddDays(-1), Now}
            Dim mCa As New BS_DATA_TraceShift
            mCa.DBWork = Example.SQLOpen
            mCa.UserName = mUser.ID
            mCa.UserNameLogin = mUser.UserName
            mCa.NgayThang = dNgay
            mCa.OpenTime = dNgay
            Assert.True(mCa.Save())
            nIDs.Add(mCa.ID)
        Next
        ' Closes the open shifts and records "admin" as the closer.
        Assert.True(BS_DATA_TraceShift.CloseShiftByNight(Example.SQLOpen, "admin"))
        For i As Integer = 0 To 1
            Dim mCa As New BS_DATA_TraceShift
            mCa.DBWork = Example.SQLOpen
            mCa.ID = nIDs(i)
            Assert.True(mCa.Load())
            Assert.Equal(BS_DATA_TraceShift.TypeStatus.Closed, mCa.Status)
            Assert.Equal("admin", mCa.CloseBy)
            ' FlagType is 2 for the shift begun the day before (i = 0) and 0 for today's shift.
            Assert.Equal(If(i = 0, 2, 0), mCa.FlagType)
        Next
    End Sub
End Class
