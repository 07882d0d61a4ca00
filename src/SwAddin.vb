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

    Public ReadOnly Property SwApp() As SldWorks
        Get
            Return iSwApp
        End Get
    End Property

    ''' <summary>
    ''' The commands in menu order: the menu strings' Name, Hint and Tooltip, and the callback, which is
    ''' the name of the method below that starts the command.
    ''' </summary>
    Public Shared Function CommandTable() As Object(,)
        Dim M As myMainMenu_Strings = DataContainer._LangStr.MainMenu
        Return New Object(,) {
            {M.AboutUtilitiesName, M.AboutUtilitiesHint, M.AboutUtilitiesTooltip, "AboutUtilities"},
            {M.HelpName, M.HelpHint, M.HelpTooltip, "Help"},
            {M.SettingsName, M.SettingsHint, M.SettingsTooltip, "Settings"},
            {M.BoundingBoxPartCoordinatesName, M.BoundingBoxPartCoordinatesHint, M.BoundingBoxPartCoordinatesTooltip, "BoundingBoxPartCoordinates"},
            {M.BoundingBoxCoordSysName, M.BoundingBoxCoordSysHint, M.BoundingBoxCoordSysTooltip, "BoundingBoxCoordSys"},
            {M.BoundingName, M.BoundingHint, M.BoundingTooltip, "Bounding"},
            {M.CoordSysMatrixName, M.CoordSysMatrixHint, M.CoordSysMatrixTooltip, "CoordSysMatrix"},
            {M.SimpleHolesVectorName, M.SimpleHolesVectorHint, M.SimpleHolesVectorTooltip, "SimpleHolesVector"},
            {M.AdvancedHolesVectorName, M.AdvancedHolesVectorHint, M.AdvancedHolesVectorTooltip, "AdvancedHolesVector"},
            {M.NormalHolesName, M.NormalHolesHint, M.NormalHolesTooltip, "NormalHoles"},
            {M.SuppressHolesNames, M.SuppressHolesHint, M.SuppressHolesTooltip, "SuppressHoles"},
            {M.SelectCirclesRangeName, M.SelectCirclesRangeHint, M.SelectCirclesRangeTooltip, "SelectCirclesRange"},
            {M.SelectCircularEdgesRangeName, M.SelectCircularEdgesRangeHint, M.SelectCircularEdgesRangeTooltip, "SelectCircularEdgesRange"},
            {M.SelectEqualCirclesName, M.SelectEqualCirclesHint, M.SelectEqualCirclesTooltip, "SelectEqualCircles"},
            {M.SelectEqualCircularEdgesName, M.SelectEqualCircularEdgesHint, M.SelectEqualCircularEdgesTooltip, "SelectEqualCircularEdges"},
            {M.InvoluteCurveName, M.InvoluteCurveHint, M.InvoluteCurveTooltip, "InvoluteCurve"},
            {M.IsoLinesName, M.IsoLinesHint, M.IsoLinesTooltip, "IsoLines"},
            {M.MidSplineName, M.MidSplineHint, M.MidSplineTooltip, "MidSpline"},
            {M.GenerateSectionsName, M.GenerateSectionsHint, M.GenerateSectionsTooltip, "GenerateSections"},
            {M.ConvertFaceName, M.ConvertFaceHint, M.ConvertFaceTooltip, "ConvertFace"},
            {M.ConvertSolidName, M.ConvertSolidHint, M.ConvertSolidTooltip, "ConvertSolid"},
            {M.CreateCubeName, M.CreateCubeHint, M.CreateCubeTooltip, "CreateCube"},
            {M.ChangeColorName, M.ChangeColorHint, M.ChangeColorTooltip, "ChangeColor"},
            {M.RemoveColorsName, M.RemoveColorsHint, M.RemoveColorsTooltip, "RemoveColors"},
            {M.SetToToleranceName, M.SetToToleranceHint, M.SetToToleranceTooltip, "SetToTolerance"},
            {M.SaveToAiName, M.SaveToAiHint, M.SaveToAiTooltip, "SaveToAi"}
        }
    End Function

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
        Dim Recreate As Boolean = DataContainer._AppSettings.RecreatCommandmanagerTabOnEachStart Or DataContainer._AppSettings.RecreatCommandmanagerTabOnNextStart
        Dim Errors As Integer
        Dim CmdGroup As CommandGroup = iCmdMgr.CreateCommandGroup2(mainCmdGroupID, DataContainer._LangStr.MainMenu.AddinTitle.ts(), DataContainer._LangStr.MainMenu.AddinTooltip.ts(), DataContainer._LangStr.MainMenu.AddinHint.ts(), -1, Recreate, Errors)
        Dim Table As Object(,) = CommandTable()
        For i As Integer = 0 To Table.GetLength(0) - 1
            CmdGroup.AddCommandItem2(CType(Table(i, 0), Item).ts(), -1, CType(Table(i, 1), Item).ts(), CType(Table(i, 2), Item).ts(), i, CStr(Table(i, 3)), "", i, swCommandItemType_e.swMenuItem Or swCommandItemType_e.swToolbarItem)
        Next
        CmdGroup.HasToolbar = True
        CmdGroup.HasMenu = True
        CmdGroup.Activate()

        If DataContainer._AppSettings.RecreatCommandmanagerTabOnNextStart Then
            DataContainer._AppSettings.RecreatCommandmanagerTabOnNextStart = False
            SaveAppSettings()
        End If
    End Sub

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
