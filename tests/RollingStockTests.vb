''' <summary>
''' Drives the rolling-stock screens end to end on a fresh copy of the first-start database: two
''' cars are added, then the main list is checked for sort order, reversal, filtering by type, an
''' edit and a delete. Each form is handled by a callback given to OnForm before the Run that clicks
''' the button opening it. Results are checked both in the list and directly in the database file.
''' </summary>
<Collection("Program")>
Public Class RollingStockTests

    <Fact>
    Public Sub RollingStockIsAddedListedFilteredSortedEditedAndDeleted()
        Dim d As Driver = Program.Start()

        ' Each array holds reporting mark, type, road number and manufacturer, read by index in
        ' the Fill callback below.
        For Each Car As String() In {({"BN", "Caboose", "77", "Kato"}), ({"ATSF", "Box Car", "1234", "Atlas"})}
            AddCar(d, Car(0), Car(1), Sub(e)
                                          Field(Of TextBox)(e, "txtRoadNumber").Text = Car(2)
                                          ControlHandling.SetComboListBox(Field(Of cboEx)(e, "cboManufacturerID"), Car(3))
                                      End Sub)
        Next
        d.Run(Sub()
                  ' BN was added first but lists second, so the list is sorted by reporting mark;
                  ' the type column follows the same rows.
                  Assert.Equal({"ATSF", "BN"}, Texts(Main.lvwMain, 1))
                  Assert.Equal({"Box Car", "Caboose"}, Texts(Main.lvwMain, 3))
                  ' The first click on the sorted column turns it round.
                  Raise(Main.lvwMain, "OnColumnClick", New ColumnClickEventArgs(1))
                  Assert.Equal({"BN", "ATSF"}, Texts(Main.lvwMain, 1))
                  ' Filtering on Box Car leaves only the ATSF car, so its road number is the only
                  ' one shown.
                  ControlHandling.SetComboListBox(Main.cboRollingStockType, "Box Car")
                  Assert.Equal({"1234"}, Texts(Main.lvwMain, 2))
                  ' Selecting the single remaining row is what the Edit button below opens.
                  Main.lvwMain.Items(0).Selected = True
              End Sub)

        ' The manufacturer shows again; Delete on it then Save stores none.
        d.OnForm(Of frmEdit)(Sub(f)
                                 Dim Manufacturer As cboEx = Field(Of cboEx)(f, "cboManufacturerID")
                                 Assert.Equal("Atlas", Manufacturer.Text)
                                 Raise(Manufacturer, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                                 ' A new road number lets the list and the query below find the
                                 ' saved row.
                                 Field(Of TextBox)(f, "txtRoadNumber").Text = "4321"
                                 f.cmdSave.PerformClick()
                             End Sub)
        d.Run(Sub() Main.cmdEditSelectedRollingStock.PerformClick())
        d.Run(Sub() Assert.Equal({"4321"}, Texts(Main.lvwMain, 2)))
        Assert.True(IsDBNull(Query("SELECT ManufacturerID FROM RollingStock WHERE RoadNumber = '4321'").Rows(0)(0)))

        ' Delete on the edit form removes the ATSF car, leaving the BN caboose as the one row in
        ' the table.
        d.OnForm(Of frmEdit)(Sub(f) f.cmdDelete.PerformClick())
        d.Run(Sub() Main.cmdEditSelectedRollingStock.PerformClick())
        Assert.Equal(1, Query("SELECT * FROM RollingStock").Rows.Count)
        d.Run(Sub()
                  ControlHandling.SetComboListBox(Main.cboRollingStockType, "~ All Records")
                  Assert.Equal({"BN"}, Texts(Main.lvwMain, 1))
              End Sub)
        ' Only error messages fail the test; other messages the Driver collected are allowed.
        Assert.DoesNotContain(d.Messages, Function(m) m.StartsWith("An error"))
    End Sub

End Class
