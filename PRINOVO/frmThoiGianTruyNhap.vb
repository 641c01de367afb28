' A dialog for editing one access-time record (BSThoiGianTruyNhap), with login and logout text
' boxes and a user combo box. Before the form is shown, the caller sets Col, mObject, InputData
' and IsSaveInput, then calls PrepareControls to fill the combo box. OK checks the dates and has
' the record take the form's values. It then either closes with OK or, in input mode, adds the
' record to Col and binds a fresh record, so entry can go on. OK stays disabled until the combo
' box's selection changes.
Imports PRINOVO.BSDeclare
Imports PRINOVO.mLib
Friend Class frmThoiGianTruyNhap
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The input collection. In input mode, each accepted record is added to it, and it supplies
    ''' the connection, table, title and report settings.
    ''' </summary>
    Private mvarCol As BSColThoiGianTruyNhap ' local copy
    ''' <summary>
    ''' When True, OK keeps the form open for further records. Set it before the form loads, because
    ''' Load reads it to show or hide cmdNone.
    ''' </summary>
    Private mvarInputData As Boolean ' local copy
    Private mvarObjCurrent As BSThoiGianTruyNhap
    ''' <summary>
    ''' Used only in input mode: whether OK also calls Save on the record before adding it to Col.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    Public Property IsSaveInput() As Boolean
        Get

            IsSaveInput = mvarIsSaveInput

        End Get
        Set(ByVal value As Boolean)

            mvarIsSaveInput = value

        End Set
    End Property
    ''' <summary>
    ''' After an input-mode OK, this returns the new blank record, not the one just added to Col.
    ''' </summary>
    Public Property mObject() As BSThoiGianTruyNhap
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BSThoiGianTruyNhap)
            mvarObjCurrent = Value
        End Set
    End Property

    ''' <summary>
    ''' An empty LogIn or LogOut passes. Only non-empty text has to parse with CDate. The error box
    ''' takes Col's Title, or the record's where there is no Col (BSThoiGianTruyNhap.Show).
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim strErr As String
        Dim dteErr As Date

        Try
            ' dteErr is assigned only to force the parse. For example, "abc" throws, and control
            ' jumps to lblErr with the LogIn message.
            If txtLogIn.Text.Trim = "" Then
            Else
                dteErr = CDate(txtLogIn.Text.Trim)
            End If
        Catch e As System.Exception
            strErr = "LogIn sai"
            GoTo lblErr
        End Try

        Try
            If txtLogOut.Text.Trim = "" Then
            Else
                dteErr = CDate(txtLogOut.Text.Trim)
            End If
        Catch e As System.Exception
            strErr = "LogOut sai"
            GoTo lblErr
        End Try

        CheckValid = True
        Exit Function

lblErr:
        MessageBox.Show(strErr, If(Col Is Nothing, mObject.Title, Col.Title), MessageBoxButtons.OK, MessageBoxIcon.Error)
        CheckValid = False
    End Function
    Public Property Col() As BSColThoiGianTruyNhap
        Get
            Col = mvarCol
        End Get
        Set(ByVal value As BSColThoiGianTruyNhap)
            mvarCol = value
        End Set
    End Property
    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal value As Boolean)
            mvarInputData = value
        End Set
    End Property

    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        If CheckValid() Then
            ' This is reached only after both dates parse, and it runs before any settings are
            ' copied or a save is made.
            mvarObjCurrent.TakeObject()
            If mvarInputData Then
                ' The accepted record gets Col's connection, IO method, table, title and report
                ' file, so Save and later use match the collection.
                mvarObjCurrent.DBWork = mvarCol.DBWork
                mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                mvarObjCurrent.TableName = mvarCol.TableName
                mvarObjCurrent.Title = mvarCol.Title
                mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
                If mvarIsSaveInput Then
                    mvarObjCurrent.Save()
                End If
                ' The record is added whether or not it was saved.
                mvarCol.Add(mvarObjCurrent)
                'tao 1 doi tuong moi
                mvarObjCurrent = New BSThoiGianTruyNhap(mvarCol.TableName)
                ' The fresh record also gets ACCWork and is bound to this form's controls. OK and
                ' Cancel are turned off: only a combo box change turns OK back on, so cmdNone is
                ' left to close the form.
                mvarObjCurrent.DBWork = mvarCol.DBWork
                mvarObjCurrent.ACCWork = mvarCol.ACCWork
                mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                mvarObjCurrent.Title = mvarCol.Title
                mvarObjCurrent.TableName = mvarCol.TableName
                mvarObjCurrent.SetControlToObject(Me)
                mvarObjCurrent.ShowObject()
                cmdOk.Enabled = False
                cmdCancel.Enabled = False
            Else
                ' Outside input mode, OK closes the form, and the caller reads the edited record
                ' through mObject.
                DialogResult = System.Windows.Forms.DialogResult.OK
            End If
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNone.Click
        ' Closes with OK without checking or taking the form's values; records already added to
        ' Col stay there.
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmThoiGianTruyNhap_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' OK is styled as the default button but starts disabled until a user is picked.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData = True Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' Outside input mode, OK takes Cancel's place and Cancel takes the hidden cmdNone's
            ' place, so there is no gap. OK must move first, before Cancel's location is
            ' overwritten.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    Public Function PrepareControls() As Boolean
        Try
            ' The users to choose from, over the input list's connection or else the record's.
            Dim mColUser As New BSColNguoiDung
            mColUser.DBWork = If(mvarCol Is Nothing, mObject.DBWork, mvarCol.DBWork)
            ' If loading or filling fails, the error is shown and the function returns its
            ' default, False.
            mColUser.LoadAll()
            mColUser.ShowToComboBox(cboUserName)
            PrepareControls = True
            Exit Function

        Catch e As System.Exception
            MessageBox.Show(e.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Sub Combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboUserName.SelectedIndexChanged
        Try
            ' ShowObject clears the selection (index -1) for a new record, which keeps its own user.
            If sender Is cboUserName AndAlso cboUserName.SelectedItem IsNot Nothing Then
                ' The selected combo box item itself is stored as the user name.
                mvarObjCurrent.UserName = cboUserName.SelectedItem
            End If
            ' OK is enabled on any index change, including a change to no selection.
            cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
