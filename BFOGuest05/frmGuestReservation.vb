''' <summary>
''' The edit dialog of BFOGuestReservation.Show. The object binds its controls by name
''' (SetControlToObject) and answers their events itself; the controls are Public for that.
''' </summary>
Friend Class frmGuestReservation
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
