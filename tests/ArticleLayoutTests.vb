''' <summary>
''' Drives the Articles and Books window and the Layouts window through Driver. Handlers are queued
''' before each Run, so each modal window is answered in the order it opens. One test checks that
''' several input faults are refused in one message, then saves a valid article and finds it by
''' searching. The other checks that a layout's visits are listed under it and are deleted with it.
''' </summary>
<Collection("Program")>
Public Class ArticleLayoutTests

    <Fact>
    Public Sub AnArticleWithThreeFaultsIsRefusedInOneMessageThenSavedAndFound()
        Dim d As Driver = Program.Start()
        Dim Months As String() = Nothing
        Dim Found As New List(Of Integer)

        ' The frmEdit handler must be queued before cmdAddNewItem is clicked, because the editor
        ' opens modally and the click returns only once the editor has closed.
        d.OnForm(Of frmList)(Sub(f)
                                 d.OnForm(Of frmEdit)(Sub(e)
                                                          Months = Field(Of cboEx)(e, "cboPublicationMonthID").Items.Cast(Of Object).Take(3).Select(Function(i) i.ToString).ToArray
                                                          ' Title and Publication are still empty, so this
                                                          ' save is refused with one message naming all three
                                                          ' faults, joined by line breaks.
                                                          Field(Of TextBox)(e, "txtPublicationYear").Text = "abc"
                                                          e.cmdSave.PerformClick()
                                                          Field(Of TextBox)(e, "txtTitle").Text = "Steam in Winter"
                                                          Field(Of TextBox)(e, "txtKeyWords").Text = "snow, steam"
                                                          Field(Of TextBox)(e, "txtPublicationYear").Text = "1999"
                                                          ControlHandling.SetComboListBox(Field(Of cboEx)(e, "cboPublicationID"), "Scale Rails")
                                                          e.cmdSave.PerformClick()
                                                      End Sub)
                                 f.cmdAddNewItem.PerformClick()
                                 ' WINTER matches the title "Steam in Winter" despite the case,
                                 ' and diesel matches nothing, so the counts are 1 and 0. Each
                                 ' count is read straight after the text is set, so the list must
                                 ' refilter as the search text changes.
                                 For Each Term As String In {"WINTER", "diesel"}
                                     f.txtSearchTerm.Text = Term
                                     Found.Add(f.lstMain.Items.Count)
                                 Next
                                 f.cmdExit.PerformClick()
                             End Sub)
        d.Run(Sub() Main.cmdArticlesAndBooks.PerformClick())
        Assert.Equal({"January", "February", "March"}, Months)
        Assert.Equal("Title is required." & vbCrLf & "Publication is required." & vbCrLf & "Publication Year must be a valid whole number or left blank.", d.Messages.Single)
        Assert.Equal({1, 0}, Found)
    End Sub

    <Fact>
    Public Sub ALayoutKeepsItsVisitsAndIsDeletedWithThem()
        Dim d As Driver = Program.Start()
        Dim Visits As String() = Nothing

        d.OnForm(Of frmList)(Sub(f)
                                 d.OnForm(Of frmEdit)(Sub(e)
                                                          Field(Of TextBox)(e, "txtOwnerName").Text = "Smith"
                                                          ' Save and Continue leaves this editor open on a
                                                          ' saved Layout, so the visit added next belongs to
                                                          ' it.
                                                          e.cmdSaveAndContinue.PerformClick()
                                                          ' The visit editor is another frmEdit, so its
                                                          ' handler is queued here, before cmdSubAdd opens it.
                                                          d.OnForm(Of frmEdit)(Sub(v)
                                                                                   Field(Of DateTimePicker)(v, "dtpVisitDate").Value = New Date(2024, 5, 1)
                                                                                   Field(Of TextBox)(v, "txtComments").Text = "Ops night"
                                                                                   v.cmdSave.PerformClick()
                                                                               End Sub)
                                                          e.cmdSubAdd.PerformClick()
                                                          ' Each visit is listed as its date, month first,
                                                          ' then two spaces and the comments.
                                                          Visits = e.lstSub.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray
                                                          ' Driver answers this delete's confirmation with OK,
                                                          ' and the two empty queries below show that the
                                                          ' visit went with the layout.
                                                          e.cmdDelete.PerformClick()
                                                      End Sub)
                                 f.cmdAddNewItem.PerformClick()
                                 f.cmdExit.PerformClick()
                             End Sub)
        d.Run(Sub() Main.cmdLayouts.PerformClick())
        Assert.Equal({"05/01/2024  Ops night"}, Visits)
        Assert.Equal("OK to permanently delete this Layout record and all of its Layout Visit records?", d.Messages.Single)
        Assert.Empty(Query("SELECT * FROM Layout").Rows)
        Assert.Empty(Query("SELECT * FROM LayoutVisit").Rows)
    End Sub

End Class
