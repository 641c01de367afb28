Imports Xunit

' The example's log in, through PRINOVO.BSNguoiDung.LogIn and its dialog, over the SQL Server
' stand-in; the administrator the database seeds is admin / admin.
Public Class LogInTests
    <Fact>
    Public Sub TheRightPasswordLogsTheUserIn()
        Assert.True(TestHost.OpenDatabase())
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtUserName", "admin"), Dialogs.Type("txtPassword", "admin"), Dialogs.Click("cmdOK")))
            Assert.True(Example.LogIn())
        End Using
        Assert.Equal("admin", Example.mUser.UserName)
        Assert.Equal(1, Example.mUser.ID)
    End Sub

    ' An unknown user and a wrong password are refused, each showing the dialog again; the entry
    ' typed there is checked the same way.
    <Fact>
    Public Sub AWrongEntryIsRefusedAndTheNextTryIsChecked()
        Assert.True(TestHost.OpenDatabase())
        Using d As New Dialogs(Dialogs.Both(Dialogs.Type("txtUserName", "nobody"), Dialogs.Type("txtPassword", "admin"), Dialogs.Click("cmdOK")), Dialogs.Close, _
                               Dialogs.Both(Dialogs.Type("txtUserName", "admin"), Dialogs.Type("txtPassword", "nimda"), Dialogs.Click("cmdOK")), Dialogs.Close, _
                               Dialogs.Both(Dialogs.Type("txtPassword", "admin"), Dialogs.Click("cmdOK")))
            Assert.True(Example.LogIn())
            Assert.Equal(New String() {"Đăng nhập", "LogIn", "Đăng nhập", "LogIn", "Đăng nhập"}, d.Seen.ToArray)
        End Using
        Assert.Equal(1, Example.mUser.ID)
    End Sub
End Class
