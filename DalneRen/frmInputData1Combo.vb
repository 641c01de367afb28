''' <summary>A dialog that picks one item of a combo box the caller fills (e.g. a group).</summary>
Friend Class frmInputData1Combo
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>Selects the first item; OK needs a selected item.</summary>
    Public Sub PrepareData()
        If cboCombo1.Items.Count > 0 Then cboCombo1.SelectedIndex = 0
        cmdOK.Enabled = cboCombo1.SelectedItem IsNot Nothing
    End Sub

    Private Sub cboCombo1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboCombo1.SelectedIndexChanged
        cmdOK.Enabled = cboCombo1.SelectedItem IsNot Nothing
    End Sub
End Class
