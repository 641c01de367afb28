''' <summary>The log-in dialog BSNguoiDung.LogIn shows: user name, password, OK, Cancel.</summary>
Public Class frmLog_In
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
