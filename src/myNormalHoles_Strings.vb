''' <summary>
''' Collects the texts for a dialog that places holes normal to a selected face at chosen points.
''' Its Items cover five areas: depth, diameter, face, points and start offset. Each area has a
''' GroupName and holds either a box Name and Prompt or a selection Callout, Name and Prompt.
''' IntegrityCheck gives every Item its English literal in alphabetical order of field name.
''' </summary>
Public Class myNormalHoles_Strings
    Public DepthBoxName As New Item
    Public DepthBoxPrompt As New Item
    Public DepthGroupName As New Item
    Public DialogName As New Item
    Public DiameterBoxName As New Item
    Public DiameterBoxPrompt As New Item
    Public DiameterGroupName As New Item
    Public FaceSelectionBoxCallout As New Item
    Public FaceSelectionBoxName As New Item
    Public FaceSelectionBoxPrompt As New Item
    Public FaceSelectionGroupName As New Item
    Public MessageName As New Item
    Public MessageText As New Item
    Public PointsSelectionBoxCallout As New Item
    Public PointsSelectionBoxName As New Item
    ''' <summary>
    ''' The points prompt accepts either single sketch points or a whole sketch.
    ''' </summary>
    Public PointsSelectionBoxPrompt As New Item
    Public PointsSelectionGroupName As New Item
    Public StartOffsetBoxName As New Item
    Public StartOffsetBoxPrompt As New Item
    Public StartOffsetGroupName As New Item

    ''' <summary>
    ''' Repeated literals such as Depth, Diameter and Face go to separate Items, so each label can
    ''' be edited without touching its twin.
    ''' </summary>
    Public Sub IntegrityCheck()
        DepthBoxName.IntegrityCheck("Depth")
        DepthBoxPrompt.IntegrityCheck("Define depth")
        DepthGroupName.IntegrityCheck("Depth")
        DialogName.IntegrityCheck("Holes normal to surface")
        DiameterBoxName.IntegrityCheck("Diameter")
        DiameterBoxPrompt.IntegrityCheck("Define diameter")
        DiameterGroupName.IntegrityCheck("Diameter")
        FaceSelectionBoxCallout.IntegrityCheck("Selected face")
        FaceSelectionBoxName.IntegrityCheck("Face")
        FaceSelectionBoxPrompt.IntegrityCheck("Select the face")
        FaceSelectionGroupName.IntegrityCheck("Face")
        MessageName.IntegrityCheck("Description")
        MessageText.IntegrityCheck("This utility genereates a number of holes of the specified diameter oriented normally to the selected face and located at the specified positions.")
        PointsSelectionBoxCallout.IntegrityCheck("Selected points")
        PointsSelectionBoxName.IntegrityCheck("Points")
        PointsSelectionBoxPrompt.IntegrityCheck("Select etiher separate sketch points or complete sketch")
        PointsSelectionGroupName.IntegrityCheck("Points")
        StartOffsetBoxName.IntegrityCheck("Start offset")
        StartOffsetBoxPrompt.IntegrityCheck("Define start offset")
        StartOffsetGroupName.IntegrityCheck("Start offset")
    End Sub

End Class
