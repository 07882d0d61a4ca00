''' <summary>
''' Form to edit vector value.
''' </summary>
Public Class Form_VectorDefinition

    ''' <summary>
    ''' Captions are replaced at load with the localized strings, so the window's texts follow the
    ''' selected language rather than the designer defaults.
    ''' </summary>
    Private Sub Form_VectorDefinition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = _LangStr.Form_SettingsGeneral.SET_txtVectorDefinition.ts
        Me.GroupBox_Vector.Text = _LangStr.Form_SettingsGeneral.SET_gbVector.ts
        Me.Button_Cancel.Text = _LangStr.General.btnCancel_Text.ts
        Me.Button_OK.Text = _LangStr.General.btnOK_Text.ts
    End Sub

    ''' <summary>
    ''' Setting DialogResult to OK lets a caller that opened the form with ShowDialog tell
    ''' confirmation apart from cancel.
    ''' </summary>
    Private Sub Button_OK_Click(sender As System.Object, e As System.EventArgs) Handles Button_OK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
