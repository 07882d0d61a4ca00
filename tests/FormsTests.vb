''' <summary>Issue 3: Settings, About, Release notes and Help, opened from their commands.</summary>
Public Class FormsTests

    ''' <summary>
    ''' Only the host is reset here. Each test starts the add-in itself, so the language test can
    ''' write files before the start.
    ''' </summary>
    Public Sub New()
        Host.Reset()
    End Sub

    ''' <summary>The control with this name on the form (only the shown settings page is on it).</summary>
    Private Shared Function Ctl(Of T As Control)(Dialog As Control, Name As String) As T
        ' All descendants are searched, and the first control of the type with that name is
        ' returned. First throws when none matches, which fails the test.
        Return Descendants(Dialog).OfType(Of T)().First(Function(c) c.Name = Name)
    End Function

    ''' <summary>Shows settings page Index (0 General, 1 Cube, 2 Change color, 3 Bounding), as a click on its tree node.</summary>
    Private Shared Sub ShowPage(Dialog As Form, Index As Integer)
        ' Setting SelectedNode switches the page as a click would. A page must be shown before its
        ' controls can be found by name.
        Dim Tree As TreeView = Ctl(Of TreeView)(Dialog, "TreeView_Settings")
        Tree.SelectedNode = Tree.Nodes(Index)
    End Sub

    Private Shared Function OpenForm(Of T As Form)() As T
        ' Single requires exactly one open form of that type.
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function

    <Fact>
    Public Sub SettingsOkSavesEachPageAndTheNextStartReadsThem()
        StartAddin()
        ' The handler is registered before ClickCommand, so it is in place when the Settings
        ' dialog opens.
        AnswerNextDialog(Sub(f)
                             ShowPage(f, 0)
                             Ctl(Of CheckBox)(f, "CheckBox_AppendToLogFile").Checked = True
                             ShowPage(f, 1)
                             Ctl(Of NumericUpDown)(f, "NumericUpDown_SizeX").Value = 42
                             ShowPage(f, 2)
                             Ctl(Of NumericUpDown)(f, "NumericUpDown_Red").Value = 10
                             Press(f, "Save current default color to custom colors")
                             ShowPage(f, 3)
                             Ctl(Of ComboBox)(f, "ComboBox_BoundingShape").SelectedIndex = 1
                             Press(f, "OK")
                         End Sub)
        App.ClickCommand("Settings")

        Dim Xml As XElement = XDocument.Load(Host.SettingsFile).Root
        Assert.Equal("true", Xml.Element("AppendNewLog").Value)
        Assert.Equal("42", Xml.Element("CubeBuilder").Element("SizeX").Value)
        Assert.Equal("10", Xml.Element("ChangeColor").Element("DefaultColorRed").Value)
        ' The custom color is stored as R + G·256 + B·65536. With R = 10 and G = B = 192 that is
        ' 10 + 49152 + 12582912 = 12632074.
        Assert.Equal((10 + 192 * 256 + 192 * 65536).ToString(), Xml.Element("ChangeColor").Elements("CustomColors").First().Value)
        ' Combo index 1 is saved as "Cylinder".
        Assert.Equal("Cylinder", Xml.Element("BoundingBoxOrCylinder").Element("BoundingShape").Value)

        ' The host state is reset and the add-in started again, so the values below come from the
        ' saved file.
        Host.ResetState()
        StartAddin()
        Dim Loaded As myAppSettings = DataContainer._AppSettings
        Assert.True(Loaded.AppendNewLog)
        Assert.Equal(42.0, Loaded.CubeBuilder.SizeX)
        Assert.Equal(10, Loaded.ChangeColor.ColorR)
        Assert.Equal(MyConst.myBoundaryShapeType.Cylinder, Loaded.Bounding.BoundingShape)
    End Sub

    <Fact>
    Public Sub SettingsCancelWritesNothing()
        StartAddin()
        AnswerNextDialog(Sub(f)
                             ShowPage(f, 1)
                             Ctl(Of NumericUpDown)(f, "NumericUpDown_SizeX").Value = 42
                             Press(f, "Cancel")
                         End Sub)
        App.ClickCommand("Settings")
        ' No settings file is written, and SizeX stays at 100, the value a fresh start gives.
        Assert.False(File.Exists(Host.SettingsFile))
        Assert.Equal(100.0, DataContainer._AppSettings.CubeBuilder.SizeX)
    End Sub

    <Fact>
    Public Sub LanguageListHoldsTheFilesAndAChangeShowsTheRestartNote()
        ' The language file is written before StartAddin. The list shows it by name without its
        ' extension, "german".
        Directory.CreateDirectory(Host.LangDir)
        File.WriteAllText(Path.Combine(Host.LangDir, "german.xml"), "<?xml version=""1.0""?><Localization/>")
        StartAddin()
        Dim Items As String() = Nothing, Shown As New List(Of Boolean)
        AnswerNextDialog(Sub(f)
                             Dim Note As Label = Ctl(Of Label)(f, "Label_ApplyLanguageChange")
                             Dim Languages As ComboBox = Ctl(Of ComboBox)(f, "ComboBox_Languages")
                             Items = Languages.Items.Cast(Of String)().ToArray()
                             ' Note visibility is read three times: on opening, after unticking,
                             ' and after choosing german.
                             Shown.Add(Note.Visible)
                             Ctl(Of CheckBox)(f, "CheckBox_SetLanguageBySWx").Checked = False
                             Shown.Add(Note.Visible)
                             Languages.SelectedItem = "german"
                             Shown.Add(Note.Visible)
                             Press(f, "Cancel")
                         End Sub)
        App.ClickCommand("Settings")
        Assert.Equal({"english", "german"}, Items)
        ' Unticking "by SolidWorks" keeps english shown, so only picking german is a change.
        Assert.Equal({False, False, True}, Shown.ToArray())
    End Sub

    <Fact>
    Public Sub AboutShowsNameVersionAndReleaseNotes()
        StartAddin()
        Dim AppName As String = Nothing
        Dim Notes As String = OpenAboutAndReleaseNotes(Sub(f) AppName = Ctl(Of RichTextBox)(f, "RichTextBox_AppName").Text)
        Dim V As Version = GetType(SwAddin).Assembly.GetName().Version
        ' The version text uses Major, Minor and Revision; Build is not shown.
        Assert.Equal(String.Format("IxraRix Utilities v{0}.{1}.{2}", V.Major, V.Minor, V.Revision), AppName)
        Assert.StartsWith("IxraRix Utilities - Release notes", Notes)
    End Sub

    ''' <summary>
    ''' Clicks About, lets Look read the About box, presses Release Notes... and returns the notes'
    ''' text, then closes both as a user does. Both are disposed here, since under Mono the
    ''' finalizer of an undisposed form fails.
    ''' </summary>
    Private Shared Function OpenAboutAndReleaseNotes(Look As Action(Of Form)) As String
        ' The handler stores both forms so they can be disposed after ClickCommand returns.
        Dim About As Form = Nothing, Notes As ReleaseNotesDialogBox = Nothing, Text As String = Nothing
        AnswerNextDialog(Sub(f)
                             About = f
                             Look(f)
                             Press(f, "Release Notes...")
                             ' The release notes form is found among the open forms after the
                             ' button press.
                             Notes = OpenForm(Of ReleaseNotesDialogBox)()
                             Text = Ctl(Of RichTextBox)(Notes, "ReleaseNotesRichTextBox").Text
                             Press(Notes, "Close")
                             Press(f, "OK")
                         End Sub)
        App.ClickCommand("About IxraRix Utilities")
        Notes.Dispose()
        About.Dispose()
        Return Text
    End Function

    <Fact>
    Public Sub HelpShowsTheManualWithEachCommand()
        StartAddin()
        App.ClickCommand("Help")
        Dim Help As HelpReadingDialogBox = OpenForm(Of HelpReadingDialogBox)()
        Dim Text As String = Ctl(Of RichTextBox)(Help, "HelpReadingsRichTextBox").Text
        ' Help is closed before the asserts, so a failed assert does not leave it open.
        Help.Close()
        For Each Item As CommandItem In CommandItems()
            ' Each command's name and hint must sit on consecutive lines. CRLF is turned into LF
            ' so either line ending matches.
            Assert.Contains(Item.Name & vbLf & Item.Hint, Text.Replace(vbCrLf, vbLf))
        Next
    End Sub

    <Fact>
    Public Sub MissingHelpAndReleaseNotesFilesAreNamed()
        StartAddin()
        ' The expected paths are built from _DllPath with backslashes, as the messages show them.
        Dim Manual As String = DataContainer._DllPath & "\Files\user_manual.rtf"
        Dim Notes As String = DataContainer._DllPath & "\Files\release_notes.rtf"
        Dim Hidden As String = Path.Combine(Folder, "Files.hidden")
        ' The Files folder is moved aside so both files are missing, and Finally moves it back for
        ' later tests.
        Directory.Move(Path.Combine(Folder, "Files"), Hidden)
        Try
            App.ClickCommand("Help")
            Dim Help As HelpReadingDialogBox = OpenForm(Of HelpReadingDialogBox)()
            Assert.Equal("Can't find file: " & Manual, Ctl(Of RichTextBox)(Help, "HelpReadingsRichTextBox").Text)
            Help.Close()

            ' Look does nothing here; the returned notes text must be the missing-file message.
            Assert.Equal("Can't find file: " & Notes, OpenAboutAndReleaseNotes(Sub(f) Return))
        Finally
            Directory.Move(Hidden, Path.Combine(Folder, "Files"))
        End Try
    End Sub

    <Fact>
    Public Sub ColorPageSaveFillsTheFirstWhitePanelThenOverwritesInTurnAndResetKeepsThem()
        ' The settings page is used directly, without a dialog, and Using disposes it.
        Using Page As New UC_AppSettings2
            Dim Panel = Function(Name As String) Ctl(Of Panel)(Page, Name).BackColor
            ' Panel2 is made non-white before the first save.
            Ctl(Of Panel)(Page, "Panel2").BackColor = Color.Red
            ' Red is set to 10, with green and blue at 192 as the expected colors show.
            Ctl(Of NumericUpDown)(Page, "NumericUpDown_Red").Value = 10
            Assert.Equal(0, Page.SaveCurrentColorToCustomColors())
            Assert.Equal(2, Page.SaveCurrentColorToCustomColors())
            Assert.Equal(Color.FromArgb(10, 192, 192), Panel("Panel3"))
            Assert.Equal(Color.FromArgb(10, 192, 192), Panel("Panel_ColorPreview"))
            ' Thirteen more saves, for i from 4 to 16, come before blue changes. The next two
            ' saves then return 0 and 1, and Panel2 ends up with the new color.
            For i As Integer = 4 To 16
                Page.SaveCurrentColorToCustomColors()
            Next
            Ctl(Of NumericUpDown)(Page, "NumericUpDown_Blue").Value = 30
            Assert.Equal(0, Page.SaveCurrentColorToCustomColors())
            Assert.Equal(1, Page.SaveCurrentColorToCustomColors())
            Assert.Equal(Color.FromArgb(10, 192, 30), Panel("Panel2"))

            ' The reset sets the current color back to (192, 192, 192) and leaves the custom
            ' panels as they are.
            Page.ResetToDefaultColor()
            Assert.Equal(Color.FromArgb(192, 192, 192), Page.GetCurrentColor())
            Assert.Equal(Color.FromArgb(10, 192, 30), Panel("Panel2"))
        End Using
    End Sub

End Class
