''' <summary>
''' Keeps the texts for a dialog that makes holes along selected linear segments, starting from a
''' chosen face and going down to a given depth, with one Item per caption or prompt. Several field
''' names and literals match those in myHolesAlongVectors_Strings. Every Item here is still its own
''' object, so editing one class leaves the other untouched. IntegrityCheck sets each Item with an
''' English literal.
''' </summary>
Public Class myHolesFromFace_Strings
    Public DepthBoxName As New Item
    Public DepthBoxPrompt As New Item
    ''' <summary>
    ''' DepthBoxName and DepthGroupName both receive Depth, yet they remain separate Items that can
    ''' be reworded independently.
    ''' </summary>
    Public DepthGroupName As New Item
    Public DialogName As New Item
    Public DiameterBoxName As New Item
    Public DiameterBoxPrompt As New Item
    Public FaceGroupName As New Item
    Public FaceSelectionBoxCallout As New Item
    Public FaceSelectionBoxName As New Item
    Public FaceSelectionBoxPrompt As New Item
    Public MessageName As New Item
    Public MessageText As New Item
    Public ParametersGroupName As New Item
    Public SelectionGroupName As New Item
    Public SelectionSketchesBoxCallout As New Item
    Public SelectionSketchesBoxName As New Item
    Public SelectionSketchesBoxPrompt As New Item
    Public StartExtensionBoxName As New Item
    Public StartExtensionBoxPrompt As New Item
    Public StartOffsetGroupName As New Item

    Public Sub IntegrityCheck()
        DepthBoxName.IntegrityCheck("Depth")
        DepthBoxPrompt.IntegrityCheck("Define depth")
        DepthGroupName.IntegrityCheck("Depth")
        DialogName.IntegrityCheck("Advanced Holes along vector")
        DiameterBoxName.IntegrityCheck("Diameter")
        DiameterBoxPrompt.IntegrityCheck("Define hole diameter")
        FaceGroupName.IntegrityCheck("Face")
        FaceSelectionBoxCallout.IntegrityCheck("Selected face")
        FaceSelectionBoxName.IntegrityCheck("Face")
        ' The face prompt speaks of faces in the plural, while the callout reads Selected face.
        FaceSelectionBoxPrompt.IntegrityCheck("Select faces")
        MessageName.IntegrityCheck("Description")
        MessageText.IntegrityCheck("This utility generates cylindrical holes along the selected linear sketch segment/edge starting from the selected face upto the specified depth.")
        ParametersGroupName.IntegrityCheck("Parameters")
        SelectionGroupName.IntegrityCheck("Vectors")
        SelectionSketchesBoxCallout.IntegrityCheck("Selected geometry")
        SelectionSketchesBoxName.IntegrityCheck("Sketches")
        SelectionSketchesBoxPrompt.IntegrityCheck("Select sketches")
        StartExtensionBoxName.IntegrityCheck("Start extension")
        StartExtensionBoxPrompt.IntegrityCheck("Define Start extension")
        StartOffsetGroupName.IntegrityCheck("Start offset")
    End Sub

End Class
