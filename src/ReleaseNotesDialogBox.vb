' On load, sets the form's icon, its localized caption and the close button's text, then shows
' release_notes.rtf from the Files folder under DataContainer._DllPath. A missing file is reported
' in the text box instead, and the button closes the form.
Imports System.Windows.Forms
Imports System.IO

Public Class ReleaseNotesDialogBox
   Private GeneralToolKit As New SWGeneralToolkit
   Private sStr As myForm_ReleaseNotes_Strings = DataContainer._LangStr.Form_ReleaseNotes

   Private Sub MyOkButton_Click(sender As Object, e As EventArgs) Handles MyOkButton.Click
      Me.Close()
   End Sub

   Private Sub ReleaseNotesDialogBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      Me.Icon = My.Resources.IxraRix
      Me.Text = sStr.DlgName.ts()
      MyOkButton.Text = sStr.CloseButtonString.ts()
      LoadReadmeFile(DataContainer._DllPath & "\Files\release_notes.rtf")
   End Sub

   Sub LoadReadmeFile(ByVal sRTF_FullFileName As String)
      If File.Exists(sRTF_FullFileName) Then
         ReleaseNotesRichTextBox.LoadFile(sRTF_FullFileName)
      Else
         ReleaseNotesRichTextBox.Text = "Can't find file: " & sRTF_FullFileName
      End If
   End Sub
End Class
