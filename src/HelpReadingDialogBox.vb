' Shows the user manual in a rich text box when the form loads. It picks a German, Czech or French
' RTF from the Files folder under DataContainer._DllPath by matching
' DataContainer._CurrentCulture, and uses a default manual for any other culture. A missing file
' is reported inside the text box instead of being loaded.
Imports System.Windows.Forms
Imports System.IO

Public Class HelpReadingDialogBox
   Private _iSwApp As SolidWorks.Interop.sldworks.SldWorks
   Private _userAddin As SwAddin

   ' Specifies the windows to set the parent
   Private Declare Function SetParent Lib "user32" Alias "SetParent" (ByVal hWndChild As Integer, ByVal hWndNewParent As Integer) As Integer

   Sub Init(ByVal sw As SolidWorks.Interop.sldworks.SldWorks, ByVal addin As SwAddin)
      _iSwApp = sw
      _userAddin = addin
   End Sub

   Private Sub HelpReadingDialogBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load

      Select Case (DataContainer._CurrentCulture)
         Case (DataContainer._CulturesGerman)
            LoadReadmeFile(DataContainer._DllPath & "\Files\user_manual_de.rtf")
         Case (DataContainer._CulturesCzech)
            LoadReadmeFile(DataContainer._DllPath & "\Files\user_manual_cz.rtf")
         Case (DataContainer._CulturesFrench)
            LoadReadmeFile(DataContainer._DllPath & "\Files\user_manual_fr.rtf")
         Case Else
            LoadReadmeFile(DataContainer._DllPath & "\Files\user_manual.rtf")
      End Select
   End Sub

   ''' <summary>
   ''' File.Exists is checked first so that RichTextBox.LoadFile is never called on an absent path;
   ''' in that case the box shows the full path that was tried.
   ''' </summary>
   Sub LoadReadmeFile(ByVal sRTF_FullFileName As String)
      If File.Exists(sRTF_FullFileName) Then
         HelpReadingsRichTextBox.LoadFile(sRTF_FullFileName)
      Else
         HelpReadingsRichTextBox.Text = "Can't find file: " & sRTF_FullFileName
      End If
   End Sub

End Class
