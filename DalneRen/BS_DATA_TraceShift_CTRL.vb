' Fills WinForms ListView rows from BS_DATA_TraceShift objects and opens BS_DATA_TraceShift_FRM to
' view or enter them. The collection overload of ShowToListView calls the single-object overload
' once per item, which adds one row each time. Show and InputData configure the form before
' displaying it modally: its object is set first, then PrepareControls, ShowObject and
' SetStatusControls run. Errors are shown in a message box titled mLib.sTitle, and the function
' then returns False.
Option Strict Off
Option Explicit On
Public Class BS_DATA_TraceShift_CTRL
    Inherits BLData60.BNHBaseDataClass
    Private Shared mvarCount As Integer
    Private mvarCountMe As Integer
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property
    ''' <summary>
    ''' Lv may be a ListView, which gets a new row, or an existing ListViewItem, which is
    ''' overwritten and whose owner supplies the column count. Option Strict Off allows the implicit
    ''' casts from Object.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As BS_DATA_TraceShift, ByRef Lv As Object) As Boolean
        Dim L As ListView
        Dim Litem As ListViewItem
        Dim I As Integer
        Dim K As Integer
        Try
            If TypeOf Lv Is ListView Then
                L = Lv
                litem = L.Items.Add("")
                K = L.Columns.Count
                ' Adds one blank sub-item per column on top of the item's own text, so a 3-column
                ' list ends up with four slots and indexes 1 and 2 always exist.
                For I = 1 To K
                    litem.SubItems.Add("")
                Next I
            Else
                litem = Lv
                L = litem.ListView
            End If
            With litem
                .Tag = mObj
                ' Only 1, 2 or 3 columns are filled, in the order login, open time, close time.
                ' Any other count leaves the row blank apart from Tag.
                Select Case L.Columns.Count
                    Case 1
                        .Text = mObj.UserNameLogin
                    Case 2
                        .Text = mObj.UserNameLogin
                        .SubItems.Item(1).Text = mObj.OpenTime
                    Case 3
                        .Text = mObj.UserNameLogin
                        .SubItems.Item(1).Text = mObj.OpenTime
                        .SubItems.Item(2).Text = mObj.CloseTime
                End Select
            End With
            litem = Nothing
            L = Nothing
            ShowToListView = True
            Exit Function

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Same as the first overload, but it overwrites the existing row at index nPos instead of
    ''' adding one. An out-of-range nPos throws inside the Try and returns False.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As BS_DATA_TraceShift, ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim L As ListView
        Dim Litem As ListViewItem
        Try
            If TypeOf Lv Is ListView Then
                L = Lv
                litem = L.Items.Item(nPos)
            Else
                litem = Lv
                L = litem.ListView
            End If
            With litem
                .Tag = mObj
                Select Case L.Columns.Count
                    Case 1
                        .Text = mObj.UserNameLogin
                    Case 2
                        .Text = mObj.UserNameLogin
                        .SubItems.Item(1).Text = mObj.OpenTime
                    Case 3
                        .Text = mObj.UserNameLogin
                        .SubItems.Item(1).Text = mObj.OpenTime
                        .SubItems.Item(2).Text = mObj.CloseTime
                End Select
            End With
            litem = Nothing
            L = Nothing
            ShowToListView = True
            Exit Function

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    Public Shared Function ShowToListView(ByRef mCol As BS_DATA_TraceShift_COLL, ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Not Lv Is Nothing Then
            ' Removing the sorter stops the list from re-sorting on every insert, so rows keep the
            ' collection's order.
            Lv.ListViewItemSorter = Nothing
        End If
        Dim mObj As BS_DATA_TraceShift
        Dim iControl As Object
        Dim LItem As ListViewItem
        Dim I As Integer
        Dim K As Integer
        If AddItem = True Then
            LItem = New ListViewItem
            LItem.Text = "Add New..."
            ' The marker tag lets click handlers tell the bold "Add New..." row apart from rows
            ' tagged with a data object.
            LItem.Tag = "BNH_ADD_NEW"
            Lv.Items.Add(LItem)
            K = Lv.Columns.Count
            For I = 1 To K
                LItem.SubItems.Add("")
            Next I
            LItem.Font = New System.Drawing.Font(LItem.Font, LItem.Font.Style Or FontStyle.Bold)
        End If

        For Each mObj In mCol
            ' The ListView goes through an Object variable to match the ByRef Object parameter of
            ' the single-object overload, then is copied back.
            iControl = Lv
            ShowToListView(mObj, iControl)
            Lv = iControl
            mObj = Nothing
        Next

        ' No Try here, so exceptions reach the caller, and the result is True whenever the loop
        ' finishes.
        ShowToListView = True
    End Function

    Public Shared Function Show(ByRef mObj As BS_DATA_TraceShift, Optional ByRef frmCaption As String = "") As Boolean
        Dim f As New BS_DATA_TraceShift_FRM
        Try
            With f
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                .mObject = mObj
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    ' Show stays False on Cancel or on any close that is not OK.
                    Show = True
                End If
                .Dispose()
            End With
            f = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try

    End Function
    Public Shared Function InputData(ByRef SQLOpen As SqlClient.SqlConnection, ByRef mCol As BS_DATA_TraceShift_COLL, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim f As New BS_DATA_TraceShift_FRM

        Try
            With f

                ' The form starts in input mode with a new object that shares the caller's
                ' connection and the collection's report file name. It can reach mCol through Col.
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = mCol
                .mObject = New BS_DATA_TraceShift
                .mObject.DBWork = SQLOpen
                .mObject.ReportFileName = mCol.ReportFileName

                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    .InputData = True
                End If
            End With
            ' The result is the form's InputData flag, not the DialogResult. Because the flag is
            ' set True before the dialog opens, this returns True unless the form clears it while
            ' open.
            InputData = f.InputData
            f.Dispose()
            f = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try

    End Function


End Class
