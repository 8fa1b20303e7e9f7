Public Class HelperTests

    <Fact>
    Public Sub SheetColumnsAreNamedAsExcelNamesThem()
        Assert.Equal({"A", "Z", "AA", "AZ", "BA", "IV"}, {1, 26, 27, 52, 53, 256}.Select(AddressOf Miscellaneous.GetExcelColumnName))
    End Sub

    <Fact>
    Public Sub ExtensionsComeWithoutTheirDot()
        Assert.Equal("XLSX", Miscellaneous.GetFileNameExtension("C:\x\Cars.XLSX"))
        Assert.Equal("", Miscellaneous.GetFileNameExtension("C:\x.y\Cars"))
        Assert.Equal("psv", Miscellaneous.GetFileNameExtension("/home/x/list.v2.psv"))
    End Sub

    <Fact>
    Public Sub DisplayNamesGetTheirSpaces()
        Assert.Equal("Rolling Stock Type", AppSpecific.AddDisplaySpaces("RollingStockType"))
        Assert.Equal("DCC Status", AppSpecific.AddDisplaySpaces("DCCStatus"))
        Assert.Equal("User List 1ID", AppSpecific.AddDisplaySpaces("UserList1ID"))
    End Sub

End Class
