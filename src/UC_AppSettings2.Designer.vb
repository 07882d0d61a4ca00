<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_AppSettings2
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
        Me.GroupBox_SetColor = New System.Windows.Forms.GroupBox()
        Me.Panel_ColorPreview = New System.Windows.Forms.Panel()
        Me.Button_Reset = New System.Windows.Forms.Button()
        Me.NumericUpDown_Blue = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown_Green = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown_Red = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox_CustomColors = New System.Windows.Forms.GroupBox()
        Me.Button_SaveCurrentColor = New System.Windows.Forms.Button()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox_SetColor.SuspendLayout()
        CType(Me.NumericUpDown_Blue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Green, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Red, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_CustomColors.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox_SetColor
        '
        Me.GroupBox_SetColor.Controls.Add(Me.Panel_ColorPreview)
        Me.GroupBox_SetColor.Controls.Add(Me.Button_Reset)
        Me.GroupBox_SetColor.Controls.Add(Me.NumericUpDown_Blue)
        Me.GroupBox_SetColor.Controls.Add(Me.NumericUpDown_Green)
        Me.GroupBox_SetColor.Controls.Add(Me.NumericUpDown_Red)
        Me.GroupBox_SetColor.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox_SetColor.Name = "GroupBox_SetColor"
        Me.GroupBox_SetColor.Size = New System.Drawing.Size(330, 105)
        Me.GroupBox_SetColor.TabIndex = 0
        Me.GroupBox_SetColor.TabStop = False
        Me.GroupBox_SetColor.Text = "Set default color"
        '
        'Panel_ColorPreview
        '
        Me.Panel_ColorPreview.BackColor = System.Drawing.Color.Silver
        Me.Panel_ColorPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_ColorPreview.Location = New System.Drawing.Point(235, 20)
        Me.Panel_ColorPreview.Name = "Panel_ColorPreview"
        Me.Panel_ColorPreview.Size = New System.Drawing.Size(80, 68)
        Me.Panel_ColorPreview.TabIndex = 4
        '
        'Button_Reset
        '
        Me.Button_Reset.Location = New System.Drawing.Point(15, 65)
        Me.Button_Reset.Name = "Button_Reset"
        Me.Button_Reset.Size = New System.Drawing.Size(75, 23)
        Me.Button_Reset.TabIndex = 3
        Me.Button_Reset.Text = "Reset"
        Me.Button_Reset.UseVisualStyleBackColor = True
        '
        'NumericUpDown_Blue
        '
        Me.NumericUpDown_Blue.Location = New System.Drawing.Point(155, 28)
        Me.NumericUpDown_Blue.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDown_Blue.Name = "NumericUpDown_Blue"
        Me.NumericUpDown_Blue.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDown_Blue.TabIndex = 2
        Me.NumericUpDown_Blue.Value = New Decimal(New Integer() {192, 0, 0, 0})
        '
        'NumericUpDown_Green
        '
        Me.NumericUpDown_Green.Location = New System.Drawing.Point(85, 28)
        Me.NumericUpDown_Green.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDown_Green.Name = "NumericUpDown_Green"
        Me.NumericUpDown_Green.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDown_Green.TabIndex = 1
        Me.NumericUpDown_Green.Value = New Decimal(New Integer() {192, 0, 0, 0})
        '
        'NumericUpDown_Red
        '
        Me.NumericUpDown_Red.Location = New System.Drawing.Point(15, 28)
        Me.NumericUpDown_Red.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDown_Red.Name = "NumericUpDown_Red"
        Me.NumericUpDown_Red.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDown_Red.TabIndex = 0
        Me.NumericUpDown_Red.Value = New Decimal(New Integer() {192, 0, 0, 0})
        '
        'GroupBox_CustomColors
        '
        Me.GroupBox_CustomColors.Controls.Add(Me.Button_SaveCurrentColor)
        Me.GroupBox_CustomColors.Controls.Add(Me.Panel16)
        Me.GroupBox_CustomColors.Controls.Add(Me.Panel15)
        Me.GroupBox_CustomColors.Controls.Add(Me.Panel14)
        Me.GroupBox_CustomColors.Controls.Add(Me.Panel13)
        Me.GroupBox_CustomColors.Controls.Add(Me.Panel12)
        Me.GroupBox_CustomColors.Controls.Add(Me.Panel11)
        Me.GroupBox_CustomColors.Controls.Add(Me.Panel10)
        Me.GroupBox_CustomColors.Controls.Add(Me.Panel9)
        Me.GroupBox_CustomColors.Controls.Add(Me.Panel8)
        Me.GroupBox_CustomColors.Controls.Add(Me.Panel7)
        Me.GroupBox_CustomColors.Controls.Add(Me.Panel6)
        Me.GroupBox_CustomColors.Controls.Add(Me.Panel5)
        Me.GroupBox_CustomColors.Controls.Add(Me.Panel4)
        Me.GroupBox_CustomColors.Controls.Add(Me.Panel3)
        Me.GroupBox_CustomColors.Controls.Add(Me.Panel2)
        Me.GroupBox_CustomColors.Controls.Add(Me.Panel1)
        Me.GroupBox_CustomColors.Location = New System.Drawing.Point(10, 125)
        Me.GroupBox_CustomColors.Name = "GroupBox_CustomColors"
        Me.GroupBox_CustomColors.Size = New System.Drawing.Size(330, 140)
        Me.GroupBox_CustomColors.TabIndex = 1
        Me.GroupBox_CustomColors.TabStop = False
        Me.GroupBox_CustomColors.Text = "Custom colors"
        '
        'Button_SaveCurrentColor
        '
        Me.Button_SaveCurrentColor.Location = New System.Drawing.Point(15, 103)
        Me.Button_SaveCurrentColor.Name = "Button_SaveCurrentColor"
        Me.Button_SaveCurrentColor.Size = New System.Drawing.Size(300, 23)
        Me.Button_SaveCurrentColor.TabIndex = 16
        Me.Button_SaveCurrentColor.Text = "Save current default color to custom colors"
        Me.Button_SaveCurrentColor.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(15, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(30, 30)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Location = New System.Drawing.Point(53, 25)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(30, 30)
        Me.Panel2.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Location = New System.Drawing.Point(91, 25)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(30, 30)
        Me.Panel3.TabIndex = 2
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Location = New System.Drawing.Point(129, 25)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(30, 30)
        Me.Panel4.TabIndex = 3
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Location = New System.Drawing.Point(167, 25)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(30, 30)
        Me.Panel5.TabIndex = 4
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Location = New System.Drawing.Point(205, 25)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(30, 30)
        Me.Panel6.TabIndex = 5
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.White
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Location = New System.Drawing.Point(243, 25)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(30, 30)
        Me.Panel7.TabIndex = 6
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.White
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Location = New System.Drawing.Point(281, 25)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(30, 30)
        Me.Panel8.TabIndex = 7
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.White
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Location = New System.Drawing.Point(15, 63)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(30, 30)
        Me.Panel9.TabIndex = 8
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.White
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Location = New System.Drawing.Point(53, 63)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(30, 30)
        Me.Panel10.TabIndex = 9
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.White
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.Location = New System.Drawing.Point(91, 63)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(30, 30)
        Me.Panel11.TabIndex = 10
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.White
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel12.Location = New System.Drawing.Point(129, 63)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(30, 30)
        Me.Panel12.TabIndex = 11
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.White
        Me.Panel13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel13.Location = New System.Drawing.Point(167, 63)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(30, 30)
        Me.Panel13.TabIndex = 12
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.Color.White
        Me.Panel14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel14.Location = New System.Drawing.Point(205, 63)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(30, 30)
        Me.Panel14.TabIndex = 13
        '
        'Panel15
        '
        Me.Panel15.BackColor = System.Drawing.Color.White
        Me.Panel15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel15.Location = New System.Drawing.Point(243, 63)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(30, 30)
        Me.Panel15.TabIndex = 14
        '
        'Panel16
        '
        Me.Panel16.BackColor = System.Drawing.Color.White
        Me.Panel16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel16.Location = New System.Drawing.Point(281, 63)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(30, 30)
        Me.Panel16.TabIndex = 15
        '
        'UC_AppSettings2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox_CustomColors)
        Me.Controls.Add(Me.GroupBox_SetColor)
        Me.Name = "UC_AppSettings2"
        Me.Size = New System.Drawing.Size(620, 500)
        Me.GroupBox_SetColor.ResumeLayout(False)
        CType(Me.NumericUpDown_Blue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Green, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Red, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_CustomColors.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox_SetColor As System.Windows.Forms.GroupBox
    Friend WithEvents NumericUpDown_Red As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_Green As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_Blue As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button_Reset As System.Windows.Forms.Button
    Friend WithEvents Panel_ColorPreview As System.Windows.Forms.Panel
    Friend WithEvents GroupBox_CustomColors As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Button_SaveCurrentColor As System.Windows.Forms.Button

End Class
