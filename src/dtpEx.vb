''' <summary>
''' Date picker that starts blank by using a single space as its custom format, shows the date once
''' the value changes or the mouse is pressed, and blanks again on Delete.
''' </summary>
Public Class dtpEx
  Inherits DateTimePicker

  Public Sub New()
    Me.Format = DateTimePickerFormat.Custom
    Me.CustomFormat = DateHideFormat
  End Sub

  Protected Overrides Sub OnValueChanged(eventargs As EventArgs)
    MyBase.OnValueChanged(eventargs)
    Me.CustomFormat = DateShowFormat
  End Sub

  Protected Overrides Sub OnMouseDown(e As System.Windows.Forms.MouseEventArgs)
    MyBase.OnMouseDown(e)
    Me.CustomFormat = DateShowFormat
  End Sub

  Protected Overrides Sub OnKeyDown(e As System.Windows.Forms.KeyEventArgs)
    Select Case e.KeyCode
      Case Keys.Delete
        ' SaveDateTimePicker stores a blanked picker as DBNull, so this clears the date.
        Me.CustomFormat = DateHideFormat
    End Select
    MyBase.OnKeyDown(e)
  End Sub

End Class
