<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_AppSettings1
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
        Me.CheckBox_WithParameters = New System.Windows.Forms.CheckBox()
        Me.GroupBox_Dimensions = New System.Windows.Forms.GroupBox()
        Me.NumericUpDown_SizeZ = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NumericUpDown_SizeY = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NumericUpDown_SizeX = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox_Dimensions.SuspendLayout()
        CType(Me.NumericUpDown_SizeZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_SizeY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_SizeX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CheckBox_WithParameters
        '
        Me.CheckBox_WithParameters.AutoSize = True
        Me.CheckBox_WithParameters.Location = New System.Drawing.Point(10, 18)
        Me.CheckBox_WithParameters.Name = "CheckBox_WithParameters"
        Me.CheckBox_WithParameters.Size = New System.Drawing.Size(161, 17)
        Me.CheckBox_WithParameters.TabIndex = 0
        Me.CheckBox_WithParameters.Text = "Create cube with parameters"
        Me.CheckBox_WithParameters.UseVisualStyleBackColor = True
        '
        'GroupBox_Dimensions
        '
        Me.GroupBox_Dimensions.Controls.Add(Me.NumericUpDown_SizeZ)
        Me.GroupBox_Dimensions.Controls.Add(Me.Label3)
        Me.GroupBox_Dimensions.Controls.Add(Me.NumericUpDown_SizeY)
        Me.GroupBox_Dimensions.Controls.Add(Me.Label2)
        Me.GroupBox_Dimensions.Controls.Add(Me.NumericUpDown_SizeX)
        Me.GroupBox_Dimensions.Controls.Add(Me.Label1)
        Me.GroupBox_Dimensions.Location = New System.Drawing.Point(10, 52)
        Me.GroupBox_Dimensions.Name = "GroupBox_Dimensions"
        Me.GroupBox_Dimensions.Size = New System.Drawing.Size(178, 109)
        Me.GroupBox_Dimensions.TabIndex = 1
        Me.GroupBox_Dimensions.TabStop = False
        Me.GroupBox_Dimensions.Text = "Cube dimensions"
        '
        'NumericUpDown_SizeZ
        '
        Me.NumericUpDown_SizeZ.DecimalPlaces = 3
        Me.NumericUpDown_SizeZ.Location = New System.Drawing.Point(44, 75)
        Me.NumericUpDown_SizeZ.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NumericUpDown_SizeZ.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.NumericUpDown_SizeZ.Name = "NumericUpDown_SizeZ"
        Me.NumericUpDown_SizeZ.Size = New System.Drawing.Size(108, 20)
        Me.NumericUpDown_SizeZ.TabIndex = 5
        Me.NumericUpDown_SizeZ.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(21, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Z:"
        '
        'NumericUpDown_SizeY
        '
        Me.NumericUpDown_SizeY.DecimalPlaces = 3
        Me.NumericUpDown_SizeY.Location = New System.Drawing.Point(44, 49)
        Me.NumericUpDown_SizeY.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NumericUpDown_SizeY.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.NumericUpDown_SizeY.Name = "NumericUpDown_SizeY"
        Me.NumericUpDown_SizeY.Size = New System.Drawing.Size(108, 20)
        Me.NumericUpDown_SizeY.TabIndex = 3
        Me.NumericUpDown_SizeY.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Y:"
        '
        'NumericUpDown_SizeX
        '
        Me.NumericUpDown_SizeX.DecimalPlaces = 3
        Me.NumericUpDown_SizeX.Location = New System.Drawing.Point(44, 23)
        Me.NumericUpDown_SizeX.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NumericUpDown_SizeX.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.NumericUpDown_SizeX.Name = "NumericUpDown_SizeX"
        Me.NumericUpDown_SizeX.Size = New System.Drawing.Size(108, 20)
        Me.NumericUpDown_SizeX.TabIndex = 1
        Me.NumericUpDown_SizeX.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "X:"
        '
        'UC_AppSettings1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox_Dimensions)
        Me.Controls.Add(Me.CheckBox_WithParameters)
        Me.Name = "UC_AppSettings1"
        Me.Size = New System.Drawing.Size(393, 354)
        Me.GroupBox_Dimensions.ResumeLayout(False)
        Me.GroupBox_Dimensions.PerformLayout()
        CType(Me.NumericUpDown_SizeZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_SizeY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_SizeX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CheckBox_WithParameters As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox_Dimensions As System.Windows.Forms.GroupBox
    Friend WithEvents NumericUpDown_SizeX As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_SizeZ As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_SizeY As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
