''' <summary>
''' Provides the texts for a dialog that selects circular edges on chosen faces whose diameter lies
''' within a range, with one Item per label. The From and To groups are built alike, each with a
''' diameter box and an edge selection box. Apart from their group titles, the two sides receive
''' identical literals. IntegrityCheck gives every Item its English literal.
''' </summary>
Public Class mySelectRangeCircularEdges_Strings

    Public DialogName As New Item
    ''' <summary>
    ''' The From and To Items repeat the same Diameter and Edge texts, so only FromGroupName and
    ''' ToGroupName tell the two sides apart.
    ''' </summary>
    Public FromDiameterBoxName As New Item
    Public FromDiameterBoxPrompt As New Item
    Public FromEdgeSelectionBoxCallout As New Item
    Public FromEdgeSelectionBoxName As New Item
    Public FromEdgeSelectionBoxPrompt As New Item
    Public FromGroupName As New Item
    Public MessageName As New Item
    Public MessageText As New Item
    ''' <summary>
    ''' According to the description text, the target faces group limits the search to edges on the
    ''' selected faces.
    ''' </summary>
    Public TargetFacesGroupName As New Item
    Public TargetFacesSelectionBoxCallout As New Item
    Public TargetFacesSelectionBoxName As New Item
    Public TargetFacesSelectionBoxPrompt As New Item
    Public ToDiameterBoxName As New Item
    Public ToDiameterBoxPrompt As New Item
    Public ToEdgeSelectionBoxCallout As New Item
    Public ToEdgeSelectionBoxName As New Item
    Public ToEdgeSelectionBoxPrompt As New Item
    Public ToGroupName As New Item

    Public Sub IntegrityCheck()
        DialogName.IntegrityCheck("Select range of circular edges")
        FromDiameterBoxName.IntegrityCheck("Diameter")
        FromDiameterBoxPrompt.IntegrityCheck("Define diameter")
        FromEdgeSelectionBoxCallout.IntegrityCheck("Selected edge")
        FromEdgeSelectionBoxName.IntegrityCheck("Edge")
        FromEdgeSelectionBoxPrompt.IntegrityCheck("Select edge")
        FromGroupName.IntegrityCheck("From")
        MessageName.IntegrityCheck("Description")
        MessageText.IntegrityCheck("This utility enables you to select all the circular edges located at the selected faces with the diameter within the specified range.")
        TargetFacesGroupName.IntegrityCheck("Faces")
        TargetFacesSelectionBoxCallout.IntegrityCheck("Selected faces")
        TargetFacesSelectionBoxName.IntegrityCheck("Faces")
        TargetFacesSelectionBoxPrompt.IntegrityCheck("Select faces")
        ToDiameterBoxName.IntegrityCheck("Diameter")
        ToDiameterBoxPrompt.IntegrityCheck("Define diameter")
        ToEdgeSelectionBoxCallout.IntegrityCheck("Selected edge")
        ToEdgeSelectionBoxName.IntegrityCheck("Edge")
        ToEdgeSelectionBoxPrompt.IntegrityCheck("Select edge")
        ToGroupName.IntegrityCheck("To")
    End Sub

End Class
