''' <summary>
''' Shows an about dialog: on load it fills its captions from a localized string set, builds a
''' version line and a build-time tooltip, and labels the buttons. The release-notes button reuses
''' one child dialog kept in a field and recreates it once it has been disposed. The connect button
''' and the picture both open the same web address that their tooltips show.
''' </summary>
Public Class AboutElleNixDialogBox

    ''' <summary>
    ''' Kept between clicks so repeated clicks reuse one release-notes window; closing that window
    ''' disposes it, which the click handler checks for.
    ''' </summary>
    Private _ReleaseNotesDlg As ReleaseNotesDialogBox
    Private sStr As myForm_About_Strings = DataContainer._LangStr.Form_About

    Private Declare Ansi Function SetParent Lib "user32" (ByVal hWndChild As Integer, ByVal hWndNewParent As Integer) As Integer

    Private Sub AboutElleNixDialogBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The build time in the tooltip is the last-write time of the running assembly file on
        ' disk.
        Dim myInfo As IO.FileInfo = New IO.FileInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)

        Dim myLastWriteTime As Date = myInfo.LastWriteTime

        Me.Icon = My.Resources.Resources.IxraRix

        Me.Text = sStr.DlgName.ts

        RichTextBox_AppName.Clear()
        RichTextBox_AppName.SelectionAlignment = HorizontalAlignment.Center

        Dim sDV As String = ""
        ' An index of 0 or less adds no suffix; index 3 gives "_dev3", because Str puts a leading
        ' space before positive numbers and Trim removes it.
        If DataContainer._DevelopmentVersionIndex > 0 Then
            sDV = "_dev" & Str(DataContainer._DevelopmentVersionIndex).Trim
        End If
        RichTextBox_AppName.SelectedText = String.Format("{0} v{1}.{2}.{3}{4}", My.Application.Info.ProductName, My.Application.Info.Version.Major.ToString,
                                                         My.Application.Info.Version.Minor.ToString, My.Application.Info.Version.Revision.ToString, sDV)

        ToolTip1.SetToolTip(Me.RichTextBox_AppName, String.Format("The date and time of this {0} version build: {1}/{2}/{3} {4}:{5}:{6}",
                                                                  My.Application.Info.ProductName,
                                                                  myLastWriteTime.Date.Year, myLastWriteTime.Date.Month, myLastWriteTime.Date.Day,
                                                                  myLastWriteTime.Hour.ToString, myLastWriteTime.Minute.ToString, myLastWriteTime.Second.ToString))

        RichTextBox_CopyRight.Text = String.Format(sStr.CopyrightString.ts, DataContainer._YearOfRelease.ToString)
        RichTextBox_Connect.Text = sStr.ConnectString.ts

        Button_Connect.Text = sStr.ConnectButtonString.ts

        Button_ReleaseNotes.Text = sStr.ReleaseNotesButtonString.ts

        ToolTip1.SetToolTip(Me.PictureBox1, "https://www.cam-vendor.example")
        ToolTip1.SetToolTip(Me.Button_Connect, "https://www.cam-vendor.example")

        ToolTip1.Active = True

    End Sub

    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click

        Me.Close()

    End Sub

    Private Sub ReleaseNotesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ReleaseNotes.Click

        If _ReleaseNotesDlg Is Nothing Then
            _ReleaseNotesDlg = New ReleaseNotesDialogBox
        Else
            If _ReleaseNotesDlg.IsDisposed = True Then
                _ReleaseNotesDlg = New ReleaseNotesDialogBox
            End If
        End If

        ' A window that is already showing is left as it is; Show(Me) makes this dialog its owner.
        If _ReleaseNotesDlg.Visible = False Then
            _ReleaseNotesDlg.Show(Me)
        End If

    End Sub

    Private Sub ConnectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Connect.Click

        Process.Start("https://www.cam-vendor.example")

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

        Process.Start("https://www.cam-vendor.example")

    End Sub

End Class
