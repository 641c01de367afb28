' Represents one rate code record (its code, name, note, four discount rates, validity dates,
' market and two user references with timestamps) and loads it from SQL Server through stored
' procedures whose names start with TableName. Load looks the record up by ID and LoadByMa looks
' it up by code; both pass the reader to GetObject, which copies the columns into fields, closes
' the reader and then loads the two users and the market over the same connection. Errors are
' shown in a message box and reported through a False return instead of being thrown.
' DeleteByParent removes rows by parent ID over either the SQL Server or the OleDb connection. A
' shared counter gives each instance a sequence number.
Imports BLData60
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class BFORateCode_A : Inherits BNHBaseDataClass
    ''' <summary>
    ''' Shared by all instances; each constructor increments it and copies the result into
    ''' mvarCountMe.
    ''' </summary>
    Private Shared mvarCount As Integer
    Private mvarCountMe As Integer
    ''' <summary>
    ''' Returns this instance's creation order: the first object built in the process reports 1 and
    ''' the third reports 3.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property

    Private mvarIsSpyAction As Boolean = True
    Public Property IsSpyAction() As Boolean
        Get
            IsSpyAction = mvarIsSpyAction
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSpyAction = Value
        End Set
    End Property
#Region "Members"
    Private mvarID As Integer
    Private mvarParrent As Integer
    Private mvarMa As String = ""
    Private mvarTen As String = ""
    Private mvarGhiChu As String = ""
    Private mvarDiscountFB, mvarDiscountLaundry As Double
    Private mvarDiscountOther, mvarDiscountMinibar As Double
    Private mvarNguoiDung As New PRINOVO.BSNguoiDung
    Private mvarCapDo As Integer
    ''' <summary>
    ''' Dates start at BNH_MIN_DATE, the same value GetObject writes for a null column, so comparing
    ''' against it tells an unset date apart from a real one.
    ''' </summary>
    Private mvarTGTN As Date = BNH_MIN_DATE
    Private mvarNguoiDung2 As New PRINOVO.BSNguoiDung
    Private mvarTGTN2 As Date = BNH_MIN_DATE
    '------------------------------------------------
    Private mvarDateFrom As Date = BNH_MIN_DATE
    Private mvarDateTo As Date = BNH_MIN_DATE
    ''' <summary>
    ''' Bound to the reservation market table; GetObject sets only its ID and relies on its Load to
    ''' fill in the rest.
    ''' </summary>
    Private mvarMarket As BLMaTenParent = New BLMaTenParent(TABLE_ReserMarket)
#End Region

#Region "Properties"
    Public Property Market() As BLMaTenParent
        Get
            Market = mvarMarket
        End Get
        Set(ByVal Value As BLMaTenParent)
            mvarMarket = Value
        End Set
    End Property

    Public Property DateTo() As Date
        Get
            DateTo = mvarDateTo
        End Get
        Set(ByVal Value As Date)
            mvarDateTo = Value
        End Set
    End Property

    Public Property DateFrom() As Date
        Get
            DateFrom = mvarDateFrom
        End Get
        Set(ByVal Value As Date)
            mvarDateFrom = Value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property Parrent() As Integer
        Get
            Parrent = mvarParrent
        End Get
        Set(ByVal Value As Integer)
            mvarParrent = Value
        End Set
    End Property

    Public Property Ma() As String
        Get
            Ma = mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property

    Public Property Ten() As String
        Get
            Ten = mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property

    Public Property GhiChu() As String
        Get
            GhiChu = mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property

    Public Property DiscountFB() As Double
        Get
            DiscountFB = mvarDiscountFB
        End Get
        Set(ByVal Value As Double)
            mvarDiscountFB = Value
        End Set
    End Property

    Public Property DiscountLaundry() As Double
        Get
            DiscountLaundry = mvarDiscountLaundry
        End Get
        Set(ByVal Value As Double)
            mvarDiscountLaundry = Value
        End Set
    End Property

    Public Property DiscountOther() As Double
        Get
            DiscountOther = mvarDiscountOther
        End Get
        Set(ByVal Value As Double)
            mvarDiscountOther = Value
        End Set
    End Property

    Public Property DiscountMinibar() As Double
        Get
            DiscountMinibar = mvarDiscountMinibar
        End Get
        Set(ByVal Value As Double)
            mvarDiscountMinibar = Value
        End Set
    End Property

    Public Property NguoiDung() As PRINOVO.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As PRINOVO.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property

    Public Property CapDo() As Integer
        Get
            CapDo = mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property

    Public Property TGTN() As Date
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property

    Public Property NguoiDung2() As PRINOVO.BSNguoiDung
        Get
            NguoiDung2 = mvarNguoiDung2
        End Get
        Set(ByVal Value As PRINOVO.BSNguoiDung)
            mvarNguoiDung2 = Value
        End Set
    End Property

    Public Property TGTN2() As Date
        Get
            TGTN2 = mvarTGTN2
        End Get
        Set(ByVal Value As Date)
            mvarTGTN2 = Value
        End Set
    End Property
    '----------------------------------------------------------
    Private mvarRateCodeDetails As Object = New Object
    Public Property RateCodeDetails() As Object
        Get
            RateCodeDetails = mvarRateCodeDetails
        End Get
        Set(ByVal Value As Object)
            mvarRateCodeDetails = Value
        End Set
    End Property
    Private mvarTableNameRateCodeDetails As String
    Public Property TableNameRateCodeDetails() As String
        Get
            TableNameRateCodeDetails = mvarTableNameRateCodeDetails
        End Get
        Set(ByVal Value As String)
            mvarTableNameRateCodeDetails = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Reads at most one row and takes columns by position, 0 through 16, so the stored procedure's
    ''' select list must keep this order. On an exception it shows the message and returns the
    ''' default, False.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            ' When no row comes back, every field keeps its previous value, and the related
            ' objects below are still loaded with the IDs they already hold.
            If (myReader.Read()) Then
                ' IIf evaluates both branches, so GetValue runs even for a null column. The check
                ' only chooses which value is assigned, and the assignment depends on implicit
                ' conversion to the field's type.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParrent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarMa = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarTen = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarGhiChu = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarDiscountFB = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarDiscountLaundry = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarDiscountOther = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarDiscountMinibar = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                '------------------------------------
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarCapDo = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarTGTN = IIf(myReader.IsDBNull(11), BNH_MIN_DATE, myReader.GetValue(11))

                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarTGTN2 = IIf(myReader.IsDBNull(13), BNH_MIN_DATE, myReader.GetValue(13))
                mvarDateFrom = IIf(myReader.IsDBNull(14), BNH_MIN_DATE, myReader.GetValue(14))
                mvarDateTo = IIf(myReader.IsDBNull(15), BNH_MIN_DATE, myReader.GetValue(15))
                mvarMarket.ID = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
            End If
            ' The reader is closed before the related loads because they send their own commands
            ' on the same connection. A connection with an open reader cannot run another command
            ' unless multiple active result sets are enabled.
            myReader.Close()

            ' Each related object gets this object's connection and IO method before its Load, so
            ' it reads from the same database.
            mvarNguoiDung.DBWork = Me.DBWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung.Load()
            mvarNguoiDung2.DBWork = Me.DBWork
            mvarNguoiDung2.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung2.Load()
            mvarMarket.DBWork = Me.DBWork
            mvarMarket.DataIOMethod = Me.DataIOMethod
            mvarMarket.Load()
            Return True
        Catch ex As Exception
            ' The reader may already be closed when the failure came from one of the related
            ' loads, so it is checked first.
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Load() As Boolean
        Dim myCommand As New SqlCommand
        Try
            Dim myStr As String = TableName & "_Load"
            myCommand.CommandText = myStr
            ' DBWork must already be open, because ExecuteReader throws on a closed connection and
            ' control then passes to the catch.
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader
            myReader = myCommand.ExecuteReader
            ' False is returned when GetObject fails; otherwise True, even when no row matched.
            If Not Me.GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Looks the record up by its code Ma instead of by ID. Unlike Load, it returns False when no
    ''' row matches.
    ''' </summary>
    Public Function LoadByMa() As Boolean
        Dim myCommand As New SqlCommand
        Try
            Dim myStr As String = TableName & "_Load_ByMa"
            myCommand.CommandText = myStr
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader
            myReader = myCommand.ExecuteReader
            ' GetObject is skipped on this path, so the reader has to be closed here.
            If Not myReader.HasRows Then
                myReader.Close()
                Return False
            End If
            If Not GetObject(myReader) Then Return False
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Save() As Boolean
    End Function

    ''' <summary>
    ''' Uses DMUC_FORateCode as the table, so the procedures called become DMUC_FORateCode_Load,
    ''' DMUC_FORateCode_Load_ByMa and DMUC_FORateCode_Delete_ByParent.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        MyBase.TableName = "DMUC_FORateCode"
    End Sub

    Public Sub New(ByVal Table As String)
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        MyBase.TableName = "DMUC_FORateCode"
        ' The Table argument replaces the default set just above. Passing "X" makes Load call
        ' X_Load.
        MyBase.TableName = Table
    End Sub

#Region "Protected"
    ''' <summary>
    ''' Deletes the rows whose parent is mvarParrent by calling TableName &amp; "_Delete_ByParent"
    ''' on the SQL Server connection. On failure it shows the message, falls through and returns the
    ''' default False.
    ''' </summary>
    Public Overloads Function DeleteByParent() As Boolean
        Dim myCommand As New SqlCommand
        ' Parrent 0 returns True without touching the database.
        If mvarParrent = 0 Then Return True
        myCommand = New SqlCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = Me.DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParrent", mvarParrent)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing
    End Function

    ''' <summary>
    ''' Runs the same deletion through OleDb on the ACCWork connection. Passing a Boolean argument
    ''' selects this overload, and a Parrent of 0 again returns True without running the command.
    ''' </summary>
    Public Overloads Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        If mvarParrent = 0 Then Return True
        myCommand = New OleDbCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = Me.ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParrent", mvarParrent)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Sets the failure result explicitly here, where the other overload relies on the
            ' default.
            DeleteByParent = False
        End Try
        myCommand = Nothing
    End Function

#End Region
    ''' <summary>
    ''' Shows the record by its name Ten with surrounding spaces removed, so "  Corporate " becomes
    ''' "Corporate".
    ''' </summary>
    Public Overrides Function ToString() As String
        ToString = ""
        ToString = mvarTen
        ToString = ToString.Trim
    End Function

End Class
