<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_AppSettings0
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.GroupBox_LanguageSettings = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.Label_SelectLanguage = New System.Windows.Forms.Label
        Me.ComboBox_Languages = New System.Windows.Forms.ComboBox
        Me.CheckBox_SetLanguageBySWx = New System.Windows.Forms.CheckBox
        Me.CheckBox_RecreatCommandmanagerTabOnEachStart = New System.Windows.Forms.CheckBox
        Me.CheckBox_RecreatCommandmanagerTabOnNextStart = New System.Windows.Forms.CheckBox
        Me.Label_DecimalPointCharacter = New System.Windows.Forms.Label
        Me.ComboBox_DecimalPointChar = New System.Windows.Forms.ComboBox
        Me.GroupBox_Logging = New System.Windows.Forms.GroupBox
        Me.CheckBox_AppendToLogFile = New System.Windows.Forms.CheckBox
        Me.CheckBox_DoLogging = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.GroupBox_LanguageSettings.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox_Logging.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox_LanguageSettings
        '
        Me.GroupBox_LanguageSettings.AutoSize = True
        Me.GroupBox_LanguageSettings.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox_LanguageSettings.Controls.Add(Me.CheckBox_SetLanguageBySWx)
        Me.GroupBox_LanguageSettings.Location = New System.Drawing.Point(10, 5)
        Me.GroupBox_LanguageSettings.Name = "GroupBox_LanguageSettings"
        Me.GroupBox_LanguageSettings.Size = New System.Drawing.Size(244, 94)
        Me.GroupBox_LanguageSettings.TabIndex = 0
        Me.GroupBox_LanguageSettings.TabStop = False
        Me.GroupBox_LanguageSettings.Text = "Language settings"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.Controls.Add(Me.Label_SelectLanguage, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ComboBox_Languages, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(14, 42)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(200, 33)
        Me.TableLayoutPanel2.TabIndex = 3
        '
        'Label_SelectLanguage
        '
        Me.Label_SelectLanguage.AutoSize = True
        Me.Label_SelectLanguage.Location = New System.Drawing.Point(3, 0)
        Me.Label_SelectLanguage.Name = "Label_SelectLanguage"
        Me.Label_SelectLanguage.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label_SelectLanguage.Size = New System.Drawing.Size(87, 18)
        Me.Label_SelectLanguage.TabIndex = 1
        Me.Label_SelectLanguage.Text = "Select language:"
        '
        'ComboBox_Languages
        '
        Me.ComboBox_Languages.DropDownHeight = 150
        Me.ComboBox_Languages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Languages.DropDownWidth = 120
        Me.ComboBox_Languages.FormattingEnabled = True
        Me.ComboBox_Languages.IntegralHeight = False
        Me.ComboBox_Languages.Location = New System.Drawing.Point(96, 3)
        Me.ComboBox_Languages.MaxLength = 150
        Me.ComboBox_Languages.Name = "ComboBox_Languages"
        Me.ComboBox_Languages.Size = New System.Drawing.Size(98, 21)
        Me.ComboBox_Languages.Sorted = True
        Me.ComboBox_Languages.TabIndex = 2
        '
        'CheckBox_SetLanguageBySWx
        '
        Me.CheckBox_SetLanguageBySWx.AutoSize = True
        Me.CheckBox_SetLanguageBySWx.Location = New System.Drawing.Point(14, 19)
        Me.CheckBox_SetLanguageBySWx.Name = "CheckBox_SetLanguageBySWx"
        Me.CheckBox_SetLanguageBySWx.Size = New System.Drawing.Size(160, 17)
        Me.CheckBox_SetLanguageBySWx.TabIndex = 0
        Me.CheckBox_SetLanguageBySWx.Text = "Set language by SolidWorks"
        Me.CheckBox_SetLanguageBySWx.UseVisualStyleBackColor = True
        '
        'CheckBox_RecreatCommandmanagerTabOnEachStart
        '
        Me.CheckBox_RecreatCommandmanagerTabOnEachStart.AutoSize = True
        Me.CheckBox_RecreatCommandmanagerTabOnEachStart.Location = New System.Drawing.Point(10, 112)
        Me.CheckBox_RecreatCommandmanagerTabOnEachStart.Name = "CheckBox_RecreatCommandmanagerTabOnEachStart"
        Me.CheckBox_RecreatCommandmanagerTabOnEachStart.Size = New System.Drawing.Size(264, 17)
        Me.CheckBox_RecreatCommandmanagerTabOnEachStart.TabIndex = 1
        Me.CheckBox_RecreatCommandmanagerTabOnEachStart.Text = "Recreat Commandmanager tab on each SWx start"
        Me.CheckBox_RecreatCommandmanagerTabOnEachStart.UseVisualStyleBackColor = True
        '
        'CheckBox_RecreatCommandmanagerTabOnNextStart
        '
        Me.CheckBox_RecreatCommandmanagerTabOnNextStart.AutoSize = True
        Me.CheckBox_RecreatCommandmanagerTabOnNextStart.Location = New System.Drawing.Point(10, 135)
        Me.CheckBox_RecreatCommandmanagerTabOnNextStart.Name = "CheckBox_RecreatCommandmanagerTabOnNextStart"
        Me.CheckBox_RecreatCommandmanagerTabOnNextStart.Size = New System.Drawing.Size(279, 17)
        Me.CheckBox_RecreatCommandmanagerTabOnNextStart.TabIndex = 2
        Me.CheckBox_RecreatCommandmanagerTabOnNextStart.Text = "Recreat Commandmanager tab just on next SWx start"
        Me.CheckBox_RecreatCommandmanagerTabOnNextStart.UseVisualStyleBackColor = True
        '
        'Label_DecimalPointCharacter
        '
        Me.Label_DecimalPointCharacter.AutoSize = True
        Me.Label_DecimalPointCharacter.Location = New System.Drawing.Point(3, 0)
        Me.Label_DecimalPointCharacter.Name = "Label_DecimalPointCharacter"
        Me.Label_DecimalPointCharacter.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label_DecimalPointCharacter.Size = New System.Drawing.Size(122, 18)
        Me.Label_DecimalPointCharacter.TabIndex = 3
        Me.Label_DecimalPointCharacter.Text = "Decimal point character:"
        '
        'ComboBox_DecimalPointChar
        '
        Me.ComboBox_DecimalPointChar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_DecimalPointChar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ComboBox_DecimalPointChar.FormattingEnabled = True
        Me.ComboBox_DecimalPointChar.Items.AddRange(New Object() {".", ","})
        Me.ComboBox_DecimalPointChar.Location = New System.Drawing.Point(131, 3)
        Me.ComboBox_DecimalPointChar.Name = "ComboBox_DecimalPointChar"
        Me.ComboBox_DecimalPointChar.Size = New System.Drawing.Size(36, 21)
        Me.ComboBox_DecimalPointChar.TabIndex = 4
        '
        'GroupBox_Logging
        '
        Me.GroupBox_Logging.AutoSize = True
        Me.GroupBox_Logging.Controls.Add(Me.CheckBox_AppendToLogFile)
        Me.GroupBox_Logging.Controls.Add(Me.CheckBox_DoLogging)
        Me.GroupBox_Logging.Location = New System.Drawing.Point(10, 210)
        Me.GroupBox_Logging.Name = "GroupBox_Logging"
        Me.GroupBox_Logging.Size = New System.Drawing.Size(244, 78)
        Me.GroupBox_Logging.TabIndex = 5
        Me.GroupBox_Logging.TabStop = False
        Me.GroupBox_Logging.Text = "Logging options"
        '
        'CheckBox_AppendToLogFile
        '
        Me.CheckBox_AppendToLogFile.AutoSize = True
        Me.CheckBox_AppendToLogFile.Location = New System.Drawing.Point(14, 42)
        Me.CheckBox_AppendToLogFile.Name = "CheckBox_AppendToLogFile"
        Me.CheckBox_AppendToLogFile.Size = New System.Drawing.Size(149, 17)
        Me.CheckBox_AppendToLogFile.TabIndex = 1
        Me.CheckBox_AppendToLogFile.Text = "Append to existing .log file"
        Me.CheckBox_AppendToLogFile.UseVisualStyleBackColor = True
        '
        'CheckBox_DoLogging
        '
        Me.CheckBox_DoLogging.AutoSize = True
        Me.CheckBox_DoLogging.Location = New System.Drawing.Point(14, 19)
        Me.CheckBox_DoLogging.Name = "CheckBox_DoLogging"
        Me.CheckBox_DoLogging.Size = New System.Drawing.Size(210, 17)
        Me.CheckBox_DoLogging.TabIndex = 0
        Me.CheckBox_DoLogging.Text = "Do logging to ElleNix.log file"
        Me.CheckBox_DoLogging.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ComboBox_DecimalPointChar, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label_DecimalPointCharacter, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(4, 170)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(287, 28)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'UC_AppSettings0
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.GroupBox_Logging)
        Me.Controls.Add(Me.CheckBox_RecreatCommandmanagerTabOnNextStart)
        Me.Controls.Add(Me.CheckBox_RecreatCommandmanagerTabOnEachStart)
        Me.Controls.Add(Me.GroupBox_LanguageSettings)
        Me.Name = "UC_AppSettings0"
        Me.Size = New System.Drawing.Size(488, 392)
        Me.GroupBox_LanguageSettings.ResumeLayout(False)
        Me.GroupBox_LanguageSettings.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.GroupBox_Logging.ResumeLayout(False)
        Me.GroupBox_Logging.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox_LanguageSettings As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox_Languages As System.Windows.Forms.ComboBox
    Friend WithEvents Label_SelectLanguage As System.Windows.Forms.Label
    Friend WithEvents CheckBox_SetLanguageBySWx As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_RecreatCommandmanagerTabOnEachStart As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_RecreatCommandmanagerTabOnNextStart As System.Windows.Forms.CheckBox
    Friend WithEvents Label_DecimalPointCharacter As System.Windows.Forms.Label
    Friend WithEvents ComboBox_DecimalPointChar As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox_Logging As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox_AppendToLogFile As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_DoLogging As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel

End Class
