''' <summary>
''' Works the List Maintenance window. The first frmList shows the lists by display name, and
''' choosing one opens a second frmList with that list's entries, which are edited in frmEdit. The
''' tests add, rename and delete entries, and check that a duplicate name is refused and that an
''' entry in use cannot be deleted. They also check that an inactive entry is offered only on a
''' record that already uses it.
''' </summary>
<Collection("Program")>
Public Class ListTests

    Private Shared Function Names(List As ListBox) As String()
        ' Items are compared by their displayed text.
        Return List.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray
    End Function

    ''' <summary>
    ''' Opens List Maintenance, picks List there and hands its records window to Work.
    ''' </summary>
    Private Shared Sub InList(d As Driver, List As String, Work As Action(Of frmList))
        ' Both frmList handlers are queued up front. The first answers the window of lists, and
        ' its cmdEditSelectedItem opens the second window modally. Work then uses that second
        ' window and closes it before the first window's cmdExit runs.
        d.OnForm(Of frmList)(Sub(f)
                                 ControlHandling.SetComboListBox(f.lstMain, List)
                                 f.cmdEditSelectedItem.PerformClick()
                                 f.cmdExit.PerformClick()
                             End Sub)
        d.OnForm(Of frmList)(Sub(f)
                                 Work(f)
                                 f.cmdExit.PerformClick()
                             End Sub)
        d.Run(Sub() Main.cmdListMaintenance.PerformClick())
    End Sub

    <Fact>
    Public Sub ListMaintenanceNamesEveryListForTheUser()
        Dim d As Driver = Program.Start()
        Dim Lists As String() = Nothing

        d.OnForm(Of frmList)(Sub(f)
                                 Lists = Names(f.lstMain)
                                 f.cmdExit.PerformClick()
                             End Sub)
        d.Run(Sub() Main.cmdListMaintenance.PerformClick())
        Assert.Contains("Rolling Stock Type", Lists)
        Assert.Contains("DCC Status", Lists)
        Assert.Contains("User List 1", Lists)
        Assert.Contains("Yard Location", Lists)
    End Sub

    <Fact>
    Public Sub LookupEntriesAreAddedRenamedAndDeletedAndDuplicatesRefused()
        Dim d As Driver = Program.Start()

        InList(d, "Manufacturer", Sub(f)
                                      d.OnForm(Of frmEdit)(Sub(e)
                                                               ' ATLAS is refused as already in use, and the editor
                                                               ' stays open after the refusal, so the same window
                                                               ' then saves Zephyr Models.
                                                               Field(Of TextBox)(e, "txtManufacturerName").Text = "ATLAS"
                                                               e.cmdSave.PerformClick()
                                                               Field(Of TextBox)(e, "txtManufacturerName").Text = "Zephyr Models"
                                                               e.cmdSave.PerformClick()
                                                           End Sub)
                                      f.cmdAddNewItem.PerformClick()
                                      ' After adding, the list selects the new entry, so
                                      ' cmdEditSelectedItem below opens it for renaming.
                                      Assert.Equal("Zephyr Models", f.lstMain.Text)
                                      d.OnForm(Of frmEdit)(Sub(e)
                                                               Field(Of TextBox)(e, "txtManufacturerName").Text = "Zephyr"
                                                               e.cmdSave.PerformClick()
                                                           End Sub)
                                      f.cmdEditSelectedItem.PerformClick()
                                      Assert.Contains("Zephyr", Names(f.lstMain))
                                      ' Driver answers the delete's confirmation with OK. Together
                                      ' with the duplicate refusal, this makes the two recorded
                                      ' messages.
                                      d.OnForm(Of frmEdit)(Sub(e) e.cmdDelete.PerformClick())
                                      f.cmdEditSelectedItem.PerformClick()
                                      Assert.DoesNotContain("Zephyr", Names(f.lstMain))
                                      ' 21 entries remain, the same number as before Zephyr Models
                                      ' was added, since the ATLAS save was refused.
                                      Assert.Equal(21, f.lstMain.Items.Count)
                                  End Sub)
        Assert.Equal("You cannot save this record because its Manufacturer Name is already in use by another Manufacturer record.", d.Messages(0))
        Assert.Equal(2, d.Messages.Count)
    End Sub

    <Fact>
    Public Sub AReportingMarkInUseIsNotDeleted()
        Dim d As Driver = Program.Start()

        ' The car added here uses CSX, so deleting that mark would break a relation and is
        ' refused. cmdCancel then closes the editor.
        AddCar(d, "CSX", "Hopper")
        InList(d, "Reporting Mark", Sub(f)
                                        ControlHandling.SetComboListBox(f.lstMain, "CSX")
                                        d.OnForm(Of frmEdit)(Sub(e)
                                                                 e.cmdDelete.PerformClick()
                                                                 e.cmdCancel.PerformClick()
                                                             End Sub)
                                        f.cmdEditSelectedItem.PerformClick()
                                        Assert.Contains("CSX", Names(f.lstMain))
                                    End Sub)
        Assert.Equal("The record cannot be deleted or changed because table 'RollingStock' includes related records.", d.Messages.Last)
        Assert.Equal(1, Query("SELECT * FROM RollingStock").Rows.Count)
    End Sub

    <Fact>
    Public Sub AnInactiveEntryIsOfferedOnlyWhereItIsAlreadyChosen()
        Dim d As Driver = Program.Start()
        Dim Offered As New List(Of Boolean)
        ' Look records whether Purple is among the colors offered on an edit form.
        Dim Look = Sub(e As frmEdit) Offered.Add(Field(Of cboEx)(e, "cboColor1ID").Items.Cast(Of Object).Any(Function(i) i.ToString = "Purple"))

        AddCar(d, "UP", "Tank Car", Sub(e)
                                        ControlHandling.SetComboListBox(Field(Of cboEx)(e, "cboColor1ID"), "Purple")
                                        Field(Of TextBox)(e, "txtRoadNumber").Text = "1"
                                    End Sub)
        InList(d, "Color", Sub(f)
                               ControlHandling.SetComboListBox(f.lstMain, "Purple")
                               d.OnForm(Of frmEdit)(Sub(e)
                                                        ' Clearing IsActive marks Purple inactive while the
                                                        ' first car still uses it.
                                                        Field(Of CheckBox)(e, "chkIsActive").Checked = False
                                                        e.cmdSave.PerformClick()
                                                    End Sub)
                               f.cmdEditSelectedItem.PerformClick()
                           End Sub)
        AddCar(d, "UP", "Box Car", Sub(e)
                                       ' The new car has no color chosen, so Purple is not
                                       ' offered, and the first entry in Offered is False.
                                       Look(e)
                                       Field(Of TextBox)(e, "txtRoadNumber").Text = "2"
                                   End Sub)
        d.OnForm(Of frmEdit)(Sub(e)
                                 Look(e)
                                 e.cmdCancel.PerformClick()
                             End Sub)
        ' The test expects the first listed car to be the one using Purple, so Purple is offered
        ' again there, giving True.
        d.Run(Sub()
                  Main.lvwMain.Items(0).Selected = True
                  Main.cmdEditSelectedRollingStock.PerformClick()
              End Sub)
        Assert.Equal({False, True}, Offered)
    End Sub

End Class
