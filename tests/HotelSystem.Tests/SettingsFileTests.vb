Imports System.IO
Imports Xunit

' SyviVex.BLHotelINI reads SOLVIZA05.INI from the program's folder and writes it back.
Public Class SettingsFileTests
    <Fact>
    Public Sub LoadsTheValuesAndSavesThemBack()
        Dim sFile As String = Path.Combine(Application.StartupPath, "SOLVIZA05.INI")
        Dim sOld As String = Nothing
        If File.Exists(sFile) Then sOld = File.ReadAllText(sFile)
        Try
            File.WriteAllText(sFile, "SERVER_NAME = SRV01 " & vbCrLf & "DATABASE_NAME=HotelSystem" & vbCrLf & "A=B=C" & vbCrLf & "DEF_USERNAME=hotel" & vbCrLf)
            Dim ini As New SyviVex.BLHotelINI
            Assert.True(ini.Load())
            Assert.Equal("SRV01", ini.ServerName)
            Assert.Equal("HotelSystem", ini.DatabaseName)
            Assert.Equal("hotel", ini.DEF_UserName)
            Assert.Null(ini.DEF_PassWord)

            ' Save writes back what Load read and what was set, in key order, trimmed; "A=B=C" is dropped.
            ini.DatabaseName = "HotelSystem2"
            File.Delete(sFile)
            Assert.True(ini.Save())
            Assert.Equal("DATABASE_NAME=HotelSystem2|DEF_USERNAME=hotel|SERVER_NAME=SRV01|", _
                         File.ReadAllText(sFile).Replace(vbCrLf, "|").Replace(vbLf, "|"))
        Finally
            If sOld Is Nothing Then File.Delete(sFile) Else File.WriteAllText(sFile, sOld)
        End Try
    End Sub
End Class
