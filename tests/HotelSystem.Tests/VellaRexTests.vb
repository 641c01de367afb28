Imports System.IO
Imports System.Reflection
Imports SyviVex
Imports Xunit

' The program VellaRex, its frmMain created and shown as the program does, over the SQL Server
' stand-in (rooms 101-202 with locks are seeded) and the key-card encoder stand-in.
Public Class VellaRexTests
    ' frmMain reads SOLVIZA05.INI from the program's folder while it loads: this build's file, or sIni.
    Private Shared Function OpenMain(Optional ByVal sIni As String = Nothing) As VellaRex.frmMain
        Dim sFile As String = Path.Combine(Application.StartupPath, "SOLVIZA05.INI")
        Dim sMine As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SOLVIZA05.INI")
        ' bPut is true only when this helper puts a file at sFile itself: either the text sIni, or
        ' a copy of the build's file when the program's folder differs from the test assembly's
        ' folder; when both paths resolve to one file and sIni is Nothing, nothing is written or
        ' deleted.
        Dim bPut As Boolean = sIni IsNot Nothing OrElse Path.GetFullPath(sFile) <> Path.GetFullPath(sMine)
        If sIni IsNot Nothing Then File.WriteAllText(sFile, sIni) Else If bPut Then File.Copy(sMine, sFile, True)
        Try
            ' The form is created and shown inside Try, so the Finally removes the placed file
            ' even if the constructor or Load throws; by the time Finally runs after Return, Show
            ' has already run Load, which has read the file.
            Dim f As New VellaRex.frmMain
            f.Show()
            Return f
        Finally
            ' Only a file this helper put there is deleted, so the build's own SOLVIZA05.INI next
            ' to the program is left in place.
            If bPut Then File.Delete(sFile)
        End Try
    End Function

    Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal sName As String) As T
        ' Find with True searches nested containers too; a wrong name makes the (0) index throw,
        ' and a control of another type makes CType throw.
        Return CType(f.Controls.Find(sName, True)(0), T)
    End Function

    Private Shared Function TrayItem(ByVal f As Form, ByVal sItem As String) As ToolStripMenuItem
        ' Tray menu items are not in the form's Controls, so they are reached through a non-public
        ' instance property of the form by reflection; a wrong property name gives Nothing from
        ' GetProperty and the call then throws.
        Return f.GetType().GetProperty(sItem, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    Private Shared Sub Click(ByVal f As Form, ByVal sButton As String)
        Ctl(Of Button)(f, sButton).PerformClick()
    End Sub

    Private Shared Sub SetKey(ByVal f As Form, ByVal sRoom As String, ByVal sGuest As String, ByVal dArr As Date, ByVal dDep As Date)
        ' These four inputs are what the create-key button reads; tests also call this with an
        ' empty room and guest and a date five days back, so any values seen afterwards must come
        ' from the card or the clicked row.
        Ctl(Of TextBox)(f, "txtRoomNo").Text = sRoom
        Ctl(Of TextBox)(f, "txtGuestName").Text = sGuest
        Ctl(Of DateTimePicker)(f, "dtpArr").Value = dArr
        Ctl(Of DateTimePicker)(f, "dtpDep").Value = dDep
    End Sub

    Private Shared Function LastRow(ByVal f As Form) As DATA_FOLogKeyCard_CLS
        Dim lv As ListView = Ctl(Of ListView)(f, "lvList")
        ' The Tag of the last list item holds the log object the form added; an empty list makes
        ' Items(-1) throw.
        Return lv.Items(lv.Items.Count - 1).Tag
    End Function

    ' The row as stored now.
    Private Shared Function Stored(ByVal nID As Integer, ByVal cn As SqlClient.SqlConnection) As DATA_FOLogKeyCard_CLS
        ' A fresh object loaded by ID shows the row as the database holds it, not the copy the
        ' form keeps in its list; Load's result is not checked.
        Dim mObj As New DATA_FOLogKeyCard_CLS
        mObj.DBWork = cn
        mObj.ID = nID
        mObj.Load()
        Return mObj
    End Function

    ' A row the front office leaves in the log, on its own connection.
    Private Shared Function FrontOffice(ByVal nStatus As DATA_FOLogKeyCard_CLS.LockStatus, ByVal sRoom As String, ByVal sGuest As String) As DATA_FOLogKeyCard_CLS
        Dim mObj As New DATA_FOLogKeyCard_CLS
        mObj.DBWork = Example.SQLOpen
        ' The lock status is kept in Parent, which is the field the interface's Start loop looks
        ' at and changes.
        mObj.Parent = nStatus
        mObj.SoPhong = sRoom
        mObj.GuestName = sGuest
        mObj.DateIn = Today
        mObj.DateOut = Today.AddDays(2)
        mObj.UserName = "admin"
        Assert.True(mObj.Save())
        Return mObj
    End Function

    ' Runs the program's message loop until bDone or nSeconds.
    Private Shared Function WaitFor(ByVal bDone As Func(Of Boolean), Optional ByVal nSeconds As Double = 20) As Boolean
        Dim tEnd As Date = Now.AddSeconds(nSeconds)
        ' DoEvents lets the form's timers and handlers run on this thread while polling every 50
        ' ms; bDone is evaluated once more on return, so a condition met just at the deadline
        ' still counts, and a condition of False simply pumps for nSeconds.
        Do Until bDone() OrElse Now > tEnd
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return bDone()
    End Function

    <Fact>
    Public Sub StartUpFillsTheBoxesOpensTheDatabaseAndShowsTheLog()
        ' The database is opened first because FrontOffice saves its seed row through
        ' Example.SQLOpen.
        Assert.True(TestHost.OpenDatabase())
        ' A GUID in the guest name makes the row unique, so the list check can only match the row
        ' this test seeded.
        Dim sGuest As String = "V1 " & Guid.NewGuid.ToString("N")
        FrontOffice(DATA_FOLogKeyCard_CLS.LockStatus.CreateKeySuccess, "103", sGuest)
        Using f As VellaRex.frmMain = OpenMain()
            Assert.Equal("127.0.0.1,1433", Ctl(Of TextBox)(f, "txtServer").Text)
            Assert.Equal("HotelSystem", Ctl(Of TextBox)(f, "txtDatabase").Text)
            Assert.Equal(ConnectionState.Open, f.SQLOpen.State)
            Dim sLock As String = Nothing
            ' Each room in this collection carries its code in Ma and its lock number in GhiChu;
            ' seeded room 101 has lock "0101".
            For Each mPhong As BLData60.BLMaTenParent In f.mColAllPhongLock
                If mPhong.Ma = "101" Then sLock = mPhong.GhiChu
            Next
            Assert.Equal("0101", sLock)
            Dim lv As ListView = Ctl(Of ListView)(f, "lvList")
            Assert.Equal(6, lv.Columns.Count)
            Assert.Contains(lv.Items.Cast(Of ListViewItem), Function(i) i.SubItems(0).Text = "103" AndAlso i.SubItems(1).Text = sGuest)
        End Using
    End Sub

    <Fact>
    Public Sub AFailedConnectionSaysSoAndTheFormStaysUp()
        Using d As New Dialogs(Dialogs.Close)
            ' Port 1 makes the connection fail; the one message box is closed, and the form must
            ' still be visible with its six list columns set up.
            Using f As VellaRex.frmMain = OpenMain("SERVER_NAME=127.0.0.1,1" & vbCrLf & "DATABASE_NAME=HotelSystem" & vbCrLf & "DEF_USERNAME=hotel" & vbCrLf & "DEF_PASSWORD=hotel" & vbCrLf)
                Assert.Equal(1, d.Seen.Count)
                Assert.NotEqual(ConnectionState.Open, f.SQLOpen.State)
                Assert.True(f.Visible)
                Assert.Equal(6, Ctl(Of ListView)(f, "lvList").Columns.Count)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CreateKeyWritesTheCardLogsItAndTheReaderReadsItBack()
        Dim sGuest As String = "V3 " & Guid.NewGuid.ToString("N")
        Using f As VellaRex.frmMain = OpenMain()
            SetKey(f, "102", sGuest, Today, Today.AddDays(3))
            Click(f, "cmdCreateKey")
            ' The new last list row's ID is reloaded from the database, so the asserts check what
            ' the form actually stored.
            Dim mRow As DATA_FOLogKeyCard_CLS = Stored(LastRow(f).ID, f.SQLOpen)
            Assert.Equal(sGuest, mRow.GuestName)
            Assert.Equal("102", mRow.SoPhong)
            Assert.Equal(DATA_FOLogKeyCard_CLS.LockStatus.CreateKeySuccess, mRow.Parent)
            Assert.Equal(Today, mRow.DateIn)
            Assert.Equal(Today.AddDays(3), mRow.DateOut)
            Assert.True(mRow.CardNo > 0)
            ' The save is written to the action log as a key card made.
            Dim cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE ActionID = @action AND ObjectID = @id", f.SQLOpen)
            cmd.Parameters.AddWithValue("@action", DalneRen.LanbeRexEnumConst.SystemActionID.CreateKeyCard)
            cmd.Parameters.AddWithValue("@id", mRow.ID)
            Assert.Equal(1, CInt(cmd.ExecuteScalar()))

            ' The fields are blanked and the dates moved away first, so the read below can only
            ' pass if it fills them from the card.
            SetKey(f, "", "", Today.AddDays(-5), Today.AddDays(-5))
            Click(f, "cmdRead")
            Assert.Equal("102", Ctl(Of TextBox)(f, "txtRoomNo").Text)
            Assert.Equal(sGuest, Ctl(Of TextBox)(f, "txtGuestName").Text)
            Assert.Equal(Today, Ctl(Of DateTimePicker)(f, "dtpArr").Value)
            Assert.Equal(Today.AddDays(3), Ctl(Of DateTimePicker)(f, "dtpDep").Value)
        End Using
    End Sub

    <Fact>
    Public Sub CreateKeyRefusesAnUnknownRoomAndADepartureNotAfterArrival()
        Using f As VellaRex.frmMain = OpenMain()
            ' The highest ID before both clicks; if neither refused click saved a row, it stays
            ' the same afterwards.
            Dim nNext As Integer = DATA_FOLogKeyCard_CLS.GetMaxID(f.SQLOpen)
            Using d As New Dialogs(Dialogs.Close, Dialogs.Close)
                ' Room 999 is outside the seeded rooms 101-202, and the second key departs on the
                ' day it arrives; each refusal shows one message.
                SetKey(f, "999", "V3 refused", Today, Today.AddDays(1))
                Click(f, "cmdCreateKey")
                SetKey(f, "101", "V3 refused", Today, Today)
                Click(f, "cmdCreateKey")
                Assert.Equal(2, d.Seen.Count)
            End Using
            Assert.Equal(nNext, DATA_FOLogKeyCard_CLS.GetMaxID(f.SQLOpen))
        End Using
    End Sub

    <Fact>
    Public Sub CheckOutErasesTheSelectedRowsCardAndLogsIt()
        Dim sGuest As String = "V5 " & Guid.NewGuid.ToString("N")
        Using f As VellaRex.frmMain = OpenMain()
            SetKey(f, "103", sGuest, Today, Today.AddDays(1))
            Click(f, "cmdCreateKey")
            Dim lv As ListView = Ctl(Of ListView)(f, "lvList")
            Dim mKey As DATA_FOLogKeyCard_CLS = LastRow(f)
            Dim nKeyID As Integer = mKey.ID

            ' A click on the row fills the fields from it.
            SetKey(f, "", "", Today.AddDays(-5), Today.AddDays(-5))
            lv.Items(lv.Items.Count - 1).Selected = True
            ' Setting Selected does not raise Click, so the protected OnClick is invoked through
            ' reflection on Control to run the form's click handler.
            GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lv, New Object() {EventArgs.Empty})
            Assert.Equal("103", Ctl(Of TextBox)(f, "txtRoomNo").Text)
            Assert.Equal(sGuest, Ctl(Of TextBox)(f, "txtGuestName").Text)
            Assert.Equal(Today.AddDays(1), Ctl(Of DateTimePicker)(f, "dtpDep").Value)

            Click(f, "cmdCheckOut")
            Dim mOut As DATA_FOLogKeyCard_CLS = Stored(LastRow(f).ID, f.SQLOpen)
            ' Check-out adds a new row with its own ID and the same card number, and leaves the
            ' key's row at CreateKeySuccess.
            Assert.NotEqual(nKeyID, mOut.ID)
            Assert.Equal(DATA_FOLogKeyCard_CLS.LockStatus.CheckOutKeySucsess, mOut.Parent)
            Assert.Equal("103", mOut.SoPhong)
            Assert.Equal(sGuest, mOut.GuestName)
            Assert.Equal(mKey.CardNo, mOut.CardNo)
            ' The key's own row stays as it was.
            Assert.Equal(nKeyID, mKey.ID)
            Assert.Equal(DATA_FOLogKeyCard_CLS.LockStatus.CreateKeySuccess, Stored(nKeyID, f.SQLOpen).Parent)

            ' The card is blank now: the reader says so and the fields stay.
            Using d As New Dialogs(Dialogs.Close)
                ' Reading the erased card shows one message and leaves the filled fields
                ' unchanged.
                Click(f, "cmdRead")
                Assert.Equal(1, d.Seen.Count)
            End Using
            Assert.Equal(sGuest, Ctl(Of TextBox)(f, "txtGuestName").Text)
        End Using
    End Sub

    <Fact>
    Public Sub StartTurnsTheFrontOfficesRequestsIntoKeysUntilStop()
        Assert.True(TestHost.OpenDatabase())
        Dim sGuest As String = "V2 " & Guid.NewGuid.ToString("N")
        Using f As VellaRex.frmMain = OpenMain()
            Dim lv As ListView = Ctl(Of ListView)(f, "lvList")
            ' Each request the interface works adds one list row, so progress is measured against
            ' this count.
            Dim nRows As Integer = lv.Items.Count
            Click(f, "cmdStart")
            ' The request is saved after Start with status CreateKey; the started interface must
            ' pick it up and change it to CreateKeySuccess.
            Dim mCreate As DATA_FOLogKeyCard_CLS = FrontOffice(DATA_FOLogKeyCard_CLS.LockStatus.CreateKey, "201", sGuest)
            Assert.True(WaitFor(Function() lv.Items.Count = nRows + 1))
            Dim mDone As DATA_FOLogKeyCard_CLS = Stored(mCreate.ID, Example.SQLOpen)
            Assert.Equal(DATA_FOLogKeyCard_CLS.LockStatus.CreateKeySuccess, mDone.Parent)
            Assert.True(mDone.CardNo > 0)
            Assert.Equal(sGuest, lv.Items(nRows).SubItems(1).Text)
            Click(f, "cmdRead")
            Assert.Equal("201", Ctl(Of TextBox)(f, "txtRoomNo").Text)
            Assert.Equal(sGuest, Ctl(Of TextBox)(f, "txtGuestName").Text)

            Dim mCheckOut As DATA_FOLogKeyCard_CLS = FrontOffice(DATA_FOLogKeyCard_CLS.LockStatus.CheckOutKey, "201", sGuest)
            Assert.True(WaitFor(Function() lv.Items.Count = nRows + 2))
            Assert.Equal(DATA_FOLogKeyCard_CLS.LockStatus.CheckOutKeySucsess, Stored(mCheckOut.ID, Example.SQLOpen).Parent)

            Click(f, "cmdStop")
            Dim mLater As DATA_FOLogKeyCard_CLS = FrontOffice(DATA_FOLogKeyCard_CLS.LockStatus.CreateKey, "201", sGuest)
            ' The loop pumps messages for the full 2.5 seconds, giving a still-running interface
            ' time to work the request; after Stop its status must stay CreateKey.
            WaitFor(Function() False, 2.5)
            Assert.Equal(DATA_FOLogKeyCard_CLS.LockStatus.CreateKey, Stored(mLater.ID, Example.SQLOpen).Parent)
            ' The unworked request is deleted so it does not remain in the log as a pending
            ' CreateKey row.
            mLater.Delete()
        End Using
    End Sub

    ' A request the front office left while the interface was closed is worked after Start.
    <Fact>
    Public Sub ARequestLeftBeforeStartUpIsWorkedAfterStart()
        Assert.True(TestHost.OpenDatabase())
        Dim mEarly As DATA_FOLogKeyCard_CLS = FrontOffice(DATA_FOLogKeyCard_CLS.LockStatus.CreateKey, "202", "V2 " & Guid.NewGuid.ToString("N"))
        Using f As VellaRex.frmMain = OpenMain()
            Click(f, "cmdStart")
            ' Stored reloads the row on each poll, because the status is changed by the form and
            ' not in mEarly.
            Assert.True(WaitFor(Function() Stored(mEarly.ID, Example.SQLOpen).Parent = DATA_FOLogKeyCard_CLS.LockStatus.CreateKeySuccess))
            Assert.True(Stored(mEarly.ID, Example.SQLOpen).CardNo > 0)
            Click(f, "cmdStop")
        End Using
    End Sub

    <Fact>
    Public Sub StopAsksThenExitEndsTheInterface()
        ' No Using here, because the form is expected to dispose of itself when the exit question
        ' is answered Yes.
        Dim f As VellaRex.frmMain = OpenMain()
        Dim cn As SqlClient.SqlConnection = f.SQLOpen
        ' The question box is answered No, so the form stays and its connection stays open.
        Using d As New Dialogs(Sub(m) m.DialogResult = DialogResult.No)
            Click(f, "cmdVisible")
            Assert.Equal(1, d.Seen.Count)
        End Using
        Assert.False(f.IsDisposed)
        Assert.Equal(ConnectionState.Open, cn.State)

        ' The tray menu: Open Interface shows the form; Exit Interface goes through the same question.
        f.Hide()
        TrayItem(f, "OpenInterfaceToolStripMenuItem").PerformClick()
        Assert.True(f.Visible)
        ' Answering Yes disposes the form and closes the connection captured before.
        Using d As New Dialogs(Sub(m) m.DialogResult = DialogResult.Yes)
            TrayItem(f, "ExitInterfaceToolStripMenuItem").PerformClick()
            Assert.Equal(1, d.Seen.Count)
        End Using
        Assert.True(f.IsDisposed)
        Assert.Equal(ConnectionState.Closed, cn.State)
    End Sub
End Class
