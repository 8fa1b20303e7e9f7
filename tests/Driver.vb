Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms on one UI thread, as the program does, and answers the modal windows
''' they open from inside their message loops: each message box is recorded and answered OK, input
''' boxes take Inputs, file dialogs take Files (Nothing cancels), and the program's own dialogs go to
''' the handlers given with OnForm.
''' </summary>
Public Class Driver
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Inputs As New Queue(Of String)
    Public ReadOnly Files As New Queue(Of String)
    Private ReadOnly Handlers As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Private ReadOnly Seen As New HashSet(Of Form)
    Private Failure As Exception

    Private Shared ReadOnly Work As New Concurrent.BlockingCollection(Of Action)
    Private Shared UiThread As Thread

    ''' <summary>
    ''' The next form of type T to open is handed to Handler once.
    ''' </summary>
    Public Sub OnForm(Of T As Form)(Handler As Action(Of T))
        Handlers.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) Handler(CType(f, T))))
    End Sub

    Public Sub Run(Action As Action)
        Failure = Nothing
        If UiThread Is Nothing Then
            UiThread = New Thread(Sub()
                                      For Each Item As Action In Work.GetConsumingEnumerable()
                                          Item()
                                      Next
                                  End Sub) With {.IsBackground = True}
            UiThread.SetApartmentState(ApartmentState.STA)
            UiThread.Start()
        End If
        Using Done As New ManualResetEventSlim
            Work.Add(Sub()
                         Dim Ticker As New Windows.Forms.Timer With {.Interval = 50}
                         AddHandler Ticker.Tick, AddressOf Answer
                         Ticker.Start()
                         Try
                             Action()
                             Windows.Forms.Application.DoEvents()
                         Catch ex As Exception
                             If Failure Is Nothing Then Failure = ex
                         End Try
                         Ticker.Dispose()
                         Done.Set()
                     End Sub)
            If Not Done.Wait(TimeSpan.FromSeconds(40)) Then Throw New TimeoutException("The UI did not finish; messages: " & String.Join(" | ", Messages))
        End Using
        If Failure IsNot Nothing Then Throw New Exception(Failure.ToString, Failure)
    End Sub

    ''' <summary>
    ''' Each answer runs from the message loop after the tick, so that a window it opens is
    ''' answered by later ticks.
    ''' </summary>
    Private Sub Answer(sender As Object, e As EventArgs)
        Dim Newest As Form = Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible)

        If Newest Is Nothing OrElse Seen.Contains(Newest) Then Exit Sub
        Dim Handler As KeyValuePair(Of Type, Action(Of Form)) = Handlers.FirstOrDefault(Function(h) h.Key Is Newest.GetType)
        If Handler.Key IsNot Nothing Then
            Handlers.Remove(Handler)
            ' A handler that fails closes its window, so that the test ends with the failure.
            Newest.BeginInvoke(Sub()
                                   Try
                                       Handler.Value.Invoke(Newest)
                                   Catch ex As Exception
                                       If Failure Is Nothing Then Failure = ex
                                       Newest.Close()
                                   End Try
                               End Sub)
        ElseIf Newest.GetType.Name = "MessageBoxForm" Then
            Messages.Add(CStr(Newest.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Newest)))
            Newest.BeginInvoke(Sub() Click(Newest, "OK"))
        ElseIf Newest.GetType.Name = "DialogForm" Then
            Dim Dialog As Object = Newest.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Newest)
            Dim FileName As String = Files.Dequeue
            Newest.BeginInvoke(Sub()
                                   If FileName Is Nothing Then
                                       CType(Field(Dialog, "cancelButton"), Button).PerformClick()
                                   Else
                                       CType(Field(Dialog, "fileNameComboBox"), ComboBox).Text = FileName
                                       CType(Field(Dialog, "openSaveButton"), Button).PerformClick()
                                   End If
                               End Sub)
        ElseIf Newest.GetType.Assembly IsNot GetType(frmMain).Assembly Then
            ' Interaction.InputBox
            Dim Text As String = If(Inputs.Count > 0, Inputs.Dequeue, "")
            Newest.BeginInvoke(Sub()
                                   Controls(Newest).OfType(Of TextBox).First.Text = Text
                                   Click(Newest, "OK")
                               End Sub)
        Else
            Exit Sub
        End If
        Seen.Add(Newest)
    End Sub

    Private Shared Function Field(Owner As Object, Name As String) As Object
        Return GetType(FileDialog).GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Owner)
    End Function

    Public Shared Function Controls(Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

    Public Shared Sub Click(Parent As Control, Text As String)
        Controls(Parent).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = Text).PerformClick()
    End Sub
End Class

Public Module Ui
    ''' <summary>
    ''' Raises a control's protected On... method, as a key press or a column click does.
    ''' </summary>
    Public Sub Raise(Target As Control, Method As String, Args As EventArgs)
        Target.GetType.GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {Args})
    End Sub

    Public Function Field(Of T As Control)(Form As frmEdit, Name As String) As T
        Return CType(Form.pnlMain.Controls(Name), T)
    End Function

    Public Function Texts(List As ListView, Column As Integer) As String()
        Return List.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(Column).Text).ToArray
    End Function
End Module
