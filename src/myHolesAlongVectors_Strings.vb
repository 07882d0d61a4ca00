''' <summary>
''' Stores the texts for a dialog that places cylindrical holes along selected linear segments, with
''' one Item per label. The start and end extensions each get a Name and a Prompt under a single
''' Extension group. IntegrityCheck gives every Item its English literal.
''' </summary>
Public Class myHolesAlongVectors_Strings

    Public DialogName As New Item
    Public DiameterBoxName As New Item
    Public DiameterBoxPrompt As New Item
    Public EndExtensionBoxName As New Item
    Public EndExtensionBoxPrompt As New Item
    Public ExtensionGroupName As New Item
    Public MessageName As New Item
    Public MessageText As New Item
    Public ParametersGroupName As New Item
    Public SelectionGroupName As New Item
    ''' <summary>
    ''' The selection box has three texts, a callout, a name and a prompt, and each is its own Item.
    ''' </summary>
    Public SelectionSketchesBoxCallout As New Item
    Public SelectionSketchesBoxName As New Item
    Public SelectionSketchesBoxPrompt As New Item
    Public StartExtensionBoxName As New Item
    Public StartExtensionBoxPrompt As New Item

    Public Sub IntegrityCheck()
        DialogName.IntegrityCheck("Simple Holes along vector")
        DiameterBoxName.IntegrityCheck("Diameter")
        DiameterBoxPrompt.IntegrityCheck("Define hole diameter")
        EndExtensionBoxName.IntegrityCheck("End extension")
        EndExtensionBoxPrompt.IntegrityCheck("Define End extension")
        ExtensionGroupName.IntegrityCheck("Extension")
        MessageName.IntegrityCheck("Description")
        MessageText.IntegrityCheck("This utility generates cylindrical holes of the specified diameter along the selected linear sketch segments /edges.")
        ParametersGroupName.IntegrityCheck("Parameters")
        ' The group is titled Vectors while its selection box fields say Sketches; the two texts
        ' are set independently.
        SelectionGroupName.IntegrityCheck("Vectors")
        SelectionSketchesBoxCallout.IntegrityCheck("Selected geometry")
        SelectionSketchesBoxName.IntegrityCheck("Sketches")
        SelectionSketchesBoxPrompt.IntegrityCheck("Select sketches")
        StartExtensionBoxName.IntegrityCheck("Start extension")
        StartExtensionBoxPrompt.IntegrityCheck("Define Start extension")
    End Sub

End Class
