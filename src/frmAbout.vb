''' <summary>
''' Shows an About dialog whose labels are filled on load from application settings and license
''' values. A What's New button shows release notes in a message box. A copy button puts the dialog
''' text on the clipboard, undoing the ampersand escaping that the load step applies for label
''' display.
''' </summary>
Public Class frmAbout
    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strLicenseNumber As String = AppSpecific.GetLicenseNumber()
        ' The license type is wrapped in parentheses so that it follows the number, as in "1234
        ' (Standard)".
        Dim strLicenseType As String = "(" & AppSpecific.GetLicenseType() & ")"

        lblVersion.Text = AppSpecific.GetVersionInfo
        ' Trim drops the joining space when the license number is blank. Ampersands in the
        ' railroad name are doubled because a label treats a single & as a mnemonic marker, so
        ' "Smith & Sons" becomes "Smith && Sons" and shows as "Smith & Sons".
        lblInfo.Text = "Database Version: " & AppSpecific.GetSettingValue("DatabaseVersion") & vbCrLf &
                       "Installation #: " & AppSpecific.GetInstallationNumber() & vbCrLf &
                       "License #: " & String.Concat(strLicenseNumber, " ", strLicenseType).Trim() & vbCrLf &
                       "Owner Name: " & AppSpecific.GetSettingValue("OwnerName") & vbCrLf &
                       "Railroad Name: " & AppSpecific.GetSettingValue("RailroadName").Replace("&", "&&")

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.Close()

    End Sub

    Private Sub cmdWhatsNew_Click(sender As Object, e As EventArgs) Handles cmdWhatsNew.Click
        ' The notes include the current file version and the upgrade price, so they follow those
        ' values.
        Dim strText As String = "Changes in Version " & ConstantsAndEnums.BuildInfo.FileVersion & ":" & vbCrLf & vbCrLf &
            "" &
            "• All users are now automatically granted a free standard license (this was " &
                "previously a " & AppSpecific.UpgradePrice & " upgrade) and the license text has been clarified." & vbCrLf &
            "• The Import screen informational message, previously displayed only when the " &
                "screen was opened, has been expanded and improved, and can now be displayed " &
                "on demand via a Help button." & vbCrLf &
            "• The import process now includes an option to delete existing records, to " &
                "avoid creating duplicate records if the import needs to be repeated." & vbCrLf &
            "• An informational message has been added to the Reports And Data Exports " &
                "screen; the message is displayed both when the screen is opened and on " &
                "demand via a Help button." & vbCrLf &
            "• The positions of the Data Imports and Reports + Data Export buttons on the " &
                "main menu have been exchanged, to create a more logical control flow." & vbCrLf &
            "• An Inquiries button has been added to the main menu to display the vendor's " &
                "contact information."

        MsgBox(strText)

    End Sub

    Private Sub cmdCopyToClipboard_Click(sender As Object, e As EventArgs) Handles cmdCopyToClipboard.Click
        Try
            ' Only lblInfo had its ampersands doubled, so only its && pairs are turned back into
            ' &.
            My.Computer.Clipboard.SetText(String.Concat(lblTitle.Text, vbCrLf, lblVersion.Text, vbCrLf, lblInfo.Text.Replace("&&", "&"), vbCrLf), TextDataFormat.Text)
            MsgBox("Text has been successfully copied to the Windows Clipboard.")

        Catch excError As Exception
            ' If the clipboard call fails, the success message is skipped.
            DisplayException(excError)

        End Try

    End Sub
End Class
