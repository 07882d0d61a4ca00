<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReleaseNotesDialogBox
   Inherits System.Windows.Forms.Form

   'Form overrides dispose to clean up the component list.
   <System.Diagnostics.DebuggerNonUserCode()> _
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      Try
         If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
         End If
      Finally
         MyBase.Dispose(disposing)
      End Try
   End Sub

   'Required by the Windows Form Designer
   Private components As System.ComponentModel.IContainer

   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer.  
   'Do not modify it using the code editor.
   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReleaseNotesDialogBox))
      Me.MyOkButton = New System.Windows.Forms.Button()
      Me.ReleaseNotesRichTextBox = New System.Windows.Forms.RichTextBox()
      Me.ReleaseNotesTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
      Me.ReleaseNotesTableLayoutPanel.SuspendLayout()
      Me.SuspendLayout()
      '
      'MyOkButton
      '
      Me.MyOkButton.Anchor = System.Windows.Forms.AnchorStyles.Top
      Me.MyOkButton.Location = New System.Drawing.Point(318, 531)
      Me.MyOkButton.Margin = New System.Windows.Forms.Padding(7)
      Me.MyOkButton.Name = "MyOkButton"
      Me.MyOkButton.Size = New System.Drawing.Size(75, 23)
      Me.MyOkButton.TabIndex = 0
      Me.MyOkButton.Text = "Close"
      Me.MyOkButton.UseVisualStyleBackColor = True
      '
      'ReleaseNotesRichTextBox
      '
      Me.ReleaseNotesRichTextBox.Dock = System.Windows.Forms.DockStyle.Fill
      Me.ReleaseNotesRichTextBox.Location = New System.Drawing.Point(7, 7)
      Me.ReleaseNotesRichTextBox.Margin = New System.Windows.Forms.Padding(7)
      Me.ReleaseNotesRichTextBox.Name = "ReleaseNotesRichTextBox"
      Me.ReleaseNotesRichTextBox.ReadOnly = True
      Me.ReleaseNotesRichTextBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
      Me.ReleaseNotesRichTextBox.Size = New System.Drawing.Size(698, 510)
      Me.ReleaseNotesRichTextBox.TabIndex = 1
      Me.ReleaseNotesRichTextBox.Text = ""
      '
      'ReleaseNotesTableLayoutPanel
      '
      Me.ReleaseNotesTableLayoutPanel.ColumnCount = 1
      Me.ReleaseNotesTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
      Me.ReleaseNotesTableLayoutPanel.Controls.Add(Me.ReleaseNotesRichTextBox, 0, 0)
      Me.ReleaseNotesTableLayoutPanel.Controls.Add(Me.MyOkButton, 0, 1)
      Me.ReleaseNotesTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
      Me.ReleaseNotesTableLayoutPanel.Location = New System.Drawing.Point(0, 0)
      Me.ReleaseNotesTableLayoutPanel.Margin = New System.Windows.Forms.Padding(10)
      Me.ReleaseNotesTableLayoutPanel.Name = "ReleaseNotesTableLayoutPanel"
      Me.ReleaseNotesTableLayoutPanel.RowCount = 2
      Me.ReleaseNotesTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
      Me.ReleaseNotesTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 41.0!))
      Me.ReleaseNotesTableLayoutPanel.Size = New System.Drawing.Size(712, 565)
      Me.ReleaseNotesTableLayoutPanel.TabIndex = 2
      '
      'ReleaseNotesDialogBox
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(712, 565)
      Me.Controls.Add(Me.ReleaseNotesTableLayoutPanel)
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.MinimumSize = New System.Drawing.Size(300, 200)
      Me.Name = "ReleaseNotesDialogBox"
      Me.ShowInTaskbar = False
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "Release Notes"
      Me.ReleaseNotesTableLayoutPanel.ResumeLayout(False)
      Me.ResumeLayout(False)

   End Sub
   Friend WithEvents MyOkButton As System.Windows.Forms.Button
   Friend WithEvents ReleaseNotesRichTextBox As System.Windows.Forms.RichTextBox
   Friend WithEvents ReleaseNotesTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
End Class
