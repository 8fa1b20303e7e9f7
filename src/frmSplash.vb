''' <summary>
''' Splash form that fills its version label on load, then shows the main form when OK is clicked or
''' the timer ticks.
''' </summary>
Public Class frmSplash
    Private Sub frmSplash_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.lblVersion.Text = AppSpecific.GetVersionInfo
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        frmMain.Show()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        ' Repeats the OK action, so the main form appears without user input.
        frmMain.Show()
    End Sub
End Class
