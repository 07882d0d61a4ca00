''' <summary>
''' Supplies the texts for a dialog that builds a middle spline between two selected contours, with
''' one Item per label. It mirrors the iso-lines strings for the two curve selections and the hide
''' check box. In place of the lines-count and angle groups, it has a points-number group.
''' IntegrityCheck gives each Item an English literal.
''' </summary>
Public Class myMidSpline_Strings

    Public DialogName As New Item
    ''' <summary>
    ''' The Callout, Name and GroupName all receive First curve, yet they are three separate Items.
    ''' The matching second-curve fields follow the same pattern.
    ''' </summary>
    Public FirstCurvesSelectionBoxCallout As New Item
    Public FirstCurvesSelectionBoxName As New Item
    Public FirstCurvesSelectionBoxPrompt As New Item
    Public FirstCurvesSelectionGroupName As New Item
    ''' <summary>
    ''' Only the hide check box is present; this class has no remove-lines option.
    ''' </summary>
    Public HideReferenceGeometryCheckBoxName As New Item
    Public HideReferenceGeometryCheckBoxPrompt As New Item
    Public MessageName As New Item
    Public MessageText As New Item
    Public OptionsGroupName As New Item
    ''' <summary>
    ''' The points count has a Name and a GroupName with the same text, plus its own Prompt.
    ''' </summary>
    Public PointsNumberBoxName As New Item
    Public PointsNumberBoxPrompt As New Item
    Public PointsNumberGroupName As New Item
    Public SecondCurvesSelectionBoxCallout As New Item
    Public SecondCurvesSelectionBoxName As New Item
    Public SecondCurvesSelectionBoxPrompt As New Item
    Public SecondCurvesSelectionGroupName As New Item

    Public Sub IntegrityCheck()
        DialogName.IntegrityCheck("Middle spline")
        FirstCurvesSelectionBoxCallout.IntegrityCheck("First curve")
        FirstCurvesSelectionBoxName.IntegrityCheck("First curve")
        FirstCurvesSelectionBoxPrompt.IntegrityCheck("Select first curve")
        FirstCurvesSelectionGroupName.IntegrityCheck("First curve")
        HideReferenceGeometryCheckBoxName.IntegrityCheck("Hide reference geometry")
        HideReferenceGeometryCheckBoxPrompt.IntegrityCheck("Hide/Show reference geometry")
        MessageName.IntegrityCheck("Description")
        MessageText.IntegrityCheck("This utility generates a middle spline between two selected contours.")
        OptionsGroupName.IntegrityCheck("Options")
        PointsNumberBoxName.IntegrityCheck("Points number")
        PointsNumberBoxPrompt.IntegrityCheck("Define number of points")
        PointsNumberGroupName.IntegrityCheck("Points number")
        SecondCurvesSelectionBoxCallout.IntegrityCheck("Second curve")
        SecondCurvesSelectionBoxName.IntegrityCheck("Second curve")
        SecondCurvesSelectionBoxPrompt.IntegrityCheck("Select second curve")
        SecondCurvesSelectionGroupName.IntegrityCheck("Second curve")
    End Sub

End Class
