' Defines the XML-serializable tree of UI strings used to localize the add-in's menus, utilities
' and forms. The root object holds one group object per utility or form, and each group holds one
' Item per text. IntegrityCheck cascades from the root through every group down to each Item,
' writing the English text held in code into OriginalString. Item.ts then returns the translation
' when one exists and the English text otherwise. Running IntegrityCheck after loading a language
' file keeps the English fallbacks in step with the code.
#Region "Base Classes"
''' <summary>
''' The root element is named Localization, and each public field becomes a child element named
''' after the field, so renaming a field stops existing files from filling it. The initializers give
''' every group an instance even when its element is missing from the file.
''' </summary>
<System.Xml.Serialization.XmlRoot("Localization", IsNullable:=False)> Public Class myLocalization
    'Local string classes
    Public General As myGeneral_Strings = New myGeneral_Strings()
    Public MainMenu As myMainMenu_Strings = New myMainMenu_Strings
    Public ChangeColor_utility As myChangeColor_Strings = New myChangeColor_Strings
    Public Bounding_utility As myBounding_Strings = New myBounding_Strings
    Public BoundingBox_utility As myBoundingBox_Strings = New myBoundingBox_Strings
    Public ConvertFaceToSurface As myConvertFaceToSurface_String = New myConvertFaceToSurface_String
    Public ConvertSolidToSurfaces_utility As myConvertSolidToSurfaces_Strings = New myConvertSolidToSurfaces_Strings
    Public CoordSysMatrix_utility As myCoordSysMatrix_Strings = New myCoordSysMatrix_Strings
    Public CubeBuilder_utility As myCubeBuilder_String = New myCubeBuilder_String
    Public GenerateSections_utility As myGenerateSections_Strings = New myGenerateSections_Strings
    Public HolesAlongVectors_utility As myHolesAlongVectors_Strings = New myHolesAlongVectors_Strings
    Public HolesFromFace_utility As myHolesFromFace_Strings = New myHolesFromFace_Strings
    Public ChangeColors_utility As myChangeColors_Strings = New myChangeColors_Strings
    Public InvoluteCurve_utility As myInvoluteCurve_Strings = New myInvoluteCurve_Strings
    Public IsoLines_utility As myIsoLines_Strings = New myIsoLines_Strings
    Public MidSpline_utility As myMidSpline_Strings = New myMidSpline_Strings
    Public NormalHoles_utility As myNormalHoles_Strings = New myNormalHoles_Strings
    Public RemoveColors_utility As myRemoveColors_Strings = New myRemoveColors_Strings
    Public SaveToAI_utility As mySaveToAI_Strings = New mySaveToAI_Strings
    Public SelectRangeCircularEdges_utility As mySelectRangeCircularEdges_Strings = New mySelectRangeCircularEdges_Strings
    Public SelectRangeSketchCircles_utility As mySelectRangeSketchCircles_Strings = New mySelectRangeSketchCircles_Strings
    Public SelectSimilarCircles_utility As mySelectSimilarCircles_String = New mySelectSimilarCircles_String
    Public SetToTolerance_utility As mySetToTolerance_Strings = New mySetToTolerance_Strings
    Public SuppressHoles_utility As mySuppressHoles_Strings = New mySuppressHoles_Strings
    Public Form_About As myForm_About_Strings = New myForm_About_Strings
    Public Form_ReleaseNotes As myForm_ReleaseNotes_Strings = New myForm_ReleaseNotes_Strings
    Public Form_Settings As myForm_Settings_Strings = New myForm_Settings_Strings
    Public Form_SettingsGeneral As myForm_SettingsGeneral_Strings = New myForm_SettingsGeneral_Strings
    Public Form_SettingsCube As myForm_SettingsCube_Strings = New myForm_SettingsCube_Strings
    Public Form_SettingsChangeColor As myForm_SettingsChangeColor_Strings = New myForm_SettingsChangeColor_Strings
    Public Form_SettingsBounding As myForm_SettingsBounding_Strings = New myForm_SettingsBounding_Strings

    ''' <summary>
    ''' Calls IntegrityCheck on each of the 31 groups declared above. A new group field needs its
    ''' own call here, or its Items never receive their English text.
    ''' </summary>
    Public Sub IntegrityCheck()
        General.IntegrityCheck()
        'Main menu 
        MainMenu.IntegrityCheck()
        ChangeColor_utility.IntegrityCheck()
        Bounding_utility.IntegrityCheck()
        BoundingBox_utility.IntegrityCheck()
        ConvertFaceToSurface.IntegrityCheck()
        ConvertSolidToSurfaces_utility.IntegrityCheck()
        CoordSysMatrix_utility.IntegrityCheck()
        CubeBuilder_utility.IntegrityCheck()
        GenerateSections_utility.IntegrityCheck()
        HolesAlongVectors_utility.IntegrityCheck()
        HolesFromFace_utility.IntegrityCheck()
        ChangeColors_utility.IntegrityCheck()
        InvoluteCurve_utility.IntegrityCheck()
        IsoLines_utility.IntegrityCheck()
        MidSpline_utility.IntegrityCheck()
        NormalHoles_utility.IntegrityCheck()
        RemoveColors_utility.IntegrityCheck()
        SaveToAI_utility.IntegrityCheck()
        SelectRangeCircularEdges_utility.IntegrityCheck()
        SelectRangeSketchCircles_utility.IntegrityCheck()
        SelectSimilarCircles_utility.IntegrityCheck()
        SetToTolerance_utility.IntegrityCheck()
        SuppressHoles_utility.IntegrityCheck()
        'Forms
        Form_About.IntegrityCheck()
        Form_ReleaseNotes.IntegrityCheck()
        Form_Settings.IntegrityCheck()
        Form_SettingsGeneral.IntegrityCheck()
        Form_SettingsCube.IntegrityCheck()
        Form_SettingsChangeColor.IntegrityCheck()
        Form_SettingsBounding.IntegrityCheck()
    End Sub
End Class

Public Class Item
    ''' <summary>
    ''' The placeholder "..." marks an entry as untranslated. XmlSerializer runs this constructor
    ''' before reading elements, so an Item without a Translation element keeps the placeholder.
    ''' </summary>
    Sub New()
        Me.TranslatedString = "..."
    End Sub
    ''' <summary>
    ''' Overwrites any OrigEnglish value read from XML with the English text passed in from code.
    ''' </summary>
    Public Sub IntegrityCheck(EnglishString As String)
        Me.OriginalString = EnglishString
    End Sub

    <System.Xml.Serialization.XmlElement(ElementName:="OrigEnglish")> Public Property OriginalString As String
    <System.Xml.Serialization.XmlElement(ElementName:="Translation")> Public Property TranslatedString As String
    Public Function ts() As String
        'ts => translated string
        If TranslatedString = "" Or TranslatedString = "..." Then
            Return Me.OriginalString
        Else
            Return Me.TranslatedString
        End If
    End Function

End Class
#End Region

#Region "Classes for local strings"
''' <summary>
''' Each Item field here needs a matching line in IntegrityCheck below. Without it, the field's
''' OriginalString is never set from code.
''' </summary>
Public Class myGeneral_Strings
    Public btnCancel_Text As New Item()
    Public btnOK_Text As New Item()
    Public msgFileNotFound As New Item()
    Public msgFileWriteAccess As New Item()
    Public lblApplyLanguageChange As New Item()

    ''' <summary>
    ''' The literals here are the English texts that ts shows until a translation is filled in. They
    ''' also end up as the OrigEnglish content when the object is serialized after this call.
    ''' </summary>
    Public Sub IntegrityCheck()
        Me.btnCancel_Text.IntegrityCheck("Cancel")
        Me.btnOK_Text.IntegrityCheck("OK")
        Me.msgFileNotFound.IntegrityCheck("File not found:")
        Me.msgFileWriteAccess.IntegrityCheck("Writing access is missing to file:")

        Me.lblApplyLanguageChange.IntegrityCheck("Note: Language change will take effect after SolidWorks restart.")

    End Sub
End Class
#End Region
