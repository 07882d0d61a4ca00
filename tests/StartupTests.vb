Imports System.Xml.Serialization

''' <summary>Issue 2: ConnectToSW reads the settings, starts the log, loads the language and registers the commands.</summary>
Public Class StartupTests

    ''' <summary>The menu field prefixes of the 26 commands (JOBS.md).</summary>
    Private Shared ReadOnly Commands As String() = {"AboutUtilities", "Help", "Settings", "BoundingBoxPartCoordinates",
        "BoundingBoxCoordSys", "Bounding", "CoordSysMatrix", "SimpleHolesVector", "AdvancedHolesVector", "NormalHoles",
        "SuppressHoles", "SelectCirclesRange", "SelectCircularEdgesRange", "SelectEqualCircles", "SelectEqualCircularEdges",
        "InvoluteCurve", "IsoLines", "MidSpline", "GenerateSections", "ConvertFace", "ConvertSolid", "CreateCube",
        "ChangeColor", "RemoveColors", "SetToTolerance", "SaveToAi"}

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so Host.Reset runs before every test
    ''' here and none depends on another's leftovers.
    ''' </summary>
    Public Sub New()
        Host.Reset()
    End Sub

    ''' <summary>The menu text Prefix+Part of the loaded language (SuppressHoles spells its Name field "Names").</summary>
    Private Shared Function MenuText(Prefix As String, Part As String) As String
        Dim Flags = Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase
        ' The exact name is tried first, then the same name with a trailing "s". For example,
        ' SuppressHoles plus Name has no field SuppressHolesName, so SuppressHolesNames is used.
        ' If neither exists, Field is Nothing and the next line throws, which fails the test.
        Dim Field = If(GetType(myMainMenu_Strings).GetField(Prefix & Part, Flags), GetType(myMainMenu_Strings).GetField(Prefix & Part & "s", Flags))
        ' The field is read from the MainMenu object of the loaded language, and its Item text is
        ' what the registered command must show.
        Return CType(Field.GetValue(DataContainer._LangStr.MainMenu), Item).ts()
    End Function

    Private Shared Sub WriteSettings(Xml As String)
        ' Wraps a fragment in the myAppSettings root so a test can write only the elements it
        ' cares about.
        File.WriteAllText(Host.SettingsFile, "<?xml version=""1.0""?><myAppSettings>" & Xml & "</myAppSettings>")
    End Sub

    Private Shared Function ReadSettingsFile() As myAppSettings
        ' Using disposes the reader even on the early Return, so the file is not left open for
        ' later writes.
        Using Reader As New StreamReader(Host.SettingsFile)
            Return CType(New XmlSerializer(GetType(myAppSettings)).Deserialize(Reader), myAppSettings)
        End Using
    End Function

    Private Shared Function LogFile() As String
        Return Path.Combine(DataContainer._TempFolderPath, "ElleNix.log")
    End Function

    <Fact>
    Public Sub ConnectRegistersTheCommandsWithTheirTexts()
        StartAddin()
        ' Single fails unless exactly one command group was registered with the manager for cookie
        ' 1.
        Dim Group As CommandGroup = App.GetCommandManager(1).CommandGroups.Values.Single()
        Assert.Equal(DataContainer._LangStr.MainMenu.AddinTitle.ts(), Group.Title)
        ' The count matches the 26 prefixes in Commands, so every item must come from that list.
        Assert.Equal(26, Group.Items.Count)
        For Each Prefix As String In Commands
            Dim Name As String = MenuText(Prefix, "Name")
            Assert.False(String.IsNullOrEmpty(Name), Prefix)
            ' Single also catches two commands sharing a display name.
            Dim Item As CommandItem = Group.Items.Single(Function(i) i.Name = Name)
            Assert.Equal(MenuText(Prefix, "Hint"), Item.Hint)
            Assert.Equal(MenuText(Prefix, "Tooltip"), Item.Tooltip)
            ' Item.Callback holds a method name, which must resolve to a parameterless method on
            ' SwAddin.
            Dim Callback = GetType(SwAddin).GetMethod(Item.Callback, Type.EmptyTypes)
            Assert.True(Callback IsNot Nothing AndAlso Callback.IsPublic, Prefix & ": no public method " & Item.Callback)
        Next
        ' The literal is the English default text, so this line relies on English being the
        ' language loaded when no other is chosen.
        Assert.Contains(Group.Items, Function(i) i.Name = "Create a cube")
    End Sub

    <Fact>
    Public Sub EventHandlingGivesEachOpenPartAHandlerUntilItCloses()
        ' The flag is switched on only for this test. Finally turns it off again so other tests
        ' start without event handling.
        DataContainer._UseSWxEventsHandling = True
        Try
            ' Both documents are open before ConnectToSW runs, so the add-in must pick up
            ' documents that already exist.
            App = New SldWorks
            Dim Part As ModelDoc2 = App.OpenDocument(New PartDoc With {.Title = "P"})
            App.OpenDocument(New AssemblyDoc)
            Addin = CType(SldWorks.CreateObject("SolidWorks.IxraRix.Utilities.SwAddin"), SwAddin)
            Addin.ConnectToSW(App, 1)
            ' openDocs is private and is read through reflection. Its keys are the documents that
            ' received a handler.
            Dim OpenDocs As Hashtable = GetType(SwAddin).GetField("openDocs", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Addin)
            ' Only the part is a key, so the assembly opened above did not get an entry.
            Assert.Equal(New Object() {Part}, OpenDocs.Keys.Cast(Of Object)().ToArray())
            ' Closing the part by its title "P" must drop its handler, leaving the table empty.
            App.CloseDoc("P")
            Assert.Empty(OpenDocs)
        Finally
            DataContainer._UseSWxEventsHandling = False
        End Try
    End Sub

    <Fact>
    Public Sub DisconnectRemovesTheGroup()
        StartAddin()
        Assert.True(Addin.DisconnectFromSW())
        Assert.Empty(App.GetCommandManager(1).CommandGroups)
    End Sub

    <Fact>
    Public Sub SettingsAreReadAtStartAndTheOneTimeRebuildIsCleared()
        ' The one-time flag goes in as true. The asserts below expect it false both in memory and
        ' in the rewritten file, while SizeX 123 and the comma survive the round trip.
        WriteSettings("<CubeBuilder><SizeX>123</SizeX></CubeBuilder><RecreatCommandmanagerTabOnNextStart>true</RecreatCommandmanagerTabOnNextStart><DecimalPointChar>,</DecimalPointChar>")
        StartAddin()
        Assert.Equal(123.0, DataContainer._AppSettings.CubeBuilder.SizeX)
        Assert.Equal(",", DataContainer._AppSettings.DecimalPointChar)
        Assert.False(DataContainer._AppSettings.RecreatCommandmanagerTabOnNextStart)
        Dim Saved As myAppSettings = ReadSettingsFile()
        Assert.False(Saved.RecreatCommandmanagerTabOnNextStart)
        Assert.Equal(123.0, Saved.CubeBuilder.SizeX)
    End Sub

    <Fact>
    Public Sub MissingSettingsFileKeepsTheDefaults()
        StartAddin()
        Dim Xml = Function(s As myAppSettings)
                      Dim Text As New StringWriter
                      Call New XmlSerializer(GetType(myAppSettings)).Serialize(Text, s)
                      Return Text.ToString()
                  End Function
        ' Comparing the serialized text checks every serialized property of the defaults in one
        ' assertion.
        Assert.Equal(Xml(New myAppSettings), Xml(DataContainer._AppSettings))
    End Sub

    <Fact>
    Public Sub MissingLanguageFileIsWrittenAndReadBack()
        ' Startup is expected to create english.xml when no language file exists.
        StartAddin()
        Dim English As String = Path.Combine(Host.LangDir, "english.xml")
        Assert.True(File.Exists(English))
        Assert.Contains("english", DataContainer._Languages)
        Assert.Equal("en-CA", DataContainer._CurrentCulture)

        Dim Doc = XDocument.Load(English)
        ' The Translation under CreateCubeName is edited, and a second startup after ResetState
        ' must pick up "Make a cube" from the file.
        Doc.Root.Element("MainMenu").Element("CreateCubeName").SetElementValue("Translation", "Make a cube")
        Doc.Save(English)
        Host.ResetState()
        StartAddin()
        Assert.Contains(CommandItems(), Function(i) i.Name = "Make a cube")
    End Sub

    <Fact>
    Public Sub SolidWorksLanguagePicksItsFileAndCulture()
        Directory.CreateDirectory(Host.LangDir)
        ' The German file supplies only AddinTitle, yet it is enough for the group title to come
        ' from it.
        File.WriteAllText(Path.Combine(Host.LangDir, "german.xml"), "<?xml version=""1.0""?><Localization><MainMenu><AddinTitle><Translation>IxraRix Werkzeuge</Translation></AddinTitle></MainMenu></Localization>")
        ' StartAddin is given "german" as the SolidWorks language, which selects both the german
        ' file and the de-DE culture.
        StartAddin("german")
        Assert.Contains("english", DataContainer._Languages)
        Assert.Contains("german", DataContainer._Languages)
        Assert.Equal("german", DataContainer._LangSWx)
        Assert.Equal("de-DE", DataContainer._CurrentCulture)
        Assert.Equal("IxraRix Werkzeuge", App.GetCommandManager(1).CommandGroups.Values.Single().Title)
    End Sub

    <Fact>
    Public Sub LoggingFollowsDoLoging()
        StartAddin()
        ' Without DoLoging, no log file appears.
        Assert.False(File.Exists(LogFile()))

        Host.ResetState()
        WriteSettings("<DoLoging>true</DoLoging>")
        StartAddin()
        Assert.True(File.Exists(LogFile()))
        Assert.NotEmpty(File.ReadAllText(LogFile()))
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub AppendNewLogKeepsOrRestartsTheLog(Append As Boolean)
        File.WriteAllText(LogFile(), "earlier run" & vbCrLf)
        ' ToLower turns True into "true", the form an XML boolean element takes.
        WriteSettings("<DoLoging>true</DoLoging><AppendNewLog>" & Append.ToString().ToLower() & "</AppendNewLog>")
        StartAddin()
        Dim Text As String = File.ReadAllText(LogFile())
        Assert.Equal(Append, Text.Contains("earlier run"))
        ' The +2 covers the vbCrLf after the seed, so the run must have written new log text
        ' whether it appended or restarted.
        Assert.True(Text.Length > "earlier run".Length + 2)
    End Sub

    <Fact>
    Public Sub ColourIntegerRoundTrip()
        ' Alpha is dropped: 10 + 256*20 + 65536*30 = 1971210. Converting back yields an opaque
        ' colour, and white maps to 16777215 and back to opaque white.
        Dim Value As Integer = Tools.ConvertColorToInteger(Color.FromArgb(128, 10, 20, 30))
        Assert.Equal(10 + 256 * 20 + 65536 * 30, Value)
        Assert.Equal(Color.FromArgb(255, 10, 20, 30), Tools.ConvertIntegerToColor(Value))
        Assert.Equal(Color.FromArgb(255, 255, 255, 255), Tools.ConvertIntegerToColor(Tools.ConvertColorToInteger(Color.White)))
    End Sub

End Class
