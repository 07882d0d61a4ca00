' Holds no Items; calling its empty IntegrityCheck does nothing.
Imports ElleNix.localization.translation
Public Class myChangeColor_Strings
    Public Sub IntegrityCheck()

    End Sub
End Class
