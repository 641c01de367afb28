''' <summary>The input dialog of BLColMaTenParent.InputData: code, name and note of a new row.</summary>
Friend Class frmMaTenParent
    Public Sub New()
        InitializeComponent()
    End Sub

    ' A row needs a code and a name.
    Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtMa.TextChanged, txtTen.TextChanged
        cmdOK.Enabled = txtMa.Text.Trim <> "" AndAlso txtTen.Text.Trim <> ""
    End Sub

    Private Sub frmMaTenParent_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        txtMa.Select()
    End Sub
End Class
