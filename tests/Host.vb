Imports System.Reflection

' The tests share the add-in's module state and its folder, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Plays SolidWorks and the user for the tests: starts the add-in in the SolidWorks stand-in and
''' answers modal Windows Forms dialogs the way a user would.
''' </summary>
Public Module Host

    Public App As SldWorks
    Public Addin As SwAddin

    ''' <summary>The add-in's folder (_DllPath): Settings.xml and Resources\Languages live here.</summary>
    Public ReadOnly Property Folder As String
        Get
            Return DataContainer._DllPath
        End Get
    End Property

    Public ReadOnly Property SettingsFile As String
        Get
            Return Path.Combine(Folder, DataContainer._AppSettingsFileName)
        End Get
    End Property

    Public ReadOnly Property LangDir As String
        Get
            Return Path.Combine(Folder, "Resources", "Languages")
        End Get
    End Property

    Private ReadOnly TempRoot As String = Path.Combine(Path.GetTempPath(), "IxraRixTests")

    ''' <summary>Deletes what an earlier start wrote (Settings.xml, Resources) and resets the state.</summary>
    Public Sub Reset()
        File.Delete(SettingsFile)
        If Directory.Exists(Path.Combine(Folder, "Resources")) Then Directory.Delete(Path.Combine(Folder, "Resources"), True)
        If Directory.Exists(TempRoot) Then Directory.Delete(TempRoot, True)
        ResetState()
    End Sub

    ''' <summary>A fresh add-in state and a temp folder of its own for the log; files stay.</summary>
    Public Sub ResetState()
        DataContainer._AppSettings = New myAppSettings
        DataContainer._LangStr = New myLocalization
        DataContainer._TempFolderPath = Directory.CreateDirectory(Path.Combine(TempRoot, Guid.NewGuid().ToString("N"))).FullName
        Answers.Clear()
        LastAnswered = Nothing
        If Ticker IsNot Nothing Then Ticker.Dispose()
        Ticker = Nothing
    End Sub

    ''' <summary>Does SolidWorks' part: makes the application, creates the add-in by its ProgId and connects it.</summary>
    Public Function StartAddin(Optional Language As String = "english") As SwAddin
        App = New SldWorks With {.CurrentLanguage = Language}
        Addin = CType(SldWorks.CreateObject("SolidWorks.IxraRix.Utilities.SwAddin"), SwAddin)
        Assert.True(Addin.ConnectToSW(App, 1))
        Return Addin
    End Function

    ''' <summary>The command items the add-in registered, over all its command groups.</summary>
    Public Function CommandItems() As List(Of CommandItem)
        Return App.GetCommandManager(1).CommandGroups.Values.SelectMany(Function(g) g.Items).ToList()
    End Function

#Region "Modal dialogs"
    Private ReadOnly Answers As New Queue(Of Action(Of Form))
    Private Ticker As Timer
    Private LastAnswered As Form

    ''' <summary>
    ''' Queues the answer to the next modal dialog (MsgBox, ColorDialog, SaveFileDialog, ShowDialog).
    ''' A timer of this thread, which ticks inside the dialog's message loop, gives it once the dialog
    ''' is open; the answer presses a button, e.g. Sub(f) Press(f, "Yes").
    ''' </summary>
    Public Sub AnswerNextDialog(Answer As Action(Of Form))
        Answers.Enqueue(Answer)
        If Ticker Is Nothing Then
            Ticker = New Timer With {.Interval = 100}
            AddHandler Ticker.Tick, AddressOf Tick
        End If
        Ticker.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        If LastAnswered IsNot Nothing AndAlso Not LastAnswered.Visible Then LastAnswered = Nothing
        Dim Dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso f IsNot LastAnswered)
        If Dialog Is Nothing OrElse Answers.Count = 0 Then Exit Sub
        LastAnswered = Dialog
        If Answers.Count = 1 Then Ticker.Stop()
        ' Given after the tick returns, so an answer that opens another dialog (e.g. the overwrite
        ' question of the save dialog) leaves the timer free to answer that one too.
        Dialog.BeginInvoke(New Action(Of Action(Of Form), Form)(AddressOf Give), Answers.Dequeue(), Dialog)
    End Sub

    ''' <summary>An answer that fails (e.g. no such button) cancels the dialog, so the test goes on and fails.</summary>
    Private Sub Give(Answer As Action(Of Form), Dialog As Form)
        Try
            Answer(Dialog)
        Catch ex As Exception
            Console.Error.WriteLine("Answer to dialog '" & Dialog.Text & "' failed: " & ex.ToString())
            Dialog.DialogResult = DialogResult.Cancel
        End Try
    End Sub

    ''' <summary>All controls inside a control, depth first.</summary>
    Public Function Descendants(Parent As Control) As List(Of Control)
        Dim List As New List(Of Control)
        For Each Child As Control In Parent.Controls
            List.Add(Child)
            List.AddRange(Descendants(Child))
        Next
        Return List
    End Function

    ''' <summary>Clicks the button with this text ("&amp;" ignored), e.g. "Yes", "OK", "Save".</summary>
    Public Sub Press(Dialog As Form, Text As String)
        Descendants(Dialog).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = Text).PerformClick()
    End Sub

    ''' <summary>
    ''' Types Text into the box that stands right of the label with LabelText (e.g. "Red:" in the
    ''' colour dialog, "File name:" in the save dialog), one key press per character.
    ''' </summary>
    Public Sub Fill(Dialog As Form, LabelText As String, Text As String)
        Dim Caption As Label = Descendants(Dialog).OfType(Of Label)().First(Function(l) l.Text = LabelText)
        Dim Box As Control = Caption.Parent.Controls.Cast(Of Control)().Where(Function(c) Not TypeOf c Is Label AndAlso c.Left > Caption.Left AndAlso Math.Abs(c.Top - Caption.Top) < 12).OrderBy(Function(c) c.Left).First()
        TypeInto(Box, Text)
    End Sub

    ''' <summary>Replaces a box's text as typed keys: each character raises KeyPress before it lands.</summary>
    Public Sub TypeInto(Box As Control, Text As String)
        Dim OnKeyPress As MethodInfo = GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance)
        Box.Focus()
        Box.Text = ""
        For Each Ch As Char In Text
            Dim Key As New KeyPressEventArgs(Ch)
            OnKeyPress.Invoke(Box, New Object() {Key})
            If Not Key.Handled Then Box.Text &= Ch
        Next
    End Sub
#End Region

End Module
