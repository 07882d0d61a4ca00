''' <summary>
''' Groups the captions, prompts and description text for a dialog that pairs a master and a slave
''' reference coordinate system. Each text is its own Item, created by the field initializers when
''' the class is instantiated. Because those initializers run first, the Items already exist when
''' IntegrityCheck hands each one its English literal.
''' </summary>
Public Class myCoordSysMatrix_Strings

    Public DialogName As New Item
    Public MessageName As New Item
    Public MessageText As New Item
    Public MasterCoordSysGroupName As New Item
    Public MasterCoordSysSelectionBoxCallout As New Item
    Public MasterCoordSysSelectionBoxName As New Item
    Public MasterCoordSysSelectionBoxPrompt As New Item
    Public SlaveCoordSysGroupName As New Item
    Public SlaveCoordSysSelectionBoxCallout As New Item
    Public SlaveCoordSysSelectionBoxName As New Item
    Public SlaveCoordSysSelectionBoxPrompt As New Item
    Public ResultGroupName As New Item
    Public ResultPrompt As New Item

    ''' <summary>
    ''' No call reads another field's value. Fields that share a text, such as the two Master
    ''' CoordSys entries, are still separate Item objects, so editing one leaves the other
    ''' unchanged.
    ''' </summary>
    Public Sub IntegrityCheck()
        DialogName.IntegrityCheck("CoordSys Matrix")
        MessageName.IntegrityCheck("Description")
        MessageText.IntegrityCheck("This utility determines shift and spatial angles of slave Reference Coordinate system in order to selected master Reference Coordinate System.")
        MasterCoordSysGroupName.IntegrityCheck("Master CoordSys")
        MasterCoordSysSelectionBoxCallout.IntegrityCheck("master")
        MasterCoordSysSelectionBoxName.IntegrityCheck("Master CoordSys")
        MasterCoordSysSelectionBoxPrompt.IntegrityCheck("Select master Reference Coordinate System")
        SlaveCoordSysGroupName.IntegrityCheck("Slave CoordSys")
        SlaveCoordSysSelectionBoxCallout.IntegrityCheck("slave")
        SlaveCoordSysSelectionBoxName.IntegrityCheck("Slave CoordSys")
        SlaveCoordSysSelectionBoxPrompt.IntegrityCheck("Select slave Reference Coordinate System")
        ResultGroupName.IntegrityCheck("Result")
        ResultPrompt.IntegrityCheck("Please, select master and slave CoordSys...")
    End Sub

End Class
