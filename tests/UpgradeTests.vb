Imports System.Text.RegularExpressions

<Collection("Program")>
Public Class UpgradeTests

    ''' <summary>
    ''' Matches a comma, any whitespace and then one UserDefined5 to 8 text column or one UserList
    ''' column with its reference, so removing the match leaves the rest of the column list intact;
    ''' ", UserDefined5 Text(50)" is an example.
    ''' </summary>
    Private Const V3Columns As String = ",\s*(UserDefined[5-8] Text\(50\)( COLLATE JETTEXT)?|UserList\dID Long REFERENCES UserList\d ?\(UserList\dID\))"

    ''' <summary>
    ''' Turns a new database back into one of version 1: without UserDefined5-8, UserList1-8,
    ''' LayoutVisit and their rows, and with the old spelling of Walthers and the old backup folder.
    ''' </summary>
    Private Shared Sub MakeVersion1()
        ' sqlite_master holds the CREATE TABLE text, which is rerun below without the newer
        ' columns.
        Dim TableSql As String = CStr(Query("SELECT sql FROM sqlite_master WHERE name = 'RollingStock'").Rows(0)(0))
        Dim FieldSpecs As String = CStr(Query("SELECT FieldSpecs FROM TableList WHERE TableName = 'RollingStock'").Rows(0)(0))

        ' Foreign keys are off so RollingStock and the lists it references can be dropped; LIKE
        ' 'UserList_ID' matches UserList1ID to UserList8ID, since underscore matches one
        ' character. The rebuilt table starts with no rows.
        Execute("PRAGMA foreign_keys = OFF; DROP TABLE RollingStock; " & Regex.Replace(TableSql, V3Columns, "") & "; " &
                "DELETE FROM FieldList WHERE FieldName LIKE 'UserList_ID' OR FieldName IN ('UserDefined5', 'UserDefined6', 'UserDefined7', 'UserDefined8') " &
                "OR TableListID IN (SELECT TableListID FROM TableList WHERE TableName LIKE 'UserList_' OR TableName = 'LayoutVisit'); " &
                "DELETE FROM TableList WHERE TableName LIKE 'UserList_' OR TableName = 'LayoutVisit'; DROP TABLE LayoutVisit; " &
                "UPDATE TableList SET FieldSpecs = '" & Regex.Replace(FieldSpecs, V3Columns, "") & "' WHERE TableName = 'RollingStock'; " &
                "UPDATE Manufacturer SET ManufacturerName = 'Walters' WHERE ManufacturerID = 5")
        ' The list tables are dropped only after RollingStock no longer refers to them.
        For i As Integer = 1 To 8
            Execute("DROP TABLE UserList" & i.ToString)
        Next
        ' An empty file in the old Backup folder lets the test see whether the upgrade moves it to
        ' Backups.
        IO.Directory.CreateDirectory(IO.Path.Combine(DataPath, "Backup"))
        IO.File.WriteAllText(IO.Path.Combine(DataPath, "Backup", "ManualBackup_1.mdb"), "")
    End Sub

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    Public Sub AnOlderDatabaseOpensAsVersion3(Version As Integer)
        Dim d As Driver = Program.Start()
        ' The field specs of a new database are kept so the upgraded ones can be compared with
        ' them.
        Dim NewSpecs As String = CStr(Query("SELECT FieldSpecs FROM TableList WHERE TableName = 'RollingStock'").Rows(0)(0))
        Dim Accepted As Boolean = False
        Dim Visits As String() = Nothing

        ' The program is closed before the database file is changed behind it.
        CloseAll()
        ' A version 2 database keeps the new schema, and only its version setting goes back.
        If Version = 1 Then MakeVersion1()
        ' The Club North layout is the one that takes visits at the end of the test.
        Execute("UPDATE Setting SET SettingValue = '" & Version.ToString & "' WHERE SettingName = 'DatabaseVersion'; INSERT INTO Layout (OwnerName) VALUES ('Club North')")
        ' Accepted records that the licence agreement was asked for again on opening the older
        ' database.
        d.OnForm(Of frmAcceptLicense)(Sub(f)
                                          Accepted = True
                                          f.chkAccept.Checked = True
                                          f.cmdOK.PerformClick()
                                      End Sub)
        Restart(d)
        Assert.Empty(d.Messages)
        Assert.True(Accepted)
        Assert.Equal("3", Query("SELECT SettingValue FROM Setting WHERE SettingName = 'DatabaseVersion'").Rows(0)(0))
        ' The upgrade must restore RollingStock's field specs exactly as a new database holds
        ' them.
        Assert.Equal(NewSpecs, Query("SELECT FieldSpecs FROM TableList WHERE TableName = 'RollingStock'").Rows(0)(0))
        Assert.Equal(8, Query("SELECT * FROM TableList WHERE TableName LIKE 'UserList_'").Rows.Count)
        Assert.Equal(41, Query("SELECT * FROM FieldList WHERE TableListID = (SELECT TableListID FROM TableList WHERE TableName = 'RollingStock')").Rows.Count)
        Assert.Equal("Walthers", Query("SELECT ManufacturerName FROM Manufacturer WHERE ManufacturerID = 5").Rows(0)(0))
        ' Only a version 1 database has its old backup folder moved, so the file exists in Backups
        ' just then.
        Assert.Equal(Version = 1, IO.File.Exists(IO.Path.Combine(DataPath, "Backups", "ManualBackup_1.mdb")))

        ' The new columns and lists take values.
        AddCar(d, "UP", "Tank Car")
        ' With only the one car in the table, the unfiltered UPDATE gives it the new columns'
        ' values.
        Execute("INSERT INTO UserList3 (UserList3Name, IsActive) VALUES ('Blue Box', 1); UPDATE RollingStock SET UserDefined8 = 'x', UserList3ID = 1")
        Assert.Equal("Blue Box", Query("SELECT UserList3Name FROM RollingStock JOIN UserList3 USING (UserList3ID)").Rows(0)(0))

        ' The layout takes visits, one a day.
        d.OnForm(Of frmList)(Sub(f)
                                 ' Each handler is registered before the click that opens its
                                 ' form: the layout edit form before Edit, and each visit form
                                 ' before Sub Add.
                                 d.OnForm(Of frmEdit)(Sub(e)
                                                          For Each Comment As String In {"Ops night", "Again"}
                                                              d.OnForm(Of frmEdit)(Sub(v)
                                                                                       Field(Of DateTimePicker)(v, "dtpVisitDate").Value = New Date(2024, 5, 1)
                                                                                       Field(Of TextBox)(v, "txtComments").Text = Comment
                                                                                       v.cmdSave.PerformClick()
                                                                                       ' Both visits are given the same day, so the second
                                                                                       ' save is refused and Cancel closes its form.
                                                                                       If Comment = "Again" Then v.cmdCancel.PerformClick()
                                                                                   End Sub)
                                                              e.cmdSubAdd.PerformClick()
                                                          Next
                                                          ' The visits are copied from lstSub before Cancel
                                                          ' closes the layout form.
                                                          Visits = e.lstSub.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray
                                                          e.cmdCancel.PerformClick()
                                                      End Sub)
                                 ControlHandling.SetComboListBox(f.lstMain, "Club North")
                                 f.cmdEditSelectedItem.PerformClick()
                                 f.cmdExit.PerformClick()
                             End Sub)
        d.Run(Sub() Main.cmdLayouts.PerformClick())
        ' Only the first visit remains, shown as its date, two spaces and its comment.
        Assert.Equal({"05/01/2024  Ops night"}, Visits)
    End Sub

End Class
