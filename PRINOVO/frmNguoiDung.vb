' Runs a dialog for entering or editing a user held in a BSNguoiDung object, with password
' confirmation, a group combo box and a two-column rights list view. Before showing it, the caller
' sets Col, mObject, ColNhom and the InputData and IsSaveInput flags, then calls PrepareControls
' and CreateHeaderListview. In input mode, OK adds the user to the collection and swaps in a fresh
' object, so several users can be entered in one session. Otherwise OK just closes with
' DialogResult.OK. The POS checkbox limits both password boxes to four characters and rejects keys
' that fail BNHDataLibrary.IsNumber.
Option Explicit On 
Imports BLData60.DS.BlData
Imports BLData60

Friend Class frmNguoiDung
    Inherits System.Windows.Forms.Form
    Private mvarCol As BSColNguoiDung
    Private mvarObjCurrent As BSNguoiDung
    ''' <summary>
    ''' Only read in input mode: when True, each accepted user is saved before it is added to the
    ''' collection; when False it is only added.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    Private mvarColNhom As BSColNhom
    Private mvarColRight As BLColMaTenParent
    Public Property ColRight() As BLColMaTenParent
        Get
            ColRight = mvarColRight
        End Get
        Set(ByVal Value As BLColMaTenParent)
            mvarColRight = Value
        End Set
    End Property
    Public Property ColNhom() As BSColNhom
        Get
            ColNhom = mvarColNhom
        End Get
        Set(ByVal Value As BSColNhom)
            mvarColNhom = Value
        End Set
    End Property
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    Public Property mObject() As BSNguoiDung
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarObjCurrent = Value
        End Set
    End Property
    ''' <summary>
    ''' Compares the trimmed texts, so "1234 " and "1234" match. On a mismatch it shows a message
    ''' and returns the default False, which makes cmdOk_Click stop before touching the object.
    ''' </summary>
    Private Function CheckValid() As Boolean
        If txtPassword.Text.Trim <> txtRetypePass.Text.Trim Then
            System.Windows.Forms.MessageBox.Show("Password is not correct!", "Error", _
                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Stop)
            Exit Function
        Else
            CheckValid = True
        End If
    End Function
    Public Property Col() As BSColNguoiDung
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BSColNguoiDung)
            mvarCol = Value
        End Set
    End Property
    ''' <summary>
    ''' True selects repeated entry of new users with the extra cmdNone button; False selects a
    ''' single edit that closes on OK.
    ''' </summary>
    Private mvarInputData As Boolean
    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If CheckValid() = False Then Exit Sub
        ' Runs in both modes, but only after validation has passed.
        mvarObjCurrent.TakeObject()
        If mvarInputData Then
            ' Copies the collection's settings onto the object before the optional Save, so the
            ' object is saved with the collection's table and I/O method.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            If mvarIsSaveInput Then
                mvarObjCurrent.Save()
            End If
            ' The object is added whether or not it was saved.
            mvarCol.Add(mvarObjCurrent)
            'Tu dong update danh sach user cua he thong
            If mvarObjCurrent.AddToSQLServer = True Then
                mvarObjCurrent.AddUserTOSQLServer()
            End If
            ' Replaces the reference just added to the collection, so entering the next user
            ' cannot alter the one already stored.
            mvarObjCurrent = New BSNguoiDung(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.SetControlToObject(Me)
            mvarObjCurrent.ShowObject()
            ' Both buttons stay disabled until a group change in Combo_SelectedIndexChanged
            ' re-enables OK. Cancel stays off, so cmdNone is the way to close.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            ' Edit mode: the caller reads the result through mObject.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub
    ''' <summary>
    ''' Closes with OK even in input mode; users added earlier remain in Col.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub frmNguoiDung_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = True
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' Fills the gap left by the hidden cmdNone. OK must take Cancel's spot before Cancel
            ' moves, or both would end at the same location.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    ''' <summary>
    ''' Needs ColNhom set, and mObject for the error title. Returns True on success and False after
    ''' showing the error.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try
            mvarColNhom.ShowToComboBox(Me.cboNhom)
            PrepareControls = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString(), mObject.Title, _
               System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Stop)
        End Try
    End Function
    Public Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNhom.SelectedIndexChanged
        Try
            ' ShowObject clears the selection (index -1) for a new user, which keeps its own group.
            If sender Is Me.cboNhom AndAlso cboNhom.SelectedItem IsNot Nothing Then
                ' The cast requires that the combo items are BSNhom objects.
                mvarObjCurrent.Nhom = CType(cboNhom.SelectedItem, BSNhom)
            End If
            ' Any selection change, even a cleared one, re-enables OK after an input-mode add.
            cmdOk.Enabled = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString(), mObject.Title, _
             System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Stop)
        End Try
    End Sub
    Private Sub txtRetypePass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRetypePass.GotFocus
        ' sender is Object, so ReadOnly and BackColor are resolved late, at run time.
        If Not sender.ReadOnly Then
            sender.BackColor = System.Drawing.Color.Yellow
        End If
    End Sub
    Friend Function CreateHeaderListview() As Boolean
        Dim wc As Integer
        Try
            ' Splits the width 1:3, for example 400 pixels gives wc = 100 and columns of 100 and
            ' 300. CInt rounds half to even, so 402 / 4 = 100.5 becomes 100.
            wc = CInt((lvQuyen.Width / 4))
            lvQuyen.Columns.Add("Mã", wc, HorizontalAlignment.Left)
            lvQuyen.Columns.Add("Tên", 3 * wc, HorizontalAlignment.Left)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString(), mObject.Title, _
               System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Stop)
        End Try
    End Function
    Friend Function SetSatusControl(ByVal Status As BSNguoiDung.TypeStatusControls) As Boolean
        Try
            ' Other statuses leave the password boxes as they are.
            Select Case Status
                Case BSNguoiDung.TypeStatusControls.[ReadOnly]
                    Me.txtPassword.Enabled = False
                    Me.txtRetypePass.Enabled = False
                Case BSNguoiDung.TypeStatusControls.ChangePassword
                    Me.txtPassword.Enabled = True : Me.txtRetypePass.Enabled = True
            End Select
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString(), mObject.Title, _
                  System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Stop)
        End Try
    End Function
    Private Sub Label3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPOS.CheckedChanged
        ' MaxLength only limits typing, so text already longer than four characters is kept when
        ' the box is checked.
        If Me.chkPOS.Checked Then
            Me.txtPassword.MaxLength = 4
            Me.txtRetypePass.MaxLength = 4
            Return
        End If
        Me.txtPassword.MaxLength = 140
        Me.txtRetypePass.MaxLength = 140
    End Sub

    Private Sub txtPassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPassword.KeyPress
        ' Setting Handled drops each key that IsNumber rejects. The tooltip is set again on every
        ' key press while POS is checked.
        If Me.chkPOS.Checked Then
            If Not BNHDataLibrary.IsNumber(e) Then
                e.Handled = True
            End If
            Me.ttipPassword.SetToolTip(Me.txtPassword, "Password has only 4 numbers")
        End If
    End Sub

    Private Sub ttipPassword_Popup(ByVal sender As Object, ByVal e As System.Windows.Forms.PopupEventArgs) Handles ttipPassword.Popup

    End Sub

    Private Sub txtRetypePass_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRetypePass.KeyPress
        ' Applies the same rule to the retype box, so both texts can still match in CheckValid.
        If Me.chkPOS.Checked Then
            If Not BNHDataLibrary.IsNumber(e) Then
                e.Handled = True
            End If
            Me.ttipPassword.SetToolTip(Me.txtRetypePass, "Password has only 4 numbers")
        End If
    End Sub

    Private Sub lblDescription_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDescription.Click

    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
