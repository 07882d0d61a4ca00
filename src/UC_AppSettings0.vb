' Settings panel for the application language: while the SWx-language box is checked the language
' list is disabled, and each change of that box selects the SWx language, or "english" if it is
' not listed. Each selection change asks the owning settings form to show its language note.
#Region " Imports "

Imports System.Windows.Forms

#End Region

Public Class UC_AppSettings0

#Region " Constructors "

#End Region ' Constructors

#Region " Methods "

    Private Sub CheckBox_SetLanguageBySWx_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_SetLanguageBySWx.CheckedChanged
        ComboBox_Languages.Enabled = Not CheckBox_SetLanguageBySWx.Checked
        ' This runs on unchecking too, so the list always starts from the SWx language or the
        ' fallback.
        If (DataContainer._Languages.Contains(DataContainer._LangSWx)) Then
            ComboBox_Languages.SelectedItem = DataContainer._LangSWx
        Else
            ComboBox_Languages.SelectedItem = "english"
        End If
    End Sub

    Private Sub ComboBox_Languages_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_Languages.SelectedIndexChanged
        ' ParentFormSettings must be set before any selection change, including one made by the
        ' checkbox handler.
        private_FormSettings.ShowsLangNote()
    End Sub

#End Region ' Methods

#Region " Properties "

    Private private_FormSettings As Form_Settings

    Public Property ParentFormSettings() As System.Windows.Forms.Form
        Get
            Return private_FormSettings
        End Get
        Set(ByVal value As System.Windows.Forms.Form)
            private_FormSettings = value
        End Set
    End Property

#End Region ' Properties

End Class
