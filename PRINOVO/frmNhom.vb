' Provides a dialog for group records that works in one of two modes, chosen by InputData before
' the form is shown. In entry mode, each OK click calls TakeObject on the current BSNhom, copies
' settings from the Col collection onto it, optionally saves it, and adds it to Col. It may also
' create a SQL Server group of the same name. It then replaces the current object with a fresh one
' tied to the form. In the other mode, OK only closes the dialog with an OK result.
Option Strict Off
Option Explicit On
Imports BLData60
Imports System.Data.SqlClient
Friend Class frmNhom
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Source of the connection, IO method, table name, title and report file copied onto each
    ''' object before it is saved and added.
    ''' </summary>
    Private mvarCol As BSColNhom 'copy the reference to the collection
    Private mvarInputData As Boolean 'local copy
    Private mvarColQuyen As BLColIndex
    Public Property ColQuyen() As BLColIndex
        Get
            ColQuyen = mvarColQuyen
        End Get
        Set(ByVal value As BLColIndex)
            mvarColQuyen = value
        End Set
    End Property
    Private mvarObjCurrent As BSNhom
    ''' <summary>
    ''' When True, the object is saved before it goes into the collection. When False, it is only
    ''' added.
    ''' </summary>
    Private mvarIsSaveInput As Boolean

    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal value As Boolean)
            mvarIsSaveInput = value
        End Set
    End Property
    Public Property mObject() As BSNhom
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal value As BSNhom)
            mvarObjCurrent = value
        End Set
    End Property
    ''' <summary>
    ''' Always returns True, so validation never blocks the OK button.
    ''' </summary>
    Private Function CheckValid() As Boolean
        CheckValid = True
    End Function
    Public Property Col() As BSColNhom
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BSColNhom)
            mvarCol = Value
        End Set
    End Property

    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If CheckValid() Then
            If mvarInputData Then
                ' TakeObject runs before the collection's settings are copied, so Save and
                ' sp_addgroup use the collection's connection and table.
                mvarObjCurrent.TakeObject()
                mvarObjCurrent.DBWork = mvarCol.DBWork
                mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                mvarObjCurrent.TableName = mvarCol.TableName
                mvarObjCurrent.Title = mvarCol.Title
                mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
                If mvarIsSaveInput = True Then mvarObjCurrent.Save()
                mvarCol.Add(mvarObjCurrent)
                ' Runs sp_addgroup on the object's DBWork connection. The group name is trimmed
                ' and passed as a parameter.
                If mvarObjCurrent.AddToSQLServer = True Then
                    Using l As New SqlCommand()
                        l.Connection = mvarObjCurrent.DBWork
                        l.CommandText = "EXEC sp_addgroup @grpname"
                        l.Parameters.AddWithValue("@grpname", Trim(mvarObjCurrent.GroupName))
                        l.ExecuteNonQuery()
                    End Using
                End If

                ' A new BSNhom replaces the added object, so the next entry cannot change the
                ' instance already held by the collection.
                mvarObjCurrent = New BSNhom(mvarCol.TableName)
                mvarObjCurrent.DBWork = mvarCol.DBWork
                mvarObjCurrent.ACCWork = mvarCol.ACCWork
                mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                mvarObjCurrent.Title = mvarCol.Title
                mvarObjCurrent.TableName = mvarCol.TableName
                mvarObjCurrent.SetControlToObject(Me)
                mvarObjCurrent.ShowObject()
                ' After each add, cmdNone is the only button this code leaves enabled.
                cmdOk.Enabled = False
                cmdCancel.Enabled = False
            Else
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes with OK without taking or adding data.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmNhom_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdOk.NotifyDefault(True)
        ' OK starts disabled in both modes.
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' With cmdNone hidden, OK moves to Cancel's spot and Cancel moves to cmdNone's, which
            ' closes the gap.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub

    Public Function PrepareControls() As Boolean
        Try
            PrepareControls = True
        Catch ex As Exception
            ' Any error is shown with the current object's Title as caption, and the function then
            ' returns False.
            MessageBox.Show(ex.Message.ToString(), mObject.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Function

End Class
