''' <summary>
''' A modal picker: the caller sets the table, field, filter and sort properties and an optional
''' starting ReturnKey, and on load these fill cboSelect and go to ControlHandling.SetComboListBox.
''' Each selection change copies the chosen item's value into ReturnKey, and Select or Cancel closes
''' the form with an OK or Cancel dialog result.
''' </summary>
Public Class frmPickComboBox
    ''' <summary>
    ''' Must be set before Select is clicked, because CloseMe reads Caller.Name then.
    ''' </summary>
    Public Property Caller As System.Windows.Forms.Form

    ''' <summary>
    ''' Stays -1 unless the caller sets it or a selection change occurs.
    ''' </summary>
    Public Property ReturnKey As Integer = -1

    Public Property TableName As String
    Public Property ValueField As String
    Public Property NameField As String
    Public Property WhereClause As String
    Public Property SortByName As Boolean = True
    Public Property AllItemsChoice As Boolean = False

    Private Sub frmPickComboBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cboSelect.Populate(TableName,  ValueField, NameField, WhereClause, SortByName, AllItemsChoice)
        ControlHandling.SetComboListBox(cboSelect, ReturnKey)
    End Sub

    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        CloseMe(True)
    End Sub


    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        CloseMe(False)
    End Sub

    Private Sub cboSelect_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSelect.SelectedIndexChanged
        ' This runs even if the user later cancels, so callers should check the DialogResult
        ' before using ReturnKey.
        ReturnKey = ControlHandling.GetComboListBoxItemValue(cboSelect)
    End Sub

    Private Sub CloseMe(ByVal ReturnSelection As Boolean)
        If ReturnSelection Then
            Dim sProgramName As String = Caller.Name
        End If
        ' ShowDialog returns OK for Select and Cancel for Cancel.
        Me.DialogResult = If(ReturnSelection, DialogResult.OK, DialogResult.Cancel)
        Me.Close()
    End Sub

End Class
