''' <summary>
''' Keeps a yes/no confirmation text about removing color definitions from all faces of a part.
''' </summary>
Public Class myRemoveColors_Strings

    Public MsgBox_DoYouWantToContinue As New Item

    Public Sub New()
    End Sub

    Public Sub IntegrityCheck()
        MsgBox_DoYouWantToContinue.IntegrityCheck("You are about to remove color definition from all faces of this part. Do you want to continue?")
    End Sub
End Class
