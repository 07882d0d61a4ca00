Imports System
Imports System.Windows.Forms
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished
Public Class SaveToAIClass

    Dim Part As IModelDoc2
    Dim Draw As IModelDoc2
    Dim PartExt As ModelDocExtension

    Sub New()
    End Sub
    ''' <summary>
    ''' Exports the active model to an .ai file. The model is saved first because the drawing view
    ''' is built from its file. A new drawing then holds one view of it, is exported, and is closed.
    ''' </summary>
    Public Sub SaveToAI(ByVal SwApp As SldWorks)
        Dim SaveFileDialog1 As New SaveFileDialog
        Dim DesiredAIFileName As String
        Dim Title(4) As String
        Dim errorVar As Integer
        Dim warningsVar As Integer
        Dim AIDoc As IDrawingDoc
        Dim DocName As String
        Dim FilePath As String
        Dim FileNameSplit() As String
        Dim PartDefaultTemplate As String
        Dim ExportData As ExportPdfData
        Dim SheetExport As Object

        Dim lSaveToAI As mySaveToAI_Strings
        lSaveToAI = DataContainer._LangStr.SaveToAI_utility

        Part = SwApp.ActiveDoc
        DesiredAIFileName = Part.GetPathName

        If DesiredAIFileName = "" Then
            SaveFileDialog1.Filter = lSaveToAI.saveFileDialogFilterSWText.ts
            SaveFileDialog1.Title = lSaveToAI.DialogName.ts
            If SaveFileDialog1.ShowDialog <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            DesiredAIFileName = SaveFileDialog1.FileName()
        End If
        ' The proposed name is the file name without its extension, cut to its last path segment:
        ' "C:\Work\rev.2\bracket.SLDPRT" becomes "bracket" and is offered as "bracket.ai".
        FileNameSplit = Split(IO.Path.GetFileNameWithoutExtension(DesiredAIFileName), "\")

        PartExt = Part.Extension
        ' An unsaved model takes its path from the dialog above; a saved one is saved in place.
        ' The drawing view is built from the saved file, so nothing is exported when the save fails.
        If PartExt.SaveAs(DesiredAIFileName, swSaveAsVersion_e.swSaveAsCurrentVersion, 0, Nothing, errorVar, warningsVar) = False Then Exit Sub

        'the next row gets the user -defined default template drawing name from the SW options
        PartDefaultTemplate = SwApp.GetUserPreferenceStringValue(swUserPreferenceStringValue_e.swDefaultTemplateDrawing)

        ' Sheet size is in metres: 0.2794 x 0.4318 is 11 x 17 inches.
        AIDoc = SwApp.NewDocument(PartDefaultTemplate, 2, 0.2794, 0.4318)

        ' The view sits at half the sheet width and height, which is the sheet centre.
        AIDoc.CreateDrawViewFromModelView3(DesiredAIFileName, lSaveToAI.ViewName.ts, 0.1397, 0.2159, 0)

        SheetExport = AIDoc.GetCurrentSheet
        ExportData = SwApp.GetExportFileData(swExportDataFileType_e.swExportPdfData)
        Title(0) = SheetExport.GetName

        Draw = SwApp.ActiveDoc
        DocName = Draw.GetTitle

        SaveFileDialog1.Filter = lSaveToAI.saveFileDialogFilterAIText.ts
        SaveFileDialog1.Title = lSaveToAI.DialogName.ts
        SaveFileDialog1.FileName = FileNameSplit(UBound(FileNameSplit)) + ".ai"

        If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            FilePath = SaveFileDialog1.FileName()
        Else
            ' On cancel the drawing is closed without any export.
            SwApp.CloseDoc(DocName)
            Exit Sub
        End If

        Draw.Extension.SaveAs(FilePath, swSaveAsVersion_e.swSaveAsCurrentVersion, 0, ExportData, errorVar, warningsVar)

        SwApp.CloseDoc(DocName)

    End Sub

End Class
