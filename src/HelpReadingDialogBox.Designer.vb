<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HelpReadingDialogBox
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
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HelpReadingDialogBox))
      Me.HelpReadingTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
      Me.HelpReadingsRichTextBox = New System.Windows.Forms.RichTextBox()
      Me.HelpReadingTableLayoutPanel.SuspendLayout()
      Me.SuspendLayout()
      '
      'HelpReadingTableLayoutPanel
      '
      Me.HelpReadingTableLayoutPanel.ColumnCount = 1
      Me.HelpReadingTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
      Me.HelpReadingTableLayoutPanel.Controls.Add(Me.HelpReadingsRichTextBox, 0, 0)
      Me.HelpReadingTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
      Me.HelpReadingTableLayoutPanel.Location = New System.Drawing.Point(0, 0)
      Me.HelpReadingTableLayoutPanel.Margin = New System.Windows.Forms.Padding(10)
      Me.HelpReadingTableLayoutPanel.Name = "HelpReadingTableLayoutPanel"
      Me.HelpReadingTableLayoutPanel.RowCount = 1
      Me.HelpReadingTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
      Me.HelpReadingTableLayoutPanel.Size = New System.Drawing.Size(984, 462)
      Me.HelpReadingTableLayoutPanel.TabIndex = 3
      '
      'HelpReadingsRichTextBox
      '
      Me.HelpReadingsRichTextBox.BackColor = System.Drawing.Color.Snow
      Me.HelpReadingsRichTextBox.Dock = System.Windows.Forms.DockStyle.Fill
      Me.HelpReadingsRichTextBox.Location = New System.Drawing.Point(7, 7)
      Me.HelpReadingsRichTextBox.Margin = New System.Windows.Forms.Padding(7)
      Me.HelpReadingsRichTextBox.Name = "HelpReadingsRichTextBox"
      Me.HelpReadingsRichTextBox.ReadOnly = True
      Me.HelpReadingsRichTextBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
      Me.HelpReadingsRichTextBox.Size = New System.Drawing.Size(970, 448)
      Me.HelpReadingsRichTextBox.TabIndex = 1
      Me.HelpReadingsRichTextBox.Text = ""
      '
      'HelpReadingDialogBox
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(984, 462)
      Me.Controls.Add(Me.HelpReadingTableLayoutPanel)
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.Name = "HelpReadingDialogBox"
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "Help IxraRix Utilities"
      Me.HelpReadingTableLayoutPanel.ResumeLayout(False)
      Me.ResumeLayout(False)

   End Sub
   Friend WithEvents HelpReadingTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
   Friend WithEvents HelpReadingsRichTextBox As System.Windows.Forms.RichTextBox
End Class
