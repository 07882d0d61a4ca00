Imports System.Runtime.InteropServices
Imports System.Xml.Serialization
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished

''' <summary>
''' The add-in class that SolidWorks loads. ConnectToSW reads the settings, starts the log, loads the
''' language and puts one command group on the menu and the CommandManager; each command's callback
''' starts its utility. It is also the class behind the Bounding macro feature.
''' </summary>
<ComVisible(True), ProgId("SolidWorks.IxraRix.Utilities.SwAddin"), Guid("6d1c2f3a-8e0b-4c55-9a0e-3f1b7d2c9e41")>
Public Class SwAddin
    Implements ISwAddin

    Public Const mainCmdGroupID As Integer = 0

    Private iSwApp As SldWorks
    Private iCmdMgr As CommandManager
    Private addinID As Integer
    Private openDocs As New Hashtable

    ''' <summary>
    ''' Menu field prefixes of the commands, in menu order; each is also the name of its callback.
    ''' </summary>
    Public Shared ReadOnly CommandNames As String() = {"AboutUtilities", "Help", "Settings",
        "BoundingBoxPartCoordinates", "BoundingBoxCoordSys", "Bounding", "CoordSysMatrix",
        "SimpleHolesVector", "AdvancedHolesVector", "NormalHoles", "SuppressHoles",
        "SelectCirclesRange", "SelectCircularEdgesRange", "SelectEqualCircles", "SelectEqualCircularEdges",
        "InvoluteCurve", "IsoLines", "MidSpline", "GenerateSections",
        "ConvertFace", "ConvertSolid", "CreateCube", "ChangeColor", "RemoveColors", "SetToTolerance", "SaveToAi"}

    Public ReadOnly Property SwApp() As SldWorks
        Get
            Return iSwApp
        End Get
    End Property

#Region "ISwAddin"
    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements ISwAddin.ConnectToSW
        iSwApp = ThisSW
        addinID = Cookie
        iSwApp.SetAddinCallbackInfo(0, Me, addinID)

        DataContainer._AppSettings_FileName = IO.Path.Combine(DataContainer._DllPath, DataContainer._AppSettingsFileName)
        LoadAppSettings()
        Tools.StartLog()
        Tools.LogOut("ConnectToSW")
        LoadLanguage()

        iCmdMgr = iSwApp.GetCommandManager(Cookie)
        AddCommandMgr()

        If DataContainer._UseSWxEventsHandling Then AttachEventHandlers()
        Return True
    End Function

    Public Function DisconnectFromSW() As Boolean Implements ISwAddin.DisconnectFromSW
        iCmdMgr.RemoveCommandGroup(mainCmdGroupID)
        For Each Handler As DocumentEventHandler In New ArrayList(openDocs.Values)
            Handler.DetachEventHandlers()
        Next
        iCmdMgr = Nothing
        iSwApp = Nothing
        Return True
    End Function
#End Region

#Region "Settings and language"
    ''' <summary>
    ''' Reads Settings.xml into _AppSettings; a missing file keeps the defaults.
    ''' </summary>
    Public Shared Sub LoadAppSettings()
        If Not Tools.CheckIfFileExists(DataContainer._AppSettings_FileName, True) Then Exit Sub
        Using Reader As New IO.StreamReader(DataContainer._AppSettings_FileName)
            DataContainer._AppSettings = CType(New XmlSerializer(GetType(myAppSettings)).Deserialize(Reader), myAppSettings)
        End Using
    End Sub

    ''' <summary>
    ''' Writes _AppSettings to Settings.xml.
    ''' </summary>
    Public Shared Sub SaveAppSettings()
        Using Writer As New IO.StreamWriter(DataContainer._AppSettings_FileName)
            Call New XmlSerializer(GetType(myAppSettings)).Serialize(Writer, DataContainer._AppSettings)
        End Using
        Tools.LogOut("Settings saved: " & DataContainer._AppSettings_FileName)
    End Sub

    ''' <summary>
    ''' Finds the language files, picks the language as the Settings form shows it, reads its strings
    ''' and sets the culture of the help file.
    ''' </summary>
    Private Sub LoadLanguage()
        DataContainer._LangDir = IO.Path.Combine(DataContainer._ResourcesPath, "Languages")
        IO.Directory.CreateDirectory(DataContainer._LangDir)
        DataContainer._Languages.Clear()
        For Each FileName As String In IO.Directory.GetFiles(DataContainer._LangDir, "*.xml")
            DataContainer._Languages.Add(IO.Path.GetFileNameWithoutExtension(FileName))
        Next
        If Not DataContainer._Languages.Contains(DataContainer._English) Then DataContainer._Languages.Add(DataContainer._English)
        DataContainer._LangSWx = iSwApp.GetCurrentLanguage()

        Dim Lang As String = DataContainer._English
        If DataContainer._Languages.Contains(DataContainer._AppSettings.CurrentLanguage) Then
            Lang = DataContainer._AppSettings.CurrentLanguage
        ElseIf DataContainer._Languages.Contains(DataContainer._LangSWx) Then
            Lang = DataContainer._LangSWx
        End If

        DataContainer._LangStr.IntegrityCheck()
        DataContainer.ReadLanguage_FromXML(Lang, DataContainer._LangStr)

        Select Case Lang
            Case DataContainer._CurrentLanguage_German
                DataContainer._CurrentCulture = DataContainer._CulturesGerman
            Case DataContainer._CurrentLanguage_Czech
                DataContainer._CurrentCulture = DataContainer._CultresCzech
            Case DataContainer._CurrentLanguage_French
                DataContainer._CurrentCulture = DataContainer._CultresFrench
            Case Else
                DataContainer._CurrentCulture = DataContainer._CultresEnglish
        End Select
    End Sub
#End Region

#Region "Command group"
    ''' <summary>
    ''' One command group with an item per menu triple. It is rebuilt when the settings ask for it,
    ''' and the one-time request is then cleared and saved.
    ''' </summary>
    Private Sub AddCommandMgr()
        Dim Menu As myMainMenu_Strings = DataContainer._LangStr.MainMenu
        Dim Recreate As Boolean = DataContainer._AppSettings.RecreatCommandmanagerTabOnEachStart Or DataContainer._AppSettings.RecreatCommandmanagerTabOnNextStart
        Dim Errors As Integer
        Dim CmdGroup As CommandGroup = iCmdMgr.CreateCommandGroup2(mainCmdGroupID, Menu.AddinTitle.ts(), Menu.AddinTooltip.ts(), Menu.AddinHint.ts(), -1, Recreate, Errors)
        For i As Integer = 0 To CommandNames.Length - 1
            Dim Name As String = CommandNames(i)
            CmdGroup.AddCommandItem2(MenuItem(Name, "Name").ts(), -1, MenuItem(Name, "Hint").ts(), MenuItem(Name, "Tooltip").ts(), i, Name, "", i, swCommandItemType_e.swMenuItem Or swCommandItemType_e.swToolbarItem)
        Next
        CmdGroup.HasToolbar = True
        CmdGroup.HasMenu = True
        CmdGroup.Activate()

        If DataContainer._AppSettings.RecreatCommandmanagerTabOnNextStart Then
            DataContainer._AppSettings.RecreatCommandmanagerTabOnNextStart = False
            SaveAppSettings()
        End If
    End Sub

    ''' <summary>
    ''' The menu string field named Prefix and Part, such as SettingsName; VB field names ignore case.
    ''' </summary>
    Private Function MenuItem(ByVal Prefix As String, ByVal Part As String) As Item
        Dim Field As Reflection.FieldInfo = GetType(myMainMenu_Strings).GetField(Prefix & Part, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
        Return CType(Field.GetValue(DataContainer._LangStr.MainMenu), Item)
    End Function
#End Region

#Region "Document events"
    Private Sub AttachEventHandlers()
        For Each Doc As ModelDoc2 In iSwApp.GetDocuments()
            If Doc.GetType() = swDocumentTypes_e.swDocPART AndAlso Not openDocs.Contains(Doc) Then
                Dim Handler As New PartEventHandler
                Handler.Init(iSwApp, Me, Doc)
                Handler.AttachEventHandlers()
                openDocs.Add(Doc, Handler)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Called by a document's handler when its events are detached.
    ''' </summary>
    Public Sub DetachModelEventHandler(ByVal Doc As ModelDoc2)
        openDocs.Remove(Doc)
    End Sub
#End Region

#Region "Command callbacks"
    Public Sub AboutUtilities()
        Call New AboutElleNixDialogBox().ShowDialog()
    End Sub

    Public Sub Help()
        Dim d As New HelpReadingDialogBox
        d.Init(iSwApp, Me)
        d.Show()
    End Sub

    Public Sub Settings()
        Dim d As New Form_Settings
        If d.ShowDialog() = DialogResult.OK Then
            d.UpdateAppSettingsContainer()
            SaveAppSettings()
        End If
    End Sub

    Public Sub BoundingBoxPartCoordinates()
        Call New BoundingBoxClass().BoundingBoxXY(iSwApp)
    End Sub

    Public Sub BoundingBoxCoordSys()
        Dim d As New BoundingBoxCoordSysDialogBox
        d.Init(iSwApp, Me)
        d.Show()
    End Sub

    Public Sub Bounding()
        Dim d As New BoundingDialogBox
        d.Init(iSwApp, iSwApp.ActiveDoc, Me, Nothing, MyConst.swMyPageCmdState.swCmdCreate)
        d.Show()
    End Sub

    Public Sub CoordSysMatrix()
        Dim d As New CoordSysMatrixDialogBox
        d.Init(iSwApp, Me)
        d.Show()
    End Sub

    Public Sub SimpleHolesVector()
        Dim d As New HolesAlongVectorsDialogBox
        d.Init(iSwApp, Me)
        d.Show()
    End Sub

    Public Sub AdvancedHolesVector()
        Dim d As New HolesFromFaceDialogBox
        d.Init(iSwApp, Me)
        d.Show()
    End Sub

    Public Sub NormalHoles()
        Dim d As New NormalHolesDialogBox
        d.Init(iSwApp, Me)
        d.Show()
    End Sub

    Public Sub SuppressHoles()
        Call New SuppressHolesClass().DetectSuppressPart(iSwApp)
    End Sub

    Public Sub SelectCirclesRange()
        Dim d As New SelectRangeSketchCirclesDialogBox
        d.Init(iSwApp, Me)
        d.Show()
    End Sub

    Public Sub SelectCircularEdgesRange()
        Dim d As New SelectRangeCircularEdgesDialogBox
        d.Init(iSwApp, Me)
        d.Show()
    End Sub

    Public Sub SelectEqualCircles()
        Call New SelectSimilarCirclesClass().SelectSimilarCircles(iSwApp)
    End Sub

    Public Sub SelectEqualCircularEdges()
        Call New SelectSimilarCircularEdgesClass().SelectSimilarCircularEdges(iSwApp)
    End Sub

    Public Sub InvoluteCurve()
        Dim d As New InvoluteCurveDialogBox
        d.Init(iSwApp, Me)
        d.Show()
    End Sub

    Public Sub IsoLines()
        Dim d As New IsoLinesDialogBox
        d.Init(iSwApp, Me)
        d.Show()
    End Sub

    Public Sub MidSpline()
        Dim d As New MidSplineDialogBox
        d.Init(iSwApp, Me)
        d.Show()
    End Sub

    Public Sub GenerateSections()
        Dim d As New GenerateSectionsDialogBox
        d.Init(iSwApp, Me)
        d.Show()
    End Sub

    Public Sub ConvertFace()
        Call New ConvertFaceToSurfaceClass().ConvertFaceToSurface(iSwApp)
    End Sub

    Public Sub ConvertSolid()
        Call New ConvertSolidToSurfacesClass().ConvertSolidToSurfaces(iSwApp)
    End Sub

    Public Sub CreateCube()
        Dim cb = DataContainer._AppSettings.CubeBuilder
        Call New CubeBuilderClass().CreateCube(iSwApp, cb.WithParameters, cb.SizeX, cb.SizeY, cb.SizeZ)
    End Sub

    Public Sub ChangeColor()
        Call New ChangeColorsClass().DetectChangeColorsPart(iSwApp)
    End Sub

    Public Sub RemoveColors()
        Call New RemoveColorsClass().DetectRemoveColorsPart(iSwApp)
    End Sub

    Public Sub SetToTolerance()
        Dim d As New SetToToleranceDialog
        d.Init(iSwApp, Me)
        d.Show()
    End Sub

    Public Sub SaveToAi()
        Call New SaveToAIClass().SaveToAI(iSwApp)
    End Sub
#End Region

End Class
