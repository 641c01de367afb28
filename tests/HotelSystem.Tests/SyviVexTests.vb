Imports System.Linq
Imports SyviVex
Imports Xunit

' SyviVex: system options, exchange rates, deduction accounts, per-guest and
' company/agent discounts, through their dialogs as the example opens them after the log in
' (admin), over the SQL Server stand-in.
Public Class SyviVexTests
    Private Const IO As BLData60.BNHEnumData.BNHDatabeseIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHEntity
    ' A code of this test's own, so the rows of other tests don't count.
    Private ReadOnly sTag As String = "S" & Guid.NewGuid.ToString("N").Substring(0, 8)
    Private Const JPY As Integer = 4, EUR As Integer = 3

    Public Sub New()
        Assert.True(TestHost.OpenDatabase())
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtUserName", "admin"), Dialogs.Type("txtPassword", "admin"), Dialogs.Click("cmdOK")))
            Assert.True(Example.LogIn())
        End Using
    End Sub

    Private Shared Function Currencies() As BLData60.BLColIndex
        Dim mCol As New BLData60.BLColIndex("DMUC_CHDonViTienTe") With {.DBWork = Example.SQLOpen, .DataIOMethod = IO, .Title = "Tỷ giá"}
        Assert.True(mCol.LoadAll())
        Return mCol
    End Function

    Private Shared Function Rate(ByVal dNgay As Date, ByVal dGiaTri As Double) As BLTheoDoiTyGia
        Dim mTG As New BLTheoDoiTyGia With {.DBWork = Example.SQLOpen, .DataIOMethod = IO, .Title = "Tỷ giá", .NgayThang = dNgay, .GiaTri = dGiaTri}
        mTG.Currency1.ID = JPY
        mTG.Currency2.ID = EUR
        Assert.True(mTG.Save())
        Return mTG
    End Function

    ' A company (customer kind 6) of this test's own.
    Private Function NewCompany() As BL05KhachHang1.BLKhachHang1
        Dim mKH As New BL05KhachHang1.BLKhachHang1 With {.DBWork = Example.SQLOpen, .DataIOMethod = IO, .Ma = sTag, .Ten = "Công ty " & sTag}
        mKH.FlagType.ID = BLHDiscountComAgent.TypeFlagType.Com
        Assert.True(mKH.Save())
        Return mKH
    End Function

    Private Shared Function ComDiscount(ByVal nComAgent As Integer, ByVal dNgay As Date, ByVal dRoom As Double) As BLHDiscountComAgent
        Dim mGC As New BLHDiscountComAgent With {.DBWork = Example.SQLOpen, .DataIOMethod = IO, .NgayThang = dNgay, .DiscountRoom = dRoom, .DayFrom = 1, .DayTo = 30}
        mGC.ComAgent.ID = nComAgent
        Assert.True(mGC.Save())
        Return mGC
    End Function

    ' An option found by its code, changed in its dialog, saved with its action-log row
    ' (table 49 DMUC_CHTuyChon, action 73 ChangeSystemOption) by the logged-in user.
    <Fact>
    Public Sub AnOptionChangedInItsDialogIsSavedAndLogged()
        Dim mNew As New BLHotelOptions With {.DBWork = Example.SQLOpen, .DataIOMethod = IO, .Ma = sTag, .Ten = "Tùy chọn " & sTag, .GiaTri = "1"}
        Assert.True(mNew.Save())
        Dim mOpt As New BLHotelOptions With {.DBWork = Example.SQLOpen, .DataIOMethod = IO, .Title = "Tùy chọn hệ thống", .Ma = sTag}
        Assert.True(mOpt.LoadByMa())
        Assert.Equal(mNew.ID, mOpt.ID)
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtGiaTri", "2"), Dialogs.Type("txtGhiChu", "đổi " & sTag), Dialogs.Click("cmdOk")))
            Assert.True(mOpt.Show())
        End Using
        Assert.True(mOpt.Save(Example.mUser))

        Dim mLoaded As New BLHotelOptions With {.DBWork = Example.SQLOpen, .ID = mNew.ID}
        Assert.True(mLoaded.Load())
        Assert.Equal("2", mLoaded.GiaTri)
        Assert.Equal("đổi " & sTag, mLoaded.GhiChu)
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE TableID = @p2 AND ActionID = @p3 AND ObjectID = @p0 AND Parent = @p1", CInt(mNew.ID), Example.mUser.ID, DalneRen.LanbeRexEnumConst.SystemTableID.DMUC_CHTuyChon, DalneRen.LanbeRexEnumConst.SystemActionID.ChangeSystemOption)))
    End Sub

    ' Options entered in a row (input mode), each saved on OK.
    <Fact>
    Public Sub OptionsEnteredInARowAreSaved()
        Dim mCol As New BLColHotelOptions With {.DBWork = Example.SQLOpen, .DataIOMethod = IO, .Title = "Tùy chọn hệ thống"}
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtGiaTri", sTag & "1"), Dialogs.Click("cmdOk")), _
                               Dialogs.Both(Dialogs.Type("txtGiaTri", sTag & "2"), Dialogs.Click("cmdOk")), Dialogs.Click("cmdNone"))
            Assert.True(mCol.InputData("Nhập tùy chọn"))
        End Using
        Assert.Equal(2, mCol.Count)
        Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM DMUC_CHTuyChon WHERE GiaTri LIKE @p0", sTag & "_")))
    End Sub

    ' Two rates of a pair entered in a row; the latest (today's) is the pair's rate, its inverse
    ' the rate of the reverse pair; a pair with no rate gives none.
    <Fact>
    Public Sub TwoRatesEnteredGiveTheLatestRateOfThePair()
        Dim dRate As Double = New Random().Next(100, 200) + 0.5
        Dim Entry As Func(Of Date, Double, Action(Of Form)) = _
            Function(dNgay, dGiaTri) Dialogs.Both(Dialogs.Pick("cboCurrency1", "JPY"), Dialogs.Pick("cboCurrency2", "EUR"), _
                Dialogs.Type("txtNgayThang", dNgay.ToShortDateString), Dialogs.Type("txtGiaTri", dGiaTri.ToString), _
                Dialogs.Type("txtNguonGoc", sTag), Dialogs.Click("cmdOk"))
        Dim mCol As New BLColTheoDoiTyGia With {.DBWork = Example.SQLOpen, .DataIOMethod = IO, .Title = "Tỷ giá"}
        Using d As New Dialogs(Entry(Today.AddDays(-1), dRate - 1), Entry(Today, dRate), Dialogs.Click("cmdNone"))
            mCol.InputData(Currencies(), "Nhập tỷ giá")
        End Using
        Assert.Equal(2, mCol.Count)

        Dim dValue As Double
        Assert.True(SOLVIZASubFunctions.GetLastesExchangeRate(dValue, Example.SQLOpen, JPY, EUR))
        Assert.Equal(dRate, dValue)
        Assert.True(SOLVIZASubFunctions.GetLastesExchangeRate(dValue, Example.SQLOpen, EUR, JPY))
        Assert.Equal(1 / dRate, dValue, 9)
        Assert.False(SOLVIZASubFunctions.GetLastesExchangeRate(dValue, Example.SQLOpen, JPY, JPY))

        Dim mLast As New BLTheoDoiTyGia With {.DBWork = Example.SQLOpen, .DataIOMethod = IO}
        Assert.True(mLast.LoadLast(JPY, EUR))
        Assert.Equal(dRate, mLast.GiaTri)
        Assert.Equal("JPY", mLast.Currency1.Ten)
        Assert.Equal(sTag, mLast.NguonGoc)
        Dim mDays As New BLColTheoDoiTyGia With {.DBWork = Example.SQLOpen, .DataIOMethod = IO}
        Dim dDau As Date = Today.AddDays(-1), dCuoi As Date = Today
        Assert.True(mDays.LoadByNgayThang(dDau, dCuoi))
        Assert.Equal(2, mDays.Cast(Of BLTheoDoiTyGia).Where(Function(t) t.NguonGoc = sTag).Count)
    End Sub

    ' A date that is no date is refused in the edit dialog (the message is captioned with the
    ' record's Title); the rate stays as it was.
    <Fact>
    Public Sub AWrongDateIsRefused()
        Dim mTG As BLTheoDoiTyGia = Rate(Today, 100)
        Dim mEdit As New BLTheoDoiTyGia With {.DBWork = Example.SQLOpen, .DataIOMethod = IO, .Title = "Tỷ giá " & sTag, .ID = mTG.ID}
        Assert.True(mEdit.Load())
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtNgayThang", "13/45/2026"), Dialogs.ClickLater("cmdOk")), Dialogs.Close, Dialogs.Click("cmdCancel"))
            Assert.False(mEdit.Show(Currencies()))
            Assert.Equal(3, d.Seen.Count)
            Assert.Equal("Tỷ giá " & sTag, d.Seen(1))
        End Using
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM DATA_CHTheoDoiTyGia WHERE ID = @p0 AND NgayThang = @p1", mTG.ID, Today)))
    End Sub

    ' A rate with a fraction opened and saved keeps its fraction.
    <Fact>
    Public Sub AnEditedRateKeepsItsFraction()
        Dim mTG As BLTheoDoiTyGia = Rate(Today, 123.25)
        Dim mEdit As New BLTheoDoiTyGia With {.DBWork = Example.SQLOpen, .DataIOMethod = IO, .Title = "Tỷ giá", .ID = mTG.ID}
        Assert.True(mEdit.Load())
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtNguonGoc", sTag), Dialogs.Click("cmdOk")))
            Assert.True(mEdit.Show(Currencies()))
        End Using
        Assert.True(mEdit.Save())
        Assert.Equal(123.25, CDbl(Scalar("SELECT GiaTri FROM DATA_CHTheoDoiTyGia WHERE ID = @p0", mTG.ID)))
    End Sub

    ' A deduction account entered with its kind and user, stamped with the server's date, found
    ' by its code and shown into a row of a list.
    <Fact>
    Public Sub AnAccountEnteredIsFoundByItsCode()
        Dim mCol As New BLHColAccTaiKhoanGiamTru With {.DBWork = Example.SQLOpen, .DataIOMethod = IO, .Title = "Tài khoản giảm trừ"}
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtMa", sTag), Dialogs.Type("txtTen", "Giảm trừ " & sTag), Dialogs.Type("txtFlagType", "3"), _
                                            Dialogs.Pick("cboNguoiDung", "admin"), Dialogs.Click("cmdOk")), Dialogs.Click("cmdNone"))
            Assert.True(mCol.InputData("Nhập tài khoản giảm trừ"))
        End Using
        Assert.Equal(1, mCol.Count)

        Dim mTK As New BLHAccTaiKhoanGiamTru With {.DBWork = Example.SQLOpen, .DataIOMethod = IO, .Ma = sTag}
        Assert.True(mTK.LoadByMa())
        Assert.True(mTK.ID > 0)
        Assert.Equal("Giảm trừ " & sTag, mTK.Ten)
        Assert.Equal(BLHAccTaiKhoanGiamTru.TypeFlagType.FoodBeverage, mTK.FlagType)
        Assert.Equal("admin", mTK.NguoiDung.UserName)
        Assert.Equal(Today, mTK.TGTN.Date)

        ' Shown into a row of a two-column list, by the row and by its position, with no error.
        Dim lv As New ListView
        lv.Columns.Add("")
        lv.Columns.Add("")
        Dim itm As ListViewItem = lv.Items.Add("")
        itm.SubItems.Add("")
        Using d As New Dialogs(Dialogs.Close)
            Assert.True(mTK.ShowToListView(itm))
            Assert.True(mTK.ShowToListView(itm, 0))
            Assert.Empty(d.Seen)
        End Using
        Assert.Equal(New String() {sTag, "Giảm trừ " & sTag}, New String() {itm.Text, itm.SubItems(1).Text})
    End Sub

    ' A guest's discount entered for the guest and user picked, then listed with the guest's name.
    <Fact>
    Public Sub AGuestDiscountEnteredIsListed()
        Dim g As New BFOGuest05.BFOGuest With {.DBWork = Example.SQLOpen, .DataIOMethod = IO, .GuestName = "Ten" & sTag, .FistName = "Ho" & sTag}
        Assert.True(g.Save())
        Dim mCol As New BLHColDiscountGuest With {.DBWork = Example.SQLOpen, .DataIOMethod = IO, .Title = "Giảm giá khách"}
        Using d As New Dialogs(Dialogs.Both(Dialogs.Pick("cboGuest", g.FullName), Dialogs.Type("txtDiscountRoom", "15"), Dialogs.Type("txtDiscountFB", "10"), _
                                            Dialogs.Pick("cboNguoiDung", "admin"), Dialogs.Click("cmdOk")), Dialogs.Click("cmdNone"))
            mCol.InputData("Nhập giảm giá khách")
        End Using
        Assert.Equal(1, mCol.Count)

        Dim mList As New BLHColDiscountGuest With {.DBWork = Example.SQLOpen, .DataIOMethod = IO}
        Dim dNgay As Date = Today
        Assert.True(mList.LoadByNgayThang(dNgay, dNgay))
        Dim lv As New ListView
        For i As Integer = 1 To 6
            lv.Columns.Add("")
        Next
        mList.ShowToListView(lv)
        Dim itm As ListViewItem = lv.Items.Cast(Of ListViewItem).Single(Function(x) CType(x.Tag, BLHDiscountGuest).Guest.ID = g.ID)
        Assert.Equal(New String() {g.FullName, "15", "10"}, New String() {itm.Text, itm.SubItems(1).Text, itm.SubItems(2).Text})
        Assert.Equal("admin", CType(itm.Tag, BLHDiscountGuest).NguoiDung.UserName)

        ' Taken out of the loaded list, that discount alone is gone from it.
        Dim nCount As Integer = mList.Count
        mList.Remove(CType(itm.Tag, BLHDiscountGuest))
        Assert.Equal(nCount - 1, mList.Count)
        Assert.DoesNotContain(itm.Tag, mList.Cast(Of Object))
    End Sub

    ' A company's discount for stays of 3 to 7 nights, entered by the logged-in user, found for a
    ' stay of 5 nights and not for 8, by the record look-up and by the posting look-ups.
    <Fact>
    Public Sub ACompanyDiscountIsFoundForAStayInItsRange()
        Dim mKH As BL05KhachHang1.BLKhachHang1 = NewCompany()
        Dim mColKH As New BL05KhachHang1.BLColKhachHang1 With {.DBWork = Example.SQLOpen, .DataIOMethod = IO}
        Assert.True(mColKH.LoadByFlagType2(BLHDiscountComAgent.TypeFlagType.Com))
        Dim mCol As New BLHColDiscountComAgent With {.DBWork = Example.SQLOpen, .DataIOMethod = IO, .Title = "Giảm giá công ty"}
        Using d As New Dialogs(Dialogs.Both(Dialogs.Pick("cboComAgent", mKH.Ten), Dialogs.Type("txtDayFrom", "3"), Dialogs.Type("txtDayTo", "7"), _
                                            Dialogs.Type("txtDiscountRoom", "12"), Dialogs.Type("txtDiscountFB", "8"), _
                                            Dialogs.Type("txtGhiChu", "HĐ " & sTag), Dialogs.Click("cmdOk")), Dialogs.Click("cmdNone"))
            mCol.InputData(mColKH, "Nhập giảm giá công ty", True, Example.mUser)
        End Using
        Assert.Equal(1, mCol.Count)

        Dim mTim As New BLHDiscountComAgent With {.DBWork = Example.SQLOpen, .DataIOMethod = IO}
        Assert.True(mTim.LoadByComAgentAndDayTrongKhoang(mKH.ID, 5))
        Assert.Equal(New Object() {mKH.Ten, "3 - 7", 12.0, 8.0, "admin"}, New Object() {mTim.ComAgent.Ten, mTim.DayShow, mTim.DiscountRoom, mTim.DiscountFB, mTim.NguoiDung.UserName})
        Assert.Equal(8.0, BLHDiscountComAgent.LoadLastDiscountFBBySoNgayO(Example.SQLOpen, mKH.ID, 5))
        Assert.Equal(8.0, BLHDiscountComAgent.LoadLastDiscountFB(Example.SQLOpen, mKH.ID))
        Assert.Equal("HĐ " & sTag, BLHDiscountComAgent.LoadLastGhiChuByNgayTrongKhoang(Example.SQLOpen, mKH.ID, 5))
        Assert.Equal(0.0, BLHDiscountComAgent.LoadLastDiscountFBBySoNgayO(Example.SQLOpen, mKH.ID, 8))
        Assert.Null(BLHDiscountComAgent.LoadLastGhiChuByNgayTrongKhoang(Example.SQLOpen, mKH.ID, 8))
        Dim mNone As New BLHDiscountComAgent With {.DBWork = Example.SQLOpen, .DataIOMethod = IO}
        Assert.True(mNone.LoadByComAgentAndDayTrongKhoang(mKH.ID, 8))
        Assert.Equal(0, mNone.ID)

        ' A discount with a fraction opened and saved keeps its fraction.
        Dim mGC As BLHDiscountComAgent = ComDiscount(mKH.ID, Today, 12.5)
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtGhiChu", sTag), Dialogs.Click("cmdOk")))
            Assert.True(mGC.Show(mColKH))
        End Using
        Assert.True(mGC.Save())
        Assert.Equal(12.5, CDbl(Scalar("SELECT DiscountRoom FROM DATA_CHDiscountComAgent WHERE ID = @p0", mGC.ID)))
    End Sub

    ' The discount in force on a day is the latest set on or before it (the record and the list
    ' look-ups with an applied date).
    <Fact>
    Public Sub TheDiscountInForceOnADayIsTheLatestSetBeforeIt()
        Dim mKH As BL05KhachHang1.BLKhachHang1 = NewCompany()
        ComDiscount(mKH.ID, Today.AddDays(-10), 5)
        ComDiscount(mKH.ID, Today, 9)
        Dim mTim As New BLHDiscountComAgent With {.DBWork = Example.SQLOpen, .DataIOMethod = IO}
        Dim mCol As New BLHColDiscountComAgent With {.DBWork = Example.SQLOpen, .DataIOMethod = IO}
        Dim dNgay As Date = Today.AddDays(-5), dHomNay As Date = Today
        ' An error would show a message box: it is closed, and seen.
        Using d As New Dialogs(Dialogs.Close, Dialogs.Close)
            Assert.True(mTim.LoadByComAgentAndDayTrongKhoang(mKH.ID, 4, dNgay))
            Assert.True(mCol.LoadByComAgentAndDayTrongKhoang(mKH.ID, 4, dHomNay))
            Assert.Empty(d.Seen)
        End Using
        Assert.Equal(5.0, mTim.DiscountRoom)
        Assert.Equal(New Double() {9, 5}, mCol.Cast(Of BLHDiscountComAgent).Select(Function(x) x.DiscountRoom).ToArray)
        Assert.Equal(mKH.Ten, mCol(0).ComAgent.Ten)
    End Sub
End Class
