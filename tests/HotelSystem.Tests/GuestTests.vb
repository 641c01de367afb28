Imports System.IO
Imports System.Linq
Imports BFOGuest05
Imports Xunit

' BFOGuest05's guests, their lists and search dialog, passports and the reservation guest,
' set up as the example's host part sets them up.
Public Class GuestTests
    ''' <summary>
    ''' The data access mode given to every guest, guest list and passport object these tests
    ''' create, so all of them read and write the same way.
    ''' </summary>
    Private ReadOnly mIO As BLData60.BNHEnumData.BNHDatabeseIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHEntity
    ' A tag of this test's own in names, phones and passports, so the rows of other tests don't count.
    Private ReadOnly sTag As String = Guid.NewGuid.ToString("N").Substring(0, 8)

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the example's connection is opened, with the
    ''' settings file in place, before every test; a failed open fails the test at once.
    ''' </summary>
    Public Sub New()
        Assert.True(TestHost.OpenDatabase())
    End Sub

    ''' <summary>
    ''' An unsaved guest on the example's connection; callers set ID or GUID before Load, or the
    ''' fields before Save.
    ''' </summary>
    Private Function NewGuest() As BFOGuest
        Dim g As New BFOGuest
        g.DBWork = Example.SQLOpen
        g.DataIOMethod = mIO
        g.Title = "Khách"
        Return g
    End Function

    ' A guest saved by the admin user (ID 1), with its look-ups set.
    Private Function SavedGuest(Optional ByVal nParent As Integer = 0) As BFOGuest
        ' Each text field carries sTag, so the searches below match only this test's guests; a
        ' nonzero nParent makes the guest a child that LoadByParent returns.
        Dim g As BFOGuest = NewGuest()
        g.Parent = nParent
        g.GuestName = "Ten" & sTag
        g.FistName = "Ho" & sTag
        g.Phone = "090" & sTag
        g.Passport = "P" & sTag
        g.Zip = sTag & "@example.com"
        g.BirthDay = #5/6/1980#
        ' Look-up IDs 4, 1, 2 and 3 load back as the title Mr., the country Việt Nam, the type
        ' Khách đoàn and the source E-mail, as the first test asserts; user 1 is admin.
        g.Titles.ID = 4
        g.Country.ID = 1
        g.GuestType.ID = 2
        g.Source.ID = 3
        g.NguoiDung.ID = 1
        ' With no ID set, Save inserts and gives g its new ID, which the callers read right after.
        Assert.True(g.Save())
        Return g
    End Function

    Private Function ActionCount(ByVal nID As Integer, ByVal nAction As Integer) As Integer
        Return Scalar("SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE ObjectID = @p0 AND TableID = @p2 AND ActionID = @p1 AND Parent = 1", nID, nAction, PRINOVO.BS_TABLE_INDEX.ConstHoanGuest)
    End Function

    ' Insert (action 1), load with the look-ups, update (action 4), delete.
    <Fact>
    Public Sub AGuestIsSavedWithItsActionLogLoadedAndDeleted()
        Dim g As BFOGuest = SavedGuest()
        Assert.True(g.ID > 0)
        ' One Save of a new guest writes exactly one insert row in the action log.
        Assert.Equal(1, ActionCount(g.ID, PRINOVO.BSDMUC_HanhDong.enmInsert))

        ' A fresh object with only the ID set, so every value asserted below, the look-up names
        ' included, comes from Load and not from g.
        Dim h As BFOGuest = NewGuest()
        h.ID = g.ID
        Assert.True(h.Load())
        Assert.Equal("Ten" & sTag, h.GuestName)
        Assert.Equal("P" & sTag, h.Passport)
        Assert.Equal(#5/6/1980#, h.BirthDay)
        Assert.Equal(g.GUID, h.GUID)
        Assert.Equal("Mr.", h.Titles.Ten)
        Assert.Equal("Việt Nam", h.Country.Ten)
        Assert.Equal("Khách đoàn", h.GuestType.Ten)
        Assert.Equal("E-mail", h.Source.Ten)
        Assert.Equal("admin", h.NguoiDung.UserName)

        ' LoadGUID finds the same row by its GUID alone and fills in the ID.
        Dim k As BFOGuest = NewGuest()
        k.GUID = g.GUID
        Assert.True(k.LoadGUID())
        Assert.Equal(g.ID, k.ID)

        h.City = "Huế"
        ' h already has an ID, so this Save updates: one update row is logged and the new City is
        ' in the table.
        Assert.True(h.Save())
        Assert.Equal(1, ActionCount(g.ID, PRINOVO.BSDMUC_HanhDong.enmUpdate))
        Assert.Equal("Huế", Scalar("SELECT City FROM DATA_FOGuest WHERE ID = @p0", g.ID))

        ' Delete removes the row itself, so the count by ID drops to zero.
        Assert.True(h.Delete())
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM DATA_FOGuest WHERE ID = @p0", g.ID)))
    End Sub

    ' The fields written one by one: group number, balance, IDFix, last name; the e-mail in Zip.
    <Fact>
    Public Sub GroupBalanceIDFixAndLastNameAreWrittenAlone()
        Dim g As BFOGuest = SavedGuest()
        ' SetMaxGroupsGuest returns the group number and also puts it in GroupsGuest; once it is
        ' written, GetMaxGroupsGuest gives the same number, so this guest holds the highest one.
        Dim nGroup As Integer = g.SetMaxGroupsGuest()
        Assert.Equal(nGroup, g.GroupsGuest)
        Assert.True(g.UpdateGroupsGuest(nGroup))
        Assert.Equal(nGroup, g.GetMaxGroupsGuest())

        Assert.True(g.UpdateBalance(125.5))
        ' Max + 1 is a value no other guest has. Parallel tests are disabled for the assembly, so
        ' nothing raises the maximum between this write and the read that must equal it.
        Dim nIDFix As Integer = BFOGuest.GetmaxIDFix(Example.SQLOpen) + 1
        Assert.True(g.UpdaIDFix(nIDFix))
        Assert.Equal(nIDFix, BFOGuest.GetmaxIDFix(Example.SQLOpen))
        ' UpdateLastName writes the GuestName column, which Load returns below.
        Assert.True(BFOGuest.UpdateLastName(Example.SQLOpen, "Moi" & sTag, g.ID))
        Assert.Equal(sTag & "@example.com", BFOGuest.GetZipEMail(Example.SQLOpen, g.ID))

        Dim h As BFOGuest = NewGuest()
        h.ID = g.ID
        ' LoadBalance fills Balance alone; the full Load after it shows that the single-field
        ' writes kept each other's values.
        Assert.True(h.LoadBalance())
        Assert.Equal(125.5, h.Balance)
        Assert.True(h.Load())
        Assert.Equal("Moi" & sTag, h.GuestName)
        Assert.Equal(nGroup, h.GroupsGuest)
        Assert.Equal(nIDFix, h.IDFix)
    End Sub

    ''' <summary>
    ''' An empty guest list on the example's connection, filled by one of its Load methods.
    ''' </summary>
    Private Function NewCol() As BFOColGuest
        Dim mCol As New BFOColGuest
        mCol.DBWork = Example.SQLOpen
        mCol.DataIOMethod = mIO
        Return mCol
    End Function

    ' Every list and search finds the guests saved and shows them; a list saves and deletes them.
    <Fact>
    Public Sub TheListsAndSearchesFindTheSavedGuests()
        Dim g As BFOGuest = SavedGuest()
        ' Two children of g. LoadByParent returns exactly these. All three share the tagged
        ' fields, so each tag search returns all three, in the order they were saved, as the
        ' ordered array comparisons require.
        Dim c1 As BFOGuest = SavedGuest(g.ID)
        Dim c2 As BFOGuest = SavedGuest(g.ID)
        ' Only g gets the new, highest IDFix, so LoadByIDFix returns it alone.
        Assert.True(g.UpdaIDFix(BFOGuest.GetmaxIDFix(Example.SQLOpen) + 1))

        ' Loads a fresh list with the given method, asserts that the load succeeded and returns
        ' the IDs in the list's order.
        Dim Found = Function(bLoad As Func(Of BFOColGuest, Boolean)) As Integer()
                        Dim mCol As BFOColGuest = NewCol()
                        Assert.True(bLoad(mCol))
                        Return (From o As BFOGuest In mCol Select o.ID).ToArray
                    End Function
        Dim all() As Integer = {g.ID, c1.ID, c2.ID}
        Assert.Equal(New Integer() {c1.ID, c2.ID}, Found(Function(c) c.LoadByParent(g.ID)))
        Assert.Equal(New Integer() {g.ID}, Found(Function(c) c.LoadByIDFix(g.IDFix)))
        ' Parts of the names (en + tag, o + tag) still match, so these searches match by
        ' substring; an x before the tag in the phone search matches nothing.
        Assert.Equal(all, Found(Function(c) c.LoadLikeName("en" & sTag, "o" & sTag)))
        Assert.Equal(all, Found(Function(c) c.LoadLikeGuestName("Ten" & sTag)))
        Assert.Equal(all, Found(Function(c) c.LoadLikeFirstName("Ho" & sTag, True)))
        Assert.Equal(all, Found(Function(c) c.LoadLikePhone(sTag)))
        Assert.Equal(all, Found(Function(c) c.LoadLikePassport("P" & sTag)))
        Assert.Equal(all, Found(Function(c) c.LoadLikeEmail(sTag & "@")))
        Assert.Empty(Found(Function(c) c.LoadLikePhone("x" & sTag)))
        ' LoadAll returns every guest, other tests' included, so only membership is checked.
        Assert.Contains(g.ID, Found(Function(c) c.LoadAll()))

        Dim mColG As BFOColGuest = NewCol()
        mColG.LoadLikeGuestName("Ten" & sTag)
        ' ShowToListView writes into existing columns, so four are added first; the first four
        ' cells of the item are GuestName, FistName, the source and the guest type.
        Dim lv As New ListView
        For Each sCol As String In New String() {"Họ", "Tên", "Công ty / Đại lý", "Loại khách"}
            lv.Columns.Add(sCol)
        Next
        mColG.ShowToListView(lv)
        Assert.Equal(New String() {"Ten" & sTag, "Ho" & sTag, "E-mail", "Khách đoàn"}, (From s As ListViewItem.ListViewSubItem In lv.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(4) Select s.Text).ToArray)
        Dim cbo As New ComboBox
        ' Each combo item reads as GuestName, a comma, then FistName.
        Assert.True(mColG.ShowToComboBox(cbo))
        Assert.Equal("Ten" & sTag & ", Ho" & sTag, cbo.GetItemText(cbo.Items(0)))

        ' The list saves and deletes its guests.
        Dim mColC As BFOColGuest = NewCol()
        mColC.LoadByParent(g.ID)
        ' Editing the loaded children and saving the list writes both rows; Delete then empties
        ' the list and removes the rows.
        For Each o As BFOGuest In mColC
            o.Comments = "Sửa " & sTag
        Next
        Assert.True(mColC.Save())
        Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM DATA_FOGuest WHERE Parent = @p0 AND Comments = @p1", g.ID, "Sửa " & sTag)))
        Assert.True(mColC.Delete())
        Assert.Equal(0, mColC.Count)
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM DATA_FOGuest WHERE Parent = @p0", g.ID)))
    End Sub

    ' The search dialog as the example opens it; OK returns the guest chosen.
    <Fact>
    Public Sub TheSearchDialogReturnsTheGuestChosen()
        Dim g As BFOGuest = SavedGuest()
        Dim mGuest As BFOGuest
        ' SearchGuest1 shows its dialog modally, so the steps run from the Dialogs timer while the
        ' call waits: type the passport, search, select the first row, then OK. The guest it
        ' returns comes with its look-ups loaded.
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtPassport", "P" & sTag), Dialogs.Click("cmdSearch"),
                                            Sub(f) CType(f.Controls.Find("lvGuest", True)(0), ListView).Items(0).Selected = True,
                                            Dialogs.Click("cmdOK")))
            mGuest = BFOColGuest.SearchGuest1(Example.SQLOpen, mIO, "", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        End Using
        Assert.Equal(g.ID, mGuest.ID)
        Assert.Equal("Việt Nam", mGuest.Country.Ten)
    End Sub

    ' Searching with no box filled and OK with no guest chosen are refused; Cancel gives Nothing.
    <Fact>
    Public Sub TheSearchDialogRefusesOKWithoutAGuestAndCancelGivesNothing()
        ' Seven forms are acted on: the dialog; a message box for a search with nothing typed; the
        ' dialog; a message box for OK with no guest chosen; the dialog with a phone that finds
        ' nobody, then OK; that message box; and Cancel. ClickLater lets each step end before its
        ' message box opens, so the timer starts again and can close the box.
        Using d As New Dialogs(Dialogs.ClickLater("cmdSearch"), Dialogs.Close, Dialogs.ClickLater("cmdOK"), Dialogs.Close,
                               Dialogs.Both(Dialogs.Type("txtPhone", "x" & sTag), Dialogs.Click("cmdSearch"), Dialogs.ClickLater("cmdOK")), Dialogs.Close,
                               Dialogs.Click("cmdCancel"))
            Assert.Null(BFOColGuest.SearchGuest1(Example.SQLOpen, mIO, "", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing))
            Assert.Equal(7, d.Seen.Count)
        End Using
    End Sub

    ' The scanned passport fields and the passport image record.
    <Fact>
    Public Sub APassportScanAndItsImageAreSavedAndReadBack()
        Dim g As BFOGuest = SavedGuest()
        ' Country 2 is stored by ID and read back as its code and name, USA and Hoa Kỳ.
        Assert.True(BFOGuest.ScanPassport_Save(Example.SQLOpen, g.ID, "Binh", "Tran" & sTag, #1/2/1990#, 2, "N" & sTag, #12/31/2030#, "Nam"))
        Dim sFirst As String = "", sLast As String = "", sMa As String = "", sTen As String = "", sPassport As String = "", sGioiTinh As String = ""
        Dim dBirthday, dExpiry As Date
        Assert.True(BFOGuest.ScanPassport_Get(Example.SQLOpen, g.ID, sFirst, sLast, dBirthday, sMa, sTen, sPassport, dExpiry, sGioiTinh))
        Assert.Equal(New Object() {"Binh", "Tran" & sTag, #1/2/1990#, "USA", "Hoa Kỳ", "N" & sTag, #12/31/2030#, "Nam"},
                     New Object() {sFirst, sLast, dBirthday, sMa, sTen, sPassport, dExpiry, sGioiTinh})

        ' A 3 by 2 bitmap with one red pixel. Its BMP encoding in ms gives the byte count that the
        ' stored PassImage must have, so the image is kept as BMP bytes.
        Dim bmp As New Bitmap(3, 2)
        bmp.SetPixel(1, 1, Color.Red)
        Dim ms As New MemoryStream
        bmp.Save(ms, Imaging.ImageFormat.Bmp)
        Dim p As New DATA_FOGuestPassport
        p.DBWork = Example.SQLOpen
        p.DataIOMethod = mIO
        p.ParentGuest = g.ID
        p.PassImage = bmp
        p.NguoiDung.ID = 1
        Assert.True(p.Save())
        Assert.Equal(CLng(ms.ToArray.Length), CLng(Scalar("SELECT LENGTH(PassImage) FROM DATA_FOGuestPassport WHERE ID = @p0", p.ID)))

        Dim q As New DATA_FOGuestPassport
        q.DBWork = Example.SQLOpen
        q.DataIOMethod = mIO
        q.ID = p.ID
        ' Load rebuilds the bitmap from those bytes: the size and the red pixel survive, and the
        ' saving user is read back through NguoiDung2.
        Assert.True(q.Load())
        Assert.Equal(New Size(3, 2), q.PassImage.Size)
        Assert.Equal(Color.Red.ToArgb, q.PassImage.GetPixel(1, 1).ToArgb)
        Assert.Equal("admin", q.NguoiDung2.UserName)
        Assert.True(q.Delete())
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM DATA_FOGuestPassport WHERE ID = @p0", p.ID)))
    End Sub

    ' A scan without its birthday (an unset date) is refused and nothing is written.
    <Fact>
    Public Sub APassportScanWithoutADateIsRefused()
        Dim g As BFOGuest = SavedGuest()
        Using d As New Dialogs(Dialogs.Close)
            ' Nothing for a Date is its minimum value. The save shows one message box, captioned
            ' Save Scan Passport, which Close answers. It returns False and leaves the Passport
            ' column as SavedGuest wrote it.
            Assert.False(BFOGuest.ScanPassport_Save(Example.SQLOpen, g.ID, "Binh", "Tran" & sTag, Nothing, 2, "N" & sTag, #12/31/2030#, "Nam"))
            Assert.Equal(New String() {"Save Scan Passport"}, d.Seen.ToArray)
        End Using
        Assert.Equal("P" & sTag, Scalar("SELECT Passport FROM DATA_FOGuest WHERE ID = @p0", g.ID))
    End Sub

    Private Function NewReservationGuest() As BFOGuestReservation
        Dim r As New BFOGuestReservation
        r.DBWork = Example.SQLOpen
        r.DataIOMethod = mIO
        ' When Show gets no caption, this Title captions the dialog and its message boxes, as
        ' ABadNumberKeepsTheReservationDialogOpen sees.
        r.Title = "Khách đặt phòng"
        Return r
    End Function

    ' A new reservation guest entered in its dialog and saved, then edited again.
    <Fact>
    Public Sub AReservationGuestIsEditedInItsDialogAndSaved()
        Dim r As BFOGuestReservation = NewReservationGuest()
        ' One step fills the new guest's dialog: it types the text boxes, picks the combos by
        ' their item text, then presses OK, which makes Show return True; Save writes the guest
        ' afterwards.
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtGuestName", "Res" & sTag), Dialogs.Type("txtFistName", "Binh"),
                                            Dialogs.Type("txtPhone", "091" & sTag), Dialogs.Pick("cboTitles", "Bà"), Dialogs.Pick("cboCountry", "Nhật Bản"),
                                            Dialogs.Pick("cboGuestType", "Khách VIP"), Dialogs.Pick("cboSource", "Website"), Dialogs.Type("txtGroupsGuest", "7"),
                                            Dialogs.Click("cmdOK")))
            Assert.True(r.Show())
        End Using
        Assert.True(r.Save())

        Dim s As BFOGuestReservation = NewReservationGuest()
        s.ID = r.ID
        Assert.True(s.Load())
        Assert.Equal(New Object() {"Res" & sTag, "Binh", "Bà", "Nhật Bản", "Khách VIP", "Website", 7},
                     New Object() {s.GuestName, s.FistName, s.Titles.Ten, s.Country.Ten, s.GuestType.Ten, s.Source.Ten, s.GroupsGuest})
        ' The edit dialog opens with the loaded country already picked; the caption given to Show
        ' replaces Title, as Seen records.
        Using d As New Dialogs(Dialogs.Both(Sub(f) Assert.Equal("Nhật Bản", f.Controls.Find("cboCountry", True)(0).Text),
                                            Dialogs.Type("txtCity", "Đà Nẵng"), Dialogs.Click("cmdOK")))
            Assert.True(s.Show("Sửa khách"))
            Assert.Equal(New String() {"Sửa khách"}, d.Seen.ToArray)
        End Using
        Assert.True(s.Save())
        Assert.Equal("Đà Nẵng", Scalar("SELECT City FROM DATA_FOGuest WHERE ID = @p0", r.ID))
        ' The guest is one of DATA_FOGuest's.
        Dim g As BFOGuest = NewGuest()
        g.ID = r.ID
        Assert.True(g.Load())
        Assert.Equal("091" & sTag, g.Phone)

        Assert.True(s.Delete())
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM DATA_FOGuest WHERE ID = @p0", r.ID)))
    End Sub

    ' A number that is not one keeps the dialog open, and Cancel then ends it.
    <Fact>
    Public Sub ABadNumberKeepsTheReservationDialogOpen()
        Dim r As BFOGuestReservation = NewReservationGuest()
        ' 12a goes in the group number. OK is pressed later, so the message box it raises,
        ' captioned like the dialog, is closed by the next step. The dialog stays open for Cancel,
        ' so Show returns False and three forms are seen.
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtGuestName", "Res" & sTag), Dialogs.Type("txtGroupsGuest", "12a"), Dialogs.ClickLater("cmdOK")),
                               Dialogs.Close, Dialogs.Click("cmdCancel"))
            Assert.False(r.Show())
            Assert.Equal(New String() {"Khách đặt phòng", "Khách đặt phòng", "Khách đặt phòng"}, d.Seen.ToArray)
        End Using
    End Sub
End Class
