' Dialog that edits one BLHotelOptions object and, in input mode, adds a series of them to a
' BLColHotelOptions collection. The caller sets mObject, Col, InputData and IsSaveInput before
' showing the form. Load arranges the buttons by mode. In input mode, OK stamps the collection's
' settings onto the object, optionally saves it, adds it, then binds a fresh object to the form
' and keeps the dialog open; otherwise OK just closes it.
#Region "Import"
Option Explicit On 

Imports System.Resources
Imports System.Globalization
Imports System.Threading
Imports System.Data.SqlClient
Imports PRINOVO.DBSecurity
Imports BSH_Security.Security
Imports BLData60.BLKhachHang
Imports BLKhachHang1
Imports SyviVex.BLHotelOptions
Imports SyviVex.BLColHotelOptions
Imports IxdaLio.ZENLETECDefineApps
#End Region

Friend Class frmHotelOptions
    Inherits System.Windows.Forms.Form

#Region "Language Code"
    Dim sPreferredUICulture As String
    ''' <summary>
    ''' The culture comes from the registry, and an unusable name falls back to the invariant
    ''' culture. It must be set before InitializeComponent so localized resources load in that
    ''' culture.
    ''' </summary>
    Sub New()
        MyBase.New()
        sPreferredUICulture = IxdaLio.ZENLETECDefineApps.ReadRegistryKeyLangauge()
        Try
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sPreferredUICulture)
        Catch ex As System.Exception
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("", False)
        End Try
        InitializeComponent()
        
    End Sub

    ''' <summary>
    ''' Same as the default constructor, but the caller supplies the culture name; sUI is not
    ''' modified despite ByRef.
    ''' </summary>
    Sub New(ByRef sUI As String)
        MyBase.New()
        sPreferredUICulture = sUI
        Try
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sPreferredUICulture)
        Catch ex As System.Exception
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("", False)
        End Try
        InitializeComponent()
        
    End Sub
#End Region


#Region "Data Member"
    ''' <summary>
    ''' The object bound to the form; in input mode it is replaced after each OK.
    ''' </summary>
    Private mvarObjCurrent As BLHotelOptions
    Private mvarIsSaveInput As Boolean
    Private mvarCol As BLColHotelOptions
    ''' <summary>
    ''' True selects input mode, where OK accumulates entries into mvarCol instead of closing.
    ''' </summary>
    Private mvarInputData As Boolean
#End Region

#Region "Property"
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    Public Property mObject() As BLHotelOptions
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BLHotelOptions)
            mvarObjCurrent = Value
        End Set
    End Property
#End Region
#Region "Check Input Data"
    ''' <summary>
    ''' Always returns True, so cmdOk_Click never exits here.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Return True
        
    End Function 'CheckValid
#End Region

#Region "Set / Get"
    Public Property Col() As BLColHotelOptions
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BLColHotelOptions)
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

#End Region

#Region "Event Control"
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If CheckValid() = False Then Exit Sub
        ' Called in both modes, before the mode check.
        Call mvarObjCurrent.TakeObject()
        If mvarInputData Then
            ' Collection settings are copied before Save so the save runs against the collection's
            ' DBWork and TableName.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            If mvarIsSaveInput Then
                Call mvarObjCurrent.Save()
            End If
            ' Added whether or not it was saved.
            Call mvarCol.Add(mvarObjCurrent)
            ' The replacement object is wired to the form with SetControlToObject before
            ' ShowObject. DialogResult stays unset, so the form remains open with OK and Cancel
            ' disabled.
            mvarObjCurrent = New BLHotelOptions(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork            
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            Call mvarObjCurrent.SetControlToObject(Me)
            Call mvarObjCurrent.ShowObject()
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

    ''' <summary>
    ''' Closes with OK without calling TakeObject or adding anything.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmHotelOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' OK starts disabled and nothing here re-enables it.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' Order matters: cmdOk takes cmdCancel's position before cmdCancel moves into the
            ' hidden cmdNone's slot.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub

    ''' <summary>
    ''' Returns True on success; if an exception is shown, it falls through and returns the default
    ''' False.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try

            
            Return True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same pattern: True on success, False after an error message.
    ''' </summary>
    Function PrepareControls() As Boolean
        Try


            Return True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region


End Class
