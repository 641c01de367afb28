''' <summary>
''' One row of a code table: ID, code (Ma), name (Ten), note (GhiChu) and the ID of its parent
''' row. The rights catalogue BS_DMUC_Quyen is one such table: a right's ID is the number the
''' rights checks test.
''' </summary>
Public Class BLMaTenParent
    Inherits BLIndex
    Private mvarParent As Integer
    Private mvarMa As String = ""
    Private mvarGhiChu As String = ""

    Public Sub New()
        MyBase.New(Nothing)
    End Sub

    Public Sub New(ByVal Table As String)
        MyBase.New(Table)
    End Sub

    Public Property Parent() As Integer
        Get
            Return mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property

    Public Property Ma() As String
        Get
            Return mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property

    Public Property GhiChu() As String
        Get
            Return mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property

    Friend Overrides Sub ReadRow(ByVal Rs As IDataRecord)
        MyBase.ReadRow(Rs)
        mvarParent = IIf(IsDBNull(Rs("Parent")), 0, Rs("Parent"))
        mvarMa = Trim(IIf(IsDBNull(Rs("Ma")), "", Rs("Ma")))
        mvarGhiChu = IIf(IsDBNull(Rs("GhiChu")), "", Rs("GhiChu"))
    End Sub

    ''' <summary>Inserts a new row (ID 0; the new ID comes back) or updates the row.</summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim cmd As IDbCommand = NewCommand(IIf(ID = 0, "_Insert", "_Update"), False)
            Dim pID As IDbDataParameter = AddParameter(cmd, "@mvarID", ID)
            If ID = 0 Then pID.Direction = ParameterDirection.Output
            AddParameter(cmd, "@mvarParent", mvarParent)
            AddParameter(cmd, "@mvarMa", mvarMa)
            AddParameter(cmd, "@mvarTen", Ten)
            AddParameter(cmd, "@mvarGhiChu", mvarGhiChu)
            cmd.ExecuteNonQuery()
            ID = pID.Value
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
        Try
            Dim cmd As IDbCommand = NewCommand("_Delete", False)
            AddParameter(cmd, "@mvarID", ID)
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Adds a row (Ma, Ten, GhiChu) to the list view, with the object in its Tag.</summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Dim lvI As New ListViewItem(mvarMa)
        lvI.SubItems.Add(Ten)
        lvI.SubItems.Add(mvarGhiChu)
        lvI.Tag = Me
        Lv.Items.Add(lvI)
        Return True
    End Function
End Class

''' <summary>The rows of a code table.</summary>
Public Class BLColMaTenParent
    Inherits BLColIndex

    Public Sub New()
        MyBase.New(Nothing)
    End Sub

    Public Sub New(ByVal Table As String)
        MyBase.New(Table)
    End Sub

    Public Sub Remove(ByRef mObj As BLMaTenParent)
        mCol.Remove(mObj.Count)
    End Sub

    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    Friend Overrides Function NewItem() As BLIndex
        Return New BLMaTenParent(TableName)
    End Function

    Public Function ShowToListView(ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        Lv.ListViewItemSorter = Nothing
        If AddItem Then
            Dim lvI As New ListViewItem("Add New...")
            lvI.Tag = "ZENLETEC_ADD_NEW"
            lvI.Font = New Font(lvI.Font, lvI.Font.Style Or FontStyle.Bold)
            Lv.Items.Add(lvI)
        End If
        For Each mObj As BLMaTenParent In mCol.Values
            mObj.ShowToListView(Lv)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Opens the input dialog: each OK makes a new row under mObjParent, stores it when
    ''' bIsSaveInput, adds it to this list and clears the dialog for the next; Cancel ends. True
    ''' when at least one row was entered. The dialog shows the parent and never changes it, so
    ''' bNotChangeParent, kept in the argument order of the parts' InputData, has nothing to switch.
    ''' </summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True, Optional ByRef bNotChangeParent As Boolean = False, Optional ByRef mObjParent As BLMaTenParent = Nothing) As Boolean
        Dim mFrm As New frmMaTenParent
        Try
            If Trim(frmCaption) <> "" Then mFrm.Text = frmCaption
            If mObjParent IsNot Nothing Then mFrm.lblParent.Text = mObjParent.Ma & " - " & mObjParent.Ten
            Do While mFrm.ShowDialog() = DialogResult.OK
                Dim mObj As BLMaTenParent = NewRow()
                If mObjParent IsNot Nothing Then mObj.Parent = mObjParent.ID
                mObj.Ma = mFrm.txtMa.Text.Trim
                mObj.Ten = mFrm.txtTen.Text.Trim
                mObj.GhiChu = mFrm.txtGhiChu.Text.Trim
                If bIsSaveInput AndAlso Not mObj.Save() Then Continue Do
                Add(mObj)
                InputData = True
                mFrm.txtMa.Clear()
                mFrm.txtTen.Clear()
                mFrm.txtGhiChu.Clear()
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            mFrm.Dispose()
        End Try
    End Function
End Class
