Imports System.IO
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the dialogs a job shows as a user would: each step acts on the visible form on top
''' when it appears. A timer ticks inside the dialogs' own message loop.
''' </summary>
Friend Class Dialogs
    Implements IDisposable
    Private WithEvents mTimer As New Timer With {.Interval = 100}
    Private ReadOnly mSteps As New Queue(Of Action(Of Form))
    ' The caption of each form a step acted on, in order.
    Public ReadOnly Seen As New List(Of String)

    Public Sub New(ByVal ParamArray steps() As Action(Of Form))
        For Each s As Action(Of Form) In steps
            mSteps.Enqueue(s)
        Next
        mTimer.Start()
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        Dim f As Form = Nothing
        For Each o As Form In Application.OpenForms
            If o.Visible Then f = o
        Next
        If f Is Nothing OrElse mSteps.Count = 0 Then Return
        mTimer.Stop()
        Seen.Add(f.Text)
        Try
            mSteps.Dequeue()(f)
        Catch ex As Exception
            ' A step that can't act closes the dialog, so the job goes on, and fails the test.
            mFailure = ex
            f.Close()
        End Try
        If mSteps.Count > 0 Then mTimer.Start()
    End Sub
    Private mFailure As Exception

    Public Shared Function Type(ByVal sControl As String, ByVal sText As String) As Action(Of Form)
        Return Sub(f) f.Controls.Find(sControl, True)(0).Text = sText
    End Function

    Public Shared Function Click(ByVal sButton As String) As Action(Of Form)
        Return Sub(f) CType(f.Controls.Find(sButton, True)(0), Button).PerformClick()
    End Function

    ' Picks the item of a combo box by its text, as a user does.
    Public Shared Function Pick(ByVal sCombo As String, ByVal sText As String) As Action(Of Form)
        Return Sub(f)
                   Dim cbo As ComboBox = f.Controls.Find(sCombo, True)(0)
                   cbo.SelectedIndex = cbo.FindStringExact(sText)
                   Assert.NotEqual(-1, cbo.SelectedIndex)
               End Sub
    End Function

    ' Presses the button once the step is over: for a button whose click shows a message box, which
    ' the next step then answers.
    Public Shared Function ClickLater(ByVal sButton As String) As Action(Of Form)
        Return Sub(f) f.BeginInvoke(New MethodInvoker(AddressOf CType(f.Controls.Find(sButton, True)(0), Button).PerformClick))
    End Function

    ' Several steps on one form.
    Public Shared Function Both(ByVal ParamArray steps() As Action(Of Form)) As Action(Of Form)
        Return Sub(f)
                   For Each s As Action(Of Form) In steps
                       s(f)
                   Next
               End Sub
    End Function

    Public Shared ReadOnly Close As Action(Of Form) = Sub(f) f.Close()

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Dispose()
        If mFailure IsNot Nothing Then Throw New InvalidOperationException("A dialog step failed", mFailure)
    End Sub
End Class

' The programs read SOLVIZA05.INI from their own folder; the test host runs from the SDK's folder,
' so the settings file of this build is put there while the example opens its connection.
Friend Module TestHost
    Public Function OpenDatabase() As Boolean
        Dim sFile As String = Path.Combine(Application.StartupPath, "SOLVIZA05.INI")
        Dim sMine As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SOLVIZA05.INI")
        If Path.GetFullPath(sFile) = Path.GetFullPath(sMine) Then Return Example.OpenDatabase()
        File.Copy(sMine, sFile, True)
        Try
            Return Example.OpenDatabase()
        Finally
            File.Delete(sFile)
        End Try
    End Function

    ' The first value of a query on the example's connection, its values in @p0, @p1, ...
    Public Function Scalar(ByVal sSQL As String, ByVal ParamArray args() As Object) As Object
        Using cmd As New SqlClient.SqlCommand(sSQL, Example.SQLOpen)
            For i As Integer = 0 To args.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, args(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function
End Module
