<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutElleNixDialogBox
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
        Me.components = New System.ComponentModel.Container()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Button_Connect = New System.Windows.Forms.Button()
        Me.Button_ReleaseNotes = New System.Windows.Forms.Button()
        Me.RichTextBox_CopyRight = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox_Connect = New System.Windows.Forms.RichTextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.RichTextBox_AppName = New System.Windows.Forms.RichTextBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button_OK
        '
        Me.Button_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_OK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_OK.Location = New System.Drawing.Point(418, 233)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(75, 25)
        Me.Button_OK.TabIndex = 0
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = My.Resources.Resources.IxraRix_logo
        Me.PictureBox1.Location = New System.Drawing.Point(72, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(344, 75)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Button_Connect
        '
        Me.Button_Connect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Connect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Connect.Location = New System.Drawing.Point(127, 233)
        Me.Button_Connect.Name = "Button_Connect"
        Me.Button_Connect.Size = New System.Drawing.Size(75, 25)
        Me.Button_Connect.TabIndex = 4
        Me.Button_Connect.Text = "Connect"
        Me.Button_Connect.UseVisualStyleBackColor = True
        '
        'Button_ReleaseNotes
        '
        Me.Button_ReleaseNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_ReleaseNotes.Location = New System.Drawing.Point(12, 233)
        Me.Button_ReleaseNotes.Name = "Button_ReleaseNotes"
        Me.Button_ReleaseNotes.Size = New System.Drawing.Size(109, 25)
        Me.Button_ReleaseNotes.TabIndex = 5
        Me.Button_ReleaseNotes.Text = "Release Notes..."
        Me.Button_ReleaseNotes.UseVisualStyleBackColor = True
        '
        'RichTextBox_CopyRight
        '
        Me.RichTextBox_CopyRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox_CopyRight.BackColor = System.Drawing.SystemColors.Control
        Me.RichTextBox_CopyRight.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox_CopyRight.Location = New System.Drawing.Point(14, 145)
        Me.RichTextBox_CopyRight.Name = "RichTextBox_CopyRight"
        Me.RichTextBox_CopyRight.ReadOnly = True
        Me.RichTextBox_CopyRight.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBox_CopyRight.Size = New System.Drawing.Size(479, 35)
        Me.RichTextBox_CopyRight.TabIndex = 6
        Me.RichTextBox_CopyRight.TabStop = False
        Me.RichTextBox_CopyRight.Text = "Copyright"
        '
        'RichTextBox_Connect
        '
        Me.RichTextBox_Connect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox_Connect.BackColor = System.Drawing.SystemColors.Control
        Me.RichTextBox_Connect.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox_Connect.Location = New System.Drawing.Point(14, 193)
        Me.RichTextBox_Connect.Name = "RichTextBox_Connect"
        Me.RichTextBox_Connect.ReadOnly = True
        Me.RichTextBox_Connect.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBox_Connect.Size = New System.Drawing.Size(479, 34)
        Me.RichTextBox_Connect.TabIndex = 7
        Me.RichTextBox_Connect.TabStop = False
        Me.RichTextBox_Connect.Text = "Connect"
        '
        'RichTextBox_AppName
        '
        Me.RichTextBox_AppName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox_AppName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox_AppName.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RichTextBox_AppName.Location = New System.Drawing.Point(14, 118)
        Me.RichTextBox_AppName.Multiline = False
        Me.RichTextBox_AppName.Name = "RichTextBox_AppName"
        Me.RichTextBox_AppName.ReadOnly = True
        Me.RichTextBox_AppName.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBox_AppName.Size = New System.Drawing.Size(479, 25)
        Me.RichTextBox_AppName.TabIndex = 8
        Me.RichTextBox_AppName.TabStop = False
        Me.RichTextBox_AppName.Text = "IxraRix Utilities"
        Me.RichTextBox_AppName.WordWrap = False
        '
        'AboutElleNixDialogBox
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button_OK
        Me.ClientSize = New System.Drawing.Size(507, 270)
        Me.Controls.Add(Me.RichTextBox_AppName)
        Me.Controls.Add(Me.RichTextBox_Connect)
        Me.Controls.Add(Me.RichTextBox_CopyRight)
        Me.Controls.Add(Me.Button_ReleaseNotes)
        Me.Controls.Add(Me.Button_Connect)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Button_OK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutElleNixDialogBox"
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About IxraRix Utilities"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Button_Connect As System.Windows.Forms.Button
    Friend WithEvents Button_ReleaseNotes As System.Windows.Forms.Button
    Friend WithEvents RichTextBox_CopyRight As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox_Connect As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents RichTextBox_AppName As System.Windows.Forms.RichTextBox
End Class
