' Holds the texts for a box-or-cylinder bounding dialog as seventy public Item fields, and
' IntegrityCheck passes each one its English wording. Field names follow a Group_Control_Role
' pattern. For example, BoundingOrientation_ComboboxBoundingOrientation_ItemAsmCoordSys splits
' into the group BoundingOrientation, the control ComboboxBoundingOrientation and the role
' ItemAsmCoordSys. Every field is created with New at construction, so none is Nothing when
' IntegrityCheck reaches it. The check only touches fields it names, so a field added without a
' matching call never receives its text from this class.
Imports ElleNix.localization.translation
Public Class myBounding_Strings

    ''' <summary>
    ''' All seventy fields are public and writable, so callers may swap an Item for another, and
    ''' IntegrityCheck acts on whatever each field holds. A field set to Nothing makes it throw a
    ''' NullReferenceException at that call, leaving the fields after it unchecked.
    ''' </summary>
    Public BoundingOrientation_ButtonCaptureMatrix_Caption As New Item
    Public BoundingOrientation_ButtonCaptureMatrix_Tip As New Item
    ''' <summary>
    ''' These are the Caption, four list entries and Tip for the orientation choice. The entries are
    ''' declared in alphabetical order of their suffix, and nothing in this class fixes the order in
    ''' which they are listed anywhere.
    ''' </summary>
    Public BoundingOrientation_ComboboxBoundingOrientation_Caption As New Item
    Public BoundingOrientation_ComboboxBoundingOrientation_ItemAsmCoordSys As New Item
    Public BoundingOrientation_ComboboxBoundingOrientation_ItemModelView As New Item
    Public BoundingOrientation_ComboboxBoundingOrientation_ItemPartCoordSys As New Item
    Public BoundingOrientation_ComboboxBoundingOrientation_ItemRefCoordSys As New Item
    Public BoundingOrientation_ComboboxBoundingOrientation_Tip As New Item
    Public BoundingOrientation_GroupName As New Item
    ''' <summary>
    ''' The coordinate-system selection box carries three texts, Callout, Caption and Tip, each its
    ''' own Item.
    ''' </summary>
    Public BoundingOrientation_SelectionboxCoordSys_Callout As New Item
    Public BoundingOrientation_SelectionboxCoordSys_Caption As New Item
    Public BoundingOrientation_SelectionboxCoordSys_Tip As New Item
    Public BoundingOrientation_TextboxMatrix_Caption As New Item
    Public BoundingOrientation_TextboxMatrix_Tip As New Item
    Public BoundingShape_GroupName As New Item
    Public BoundingShape_OptionBox_Caption As New Item
    Public BoundingShape_OptionBox_Tip As New Item
    Public BoundingShape_OptionCylinder_Caption As New Item
    Public BoundingShape_OptionCylinder_Tip As New Item
    Public DialogName As New Item
    Public Extensions_GroupName As New Item
    ''' <summary>
    ''' The suffix _tip is lowercase, unlike its siblings. Visual Basic names are case-insensitive,
    ''' so Extensions_LabelRadius_Tip written elsewhere still binds to this field, and declaring a
    ''' second field spelled that way here would clash.
    ''' </summary>
    Public Extensions_LabelRadius_tip As New Item
    Public Extensions_NumberboxRadius_Caption As New Item
    Public Extensions_NumberboxRadius_Tip As New Item
    ''' <summary>
    ''' There are six numberboxes, one minus and one plus for each of the axes X, Y and Z, each with
    ''' a Caption and a Tip, twelve Items in all.
    ''' </summary>
    Public Extensions_NumberboxXminus_Caption As New Item
    Public Extensions_NumberboxXminus_Tip As New Item
    Public Extensions_NumberboxXplus_Caption As New Item
    Public Extensions_NumberboxXplus_Tip As New Item
    Public Extensions_NumberboxYminus_Caption As New Item
    Public Extensions_NumberboxYminus_Tip As New Item
    Public Extensions_NumberboxYplus_Caption As New Item
    Public Extensions_NumberboxYplus_Tip As New Item
    Public Extensions_NumberboxZminus_Caption As New Item
    Public Extensions_NumberboxZminus_Tip As New Item
    Public Extensions_NumberboxZplus_Caption As New Item
    Public Extensions_NumberboxZplus_Tip As New Item
    ''' <summary>
    ''' These are four output choices, None among them, plus the caption and tip of their combobox.
    ''' </summary>
    Public GeneratedGeometry_ComboboxGeneratedGeometry_Caption As New Item
    Public GeneratedGeometry_ComboboxGeneratedGeometry_Item3DSketch As New Item
    Public GeneratedGeometry_ComboboxGeneratedGeometry_ItemNone As New Item
    Public GeneratedGeometry_ComboboxGeneratedGeometry_ItemSolidBody As New Item
    Public GeneratedGeometry_ComboboxGeneratedGeometry_ItemSurfaceBody As New Item
    Public GeneratedGeometry_ComboboxGeneratedGeometry_Tip As New Item
    Public GeneratedGeometry_GroupName As New Item
    Public GeneratedGeometry_CheckboxHideGeometry_Caption As New Item
    Public GeneratedGeometry_CheckboxHideGeometry_Tip As New Item
    Public InputGeometry_ComboboxInputGeometry_Caption As New Item
    ''' <summary>
    ''' The three input choices are faces only, solid and faces, and solid only. ItemSolidBody here
    ''' is a different field from the output list's ItemSolidBody, even though both carry "Solid
    ''' Body".
    ''' </summary>
    Public InputGeometry_ComboboxInputGeometry_ItemFacesBody As New Item
    Public InputGeometry_ComboboxInputGeometry_ItemSolidAndFacesBody As New Item
    Public InputGeometry_ComboboxInputGeometry_ItemSolidBody As New Item
    Public InputGeometry_ComboboxInputGeometry_Tip As New Item
    Public InputGeometry_GroupName As New Item
    ''' <summary>
    ''' MessageName and MessageText share names with fields in myBoundingBox_Strings but belong to
    ''' this class, so each class keeps its own Items and text.
    ''' </summary>
    Public MessageName As New Item
    Public MessageText As New Item
    Public Options_GroupName As New Item
    ''' <summary>
    ''' Options, PartsToInclude, RoundDimensionsUp and WhereToCreateFeature follow the same
    ''' GroupName-plus-controls layout as the groups above.
    ''' </summary>
    Public Options_CheckboxAlwaysAtEnd_Caption As New Item
    Public Options_CheckboxAlwaysAtEnd_Tip As New Item
    Public PartsToInclude_GroupName As New Item
    Public PartsToInclude_CheckboxAllParts_Caption As New Item
    Public PartsToInclude_CheckboxAllParts_Tip As New Item
    Public PartsToInclude_SelectionboxParts_Callout As New Item
    Public PartsToInclude_SelectionboxParts_Caption As New Item
    Public PartsToInclude_SelectionboxParts_Tip As New Item
    Public RoundDimensionsUp_GroupName As New Item
    Public RoundDimensionsUp_NumberboxRound_Caption As New Item
    Public RoundDimensionsUp_NumberboxRound_Tip As New Item
    Public WhereToCreateFeature_Combobox_Caption As New Item
    Public WhereToCreateFeature_Combobox_ItemPartOrSubassemblyLevel As New Item
    Public WhereToCreateFeature_Combobox_ItemTopAssemblyLevel As New Item
    Public WhereToCreateFeature_Combobox_Tip As New Item
    Public WhereToCreateFeature_GroupName As New Item


    ''' <summary>
    ''' Makes one call per field, seventy in all, in declaration order, each passing the English
    ''' wording for that Item. A field left out here gets no text from this class, so add a call
    ''' whenever a field is added.
    ''' </summary>
    Public Sub IntegrityCheck()
        BoundingOrientation_ButtonCaptureMatrix_Caption.IntegrityCheck("Capture from view orientation")
        BoundingOrientation_ButtonCaptureMatrix_Tip.IntegrityCheck("Capture current model View orientation to a Matrix")
        BoundingOrientation_ComboboxBoundingOrientation_Caption.IntegrityCheck("Bounding orientation according to:")
        BoundingOrientation_ComboboxBoundingOrientation_ItemAsmCoordSys.IntegrityCheck("Assembly Coordinate System")
        BoundingOrientation_ComboboxBoundingOrientation_ItemModelView.IntegrityCheck("By Model View Matrix")
        BoundingOrientation_ComboboxBoundingOrientation_ItemPartCoordSys.IntegrityCheck("Part Coordinate System")
        BoundingOrientation_ComboboxBoundingOrientation_ItemRefCoordSys.IntegrityCheck("Reference Coordinate System")
        BoundingOrientation_ComboboxBoundingOrientation_Tip.IntegrityCheck("Define an orientation of the Bounding shape")
        BoundingOrientation_GroupName.IntegrityCheck("Bounding orientation")
        ' The Callout and Caption texts differ only in the case of "system", and the two stay
        ' distinct Items with distinct texts.
        BoundingOrientation_SelectionboxCoordSys_Callout.IntegrityCheck("Reference Coordinate system")
        BoundingOrientation_SelectionboxCoordSys_Caption.IntegrityCheck("Reference Coordinate System")
        BoundingOrientation_SelectionboxCoordSys_Tip.IntegrityCheck("Select Reference Coordinate System")
        BoundingOrientation_TextboxMatrix_Caption.IntegrityCheck("Matrix")
        BoundingOrientation_TextboxMatrix_Tip.IntegrityCheck("Matrix captured on user demand from the current model View")
        BoundingShape_GroupName.IntegrityCheck("Bounding shape")
        BoundingShape_OptionBox_Caption.IntegrityCheck("Box")
        BoundingShape_OptionBox_Tip.IntegrityCheck("Bounding shape will be a Box")
        BoundingShape_OptionCylinder_Caption.IntegrityCheck("Cylinder")
        BoundingShape_OptionCylinder_Tip.IntegrityCheck("Bounding shape will be a Cylinder")
        DialogName.IntegrityCheck("Bounding Box or Cylinder")
        Extensions_GroupName.IntegrityCheck("Apply Extensions")
        Extensions_LabelRadius_tip.IntegrityCheck("Radius")
        ' The extension captions embed the unit label "[mm]" in their text, while their tips omit
        ' it; the unit is part of the wording, not a separate value.
        Extensions_NumberboxRadius_Caption.IntegrityCheck("Extension of Radius [mm]")
        Extensions_NumberboxRadius_Tip.IntegrityCheck("Extension of Radius")
        Extensions_NumberboxXminus_Caption.IntegrityCheck("Extension of -X [mm]")
        Extensions_NumberboxXminus_Tip.IntegrityCheck("Extension of bounding  in -X direction")
        Extensions_NumberboxXplus_Caption.IntegrityCheck("Extension of +X [mm]")
        Extensions_NumberboxXplus_Tip.IntegrityCheck("Extension of bounding  in +X direction")
        Extensions_NumberboxYminus_Caption.IntegrityCheck("Extension of -Y [mm]")
        Extensions_NumberboxYminus_Tip.IntegrityCheck("Extension of bounding  in -Y direction")
        Extensions_NumberboxYplus_Caption.IntegrityCheck("Extension of +Y [mm]")
        Extensions_NumberboxYplus_Tip.IntegrityCheck("Extension of bounding  in +Y direction")
        Extensions_NumberboxZminus_Caption.IntegrityCheck("Extension of -Z [mm]")
        Extensions_NumberboxZminus_Tip.IntegrityCheck("Extension of bounding  in -Z direction")
        Extensions_NumberboxZplus_Caption.IntegrityCheck("Extension of +Z [mm]")
        Extensions_NumberboxZplus_Tip.IntegrityCheck("Extension of bounding  in +Z direction")
        GeneratedGeometry_ComboboxGeneratedGeometry_Caption.IntegrityCheck("Type of Output Geometry")
        ' The four output entries are checked in the same alphabetical order as their
        ' declarations, which keeps the call list easy to compare with the field list.
        GeneratedGeometry_ComboboxGeneratedGeometry_Item3DSketch.IntegrityCheck("3D sketch")
        GeneratedGeometry_ComboboxGeneratedGeometry_ItemNone.IntegrityCheck("None")
        GeneratedGeometry_ComboboxGeneratedGeometry_ItemSolidBody.IntegrityCheck("Solid Body")
        GeneratedGeometry_ComboboxGeneratedGeometry_ItemSurfaceBody.IntegrityCheck("Surface Body")
        GeneratedGeometry_ComboboxGeneratedGeometry_Tip.IntegrityCheck("Define what type of geometry will be generated as Bounding")
        GeneratedGeometry_GroupName.IntegrityCheck("Output Geometry")
        GeneratedGeometry_CheckboxHideGeometry_Caption.IntegrityCheck("Hide Geometry")
        GeneratedGeometry_CheckboxHideGeometry_Tip.IntegrityCheck("Generated Geometry will be set to Invisible")
        InputGeometry_ComboboxInputGeometry_Caption.IntegrityCheck("Type of Input Geometry")
        InputGeometry_ComboboxInputGeometry_ItemFacesBody.IntegrityCheck("Faces Body")
        InputGeometry_ComboboxInputGeometry_ItemSolidAndFacesBody.IntegrityCheck("Solid and Faces Body")
        InputGeometry_ComboboxInputGeometry_ItemSolidBody.IntegrityCheck("Solid Body")
        InputGeometry_ComboboxInputGeometry_Tip.IntegrityCheck("Define what type of body will be included into Bounding")
        InputGeometry_GroupName.IntegrityCheck("Input geometry")
        MessageName.IntegrityCheck("Description")
        MessageText.IntegrityCheck("Will create bounding box or cylinder geometry surrounding the model")
        Options_GroupName.IntegrityCheck("Options")
        Options_CheckboxAlwaysAtEnd_Caption.IntegrityCheck("Stay always at the end")
        Options_CheckboxAlwaysAtEnd_Tip.IntegrityCheck("Will force created feature to be staying always at the end of the Feature Manager tree")
        PartsToInclude_GroupName.IntegrityCheck("Parts to include")
        ' PartsToInclude pairs an All Parts checkbox with a component selection box; both texts
        ' are kept, and nothing here decides which one applies.
        PartsToInclude_CheckboxAllParts_Caption.IntegrityCheck("All Parts")
        PartsToInclude_CheckboxAllParts_Tip.IntegrityCheck("All existing parts of the assembly will be taken into account")
        PartsToInclude_SelectionboxParts_Callout.IntegrityCheck("Component")
        PartsToInclude_SelectionboxParts_Caption.IntegrityCheck("Selected components")
        PartsToInclude_SelectionboxParts_Tip.IntegrityCheck("Select components to apply Bounding on")
        RoundDimensionsUp_GroupName.IntegrityCheck("Round dimensions up")
        ' The apostrophe in these two texts is a typographic character, not ASCII. The source must
        ' be saved in an encoding that keeps it, or the literal changes.
        RoundDimensionsUp_NumberboxRound_Caption.IntegrityCheck("Precision/Step of dimension’s values [mm]")
        RoundDimensionsUp_NumberboxRound_Tip.IntegrityCheck("Precision/Step of dimension’s values")
        ' WhereToCreateFeature has both a Combobox_Caption and a GroupName with different wording,
        ' so changing one leaves the other as it stands.
        WhereToCreateFeature_Combobox_Caption.IntegrityCheck("Where to create the bounding")
        WhereToCreateFeature_Combobox_ItemPartOrSubassemblyLevel.IntegrityCheck("Part or Sub-Assembly level")
        WhereToCreateFeature_Combobox_ItemTopAssemblyLevel.IntegrityCheck("Top Assembly level")
        WhereToCreateFeature_Combobox_Tip.IntegrityCheck("Define where to create Bounding feature")
        WhereToCreateFeature_GroupName.IntegrityCheck("Where to create the Feature")
    End Sub

End Class
