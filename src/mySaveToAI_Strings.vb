''' <summary>
''' Holds a dialog title, a view name and two save-dialog filter texts. Each filter text is a
''' description and a wildcard pattern separated by a bar.
''' </summary>
Public Class mySaveToAI_Strings

    Public DialogName As New Item
    Public saveFileDialogFilterAIText As New Item
    Public saveFileDialogFilterSWText As New Item
    Public ViewName As New Item

    Public Sub IntegrityCheck()
        DialogName.IntegrityCheck("Save As")
        saveFileDialogFilterAIText.IntegrityCheck("Adobe Illustrator|*.ai")
        saveFileDialogFilterSWText.IntegrityCheck("SolidWorks Part|*.sldprt")
        ViewName.IntegrityCheck("Current Model View")
    End Sub


End Class
