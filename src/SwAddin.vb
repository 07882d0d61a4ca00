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
    Implements SwComFeature

    ''' <summary>
    ''' The same ID creates the group in AddCommandMgr and removes it in DisconnectFromSW, so the
    ''' group made on connect is the one taken away on disconnect.
    ''' </summary>
    Public Const mainCmdGroupID As Integer = 0

    ''' <summary>
    ''' Set in ConnectToSW and cleared in DisconnectFromSW; every command callback below hands it to
    ''' a dialog or worker class, so they work only while the add-in is connected.
    ''' </summary>
    Private iSwApp As SldWorks
    Private iCmdMgr As CommandManager
    Private addinID As Integer
    ''' <summary>
    ''' Maps each part document to its PartEventHandler. AttachEventHandlers checks it so one
    ''' document never gets two handlers, and DetachModelEventHandler removes entries.
    ''' </summary>
    Private openDocs As New Hashtable

    ''' <summary>
    ''' The commands in menu order: the menu strings' Name, Hint and Tooltip, and the callback, which is
    ''' the name of the method below that starts the command.
    ''' </summary>
    Public Shared Function CommandTable() As Object(,)
        ' The strings are read from _LangStr at call time, so the table reflects whichever
        ' language LoadLanguage last loaded and must not be built before it runs.
        Dim M As myMainMenu_Strings = DataContainer._LangStr.MainMenu
        ' Column 3 must equal the name of a public Sub of this class exactly, because SolidWorks
        ' calls the callback by that name. A row's index also becomes its command's image index
        ' and user ID in AddCommandItem2.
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
    ''' <summary>
    ''' The order of steps matters. LoadLanguage reads _AppSettings.CurrentLanguage, so the settings
    ''' load first. AddCommandMgr reads the menu strings, so the language loads before it.
    ''' </summary>
    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements ISwAddin.ConnectToSW
        iSwApp = ThisSW
        addinID = Cookie
        ' Registers this instance as the object on which SolidWorks invokes the callback names
        ' given to the command items.
        iSwApp.SetAddinCallbackInfo(0, Me, addinID)

        ' Settings.xml is looked for next to the add-in's DLL.
        DataContainer._AppSettingsFilePath = IO.Path.Combine(DataContainer._DllPath, DataContainer._AppSettingsFileName)
        LoadAppSettings()
        Tools.StartLog()
        Tools.LogOut("ConnectToSW")
        LoadLanguage()

        ' The command manager is fetched with the cookie SolidWorks passed in, which ties the
        ' group to this add-in.
        iCmdMgr = iSwApp.GetCommandManager(Cookie)
        AddCommandMgr()

        ' When the setting is off, openDocs stays empty and the detach loop in DisconnectFromSW
        ' does nothing.
        If DataContainer._UseSWxEventsHandling Then AttachEventHandlers()
        ' Returning True tells SolidWorks the add-in loaded.
        Return True
    End Function

    Public Function DisconnectFromSW() As Boolean Implements ISwAddin.DisconnectFromSW
        iCmdMgr.RemoveCommandGroup(mainCmdGroupID)
        ' The handlers are copied into a new ArrayList first. A detach may call
        ' DetachModelEventHandler, which removes from openDocs, and changing a Hashtable while
        ' enumerating it directly would throw.
        For Each Handler As DocumentEventHandler In New ArrayList(openDocs.Values)
            Handler.DetachEventHandlers()
        Next
        ' Dropping the references lets the COM objects be released after unload.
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
        ' When the file is not found, _AppSettings keeps whatever it already holds.
        If Not Tools.CheckIfFileExists(DataContainer._AppSettingsFilePath, True) Then Exit Sub
        ' Using closes the reader even if deserialization throws. The exception itself is not
        ' caught here, so a malformed file surfaces in ConnectToSW.
        Using Reader As New IO.StreamReader(DataContainer._AppSettingsFilePath)
            ' The whole settings object is replaced. Members absent from the XML take the values
            ' the myAppSettings constructor gives, not earlier in-memory ones.
            DataContainer._AppSettings = CType(New XmlSerializer(GetType(myAppSettings)).Deserialize(Reader), myAppSettings)
        End Using
    End Sub

    ''' <summary>
    ''' Writes _AppSettings to Settings.xml.
    ''' </summary>
    Public Shared Sub SaveAppSettings()
        ' StreamWriter overwrites the file rather than appending. This runs after the Settings
        ' dialog's OK and after clearing the one-shot recreate flag.
        Using Writer As New IO.StreamWriter(DataContainer._AppSettingsFilePath)
            Call New XmlSerializer(GetType(myAppSettings)).Serialize(Writer, DataContainer._AppSettings)
        End Using
        Tools.LogOut("Settings saved: " & DataContainer._AppSettingsFilePath)
    End Sub

    ''' <summary>
    ''' Finds the language files, picks the language as the Settings form shows it, reads its strings
    ''' and sets the culture of the help file.
    ''' </summary>
    Private Sub LoadLanguage()
        DataContainer._LangDir = IO.Path.Combine(DataContainer._ResourcesPath, "Languages")
        ' CreateDirectory does nothing when the folder exists. It makes sure GetFiles below cannot
        ' fail on a first run with no folder.
        IO.Directory.CreateDirectory(DataContainer._LangDir)
        ' Clearing first keeps repeated calls from listing a language twice.
        DataContainer._Languages.Clear()
        ' Each XML file's name without extension becomes a language name, e.g.
        ' Languages\Deutsch.xml adds "Deutsch".
        For Each FileName As String In IO.Directory.GetFiles(DataContainer._LangDir, "*.xml")
            DataContainer._Languages.Add(IO.Path.GetFileNameWithoutExtension(FileName))
        Next
        ' English is always listed even without a file, so the fallback chosen below is always a
        ' member of _Languages.
        If Not DataContainer._Languages.Contains(DataContainer._English) Then DataContainer._Languages.Add(DataContainer._English)
        DataContainer._LangSWx = iSwApp.GetCurrentLanguage()

        ' The priority is the saved setting, then the SolidWorks UI language, then English. For
        ' example, a saved language with no XML file, while SolidWorks runs in a language that has
        ' one, ends up using the SolidWorks language.
        Dim Lang As String = DataContainer._English
        If DataContainer._Languages.Contains(DataContainer._AppSettings.CurrentLanguage) Then
            Lang = DataContainer._AppSettings.CurrentLanguage
        ElseIf DataContainer._Languages.Contains(DataContainer._LangSWx) Then
            Lang = DataContainer._LangSWx
        End If

        DataContainer._LangStr.IntegrityCheck()
        ' Fills _LangStr with the strings of the chosen language, which CommandTable and the group
        ' titles read next.
        DataContainer.ReadLanguage_FromXML(Lang, DataContainer._LangStr)

        ' The culture is matched on the language name. Any language other than the three listed,
        ' including one added only as a new XML file, gets the English culture.
        Select Case Lang
            Case DataContainer._CurrentLanguage_German
                DataContainer._CurrentCulture = DataContainer._CulturesGerman
            Case DataContainer._CurrentLanguage_Czech
                DataContainer._CurrentCulture = DataContainer._CulturesCzech
            Case DataContainer._CurrentLanguage_French
                DataContainer._CurrentCulture = DataContainer._CulturesFrench
            Case Else
                DataContainer._CurrentCulture = DataContainer._CulturesEnglish
        End Select
    End Sub
#End Region

#Region "Command group"
    ''' <summary>
    ''' One command group with an item per menu triple. It is rebuilt when the settings ask for it,
    ''' and the one-time request is then cleared and saved.
    ''' </summary>
    Private Sub AddCommandMgr()
        ' Either setting forces a rebuild. The on-next-start flag is one-shot and is cleared at
        ' the end of this method, while the on-each-start flag stays.
        Dim Recreate As Boolean = DataContainer._AppSettings.RecreatCommandmanagerTabOnEachStart Or DataContainer._AppSettings.RecreatCommandmanagerTabOnNextStart
        ' Receives the error code from CreateCommandGroup2; it is not inspected afterwards.
        Dim Errors As Integer
        ' Recreate is passed as the ignore-previous-version flag. When True, SolidWorks builds the
        ' group afresh instead of keeping the layout it stored from an earlier session.
        Dim CmdGroup As CommandGroup = iCmdMgr.CreateCommandGroup2(mainCmdGroupID, DataContainer._LangStr.MainMenu.AddinTitle.ts(), DataContainer._LangStr.MainMenu.AddinTooltip.ts(), DataContainer._LangStr.MainMenu.AddinHint.ts(), -1, Recreate, Errors)
        Dim Table As Object(,) = CommandTable()
        ' GetLength(0) is the row count, so every CommandTable row becomes one item, e.g. 26 rows
        ' give indexes 0 to 25.
        For i As Integer = 0 To Table.GetLength(0) - 1
            ' Columns 0 to 2 are Name, Hint and Tooltip. The argument order is name, position,
            ' hint, tooltip, so the hint comes before the tooltip. The item type makes each
            ' command both a menu and a toolbar entry.
            CmdGroup.AddCommandItem2(CType(Table(i, 0), Item).ts(), -1, CType(Table(i, 1), Item).ts(), CType(Table(i, 2), Item).ts(), i, CStr(Table(i, 3)), "", i, swCommandItemType_e.swMenuItem Or swCommandItemType_e.swToolbarItem)
        Next
        CmdGroup.HasToolbar = True
        CmdGroup.HasMenu = True
        ' Activate comes after the menu and toolbar flags are set, so the group appears with both.
        CmdGroup.Activate()

        ' Clearing and saving the one-shot flag keeps the following start from rebuilding the
        ' group again.
        If DataContainer._AppSettings.RecreatCommandmanagerTabOnNextStart Then
            DataContainer._AppSettings.RecreatCommandmanagerTabOnNextStart = False
            SaveAppSettings()
        End If
    End Sub

#End Region

#Region "Document events"
    ''' <summary>
    ''' Handles only the documents open at the moment of the call.
    ''' </summary>
    Private Sub AttachEventHandlers()
        For Each Doc As ModelDoc2 In iSwApp.GetDocuments()
            ' Only part documents get a handler. Documents already in openDocs are skipped, so
            ' calling this twice does not attach twice.
            If Doc.GetType() = swDocumentTypes_e.swDocPART AndAlso Not openDocs.Contains(Doc) Then
                Dim Handler As New PartEventHandler
                Handler.Init(iSwApp, Me, Doc)
                Handler.AttachEventHandlers()
                ' The document object itself is the key, which DetachModelEventHandler uses to
                ' find the entry again.
                openDocs.Add(Doc, Handler)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Called by a document's handler when its events are detached.
    ''' </summary>
    Public Sub DetachModelEventHandler(ByVal Doc As ModelDoc2)
        ' Hashtable.Remove does nothing when the document is not a key.
        openDocs.Remove(Doc)
    End Sub
#End Region

#Region "SwComFeature: the Bounding macro feature"
    ''' <summary>
    ''' Reopens the Bounding page on the feature; its OK writes the changed settings back.
    ''' </summary>
    Public Function Edit(ByVal app As Object, ByVal modelDoc As Object, ByVal feature As Object) As Object Implements SwComFeature.Edit
        Dim d As New BoundingDialogBox
        ' Passing the feature with swCmdEdit makes the page edit this existing feature; the
        ' Bounding command passes Nothing and swCmdCreate instead.
        d.Init(app, modelDoc, Me, feature, MyConst.swMyPageCmdState.swCmdEdit)
        d.Show()
        ' True tells SolidWorks the edit started; the page itself is modeless.
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds the bounding figures from the feature's stored parameters and selections and redraws
    ''' its sub-sketches (box, points, cylinder). For solid or surface output it returns the body of
    ''' the chosen shape made from the figures.
    ''' </summary>
    Public Function Regenerate(ByVal app As Object, ByVal modelDoc As Object, ByVal feature As Object) As Object Implements SwComFeature.Regenerate
        Dim swApp As SldWorks = app
        Dim Part As ModelDoc2 = modelDoc
        Dim Feat As Feature = feature
        ' The document type picks the defaults that the stored parameters are laid over.
        Dim Settings As MyBoundingDlgSettings = ReadBoundingParameters(Feat.GetDefinition, Part.GetType)

        ' The sub-features were made in the order box, points, cylinder.
        Dim SubFeats(2) As Feature
        ' Collects at most three sub-features in creation order. If fewer exist, the remaining
        ' slots stay Nothing and are passed to Update3Dsketch as such.
        Dim SubFeat As Feature = Feat.GetFirstSubFeature
        For i As Integer = 0 To 2
            If SubFeat Is Nothing Then Exit For
            SubFeats(i) = SubFeat
            SubFeat = SubFeat.GetNextSubFeature
        Next

        ' Only solid or surface output returns a body; any other output ends after the sketches
        ' are redrawn.
        Dim MakesBody As Boolean = (Settings.GeneratedGeometry = MyConst.myGeneratedGeometry.SolidBody Or Settings.GeneratedGeometry = MyConst.myGeneratedGeometry.SurfaceBody)
        ' SolidWorks treats a string returned from Regenerate as the rebuild error text. Only body
        ' output reports a failure, and sketch-only output still returns True.
        If Not New BoundingClass().Update3Dsketch(swApp, Part, SubFeats(0), SubFeats(1), SubFeats(2), Settings, Feat) Then
            If MakesBody Then Return "Bounding: no body to bound"
            Return True
        End If
        If Not MakesBody Then Return True

        ' The modeler builds temporary bodies that are returned to SolidWorks as the feature's
        ' result.
        Dim swModeler As Modeler = swApp.GetModeler
        Dim Result As Body2
        If Settings.BoundingShape = MyConst.myBoundaryShapeType.Cylinder Then
            ' CreateBodyFromCyl takes centre XYZ, axis XYZ, radius and height in that order, all
            ' read from DataContainer.
            Result = swModeler.CreateBodyFromCyl(New Double() {DataContainer.public_Cyl_CentX, DataContainer.public_Cyl_CentY, DataContainer.public_Cyl_CentZ,
                                                              DataContainer.public_Cyl_VecX, DataContainer.public_Cyl_VecY, DataContainer.public_Cyl_VecZ,
                                                              DataContainer.public_Cyl_Radius, DataContainer.public_CylHeight})
        Else
            ' The box is made in the bounding frame, its base face centred on the frame's Zmin level,
            ' and then placed into the document by the frame's transform.
            Result = swModeler.CreateBodyFromBox(New Double() {(DataContainer.public_Box_Xmin + DataContainer.public_Box_Xmax) / 2,
                                                              (DataContainer.public_Box_Ymin + DataContainer.public_Box_Ymax) / 2,
                                                              DataContainer.public_Box_Zmin, 0, 0, 1,
                                                              DataContainer.public_Box_Xmax - DataContainer.public_Box_Xmin,
                                                              DataContainer.public_Box_Ymax - DataContainer.public_Box_Ymin,
                                                              DataContainer.public_Box_Zmax - DataContainer.public_Box_Zmin})
            ' Worked example: Xmin -10 and Xmax 30 give a centre X of 10 and a width of 40. With
            ' Zmin 5 and Zmax 25, the base sits at Z 5 with a height of 20, all in frame
            ' coordinates before this transform.
            Result.ApplyTransform(DataContainer.public_Box_swXform)
        End If
        ' Surface output is a sheet of the figure's faces.
        If Settings.GeneratedGeometry = MyConst.myGeneratedGeometry.SurfaceBody Then Result = swModeler.CreateSheetFromFaces(Result.GetFaces)
        ' Returns a solid body, or the sheet made from its faces for surface output.
        Return Result
    End Function

    Public Function Security(ByVal app As Object, ByVal modelDoc As Object, ByVal feature As Object) As Object Implements SwComFeature.Security
        ' Applies the default security options to the macro feature.
        Return swMacroFeatureSecurityOptions_e.swMacroFeatureSecurityByDefault
    End Function

    ''' <summary>
    ''' The Bounding settings stored in the feature's parameters, over the defaults for the document
    ''' type. Booleans were stored as 1 on create and as -1 on edit, so any non-zero value is True.
    ''' </summary>
    Private Shared Function ReadBoundingParameters(ByVal FeatData As MacroFeatureData, ByVal DocType As swDocumentTypes_e) As MyBoundingDlgSettings
        Dim Settings As New MyBoundingDlgSettings
        ' Init runs first, so any parameter missing from the feature keeps the default for the
        ' document type.
        Settings.Init(DocType)
        Dim IntValue As Integer
        Dim Text As String = ""

        ' Each Get only assigns when the named parameter exists. The IntValue and Text buffers are
        ' reused, and a failed read never copies a stale value.
        If FeatData.GetIntegerByName("BoundingShape", IntValue) Then Settings.BoundingShape = IntValue
        If FeatData.GetIntegerByName("AllParts", IntValue) Then Settings.AllParts = (IntValue <> 0)
        If FeatData.GetIntegerByName("InputGeometry", IntValue) Then Settings.InputGeometry = IntValue
        If FeatData.GetIntegerByName("WhereToCreateFeature", IntValue) Then Settings.WhereToCreateFeature = IntValue
        If FeatData.GetIntegerByName("BoundingOrientation", IntValue) Then Settings.BoundingOrientation = IntValue
        ' The view matrix is kept as a single string parameter and restored through SetString.
        If FeatData.GetStringByName("ViewMatrix", Text) Then Settings.ViewMatrix.SetString = Text
        If FeatData.GetIntegerByName("GeneratedGeometry", IntValue) Then Settings.GeneratedGeometry = IntValue
        If FeatData.GetIntegerByName("HideGeometry", IntValue) Then Settings.HideGeometry = (IntValue <> 0)
        If FeatData.GetIntegerByName("UseExtensions", IntValue) Then Settings.UseExtensions = (IntValue <> 0)
        ' Val accepts only a point as decimal separator whatever the culture. "12,5" becomes
        ' "12.5" and reads as 12.5, whereas Val("12,5") would stop at the comma and give 12.
        If FeatData.GetStringByName("Xplus", Text) Then Settings.Xplus = Val(Replace(Text, ",", "."))
        If FeatData.GetStringByName("Xminus", Text) Then Settings.Xminus = Val(Replace(Text, ",", "."))
        If FeatData.GetStringByName("Yplus", Text) Then Settings.Yplus = Val(Replace(Text, ",", "."))
        If FeatData.GetStringByName("Yminus", Text) Then Settings.Yminus = Val(Replace(Text, ",", "."))
        If FeatData.GetStringByName("Zplus", Text) Then Settings.Zplus = Val(Replace(Text, ",", "."))
        If FeatData.GetStringByName("Zminus", Text) Then Settings.Zminus = Val(Replace(Text, ",", "."))
        If FeatData.GetStringByName("Radius", Text) Then Settings.Radius = Val(Replace(Text, ",", "."))
        If FeatData.GetIntegerByName("RoundDimensionsUp", IntValue) Then Settings.RoundDimensionsUp = (IntValue <> 0)
        ' The same comma handling applies to the rounding step; text Val cannot read becomes 0.
        If FeatData.GetStringByName("RoundStepValue", Text) Then Settings.RoundStepValue = Val(Replace(Text, ",", "."))
        If FeatData.GetIntegerByName("AlwaysAtEnd", IntValue) Then Settings.AlwaysAtEnd = (IntValue <> 0)
        Return Settings
    End Function
#End Region

#Region "Command callbacks"
    Public Sub AboutUtilities()
        ' The only command shown modally; the call returns when the dialog closes.
        Call New AboutElleNixDialogBox().ShowDialog()
    End Sub

    Public Sub Help()
        Dim d As New HelpReadingDialogBox
        ' Like the other dialog commands, the form gets the application and this add-in and is
        ' shown modeless, so the callback returns at once.
        d.Init(iSwApp, Me)
        d.Show()
    End Sub

    Public Sub Settings()
        Dim d As New Form_Settings
        ' The form's values reach _AppSettings and the file only on OK; Cancel leaves both
        ' unchanged.
        If d.ShowDialog() = DialogResult.OK Then
            d.UpdateAppSettingsContainer()
            SaveAppSettings()
        End If
    End Sub

    Public Sub BoundingBoxPartCoordinates()
        ' Commands without a page run their class straight on the application and finish within
        ' the callback.
        Call New BoundingBoxClass().BoundingBoxXY(iSwApp)
    End Sub

    Public Sub BoundingBoxCoordSys()
        Dim d As New BoundingBoxCoordSysDialogBox
        d.Init(iSwApp, Me)
        d.Show()
    End Sub

    Public Sub Bounding()
        Dim d As New BoundingDialogBox
        ' Starts a new Bounding feature on the active document; Edit is the counterpart for an
        ' existing feature.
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
        ' Runs at once on the application without opening a page.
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
        ' Runs at once without a page.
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
        ' Runs at once without a page.
        Call New ConvertFaceToSurfaceClass().ConvertFaceToSurface(iSwApp)
    End Sub

    Public Sub ConvertSolid()
        Call New ConvertSolidToSurfacesClass().ConvertSolidToSurfaces(iSwApp)
    End Sub

    Public Sub CreateCube()
        ' The cube's mode and sizes come from the saved settings, so changes made in the Settings
        ' dialog apply to the next cube.
        Dim cb = DataContainer._AppSettings.CubeBuilder
        Call New CubeBuilderClass().CreateCube(iSwApp, cb.WithParameters, cb.SizeX, cb.SizeY, cb.SizeZ)
    End Sub

    Public Sub ChangeColor()
        Call New ChangeColorsClass().DetectChangeColorsPart(iSwApp)
    End Sub

    Public Sub RemoveColors()
        ' Runs at once without a page.
        Call New RemoveColorsClass().DetectRemoveColorsPart(iSwApp)
    End Sub

    Public Sub SetToTolerance()
        Dim d As New SetToToleranceDialog
        ' Shown modeless with the application and this add-in, like the other dialog commands.
        d.Init(iSwApp, Me)
        d.Show()
    End Sub

    Public Sub SaveToAi()
        ' The last item in CommandTable; it runs at once without a page.
        Call New SaveToAIClass().SaveToAI(iSwApp)
    End Sub
#End Region

End Class
