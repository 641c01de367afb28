Imports System.Linq
Imports BL05KhachHang1
Imports Xunit

' Customers through BLKhachHang1/BLColKhachHang1 and their dialog frmKhachHang1, with the
' lists the example's host part hands them (the kinds and the rate codes); IxdaLio's UI language.
Public Class CustomerTests
    ''' <summary>
    ''' The customer-kind and rate-code lists. They are passed to every InputData and Show call
    ''' below. The dialog's combos are filled from them, so a Pick by text only finds entries these
    ''' lists hold.
    ''' </summary>
    Private mColLoai As BLData60.BLColIndex
    Private mColRate As BLData60.BLColIndex
    ' A code prefix of this test's own, so the rows of other tests don't count.
    Private ReadOnly sTag As String = "T" & Guid.NewGuid.ToString("N").Substring(0, 8)

    ''' <summary>
    ''' xUnit builds a new instance for each Fact. The database is therefore opened and both lists
    ''' reloaded before every test, and a failed open or load fails the test here rather than later
    ''' inside a dialog.
    ''' </summary>
    Public Sub New()
        Assert.True(TestHost.OpenDatabase())
        mColLoai = ColIndex("DMUC_CHPhanLoaiKhachHang")
        mColRate = ColIndex("DMUC_FORateCode")
    End Sub

    ''' <summary>
    ''' Builds an index list over the example's open connection with the entity IO method. It
    ''' asserts that LoadAll succeeds, so a table that cannot be read fails the constructor.
    ''' </summary>
    Private Function ColIndex(ByVal sTable As String) As BLData60.BLColIndex
        Dim mCol As New BLData60.BLColIndex(sTable)
        mCol.DBWork = Example.SQLOpen
        mCol.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHEntity
        Assert.True(mCol.LoadAll())
        Return mCol
    End Function

    ''' <summary>
    ''' Gives an empty collection on the shared connection. Each scenario below takes a fresh one
    ''' before every load, so rows from an earlier load never add to a count.
    ''' </summary>
    Private Function NewCol() As BLColKhachHang1
        Dim mCol As New BLColKhachHang1
        mCol.DBWork = Example.SQLOpen
        mCol.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHEntity
        mCol.Title = "Khách hàng"
        Return mCol
    End Function

    ''' <summary>
    ''' An unsaved customer whose name is derived from its code. For example, code sTag &amp; "N"
    ''' gives the name "Khách " &amp; sTag &amp; "N", which the refused-edit test later expects to
    ''' find unchanged in the database.
    ''' </summary>
    Private Function NewKhachHang(ByVal sMa As String, ByVal nLoai As Integer) As BLKhachHang1
        Dim mKH As New BLKhachHang1
        mKH.DBWork = Example.SQLOpen
        mKH.Ma = sMa
        mKH.Ten = "Khách " & sMa
        mKH.FlagType.ID = nLoai
        Return mKH
    End Function

    ''' <summary>
    ''' Composes the caller's steps ahead of typing the code and name and clicking OK. A Pick passed
    ''' in steps, such as the kind for A1, is therefore already set when OK saves the entry.
    ''' </summary>
    Private Shared Function Entry(ByVal sMa As String, ByVal ParamArray steps() As Action(Of Form)) As Action(Of Form)
        Return Dialogs.Both(Dialogs.Both(steps), Dialogs.Type("txtMa", sMa), Dialogs.Type("txtTen", "Khách " & sMa), Dialogs.Click("cmdOk"))
    End Function

    <Fact>
    Public Sub InputModeSavesEachEntryAndTheListsFindThem()
        Dim mCol As BLColKhachHang1 = NewCol()
        ' The kind is carried over to the second entry; the address of the first is not.
        Using d As New Dialogs(Entry(sTag & "A1", Dialogs.Pick("cboFlagType", "Đại lý"), Dialogs.Pick("cboDiaChi", "Hà Nội")),
                               Entry(sTag & "A2"),
                               Entry(sTag & "C1", Dialogs.Pick("cboFlagType", "Công ty")),
                               Dialogs.Click("cmdNone"))
            Assert.True(mCol.InputData(mColLoai, mColRate, "Nhập khách hàng"))
            ' Seen records the caption of each dialog opened. Four captions for three saved
            ' entries means the dialog reopens after every OK, and the fourth pass is left with
            ' cmdNone.
            Assert.Equal(New String() {"Nhập khách hàng", "Nhập khách hàng", "Nhập khách hàng", "Nhập khách hàng"}, d.Seen.ToArray)
        End Using
        ' Only the three entries confirmed with OK were added; the pass ended with cmdNone adds no
        ' row.
        Assert.Equal(3, mCol.Count)

        mCol = NewCol()
        ' The prefix is unique to this instance, so the like-match returns exactly A1, A2 and C1
        ' and no rows of other runs.
        Assert.True(mCol.LoadLikeMa(sTag))
        Dim lv As New ListView
        For Each sCol As String In New String() {"Mã", "Tên", "Địa chỉ", "Điện thoại"}
            lv.Columns.Add(sCol)
        Next
        ' Passed True here, ShowToListView puts an add-new row first, tagged "BNH_ADDNEW".
        ' Customer rows therefore start at index 1, which is why the Skip(1) below is needed.
        mCol.ShowToListView(lv, True)
        Assert.Equal("BNH_ADDNEW", lv.Items(0).Tag)
        Assert.Equal(New String() {sTag & "A1", sTag & "A2", sTag & "C1"}, (From it As ListViewItem In lv.Items.Cast(Of ListViewItem).Skip(1) Select it.Text).ToArray)
        ' Each customer row's Tag holds the customer object itself. Its kind and address can be
        ' read from it without another load.
        Dim mA1 As BLKhachHang1 = lv.Items(1).Tag
        Assert.Equal("Đại lý", mA1.FlagType.Ten)
        Assert.Equal("Hà Nội", mA1.DiaChi.Ten)
        ' A2 followed A1 in the same input session but has no address. The address combo is not
        ' carried into the next entry, while the kind is, as the load of A2 below shows.
        Assert.Equal(0, CType(lv.Items(2).Tag, BLKhachHang1).DiaChi.ID)
        Assert.Equal("Công ty", CType(lv.Items(3).Tag, BLKhachHang1).FlagType.Ten)

        mCol = NewCol()
        Assert.True(mCol.LoadByMa(sTag & "A2"))
        Assert.Equal(1, mCol.Count)
        ' A2 was typed without picking a kind, yet it loads as an agent, which is the kind picked
        ' for A1.
        Assert.Equal(CInt(IxdaLio.ZENLETECDefineApps.TypePhanLoaiKhachHang.ZENLETECAgent), mCol(0).FlagType.ID)

        mCol = NewCol()
        ' The company filter must return C1 and must exclude A1, which was saved as an agent.
        Assert.True(mCol.LoadByFlagType(IxdaLio.ZENLETECDefineApps.TypePhanLoaiKhachHang.ZENLETECCompany))
        Assert.Contains(sTag & "C1", From k As BLKhachHang1 In mCol Select k.Ma)
        Assert.DoesNotContain(sTag & "A1", From k As BLKhachHang1 In mCol Select k.Ma)
    End Sub

    <Fact>
    Public Sub TheDialogEditsACustomerThatIsThenSavedAndDeleted()
        ' Saved first so it has a database ID. The dialog then edits this same object in memory.
        Dim mKH As BLKhachHang1 = NewKhachHang(sTag & "E", IxdaLio.ZENLETECDefineApps.TypePhanLoaiKhachHang.ZENLETECKhachHang)
        Assert.True(mKH.Save())
        Dim nID As Integer = mKH.ID
        Assert.NotEqual(0, nID)

        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtNguoiGiaoDich", "Ms Lan"), Dialogs.Type("txtAccCode", "131"),
                                            Dialogs.Pick("cboFlagType", "Công ty"), Dialogs.Click("cmdOk")))
            ' Show returns True after OK, and the caption passed becomes the dialog title recorded
            ' in Seen(0). The edits stay in memory until the Save below.
            Assert.True(mKH.Show(mColLoai, mColRate, "Khách hàng " & sTag))
            Assert.Equal("Khách hàng " & sTag, d.Seen(0))
        End Using
        ' The ID is unchanged after the second save, so the edit updated the existing row instead
        ' of inserting another.
        Assert.True(mKH.Save())
        Assert.Equal(nID, mKH.ID)

        Dim mLoaded As New BLKhachHang1
        mLoaded.DBWork = Example.SQLOpen
        mLoaded.Ma = sTag & "E"
        ' Loading by code into a new object checks what reached the database rather than what the
        ' edited object holds.
        Assert.True(mLoaded.LoadByMa())
        Assert.Equal(nID, mLoaded.ID)
        Assert.Equal("Ms Lan", mLoaded.NguoiGiaoDich)
        Assert.Equal("Công ty", mLoaded.FlagType.Ten)
        ' The account code is read from the database by ID through a shared function, not from a
        ' loaded object.
        Assert.Equal("131", BLKhachHang1.GetAccountCode(Example.SQLOpen, nID))

        Assert.True(mLoaded.Delete())
        Dim mCol As BLColKhachHang1 = NewCol()
        Assert.True(mCol.LoadByMa(sTag & "E"))
        ' After Delete, a load by the code still succeeds but returns no rows, so an empty result
        ' counts as success.
        Assert.Equal(0, mCol.Count)
    End Sub

    <Fact>
    Public Sub ANumberFieldWithLettersIsRefusedAndAClearedOneSavesZero()
        Dim mKH As BLKhachHang1 = NewKhachHang(sTag & "N", IxdaLio.ZENLETECDefineApps.TypePhanLoaiKhachHang.ZENLETECKhachHang)
        Assert.True(mKH.Save())
        ' The level box gets letters and OK is clicked later. OK is refused and a second window
        ' opens, captioned "Take Object" per Seen(1), which is closed. Cancel then ends the
        ' dialog.
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtTen", "Đổi tên"), Dialogs.Type("txtCapDo", "abc"), Dialogs.ClickLater("cmdOk")),
                               Dialogs.Close, Dialogs.Click("cmdCancel"))
            Assert.False(mKH.Show(mColLoai, mColRate))
            Assert.Equal("Take Object", d.Seen(1))
        End Using
        Dim mLoaded As New BLKhachHang1
        mLoaded.DBWork = Example.SQLOpen
        mLoaded.ID = mKH.ID
        Assert.True(mLoaded.Load())
        ' The rename from the refused dialog never reached the database; the original name and
        ' level 0 are still stored.
        Assert.Equal("Khách " & sTag & "N", mLoaded.Ten)
        Assert.Equal(0, mLoaded.CapDo)

        ' The level is set to 5 and saved, so the next step can show that clearing the box brings
        ' it back to 0.
        mKH.CapDo = 5
        Assert.True(mKH.Save())
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtTen", "Tên mới"), Dialogs.Type("txtCapDo", ""), Dialogs.ClickLater("cmdOk")), Dialogs.Close, Dialogs.Click("cmdCancel"))
            ' Unlike the letters case, Show returns True here, so the OK with an empty level box
            ' was accepted.
            Assert.True(mKH.Show(mColLoai, mColRate))
        End Using
        Assert.True(mKH.Save())
        Assert.True(mLoaded.Load())
        ' The cleared box was saved as 0, replacing the 5.
        Assert.Equal(0, mLoaded.CapDo)
    End Sub

    <Fact>
    Public Sub TheDialogShowsTheCustomersRateCodesAndAddress()
        Dim mKH As BLKhachHang1 = NewKhachHang(sTag & "R", IxdaLio.ZENLETECDefineApps.TypePhanLoaiKhachHang.ZENLETECCompany)
        ' These are IDs in the lists loaded by the constructor. The asserts below expect the
        ' combos to show the names those IDs carry there.
        mKH.RateCode = 2
        mKH.RateCode2 = 1
        mKH.DiaChi.ID = 3
        mKH.DiaChiText = "1 Bạch Đằng"
        Assert.True(mKH.Save())
        ' Reloaded after saving so the dialog shows the values read back from the database.
        Assert.True(mKH.Load())
        Dim sRate As String = "", sRate2 As String = "", sDiaChi As String = ""
        ' The step only copies the three combo texts into locals and then cancels. Show returns
        ' False and nothing changes.
        Using d As New Dialogs(Dialogs.Both(Sub(f)
                                                sRate = f.Controls.Find("cboRateCode", True)(0).Text
                                                sRate2 = f.Controls.Find("cboRateCode2", True)(0).Text
                                                sDiaChi = f.Controls.Find("cboDiaChi", True)(0).Text
                                            End Sub, Dialogs.Click("cmdCancel")))
            Assert.False(mKH.Show(mColLoai, mColRate))
        End Using
        Assert.Equal("Corporate rate", sRate)
        Assert.Equal("Rack rate", sRate2)
        Assert.Equal("Đà Nẵng", sDiaChi)
        ' The free-text address is stored apart from the address list entry and is read back by ID
        ' through a shared function.
        Assert.Equal("1 Bạch Đằng", BLKhachHang1.GetDiaChiText(Example.SQLOpen, mKH.ID))
    End Sub

    <Fact>
    Public Sub TheAgentListOfDiscountsCarriesKindAndUser()
        Dim mKH As BLKhachHang1 = NewKhachHang(sTag & "G", IxdaLio.ZENLETECDefineApps.TypePhanLoaiKhachHang.ZENLETECAgent)
        ' The assert below expects the user with ID 1 to have the name "admin".
        mKH.NguoiDung.ID = 1
        Assert.True(mKH.Save())
        Dim mCol As BLColKhachHang1 = NewCol()
        ' LoadByFlagType2 fills in the kind's name and the user for each agent. Both are checked
        ' on the agent found by ID.
        Assert.True(mCol.LoadByFlagType2(IxdaLio.ZENLETECDefineApps.TypePhanLoaiKhachHang.ZENLETECAgent))
        Dim mAgent As BLKhachHang1 = mCol.FindByID(mKH.ID)
        Assert.Equal("Đại lý", mAgent.FlagType.Ten)
        Assert.Equal("admin", mAgent.NguoiDung.UserName)
    End Sub

    ' The UI language is read from HKCU\Software\ZennoLix\FOManagment\UILanguage (Mono's own
    ' registry); without the key it is Nothing.
    <Fact>
    Public Sub TheUILanguageComesFromTheRegistry()
        ' Any existing value is saved first. The key is then deleted, and in Finally deleted again
        ' and the old value restored, so a machine's own setting outlasts the test.
        Const KEY As String = "Software\ZennoLix\FOManagment\UILanguage"
        Dim sOld As Object = Nothing
        Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(KEY)
            If k IsNot Nothing Then sOld = k.GetValue("UILanguage")
        End Using
        Try
            ' Passing False keeps DeleteSubKeyTree from throwing when the key is absent.
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(KEY, False)
            Assert.Null(IxdaLio.ZENLETECDefineApps.ReadRegistryKeyLangauge())
            Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KEY)
                k.SetValue("UILanguage", "vi-VN")
            End Using
            Assert.Equal("vi-VN", IxdaLio.ZENLETECDefineApps.ReadRegistryKeyLangauge())
        Finally
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(KEY, False)
            ' Only a value that existed before is written back; when there was none, the key stays
            ' deleted.
            If sOld IsNot Nothing Then
                Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KEY)
                    k.SetValue("UILanguage", sOld)
                End Using
            End If
        End Try
    End Sub
End Class
