''' <summary>
''' Checks helper routines without the running program: column names, file extensions, display
''' names, text length checks and change detection across nested controls.
''' </summary>
Public Class HelperTests

    <Fact>
    Public Sub SheetColumnsAreNamedAsExcelNamesThem()
        ' Names count in base 26 with no zero digit. For example, 27 is one 26 plus 1, giving AA,
        ' and 52 is one 26 plus 26, giving AZ.
        Assert.Equal({"A", "Z", "AA", "AZ", "BA", "IV"}, {1, 26, 27, 52, 53, 256}.Select(AddressOf Miscellaneous.GetExcelColumnName))
    End Sub

    <Fact>
    Public Sub ExtensionsComeWithoutTheirDot()
        Assert.Equal("XLSX", Miscellaneous.GetFileNameExtension("C:\x\Cars.XLSX"))
        ' Only a dot in the last part of the path counts, and the case is kept.
        Assert.Equal("", Miscellaneous.GetFileNameExtension("C:\x.y\Cars"))
        Assert.Equal("psv", Miscellaneous.GetFileNameExtension("/home/x/list.v2.psv"))
    End Sub

    <Fact>
    Public Sub DisplayNamesGetTheirSpaces()
        Assert.Equal("Rolling Stock Type", AppSpecific.AddDisplaySpaces("RollingStockType"))
        Assert.Equal("DCC Status", AppSpecific.AddDisplaySpaces("DCCStatus"))
        ' A space goes before a capital that starts a word and before a digit. A run of capitals
        ' such as DCC stays whole, and the ID after the 1 is not split off.
        Assert.Equal("User List 1ID", AppSpecific.AddDisplaySpaces("UserList1ID"))
    End Sub

    <Fact>
    Public Sub AMaximumLengthOfZeroSetsNoLimit()
        Dim Message As String = ""
        ControlHandling.CheckTextBox(New TextBox With {.Text = "Any length"}, "Notes", Message, 0)
        Assert.Equal("", Message)
        ControlHandling.CheckTextBox(New TextBox With {.Text = "Too long"}, "Notes", Message, 3)
        Assert.Equal("Notes may not exceed 3 characters.", Message)
    End Sub

    <Fact>
    Public Sub ListChangesAreSeenUnlessExcluded()
        Dim Group As New GroupBox, List As New ListBox, View As New ListView
        View.Items.Add("A")
        Group.Controls.AddRange({List, View})
        Dim Panel As New Panel
        Panel.Controls.Add(Group)

        FormHandling.SaveValues(Panel)
        List.Items.Add("New")
        ' The ListBox's new item inside the GroupBox is seen. With the first flag True and the
        ' second False, the ListView's selection is still ignored, so the second flag governs the
        ' ListView.
        Assert.True(FormHandling.HasChanged(Panel))
        Assert.False(FormHandling.HasChanged(Panel, False, False))
        FormHandling.SaveValues(Panel)
        View.Items(0).Selected = True
        Assert.True(FormHandling.HasChanged(Panel))
        Assert.False(FormHandling.HasChanged(Panel, True, False))
    End Sub

End Class
