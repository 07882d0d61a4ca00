' Stand-in for SolidWorks: the constants (swconst) that the add-in uses.
Namespace SolidWorks.Interop.swconst

    Public Enum swAddControlOptions_e
        swControlOptions_Enabled = 1
        swControlOptions_Visible = 2
    End Enum

    Public Enum swAddGroupBoxOptions_e
        swGroupBoxOptions_Checkbox = 1
        swGroupBoxOptions_Expanded = 2
        swGroupBoxOptions_Visible = 4
    End Enum

    Public Enum swBodyType_e
        swSolidBody = 0
        swSheetBody = 1
        swAllBodies = -1
    End Enum

    Public Enum swConfigurationOptions2_e
        swConfigOption_InheritProperties = 1
        swConfigOption_SuppressByDefault = 2
    End Enum

    Public Enum swControlBitmapLabelType_e
        swBitmapLabel_AngularDistance = 1
        swBitmapLabel_CircularPattern = 2
        swBitmapLabel_Depth = 3
        swBitmapLabel_Diameter = 4
        swBitmapLabel_LinearDistance = 5
        swBitmapLabel_LinearPattern = 6
        swBitmapLabel_SelectComponent = 7
        swBitmapLabel_SelectEdge = 8
        swBitmapLabel_SelectFace = 9
        swBitmapLabel_SelectProfile = 10
        swBitmapLabel_SelectVertex = 11
        swBitmapLabel_Thickness1 = 12
        swBitmapLabel_Thickness2 = 13
        swBitmapLabel_SelectEdgeFaceVertex = 14
    End Enum

    Public Enum swDimensionType_e
        swDiameter = 1
        swRadial = 2
    End Enum

    Public Enum swDocumentTypes_e
        swDocPART = 1
        swDocASSEMBLY = 2
        swDocDRAWING = 3
    End Enum

    Public Enum swEndConditions_e
        swEndCondBlind = 0
        swEndCondThroughAll = 1
        swEndCondOffsetFromSurface = 5
    End Enum

    Public Enum swExportDataFileType_e
        swExportPdfData = 1
    End Enum

    Public Enum swFeatureSuppressionAction_e
        swSuppressFeature = 1
    End Enum

    Public Enum swFeatureTreeFolderType_e
        swFeatureTreeFolder_Containing = 1
    End Enum

    Public Enum swInConfigurationOpts_e
        swAllConfiguration = 1
        swThisConfiguration = 2
    End Enum

    Public Enum swMessageBoxBtn_e
        swMbOk = 1
    End Enum

    Public Enum swMessageBoxIcon_e
        swMbWarning = 1
    End Enum

    Public Enum swNumberBoxUnitType_e
        swNumberBox_Angle = 1
        swNumberBox_Length = 2
        swNumberBox_UnitlessDouble = 5
        swNumberBox_UnitlessInteger = 6
    End Enum

    Public Enum swPropMgrPageComboBoxStyle_e
        swPropMgrPageComboBoxStyle_AvoidSelectionText = 1
        swPropMgrPageComboBoxStyle_EditBoxReadOnly = 2
    End Enum

    Public Enum swPropMgrPageControlOnResizeOptions_e
        swControlOptionsOnResize_LockLeft = 1
    End Enum

    Public Enum swPropMgrPageNumberBoxStyle_e
        swPropMgrPageNumberBoxStyle_SuppressNotifyWhileTracking = 1
    End Enum

    Public Enum swPropMgrPageOptionStyle_e
        swPropMgrPageOptionStyle_FirstInGroup = 1
    End Enum

    Public Enum swPropMgrPageTextBoxStyle_e
        swTextBoxStyle_Multiline = 1
        swTextBoxStyle_ReadOnly = 2
    End Enum

    Public Enum swPropertyManagerPageButtons_e
        swPropertyManagerPageButton_Ok = 1
    End Enum

    Public Enum swPropertyManagerPageCloseReasons_e
        swPropertyManagerPageClose_Okay = 1
        swPropertyManagerPageClose_Cancel = 2
    End Enum

    Public Enum swPropertyManagerPageControlLeftAlign_e
        swControlAlign_LeftEdge = 1
    End Enum

    Public Enum swPropertyManagerPageControlStyle_e
        swControlStyle_EnableShortcuts = 1
    End Enum

    Public Enum swPropertyManagerPageControlType_e
        swControlType_Button = 3
        swControlType_Checkbox = 2
        swControlType_Combobox = 7
        swControlType_Label = 1
        swControlType_Numberbox = 8
        swControlType_Option = 4
        swControlType_Selectionbox = 9
        swControlType_Textbox = 5
    End Enum

    Public Enum swPropertyManagerPageOptions_e
        swPropertyManagerOptions_CancelButton = 1
        swPropertyManagerOptions_LockedPage = 2
        swPropertyManagerOptions_OkayButton = 8
    End Enum

    Public Enum swPropertyManagerPageTextBoxStyle_e
        swPropertyManagerPageTextbox_MultiLine = 1
        swPropertyManagerPageTextbox_ReadOnly = 2
    End Enum

    Public Enum swRefPlaneReferenceConstraints_e
        swRefPlaneReferenceConstraint_Coincident = 4
        swRefPlaneReferenceConstraint_Distance = 8
        swRefPlaneReferenceConstraint_OptionFlip = 256
        swRefPlaneReferenceConstraint_Parallel = 1
    End Enum

    Public Enum swSaveAsVersion_e
        swSaveAsCurrentVersion = 1
    End Enum

    ''' <summary>
    ''' Several values here differ from the SolidWorks constants; there, for example, swSelFACES is
    ''' 2 and swSelDATUMPLANES is 4. Code built against this stub matches the library by member name
    ''' only, so any selection type stored or compared as a number would not carry over.
    ''' </summary>
    Public Enum swSelectType_e
        swSelCOMPONENTS = 20
        swSelCOORDSYS = 2
        swSelDATUMPLANES = 3
        swSelEDGES = 1
        swSelEXTSKETCHPOINTS = 5
        swSelEXTSKETCHSEGS = 6
        swSelFACES = 7
        swSelREFEDGES = 51
        swSelREFFACES = 9
        swSelREFSURFACES = 10
        swSelSKETCHES = 11
        swSelSKETCHSEGS = 12
        swSelVERTICES = 13
        swSketchPlane = 14
    End Enum

    Public Enum swSketchSEGMENTS_e
        swSketchLINE = 0
        swSketchARC = 1
        swSketchELLIPSE = 2
        swSketchSPLINE = 3
        swSketchTEXT = 4
        swSketchPARABOLA = 5
    End Enum

    Public Enum swStartConditions_e
        swStartSketchPlane = 0
        swStartOffset = 3
    End Enum

    Public Enum swTolType_e
        swTolBASIC = 1
        swTolBILAT = 2
        swTolFIT = 3
        swTolFITWITHTOL = 4
        swTolLIMIT = 5
        swTolMAX = 6
        swTolMETRIC = 7
        swTolMIN = 8
        swTolNONE = 9
        swTolSYMMETRIC = 10
    End Enum

    Public Enum swUserPreferenceStringValue_e
        swDefaultTemplateDrawing = 1
        swDefaultTemplatePart = 2
    End Enum

    Public Enum swCommandItemType_e
        swMenuItem = 1
        swToolbarItem = 2
    End Enum

    Public Enum swPropertyManagerPageMessageVisibility
        swMessageBoxVisible = 1
    End Enum

    Public Enum swPropertyManagerPageMessageExpanded
        swMessageBoxExpand = 1
    End Enum

    Public Enum swCustomInfoType_e
        swCustomInfoText = 30
    End Enum

    Public Enum swCustomPropertyAddOption_e
        swCustomPropertyReplaceValue = 2
    End Enum

End Namespace
