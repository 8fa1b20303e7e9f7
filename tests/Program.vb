<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of DataFolder)
End Class

''' <summary>
''' Keeps the user's data folder aside while the tests use the program's own.
''' </summary>
Public Class DataFolder
    Implements IDisposable

    Private Shared ReadOnly Saved As String = Program.DataPath & ".saved-by-tests"

    Public Sub New()
        If IO.Directory.Exists(Program.DataPath) And Not IO.Directory.Exists(Saved) Then IO.Directory.Move(Program.DataPath, Saved)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Program.CloseAll()
        If IO.Directory.Exists(Program.DataPath) Then IO.Directory.Delete(Program.DataPath, True)
        If IO.Directory.Exists(Saved) Then IO.Directory.Move(Saved, Program.DataPath)
    End Sub
End Class

''' <summary>
''' Starts the program as a user does, through its splash screen, on the UI thread of a Driver.
''' </summary>
Public Module Program
    Public ReadOnly DataPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "TrainDBPlus")
    Public ReadOnly DbFile As String = IO.Path.Combine(DataPath, "TrainDBPlus.mdb")
    Private FirstDatabase As String

    Public ReadOnly Property Main As frmMain
        Get
            Return Global.TrainDBPlus.My.MyProject.Forms.frmMain
        End Get
    End Property

    ''' <summary>
    ''' A first start with no data folder: the owner is asked for twice (an empty answer asks
    ''' again), then the railroad, and the licence agreement is accepted.
    ''' </summary>
    Public Function FirstStart() As Driver
        Dim d As New Driver

        CloseAll()
        If IO.Directory.Exists(DataPath) Then IO.Directory.Delete(DataPath, True)
        d.Inputs.Enqueue("")
        d.Inputs.Enqueue("Jo Owner")
        d.Inputs.Enqueue("Jo's & Sons RR")
        d.OnForm(Of frmAcceptLicense)(Sub(f)
                                          f.chkAccept.Checked = True
                                          f.cmdOK.PerformClick()
                                      End Sub)
        d.Run(Sub()
                  Global.TrainDBPlus.My.MyProject.Forms.frmSplash.Show()
                  Global.TrainDBPlus.My.MyProject.Forms.frmSplash.cmdOK.PerformClick()
              End Sub)
        Return d
    End Function

    ''' <summary>
    ''' Starts the program on the database that a first start made, the same for every test.
    ''' </summary>
    Public Function Start(Optional d As Driver = Nothing) As Driver
        CloseAll()
        If FirstDatabase Is Nothing Then
            FirstStart()
            CloseAll()
            FirstDatabase = IO.Path.GetTempFileName
            IO.File.Copy(DbFile, FirstDatabase, True)
        End If
        IO.File.Copy(FirstDatabase, DbFile, True)
        If d Is Nothing Then d = New Driver
        d.Run(Sub() Main.Show())
        Return d
    End Function

    ''' <summary>
    ''' Closes the program and starts it again on the database it left.
    ''' </summary>
    Public Sub Restart(d As Driver)
        CloseAll()
        d.Run(Sub() Main.Show())
    End Sub

    ''' <summary>
    ''' Adds New Rolling Stock with a reporting mark and a type, and whatever Fill sets besides.
    ''' </summary>
    Public Sub AddCar(d As Driver, Mark As String, Type As String, Optional Fill As Action(Of frmEdit) = Nothing)
        d.OnForm(Of frmEdit)(Sub(e)
                                 ControlHandling.SetComboListBox(Field(Of cboEx)(e, "cboReportingMarkID"), Mark)
                                 ControlHandling.SetComboListBox(Field(Of cboEx)(e, "cboRollingStockTypeID"), Type)
                                 If Fill IsNot Nothing Then Fill(e)
                                 e.cmdSave.PerformClick()
                             End Sub)
        d.Run(Sub() Main.cmdAddNewRollingStock.PerformClick())
    End Sub

    Public Sub CloseAll()
        Call New Driver().Run(Sub()
                                  For Each f As Form In Windows.Forms.Application.OpenForms.Cast(Of Form).Reverse.ToList
                                      f.Close()
                                  Next
                              End Sub)
    End Sub

    ''' <summary>
    ''' Reads the database file as it stands.
    ''' </summary>
    Public Sub Execute(Sql As String)
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & DbFile), cmd As New Mono.Data.Sqlite.SqliteCommand(Sql, cn)
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function Query(Sql As String) As DataTable
        Dim dt As New DataTable
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & DbFile), da As New Mono.Data.Sqlite.SqliteDataAdapter(Sql, cn)
            da.Fill(dt)
        End Using
        Return dt
    End Function
End Module
