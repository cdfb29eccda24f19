Imports System.IO
Imports System.Threading

''' <summary>
''' Runs a test's steps on a thread of its own, starting from the program's start screen, with a
''' contacts store that the test writes, and answers the dialogs that the screens open.
''' </summary>
Module UiDriver
    ''' <summary>The titles of the dialogs answered, in order.</summary>
    Public Asked As New List(Of String)
    Public Folder As String
    Private answering As System.Windows.Forms.Timer

    Public Sub Run(ByVal store As String, ByVal steps As Action(Of KeepMyTones.frmMain2))
        Folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Folder)
        File.WriteAllText(Path.Combine(Folder, "contacts.txt"), store)
        Environment.SetEnvironmentVariable("KEEPMYTONES_CONTACTS", Path.Combine(Folder, "contacts.txt"))
        Environment.SetEnvironmentVariable("KEEPMYTONES_SOUND_LOG", Path.Combine(Folder, "sound.log"))
        Asked.Clear()
        answering = Nothing
        Dim failure As Exception = Nothing
        Dim ui As New Thread(Sub()
                                 Try
                                     Dim main As KeepMyTones.frmMain2 = KeepMyTones.My.MyProject.Forms.frmMain2
                                     main.Show()
                                     steps(main)
                                 Catch ex As Exception
                                     failure = ex
                                 Finally
                                     For Each open As Form In Application.OpenForms.OfType(Of Form)().ToList()
                                         open.Dispose()
                                     Next
                                 End Try
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ui.Join()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>A file in the test's folder, written with the given lines.</summary>
    Public Function TestFile(ByVal name As String, ByVal ParamArray lines() As String) As String
        Dim fullName As String = Path.Combine(Folder, name)
        File.WriteAllLines(fullName, lines)
        Return fullName
    End Function

    ''' <summary>
    ''' Answers the next dialogs in turn: a reply with a "/" is typed as the file dialog's file
    ''' name and accepted, any other presses the button of that text. A dialog past the replies is
    ''' closed, and its title is kept in Asked all the same.
    ''' </summary>
    Public Sub Answer(ByVal ParamArray replies() As String)
        Dim pending As New Queue(Of String)(replies)
        Dim answered As Form = Nothing
        If answering IsNot Nothing Then answering.Dispose()
        answering = New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler answering.Tick,
            Sub()
                Dim dialog As Form = Application.OpenForms.OfType(Of Form)().LastOrDefault(
                    Function(f) f.GetType().Assembly Is GetType(Form).Assembly AndAlso f.Visible)
                If dialog Is Nothing OrElse dialog Is answered Then Return
                answered = dialog
                Asked.Add(dialog.Text)
                If pending.Count = 0 Then
                    dialog.Close()
                ElseIf pending.Peek().Contains("/") Then
                    Controls(dialog).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = pending.Dequeue()
                    Press(CType(dialog.AcceptButton, Button))
                Else
                    Dim reply As String = pending.Dequeue()
                    Press(Controls(dialog).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = reply))
                End If
            End Sub
        answering.Start()
    End Sub

    ''' <summary>
    ''' Presses the button after the timer's tick ends, so that a dialog the press opens is
    ''' answered in turn.
    ''' </summary>
    Private Sub Press(ByVal button As Button)
        button.BeginInvoke(New MethodInvoker(AddressOf button.PerformClick))
    End Sub

    Private Function Controls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.OfType(Of Control)().SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

    ''' <summary>Lets the screens run until the condition holds, for at most ten seconds.</summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim limit As Date = Date.Now.AddSeconds(10)
        Do Until condition()
            If Date.Now > limit Then Throw New TimeoutException("The screens never reached the state awaited.")
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>The newest open screen of this type, once it shows.</summary>
    Public Function Shown(Of T As Form)() As T
        WaitFor(Function() Application.OpenForms.OfType(Of T)().Any(Function(f) f.Visible))
        Return Application.OpenForms.OfType(Of T)().Last(Function(f) f.Visible)
    End Function

    ''' <summary>frmRingtones as the start screen opens it, once its list is loaded.</summary>
    Public Function ContactList(ByVal main As KeepMyTones.frmMain2) As KeepMyTones.frmRingtones
        main.btnRingtones.PerformClick()
        Return Loaded(Shown(Of KeepMyTones.frmRingtones)())
    End Function

    ''' <summary>The list, once its timer has replaced "Loading..." with the contacts.</summary>
    Public Function Loaded(ByVal list As KeepMyTones.frmRingtones) As KeepMyTones.frmRingtones
        WaitFor(Function() list.lvContacts.Items.Count > 0 AndAlso list.lvContacts.Items(0).Text <> "Loading...")
        Return list
    End Function

    ''' <summary>The list's rows as "Name=Yes" or "Name=No".</summary>
    Public Function Rows(ByVal list As KeepMyTones.frmRingtones) As String()
        Return list.lvContacts.Items.OfType(Of ListViewItem)().Select(Function(i) i.Text & "=" & i.SubItems(1).Text).ToArray()
    End Function
End Module
