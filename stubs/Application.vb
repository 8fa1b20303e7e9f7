' Stand-in for System.Windows.Forms.Application where the program calls it. Under Mono,
' Application.Exit closes the open forms without raising their FormClosed events, so frmMain's
' shutdown backups never ran; here each open form is closed first, as .NET does, and then the
' run-time's Exit ends the program.
Friend NotInheritable Class Application

  Public Shared ReadOnly Property ExecutablePath As String
    Get
      Return Windows.Forms.Application.ExecutablePath
    End Get
  End Property

  Public Shared Sub [Exit]()
    For Each OpenForm As Form In Windows.Forms.Application.OpenForms.Cast(Of Form).Reverse.ToList
      OpenForm.Close()
    Next
    Windows.Forms.Application.Exit()
  End Sub

End Class
