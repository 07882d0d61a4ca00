''' <summary>
''' Holds no text fields; its constructor and IntegrityCheck both do nothing.
''' </summary>
Public Class myConvertFaceToSurface_String

    Public Sub New()
    End Sub

    Public Sub IntegrityCheck()
    End Sub

End Class
