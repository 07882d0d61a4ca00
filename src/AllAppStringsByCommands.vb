' Groups the user-facing English texts of several commands and of the About, Release Notes and
' settings dialogs, with one class per command or dialog and one public Item field per caption,
' prompt, callout or message. Every class has a parameterless IntegrityCheck that calls
' IntegrityCheck on each of its Items and passes that Item's English text as a literal, so each
' English wording sits next to the field that carries it. In every class, IntegrityCheck covers
' every field the class declares. Each field is initialised with New Item, so no field starts out
' as Nothing. The classes share no state and depend on no call order beyond constructing an
' instance before checking it.
Imports System.Xml.Serialization

''' <summary>
''' Containts all application strings related to the commands
''' </summary>
Public Class mySelectRangeSketchCircles_Strings

    ''' <summary>
    ''' The fields come in blocks that match the English texts they receive: a dialog title, the
    ''' target sketches selection, a From block and a To block that each hold a circle selection and
    ''' a diameter box, and a description message.
    ''' </summary>
    Public DialogName As New Item

    ''' <summary>
    ''' TargetSketchesGroupName and TargetSketchSelectionBoxName get the same English text,
    ''' "Sketches", but they are separate Items, so a translation can word the group caption and the
    ''' box name differently.
    ''' </summary>
    Public TargetSketchesGroupName As New Item
    Public TargetSketchSelectionBoxName As New Item
    Public TargetSketchSelectionBoxPrompt As New Item
    Public TargetSketchSelectionBoxCallout As New Item

    Public FromGroupName As New Item
    Public FromSegmentSelectionBoxName As New Item
    Public FromSegmentSelectionBoxPrompt As New Item
    Public FromSegmentSelectionBoxCallout As New Item
    Public FromDiameterBoxName As New Item
    Public FromDiameterBoxPrompt As New Item

    ''' <summary>
    ''' The To block mirrors the From block field for field, with identical English texts. The two
    ''' blocks stay separate so that the two ends of the diameter range described in MessageText can
    ''' be labelled independently in a translation.
    ''' </summary>
    Public ToGroupName As New Item
    Public ToSegmentSelectionBoxName As New Item
    Public ToSegmentSelectionBoxPrompt As New Item
    Public ToSegmentSelectionBoxCallout As New Item
    Public ToDiameterBoxName As New Item
    Public ToDiameterBoxPrompt As New Item

    Public MessageName As New Item
    Public MessageText As New Item

    ''' <summary>
    ''' Calls IntegrityCheck on each of the nineteen fields and passes its English text. A field
    ''' added above needs its own line here, or this pass will skip it.
    ''' </summary>
    Public Sub IntegrityCheck()
        DialogName.IntegrityCheck("Select range of sketch circles")

        TargetSketchesGroupName.IntegrityCheck("Sketches")
        TargetSketchSelectionBoxName.IntegrityCheck("Sketches")
        TargetSketchSelectionBoxPrompt.IntegrityCheck("Select sketches")
        TargetSketchSelectionBoxCallout.IntegrityCheck("Selected sketches")

        FromGroupName.IntegrityCheck("From")
        FromSegmentSelectionBoxName.IntegrityCheck("Sketch circle")
        FromSegmentSelectionBoxPrompt.IntegrityCheck("Select sketch circle")
        FromSegmentSelectionBoxCallout.IntegrityCheck("Selected sketch circle")
        FromDiameterBoxName.IntegrityCheck("Diameter")
        FromDiameterBoxPrompt.IntegrityCheck("Define diameter")

        ToGroupName.IntegrityCheck("To")
        ToSegmentSelectionBoxName.IntegrityCheck("Sketch circle")
        ToSegmentSelectionBoxPrompt.IntegrityCheck("Select sketch circle")
        ToSegmentSelectionBoxCallout.IntegrityCheck("Selected sketch circle")
        ToDiameterBoxName.IntegrityCheck("Diameter")
        ToDiameterBoxPrompt.IntegrityCheck("Define diameter")

        MessageName.IntegrityCheck("Description")
        ' This description spells out the selection rule: circular segments on the chosen sketches
        ' whose diameter lies within the range. If the rule changes, this wording no longer
        ' matches it.
        MessageText.IntegrityCheck("This utility enables you to select all the circular sketch segments located on the selected sketches with the diameter within the specified range.")
    End Sub
End Class

''' <summary>
''' Holds only two message-box texts, and both tell the user that a preselection is required: one
''' covers circle sketch segments and the other covers circular edges.
''' </summary>
Public Class mySelectSimilarCircles_String
    Public MsgBox_NoSketchCirclePreselected As New Item
    Public MsgBox_NoCircleEdgePreselected As New Item

    Public Sub IntegrityCheck()
        MsgBox_NoSketchCirclePreselected.IntegrityCheck("No circle sketch segment is selected. Before calling this command at least one circle sketch segment has to be selected.")
        MsgBox_NoCircleEdgePreselected.IntegrityCheck("No circular edge is selected. Before calling this command at least one circular edge has to be selected.")
    End Sub
End Class

Public Class mySetToTolerance_Strings
    Public DialogName As New Item

    Public ModeGroupName As New Item
    ''' <summary>
    ''' Each Min, Mid and Max option has a Name Item and a Prompt Item with identical English text.
    ''' They are kept apart so that a translation can word the option caption and its prompt
    ''' differently.
    ''' </summary>
    Public MinToleranceOptionName As New Item
    Public MinToleranceOptionPrompt As New Item
    Public MidToleranceOptionName As New Item
    Public MidToleranceOptionPrompt As New Item
    Public MaxToleranceOptionName As New Item
    Public MaxToleranceOptionPrompt As New Item

    Public OptionsGroupName As New Item
    Public ExcludeSmallDiametersName As New Item
    Public ExcludeSmallDiametersPrompt As New Item
    Public SmallDiametersNumberboxName As New Item
    Public SmallDiametersNumberboxPrompt As New Item

    Public MessageName As New Item
    Public MessageText As New Item

    ''' <summary>
    ''' These three Items hold configuration names rather than on-screen captions. That is why their
    ''' English values use underscores where the matching Min, Mid and Max option names use spaces.
    ''' </summary>
    Public MinToleranceConfigName As New Item
    Public MidToleranceConfigName As New Item
    Public MaxToleranceConfigName As New Item

    Public Sub IntegrityCheck()
        DialogName.IntegrityCheck("Set To Tolerance")

        ModeGroupName.IntegrityCheck("Mode")
        MinToleranceOptionName.IntegrityCheck("Min Tolerance")
        MinToleranceOptionPrompt.IntegrityCheck("Min Tolerance")
        MidToleranceOptionName.IntegrityCheck("Mid Tolerance")
        MidToleranceOptionPrompt.IntegrityCheck("Mid Tolerance")
        MaxToleranceOptionName.IntegrityCheck("Max Tolerance")
        MaxToleranceOptionPrompt.IntegrityCheck("Max Tolerance")

        OptionsGroupName.IntegrityCheck("Options")
        ' Both texts end in an ellipsis and read as the start of a sentence that the
        ' small-diameter number box completes with a value.
        ExcludeSmallDiametersName.IntegrityCheck("Exclude diameters less than...")
        ExcludeSmallDiametersPrompt.IntegrityCheck("Exclude diameters less than...")
        SmallDiametersNumberboxName.IntegrityCheck("Diameter")
        SmallDiametersNumberboxPrompt.IntegrityCheck("Define diameter")

        MessageName.IntegrityCheck("Description")
        MessageText.IntegrityCheck("This utility enables you to set the model to the middle, minimum or maximum of the tolerance field.")

        MinToleranceConfigName.IntegrityCheck("Min_Tolerance")
        MidToleranceConfigName.IntegrityCheck("Mid_Tolerance")
        MaxToleranceConfigName.IntegrityCheck("Max_Tolerance")
    End Sub
End Class

Public Class mySuppressHoles_Strings
    Public MsgBox_DoYouWantToContinue As New Item
    ''' <summary>
    ''' This is the English name of the configuration that the message above announces. As a
    ''' configuration name, it uses an underscore instead of a space.
    ''' </summary>
    Public NoHolesConfigurationName As New Item

    Public Sub IntegrityCheck()
        ' The text contains one {0} placeholder. Any composite-format call such as String.Format
        ' that displays it must pass one argument, and a translation with unbalanced braces would
        ' make that call throw a FormatException.
        MsgBox_DoYouWantToContinue.IntegrityCheck("You are about to suppress all holes on the part. A new configuration {0} will be created. Do you rewant to continue?")
        NoHolesConfigurationName.IntegrityCheck("Holes_Suppressed")
    End Sub
End Class

#Region "Application related dialogs: About, Release Notes, Settings"

Public Class myForm_About_Strings
    Public ConnectButtonString As New Item
    Public ReleaseNotesButtonString As New Item

    Public CopyrightString As New Item
    Public ConnectString As New Item
    Public DlgName As New Item

    Public Sub IntegrityCheck()
        ConnectButtonString.IntegrityCheck("Connect")
        CopyrightString.IntegrityCheck("Copyright © {0} IxraRix Ltd. All Rights reserved. IxraRix, IxraRix logo and IxraRix Utilties are registered trademarks of IxraRix Ltd.")
        ConnectString.IntegrityCheck("Click Connect to visit the IxraRix web site and learn more about Company and Products.")
        DlgName.IntegrityCheck("About IxraRix Utilities")
        ReleaseNotesButtonString.IntegrityCheck("Release Notes...")
    End Sub


End Class

''' <summary>
''' Holds only the close button caption and the window title; this class carries no release notes
''' text itself.
''' </summary>
Public Class myForm_ReleaseNotes_Strings
    Public CloseButtonString As New Item
    Public DlgName As New Item

    Public Sub IntegrityCheck()
        CloseButtonString.IntegrityCheck("Close")
        DlgName.IntegrityCheck("Release Notes")
    End Sub
End Class

''' <summary>
''' The four SettingsItem_ Items line up by name with the four settings string classes below:
''' General, Cube, ChangeColor and Bounding. SettingsText is the overall title.
''' </summary>
Public Class myForm_Settings_Strings
    Public SettingsText As New Item
    Public SettingsItem_General As New Item

    Public SettingsItem_CreateCube As New Item
    Public SettingsItem_ChangeModelColor As New Item
    Public SettingsItem_BoundingBoxOrCylinder As New Item

    Public Sub IntegrityCheck()
        SettingsText.IntegrityCheck("Application Settings")
        SettingsItem_General.IntegrityCheck("General")

        SettingsItem_CreateCube.IntegrityCheck("Create a cube")
        SettingsItem_ChangeModelColor.IntegrityCheck("Change model color")
        SettingsItem_BoundingBoxOrCylinder.IntegrityCheck("Bounding Box or Cylinder")
    End Sub

End Class

Public Class myForm_SettingsGeneral_Strings
    Public SET_gbLogging_Text As New Item
    Public SET_chbDoLogging_Text As New Item
    Public SET_chbAppendToLogFile_Text As New Item
    Public SET_lblDecimalPointCharacter As New Item

    Public SET_gbLanguageSettings As New Item
    Public SET_chbSetLanguageBySWx As New Item
    Public SET_lblSelectLanguage As New Item

    Public SET_chbRecreatCommandmanagerTabOnEachStart As New Item
    Public SET_chbRecreatCommandmanagerTabOnNextStart As New Item

    Public SET_txtVectorDefinition As New Item
    Public SET_gbVector As New Item


    Public Sub IntegrityCheck()
        SET_gbLogging_Text.IntegrityCheck("Logging options")
        ' The log file name is written literally into this English text, so renaming the log file
        ' leaves this caption out of step until the text is changed too.
        SET_chbDoLogging_Text.IntegrityCheck("Store logs in ElleNix.log file")
        SET_chbAppendToLogFile_Text.IntegrityCheck("Append to existing .log file")
        SET_lblDecimalPointCharacter.IntegrityCheck("Decimal separator character:")

        SET_gbLanguageSettings.IntegrityCheck("Language settings")
        SET_chbSetLanguageBySWx.IntegrityCheck("Set language as in SolidWorks")
        SET_lblSelectLanguage.IntegrityCheck("Select language:")

        ' The two CommandManager options are worded as alternatives: one rebuilds the tab on every
        ' start, the other rebuilds it only on the next start.
        SET_chbRecreatCommandmanagerTabOnEachStart.IntegrityCheck("Recreate CommandManager tab on each SWx start")
        SET_chbRecreatCommandmanagerTabOnNextStart.IntegrityCheck("Recreate CommandManager tab only on the next SWx start")

        SET_txtVectorDefinition.IntegrityCheck("Vector definition")
        SET_gbVector.IntegrityCheck("Vector")
    End Sub

End Class

Public Class myForm_SettingsCube_Strings
    Public SET_chbWithParameters As New Item
    Public SET_chbCubeDimensions As New Item

    Public Sub IntegrityCheck()
        SET_chbWithParameters.IntegrityCheck("Create cube with parameters")
        SET_chbCubeDimensions.IntegrityCheck("Cube dimensions")
    End Sub

End Class

Public Class myForm_SettingsChangeColor_Strings
    Public SET_gbSetColor As New Item
    Public SET_btnButton_Reset As New Item
    Public SET_gbCustomColors As New Item
    Public SET_btnSaveCurrentColor As New Item

    Public Sub IntegrityCheck()
        SET_gbSetColor.IntegrityCheck("Set default color")
        SET_btnButton_Reset.IntegrityCheck("Reset")
        SET_gbCustomColors.IntegrityCheck("Custom colors")
        SET_btnSaveCurrentColor.IntegrityCheck("Save current default color to custom colors")
    End Sub

End Class

Public Class myForm_SettingsBounding_Strings
    Public SET_gbDefaultOptions As New Item

    ''' <summary>
    ''' Most choice lists here follow a pattern of one label Item and then one Item per choice. The
    ''' lists are: bounding shape with two choices (Box, Cylinder), input geometry with three
    ''' choices, and output geometry with four choices (None, 3D sketch, Solid Body, Surface Body).
    ''' </summary>
    Public SET_lblBoundaryShapeType As New Item
    Public SET_BoundaryShapeType_Box As New Item
    Public SET_BoundaryShapeType_Cylinder As New Item

    Public SET_lblInputGeometry As New Item
    Public SET_InputGeometry_SolidBody As New Item
    Public SET_InputGeometry_FacesBody As New Item
    Public SET_InputGeometry_SolidFacesBody As New Item

    Public SET_lblGeneratedGeometry As New Item
    Public SET_GeneratedGeometry_None As New Item
    Public SET_GeneratedGeometry_Sketch As New Item
    Public SET_GeneratedGeometry_SolidBody As New Item
    Public SET_GeneratedGeometry_SurfaceBody As New Item
    Public SET_chbHideGeometry As New Item

    Public SET_chbUseExtensions As New Item
    Public SET_gbExtensions As New Item
    Public SET_lblRadius As New Item

    Public SET_gbDimensions As New Item
    Public SET_chbRoundDimensionsUp As New Item
    Public SET_lblRoundStepValue As New Item
    Public SET_chbAlwaysAtEnd As New Item

    ''' <summary>
    ''' In this group the label Item comes after its two choices instead of before them, unlike the
    ''' groups above. The English texts spell the first choice "Symmetric" even though the field
    ''' name is spelled differently.
    ''' </summary>
    Public SET_DimensionStepInterpretation_Symetric As New Item
    Public SET_DimensionStepInterpretation_AddOnEachSide As New Item
    Public SET_lblDimensionStepInterpretation As New Item

    Public SET_lblCylinderVector As New Item

    ''' <summary>
    ''' These Items label the customisable summary information names. There is one digits count,
    ''' three box size names (X, Y, Z), two cylinder size names (diameter, height), and a name and
    ''' value string pair for the box and another for the cylinder.
    ''' </summary>
    Public SET_gbSWxPrpMngr As New Item
    Public SET_lblPrpMngrDigitsNumber As New Item
    Public SET_lblPrpMngrXName_Box As New Item
    Public SET_lblPrpMngrYName_Box As New Item
    Public SET_lblPrpMngrZName_Box As New Item
    Public SET_lblPrpMngrDiameterName_Cylinder As New Item
    Public SET_lblPrpMngrHighName_Cylinder As New Item
    Public SET_lblPrpMngrBoundingStringName_Box As New Item
    Public SET_lblPrpMngrBoundingStringValue_Box As New Item
    Public SET_lblPrpMngrBoundingStringName_Cylinder As New Item
    Public SET_lblPrpMngrBoundingStringValue_Cylinder As New Item

    ''' <summary>
    ''' Covers all thirty-five Items declared above, in declaration order, and passes each one its
    ''' English text.
    ''' </summary>
    Public Sub IntegrityCheck()
        SET_gbDefaultOptions.IntegrityCheck("Default options")

        SET_lblBoundaryShapeType.IntegrityCheck("Bounding shape:")
        SET_BoundaryShapeType_Box.IntegrityCheck("Box")
        SET_BoundaryShapeType_Cylinder.IntegrityCheck("Cylinder")

        SET_lblInputGeometry.IntegrityCheck("Input Geometry:")
        SET_InputGeometry_SolidBody.IntegrityCheck("Solid Body")
        SET_InputGeometry_FacesBody.IntegrityCheck("Faces Body")
        SET_InputGeometry_SolidFacesBody.IntegrityCheck("Solid and Faces Body")

        SET_lblGeneratedGeometry.IntegrityCheck("Type of Output Geometry:")
        SET_GeneratedGeometry_None.IntegrityCheck("None")
        SET_GeneratedGeometry_Sketch.IntegrityCheck("3D sketch")
        SET_GeneratedGeometry_SolidBody.IntegrityCheck("Solid Body")
        SET_GeneratedGeometry_SurfaceBody.IntegrityCheck("Surface Body")
        SET_chbHideGeometry.IntegrityCheck("Hide created Geometry")

        SET_chbUseExtensions.IntegrityCheck("Use Extensions")
        SET_gbExtensions.IntegrityCheck("Extensions")
        SET_lblRadius.IntegrityCheck("Radius")

        SET_gbDimensions.IntegrityCheck("Dimensions")
        SET_chbRoundDimensionsUp.IntegrityCheck("Round dimensions up")
        SET_lblRoundStepValue.IntegrityCheck("Rounding step")
        SET_chbAlwaysAtEnd.IntegrityCheck("Stay always at the end")

        SET_DimensionStepInterpretation_Symetric.IntegrityCheck("Symmetric")
        SET_DimensionStepInterpretation_AddOnEachSide.IntegrityCheck("Add on each side")
        SET_lblDimensionStepInterpretation.IntegrityCheck("Dimension's step interpretation:")

        SET_lblCylinderVector.IntegrityCheck("Cylinder axis vector:")

        SET_gbSWxPrpMngr.IntegrityCheck("Customization of Summary Information strings")
        SET_lblPrpMngrDigitsNumber.IntegrityCheck("Decimal digits number:")
        SET_lblPrpMngrXName_Box.IntegrityCheck("Box X size name")
        SET_lblPrpMngrYName_Box.IntegrityCheck("Box Y size name")
        SET_lblPrpMngrZName_Box.IntegrityCheck("Box Z size name")
        SET_lblPrpMngrDiameterName_Cylinder.IntegrityCheck("Cylinder Diameter size name")
        SET_lblPrpMngrHighName_Cylinder.IntegrityCheck("Cylinder High size name")
        SET_lblPrpMngrBoundingStringName_Box.IntegrityCheck("Bounding Box string")
        SET_lblPrpMngrBoundingStringValue_Box.IntegrityCheck("Bounding Box dimensions string")
        SET_lblPrpMngrBoundingStringName_Cylinder.IntegrityCheck("Bounding Cylinder string")
        SET_lblPrpMngrBoundingStringValue_Cylinder.IntegrityCheck("Bounding Cylinder dimensions string")

    End Sub
End Class


#End Region
