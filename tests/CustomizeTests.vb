<Collection("Program")>
Public Class CustomizeTests

    <Fact>
    Public Sub ADefaultColorStartsNewRecordsAndInsertBringsItBack()
        Dim d As Driver = Program.Start()

        d.OnForm(Of frmCustomizeList)(Sub(f)
                                          ControlHandling.SetComboListBox(f.lstMain, "Color 1")
                                          f.cmdEditSelectedItem.PerformClick()
                                          f.cmdExit.PerformClick()
                                      End Sub)
        d.OnForm(Of frmCustomizeEdit)(Sub(f)
                                          Assert.False(f.txtDefaultValue.Visible)
                                          ControlHandling.SetComboListBox(f.cboDefaultValue, "Blue")
                                          f.cmdSave.PerformClick()
                                      End Sub)
        d.Run(Sub() Main.cmdCustomize.PerformClick())

        d.OnForm(Of frmEdit)(Sub(e)
                                 Dim Color As cboEx = Field(Of cboEx)(e, "cboColor1ID")
                                 Assert.Equal("Blue", Color.Text)
                                 Raise(Color, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                                 Assert.Equal(-1, Color.SelectedIndex)
                                 Raise(Color, "OnKeyDown", New KeyEventArgs(Keys.Insert))
                                 Assert.Equal("Blue", Color.Text)
                                 e.cmdCancel.PerformClick()
                             End Sub)
        d.Run(Sub() Main.cmdAddNewRollingStock.PerformClick())
        Assert.Empty(d.Messages)
    End Sub

    <Fact>
    Public Sub MovingAFieldDownSwapsItsPlaceOnTheEditForm()
        Dim d As Driver = Program.Start()
        Dim Order As String() = Nothing

        d.OnForm(Of frmCustomizeList)(Sub(f)
                                          f.lstMain.SelectedIndex = 0
                                          Assert.False(f.cmdUp.Enabled)
                                          f.cmdDown.PerformClick()
                                          Order = f.lstMain.Items.Cast(Of Object).Take(2).Select(Function(i) i.ToString).ToArray
                                          f.cmdExit.PerformClick()
                                      End Sub)
        d.Run(Sub() Main.cmdCustomize.PerformClick())
        Assert.Equal({"Manufacturer Stock Number", "Manufacturer"}, Order)

        d.OnForm(Of frmEdit)(Sub(e)
                                 Assert.True(Field(Of TextBox)(e, "txtManufacturerStockNumber").Top < Field(Of cboEx)(e, "cboManufacturerID").Top)
                                 e.cmdCancel.PerformClick()
                             End Sub)
        d.Run(Sub() Main.cmdAddNewRollingStock.PerformClick())
    End Sub

End Class
