' Holds a Hint, a name field and a Tooltip for each of twenty-seven entries, eighty-one public
' Item fields in all. The add-in's own entry uses Title in place of Name. IntegrityCheck hands
' each field its English wording, one call per field in declaration order. Fields are created with
' New at construction, so none is Nothing when the check reaches it unless a caller has reassigned
' it.
Imports ElleNix.localization.translation

Public Class myMainMenu_Strings

    ''' <summary>
    ''' Each entry's three fields sit together and share a prefix, always ordered Hint, then the
    ''' name field, then the tooltip field. The triples themselves are not strictly alphabetical:
    ''' CreateCube precedes CoordSysMatrix, and ChangeColor follows Help.
    ''' </summary>
    Public AboutUtilitiesHint As New Item
    Public AboutUtilitiesName As New Item
    ''' <summary>
    ''' ToolTip here and in MidSplineToolTip is capitalised differently from the other Tooltip
    ''' fields. Visual Basic ignores case in names, so either spelling binds, but two fields
    ''' differing only in case could not both be declared.
    ''' </summary>
    Public AboutUtilitiesToolTip As New Item
    Public AddinHint As New Item
    ''' <summary>
    ''' AddinTitle takes the place that a Name field holds in every other triple.
    ''' </summary>
    Public AddinTitle As New Item
    Public AddinTooltip As New Item
    Public AdvancedHolesVectorHint As New Item
    Public AdvancedHolesVectorName As New Item
    Public AdvancedHolesVectorTooltip As New Item
    Public BoundingBoxCoordSysHint As New Item
    Public BoundingBoxCoordSysName As New Item
    Public BoundingBoxCoordSysTooltip As New Item
    Public BoundingBoxPartCoordinatesHint As New Item
    Public BoundingBoxPartCoordinatesName As New Item
    Public BoundingBoxPartCoordinatesTooltip As New Item
    ''' <summary>
    ''' Bounding, BoundingBoxCoordSys and BoundingBoxPartCoordinates are three separate entries.
    ''' BoundingName carries the same text as DialogName in myBounding_Strings, yet the two are
    ''' different Items in different classes.
    ''' </summary>
    Public BoundingHint As New Item
    Public BoundingName As New Item
    Public BoundingTooltip As New Item
    Public ConvertFaceHint As New Item
    Public ConvertFaceName As New Item
    Public ConvertFaceTooltip As New Item
    Public ConvertSolidHint As New Item
    Public ConvertSolidName As New Item
    Public ConvertSolidTooltip As New Item
    Public CreateCubeHint As New Item
    Public CreateCubeName As New Item
    Public CreateCubeTooltip As New Item
    Public CoordSysMatrixHint As New Item
    Public CoordSysMatrixName As New Item
    Public CoordSysMatrixTooltip As New Item
    Public GenerateSectionsHint As New Item
    Public GenerateSectionsName As New Item
    Public GenerateSectionsTooltip As New Item
    Public HelpHint As New Item
    Public HelpName As New Item
    Public HelpTooltip As New Item
    Public ChangeColorHint As New Item
    Public ChangeColorName As New Item
    Public ChangeColorTooltip As New Item
    Public InvoluteCurveHint As New Item
    Public InvoluteCurveName As New Item
    Public InvoluteCurveTooltip As New Item
    Public IsoLinesHint As New Item
    Public IsoLinesName As New Item
    Public IsoLinesTooltip As New Item
    Public MidSplineHint As New Item
    Public MidSplineName As New Item
    Public MidSplineToolTip As New Item
    Public NormalHolesHint As New Item
    Public NormalHolesName As New Item
    Public NormalHolesTooltip As New Item
    Public RemoveColorsHint As New Item
    Public RemoveColorsName As New Item
    Public RemoveColorsTooltip As New Item
    Public SaveToAiHint As New Item
    Public SaveToAiName As New Item
    Public SaveToAiTooltip As New Item
    Public SelectCirclesRangeHint As New Item
    Public SelectCirclesRangeName As New Item
    Public SelectCirclesRangeTooltip As New Item
    Public SelectCircularEdgesRangeHint As New Item
    Public SelectCircularEdgesRangeName As New Item
    Public SelectCircularEdgesRangeTooltip As New Item
    Public SelectEqualCirclesHint As New Item
    Public SelectEqualCirclesName As New Item
    Public SelectEqualCirclesTooltip As New Item
    Public SelectEqualCircularEdgesHint As New Item
    Public SelectEqualCircularEdgesName As New Item
    Public SelectEqualCircularEdgesTooltip As New Item
    Public SettingsHint As New Item
    Public SettingsName As New Item
    Public SettingsTooltip As New Item
    Public SetToToleranceHint As New Item
    Public SetToToleranceName As New Item
    Public SetToToleranceTooltip As New Item
    Public SimpleHolesVectorHint As New Item
    Public SimpleHolesVectorName As New Item
    Public SimpleHolesVectorTooltip As New Item
    Public SuppressHolesHint As New Item
    ''' <summary>
    ''' SuppressHolesNames is plural, unlike every other name field; use the name as declared.
    ''' </summary>
    Public SuppressHolesNames As New Item
    Public SuppressHolesTooltip As New Item

    ''' <summary>
    ''' Makes eighty-one calls, one per field and in the same order as the declarations, each
    ''' passing that Item its English wording. A field added above without a call here receives no
    ''' text from this method, and a field set to Nothing stops the method with a
    ''' NullReferenceException at its line.
    ''' </summary>
    Public Sub IntegrityCheck()
        ' In every triple the name-field text and the Tooltip text are identical, while the Hint
        ' either matches them or gives a longer sentence. Editing one therefore does not update
        ' the others.
        AboutUtilitiesHint.IntegrityCheck("Display program information, version number and copyright")
        AboutUtilitiesName.IntegrityCheck("About IxraRix Utilities")
        AboutUtilitiesToolTip.IntegrityCheck("About IxraRix Utilities")
        AddinHint.IntegrityCheck("This utility is provided by IxraRix. It contains a set of tools intended for SolidWorks CAM users")
        AddinTitle.IntegrityCheck("IxraRix Utilities")
        AddinTooltip.IntegrityCheck("IxraRix Utilities")
        AdvancedHolesVectorHint.IntegrityCheck("Create hole features along the specified vectors (depth from face)")
        AdvancedHolesVectorName.IntegrityCheck("Advanced Holes along vector")
        AdvancedHolesVectorTooltip.IntegrityCheck("Advanced Holes along vector")
        BoundingBoxCoordSysHint.IntegrityCheck("Generates bounding box relative to custom Coordinate System")
        BoundingBoxCoordSysName.IntegrityCheck("Bounding Box by CoordSys")
        BoundingBoxCoordSysTooltip.IntegrityCheck("Bounding Box by CoordSys")
        ' The PartCoordinates and CoordSys bounding entries differ in their Hint texts, which name
        ' the reference each uses: the document origin versus a custom coordinate system.
        BoundingBoxPartCoordinatesHint.IntegrityCheck("Generates bounding box relative to SolidWorks document origin")
        BoundingBoxPartCoordinatesName.IntegrityCheck("Bounding Box by Part origin")
        BoundingBoxPartCoordinatesTooltip.IntegrityCheck("Bounding Box by Part origin")
        BoundingHint.IntegrityCheck("This utility creates Bounding feature with bounding box or cylinder geometry surrounding the model.")
        BoundingName.IntegrityCheck("Bounding Box or Cylinder")
        BoundingTooltip.IntegrityCheck("Bounding Box or Cylinder")
        ConvertFaceHint.IntegrityCheck("Convert preselected faces to separated surfaces, the rest of body will become a surface body")
        ConvertFaceName.IntegrityCheck("Convert face to surface")
        ConvertFaceTooltip.IntegrityCheck("Convert face to surface")
        ConvertSolidHint.IntegrityCheck("Convert solid to surfaces")
        ConvertSolidName.IntegrityCheck("Convert solid to surfaces")
        ConvertSolidTooltip.IntegrityCheck("Convert solid to surfaces")
        CreateCubeHint.IntegrityCheck("Create a new part including solid body of cube")
        CreateCubeName.IntegrityCheck("Create a cube")
        CreateCubeTooltip.IntegrityCheck("Create a cube")
        ' CoordSysMatrix is declared and checked between CreateCube and GenerateSections. This
        ' keeps the call list in the same sequence as the fields, even where that sequence is not
        ' alphabetical.
        CoordSysMatrixHint.IntegrityCheck("Determine shift and spatial angles of given Coordinate system")
        CoordSysMatrixName.IntegrityCheck("CoordSys Matrix")
        CoordSysMatrixTooltip.IntegrityCheck("CoordSys Matrix")
        GenerateSectionsHint.IntegrityCheck("Generate sections")
        GenerateSectionsName.IntegrityCheck("Generate sections")
        GenerateSectionsTooltip.IntegrityCheck("Generate sections")
        HelpHint.IntegrityCheck("Open User manual")
        HelpName.IntegrityCheck("Help")
        HelpTooltip.IntegrityCheck("Help")
        ' ChangeColor's texts live here, while myChangeColor_Strings holds no Items of its own.
        ChangeColorHint.IntegrityCheck("Change model color")
        ChangeColorName.IntegrityCheck("Change color")
        ChangeColorTooltip.IntegrityCheck("Change color")
        InvoluteCurveHint.IntegrityCheck("Creates an involute curve in the current sketch")
        InvoluteCurveName.IntegrityCheck("Involute curve")
        InvoluteCurveTooltip.IntegrityCheck("Involute curve")
        IsoLinesHint.IntegrityCheck("Iso lines of ruled surface")
        IsoLinesName.IntegrityCheck("Iso lines of ruled surface")
        IsoLinesTooltip.IntegrityCheck("Iso lines of ruled surface")
        MidSplineHint.IntegrityCheck("Middle spline between selected contours")
        MidSplineName.IntegrityCheck("Middle spline")
        MidSplineToolTip.IntegrityCheck("Middle spline")
        NormalHolesHint.IntegrityCheck("Create a hole normal to a face in the specified point")
        NormalHolesName.IntegrityCheck("Holes normal to surface")
        NormalHolesTooltip.IntegrityCheck("Holes normal to surface")
        RemoveColorsHint.IntegrityCheck("Remove color from the model faces")
        RemoveColorsName.IntegrityCheck("Remove face color")
        RemoveColorsTooltip.IntegrityCheck("Remove face color")
        SaveToAiHint.IntegrityCheck("Save model in Adobe Illustrator format")
        SaveToAiName.IntegrityCheck("Save To AI")
        SaveToAiTooltip.IntegrityCheck("Save To AI")
        ' Each of the four Select entries repeats one text across Hint, Name and Tooltip. The
        ' circle variants speak of sketch circles and the edge variants of circular edges, so the
        ' pairs stay distinct.
        SelectCirclesRangeHint.IntegrityCheck("Select range of sketch circles")
        SelectCirclesRangeName.IntegrityCheck("Select range of sketch circles")
        SelectCirclesRangeTooltip.IntegrityCheck("Select range of sketch circles")
        SelectCircularEdgesRangeHint.IntegrityCheck("Select range of circular edges")
        SelectCircularEdgesRangeName.IntegrityCheck("Select range of circular edges")
        SelectCircularEdgesRangeTooltip.IntegrityCheck("Select range of circular edges")
        SelectEqualCirclesHint.IntegrityCheck("Select equal sketch circles")
        SelectEqualCirclesName.IntegrityCheck("Select equal sketch circles")
        SelectEqualCirclesTooltip.IntegrityCheck("Select equal sketch circles")
        SelectEqualCircularEdgesHint.IntegrityCheck("Select equal circular edges")
        SelectEqualCircularEdgesName.IntegrityCheck("Select equal circular edges")
        SelectEqualCircularEdgesTooltip.IntegrityCheck("Select equal circular edges")
        SettingsHint.IntegrityCheck("Open Settings dialog")
        SettingsName.IntegrityCheck("Settings")
        SettingsTooltip.IntegrityCheck("Settings")
        SetToToleranceHint.IntegrityCheck("Set Model to specified tolerance")
        SetToToleranceName.IntegrityCheck("Set To Tolerance")
        SetToToleranceTooltip.IntegrityCheck("Set To Tolerance")
        ' In their Hints, SimpleHolesVector and AdvancedHolesVector differ only in that the
        ' advanced entry measures depth from the face. Their Name texts tell them apart as Simple
        ' and Advanced.
        SimpleHolesVectorHint.IntegrityCheck("Create a hole features along the specified vectors")
        SimpleHolesVectorName.IntegrityCheck("Simple Holes along vector")
        SimpleHolesVectorTooltip.IntegrityCheck("Simple Holes along vector")
        ' The SuppressHoles Hint says it acts on all hole features, unlike NormalHoles, whose Hint
        ' speaks of a single hole at a point.
        SuppressHolesHint.IntegrityCheck("Suppress all hole features in the model")
        SuppressHolesNames.IntegrityCheck("Suppress Holes")
        SuppressHolesTooltip.IntegrityCheck("Suppress Holes")
    End Sub

End Class
