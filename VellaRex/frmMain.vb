Imports System.Data.OleDb

Public Class frmMain
    ''' <summary>
    ''' Settings read once in Interface_Load: the server and database names and the SQL login user
    ''' and password that OpenDatabase uses.
    ''' </summary>
    Dim mHotelINI As SyviVex.BLHotelINI
    Dim mDatabaseName As String
    Dim mSeverName As String
    ''' <summary>
    ''' The one connection every log row, the room list and GetMaxID work over. It is Nothing until
    ''' OpenDatabase runs, and cmdEnd_Click closes it.
    ''' </summary>
    Public SQLOpen As SqlClient.SqlConnection
    Public Const KEY_CRYT As String = "G56Q7"
    ''' <summary>
    ''' The rooms of DMUC_FOPhong: Ma is the room number and GhiChu is its lock. TimKhoa maps a room
    ''' to its lock, and ReadDesFire maps a lock back to its room.
    ''' </summary>
    Public mColAllPhongLock As BLData60.BLColMaTenParent
    Private mAp As Integer
    Private mTmpRemoveLockStringValue As String
    ' The key-card encoder on the COM port of txtCOMPort, opened by CheckReader.
    Private mEncoder As New KeyEncoder.Encoder
    ' The ID of the next key-card log row to work: the first request still waiting at start-up, then each new row.
    Private mNextID As Integer


    ''' <summary>
    ''' Asks first. Answering No leaves the interface running and this button enabled.
    ''' </summary>
    Private Sub cmdVisible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVisible.Click
        If MsgBox("Are you a sure stop Interface?", vbYesNo, "Error") = vbNo Then Exit Sub
        ' The button is disabled before cmdEnd_Click runs, so a second click cannot raise Click
        ' again while the stop is under way. cmdEnd_Click receives this button as sender, not
        ' cmdEnd.
        Me.cmdVisible.Enabled = False
        cmdEnd_Click(sender, e)
    End Sub

    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        ' Start goes no further when the encoder cannot be opened. Once it can, the log is polled
        ' every second.
        If Not CheckReader() Then Exit Sub
        Timer1.Interval = 1000
        Timer1.Enabled = True
        ' A disabled Start button is how Timer1_Tick knows the interface is running, so this line
        ' has to stay in step with cmdStop_Click.
        cmdStart.Enabled = False
    End Sub
    'So sanh dm voi so cu va cho len listview
    Private Function tSoSanhDMVoiDMCu() As Boolean


    End Function
    'Ham giai ma chuoi DM da ma hoa
    Public Function Decrypting(ByRef Value As String) As Boolean
        Return PRINOVO.BSSubFunction.Decrypting(Value)
    End Function
    'Ham ma  hoa chuoi
    Public Function Encrypting(ByRef Value As String) As Boolean
        Return PRINOVO.BSSubFunction.Encrypting(Value)
    End Function
    'Kiểm tra xem kết nối đến database
    Public Function OpenDatabase(ByRef DatabaseName As String, ByRef ServeName As String) As Boolean
        ' SQL Server authentication with the INI user and password. When building or opening the
        ' connection throws, the message is shown and the function keeps its default value, False.
        Try
            Dim csb As New SqlClient.SqlConnectionStringBuilder
            csb.DataSource = ServeName
            csb.InitialCatalog = DatabaseName
            csb.UserID = mHotelINI.DEF_UserName
            csb.Password = mHotelINI.DEF_PassWord
            SQLOpen = New SqlClient.SqlConnection(csb.ConnectionString)
            SQLOpen.Open()
            OpenDatabase = True
        Catch ex As Exception
            MessageBox.Show("Can't connect to database " & DatabaseName & " on " & ServeName & ": " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

    End Sub
    ''' <summary>
    ''' Runs on every close of the form, both from the close box and from code that calls Close.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' Checks the fields, opens the encoder, writes the key onto the card on it, and saves a row in
    ''' CreateKeySuccess with the card number the encoder returns.
    ''' </summary>
    Private Sub cmdCreateKey_Click() Handles cmdCreateKey.Click
        Dim mObj As SyviVex.DATA_FOLogKeyCard_CLS
        Try
            ' The departure picker goes in as TimeDepart and the arrival picker as TimeArr; the
            ' order matters because the check compares them.
            If Not KiemTraHanhKhach(txtGuestName.Text.Trim, txtRoomNo.Text.Trim, dtpDep.Value.Date, dtpArr.Value.Date) Then Exit Sub
            If Not CheckReader() Then Exit Sub
            mObj = LogFromFields()
            mObj.CardNo = mEncoder.WriteKey(TimKhoa(mObj.SoPhong), mObj.GuestName, mObj.DateIn, mObj.DateOut)
            SaveAndList(mObj, SyviVex.DATA_FOLogKeyCard_CLS.LockStatus.CreateKeySuccess)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DuyetQua14NgayTiep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
        ' Polling stops before the encoder and connection are closed, so no tick can run on them
        ' after they are gone.
        Timer1.Enabled = False
        mEncoder.Close()
        If SQLOpen IsNot Nothing Then SQLOpen.Close()
        ' The tray icon is hidden before closing, so it does not stay in the notification area
        ' after the form is gone.
        NotifyIcon1.Visible = False
        Me.Close()
    End Sub

    Private Function LoadState() As Object
    End Function

    Private Function VietHoa(ByRef InPutStr As String) As String
    End Function

    ''' <summary>
    ''' The room must have a lock in mColAllPhongLock. The departure must be strictly later than the
    ''' arrival: arrival and departure both on the 5th is rejected, arriving on the 5th and leaving
    ''' on the 6th passes.
    ''' </summary>
    Private Function KiemTraHanhKhach(ByVal ArrivalKH As String, ByVal RoomNo As String, ByVal TimeDepart As Date, ByVal TimeArr As Date) As Boolean
        If TimKhoa(RoomNo) = "" Then
            MessageBox.Show("Room " & RoomNo & " has no lock in the room list.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        If TimeDepart <= TimeArr Then
            MessageBox.Show("The departure must be after the arrival.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        Return True
    End Function

    ' A key-card log row over this form's connection.
    Private Function NewLog() As SyviVex.DATA_FOLogKeyCard_CLS
        ' Each row is a new object bound to SQLOpen, so rows can only be built after OpenDatabase
        ' has succeeded.
        NewLog = New SyviVex.DATA_FOLogKeyCard_CLS
        NewLog.DBWork = SQLOpen
        NewLog.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHEntity
        NewLog.Title = Me.Text
    End Function

    ' A log row of the room, guest and dates in the fields.
    Private Function LogFromFields() As SyviVex.DATA_FOLogKeyCard_CLS
        LogFromFields = NewLog()
        LogFromFields.SoPhong = txtRoomNo.Text.Trim
        LogFromFields.GuestName = txtGuestName.Text.Trim
        LogFromFields.DateIn = dtpArr.Value.Date
        LogFromFields.DateOut = dtpDep.Value.Date
    End Function

    ' Saves the row in the status given and lists it.
    Private Sub SaveAndList(ByVal mObj As SyviVex.DATA_FOLogKeyCard_CLS, ByVal nStatus As SyviVex.DATA_FOLogKeyCard_CLS.LockStatus)
        ' Parent holds the row's lock status. The row is listed only when Save returns True, and
        ' the list is then scrolled to its last item.
        mObj.Parent = nStatus
        If mObj.Save() Then
            SyviVex.DATA_FOLogKeyCard_CLS.ShowToListView(mObj, lvList)
            lvList.EnsureVisible(lvList.Items.Count - 1)
        End If
    End Sub

    'Tim khoa cua phong trong mColAllPhongLock, "" khi khong co
    Private Function TimKhoa(ByVal RoomNo As String) As String
        ' The loop does not stop at a match, so when two rooms share a number the last one's lock
        ' wins. The empty result is what KiemTraHanhKhach reads as "no lock".
        TimKhoa = ""
        For Each mPhong As BLData60.BLMaTenParent In mColAllPhongLock
            If mPhong.Ma = RoomNo Then TimKhoa = mPhong.GhiChu
        Next
    End Function

    Private Sub cmdCheckOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckOut.Click
        Dim mObj As SyviVex.DATA_FOLogKeyCard_CLS
        Try
            ' A selected row takes precedence over the fields. Its Copy() is what gets saved, not
            ' the object tagged on the list item; the fields are validated only when nothing is
            ' selected.
            If lvList.SelectedItems.Count > 0 Then
                mObj = CType(lvList.SelectedItems(0).Tag, SyviVex.DATA_FOLogKeyCard_CLS).Copy()
            Else
                If Not KiemTraHanhKhach(txtGuestName.Text.Trim, txtRoomNo.Text.Trim, dtpDep.Value.Date, dtpArr.Value.Date) Then Exit Sub
                mObj = LogFromFields()
            End If
            If Not CheckReader() Then Exit Sub
            ' Whatever card lies on the encoder is erased; nothing checks that it belongs to the
            ' chosen room.
            mEncoder.EraseKey()
            SaveAndList(mObj, SyviVex.DATA_FOLogKeyCard_CLS.LockStatus.CheckOutKeySucsess)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStop.Click
        Timer1.Enabled = False
        mEncoder.Close()
        ' Enabling Start again also tells Timer1_Tick not to re-enable itself.
        cmdStart.Enabled = True
    End Sub

    Private Sub OpenInterfaceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenInterfaceToolStripMenuItem.Click
        ' Both menu items reuse the handlers of the tray icon and the stop button. Exit therefore
        ' asks for confirmation as well.
        NotifyIcon1_DoubleClick(sender, e)
    End Sub

    Private Sub ExitInterfaceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitInterfaceToolStripMenuItem.Click
        cmdVisible_Click(sender, e)
    End Sub

    Private Function CompareStrings(ByVal FirstValue As String, ByVal SecondValue As String) As Boolean
    End Function

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim nMaxID As Integer
        Dim mObj As SyviVex.DATA_FOLogKeyCard_CLS
        ' Stopped while the rows are worked, so a message shown meanwhile can't start a second pass.
        Timer1.Enabled = False
        Try
            nMaxID = SyviVex.DATA_FOLogKeyCard_CLS.GetMaxID(SQLOpen)
            ' Works IDs from mNextID up to, but not including, GetMaxID's value, the same bound
            ' Interface_Load uses. Example: with mNextID 7 and a value of 10, rows 7, 8 and 9 are
            ' worked.
            Do While mNextID < nMaxID
                mObj = NewLog()
                mObj.ID = mNextID
                ' The ID advances before the row is loaded, so a row that fails to load, fails its
                ' check or throws is not tried again on later ticks.
                mNextID += 1
                ' A missing ID leaves the room empty.
                If mObj.Load() And mObj.SoPhong <> "" Then
                    Select Case mObj.Parent
                        Case SyviVex.DATA_FOLogKeyCard_CLS.LockStatus.CreateKey
                            ' The departure goes in first to match KiemTraHanhKhach's order. A
                            ' request that fails the check stays in CreateKey and is passed over.
                            If KiemTraHanhKhach(mObj.GuestName, mObj.SoPhong, mObj.DateOut, mObj.DateIn) Then
                                mObj.CardNo = mEncoder.WriteKey(TimKhoa(mObj.SoPhong), mObj.GuestName, mObj.DateIn, mObj.DateOut)
                                SaveAndList(mObj, SyviVex.DATA_FOLogKeyCard_CLS.LockStatus.CreateKeySuccess)
                            End If
                        ' A checkout request erases the card on the encoder without reading it
                        ' first. Rows in any other status are skipped.
                        Case SyviVex.DATA_FOLogKeyCard_CLS.LockStatus.CheckOutKey
                            mEncoder.EraseKey()
                            SaveAndList(mObj, SyviVex.DATA_FOLogKeyCard_CLS.LockStatus.CheckOutKeySucsess)
                    End Select
                End If
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Runs on while the interface is started (Stop enables Start again).
        If Not cmdStart.Enabled Then Timer1.Enabled = True
    End Sub

    Private Sub cmdRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRead.Click
        ' The card is read only when the encoder opens.
        If CheckReader() Then ReadDesFire()
    End Sub

    Private Function CheckReader() As Boolean
        Try
            ' Val reads only leading digits, so text such as "COM3" gives 0.
            CheckReader = mEncoder.Open(Val(txtCOMPort.Text))
            If Not CheckReader Then MessageBox.Show("No card encoder on COM port " & txtCOMPort.Text & ".", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Function ReadDesFire() As Boolean
        Dim sLock As String = "", sGuestName As String = ""
        Dim dArr As Date, dDep As Date
        Try
            If Not mEncoder.ReadKey(sLock, sGuestName, dArr, dDep) Then
                MessageBox.Show("The card holds no key.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            ' Cleared first, so the room stays empty when no room has the card's lock; when
            ' several rooms do, the last match wins.
            txtRoomNo.Text = ""
            For Each mPhong As BLData60.BLMaTenParent In mColAllPhongLock
                If mPhong.GhiChu = sLock Then txtRoomNo.Text = mPhong.Ma
            Next
            txtGuestName.Text = sGuestName
            ' A date outside the picker's MinDate to MaxDate range throws here and is reported by
            ' the Catch; the fields set before that keep their new values.
            dtpArr.Value = dArr
            dtpDep.Value = dDep
            ReadDesFire = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub lvList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvList.Click
        Dim mObj As SyviVex.DATA_FOLogKeyCard_CLS
        Try
            If lvList.SelectedItems.Count = 0 Then Exit Sub
            ' The Tag is taken as the log row, the same way cmdCheckOut_Click casts it.
            mObj = lvList.SelectedItems(0).Tag
            txtRoomNo.Text = mObj.SoPhong
            txtGuestName.Text = mObj.GuestName
            dtpArr.Value = mObj.DateIn
            dtpDep.Value = mObj.DateOut
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.Click

    End Sub

    ''' <summary>
    ''' Handles the form's own Load, so it runs once, before the form is first shown.
    ''' </summary>
    Private Sub Interface_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim mObj As SyviVex.DATA_FOLogKeyCard_CLS, nWaiting As Integer, nMaxID As Integer
        Try
            mHotelINI = New SyviVex.BLHotelINI
            ' The room list needs the connection, so if OpenDatabase fails Load exits after the
            ' columns are added. mNextID then stays 0.
            mHotelINI.Load()
            mSeverName = mHotelINI.ServerName
            mDatabaseName = mHotelINI.DatabaseName
            txtServer.Text = mSeverName
            txtDatabase.Text = mDatabaseName
            ' The six columns DATA_FOLogKeyCard_CLS.ShowToListView fills.
            lvList.Columns.Add("Room No", 60)
            lvList.Columns.Add("Guest Name", 110)
            lvList.Columns.Add("Arrive", 70)
            lvList.Columns.Add("Depart", 70)
            lvList.Columns.Add("User", 50)
            lvList.Columns.Add("Time", 130)
            mColAllPhongLock = New BLData60.BLColMaTenParent("DMUC_FOPhong")
            mColAllPhongLock.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHEntity
            mColAllPhongLock.Title = Me.Text
            If Not OpenDatabase(mDatabaseName, mSeverName) Then Exit Sub
            ' The room collection must be given SQLOpen before LoadAll reads the rooms.
            mColAllPhongLock.DBWork = SQLOpen
            mColAllPhongLock.LoadAll()
            ' The log so far; Timer1_Tick takes the rows from mNextID on, the first request still waiting.
            nMaxID = SyviVex.DATA_FOLogKeyCard_CLS.GetMaxID(SQLOpen)
            ' nWaiting starting at nMaxID means "nothing waiting". Only the first row found in
            ' CreateKey or CheckOutKey lowers it. Example: rows 1 to 5, a value of 6 and row 3 in
            ' CreateKey give mNextID 3. With no request waiting, mNextID becomes 6.
            nWaiting = nMaxID
            For nID As Integer = 1 To nMaxID - 1
                mObj = NewLog()
                mObj.ID = nID
                If mObj.Load() And mObj.SoPhong <> "" Then
                    SyviVex.DATA_FOLogKeyCard_CLS.ShowToListView(mObj, lvList)
                    If nWaiting = nMaxID And (mObj.Parent = SyviVex.DATA_FOLogKeyCard_CLS.LockStatus.CreateKey Or mObj.Parent = SyviVex.DATA_FOLogKeyCard_CLS.LockStatus.CheckOutKey) Then nWaiting = nID
                End If
            Next
            mNextID = nWaiting
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        ' Brings the form back from the tray to normal size and to the front.
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        Me.Activate()
    End Sub

    Private Sub MTS_StartTransaction(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

End Class
