''' <summary>
''' Carries the texts for a dialog that builds an involute curve from a diameter, a start angle, a
''' number of revolutions and a turning direction. The direction is offered as two option Items, CW
''' and CCW, each with a short name and a spelled-out prompt. IntegrityCheck assigns every Item its
''' English literal.
''' </summary>
Public Class myInvoluteCurve_Strings

    ''' <summary>
    ''' The Name gets the abbreviation and the Prompt the full word, for example CCW direction
    ''' versus Counterclockwise direction.
    ''' </summary>
    Public CCWOptionName As New Item
    Public CCWOptionPrompt As New Item
    Public CWOptionName As New Item
    Public CWOptionPrompt As New Item
    Public DialogName As New Item
    Public DiameterNumberBoxName As New Item
    Public DiameterNumberBoxPrompt As New Item
    Public MessageName As New Item
    Public MessageText As New Item
    Public ParametersGroupName As New Item
    ''' <summary>
    ''' The revolutions, diameter and start angle entries each use a NumberBox Name and Prompt pair.
    ''' </summary>
    Public RevolutionsNumberBoxName As New Item
    Public RevolutionsNumberBoxPrompt As New Item
    Public StartAngleNumberBoxName As New Item
    Public StartAngleNumberBoxPrompt As New Item

    Public Sub IntegrityCheck()
        CCWOptionName.IntegrityCheck("CCW direction")
        CCWOptionPrompt.IntegrityCheck("Counterclockwise direction")
        CWOptionName.IntegrityCheck("CW direction")
        CWOptionPrompt.IntegrityCheck("Clockwise direction")
        DialogName.IntegrityCheck("Involute Curve")
        DiameterNumberBoxName.IntegrityCheck("Diameter")
        DiameterNumberBoxPrompt.IntegrityCheck("Define diameter")
        MessageName.IntegrityCheck("Description")
        MessageText.IntegrityCheck("This utility creates an involute curve by defining initial diameter, start angle, number of revolution and direction.")
        ParametersGroupName.IntegrityCheck("Parameters")
        RevolutionsNumberBoxName.IntegrityCheck("Revolutions")
        RevolutionsNumberBoxPrompt.IntegrityCheck("Define number of revolutions")
        StartAngleNumberBoxName.IntegrityCheck("Start Angle")
        StartAngleNumberBoxPrompt.IntegrityCheck("Define Start Angle")
    End Sub

End Class
