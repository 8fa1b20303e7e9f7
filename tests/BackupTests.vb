''' <summary>
''' Covers backup, restore, the daily backup written on exit, and the compaction done at each start.
''' File names for the program's file dialogs are fed through Driver.Files, and the database and the
''' Backups folder are then checked directly. The compact tests close everything first, alter the
''' database from outside, and then restart the program against it.
''' </summary>
<Collection("Program")>
Public Class BackupTests

    <Fact>
    Public Sub RestoreBringsBackTheBackedUpRecords()
        Dim d As Driver = Program.Start()
        Dim Copy As String = IO.Path.Combine(IO.Path.GetTempPath, Guid.NewGuid.ToString & ".mdb")

        ' Each queued name answers one file dialog in turn. This one goes to the backup's save
        ' dialog and the next one to the restore's open dialog.
        d.Files.Enqueue(Copy)
        d.Run(Sub() Main.cmdBackupData.PerformClick())
        AddCar(d, "UP", "Tank Car")
        d.Files.Enqueue(Copy)
        d.Run(Sub()
                  Assert.Equal(1, Main.lvwMain.Items.Count)
                  Main.cmdRestoreData.PerformClick()
                  ' The list empties at once because the restored copy was taken before the car
                  ' was added.
                  Assert.Equal(0, Main.lvwMain.Items.Count)
              End Sub)
        Assert.Equal({"Backup completed successfully.", "You are about to replace your existing database with the selected backup copy.  This operation cannot be reversed.  OK to continue?",
                      "Restore completed successfully."}, d.Messages)
        Assert.Empty(Query("SELECT * FROM RollingStock").Rows)
    End Sub

    <Fact>
    Public Sub ExitWritesADailyBackupAndRemovesOldOnes()
        Dim d As Driver = Program.Start()
        Dim Backups As String = IO.Path.Combine(DataPath, "Backups")
        Dim Old As String = IO.Path.Combine(Backups, "AutoBackupDaily_20000101_000000.mdb")
        Dim Recent As String = IO.Path.Combine(Backups, "AutoBackupDaily_20000102_000000.mdb")

        For Each File As String In IO.Directory.GetFiles(Backups)
            IO.File.Delete(File)
        Next
        ' Both names carry old dates, but only Old gets an old write time. With one day kept, the
        ' test expects Old to be removed and Recent to stay, so age is judged by write time and
        ' not by the name.
        IO.File.WriteAllText(Old, "")
        IO.File.SetLastWriteTime(Old, Now.AddDays(-3))
        IO.File.WriteAllText(Recent, "")
        d.Run(Sub()
                  ' The date is kept month first, whatever the regional setting.
                  Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
                  Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
                  AppSpecific.SetSettingValue("DaysToKeepDailyBackups", "1")
                  AppSpecific.SetSettingValue("DateOfLastDailyBackup", "12/31/2001")
                  Try
                      Main.cmdExit.PerformClick()
                  Finally
                      ' The culture is restored in Finally because every test shares the same UI
                      ' thread.
                      Threading.Thread.CurrentThread.CurrentCulture = Culture
                  End Try
              End Sub)
        Assert.False(IO.File.Exists(Old))
        Assert.True(IO.File.Exists(Recent))
        ' The two files are Recent and the backup written on exit.
        Assert.Equal(2, IO.Directory.GetFiles(Backups, "AutoBackupDaily_*.mdb").Length)
        Assert.Equal("True", Query("SELECT SettingValue FROM Setting WHERE SettingName = 'BackupsCompletedAtLastShutDown'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub EachStartCompactsTheDatabase()
        Dim d As Driver = Program.Start()

        AddCar(d, "UP", "Tank Car")
        CloseAll()
        ' Creating 2000 rows of 200 hex characters and then dropping them leaves free pages, so
        ' freelist_count is non-zero before the restart.
        Execute("CREATE TABLE Filler AS WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 2000) SELECT i, hex(randomblob(100)) AS x FROM n")
        Execute("DROP TABLE Filler")
        Assert.NotEqual(0L, Query("PRAGMA freelist_count").Rows(0)(0))
        Restart(d)
        Assert.Equal(0L, Query("PRAGMA freelist_count").Rows(0)(0))
        Assert.Equal(1, Query("SELECT * FROM RollingStock").Rows.Count)
        ' GetFiles looks only at the top of DataPath, so files in Backups are not counted. Any
        ' other .mdb found there would be left over from the compact.
        Assert.Empty(IO.Directory.GetFiles(DataPath, "*.mdb").Where(Function(f) Not f.EndsWith("TrainDBPlus.mdb")))
    End Sub

    <Fact>
    Public Sub AFailedCompactLeavesTheDatabaseAsItWas()
        Dim d As Driver = Program.Start()

        AddCar(d, "UP", "Tank Car")
        CloseAll()
        ' A directory at the path Temp.mdb makes the compact fail. It is removed in Finally so
        ' that later tests can compact again.
        IO.Directory.CreateDirectory(IO.Path.Combine(DataPath, "Temp.mdb"))
        Try
            Restart(d)
        Finally
            IO.Directory.Delete(IO.Path.Combine(DataPath, "Temp.mdb"))
        End Try
        Assert.StartsWith("An error has occurred:", d.Messages.Single)
        Assert.Equal(1, Query("SELECT * FROM RollingStock").Rows.Count)
        Assert.False(IO.File.Exists(IO.Path.Combine(DataPath, "Hold.mdb")))
        d.Run(Sub() Assert.Equal(1, Main.lvwMain.Items.Count))
    End Sub

End Class
