''' <summary>
''' Blocks use of the program until the license is accepted. The OK button follows the acceptance
''' checkbox. OK saves the acceptance and the database version, while Exit quits the whole program.
''' </summary>
Public Class frmAcceptLicense
    Private Sub frmAcceptLicense_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            txtLicenseText.Text = AppSpecific.GetLicenseText()
            cmdOK.Select()

        Catch excError As Exception
            DisplayException(excError)

        End Try

    End Sub

    Private Sub chkAccept_CheckedChanged(sender As Object, e As EventArgs) Handles chkAccept.CheckedChanged
        ' OK can be clicked only while the box is checked.
        cmdOK.Enabled = chkAccept.Checked

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Try
            AppSpecific.SetSettingValue("LicenseAccepted", Boolean.TrueString)
            ' If this write throws, the acceptance saved just before stays stored and the form
            ' stays open.
            AppSpecific.SetSettingValue("DatabaseVersion", 3.ToString())
            Me.Close()

        Catch excError As Exception
            DisplayException(excError)

        End Try

    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        ' Application.Exit ends the whole program, not just this form.
        Application.Exit()

    End Sub

    Private Sub cmdCopyToClipboard_Click(sender As Object, e As EventArgs) Handles cmdCopyToClipboard.Click
        Try
            My.Computer.Clipboard.SetText(txtLicenseText.Text, TextDataFormat.Text)
            MsgBox("Text has been successfully copied to the Windows Clipboard.")

        Catch excError As Exception
            DisplayException(excError)

        End Try

    End Sub

End Class
