''' <summary>
''' Provides a parameterless constructor and an IntegrityCheck method, both performing no work.
''' </summary>
Public Class myCubeBuilder_String

    Public Sub New()
    End Sub

    Public Sub IntegrityCheck()
    End Sub

End Class
