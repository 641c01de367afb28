Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data


Public Class BLTheoDoiTyGia
    Inherits BLData60.ZENLETECBaseDataClass
#Region "Class member variables"
	''' <summary>
	''' Counts instances created over the life of the process.
	''' </summary>
	Private Shared mintCount As Integer
    Private mvarReportFileName As String
    ''' <summary>
    ''' Only stored and returned here.
    ''' </summary>
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
#End Region

#Region "Class windows controls variables"
    Private WithEvents cmdOK As Button
    Private WithEvents cmdCancel As Button
    Private WithEvents cmdNone As Button
    Private WithEvents cmdPrint As Button

    Private WithEvents txtNgayThang As TextBox
    Private WithEvents cboCurrency1 As ComboBox
    Private WithEvents cboCurrency2 As ComboBox
    Private WithEvents txtGiaTri As TextBox
    Private WithEvents txtNguonGoc As TextBox
#End Region


    Private mvarID As Integer 'local copy
    Private mvarNgayThang As Date 'local copy
    Private mvarCurrency1 As BLData60.BLIndex 'local copy
    Private mvarCurrency2 As BLData60.BLIndex 'local copy
    Private mvarGiaTri As Double 'local copy
    Private mvarNguonGoc As String 'local copy


    '*********************************************************************************
    '
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Public Property NgayThang() As Date
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property

    Public Property Currency1() As BLData60.BLIndex
        Get
            Currency1 = mvarCurrency1
        End Get
        Set(ByVal Value As BLData60.BLIndex)
            mvarCurrency1 = Value
        End Set
    End Property
    Public Property Currency2() As BLData60.BLIndex
        Get
            Currency2 = mvarCurrency2
        End Get
        Set(ByVal Value As BLData60.BLIndex)
            mvarCurrency2 = Value
        End Set
    End Property
    Public Property GiaTri() As Double
        Get
            GiaTri = mvarGiaTri
        End Get
        Set(ByVal Value As Double)
            mvarGiaTri = Value
        End Set
    End Property
    Public Property NguonGoc() As String
        Get
            NguonGoc = mvarNguonGoc
        End Get
        Set(ByVal Value As String)
            mvarNguonGoc = Value
        End Set
    End Property
    '===========================================================================================


    ' Mc dch:  Nhn vo mt doi tng v hin th
    ' Tham s:  
    ' Ngy to:  12/10/2004
    Public Overridable Function Show(ByRef mColDVTT As BLData60.BLColIndex, _
                                     Optional ByRef frmCaption As String = "") As Boolean
        Dim frm As New frmTheoDoiTyGia
        Try
            With frm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .mObject = Me
                .ColDonViTienTe = mColDVTT
                ' The form's controls must be captured before ShowObject writes into them.
                SetControlToObject(frm)
                .PrepareControls()
                ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then Show = True
                .Dispose()
            End With
            frm = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try


    End Function

    '**********************************************************************************
    '                           Cc th tc cc b
    '                   (Out:  Form; In: Object)
    '**********************************************************************************
    ' Mc dch:  a cc gi tr t Object vo Control ca Form
    ' Tham s:  Form cha Control nhn d liu
    ' Ngy to:  12/10/2004
    '----------------------------------------------------------------------------------
    ' Cc quy c: Mi Control s c tn l ngha ca n v mt tin t 
    '           (xem BLTyGia.ShowObject())
    '----------------------------------------------------------------------------------

    '----------------------------------------------------------------------------------
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        ' The form is late-bound, so it must expose controls with exactly these names. A missing
        ' one throws, and the method returns False. Assigning the WithEvents fields attaches the
        ' handlers below to the form's controls.
        Try
            txtNgayThang = mForm.txtNgayThang
            cboCurrency1 = mForm.cboCurrency1
            cboCurrency2 = mForm.cboCurrency2
            txtGiaTri = mForm.txtGiaTri
            txtNguonGoc = mForm.txtNguonGoc

            cmdOK = mForm.cmdOK
            cmdCancel = mForm.cmdCancel
            cmdNone = mForm.cmdNone
            cmdPrint = mForm.cmdPrint

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            'gn cc gi tr mc nh cho cc bin
            txtNgayThang.Text = ""
            cboCurrency1.Text = ""
            cboCurrency2.Text = ""
            ' The rate box resets to "0" rather than blank.
            txtGiaTri.Text = "0"
            txtNguonGoc.Text = ""
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function
    '----------------------------------------------------------------------------------
    ' Mc dch:  Hin th i tng ln Form
    ' Tham s:  ByVal Form As Object
    ' Thiu st:  = IIf(...) gi tr ny s to ra li
    ' Ngy to:  10/11/04
    '----------------------------------------------------------------------------------
    ' Cc quy c: Mi Control s c tn l ngha ca n v mt tin t
    '----------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------
    Friend Function ShowObject() As Boolean
        Try
            ' 1/1/1900 is the "no date" marker used by the constructor and TakeObject. Any other
            ' date is written in the current culture's short date format. Without a date, today is
            ' shown. TakeObject reads the text back with CDate, which follows the current culture.
            txtNgayThang.Text = IIf(mvarNgayThang <> #1/1/1900#, _
                                        mvarNgayThang.ToShortDateString(), _
                                        System.DateTime.Today)
            ' FindStringExact returns -1 when the name is not in the list, and that leaves the
            ' combo with no selection.
            cboCurrency1.SelectedIndex = cboCurrency1.FindStringExact(mvarCurrency1.Ten.Trim)
            cboCurrency2.SelectedIndex = cboCurrency2.FindStringExact(mvarCurrency2.Ten.Trim)
            ' The rate is shown with all its digits, fraction included. A rate of 0 shows as "0".
            txtGiaTri.Text = IIf(mvarGiaTri <> 0, mvarGiaTri.ToString("R"), 0)
            txtNguonGoc.Text = mvarNguonGoc
            'cn th tc ny  handles trong form h thng
            If ID = 0 Then cmdPrint.Enabled = False
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    Friend Function TakeObject() As Boolean
        Try
            ' A blank date box is stored as the 1/1/1900 marker, not as a real date.
            If txtNgayThang.Text.Trim <> "" Then
                mvarNgayThang = CDate(txtNgayThang.Text.Trim)
            Else
                mvarNgayThang = #1/1/1900#
            End If

            mvarGiaTri = If(txtGiaTri.Text.Trim <> "", CDbl(txtGiaTri.Text.Trim), 0)
            mvarNguonGoc = txtNguonGoc.Text.Trim

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

#Region "Cc ng dng dng ca lp"
    '********************************************************************************
    '                   Cc im khai bo - Object Mapping
    ' Trong Access, th t ca cc trng c xc nh bi th t cc lnh Select
    '     trong khi  SQL, n c xc nh bi th t hin ca chng
    ' Tm li:  chun ha select sao cho th t cc trng ging th t hin ca n trn c s d liu
    '*******************************************************************************
    '
    Private Function GetObject(ByRef myReader As OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        '2. c thng tin ca 1 danh mc  c s d liu vo vng m
        Try
            ' Only the first row is read, and columns are taken by position: ID, date, first
            ' currency, second currency, rate, source. The procedure's select list must keep that
            ' order. If no row comes back, the fields keep their earlier values.
            If myReader.Read = True Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarNgayThang = IIf(myReader.IsDBNull(1), #1/1/1900#, myReader.GetValue(1))
                mvarCurrency1.ID = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarCurrency2.ID = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarGiaTri = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarNguonGoc = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
            End If
            '3. ng vng m
            myReader.Close()
            ' Each currency has only its ID filled from the row, so it borrows this object's
            ' connection and method and loads its own name before the combos can be matched.
            mvarCurrency1.ACCWork = ACCWork
            mvarCurrency1.DataIOMethod = DataIOMethod
            mvarCurrency1.Load(True)

            mvarCurrency2.ACCWork = ACCWork
            mvarCurrency2.DataIOMethod = DataIOMethod
            mvarCurrency2.Load(True)
            Return True
        Catch ex As Exception
            myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    '------------------------------------------------------------------------------------
    ' Mc ch: Lp 1 i tng t c s d liu
    '   Chc nng c bit 
    '   Cc load c th dn ng v cu trc vng m tr v 
    ' Ch : 
    '   1. Khng huy i tng nhn lnh load
    '   2. Cng c th dng cho cc cu lnh Access thng qua ý ngha ca
    '      cc du hi chm '?'
    '------------------------------------------------------------------------------------
    '
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        '2. c thng tin ca 1 danh mc  c s d liu vo vng m
        Try
            ' Only the first row is read, and columns are taken by position in the same order as
            ' the Access overload. If no row comes back, the fields keep their earlier values and
            ' the method still returns True.
            If myReader.Read = True Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarNgayThang = IIf(myReader.IsDBNull(1), #1/1/1900#, myReader.GetValue(1))
                mvarCurrency1.ID = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarCurrency2.ID = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarGiaTri = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarNguonGoc = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
            End If
            '3. ng vng m
            myReader.Close()
            mvarCurrency1.DBWork = DBWork
            mvarCurrency1.DataIOMethod = DataIOMethod
            mvarCurrency1.Load()

            mvarCurrency2.DBWork = DBWork
            mvarCurrency2.DataIOMethod = DataIOMethod
            mvarCurrency2.Load()
            Return True
        Catch ex As Exception
            myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads one record by its ID through the procedure named after the table, for example
    ''' DATA_CHTheoDoiTyGia_Load. It returns True even when no row matches.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim mySQL As SqlCommand = New SqlCommand()
        Dim sp_name As String
        Try
            '----------------------------------------------------------------------------
            'Get data command - Lnh ly thng tin
            sp_name = TableName & "_Load"
            mySQL.CommandText = sp_name
            mySQL.Connection = DBWork
            'THAM SO
            mySQL.Parameters.AddWithValue("@mvarID", mvarID)
            mySQL.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader = mySQL.ExecuteReader
            '1. c thng tin ca 1 danh mc  vo vng m
            If Not GetObject(myReader) Then Return False
            '4. Cch ng dng
            myReader = Nothing
            mySQL = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try


    End Function
    '----------------------------------------------------------------------------------
    ' Mc dch:  Lnh c bit.
    '          Lp theo_di_t_gi cui cng ca 1 cp.
    '          Nu k c s c cp t_gi trong ng_y th_ng ny th tm t_gi trong qu kh gn nht.
    '          Ghi  Cc cu lnh ch  ngha i vi SQL Server. Vi Access khng c hiu lc
    ' Tham s:  
    ' Ngy to:  06/11/2004
    '----------------------------------------------------------------------------------
    '
    Public Overridable Function LoadLast(ByRef Curren1 As Integer, ByRef Curren2 As Integer) As Boolean
        Dim mySQL As New SqlCommand
        Dim sp_name As String
        Try
            '----------------------------------------------------------------------------
            'Get data command - Lnh ly thng tin

            sp_name = TableName & "_LoadLast"
            mySQL.CommandText = sp_name
            mySQL.Connection = DBWork
            'THAM SO
            mySQL.Parameters.AddWithValue("@mvarCurrency1", Curren1)
            mySQL.Parameters.AddWithValue("@mvarCurrency2", Curren2)
            mySQL.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader = mySQL.ExecuteReader
            '1. c thng tin ca 1 danh mc  vo vng m
            If Not GetObject(myReader) Then Return False
            '4. Cch ng dng
            myReader = Nothing
            mySQL = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same as LoadLast, except an error gives False without a message box.
    ''' </summary>
    Public Overridable Function LoadLast1(ByRef Curren1 As Integer, ByRef Curren2 As Integer) As Boolean
        Dim mySQL As New SqlCommand
        Dim sp_name As String
        Try
            '----------------------------------------------------------------------------
            'Get data command - Lnh ly thng tin

            sp_name = TableName & "_LoadLast"
            mySQL.CommandText = sp_name
            mySQL.Connection = DBWork
            'THAM SO
            mySQL.Parameters.AddWithValue("@mvarCurrency1", Curren1)
            mySQL.Parameters.AddWithValue("@mvarCurrency2", Curren2)
            mySQL.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader = mySQL.ExecuteReader
            '1. c thng tin ca 1 danh mc  vo vng m
            If Not GetObject(myReader) Then Return False
            '4. Cch ng dng
            myReader = Nothing
            mySQL = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    '-------------------------------------------------------------------------------------
    ' Mc ch: Lp id_nh dng cho cc i tng truy cp t c s d liu sang.
    '        Chc nng c bit
    '        Cc load c th dn ng v cu trc vng m tr v
    ' Ch :  1. Khng huy i tng nhn lnh load
    '       2. Cng c th dng cho cc cu lnh Access thng qua ý ngha ca cc du
    '          hi chm '?'
    '-------------------------------------------------------------------------------------
    '
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim mySQL As New OleDbCommand
        Dim sp_name As String
        Try
            '----------------------------------------------------------------------------
            'Get data command - Lnh ly thng tin
            sp_name = TableName & "_Load"
            mySQL.CommandText = sp_name
            mySQL.Connection = ACCWork
            'THAM SO
            mySQL.Parameters.AddWithValue("@mvarID", mvarID)
            mySQL.CommandType = CommandType.StoredProcedure
            Dim myReader As OleDbDataReader = mySQL.ExecuteReader
            '1. c thng tin ca 1 danh mc  vo vng m
            If Not GetObject(myReader, True) Then Return False
            '4. Cch ng dng
            myReader = Nothing
            mySQL = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
#End Region

    '********************************************************************************
    '                               Cc phng thc m giao dch
    '********************************************************************************
    Public Overrides Function Save() As Boolean
        Dim mySQL As New SqlCommand
        '----------------------------------------------------------------------------
        'Get data command - Lnh ly thng tin
        If mvarID = 0 Then
            mySQL.CommandText = TableName & "_Insert"
            mySQL.Parameters.AddWithValue("@mvarID", mvarID)
            mySQL.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            ' An existing record is updated by its ID; the other fields follow as named
            ' parameters.
            mySQL.Parameters.AddWithValue("@mvarID", mvarID)
            mySQL.CommandText = TableName & "_Update"
        End If

        mySQL.Connection = DBWork
        mySQL.CommandType = CommandType.StoredProcedure
        mySQL.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        mySQL.Parameters.AddWithValue("@mvarCurrency1", mvarCurrency1.ID)
        mySQL.Parameters.AddWithValue("@mvarCurrency2", mvarCurrency2.ID)
        mySQL.Parameters.AddWithValue("@mvarGiaTri", mvarGiaTri)
        mySQL.Parameters.AddWithValue("@mvarNguonGoc", mvarNguonGoc)

        Try
            mySQL.ExecuteNonQuery()
            ' After an insert, the output parameter replaces the 0, so a later Save updates
            ' instead of inserting again.
            If mvarID = 0 Then mvarID = mySQL.Parameters("@mvarID").Value
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            mySQL = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Access save, through stored procedures on the Access connection.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim mySQL As New OleDbCommand
        '----------------------------------------------------------------------------
        'Get data command - Lnh ly thng tin
        If mvarID = 0 Then
            ' The Access insert gets no ID parameter; the new ID is read back afterwards with
            ' @@IDENTITY.
            mySQL.CommandText = TableName & "_Insert"
        Else
            mySQL.Parameters.AddWithValue("@mvarID", mvarID)
            mySQL.CommandText = TableName & "_Update"
        End If

        mySQL.Connection = ACCWork
        mySQL.CommandType = CommandType.StoredProcedure

        ' OleDb binds stored procedure parameters by position, not by name, so this order, after
        ' the optional ID, must match the procedure's parameter order.
        mySQL.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        mySQL.Parameters.AddWithValue("@mvarCurrency1", mvarCurrency1.ID)
        mySQL.Parameters.AddWithValue("@mvarCurrency2", mvarCurrency2.ID)
        mySQL.Parameters.AddWithValue("@mvarGiaTri", mvarGiaTri)
        mySQL.Parameters.AddWithValue("@mvarNguonGoc", mvarNguonGoc)

        Try
            mySQL.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim cmd As New OleDbCommand
                cmd.Connection = ACCWork
                ' @@IDENTITY is scoped to the connection, so this must run on the same connection,
                ' straight after the insert.
                cmd.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = cmd.ExecuteScalar
                    cmd = Nothing
                Catch ex As Exception
                    cmd = Nothing
                    ' If the ID cannot be read back, the insert has still happened, so the method
                    ' returns True while the ID stays 0.
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            mySQL = Nothing
        End Try

    End Function

    '*************************************************************************
    '                   Cc s kin cha cc th tc x l s kin
    '*************************************************************************
    ' Mc dch:  Nu ni dung hin th ca hp Text 
    '          Modify Mode
    ' Tham s:  sender, ByVal e As System.EventArgs
    ' Ngy to:  06/11/2004
    '*************************************************************************
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGiaTri.TextChanged, txtNgayThang.TextChanged, txtNguonGoc.TextChanged
        ' OK is enabled as soon as any of the three boxes holds non-blank text; nothing here
        ' disables it again.
        If sender.text.trim <> "" Then cmdOK.Enabled = True
    End Sub

    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNgayThang.KeyDown, txtNguonGoc.KeyDown, txtGiaTri.KeyDown
        ' Enter acts like Tab and moves to the next control.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.GotFocus, txtNguonGoc.GotFocus, txtGiaTri.GotFocus
        ' Read-only boxes keep their color; editable ones turn yellow while focused.
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.LostFocus, txtNguonGoc.LostFocus, txtGiaTri.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub
    '**********************************************************************************
    '                       Cc hm v th tc khi to
    '**********************************************************************************
    Public Sub New()
        MyBase.New()
        ' Shared across all instances; it counts constructions and is never decremented here.
        mintCount = mintCount + 1

        ' The date starts at the 1/1/1900 "no date" marker, and both currencies start as empty
        ' index objects over the currency table.
        mvarNgayThang = #1/1/1900#
        mvarCurrency1 = New BLData60.BLIndex("DMUC_CHDonViTienTe")
        mvarCurrency2 = New BLData60.BLIndex("DMUC_CHDonViTienTe")
        mvarNguonGoc = ""
        TableName = "DATA_CHTheoDoiTyGia"

    End Sub

    Public Sub New(ByVal Table As String)
        MyBase.New()
        mintCount = mintCount + 1

        mvarNgayThang = #1/1/1900#
        mvarCurrency1 = New BLData60.BLIndex("DMUC_CHDonViTienTe")
        mvarCurrency2 = New BLData60.BLIndex("DMUC_CHDonViTienTe")
        mvarNguonGoc = ""
        TableName = "DATA_CHTheoDoiTyGia"

        ' The caller's table replaces the default, so its _Load, _Insert, _Update and _Delete
        ' procedures are used.
        TableName = Table

    End Sub


    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Mc dch: Hp d liu, ch cho php gi vo duy nht cc ph kiu s
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGiaTri.KeyPress
        ' Key presses that IsNumber rejects are swallowed, so only numeric keys reach the rate
        ' box.
        If Not BLData60.ZENLETECDataLibrary.IsNumber(e) Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Given a ListView, it appends a new row. Given a ListViewItem, it rewrites that row.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Dim lvs As ListView
        Try
            Dim lvi As ListViewItem
            If TypeOf Lv Is ListView Then
                lvs = Lv
                lvi = lvs.Items.Add("")
                Dim i As Integer
                ' The item's own text is column 0, so adding n blank subitems makes indexes 1
                ' through n valid.
                Dim n As Integer = lvs.Columns.Count
                For i = 1 To n
                    lvi.SubItems.Add("")
                Next
            Else
                lvi = Lv
                lvs = lvi.ListView
            End If

            With lvi
                ' The row's Tag points back to this object, so a selected row leads back to its
                ' record.
                .Tag = Me
                ' The column count decides which fields are written: 1 is the date; 2 adds the
                ' first currency; 3 adds the rate; 4 adds the second currency. With more than 4
                ' columns, nothing but the Tag is set.
                Select Case lvs.Columns.Count
                    Case 1
                        ' V tr O ng_y th_ng hi hi
                        .Text = mvarNgayThang
                    Case 2
                        ' V tr O ng_y th_ng hi hi
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarCurrency1.Ten
                    Case 3
                        ' V tr O ng_y th_ng hi hi
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarCurrency1.Ten
                        ' V tr O m gi
                        .SubItems(2).Text = mvarGiaTri
                    Case 4
                        ' V tr O ng_y th_ng hi hi
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarCurrency1.Ten
                        ' V tr O m gi
                        .SubItems(2).Text = mvarGiaTri
                        .SubItems(3).Text = mvarCurrency2.Ten
                End Select

            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the existing row at index nPos. An index outside the list throws, and the method
    ''' returns False with a message.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim lvs As ListView
        Try
            Dim lvi As ListViewItem
            If TypeOf Lv Is ListView Then
                lvs = Lv
                lvi = lvs.Items(nPos)
            Else
                lvi = Lv
                lvs = lvi.ListView
            End If

            With lvi
                .Tag = Me
                Select Case lvs.Columns.Count
                    Case 1
                        ' V tr O ng_y th_ng hi hi
                        .Text = mvarNgayThang
                    Case 2
                        ' V tr O ng_y th_ng hi hi
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarCurrency1.Ten
                    Case 3
                        ' V tr O ng_y th_ng hi hi
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarCurrency1.Ten
                        ' V tr O m gi
                        .SubItems(2).Text = mvarGiaTri
                    Case 4
                        ' V tr O ng_y th_ng hi hi
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarCurrency1.Ten
                        ' V tr O m gi
                        .SubItems(2).Text = mvarGiaTri
                        .SubItems(3).Text = mvarCurrency2.Ten
                End Select

            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BLTheoDoiTyGia
        Try
            Copy = New BLTheoDoiTyGia
            Copy = CType(Me.MemberwiseClone(), BLTheoDoiTyGia)

            Copy.ID = 0
            If IsSave Then
                If Not IsAccess Then Copy.Save() Else Copy.Save(True)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '----------------------------------------------------------------------------
    Public Overrides Function Delete() As Boolean
        Dim mySQL As New SqlCommand
        If mvarID = 0 Then Return True
        'Thc hin xa
        mySQL = New SqlCommand
        mySQL.CommandText = TableName & "_Delete"
        mySQL.Connection = DBWork
        mySQL.CommandType = CommandType.StoredProcedure
        mySQL.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            mySQL.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            mySQL = Nothing
        End Try
    End Function
    '----------------------------------------------------------------------------
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim mySQL As New OleDbCommand
        If mvarID = 0 Then Return True
        'Thc hin xa
        mySQL = New OleDbCommand
        mySQL.CommandText = TableName & "_Delete"
        mySQL.Connection = ACCWork
        mySQL.CommandType = CommandType.StoredProcedure
        mySQL.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            mySQL.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            mySQL = Nothing
        End Try
    End Function

    ''' <summary>
    ''' This is skipped when ID is 0, but the procedure receives only the date, not the ID or
    ''' currency pair.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim mySQL As New SqlCommand
        If mvarID = 0 Then Return True
        'Thc hin xa
        mySQL = New SqlCommand
        mySQL.CommandText = TableName & "_Delete_ByParent"
        mySQL.Connection = DBWork
        mySQL.CommandType = CommandType.StoredProcedure
        mySQL.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        Try
            mySQL.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            mySQL = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Same as the SQL Server version: it is skipped when ID is 0, and only the date is passed.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim mySQL As New OleDbCommand
        If mvarID = 0 Then Return True
        'Thc hin xa
        mySQL = New OleDbCommand
        mySQL.CommandText = TableName & "_Delete_ByParent"
        mySQL.Connection = ACCWork
        mySQL.CommandType = CommandType.StoredProcedure
        mySQL.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        Try
            mySQL.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            mySQL = Nothing
        End Try
    End Function
End Class
