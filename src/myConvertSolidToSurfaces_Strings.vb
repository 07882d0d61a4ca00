Public Class myConvertSolidToSurfaces_Strings

    Public FolderName As New Item

    Public Sub IntegrityCheck()
        ' The argument is the default text this folder name is registered under.
        FolderName.IntegrityCheck("Surface to Solid")
    End Sub

End Class
