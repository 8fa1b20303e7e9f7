''' <summary>
''' Checks the system settings form: read-only fields, rejection of bad values with one message per
''' failed save, a successful save shown in the About box and stored in the database, and that
''' Cancel stores nothing. Each form's callback is registered with OnForm before the click that
''' opens it, and any values it reads are copied into local variables so they can be asserted after
''' the form closes.
''' </summary>
<Collection("Program")>
Public Class SettingsTests

    <Fact>
    Public Sub SettingsAreCheckedSavedAndShownInAbout()
        Dim d As Driver = Program.Start()
        Dim Info As String = ""

        d.OnForm(Of frmSystemSettings)(Sub(f)
                                           ' Setting text boxes are found on pnlMain by the name
                                           ' txt followed by the setting name.
                                           Dim Setting = Function(Name As String) CType(f.pnlMain.Controls("txt" & Name), TextBox)
                                           Assert.Equal("3", Setting("DatabaseVersion").Text)
                                           Assert.False(Setting("DatabaseVersion").Enabled)
                                           Assert.False(Setting("LicenseAccepted").Enabled)
                                           Setting("OwnerName").Text = "Pat New"
                                           ' A non-numeric and a negative value are each saved
                                           ' once, giving the two identical messages expected
                                           ' below.
                                           For Each Days As String In {"abc", "-1"}
                                               Setting("DaysToKeepDailyBackups").Text = Days
                                               f.cmdSave.PerformClick()
                                           Next
                                           ' The label of the rejected setting is marked with
                                           ' WarningBackColor.
                                           Assert.Equal(WarningBackColor, f.pnlMain.Controls("lblDaysToKeepDailyBackups").BackColor)
                                           Setting("DaysToKeepDailyBackups").Text = "2"
                                           ' A single space counts as a missing railroad name, so
                                           ' this save fails although the days value is now valid.
                                           Setting("RailroadName").Text = " "
                                           f.cmdSave.PerformClick()
                                           ' The stored value is still the one from the
                                           ' first-start database, so a failed save writes no
                                           ' field at all, valid ones included.
                                           Assert.Equal("5", AppSpecific.GetSettingValue("DaysToKeepDailyBackups"))
                                           Setting("RailroadName").Text = "Pat's Line"
                                           f.cmdSave.PerformClick()
                                       End Sub)
        d.Run(Sub() Main.cmdSystemSettings.PerformClick())
        ' Messages arrive in the order of the failed saves; the final save with a railroad name
        ' adds none.
        Assert.Equal({"Days To Keep Daily Backups must be a whole number of 0 or more.",
                      "Days To Keep Daily Backups must be a whole number of 0 or more.",
                      "Railroad Name is required."}, d.Messages)

        d.OnForm(Of frmAbout)(Sub(f)
                                  Info = f.lblInfo.Text
                                  f.cmdOK.PerformClick()
                              End Sub)
        d.Run(Sub() Main.cmdAbout.PerformClick())
        Assert.Contains("Owner Name: Pat New", Info)
        Assert.Contains("Railroad Name: Pat's Line", Info)
        ' The query reads the database file directly, confirming the value was stored and not only
        ' shown.
        Assert.Equal("2", Query("SELECT SettingValue FROM Setting WHERE SettingName = 'DaysToKeepDailyBackups'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub CancelSavesNothing()
        Dim d As Driver = Program.Start()

        d.OnForm(Of frmSystemSettings)(Sub(f)
                                           f.pnlMain.Controls("txtOwnerName").Text = "Somebody Else"
                                           f.cmdCancel.PerformClick()
                                       End Sub)
        d.Run(Sub() Main.cmdSystemSettings.PerformClick())
        ' The owner is still the one FirstStart entered after its blank first answer.
        Assert.Equal("Jo Owner", Query("SELECT SettingValue FROM Setting WHERE SettingName = 'OwnerName'").Rows(0)(0))
    End Sub

End Class
