''' <summary>
''' Holds the texts for a dialog that cuts model sections parallel to a base plane, with one Item
''' per caption, prompt, group title and option label. Most fields come in pairs: a BoxName or
''' OptionName with its matching Prompt. Each panel also has its own GroupName. IntegrityCheck walks
''' the fields in alphabetical order of name and gives each one its English literal.
''' </summary>
Public Class myGenerateSections_Strings

    Public BasePlaneGroupName As New Item
    Public DialogName As New Item
    Public EndOffsetBoxName As New Item
    Public EndOffsetBoxPrompt As New Item
    Public MessageName As New Item
    Public MessageText As New Item
    Public NumberLevelsNumberBoxName As New Item
    Public NumberLevelsNumberBoxPrompt As New Item
    ''' <summary>
    ''' The option captions and the number-box captions are separate Items, even where their texts
    ''' nearly match, so either can be changed alone.
    ''' </summary>
    Public NumberLevelsOptionName As New Item
    Public NumberLevelsOptionPrompt As New Item
    Public PlaneSelectionBoxCallout As New Item
    Public PlaneSelectionBoxName As New Item
    Public PlaneSelectionBoxPrompt As New Item
    Public PointsGroupName As New Item
    Public PointsSelectionBoxCallout As New Item
    Public PointsSelectionBoxName As New Item
    Public PointsSelectionBoxPrompt As New Item
    Public StartOffsetBoxName As New Item
    Public StartOffsetBoxPrompt As New Item
    Public StepDownGroupName As New Item
    Public StepDownNumberBoxName As New Item
    Public StepDownNumberBoxPrompt As New Item
    Public StepDownOptionName As New Item
    Public StepDownOptionPrompt As New Item

    Public Sub IntegrityCheck()
        BasePlaneGroupName.IntegrityCheck("Base plane")
        DialogName.IntegrityCheck("Generate sections")
        EndOffsetBoxName.IntegrityCheck("End Offset")
        EndOffsetBoxPrompt.IntegrityCheck("Define End Offset")
        MessageName.IntegrityCheck("Description")
        ' The description names the two ways to place sections, by points or by values. These
        ' match the Points fields on one side and the StepDown and NumberLevels fields on the
        ' other.
        MessageText.IntegrityCheck("This utility generates a number of model sections parallel to the base plane. The location of sections can be defined either by points or by values.")
        ' The Name and Prompt for the section count receive the same text, but they stay two
        ' independent Items.
        NumberLevelsNumberBoxName.IntegrityCheck("Number of sections")
        NumberLevelsNumberBoxPrompt.IntegrityCheck("Number of sections")
        NumberLevelsOptionName.IntegrityCheck("By number of sections")
        NumberLevelsOptionPrompt.IntegrityCheck("By number of sections")
        PlaneSelectionBoxCallout.IntegrityCheck("Base plane")
        PlaneSelectionBoxName.IntegrityCheck("Plane")
        PlaneSelectionBoxPrompt.IntegrityCheck("Select plane")
        PointsGroupName.IntegrityCheck("Define by points")
        PointsSelectionBoxCallout.IntegrityCheck("Selected points")
        PointsSelectionBoxName.IntegrityCheck("Points")
        PointsSelectionBoxPrompt.IntegrityCheck("Select points")
        StartOffsetBoxName.IntegrityCheck("Start Offset")
        StartOffsetBoxPrompt.IntegrityCheck("Define Start Offset")
        StepDownGroupName.IntegrityCheck("Define by step down")
        StepDownNumberBoxName.IntegrityCheck("Step down value")
        StepDownNumberBoxPrompt.IntegrityCheck("Step down value")
        StepDownOptionName.IntegrityCheck("By step down")
        StepDownOptionPrompt.IntegrityCheck("By step down")
    End Sub

End Class
