Imports System.Data.OleDb

Public Class frmCustomizeList
    ''' <summary>
    ''' -1 means no new field to preselect when the list loads.
    ''' </summary>
    Public Property NewItemKey As Integer = -1

    Private Sub frmCustomizeList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        PopulateList()

    End Sub

    Private Sub cmdEditSelectedItem_Click(sender As Object, e As EventArgs) Handles cmdEditSelectedItem.Click

        OpenEditForm()

    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click

        Me.Close()

    End Sub

    Private Sub cmdUp_Click(sender As Object, e As EventArgs) Handles cmdUp.Click

        Dim CurrentIndex As Integer = lstMain.SelectedIndex

        If CurrentIndex >= 1 Then
            SwapItemPositions(CurrentIndex, CurrentIndex - 1)
        Else
            MsgBox("The top item cannot be moved up.")
        End If

    End Sub

    Private Sub cmdDown_Click(sender As Object, e As EventArgs) Handles cmdDown.Click

        Dim CurrentIndex As Integer = lstMain.SelectedIndex

        If CurrentIndex >= 0 And CurrentIndex <= lstMain.Items.Count - 2 Then
            SwapItemPositions(CurrentIndex, CurrentIndex + 1)
        Else
            MsgBox("The bottom item cannot be moved down.")
        End If

    End Sub

    Private Sub lstMain_Click(sender As Object, e As EventArgs) Handles lstMain.Click

    End Sub

    Private Sub lstMain_DoubleClick(sender As Object, e As EventArgs) Handles lstMain.DoubleClick

        ' Open the Edit Form:
        OpenEditForm()

    End Sub

    Private Sub lstMain_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstMain.SelectedIndexChanged

        SetControls()

    End Sub

    Private Sub OpenEditForm()

        If lstMain.SelectedItems.Count = 0 Then
            MsgBox("You must select a field before editing it.")
            Exit Sub
        End If

        With New frmCustomizeEdit
            .KeyValue = GetComboListBoxItemValue(lstMain)
            .ShowDialog()

            ' Cleanup:
            .Dispose()
        End With

        ' Reload the list in case an item was modified:
        PopulateList()

    End Sub

    Private Sub PopulateList()
        Dim DA As OleDbDataAdapter
        Dim DT As New DataTable
        Dim DR As DataRow
        Dim i As Integer
        Dim SQL As String = "SELECT * FROM FieldList WHERE (TableListID = "
        Dim SuffixText As String
        Dim SelectedItemKey As Integer

        Try

            ' If lstMain.SelectedItems.Count is zero then SelectedItemKey will be set to -1:
            If lstMain.SelectedItems.Count > 0 Then
                ' The key is read before Items.Clear, which drops the selection, so that the same
                ' field can be reselected after the reload.
                SelectedItemKey = GetComboListBoxItemValue(lstMain)
            Else
                SelectedItemKey = -1
            End If

            ' Clear the list controls:
            lstMain.Items.Clear()

            ' Ordering by FieldPosition keeps list index order equal to display order, which the
            ' Up/Down swaps rely on. The RollingStockID field is left out, so it can never be
            ' moved or edited here.
            SQL &= AppSpecific.GetTableListID("RollingStock", Nothing).ToString & ") AND (FieldName <> 'RollingStockID') ORDER BY FieldPosition"

            DA = New OleDbDataAdapter(SQL, AppSpecific.cn)
            DA.Fill(DT)

            ' Populating lstMain:
            For i = 0 To DT.Rows.Count - 1
                DR = DT.Rows(i)

                With DR
                    If CBool(.Item("IsVisible")) Then
                        SuffixText = ""
                    Else
                        SuffixText = " - hidden"
                    End If

                    ' FieldPosition is stored in the item's URL slot so SwapItemPositions can read
                    ' it without another query.
                    lstMain.Items.Add(New ComboListBoxItem((.Item("DisplayName") & SuffixText), CInt(.Item("FieldListID")), CStr(.Item("FieldPosition"))))
                End With
            Next

            ' A NewItemKey other than -1 takes precedence over the previous selection.
            If Me.NewItemKey = -1 Then
                If SelectedItemKey = -1 Then
                    ' Nothing was selected so nothing to change to:
                Else
                    ' A field was previously selected so return to that selection:
                    SetComboListBox(lstMain, SelectedItemKey)

                    ' Scroll to the selected item:
                    If lstMain.SelectedIndices.Count > 0 Then
                        lstMain.TopIndex = lstMain.SelectedIndex
                    End If
                End If
            Else
                ' This route is used when a new field is added so the new field can be automatically selected:
                SetComboListBox(lstMain, NewItemKey)
                ' Later reloads, after a move or an edit, keep the user's selection instead.
                NewItemKey = -1

                ' Scroll to the selected item:
                If lstMain.SelectedIndices.Count > 0 Then
                    lstMain.TopIndex = lstMain.SelectedIndex
                End If
            End If

            ' Cleanup:
            DR = Nothing
            DT.Dispose()
            DT = Nothing
            DA.Dispose()
            DA = Nothing

            ' Enable/Disable command buttons based on how many items are in the Main list:
            SetControls()

            ' Send the cursor to the main list:
            lstMain.Select()

        Catch ex As Exception
            DisplayException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Swaps the FieldPosition values of two rows in one transaction, so either both updates land
    ''' or neither does. For example, if index 3 holds position 40 and index 2 holds position 30,
    ''' the row at index 2 gets 40 and the row at index 3 gets 30. The reload then reorders the
    ''' list.
    ''' </summary>
    Private Sub SwapItemPositions(ItemIndex1 As Integer, ItemIndex2 As Integer)

        ' This method accepts two indexes from the List Box and then swaps their positions.

        Dim CBI As ComboListBoxItem

        Dim Item1Key As Integer
        Dim Item1Position As Integer
        Dim Item2Key As Integer
        Dim Item2Position As Integer

        Dim cm As New OleDbCommand
        Dim TR As OleDbTransaction = Nothing

        Try

            ' Get the keys & positions:
            CBI = lstMain.Items.Item(ItemIndex1)
            Item1Key = CBI.ItemValue
            ' The URL slot carries FieldPosition as text (see PopulateList) and is converted back
            ' to Integer here.
            Item1Position = CBI.URL

            CBI = lstMain.Items.Item(ItemIndex2)
            Item2Key = CBI.ItemValue
            Item2Position = CBI.URL

            ' Begin transaction:
            TR = AppSpecific.cn.BeginTransaction(IsolationLevel.Unspecified)

            ' Swapping positions:
            cm.Connection = AppSpecific.cn
            cm.Transaction = TR
            cm.CommandType = CommandType.Text

            ' Item1's position goes to Item2's row, and the next statement does the reverse. Both
            ' use positions read before either update runs.
            cm.CommandText = "UPDATE FieldList SET FieldPosition = " & Item1Position.ToString & " WHERE FieldListID = " & Item2Key.ToString
            cm.ExecuteNonQuery()

            cm.CommandText = "UPDATE FieldList SET FieldPosition = " & Item2Position.ToString & " WHERE FieldListID = " & Item1Key.ToString
            cm.ExecuteNonQuery()

            ' Commit:
            TR.Commit()
            TR.Dispose()

            ' Reload the form with the new order:
            PopulateList()

        Catch ex As Exception
            ' If BeginTransaction threw, TR is still Nothing. The inner Try absorbs that error so
            ' the original exception is the one displayed.
            Try
                TR.Rollback()
                TR.Dispose()
            Catch ex2 As Exception
            End Try

            DisplayException(ex)
        End Try

        ' Cleanup:
        TR = Nothing
        cm.Dispose()
        cm = Nothing

    End Sub

    Private Sub SetControls()

        cmdEditSelectedItem.Enabled = lstMain.SelectedItems.Count > 0
        cmdExit.Enabled = True

        ' Move up and down buttons:
        cmdUp.Enabled = lstMain.SelectedIndex >= 1
        ' These are the same bounds the Up/Down click handlers check, so a disabled button matches
        ' a rejected move.
        cmdDown.Enabled = lstMain.SelectedIndex >= 0 And lstMain.SelectedIndex <= lstMain.Items.Count - 2

    End Sub

End Class
