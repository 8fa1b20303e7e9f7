''' <summary>
''' Covers starting the program: the splash screen's version label, a first start that builds a new
''' database from nothing, and the licence screen on an existing database. The first-start test
''' relies on FirstStart having deleted the data folder and queued its three answers, and then
''' checks what the Driver collected, the seeded lookup tables, the stored settings and the files
''' left in the data folder.
''' </summary>
<Collection("Program")>
Public Class StartTests

    <Fact>
    Public Sub SplashShowsVersion()
        Dim d As New Driver
        ' The splash is shown and closed in one Run without clicking OK.
        d.Run(Sub()
                  Dim Splash = Global.TrainDBPlus.My.MyProject.Forms.frmSplash
                  Splash.Show()
                  Assert.StartsWith("Version ", Splash.lblVersion.Text)
                  Splash.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub FirstStartBuildsTheDatabaseAndShowsTheMainWindow()
        Dim d As Driver = Program.FirstStart()

        ' The not-found notice is the only message, so none of the answers to the prompts raised
        ' an error.
        Assert.Equal({"Database not found - new database will be created."}, d.Messages)
        ' An empty queue means all three queued answers were used, the blank owner answer
        ' included.
        Assert.Empty(d.Inputs)
        d.Run(Sub()
                  Assert.True(Main.Visible)
                  Assert.Equal(23, AppSpecific.GetRecordCount("Color"))
                  Assert.Equal(38, AppSpecific.GetRecordCount("ReportingMark"))
                  Assert.Equal(26, AppSpecific.GetRecordCount("RollingStockType"))
                  Assert.Equal(5, AppSpecific.GetRecordCount("YardLocation"))
                  Assert.Equal("Jo's & Sons RR", AppSpecific.GetSettingValue("RailroadName"))
                  Assert.Equal("True", AppSpecific.GetSettingValue("LicenseAccepted"))
                  ' The reporting mark list starts with its two filter entries before the first
                  ' real mark.
                  Assert.Equal({"~ All Records", "~ Undecorated", "AMTK"}, Main.cboReportingMark.Items.Cast(Of Object).Take(3).Select(Function(i) i.ToString))
              End Sub)
        ' Neither working copy is left in the data folder after the database is built.
        Assert.False(IO.File.Exists(IO.Path.Combine(DataPath, "Hold.mdb")))
        Assert.False(IO.File.Exists(IO.Path.Combine(DataPath, "Temp.mdb")))
    End Sub

    <Fact>
    Public Sub TheLicenceScreenShowsTheAgreementAndTheLicence()
        Dim d As Driver = Program.Start()
        Dim Text As String = "", Status As String = ""

        d.OnForm(Of frmLicense)(Sub(f)
                                    Text = f.txtLicenseText.Text
                                    Status = f.lblLicenseStatus.Text
                                    ' The database is already Standard, so upgrading only shows
                                    ' the message checked below.
                                    f.cmdUpgradeLicense.PerformClick()
                                    f.cmdOK.PerformClick()
                                End Sub)
        d.Run(Sub() Main.cmdLicense.PerformClick())
        Assert.StartsWith("TRAIN DB PLUS - LICENSE AGREEMENT", Text)
        Assert.StartsWith("Your current license is:  Standard (# ", Status)
        Assert.Equal({"Your license has already been upgraded to Standard."}, d.Messages)
    End Sub

End Class
