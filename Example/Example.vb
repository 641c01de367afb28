Imports System.Data.SqlClient

''' <summary>
''' The example host of the library parts: it does what the host program does for them (reads
''' SOLVIZA05.INI beside it, opens the SQL Server connection, sets the IO method, logs the user
''' in) and then opens the job its command line names.
''' </summary>
Public Module Example
    Public SQLOpen As SqlConnection
    Public mUser As PRINOVO.BSNguoiDung

    Public Function OpenDatabase() As Boolean
        Dim mHotelINI As New SyviVex.BLHotelINI
        If Not mHotelINI.Load() Then
            MessageBox.Show("SOLVIZA05.INI không đọc được!", "Example", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Dim csb As New SqlConnectionStringBuilder
        csb.DataSource = mHotelINI.ServerName
        csb.InitialCatalog = mHotelINI.DatabaseName
        csb.UserID = mHotelINI.DEF_UserName
        csb.Password = mHotelINI.DEF_PassWord
        SQLOpen = New SqlConnection(csb.ConnectionString)
        SQLOpen.Open()
        Return True
    End Function

    ' Logs the user in through the log-in dialog; the user is then mUser.
    Public Function LogIn() As Boolean
        mUser = New PRINOVO.BSNguoiDung
        mUser.DBWork = SQLOpen
        mUser.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHEntity
        Return mUser.LogIn()
    End Function

    Public Sub Main(ByVal args() As String)
        Application.EnableVisualStyles()
        Try
            If Not OpenDatabase() Then Exit Sub
            If Not LogIn() Then
                Console.WriteLine("Not logged in.")
                Exit Sub
            End If
            Dim sJob As String = IIf(args.Length > 0, args(0), "login")
            Select Case LCase(sJob)
                Case "login"
                    Console.WriteLine("Logged in: " & mUser.UserName)
                    MessageBox.Show("Đã đăng nhập: " & mUser.UserName, "Example", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("Không có việc: " & sJob, "Example", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Example", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Module
