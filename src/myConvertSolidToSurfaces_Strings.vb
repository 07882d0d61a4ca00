''' <summary>
''' Holds one folder-name Item, which IntegrityCheck sets with an English literal.
''' </summary>
Public Class myConvertSolidToSurfaces_Strings

    Public FolderName As New Item

    Public Sub IntegrityCheck()
        FolderName.IntegrityCheck("Solid to Surfaces")
    End Sub

End Class
