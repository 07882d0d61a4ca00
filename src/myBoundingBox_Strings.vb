' Declares seven text entries for a coordinate-system dialog and its description message, each an
' Item created with New. IntegrityCheck hands every entry its English source text, one call per
' field, in declaration order.
Imports ElleNix.localization.translation
Public Class myBoundingBox_Strings

    Public CoordSysGroupName As New Item
    Public CoordSysSelectionBoxCallout As New Item
    Public CoordSysSelectionBoxName As New Item
    Public CoordSysSelectionBoxPrompt As New Item
    Public DialogName As New Item
    Public MessageName As New Item
    Public MessageText As New Item


    ''' <summary>
    ''' Two entries share the text "Coordinate System" but remain separate Items, so each keeps its
    ''' own wording.
    ''' </summary>
    Public Sub IntegrityCheck()
        CoordSysGroupName.IntegrityCheck("Coordinate System")
        CoordSysSelectionBoxCallout.IntegrityCheck("Selected Coordinate System")
        CoordSysSelectionBoxName.IntegrityCheck("Coordinate System")
        CoordSysSelectionBoxPrompt.IntegrityCheck("Select Coordinate System")
        DialogName.IntegrityCheck("Bounding Box relative to a Coordinate System")
        MessageName.IntegrityCheck("Description")
        MessageText.IntegrityCheck("This utility generates bounding box surrounding the model. The box is generated relative to selected Coordinate System.")
    End Sub
End Class
