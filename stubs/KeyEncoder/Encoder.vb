' Stand-in for the hotel key-card encoder on a serial (COM) port that VellaRex drives (no device here).
' A plain API, only what VellaRex calls: open the encoder on a port, write a key (lock, guest, arrival,
' departure) onto the card lying on it and give the card's number, read the card back, erase it.
' The card written stays on the encoder, so it can be read back and erased.
Public Class Encoder
    ' Card numbers count up across every encoder of the process, as serial numbers would.
    Private Shared mvarLastCardNo As Integer
    ' The port it is open on, 0 while closed.
    Private mvarComPort As Integer
    Private mvarHasCard As Boolean
    Private mvarLock As String = ""
    Private mvarGuestName As String = ""
    Private mvarArrival As Date
    Private mvarDeparture As Date

    ' Opens the encoder on COM port number ComPort (1 to 255); False for any other number.
    Public Function Open(ByVal ComPort As Integer) As Boolean
        If ComPort < 1 Or ComPort > 255 Then Return False
        mvarComPort = ComPort
        Return True
    End Function

    Public Sub Close()
        mvarComPort = 0
    End Sub

    ' Writes the key onto the card (any key it held is replaced) and returns the card's number.
    Public Function WriteKey(ByVal Lock As String, ByVal GuestName As String, ByVal Arrival As Date, ByVal Departure As Date) As Integer
        CheckOpen()
        mvarLastCardNo += 1
        mvarLock = Lock
        mvarGuestName = GuestName
        mvarArrival = Arrival
        mvarDeparture = Departure
        mvarHasCard = True
        Return mvarLastCardNo
    End Function

    ' Reads the key on the card; False when the card holds none (blank or erased).
    Public Function ReadKey(ByRef Lock As String, ByRef GuestName As String, ByRef Arrival As Date, ByRef Departure As Date) As Boolean
        CheckOpen()
        If Not mvarHasCard Then Return False
        Lock = mvarLock
        GuestName = mvarGuestName
        Arrival = mvarArrival
        Departure = mvarDeparture
        Return True
    End Function

    ' Erases the key on the card.
    Public Sub EraseKey()
        CheckOpen()
        mvarHasCard = False
        mvarLock = ""
        mvarGuestName = ""
    End Sub

    Private Sub CheckOpen()
        If mvarComPort = 0 Then Throw New InvalidOperationException("The key-card encoder is not open.")
    End Sub
End Class
