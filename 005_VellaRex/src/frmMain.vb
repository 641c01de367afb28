Imports System.Data.OleDb

Public Class frmMain
    Dim mHotelINI As SyviVex.BLHotelINI
    Dim mDatabaseName As String
    Dim mSeverName As String
    Public SQLOpen As SqlClient.SqlConnection
    Public Const KEY_CRYT As String = "G56Q7"
    Public mColAllPhongLock As BLData60.BLColMaTenParent
    Private mAp As Integer
    Private mTmpRemoveLockStringValue As String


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

    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub
    'So sanh dm voi so cu va cho len listview
    Private Function tSoSanhDMVoiDMCu() As Boolean


    End Function
    'Ham giai ma chuoi DM da ma hoa
    Public Function Decrypting(ByRef Value As String) As Boolean


    End Function
    'Ham ma  hoa chuoi
    Public Function Encrypting(ByRef Value As String) As Boolean


    End Function
    'Kiểm tra xem kết nối đến database
    Public Function OpenDatabase(ByRef DatabaseName As String, ByRef ServeName As String) As Boolean

    End Function

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Runs on every close of the form, both from the close box and from code that calls Close.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub cmdCreateKey_Click()

    End Sub

    Private Sub DuyetQua14NgayTiep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Function LoadState() As Object
    End Function

    Private Function VietHoa(ByRef InPutStr As String) As String
    End Function

    Private Function KiemTraHanhKhach(ByVal ArrivalKH As String, ByVal RoomNo As String, ByVal TimeDepart As Date, ByVal TimeArr As Date) As Boolean
    End Function

    Private Sub cmdCheckOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OpenInterfaceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ExitInterfaceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Function CompareStrings(ByVal FirstValue As String, ByVal SecondValue As String) As Boolean
    End Function

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Function CheckReader() As Boolean
    End Function

    Private Function ReadDesFire() As Boolean
    End Function

    Private Sub lvList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.Click

    End Sub

    ''' <summary>
    ''' Handles the form's own Load, so it runs once, before the form is first shown.
    ''' </summary>
    Private Sub Interface_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub MTS_StartTransaction(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

End Class
