''' <summary>
''' The guest search of BFOColGuest.SearchGuest1: finds guests by name, phone, passport or e-mail,
''' lists them, and closes with OK once one is chosen.
''' </summary>
Friend Class frmSearchGuest
    Private mvarColGuest As BFOColGuest

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>The collection the guests found are loaded into; each row's Tag is its guest.</summary>
    Property ColGuest() As BFOColGuest
        Get
            Return mvarColGuest
        End Get
        Set(ByVal Value As BFOColGuest)
            mvarColGuest = Value
        End Set
    End Property

    ' Searches by the first box filled: the name (last, first or both), the phone, the passport,
    ' the e-mail.
    Private Sub cmdSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSearch.Click
        Dim sGuestName As String = txtGuestName.Text.Trim
        Dim sFistName As String = txtFistName.Text.Trim
        mvarColGuest.RemoveAll()
        lvGuest.Items.Clear()
        If sGuestName <> "" And sFistName <> "" Then
            mvarColGuest.LoadLikeName(sGuestName, sFistName)
        ElseIf sGuestName <> "" Then
            mvarColGuest.LoadLikeGuestName(sGuestName)
        ElseIf sFistName <> "" Then
            mvarColGuest.LoadLikeFirstName(sFistName)
        ElseIf txtPhone.Text.Trim <> "" Then
            mvarColGuest.LoadLikePhone(txtPhone.Text.Trim)
        ElseIf txtPassport.Text.Trim <> "" Then
            mvarColGuest.LoadLikePassport(txtPassport.Text.Trim)
        ElseIf txtEmail.Text.Trim <> "" Then
            mvarColGuest.LoadLikeEmail(txtEmail.Text.Trim)
        Else
            MessageBox.Show("Nhập họ tên, điện thoại, hộ chiếu hoặc e-mail của khách.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        mvarColGuest.ShowToListView(lvGuest)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        If lvGuest.SelectedItems.Count = 0 Then
            MessageBox.Show("Chọn một khách trong danh sách.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
