''' <summary>
''' Changes field settings in the customize windows, then opens a new or existing rolling stock
''' record to check the effect on its edit form. Handlers for frmCustomizeList and frmCustomizeEdit
''' are queued before the Run that opens them. They are used in the order the windows open, so a
''' list handler that edits two fields needs two editor handlers after it. Most tests also assert
''' that no message box appeared.
''' </summary>
<Collection("Program")>
Public Class CustomizeTests

    <Fact>
    Public Sub DefaultsOfAColorAndAYesNoFieldStartNewRecordsAndInsertBringsTheColorBack()
        Dim d As Driver = Program.Start()

        d.OnForm(Of frmCustomizeList)(Sub(f)
                                          ' Each cmdEditSelectedItem opens a customize editor
                                          ' modally. The next frmCustomizeEdit handler answers it:
                                          ' first for Color 1, then for the yes/no field.
                                          ControlHandling.SetComboListBox(f.lstMain, "Color 1")
                                          f.cmdEditSelectedItem.PerformClick()
                                          ControlHandling.SetComboListBox(f.lstMain, "Needs Repair Or Adjustment")
                                          f.cmdEditSelectedItem.PerformClick()
                                          f.cmdExit.PerformClick()
                                      End Sub)
        d.OnForm(Of frmCustomizeEdit)(Sub(f)
                                          ' A lookup field takes its default from cboDefaultValue,
                                          ' so the free-text box stays hidden.
                                          Assert.False(f.txtDefaultValue.Visible)
                                          ControlHandling.SetComboListBox(f.cboDefaultValue, "Blue")
                                          f.cmdSave.PerformClick()
                                      End Sub)
        d.OnForm(Of frmCustomizeEdit)(Sub(f)
                                          ' The yes/no field takes its default as text, and "yes"
                                          ' must make new records start checked.
                                          f.txtDefaultValue.Text = "yes"
                                          f.cmdSave.PerformClick()
                                      End Sub)
        d.Run(Sub() Main.cmdCustomize.PerformClick())

        d.OnForm(Of frmEdit)(Sub(e)
                                 Assert.True(Field(Of CheckBox)(e, "chkNeedsRepairOrAdjustment").Checked)
                                 Dim Color As cboEx = Field(Of cboEx)(e, "cboColor1ID")
                                 Assert.Equal("Blue", Color.Text)
                                 ' OnKeyDown is protected, so Raise calls it through reflection.
                                 ' Delete clears the choice to index -1, and Insert brings back
                                 ' the field's default, Blue.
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
    Public Sub ALookupFieldWithNoStoredDefaultOpensInCustomizeAndOnTheEditForm()
        Dim d As Driver = Program.Start()

        ' Clearing the stored default directly tests a lookup field with no default at all. The
        ' customize editor must open with nothing selected, and the edit form must still build its
        ' Scale combo without a message.
        Execute("UPDATE FieldList SET DefaultValue = NULL WHERE FieldName = 'ScaleID'")
        d.OnForm(Of frmCustomizeList)(Sub(f)
                                          ControlHandling.SetComboListBox(f.lstMain, "Scale")
                                          f.cmdEditSelectedItem.PerformClick()
                                          f.cmdExit.PerformClick()
                                      End Sub)
        d.OnForm(Of frmCustomizeEdit)(Sub(f)
                                          Assert.Equal(-1, f.cboDefaultValue.SelectedIndex)
                                          f.cmdCancel.PerformClick()
                                      End Sub)
        d.Run(Sub() Main.cmdCustomize.PerformClick())
        d.OnForm(Of frmEdit)(Sub(e)
                                 Assert.NotNull(Field(Of cboEx)(e, "cboScaleID"))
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
                                          ' With the first field selected, Up is disabled. Down
                                          ' swaps the first field with the second, so Manufacturer
                                          ' and Manufacturer Stock Number change places.
                                          f.lstMain.SelectedIndex = 0
                                          Assert.False(f.cmdUp.Enabled)
                                          f.cmdDown.PerformClick()
                                          Order = f.lstMain.Items.Cast(Of Object).Take(2).Select(Function(i) i.ToString).ToArray
                                          f.cmdExit.PerformClick()
                                      End Sub)
        d.Run(Sub() Main.cmdCustomize.PerformClick())
        Assert.Equal({"Manufacturer Stock Number", "Manufacturer"}, Order)

        d.OnForm(Of frmEdit)(Sub(e)
                                 ' The edit form lays out fields in this order, so the stock
                                 ' number box now sits above the manufacturer combo.
                                 Assert.True(Field(Of TextBox)(e, "txtManufacturerStockNumber").Top < Field(Of cboEx)(e, "cboManufacturerID").Top)
                                 e.cmdCancel.PerformClick()
                             End Sub)
        d.Run(Sub() Main.cmdAddNewRollingStock.PerformClick())
    End Sub

    <Fact>
    Public Sub AHiddenFieldShownAgainKeepsItsValues()
        Dim d As Driver = Program.Start()
        Dim Price As String = ""

        ' Hidden fields are listed with the " - hidden" suffix. Each pass opens one of them, makes
        ' it visible and uses its own Run.
        For Each Name As String In {"Purchase Price - hidden", "Purchase Date - hidden"}
            d.OnForm(Of frmCustomizeList)(Sub(f)
                                              ControlHandling.SetComboListBox(f.lstMain, Name)
                                              f.cmdEditSelectedItem.PerformClick()
                                              f.cmdExit.PerformClick()
                                          End Sub)
            d.OnForm(Of frmCustomizeEdit)(Sub(f)
                                              f.chkIsVisible.Checked = True
                                              f.cmdSave.PerformClick()
                                          End Sub)
            d.Run(Sub() Main.cmdCustomize.PerformClick())
        Next
        ' The action given to AddCar fills in the two fields that were just made visible.
        AddCar(d, "UP", "Tank Car", Sub(e)
                                        Field(Of TextBox)(e, "txtPurchasePrice").Text = "12.5"
                                        Field(Of DateTimePicker)(e, "dtpPurchaseDate").Value = New Date(2023, 4, 15)
                                    End Sub)
        d.OnForm(Of frmEdit)(Sub(e)
                                 Price = Field(Of TextBox)(e, "txtPurchasePrice").Text
                                 Assert.Equal(New Date(2023, 4, 15), Field(Of DateTimePicker)(e, "dtpPurchaseDate").Value)
                                 Assert.False(Field(Of CheckBox)(e, "chkSold").Checked)
                                 e.cmdCancel.PerformClick()
                             End Sub)
        ' Reopening the first car must show the price as currency in the current culture, the date
        ' unchanged and Sold still clear.
        d.Run(Sub()
                  Main.lvwMain.Items(0).Selected = True
                  Main.cmdEditSelectedRollingStock.PerformClick()
              End Sub)
        Assert.Equal(Format(12.5D, "C"), Price)
        Assert.Empty(d.Messages)
    End Sub

End Class
