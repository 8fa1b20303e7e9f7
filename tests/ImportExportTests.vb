''' <summary>
''' Imports rolling stock from workbook, comma-separated and pipe-separated files through the import
''' window, and exports it through the reports window. The RollingStock table is then read directly
''' and compared with the expected rows. Import and Export queue the file for the next file dialog,
''' and a handler for their window, before the Run that opens it. The tests cover new and existing
''' list entries, a missing required field, a malformed file and an export-import round trip.
''' </summary>
<Collection("Program")>
Public Class ImportExportTests

    ''' <summary>
    ''' The sample files are read from a data folder beside the test assembly.
    ''' </summary>
    Private Shared ReadOnly DataFolder As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(ImportExportTests).Assembly.Location), "data")

    ''' <summary>
    ''' The LEFT JOINs keep a car even when one of its lookups is missing. Ordering by
    ''' RollingStockID lists the cars in the order they were added.
    ''' </summary>
    Private Const CarsSql As String = "SELECT M.ManufacturerName, RS.ManufacturerStockNumber, RM.ReportingMarkName, RS.RoadNumber, RST.RollingStockTypeName, S.ScaleName, RS.Notes " &
        "FROM RollingStock RS LEFT JOIN Manufacturer M USING (ManufacturerID) LEFT JOIN ReportingMark RM USING (ReportingMarkID) " &
        "LEFT JOIN RollingStockType RST USING (RollingStockTypeID) LEFT JOIN Scale S USING (ScaleID) ORDER BY RS.RollingStockID"

    Private Shared Function Cars() As String()
        ' Each row becomes its fields joined with "|". A null field, such as empty Notes, joins as
        ' an empty string.
        Return Query(CarsSql).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray
    End Function

    ''' <summary>
    ''' Data Imports with one header row and the columns A to G mapped in the order of the form.
    ''' </summary>
    Private Shared Sub Import(d As Driver, File As String, Optional Sheet As String = Nothing, Optional DeleteExisting As Boolean = False,
                              Optional Look As Action(Of frmImport) = Nothing)
        ' The file is queued before the window opens, so the open dialog raised by cmdSelectFile
        ' takes it.
        d.Files.Enqueue(File)
        d.OnForm(Of frmImport)(Sub(f)
                                   f.cmdSelectFile.PerformClick()
                                   If Sheet IsNot Nothing Then ControlHandling.SetComboListBox(f.cboWorksheet, Sheet)
                                   f.cboColumnHeaderRows.SelectedIndex = 1
                                   Dim Column As Integer = 0
                                   For Each cbo As ComboBox In {f.cboManufacturer, f.cboManufacturerStockNumber, f.cboReportingMark, f.cboRoadNumber, f.cboRollingStockType, f.cboScale, f.cboNotes}
                                       ' Column is increased before it is used, so the first combo
                                       ' gets 1 and Notes, the seventh, gets 7.
                                       Column += 1
                                       ControlHandling.SetComboListBox(cbo, Column)
                                   Next
                                   f.chkDeleteExisting.Checked = DeleteExisting
                                   ' Look runs after the mapping and before the import, so it sees
                                   ' the form as it will be imported.
                                   If Look IsNot Nothing Then Look(f)
                                   f.cmdImportData.PerformClick()
                                   f.cmdExit.PerformClick()
                               End Sub)
        d.Run(Sub() Main.cmdDataImports.PerformClick())
    End Sub

    Private Shared Sub Export(d As Driver, File As String)
        ' When File is Nothing, Driver cancels the save dialog.
        d.Files.Enqueue(File)
        d.OnForm(Of frmReportsAndDataExports)(Sub(f)
                                                  f.cmdExportRollingStock.PerformClick()
                                                  f.cmdExit.PerformClick()
                                              End Sub)
        d.Run(Sub() Main.cmdReportsAndDataExports.PerformClick())
    End Sub

    <Theory>
    <InlineData("Cars.xlsx")>
    <InlineData("Cars.xls")>
    <InlineData("Cars.csv")>
    <InlineData("Cars.psv")>
    Public Sub RollingStockIsImportedWithNewAndExistingListEntries(File As String)
        Dim d As Driver = Program.Start()
        ' Cars.xlsx and Cars.xls both start with "Cars.xls", so only those two are treated as
        ' workbooks and get a worksheet chosen.
        Dim IsWorkbook As Boolean = File.StartsWith("Cars.xls")

        Import(d, IO.Path.Combine(DataFolder, File), If(IsWorkbook, "Cars", Nothing), Look:=Sub(f)
                                                                                               If IsWorkbook Then Assert.Equal({"Cars", "Other Sheet"}, f.cboWorksheet.Items.Cast(Of Object).Select(Function(i) i.ToString))
                                                                                               Assert.Equal({"A", "IV"}, {f.cboReportingMark.Items(0).ToString, f.cboNotes.Items(256).ToString})
                                                                                               ' The preview's first row shows 1 and then the
                                                                                               ' file's first two header cells.
                                                                                               Assert.Equal({"1", "Manufacturer", "Stock Number"}, {0, 1, 2}.Select(Function(c) f.lvwMain.Items(0).SubItems(c).Text))
                                                                                           End Sub)
        Assert.Contains("3 records successfully imported.", d.Messages)
        ' A quoted note keeps its inner quotes. Empty Notes and a missing stock number both come
        ' back as empty strings.
        Assert.Equal({"Atlas|1001|ATSF|1234567890|Box Car|HO|Weathered, with ""chalk"" marks", "Prairie Shops|2002|XYZ|55|Ore Car|N|", "Kato||ATSF|99|Hopper|Nn3|Kit"}, Cars)
        Assert.Equal(22, Query("SELECT * FROM Manufacturer").Rows.Count)
        Assert.Equal(39, Query("SELECT * FROM ReportingMark").Rows.Count)
    End Sub

    <Fact>
    Public Sub ARowWithoutReportingMarkStopsTheImport()
        Dim d As Driver = Program.Start()
        Dim File As String = IO.Path.Combine(IO.Path.GetTempPath, "NoMark.csv")

        ' The third line of the file lacks a reporting mark, so the message ends with row 3,
        ' counting the header as row 1. Nothing is imported, not even the valid second row.
        IO.File.WriteAllLines(File, {"Maker,No.,Mark,Road,Type,Scale,Notes", "Atlas,1,ATSF,1,Box Car,HO,", "Atlas,2,,2,Box Car,HO,"})
        Import(d, File)
        Assert.EndsWith("is missing in the row(s) listed below.  These fields are required.  Please enter the missing data, re-save the file, then attempt the import again." & vbCrLf & vbCrLf & "3", d.Messages.Last)
        Assert.Empty(Cars)
    End Sub

    <Fact>
    Public Sub AnErrorIsShownAndRecordedInTheLogFiles()
        Dim d As Driver = Program.Start()
        Dim File As String = IO.Path.Combine(IO.Path.GetTempPath, "Unclosed.csv")

        ' The quote opened before 1 is never closed, so reading the file fails with
        ' MalformedLineException, which the log must record.
        IO.File.WriteAllLines(File, {"Atlas,""1,ATSF"})
        d.Files.Enqueue(File)
        d.OnForm(Of frmImport)(Sub(f)
                                   f.cmdSelectFile.PerformClick()
                                   f.cmdExit.PerformClick()
                               End Sub)
        d.Run(Sub() Main.cmdDataImports.PerformClick())
        ' Messages(1) holds the error and Messages(2) the notice that follows it; the first
        ' recorded message is not checked.
        Assert.StartsWith("An error has occurred:", d.Messages(1))
        Assert.Equal("Error reading the selected file.", d.Messages(2))
        Dim Log As String = IO.File.ReadAllText(IO.Directory.GetFiles(IO.Path.Combine(DataPath, "LogFiles")).Single)
        Assert.Contains("MalformedLineException", Log)
    End Sub

    <Fact>
    Public Sub ExportedRollingStockImportsAgain()
        Dim d As Driver = Program.Start()
        Dim Before As String()

        Import(d, IO.Path.Combine(DataFolder, "Cars.csv"))
        Before = Cars()
        For Each Extension As String In {"csv", "psv"}
            Dim File As String = IO.Path.Combine(IO.Path.GetTempPath, Guid.NewGuid.ToString & "." & Extension)
            Export(d, File)
            Assert.Equal("3 records successfully exported.", d.Messages.Last)
            Dim Lines As String() = IO.File.ReadAllLines(File)
            Dim Separator As String = If(Extension = "csv", ",", "|")
            Assert.Equal(String.Join(Separator, {"Manufacturer", "ManufacturerStockNumber", "ReportingMark", "RoadNumber", "RollingStockType", "Scale", "Notes"}), Lines(0))
            ' Lines(2) is the second car. Every field is quoted, and an empty Notes is written as
            ' two quote marks.
            Assert.Equal(String.Join(Separator, {"""Prairie Shops""", """2002""", """XYZ""", """55""", """Ore Car""", """N""", """"""}), Lines(2))
            ' Re-importing with DeleteExisting replaces the cars, so the table must match the
            ' snapshot taken after the first import.
            Import(d, File, DeleteExisting:=True)
            Assert.Equal(Before, Cars)
        Next

        ' A cancelled dialog writes nothing.
        Export(d, Nothing)
        Assert.Equal("Export cancelled.", d.Messages.Last)
    End Sub

End Class
