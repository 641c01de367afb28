' Holds one row of the table named by TableName (DATA_CHDiscountComAgent by default). The row
' carries five discount figures, a DayFrom–DayTo range, a date, a FlagType, a note, and links to a
' BL05KhachHang1.BLKhachHang1 and a PRINOVO.BSNguoiDung object. Each Load variant runs a stored
' procedure and passes its reader to a GetObject overload. GetObject copies columns 0 to 16 by
' position into the fields, closes the reader and then loads the two linked objects on the same
' connection. Save, Delete and DeleteByParent each come as a SqlClient version over DBWork and an
' OleDb version over ACCWork, picked by the overloads that take IsAccess. The display methods
' choose a column layout from the target's column count, and the shared LoadLast functions fetch
' single values without needing an instance.
Option Strict Off
Option Explicit On

Public Class BLHDiscountComAgent
Inherits BLData60.BNHBaseDataClass

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '******************* Properties *****************************************
    Private Shared mintCount As Integer
    Dim mvarCountMe As Integer
    ''' <summary>
    ''' Returns this instance's creation sequence number taken from mintCount, not a count of
    ''' records or items.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '---Properties: Report's Name
    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds the range text from the two integer fields, so DayFrom 3 and DayTo 7 give "3 - 7" and
    ''' an object never loaded gives "0 - 0". The 8-column and 9-column list layouts display this
    ''' text.
    ''' </summary>
    Public ReadOnly Property DayShow() As String
        Get
            Return mvarDayFrom & " - " & mvarDayTo
        End Get
    End Property

    Private mvarDayTo As Integer
    Public Property DayTo() As Integer
        Get

            DayTo = mvarDayTo

        End Get
        Set(ByVal Value As Integer)

            mvarDayTo = Value

        End Set
    End Property

    Private mvarDayFrom As Integer
    Public Property DayFrom() As Integer
        Get

            DayFrom = mvarDayFrom

        End Get
        Set(ByVal Value As Integer)

            mvarDayFrom = Value

        End Set
    End Property

    Private mvarID As Integer
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Private mvarParent As Integer
    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property

    ''' <summary>
    ''' Created up front so GetObject can assign .ID and Save can read .ID directly. If Nothing is
    ''' assigned through the setter, those lines fail.
    ''' </summary>
    Private mvarComAgent As New BL05KhachHang1.BLKhachHang1
    Public Property ComAgent() As BL05KhachHang1.BLKhachHang1
        Get
            ComAgent = mvarComAgent
        End Get
        Set(ByVal Value As BL05KhachHang1.BLKhachHang1)
            mvarComAgent = Value
        End Set
    End Property

    ''' <summary>
    ''' 1/1/1900 is also the value GetObject substitutes for a NULL in column 3, so a new object and
    ''' a row whose date is NULL hold the same date.
    ''' </summary>
    Private mvarNgayThang As Date = #1/1/1900#
    Public Property NgayThang() As Date
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property

    Private mvarDiscountFB As Double
    Public Property DiscountFB() As Double
        Get
            DiscountFB = mvarDiscountFB
        End Get
        Set(ByVal Value As Double)
            mvarDiscountFB = Value
        End Set
    End Property

    Private mvarDiscountRoom As Double
    Public Property DiscountRoom() As Double
        Get
            DiscountRoom = mvarDiscountRoom
        End Get
        Set(ByVal Value As Double)
            mvarDiscountRoom = Value
        End Set
    End Property

    Private mvarDiscountMiniBar As Double
    Public Property DiscountMiniBar() As Double
        Get
            DiscountMiniBar = mvarDiscountMiniBar
        End Get
        Set(ByVal Value As Double)
            mvarDiscountMiniBar = Value
        End Set
    End Property

    Private mvarDiscountLaundry As Double
    Public Property DiscountLaundry() As Double
        Get
            DiscountLaundry = mvarDiscountLaundry
        End Get
        Set(ByVal Value As Double)
            mvarDiscountLaundry = Value
        End Set
    End Property

    Private mvarDiscountOtherSerices As Double
    Public Property DiscountOtherSerices() As Double
        Get
            DiscountOtherSerices = mvarDiscountOtherSerices
        End Get
        Set(ByVal Value As Double)
            mvarDiscountOtherSerices = Value
        End Set
    End Property

    Private mvarNguoiDung As New PRINOVO.BSNguoiDung
    Public Property NguoiDung() As PRINOVO.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As PRINOVO.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property

    Private mvarCapDo As Integer
    Public Property CapDo() As Integer
        Get
            CapDo = mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property

    ''' <summary>
    ''' The SqlClient Save passes this field to GetServeDate and binds it only after that call
    ''' returns. The OleDb Save binds it exactly as it is held.
    ''' </summary>
    Private mvarTGTN As Date = #1/1/1900#
    Public Property TGTN() As Date
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property

    ''' <summary>
    ''' Read from column 12 through an implicit Option Strict Off conversion. A NULL there becomes
    ''' 0, which no TypeFlagType member names.
    ''' </summary>
    Private mvarFlagType As TypeFlagType
    Public Property FlagType() As TypeFlagType
        Get
            FlagType = mvarFlagType
        End Get
        Set(ByVal Value As TypeFlagType)
            mvarFlagType = Value
        End Set
    End Property

    Private mvarStatus As Integer
    Public Property Status() As Integer
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As Integer)
            mvarStatus = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, and GetObject also turns a NULL in column 14
    ''' into "". The value is therefore never Nothing unless a caller assigns Nothing.
    ''' </summary>
    Private mvarGhiChu As String = ""
    Public Property GhiChu() As String
        Get
            GhiChu = mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property


    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '***************** Methods ************************************
    '----Show:
    Public Overridable Overloads Function Show(ByRef mCoKhachHang1 As BL05KhachHang1.BLColKhachHang1, Optional ByRef frmCaption As String = "") As Boolean
        ' The dialog edits this object in place. The caller's collection is handed over by
        ' reference along with it.
        Dim frm As New frmDiscountComAgent
        Try
            With frm
                ' A caption that is empty or only spaces keeps the form's own title.
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                ' The object and the collection are assigned before PrepareControls, ShowObject
                ' and SetStatusControls run in that order. The modal ShowDialog then blocks until
                ' the user closes the form.
                .mObject = Me
                .ColKhachHang1 = mCoKhachHang1
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                ' Show is True only when the dialog closes with OK. Cancel or any other result
                ' leaves the default False.
                If (.DialogResult = Windows.Forms.DialogResult.OK) Then
                    Show = True
                End If
                ' A form shown with ShowDialog is not disposed when it closes, so it is released
                ' here explicitly.
                .Dispose()
            End With
            frm = Nothing

        Catch ex As Exception
            ' Any exception while building or showing the form is reported in a message box titled
            ' Title, and the method returns False.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try
    End Function

    ''' <summary>
    ''' OleDb counterpart of the SqlClient GetObject, with the same column order. The IsAccess
    ''' argument only tells the two overloads apart and is not read.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean

        Try
            'Assign values to Properties
            If myReader.Read Then
                ' Only the first row is read. If the reader has no rows, every field keeps its
                ' previous value, yet the method still closes the reader, reloads both linked
                ' objects and returns True. IIf evaluates both branches, but GetValue on a NULL
                ' column returns DBNull.Value rather than throwing, so the default is what gets
                ' assigned.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarComAgent.ID = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarNgayThang = IIf(myReader.IsDBNull(3), #1/1/1900#, myReader.GetValue(3))
                mvarDiscountFB = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarDiscountRoom = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarDiscountMiniBar = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarDiscountLaundry = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarDiscountOtherSerices = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarCapDo = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarTGTN = IIf(myReader.IsDBNull(11), #1/1/1900#, myReader.GetValue(11))
                ' The integer from the column is converted implicitly to TypeFlagType. For
                ' example, 6 becomes Com.
                mvarFlagType = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarStatus = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
                mvarGhiChu = IIf(myReader.IsDBNull(14), "", myReader.GetValue(14))
                mvarDayFrom = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
                mvarDayTo = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
            End If
            ' The reader is closed before the linked objects load because they run their own
            ' commands on the same connection.
            myReader.Close()
            ' Both linked objects receive this object's ACCWork and DataIOMethod and load through
            ' their OleDb path by ID. An ID of 0 from a NULL column is passed on unchanged.
            mvarComAgent.ACCWork = ACCWork
            mvarComAgent.DataIOMethod = DataIOMethod
            mvarComAgent.Load(True)

            mvarNguoiDung.ACCWork = ACCWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load(True)
            ' Reached only when nothing threw. On an exception the message box appears and the
            ' function returns False.
            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' SqlClient version of GetObject. It reads the same 17 columns by ordinal, so the stored
    ''' procedures that feed it must return them in this order.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlClient.SqlDataReader) As Boolean
        Try

            'Assign values to Properties
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarComAgent.ID = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarNgayThang = IIf(myReader.IsDBNull(3), #1/1/1900#, myReader.GetValue(3))
                mvarDiscountFB = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarDiscountRoom = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarDiscountMiniBar = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarDiscountLaundry = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarDiscountOtherSerices = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarCapDo = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarTGTN = IIf(myReader.IsDBNull(11), #1/1/1900#, myReader.GetValue(11))
                mvarFlagType = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarStatus = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
                mvarGhiChu = IIf(myReader.IsDBNull(14), "", myReader.GetValue(14))
                mvarDayFrom = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
                mvarDayTo = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
            End If
            ' A SqlConnection allows one open reader at a time unless multiple active result sets
            ' are enabled. The reader therefore has to be closed before the linked objects' Load
            ' calls reuse DBWork.
            myReader.Close()
            ' Both linked objects share DBWork and DataIOMethod with this object and load through
            ' their parameterless SqlClient Load.
            mvarComAgent.DBWork = DBWork
            mvarComAgent.DataIOMethod = DataIOMethod
            mvarComAgent.Load()

            mvarNguoiDung.DBWork = DBWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load()

            ' True only when no exception was raised, including an empty result.
            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Loads this object by its current ID through the stored procedure named after TableName.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        '----Get properties' values from Database (by mvarID)
        '    Return True or False
        Dim tSQL As String
        Dim myCommand As New SqlClient.SqlCommand

        Try

            ' With the default table this calls DATA_CHDiscountComAgent_Load. An object built with
            ' New(Table) calls the procedure named after that table instead.
            tSQL = TableName & "_Load"
            myCommand.CommandText = tSQL
            myCommand.Connection = DBWork
            ' mvarID must be set before the call. An ID with no matching row leaves the fields
            ' unchanged and still succeeds, because GetObject does not treat an empty reader as an
            ' error.
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure

            ' GetObject closes the reader. When it reports False, Load returns False as well.
            If Not GetObject(myCommand.ExecuteReader()) Then Return False
            myCommand = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Loads the record chosen by customer ID and both day bounds.
    ''' </summary>
    Public Function LoadByComAgentAndDay(ByVal nIDComAgent As Integer, ByVal dDayFrom As Integer, ByVal dDayTo As Integer) As Boolean
        Dim tSQL As String
        Dim myCommand As New SqlClient.SqlCommand

        Try


            ' The procedure name is fixed here rather than built from TableName, so it ignores a
            ' table passed to New(Table).
            tSQL = "DATA_CHDiscountComAgent_Load_ByComAgentAndDay"
            myCommand.CommandText = tSQL
            myCommand.Connection = DBWork
            ' The procedure determines which row comes back. GetObject keeps only the first row.
            myCommand.Parameters.AddWithValue("@mvarComAgent", nIDComAgent)
            myCommand.Parameters.AddWithValue("@mvarDayFrom", dDayFrom)
            myCommand.Parameters.AddWithValue("@mvarDayTo", dDayTo)
            myCommand.CommandType = CommandType.StoredProcedure

            If Not GetObject(myCommand.ExecuteReader()) Then Return False
            myCommand = Nothing
            LoadByComAgentAndDay = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Loads by customer ID and a single day value. The procedure determines how dDay is matched
    ''' against a stored range.
    ''' </summary>
    Public Function LoadByComAgentAndDayTrongKhoang(ByVal nIDComAgent As Integer, ByVal dDay As Integer) As Boolean

        Dim tSQL As String
        Dim myCommand As New SqlClient.SqlCommand

        Try


            ' This is a fixed procedure name, as in LoadByComAgentAndDay.
            tSQL = "DATA_CHDiscountComAgent_Load_ByComAgentAndDayTrongKhoang"
            myCommand.CommandText = tSQL
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarComAgent", nIDComAgent)
            myCommand.Parameters.AddWithValue("@mvarDay", dDay)
            myCommand.CommandType = CommandType.StoredProcedure

            If Not GetObject(myCommand.ExecuteReader()) Then Return False
            myCommand = Nothing
            LoadByComAgentAndDayTrongKhoang = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    'Truyen vao ngay ap dung
    Public Function LoadByComAgentAndDayTrongKhoang(ByVal nIDComAgent As Integer, ByVal dDay As Integer, ByRef dDateAplied As Date) As Boolean
        Dim tSQL As String
        Dim myCommand As New SqlClient.SqlCommand

        Try


            ' This version also sends dDateAplied as @mvarNgayApDung. It is declared ByRef, but
            ' only its value is read here.
            tSQL = "DATA_CHDiscountComAgent_Load_ByComAgentAndDayTrongKhoang_NgayApDung"
            myCommand.CommandText = tSQL
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarComAgent", nIDComAgent)
            myCommand.Parameters.AddWithValue("@mvarDay", dDay)
            myCommand.Parameters.AddWithValue("@mvarNgayApDung", dDateAplied)
            myCommand.CommandType = CommandType.StoredProcedure

            If Not GetObject(myCommand.ExecuteReader()) Then Return False
            myCommand = Nothing
            LoadByComAgentAndDayTrongKhoang = True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByComAgentAndDayTrongKhoang_ReturnNgayCuoi(ByVal nIDComAgent As Integer, ByVal dDay As Integer, ByRef dDateAplied As Date) As Boolean

        Try
            Dim mColDiscount As BLHColDiscountComAgent = New BLHColDiscountComAgent()

            LoadByComAgentAndDayTrongKhoang_ReturnNgayCuoi = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        '----Get properties' values from Database (by mvarID)
        '    Return True or False
        Dim tSQL As String
        Dim myCommand As New OleDb.OleDbCommand

        Try

            tSQL = TableName & "_Load"
            myCommand.CommandText = tSQL
            myCommand.Connection = ACCWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure

            ' The reader is passed to the OleDb GetObject, which closes it and loads the linked
            ' objects through ACCWork.
            GetObject(myCommand.ExecuteReader(), True)
            myCommand = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Inserts when mvarID is 0 and updates otherwise, using procedures named TableName &amp;
    ''' "_Insert" or TableName &amp; "_Update" on DBWork.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim mSQLQuery As SqlClient.SqlCommand = New SqlClient.SqlCommand()
        If mvarID = 0 Then
            mSQLQuery.CommandText = TableName & "_Insert"
            ' For an insert, @mvarID is an output parameter. The value 0 goes out, and the
            ' procedure writes the new key back into it.
            mSQLQuery.Parameters.AddWithValue("@mvarID", mvarID)
            mSQLQuery.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            ' For an update, @mvarID identifies the row to change.
            mSQLQuery.Parameters.AddWithValue("@mvarID", mvarID)
            mSQLQuery.CommandText = TableName & "_Update"
        End If
        mSQLQuery.Connection = DBWork
        mSQLQuery.CommandType = CommandType.StoredProcedure
        mSQLQuery.Parameters.AddWithValue("@mvarParent", mvarParent)
        mSQLQuery.Parameters.AddWithValue("@mvarComAgent", mvarComAgent.ID)
        mSQLQuery.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        mSQLQuery.Parameters.AddWithValue("@mvarDiscountFB", mvarDiscountFB)
        mSQLQuery.Parameters.AddWithValue("@mvarDiscountRoom", mvarDiscountRoom)
        mSQLQuery.Parameters.AddWithValue("@mvarDiscountMiniBar", mvarDiscountMiniBar)
        mSQLQuery.Parameters.AddWithValue("@mvarDiscountLaundry", mvarDiscountLaundry)
        mSQLQuery.Parameters.AddWithValue("@mvarDiscountOtherSerices", mvarDiscountOtherSerices)
        mSQLQuery.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        mSQLQuery.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        ' Runs before @mvarTGTN is bound, so the value that call leaves in mvarTGTN is the one
        ' saved.
        Call DalneRen.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
        mSQLQuery.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        mSQLQuery.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        mSQLQuery.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        mSQLQuery.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        mSQLQuery.Parameters.AddWithValue("@mvarDayFrom", mvarDayFrom)
        mSQLQuery.Parameters.AddWithValue("@mvarDayTo", mvarDayTo)
        Try
            'Execute query
            mSQLQuery.ExecuteNonQuery()
            If mvarID = 0 Then
                ' Copies the key returned by the insert procedure. For example, if the new row
                ' gets 57, mvarID becomes 57 and the next Save on this object runs the update
                ' procedure.
                mvarID = mSQLQuery.Parameters("@mvarID").Value
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On failure mvarID keeps its old value, so a failed insert can be retried as another
            ' insert.
            Save = False
        End Try

        mSQLQuery = Nothing
    End Function

    Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim mSQLQuery As OleDb.OleDbCommand = New OleDb.OleDbCommand()
        ' OleDb binds stored procedure parameters by position, not by name. The insert therefore
        ' starts with @mvarParent, while the update puts @mvarID first, and both must match their
        ' procedure's parameter order.
        If mvarID = 0 Then
            mSQLQuery.CommandText = TableName & "_Insert"
        Else
            mSQLQuery.Parameters.AddWithValue("@mvarID", mvarID)
            mSQLQuery.CommandText = TableName & "_Update"
        End If
        mSQLQuery.Connection = ACCWork
        mSQLQuery.CommandType = CommandType.StoredProcedure
        mSQLQuery.Parameters.AddWithValue("@mvarParent", mvarParent)
        mSQLQuery.Parameters.AddWithValue("@mvarComAgent", mvarComAgent.ID)
        mSQLQuery.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        mSQLQuery.Parameters.AddWithValue("@mvarDiscountFB", mvarDiscountFB)
        mSQLQuery.Parameters.AddWithValue("@mvarDiscountRoom", mvarDiscountRoom)
        mSQLQuery.Parameters.AddWithValue("@mvarDiscountMiniBar", mvarDiscountMiniBar)
        mSQLQuery.Parameters.AddWithValue("@mvarDiscountLaundry", mvarDiscountLaundry)
        mSQLQuery.Parameters.AddWithValue("@mvarDiscountOtherSerices", mvarDiscountOtherSerices)
        mSQLQuery.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        mSQLQuery.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        mSQLQuery.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        mSQLQuery.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        mSQLQuery.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        mSQLQuery.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        mSQLQuery.Parameters.AddWithValue("@mvarDayFrom", mvarDayFrom)
        mSQLQuery.Parameters.AddWithValue("@mvarDayTo", mvarDayTo)

        Try
            'Execute query
            mSQLQuery.ExecuteNonQuery()
            If mvarID = 0 Then
                ' The new key is fetched with a second command on the same ACCWork connection.
                ' @@IDENTITY returns the last identity value generated on that connection, so
                ' nothing else may insert on it in between.
                Dim m_SQLQuery As OleDb.OleDbCommand = New OleDb.OleDbCommand()
                m_SQLQuery.Connection = ACCWork
                m_SQLQuery.CommandText = "SELECT @@IDENTITY "
                ' An inner Try reports a failure to read the key with its own message, separately
                ' from a failure of the insert itself.
                Try
                    'Execute query
                    mvarID = m_SQLQuery.ExecuteScalar()
                    m_SQLQuery = Nothing
                Catch ex As Exception
                    m_SQLQuery = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try

        mSQLQuery = Nothing
    End Function


    ''' <summary>
    ''' Each new instance takes the next shared sequence number and defaults to the
    ''' DATA_CHDiscountComAgent table.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mintCount += 1
        mvarCountMe = mintCount
        TableName = "DATA_CHDiscountComAgent"
    End Sub

    Public Sub New(ByVal Table As String)
        MyBase.New()
        mintCount += 1
        mvarCountMe = mintCount
        TableName = "DATA_CHDiscountComAgent"
        ' The default name is set and then replaced at once by Table. Every TableName-based
        ' procedure (_Load, _Insert, _Update, _Delete, _Delete_ByParent) then uses the caller's
        ' table, while the fixed-name procedures do not.
        TableName = Table
    End Sub

    ''' <summary>
    ''' Writes this object into a ListView row. Passing a ListView appends a new item; passing a
    ''' ListViewItem fills that existing item.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Dim lvw As ListView
        Dim itm As ListViewItem
        Dim i, n As Integer
        Try


            ' A ListViewItem's Text already counts as SubItems(0). Adding Columns.Count more
            ' subitems gives one spare, so every index up to Count-1 used below exists.
            If TypeOf Lv Is ListView Then
                lvw = CType(Lv, ListView)
                itm = lvw.Items.Add("")
                n = lvw.Columns.Count
                For i = 1 To n
                    itm.SubItems.Add("")
                Next
            Else
                ' For an item, the owning ListView is taken from the item itself. An item not yet
                ' added to a list view has none, and the column count lookup then fails into the
                ' Catch.
                itm = CType(Lv, ListViewItem)
                lvw = itm.ListView
            End If
            With itm
                ' Tag holds this object so a later selection can be mapped back to it.
                .Tag = Me
                ' The column count selects the layout. With 6 columns the customer name comes
                ' first. With 7 the date comes first. With 8 the day range follows the name. With
                ' 9 the note is added at the end. Any other count leaves the texts blank with only
                ' Tag set.
                Select Case lvw.Columns.Count
                    Case 6
                        .Text = mvarComAgent.Ten
                        ' With Option Strict Off the Double is turned into text under the current
                        ' culture, so a value of 10.5 may display as "10,5" on some systems.
                        .SubItems(1).Text = mvarDiscountRoom
                        .SubItems(2).Text = mvarDiscountFB
                        .SubItems(3).Text = mvarDiscountLaundry
                        .SubItems(4).Text = mvarDiscountMiniBar
                        .SubItems(5).Text = mvarDiscountOtherSerices
                    Case 7
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarComAgent.Ten
                        .SubItems(2).Text = mvarDiscountRoom
                        .SubItems(3).Text = mvarDiscountFB
                        .SubItems(4).Text = mvarDiscountLaundry
                        .SubItems(5).Text = mvarDiscountMiniBar
                        .SubItems(6).Text = mvarDiscountOtherSerices

                    Case 8
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarComAgent.Ten
                        .SubItems(2).Text = DayShow
                        .SubItems(3).Text = mvarDiscountRoom
                        .SubItems(4).Text = mvarDiscountFB
                        .SubItems(5).Text = mvarDiscountLaundry
                        .SubItems(6).Text = mvarDiscountMiniBar
                        .SubItems(7).Text = mvarDiscountOtherSerices

                    Case 9

                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarComAgent.Ten
                        .SubItems(2).Text = DayShow
                        .SubItems(3).Text = mvarDiscountRoom
                        .SubItems(4).Text = mvarDiscountFB
                        .SubItems(5).Text = mvarDiscountLaundry
                        .SubItems(6).Text = mvarDiscountMiniBar
                        .SubItems(7).Text = mvarDiscountOtherSerices
                        .SubItems(8).Text = mvarGhiChu

                End Select

            End With
            itm = Nothing
            lvw = Nothing
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Refreshes the existing item at index nPos with the same layouts as the other overload. A bad
    ''' index throws and is shown in the message box.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim lvw As ListView
        Dim itm As ListViewItem
        Try

            If TypeOf Lv Is ListView Then
                lvw = CType(Lv, ListView)
                ' The item is not created here, so it must already have enough subitems for the
                ' layout chosen below.
                itm = lvw.Items.Item(nPos)
            Else
                itm = CType(Lv, ListViewItem)
                lvw = itm.ListView
            End If
            With itm
                .Tag = Me
                Select Case lvw.Columns.Count
                    ' A one-column list gets only the Tag, with no text change.
                    Case 1

                    Case 6
                        .Text = mvarComAgent.Ten
                        .SubItems(1).Text = mvarDiscountRoom
                        .SubItems(2).Text = mvarDiscountFB
                        .SubItems(3).Text = mvarDiscountLaundry

                        .SubItems(4).Text = mvarDiscountMiniBar
                        .SubItems(5).Text = mvarDiscountOtherSerices



                    Case 7
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarComAgent.Ten
                        .SubItems(2).Text = mvarDiscountRoom
                        .SubItems(3).Text = mvarDiscountFB
                        .SubItems(4).Text = mvarDiscountLaundry
                        .SubItems(5).Text = mvarDiscountMiniBar
                        .SubItems(6).Text = mvarDiscountOtherSerices

                    Case 8
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarComAgent.Ten
                        .SubItems(2).Text = DayShow
                        .SubItems(3).Text = mvarDiscountRoom
                        .SubItems(4).Text = mvarDiscountFB
                        .SubItems(5).Text = mvarDiscountLaundry
                        .SubItems(6).Text = mvarDiscountMiniBar
                        .SubItems(7).Text = mvarDiscountOtherSerices

                    Case 9

                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarComAgent.Ten
                        .SubItems(2).Text = DayShow
                        .SubItems(3).Text = mvarDiscountRoom
                        .SubItems(4).Text = mvarDiscountFB
                        .SubItems(5).Text = mvarDiscountLaundry
                        .SubItems(6).Text = mvarDiscountMiniBar
                        .SubItems(7).Text = mvarDiscountOtherSerices
                        .SubItems(8).Text = mvarGhiChu

                End Select

            End With
            itm = Nothing
            lvw = Nothing
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns a duplicate of this object as a new record. IsSave also stores it immediately,
    ''' through the SqlClient path or, when IsAccess is True, the OleDb path.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BLHDiscountComAgent
        Try
            ' MemberwiseClone is shallow. The copy shares the same BLKhachHang1 and BSNguoiDung
            ' objects, so changing either one through the copy also changes it for the original.
            Copy = CType(Me.MemberwiseClone(), BLHDiscountComAgent)
            mintCount += 1
            Copy.mvarCountMe = mintCount
            ' Setting the ID to 0 makes the copy's Save insert a new row instead of overwriting
            ' the original's row.
            Copy.ID = 0

            If IsSave = True Then
                If IsAccess = False Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch ex As Exception
            ' On an exception the message is shown and Copy returns whatever it held at that
            ' point, or Nothing if the clone itself failed.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Function




    ''' <summary>
    ''' Deletes this row by ID through TableName &amp; "_Delete" on DBWork. An object with ID 0 has
    ''' no row, so it returns True without running a command.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim oSQLQuery As New SqlClient.SqlCommand
        If mvarID = 0 Then
            Delete = True
        Else
            oSQLQuery = New SqlClient.SqlCommand
            oSQLQuery.CommandText = TableName & "_Delete"
            oSQLQuery.Connection = DBWork
            oSQLQuery.CommandType = CommandType.StoredProcedure
            oSQLQuery.Parameters.AddWithValue("@mvarID", mvarID)
            Try
                'Execute query
                oSQLQuery.ExecuteNonQuery()
                ' On an exception nothing assigns the result, so Delete keeps its default of
                ' False.
                Delete = True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            oSQLQuery = Nothing
        End If
    End Function


    ''' <summary>
    ''' OleDb version of Delete on ACCWork. It follows the same ID 0 rule and returns False
    ''' explicitly on failure.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim oSQLQuery As New OleDb.OleDbCommand
        If mvarID = 0 Then
            Delete = True
        Else
            oSQLQuery = New OleDb.OleDbCommand
            oSQLQuery.CommandText = TableName & "_Delete"
            oSQLQuery.Connection = ACCWork
            oSQLQuery.CommandType = CommandType.StoredProcedure
            oSQLQuery.Parameters.AddWithValue("@mvarID", mvarID)
            Try
                'Execute query
                oSQLQuery.ExecuteNonQuery()
                Delete = True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Delete = False
            End Try

            oSQLQuery = Nothing
        End If
    End Function


    ''' <summary>
    ''' Deletes every row that shares this record's Parent through
    ''' "&lt;TableName&gt;_Delete_ByParent". An object with Parent 0 deletes nothing and returns
    ''' True. On failure it returns False.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim oSQLQuery As New SqlClient.SqlCommand
        If mvarParent = 0 Then
            Return True
        Else
            oSQLQuery = New SqlClient.SqlCommand
            ' A single parameter holding the shared Parent value selects every row to remove.
            oSQLQuery.CommandText = TableName & "_Delete_ByParent"
            oSQLQuery.Connection = DBWork
            oSQLQuery.CommandType = CommandType.StoredProcedure
            oSQLQuery.Parameters.AddWithValue("@mvarParent", mvarParent)
            Try
                'Execute query
                oSQLQuery.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            oSQLQuery = Nothing
        End If
    End Function

    ''' <summary>
    ''' Access counterpart of DeleteByParent, with the same guard on mvarParent.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim oSQLQuery As New OleDb.OleDbCommand
        If mvarParent = 0 Then
            Return True
        Else
            oSQLQuery = New OleDb.OleDbCommand
            ' This is the same procedure name as in the SqlClient version; only the connection
            ' differs.
            oSQLQuery.CommandText = TableName & "_Delete_ByParent"
            oSQLQuery.Connection = ACCWork
            oSQLQuery.CommandType = CommandType.StoredProcedure
            oSQLQuery.Parameters.AddWithValue("@mvarParent", mvarParent)
            Try
                'Execute query
                oSQLQuery.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                DeleteByParent = False
            End Try

            oSQLQuery = Nothing
        End If
    End Function
    ''' <summary>
    ''' Appends a new grid row tagged with this object and fills it by cell name. The grid must
    ''' therefore have columns with exactly these names for the chosen layout.
    ''' </summary>
    Public Function ShowToXceedGrid(ByRef grid As Xceed.Grid.GridControl) As Boolean
        Try

            Dim r As Xceed.Grid.DataRow

            With grid
                ' AddNew starts an edit on the new row, and EndEdit below commits it into the
                ' grid.
                r = .DataRows.AddNew
                r.Tag = Me
                ' With 7 columns the row gets the customer code, name and discounts. With 8 the
                ' customer's DiaChiText is added. With 9 NguoiGiaoDich is added as well. With 6
                ' columns, or any other count, the new row is added with no cell values set.
                Select Case .Columns.Count
                    Case 6

                    Case 7
                        r.Cells("Code").Value = mvarComAgent.ID
                        r.Cells("Name").Value = mvarComAgent.Ten
                        r.Cells("Dis. Room").Value = mvarDiscountRoom
                        r.Cells("Dis. FB").Value = mvarDiscountFB
                        r.Cells("Dis. Laundry").Value = mvarDiscountLaundry
                        r.Cells("Dis. MiniBar").Value = mvarDiscountMiniBar
                        r.Cells("Dis. Other").Value = mvarDiscountOtherSerices
                    Case 8
                        r.Cells("Code").Value = mvarComAgent.ID
                        r.Cells("Name").Value = mvarComAgent.Ten
                        r.Cells("Address").Value = mvarComAgent.DiaChiText
                        r.Cells("Dis. Room").Value = mvarDiscountRoom
                        r.Cells("Dis. FB").Value = mvarDiscountFB
                        r.Cells("Dis. Laundry").Value = mvarDiscountLaundry
                        r.Cells("Dis. MiniBar").Value = mvarDiscountMiniBar
                        r.Cells("Dis. Other").Value = mvarDiscountOtherSerices

                    Case 9
                        r.Cells("Code").Value = mvarComAgent.ID
                        r.Cells("Name").Value = mvarComAgent.Ten
                        r.Cells("Address").Value = mvarComAgent.DiaChiText
                        r.Cells("Contact Person").Value = mvarComAgent.NguoiGiaoDich
                        r.Cells("Dis. Room").Value = mvarDiscountRoom
                        r.Cells("Dis. FB").Value = mvarDiscountFB
                        r.Cells("Dis. Laundry").Value = mvarDiscountLaundry
                        r.Cells("Dis. MiniBar").Value = mvarDiscountMiniBar
                        r.Cells("Dis. Other").Value = mvarDiscountOtherSerices
                End Select

                ' Commits the new row's values. Without this call the row would stay in edit mode.
                r.EndEdit()

            End With
            ShowToXceedGrid = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Refills an existing grid row. Here the 6-column layout writes the name and the five
    ''' discounts without the code.
    ''' </summary>
    Public Function ShowToXceedGrid(ByRef mRow As Xceed.Grid.DataRow) As Boolean
        Try

            mRow.Tag = Me
            With mRow.ParentGrid
                ' The layout follows the column count of the grid that owns the row.
                Select Case .Columns.Count
                    Case 6
                        mRow.Cells("Name").Value = mvarComAgent.Ten
                        mRow.Cells("Dis. Room").Value = mvarDiscountRoom
                        mRow.Cells("Dis. FB").Value = mvarDiscountFB
                        mRow.Cells("Dis. Laundry").Value = mvarDiscountLaundry
                        mRow.Cells("Dis. MiniBar").Value = mvarDiscountMiniBar
                        mRow.Cells("Dis. Other").Value = mvarDiscountOtherSerices
                    Case 7
                        mRow.Cells("Code").Value = mvarComAgent.ID
                        mRow.Cells("Name").Value = mvarComAgent.Ten
                        mRow.Cells("Dis. Room").Value = mvarDiscountRoom
                        mRow.Cells("Dis. FB").Value = mvarDiscountFB
                        mRow.Cells("Dis. Laundry").Value = mvarDiscountLaundry
                        mRow.Cells("Dis. MiniBar").Value = mvarDiscountMiniBar
                        mRow.Cells("Dis. Other").Value = mvarDiscountOtherSerices
                    Case 8
                        mRow.Cells("Code").Value = mvarComAgent.ID
                        mRow.Cells("Name").Value = mvarComAgent.Ten
                        mRow.Cells("Address").Value = mvarComAgent.DiaChiText
                        mRow.Cells("Dis. Room").Value = mvarDiscountRoom
                        mRow.Cells("Dis. FB").Value = mvarDiscountFB
                        mRow.Cells("Dis. Laundry").Value = mvarDiscountLaundry
                        mRow.Cells("Dis. MiniBar").Value = mvarDiscountMiniBar
                        mRow.Cells("Dis. Other").Value = mvarDiscountOtherSerices

                    Case 9
                        mRow.Cells("Code").Value = mvarComAgent.ID
                        mRow.Cells("Name").Value = mvarComAgent.Ten
                        mRow.Cells("Address").Value = mvarComAgent.DiaChiText
                        mRow.Cells("Contact Person").Value = mvarComAgent.NguoiGiaoDich
                        mRow.Cells("Dis. Room").Value = mvarDiscountRoom
                        mRow.Cells("Dis. FB").Value = mvarDiscountFB
                        mRow.Cells("Dis. Laundry").Value = mvarDiscountLaundry
                        mRow.Cells("Dis. MiniBar").Value = mvarDiscountMiniBar
                        mRow.Cells("Dis. Other").Value = mvarDiscountOtherSerices
                End Select
                ' Ends the edit so the new cell values are committed.
                mRow.EndEdit()
            End With
            ShowToXceedGrid = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Shared helper that returns a single DiscountFB value for a customer through the stored
    ''' procedure on the next lines, using a connection supplied by the caller.
    ''' </summary>
    Public Shared Function LoadLastDiscountFB(ByRef DBW As SqlClient.SqlConnection, ByVal ComAgent As Integer) As Double
        Dim tSQL As String
        Dim myCommand As New SqlClient.SqlCommand
        Try
            tSQL = "DATA_CHDiscountComAgent_LoadLastDiscountFB"
            myCommand.CommandText = tSQL
            myCommand.Connection = DBW
            myCommand.Parameters.AddWithValue("@mvarComAgent", ComAgent)
            myCommand.CommandType = CommandType.StoredProcedure

            Dim rows As Object
            ' ExecuteScalar returns the first column of the first row. If there is no row it
            ' returns Nothing, and the result stays 0.
            rows = myCommand.ExecuteScalar()
            ' A NULL result skips the assignment, so the function returns 0, the default for
            ' Double. A failure also returns 0 after the message box.
            If Not IsDBNull(rows) Then
                LoadLastDiscountFB = CDbl(rows)
            End If

            myCommand = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Shared Function LoadLastDiscountFBBySoNgayO(ByRef DBW As SqlClient.SqlConnection, ByVal ComAgent As Integer, ByVal SoNgay As Integer) As Double
        Dim tSQL As String
        Dim myCommand As New SqlClient.SqlCommand
        Try
            tSQL = "DATA_CHDiscountComAgent_LoadLastDiscountFBBySoNgayO"
            myCommand.CommandText = tSQL
            myCommand.Connection = DBW
            myCommand.Parameters.AddWithValue("@mvarComAgent", ComAgent)
            myCommand.Parameters.AddWithValue("@mvarSoNgay", SoNgay)
            myCommand.CommandType = CommandType.StoredProcedure

            Dim rows As Object
            rows = myCommand.ExecuteScalar()
            If Not IsDBNull(rows) Then
                LoadLastDiscountFBBySoNgayO = CDbl(rows)
            End If

            myCommand = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns a single DiscountMiniBar value for a customer, following the same Nothing and NULL
    ''' to 0 rules as LoadLastDiscountFB.
    ''' </summary>
    Public Shared Function LoadLastDiscountMiniBar(ByRef DBW As SqlClient.SqlConnection, ByVal ComAgent As Integer) As Double
        Dim tSQL As String
        Dim myCommand As New SqlClient.SqlCommand
        Try
            tSQL = "DATA_CHDiscountComAgent_LoadLastDiscountMiniBar"
            myCommand.CommandText = tSQL
            myCommand.Connection = DBW
            myCommand.Parameters.AddWithValue("@mvarComAgent", ComAgent)
            myCommand.CommandType = CommandType.StoredProcedure

            Dim rows As Object
            rows = myCommand.ExecuteScalar()
            If Not IsDBNull(rows) Then
                LoadLastDiscountMiniBar = CDbl(rows)
            End If

            myCommand = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns a single other-services discount for a customer, with the same 0 result on NULL, on
    ''' no row, or after an error.
    ''' </summary>
    Public Shared Function LoadLastDiscountOtherServices(ByRef DBW As SqlClient.SqlConnection, ByVal ComAgent As Integer) As Double
        Dim tSQL As String
        Dim myCommand As New SqlClient.SqlCommand
        Try
            tSQL = "DATA_CHDiscountComAgent_LoadLastDiscountOtherSevices"
            myCommand.CommandText = tSQL
            myCommand.Connection = DBW
            myCommand.Parameters.AddWithValue("@mvarComAgent", ComAgent)
            myCommand.CommandType = CommandType.StoredProcedure

            Dim rows As Object
            rows = myCommand.ExecuteScalar()
            If Not IsDBNull(rows) Then
                LoadLastDiscountOtherServices = CDbl(rows)
            End If

            myCommand = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns a single DiscountLaundry value for a customer through its own stored procedure,
    ''' following the same rules.
    ''' </summary>
    Public Shared Function LoadLastDiscountLaundry(ByRef DBW As SqlClient.SqlConnection, ByVal ComAgent As Integer) As Double
        Dim tSQL As String
        Dim myCommand As New SqlClient.SqlCommand
        Try
            tSQL = "DATA_CHDiscountComAgent_LoadLastDiscountLaundry"
            myCommand.CommandText = tSQL
            myCommand.Connection = DBW
            myCommand.Parameters.AddWithValue("@mvarComAgent", ComAgent)
            myCommand.CommandType = CommandType.StoredProcedure

            Dim rows As Object
            rows = myCommand.ExecuteScalar()
            If Not IsDBNull(rows) Then
                LoadLastDiscountLaundry = CDbl(rows)
            End If

            myCommand = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Laundry counterpart of LoadLastDiscountFBBySoNgayO. It sends the customer and SoNgay, and
    ''' returns 0 when no value comes back.
    ''' </summary>
    Public Shared Function LoadLastDiscountLaundrySoNgayO(ByRef DBW As SqlClient.SqlConnection, ByVal ComAgent As Integer, ByVal SoNgay As Integer) As Double
        Dim tSQL As String
        Dim myCommand As New SqlClient.SqlCommand
        Try
            tSQL = "DATA_CHDiscountComAgent_LoadLastDiscountLaundrySoNgayO"
            myCommand.CommandText = tSQL
            myCommand.Connection = DBW
            myCommand.Parameters.AddWithValue("@mvarComAgent", ComAgent)
            myCommand.Parameters.AddWithValue("@mvarSoNgay", SoNgay)
            myCommand.CommandType = CommandType.StoredProcedure


            Dim rows As Object
            rows = myCommand.ExecuteScalar()
            If Not IsDBNull(rows) Then
                LoadLastDiscountLaundrySoNgayO = CDbl(rows)
            End If

            myCommand = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns the note text for a customer and a single day value from the first column of the
    ''' first row.
    ''' </summary>
    Public Shared Function LoadLastGhiChuByNgayTrongKhoang(ByRef DBW As SqlClient.SqlConnection, ByVal ComAgent As Integer, ByVal dDay As Integer) As String
        Dim tSQL As String
        Dim myCommand As New SqlClient.SqlCommand
        Try
            tSQL = "DATA_CHDiscountComAgent_Load_GhiChu_ByComAgentAndDayTrongKhoang"
            myCommand.CommandText = tSQL
            myCommand.Connection = DBW
            myCommand.Parameters.AddWithValue("@mvarComAgent", ComAgent)
            myCommand.Parameters.AddWithValue("@mvarDay", dDay)
            myCommand.CommandType = CommandType.StoredProcedure

            Dim rows As Object
            rows = myCommand.ExecuteScalar()
            ' On a NULL result or an error nothing is assigned, and the function returns Nothing,
            ' the default for String.
            If Not IsDBNull(rows) Then
                LoadLastGhiChuByNgayTrongKhoang = CStr(rows)
            End If

            myCommand = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Enum TypeFlagType
        Com = 6
        Agent = 5
        Walkin = 4
        Other = 7

    End Enum
End Class
