''' <summary>
''' Holds the texts for a dialog that draws iso-lines on a ruled surface defined by two curves, with
''' one Item per caption, prompt and group title. Fields come as box Name and Prompt pairs under a
''' GroupName for the first curve, the second curve, the line count, the inclination angle and the
''' options. MessageString is separate from the dialog fields. It carries text saying a surface loft
''' cannot be created between the selected curves.
''' </summary>
Public Class myIsoLines_Strings


    Public DialogName As New Item
    Public FirstCurvesSelectionBoxCallout As New Item
    Public FirstCurvesSelectionBoxName As New Item
    Public FirstCurvesSelectionBoxPrompt As New Item
    Public FirstCurvesSelectionGroupName As New Item
    ''' <summary>
    ''' The two check boxes, hide reference geometry and remove reference lines, keep separate Name
    ''' and Prompt texts. The hide prompt reads Hide/Show.
    ''' </summary>
    Public HideReferenceGeometryCheckBoxName As New Item
    Public HideReferenceGeometryCheckBoxPrompt As New Item
    Public InclinationAngleNumberBoxName As New Item
    Public InclinationAngleNumberBoxPrompt As New Item
    Public InclinationGroupName As New Item
    Public LinesNumberBoxName As New Item
    Public LinesNumberBoxPrompt As New Item
    Public LinesNumberGroupName As New Item
    Public MessageName As New Item
    Public MessageText As New Item
    Public OptionsGroupName As New Item
    Public RemoveInitialLinesCheckBoxName As New Item
    Public RemoveInitialLinesCheckBoxPrompt As New Item
    Public SecondCurvesSelectionBoxCallout As New Item
    Public SecondCurvesSelectionBoxName As New Item
    Public SecondCurvesSelectionBoxPrompt As New Item
    Public SecondCurvesSelectionGroupName As New Item

    ''' <summary>
    ''' Declared apart from the dialog fields, but set in the same IntegrityCheck after every dialog
    ''' Item.
    ''' </summary>
    Public MessageString As New Item

    ''' <summary>
    ''' Each dialog field receives its literal in declaration order, and MessageString is handled
    ''' last.
    ''' </summary>
    Public Sub IntegrityCheck()
        DialogName.IntegrityCheck("Iso lines of ruled surface")
        FirstCurvesSelectionBoxCallout.IntegrityCheck("First curve")
        FirstCurvesSelectionBoxName.IntegrityCheck("First curve")
        FirstCurvesSelectionBoxPrompt.IntegrityCheck("Select first curve")
        FirstCurvesSelectionGroupName.IntegrityCheck("First curve")
        HideReferenceGeometryCheckBoxName.IntegrityCheck("Hide reference geometry")
        HideReferenceGeometryCheckBoxPrompt.IntegrityCheck("Hide/Show reference geometry")
        InclinationAngleNumberBoxName.IntegrityCheck("Inclination angle")
        InclinationAngleNumberBoxPrompt.IntegrityCheck("Define inclination angle")
        InclinationGroupName.IntegrityCheck("Inclination angle")
        LinesNumberBoxName.IntegrityCheck("Lines number")
        LinesNumberBoxPrompt.IntegrityCheck("Define number of iso lines")
        LinesNumberGroupName.IntegrityCheck("Number of lines")
        MessageName.IntegrityCheck("Description")
        MessageText.IntegrityCheck("This utility generates a number of iso-lines for the ruled surface defined by contours.")
        OptionsGroupName.IntegrityCheck("Options")
        RemoveInitialLinesCheckBoxName.IntegrityCheck("Remove reference lines")
        RemoveInitialLinesCheckBoxPrompt.IntegrityCheck("Remove reference lines")
        SecondCurvesSelectionBoxCallout.IntegrityCheck("Second curve")
        SecondCurvesSelectionBoxName.IntegrityCheck("Second curve")
        SecondCurvesSelectionBoxPrompt.IntegrityCheck("Select second curve")
        SecondCurvesSelectionGroupName.IntegrityCheck("Second curve")
        MessageString.IntegrityCheck("Cannot create surface loft between the selected curves")
    End Sub

End Class
