' Shows the program's license text and current license status, and lets the user upgrade to a
' Standard license by entering a license number. Both loading the form and a successful upgrade
' call ShowStatus to refresh the display. The upgrade formats the installation number, fills the
' prompt's placeholders, reads the user's input, and accepts it only when it equals GetHash of the
' digits-only installation number. An accepted number is saved to the license file.
Option Explicit On
Option Strict On

Imports System.IO

Public Class frmLicense

    ''' <summary>
    ''' The bracketed placeholders are filled in cmdUpgradeLicense_Click, which overwrites this
    ''' field, so later clicks find no placeholders and reuse the text filled on the first click.
    ''' </summary>
    Private UpgradePrompt As String = "Upgrading to a Standard license unlocks all program features, and " &
        "removes all limits on how many records you may enter.  To begin the upgrade process, email your " &
        "name and installation number ([installation_number]) to licensing@vendor.example.  You will " &
        "receive a response with a link that will allow you to purchase the upgrade via PayPal.  As of [upgrade_price_date], " &
        "the current upgrade price is [upgrade_price]." & vbCrLf & vbCrLf &
        "After your payment is completed, you will receive another email with your license number.  Simply enter " &
        "that number into the box below, click the OK button, and your Standard license will become effective " &
        "immediately." & vbCrLf & vbCrLf &
        "Please direct any questions to licensing@vendor.example."

    Private Sub frmLicense_Load(sender As Object, e As EventArgs) Handles Me.Load
        ShowStatus()
        cmdOK.Select()
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub cmdCopyToClipboard_Click(sender As Object, e As EventArgs) Handles cmdCopyToClipboard.Click
        Try
            My.Computer.Clipboard.SetText(txtLicenseText.Text, TextDataFormat.Text)
            MsgBox("License text has been successfully copied to the Windows Clipboard.")
        Catch ex As Exception
            DisplayException(ex, "C:\Data\VS 2017\TrainDBPlus\frmLicense.vb", "cmdCopyToClipboard_Click", 22)
        End Try
    End Sub

    Private Sub cmdUpgradeLicense_Click(sender As Object, e As EventArgs) Handles cmdUpgradeLicense.Click
        Dim InstallNumber As String = GetInstallationNumber()

        If IsStandardLicense() Then
            MsgBox("Your license has already been upgraded to Standard.")
            Exit Sub
        End If

        Dim LicenseNumber As String
        Try
            ' Groups the number as 3-3-rest for display, so "123456789" becomes "123-456-789";
            ' fewer than six characters makes Substring throw, which the Catch reports.
            InstallNumber = Strings.Left(InstallNumber, 3) & "-" & InstallNumber.Substring(3, 3) & "-" & InstallNumber.Substring(6)
            UpgradePrompt = UpgradePrompt.Replace("[installation_number]", InstallNumber).Replace("[upgrade_price_date]", "4/15/2023").Replace("[upgrade_price]", UpgradePrice)
            ' The dashes added for display are removed again, so the hash is computed on digits
            ' only.
            InstallNumber = RemoveNonDigits(InstallNumber)
            ' Non-digits in the input are dropped, so pasted dashes or spaces don't matter; a
            ' cancelled InputBox gives an empty string and nothing happens.
            LicenseNumber = RemoveNonDigits(InputBox(UpgradePrompt))
            If LicenseNumber.Length > 0 Then
                If GetHash(InstallNumber) = LicenseNumber Then
                    ' The license file is written before it is marked hidden, read-only and
                    ' system, and ShowStatus then rereads the new status.
                    WriteTextFile(GetLicenseFileSpec(), LicenseNumber, False)
                    File.SetAttributes(GetLicenseFileSpec(), FileAttributes.Hidden Or FileAttributes.ReadOnly Or FileAttributes.System)
                    ShowStatus()
                    MsgBox("You have successfully upgraded to a Standard license.")
                Else
                    MsgBox("Invalid license number.")
                End If
            End If
        Catch ex As Exception
            DisplayException(ex, "C:\Data\VS 2017\TrainDBPlus\frmLicense.vb", "cmdUpgradeLicense_Click", 46)
        End Try
    End Sub

    Private Sub ShowStatus()

        Dim LicenseNumber As String = GetLicenseNumber()

        txtLicenseText.Text = GetLicenseText()

        ' The number in parentheses appears only when GetLicenseNumber returns a non-empty string.
        lblLicenseStatus.Text = "Your current license is:  " & GetLicenseType() _
            & If(LicenseNumber.Length = 0, "", " (# " & LicenseNumber & ")")
        ' Green marks a Standard license; every other license type is shown in red.
        lblLicenseStatus.ForeColor = If(IsStandardLicense(), Color.Green, Color.Red)

    End Sub
End Class
