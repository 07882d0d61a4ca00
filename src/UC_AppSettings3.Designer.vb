<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_AppSettings3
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
        Me.GroupBox_DefaultOptions = New System.Windows.Forms.GroupBox()
        Me.GroupBox_Dimensions = New System.Windows.Forms.GroupBox()
        Me.ComboBox_DimensionStepInterpretation = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label_RoundStepValue = New System.Windows.Forms.Label()
        Me.NumericUpDown_RoundStepValue = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox_RoundDimensionsUp = New System.Windows.Forms.CheckBox()
        Me.Label_DimensionStepInterpretation = New System.Windows.Forms.Label()
        Me.ComboBox_GeneratedGeometry = New System.Windows.Forms.ComboBox()
        Me.ComboBox_InputGeometry = New System.Windows.Forms.ComboBox()
        Me.CheckBox_AlwaysAtEnd = New System.Windows.Forms.CheckBox()
        Me.Label_GeneratedGeometry = New System.Windows.Forms.Label()
        Me.ComboBox_BoundingShape = New System.Windows.Forms.ComboBox()
        Me.Label_BoundaryShapeType = New System.Windows.Forms.Label()
        Me.Label_InputGeometry = New System.Windows.Forms.Label()
        Me.ComboBox_CylinderAxis = New System.Windows.Forms.ComboBox()
        Me.Label_CylinderVector = New System.Windows.Forms.Label()
        Me.GroupBox_Extensions = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NumericUpDown_Extension_Xplus = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NumericUpDown_Extension_Yplus = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown_Extension_Zplus = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown_Extension_Xminus = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown_Extension_Yminus = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown_Extension_Zminus = New System.Windows.Forms.NumericUpDown()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label_Radius = New System.Windows.Forms.Label()
        Me.NumericUpDown_Extension_Radius = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox_UseExtensions = New System.Windows.Forms.CheckBox()
        Me.CheckBox_HideGeometry = New System.Windows.Forms.CheckBox()
        Me.GroupBox_SWxPrpMngr = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox_PrpMngrBoundingStringValue_Cylinder = New System.Windows.Forms.TextBox()
        Me.Label_PrpMngrXName_Box = New System.Windows.Forms.Label()
        Me.TextBox_PrpMngrBoundingStringName_Cylinder = New System.Windows.Forms.TextBox()
        Me.Label_PrpMngrBoundingStringValue_Cylinder = New System.Windows.Forms.Label()
        Me.TextBox_PrpMngrBoundingStringValue_Box = New System.Windows.Forms.TextBox()
        Me.Label_PrpMngrYName_Box = New System.Windows.Forms.Label()
        Me.TextBox_PrpMngrBoundingStringName_Box = New System.Windows.Forms.TextBox()
        Me.Label_PrpMngrZName_Box = New System.Windows.Forms.Label()
        Me.TextBox_PrpMngrHighName_Cylinder = New System.Windows.Forms.TextBox()
        Me.Label_PrpMngrBoundingStringName_Cylinder = New System.Windows.Forms.Label()
        Me.TextBox_PrpMngrDiameterName_Cylinder = New System.Windows.Forms.TextBox()
        Me.Label_PrpMngrDiameterName_Cylinder = New System.Windows.Forms.Label()
        Me.TextBox_PrpMngrZName_Box = New System.Windows.Forms.TextBox()
        Me.Label_PrpMngrHighName_Cylinder = New System.Windows.Forms.Label()
        Me.Label_PrpMngrBoundingStringValue_Box = New System.Windows.Forms.Label()
        Me.TextBox_PrpMngrYName_Box = New System.Windows.Forms.TextBox()
        Me.Label_PrpMngrBoundingStringName_Box = New System.Windows.Forms.Label()
        Me.TextBox_PrpMngrXName_Box = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label_PrpMngrDigitsNumber = New System.Windows.Forms.Label()
        Me.NumericUpDown_PrpMngrDigitsNumber = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox_DefaultOptions.SuspendLayout()
        Me.GroupBox_Dimensions.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.NumericUpDown_RoundStepValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_Extensions.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.NumericUpDown_Extension_Xplus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Extension_Yplus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Extension_Zplus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Extension_Xminus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Extension_Yminus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Extension_Zminus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.NumericUpDown_Extension_Radius, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_SWxPrpMngr.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.NumericUpDown_PrpMngrDigitsNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox_DefaultOptions
        '
        Me.GroupBox_DefaultOptions.Controls.Add(Me.GroupBox_Dimensions)
        Me.GroupBox_DefaultOptions.Controls.Add(Me.ComboBox_GeneratedGeometry)
        Me.GroupBox_DefaultOptions.Controls.Add(Me.ComboBox_InputGeometry)
        Me.GroupBox_DefaultOptions.Controls.Add(Me.CheckBox_AlwaysAtEnd)
        Me.GroupBox_DefaultOptions.Controls.Add(Me.Label_GeneratedGeometry)
        Me.GroupBox_DefaultOptions.Controls.Add(Me.ComboBox_BoundingShape)
        Me.GroupBox_DefaultOptions.Controls.Add(Me.Label_BoundaryShapeType)
        Me.GroupBox_DefaultOptions.Controls.Add(Me.Label_InputGeometry)
        Me.GroupBox_DefaultOptions.Controls.Add(Me.ComboBox_CylinderAxis)
        Me.GroupBox_DefaultOptions.Controls.Add(Me.Label_CylinderVector)
        Me.GroupBox_DefaultOptions.Controls.Add(Me.GroupBox_Extensions)
        Me.GroupBox_DefaultOptions.Controls.Add(Me.CheckBox_UseExtensions)
        Me.GroupBox_DefaultOptions.Controls.Add(Me.CheckBox_HideGeometry)
        Me.GroupBox_DefaultOptions.Location = New System.Drawing.Point(10, 5)
        Me.GroupBox_DefaultOptions.Name = "GroupBox_DefaultOptions"
        Me.GroupBox_DefaultOptions.Size = New System.Drawing.Size(276, 490)
        Me.GroupBox_DefaultOptions.TabIndex = 0
        Me.GroupBox_DefaultOptions.TabStop = False
        Me.GroupBox_DefaultOptions.Text = "Default Options"
        '
        'GroupBox_Dimensions
        '
        Me.GroupBox_Dimensions.Controls.Add(Me.ComboBox_DimensionStepInterpretation)
        Me.GroupBox_Dimensions.Controls.Add(Me.TableLayoutPanel4)
        Me.GroupBox_Dimensions.Controls.Add(Me.CheckBox_RoundDimensionsUp)
        Me.GroupBox_Dimensions.Controls.Add(Me.Label_DimensionStepInterpretation)
        Me.GroupBox_Dimensions.Location = New System.Drawing.Point(12, 310)
        Me.GroupBox_Dimensions.Name = "GroupBox_Dimensions"
        Me.GroupBox_Dimensions.Size = New System.Drawing.Size(253, 106)
        Me.GroupBox_Dimensions.TabIndex = 10
        Me.GroupBox_Dimensions.TabStop = False
        Me.GroupBox_Dimensions.Text = "Dimensions"
        '
        'ComboBox_DimensionStepInterpretation
        '
        Me.ComboBox_DimensionStepInterpretation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_DimensionStepInterpretation.FormattingEnabled = True
        Me.ComboBox_DimensionStepInterpretation.Location = New System.Drawing.Point(25, 79)
        Me.ComboBox_DimensionStepInterpretation.Name = "ComboBox_DimensionStepInterpretation"
        Me.ComboBox_DimensionStepInterpretation.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox_DimensionStepInterpretation.TabIndex = 1
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.AutoSize = True
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.Controls.Add(Me.Label_RoundStepValue, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.NumericUpDown_RoundStepValue, 1, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(9, 34)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(161, 26)
        Me.TableLayoutPanel4.TabIndex = 2
        '
        'Label_RoundStepValue
        '
        Me.Label_RoundStepValue.AutoSize = True
        Me.Label_RoundStepValue.Location = New System.Drawing.Point(3, 0)
        Me.Label_RoundStepValue.Name = "Label_RoundStepValue"
        Me.Label_RoundStepValue.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label_RoundStepValue.Size = New System.Drawing.Size(79, 18)
        Me.Label_RoundStepValue.TabIndex = 0
        Me.Label_RoundStepValue.Text = "Rounding step:"
        '
        'NumericUpDown_RoundStepValue
        '
        Me.NumericUpDown_RoundStepValue.DecimalPlaces = 2
        Me.NumericUpDown_RoundStepValue.Location = New System.Drawing.Point(88, 3)
        Me.NumericUpDown_RoundStepValue.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.NumericUpDown_RoundStepValue.Name = "NumericUpDown_RoundStepValue"
        Me.NumericUpDown_RoundStepValue.Size = New System.Drawing.Size(70, 20)
        Me.NumericUpDown_RoundStepValue.TabIndex = 1
        Me.NumericUpDown_RoundStepValue.Value = New Decimal(New Integer() {1, 0, 0, 196608})
        '
        'CheckBox_RoundDimensionsUp
        '
        Me.CheckBox_RoundDimensionsUp.AutoSize = True
        Me.CheckBox_RoundDimensionsUp.Location = New System.Drawing.Point(15, 16)
        Me.CheckBox_RoundDimensionsUp.Name = "CheckBox_RoundDimensionsUp"
        Me.CheckBox_RoundDimensionsUp.Size = New System.Drawing.Size(128, 17)
        Me.CheckBox_RoundDimensionsUp.TabIndex = 1
        Me.CheckBox_RoundDimensionsUp.Text = "Round dimensions up"
        Me.CheckBox_RoundDimensionsUp.UseVisualStyleBackColor = True
        '
        'Label_DimensionStepInterpretation
        '
        Me.Label_DimensionStepInterpretation.AutoSize = True
        Me.Label_DimensionStepInterpretation.Location = New System.Drawing.Point(12, 63)
        Me.Label_DimensionStepInterpretation.Name = "Label_DimensionStepInterpretation"
        Me.Label_DimensionStepInterpretation.Size = New System.Drawing.Size(146, 13)
        Me.Label_DimensionStepInterpretation.TabIndex = 0
        Me.Label_DimensionStepInterpretation.Text = "Dimension step interpretation:"
        '
        'ComboBox_GeneratedGeometry
        '
        Me.ComboBox_GeneratedGeometry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_GeneratedGeometry.FormattingEnabled = True
        Me.ComboBox_GeneratedGeometry.Location = New System.Drawing.Point(26, 113)
        Me.ComboBox_GeneratedGeometry.Name = "ComboBox_GeneratedGeometry"
        Me.ComboBox_GeneratedGeometry.Size = New System.Drawing.Size(164, 21)
        Me.ComboBox_GeneratedGeometry.TabIndex = 5
        '
        'ComboBox_InputGeometry
        '
        Me.ComboBox_InputGeometry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_InputGeometry.FormattingEnabled = True
        Me.ComboBox_InputGeometry.Location = New System.Drawing.Point(26, 72)
        Me.ComboBox_InputGeometry.Name = "ComboBox_InputGeometry"
        Me.ComboBox_InputGeometry.Size = New System.Drawing.Size(164, 21)
        Me.ComboBox_InputGeometry.TabIndex = 2
        '
        'CheckBox_AlwaysAtEnd
        '
        Me.CheckBox_AlwaysAtEnd.AutoSize = True
        Me.CheckBox_AlwaysAtEnd.Location = New System.Drawing.Point(16, 467)
        Me.CheckBox_AlwaysAtEnd.Name = "CheckBox_AlwaysAtEnd"
        Me.CheckBox_AlwaysAtEnd.Size = New System.Drawing.Size(133, 17)
        Me.CheckBox_AlwaysAtEnd.TabIndex = 4
        Me.CheckBox_AlwaysAtEnd.Text = "Stay always at the end"
        Me.CheckBox_AlwaysAtEnd.UseVisualStyleBackColor = True
        '
        'Label_GeneratedGeometry
        '
        Me.Label_GeneratedGeometry.AutoSize = True
        Me.Label_GeneratedGeometry.Location = New System.Drawing.Point(13, 96)
        Me.Label_GeneratedGeometry.Name = "Label_GeneratedGeometry"
        Me.Label_GeneratedGeometry.Size = New System.Drawing.Size(129, 13)
        Me.Label_GeneratedGeometry.TabIndex = 4
        Me.Label_GeneratedGeometry.Text = "Type of Output Geometry:"
        '
        'ComboBox_BoundingShape
        '
        Me.ComboBox_BoundingShape.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_BoundingShape.FormattingEnabled = True
        Me.ComboBox_BoundingShape.Location = New System.Drawing.Point(26, 32)
        Me.ComboBox_BoundingShape.Name = "ComboBox_BoundingShape"
        Me.ComboBox_BoundingShape.Size = New System.Drawing.Size(164, 21)
        Me.ComboBox_BoundingShape.TabIndex = 1
        '
        'Label_BoundaryShapeType
        '
        Me.Label_BoundaryShapeType.AutoSize = True
        Me.Label_BoundaryShapeType.Location = New System.Drawing.Point(13, 16)
        Me.Label_BoundaryShapeType.Name = "Label_BoundaryShapeType"
        Me.Label_BoundaryShapeType.Size = New System.Drawing.Size(89, 13)
        Me.Label_BoundaryShapeType.TabIndex = 0
        Me.Label_BoundaryShapeType.Text = "Boundary Shape:"
        '
        'Label_InputGeometry
        '
        Me.Label_InputGeometry.AutoSize = True
        Me.Label_InputGeometry.Location = New System.Drawing.Point(13, 56)
        Me.Label_InputGeometry.Name = "Label_InputGeometry"
        Me.Label_InputGeometry.Size = New System.Drawing.Size(82, 13)
        Me.Label_InputGeometry.TabIndex = 3
        Me.Label_InputGeometry.Text = "Input Geometry:"
        '
        'ComboBox_CylinderAxis
        '
        Me.ComboBox_CylinderAxis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_CylinderAxis.FormattingEnabled = True
        Me.ComboBox_CylinderAxis.Location = New System.Drawing.Point(26, 437)
        Me.ComboBox_CylinderAxis.Name = "ComboBox_CylinderAxis"
        Me.ComboBox_CylinderAxis.Size = New System.Drawing.Size(208, 21)
        Me.ComboBox_CylinderAxis.TabIndex = 6
        '
        'Label_CylinderVector
        '
        Me.Label_CylinderVector.AutoSize = True
        Me.Label_CylinderVector.Location = New System.Drawing.Point(13, 421)
        Me.Label_CylinderVector.Name = "Label_CylinderVector"
        Me.Label_CylinderVector.Size = New System.Drawing.Size(101, 13)
        Me.Label_CylinderVector.TabIndex = 9
        Me.Label_CylinderVector.Text = "Cylinder axis vector:"
        '
        'GroupBox_Extensions
        '
        Me.GroupBox_Extensions.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox_Extensions.Location = New System.Drawing.Point(10, 183)
        Me.GroupBox_Extensions.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupBox_Extensions.Name = "GroupBox_Extensions"
        Me.GroupBox_Extensions.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox_Extensions.Size = New System.Drawing.Size(255, 122)
        Me.GroupBox_Extensions.TabIndex = 3
        Me.GroupBox_Extensions.TabStop = False
        Me.GroupBox_Extensions.Text = "Extensions"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 5
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.NumericUpDown_Extension_Xplus, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label6, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.NumericUpDown_Extension_Yplus, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.NumericUpDown_Extension_Zplus, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.NumericUpDown_Extension_Xminus, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.NumericUpDown_Extension_Yminus, 4, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.NumericUpDown_Extension_Zminus, 4, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel3, 0, 3)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(12, 17)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 4
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(231, 98)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(14, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "X+"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label2.Size = New System.Drawing.Size(14, 24)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Y+"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label3.Size = New System.Drawing.Size(14, 24)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Z+"
        '
        'NumericUpDown_Extension_Xplus
        '
        Me.NumericUpDown_Extension_Xplus.DecimalPlaces = 3
        Me.NumericUpDown_Extension_Xplus.Dock = System.Windows.Forms.DockStyle.Top
        Me.NumericUpDown_Extension_Xplus.Location = New System.Drawing.Point(28, 3)
        Me.NumericUpDown_Extension_Xplus.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.NumericUpDown_Extension_Xplus.Name = "NumericUpDown_Extension_Xplus"
        Me.NumericUpDown_Extension_Xplus.Size = New System.Drawing.Size(74, 20)
        Me.NumericUpDown_Extension_Xplus.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(129, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label4.Size = New System.Drawing.Size(17, 18)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "X-"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(129, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label5.Size = New System.Drawing.Size(17, 18)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Y-"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(129, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label6.Size = New System.Drawing.Size(17, 18)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Z-"
        '
        'NumericUpDown_Extension_Yplus
        '
        Me.NumericUpDown_Extension_Yplus.DecimalPlaces = 3
        Me.NumericUpDown_Extension_Yplus.Dock = System.Windows.Forms.DockStyle.Top
        Me.NumericUpDown_Extension_Yplus.Location = New System.Drawing.Point(28, 27)
        Me.NumericUpDown_Extension_Yplus.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.NumericUpDown_Extension_Yplus.Name = "NumericUpDown_Extension_Yplus"
        Me.NumericUpDown_Extension_Yplus.Size = New System.Drawing.Size(74, 20)
        Me.NumericUpDown_Extension_Yplus.TabIndex = 7
        '
        'NumericUpDown_Extension_Zplus
        '
        Me.NumericUpDown_Extension_Zplus.DecimalPlaces = 3
        Me.NumericUpDown_Extension_Zplus.Dock = System.Windows.Forms.DockStyle.Top
        Me.NumericUpDown_Extension_Zplus.Location = New System.Drawing.Point(28, 51)
        Me.NumericUpDown_Extension_Zplus.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.NumericUpDown_Extension_Zplus.Name = "NumericUpDown_Extension_Zplus"
        Me.NumericUpDown_Extension_Zplus.Size = New System.Drawing.Size(74, 20)
        Me.NumericUpDown_Extension_Zplus.TabIndex = 8
        '
        'NumericUpDown_Extension_Xminus
        '
        Me.NumericUpDown_Extension_Xminus.DecimalPlaces = 3
        Me.NumericUpDown_Extension_Xminus.Dock = System.Windows.Forms.DockStyle.Top
        Me.NumericUpDown_Extension_Xminus.Location = New System.Drawing.Point(154, 3)
        Me.NumericUpDown_Extension_Xminus.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.NumericUpDown_Extension_Xminus.Name = "NumericUpDown_Extension_Xminus"
        Me.NumericUpDown_Extension_Xminus.Size = New System.Drawing.Size(74, 20)
        Me.NumericUpDown_Extension_Xminus.TabIndex = 9
        '
        'NumericUpDown_Extension_Yminus
        '
        Me.NumericUpDown_Extension_Yminus.DecimalPlaces = 3
        Me.NumericUpDown_Extension_Yminus.Dock = System.Windows.Forms.DockStyle.Top
        Me.NumericUpDown_Extension_Yminus.Location = New System.Drawing.Point(154, 27)
        Me.NumericUpDown_Extension_Yminus.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.NumericUpDown_Extension_Yminus.Name = "NumericUpDown_Extension_Yminus"
        Me.NumericUpDown_Extension_Yminus.Size = New System.Drawing.Size(74, 20)
        Me.NumericUpDown_Extension_Yminus.TabIndex = 10
        '
        'NumericUpDown_Extension_Zminus
        '
        Me.NumericUpDown_Extension_Zminus.DecimalPlaces = 3
        Me.NumericUpDown_Extension_Zminus.Dock = System.Windows.Forms.DockStyle.Top
        Me.NumericUpDown_Extension_Zminus.Location = New System.Drawing.Point(154, 51)
        Me.NumericUpDown_Extension_Zminus.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.NumericUpDown_Extension_Zminus.Name = "NumericUpDown_Extension_Zminus"
        Me.NumericUpDown_Extension_Zminus.Size = New System.Drawing.Size(74, 20)
        Me.NumericUpDown_Extension_Zminus.TabIndex = 11
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel2.SetColumnSpan(Me.TableLayoutPanel3, 5)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label_Radius, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.NumericUpDown_Extension_Radius, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 72)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(231, 26)
        Me.TableLayoutPanel3.TabIndex = 12
        '
        'Label_Radius
        '
        Me.Label_Radius.AutoSize = True
        Me.Label_Radius.Location = New System.Drawing.Point(3, 0)
        Me.Label_Radius.Name = "Label_Radius"
        Me.Label_Radius.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label_Radius.Size = New System.Drawing.Size(40, 18)
        Me.Label_Radius.TabIndex = 0
        Me.Label_Radius.Text = "Radius"
        '
        'NumericUpDown_Extension_Radius
        '
        Me.NumericUpDown_Extension_Radius.DecimalPlaces = 3
        Me.NumericUpDown_Extension_Radius.Location = New System.Drawing.Point(49, 3)
        Me.NumericUpDown_Extension_Radius.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.NumericUpDown_Extension_Radius.Name = "NumericUpDown_Extension_Radius"
        Me.NumericUpDown_Extension_Radius.Size = New System.Drawing.Size(74, 20)
        Me.NumericUpDown_Extension_Radius.TabIndex = 1
        '
        'CheckBox_UseExtensions
        '
        Me.CheckBox_UseExtensions.AutoSize = True
        Me.CheckBox_UseExtensions.Location = New System.Drawing.Point(16, 163)
        Me.CheckBox_UseExtensions.Name = "CheckBox_UseExtensions"
        Me.CheckBox_UseExtensions.Size = New System.Drawing.Size(99, 17)
        Me.CheckBox_UseExtensions.TabIndex = 2
        Me.CheckBox_UseExtensions.Text = "Use Extensions"
        Me.CheckBox_UseExtensions.UseVisualStyleBackColor = True
        '
        'CheckBox_HideGeometry
        '
        Me.CheckBox_HideGeometry.AutoSize = True
        Me.CheckBox_HideGeometry.Location = New System.Drawing.Point(16, 140)
        Me.CheckBox_HideGeometry.Name = "CheckBox_HideGeometry"
        Me.CheckBox_HideGeometry.Size = New System.Drawing.Size(135, 17)
        Me.CheckBox_HideGeometry.TabIndex = 1
        Me.CheckBox_HideGeometry.Text = "Hide created Geometry"
        Me.CheckBox_HideGeometry.UseVisualStyleBackColor = True
        '
        'GroupBox_SWxPrpMngr
        '
        Me.GroupBox_SWxPrpMngr.Controls.Add(Me.TableLayoutPanel5)
        Me.GroupBox_SWxPrpMngr.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox_SWxPrpMngr.Location = New System.Drawing.Point(292, 5)
        Me.GroupBox_SWxPrpMngr.Name = "GroupBox_SWxPrpMngr"
        Me.GroupBox_SWxPrpMngr.Size = New System.Drawing.Size(320, 490)
        Me.GroupBox_SWxPrpMngr.TabIndex = 1
        Me.GroupBox_SWxPrpMngr.TabStop = False
        Me.GroupBox_SWxPrpMngr.Text = "SolidWorks Properties strings customization"
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.405406!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 94.5946!))
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox_PrpMngrBoundingStringValue_Cylinder, 1, 17)
        Me.TableLayoutPanel5.Controls.Add(Me.Label_PrpMngrXName_Box, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox_PrpMngrBoundingStringName_Cylinder, 1, 15)
        Me.TableLayoutPanel5.Controls.Add(Me.Label_PrpMngrBoundingStringValue_Cylinder, 0, 16)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox_PrpMngrBoundingStringValue_Box, 1, 13)
        Me.TableLayoutPanel5.Controls.Add(Me.Label_PrpMngrYName_Box, 0, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox_PrpMngrBoundingStringName_Box, 1, 11)
        Me.TableLayoutPanel5.Controls.Add(Me.Label_PrpMngrZName_Box, 0, 4)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox_PrpMngrHighName_Cylinder, 1, 9)
        Me.TableLayoutPanel5.Controls.Add(Me.Label_PrpMngrBoundingStringName_Cylinder, 0, 14)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox_PrpMngrDiameterName_Cylinder, 1, 7)
        Me.TableLayoutPanel5.Controls.Add(Me.Label_PrpMngrDiameterName_Cylinder, 0, 6)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox_PrpMngrZName_Box, 1, 5)
        Me.TableLayoutPanel5.Controls.Add(Me.Label_PrpMngrHighName_Cylinder, 0, 8)
        Me.TableLayoutPanel5.Controls.Add(Me.Label_PrpMngrBoundingStringValue_Box, 0, 12)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox_PrpMngrYName_Box, 1, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.Label_PrpMngrBoundingStringName_Box, 0, 10)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox_PrpMngrXName_Box, 1, 1)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(11, 56)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 18
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.554568!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.554568!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.554568!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.554568!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.554568!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.554568!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.554568!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.554568!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.554568!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.554568!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.554568!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.554568!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.554568!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.554568!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.554568!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.554568!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.563456!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.563456!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(302, 427)
        Me.TableLayoutPanel5.TabIndex = 2
        '
        'TextBox_PrpMngrBoundingStringValue_Cylinder
        '
        Me.TextBox_PrpMngrBoundingStringValue_Cylinder.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextBox_PrpMngrBoundingStringValue_Cylinder.Location = New System.Drawing.Point(19, 394)
        Me.TextBox_PrpMngrBoundingStringValue_Cylinder.Name = "TextBox_PrpMngrBoundingStringValue_Cylinder"
        Me.TextBox_PrpMngrBoundingStringValue_Cylinder.Size = New System.Drawing.Size(280, 20)
        Me.TextBox_PrpMngrBoundingStringValue_Cylinder.TabIndex = 18
        '
        'Label_PrpMngrXName_Box
        '
        Me.Label_PrpMngrXName_Box.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_PrpMngrXName_Box.AutoSize = True
        Me.TableLayoutPanel5.SetColumnSpan(Me.Label_PrpMngrXName_Box, 2)
        Me.Label_PrpMngrXName_Box.Location = New System.Drawing.Point(3, 10)
        Me.Label_PrpMngrXName_Box.Name = "Label_PrpMngrXName_Box"
        Me.Label_PrpMngrXName_Box.Size = New System.Drawing.Size(85, 13)
        Me.Label_PrpMngrXName_Box.TabIndex = 0
        Me.Label_PrpMngrXName_Box.Text = "Box X size name"
        '
        'TextBox_PrpMngrBoundingStringName_Cylinder
        '
        Me.TextBox_PrpMngrBoundingStringName_Cylinder.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextBox_PrpMngrBoundingStringName_Cylinder.Location = New System.Drawing.Point(19, 348)
        Me.TextBox_PrpMngrBoundingStringName_Cylinder.Name = "TextBox_PrpMngrBoundingStringName_Cylinder"
        Me.TextBox_PrpMngrBoundingStringName_Cylinder.Size = New System.Drawing.Size(280, 20)
        Me.TextBox_PrpMngrBoundingStringName_Cylinder.TabIndex = 16
        '
        'Label_PrpMngrBoundingStringValue_Cylinder
        '
        Me.Label_PrpMngrBoundingStringValue_Cylinder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_PrpMngrBoundingStringValue_Cylinder.AutoSize = True
        Me.TableLayoutPanel5.SetColumnSpan(Me.Label_PrpMngrBoundingStringValue_Cylinder, 2)
        Me.Label_PrpMngrBoundingStringValue_Cylinder.Location = New System.Drawing.Point(3, 378)
        Me.Label_PrpMngrBoundingStringValue_Cylinder.Name = "Label_PrpMngrBoundingStringValue_Cylinder"
        Me.Label_PrpMngrBoundingStringValue_Cylinder.Size = New System.Drawing.Size(175, 13)
        Me.Label_PrpMngrBoundingStringValue_Cylinder.TabIndex = 17
        Me.Label_PrpMngrBoundingStringValue_Cylinder.Text = "Bounding Cylinder dimensions string"
        '
        'TextBox_PrpMngrBoundingStringValue_Box
        '
        Me.TextBox_PrpMngrBoundingStringValue_Box.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextBox_PrpMngrBoundingStringValue_Box.Location = New System.Drawing.Point(19, 302)
        Me.TextBox_PrpMngrBoundingStringValue_Box.Name = "TextBox_PrpMngrBoundingStringValue_Box"
        Me.TextBox_PrpMngrBoundingStringValue_Box.Size = New System.Drawing.Size(280, 20)
        Me.TextBox_PrpMngrBoundingStringValue_Box.TabIndex = 14
        '
        'Label_PrpMngrYName_Box
        '
        Me.Label_PrpMngrYName_Box.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_PrpMngrYName_Box.AutoSize = True
        Me.TableLayoutPanel5.SetColumnSpan(Me.Label_PrpMngrYName_Box, 2)
        Me.Label_PrpMngrYName_Box.Location = New System.Drawing.Point(3, 56)
        Me.Label_PrpMngrYName_Box.Name = "Label_PrpMngrYName_Box"
        Me.Label_PrpMngrYName_Box.Size = New System.Drawing.Size(85, 13)
        Me.Label_PrpMngrYName_Box.TabIndex = 2
        Me.Label_PrpMngrYName_Box.Text = "Box Y size name"
        '
        'TextBox_PrpMngrBoundingStringName_Box
        '
        Me.TextBox_PrpMngrBoundingStringName_Box.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextBox_PrpMngrBoundingStringName_Box.Location = New System.Drawing.Point(19, 256)
        Me.TextBox_PrpMngrBoundingStringName_Box.Name = "TextBox_PrpMngrBoundingStringName_Box"
        Me.TextBox_PrpMngrBoundingStringName_Box.Size = New System.Drawing.Size(280, 20)
        Me.TextBox_PrpMngrBoundingStringName_Box.TabIndex = 12
        '
        'Label_PrpMngrZName_Box
        '
        Me.Label_PrpMngrZName_Box.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_PrpMngrZName_Box.AutoSize = True
        Me.TableLayoutPanel5.SetColumnSpan(Me.Label_PrpMngrZName_Box, 2)
        Me.Label_PrpMngrZName_Box.Location = New System.Drawing.Point(3, 102)
        Me.Label_PrpMngrZName_Box.Name = "Label_PrpMngrZName_Box"
        Me.Label_PrpMngrZName_Box.Size = New System.Drawing.Size(85, 13)
        Me.Label_PrpMngrZName_Box.TabIndex = 5
        Me.Label_PrpMngrZName_Box.Text = "Box Z size name"
        '
        'TextBox_PrpMngrHighName_Cylinder
        '
        Me.TextBox_PrpMngrHighName_Cylinder.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextBox_PrpMngrHighName_Cylinder.Location = New System.Drawing.Point(19, 210)
        Me.TextBox_PrpMngrHighName_Cylinder.Name = "TextBox_PrpMngrHighName_Cylinder"
        Me.TextBox_PrpMngrHighName_Cylinder.Size = New System.Drawing.Size(280, 20)
        Me.TextBox_PrpMngrHighName_Cylinder.TabIndex = 10
        '
        'Label_PrpMngrBoundingStringName_Cylinder
        '
        Me.Label_PrpMngrBoundingStringName_Cylinder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_PrpMngrBoundingStringName_Cylinder.AutoSize = True
        Me.TableLayoutPanel5.SetColumnSpan(Me.Label_PrpMngrBoundingStringName_Cylinder, 2)
        Me.Label_PrpMngrBoundingStringName_Cylinder.Location = New System.Drawing.Point(3, 332)
        Me.Label_PrpMngrBoundingStringName_Cylinder.Name = "Label_PrpMngrBoundingStringName_Cylinder"
        Me.Label_PrpMngrBoundingStringName_Cylinder.Size = New System.Drawing.Size(120, 13)
        Me.Label_PrpMngrBoundingStringName_Cylinder.TabIndex = 15
        Me.Label_PrpMngrBoundingStringName_Cylinder.Text = "Bounding Cylinder string"
        '
        'TextBox_PrpMngrDiameterName_Cylinder
        '
        Me.TextBox_PrpMngrDiameterName_Cylinder.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextBox_PrpMngrDiameterName_Cylinder.Location = New System.Drawing.Point(19, 164)
        Me.TextBox_PrpMngrDiameterName_Cylinder.Name = "TextBox_PrpMngrDiameterName_Cylinder"
        Me.TextBox_PrpMngrDiameterName_Cylinder.Size = New System.Drawing.Size(280, 20)
        Me.TextBox_PrpMngrDiameterName_Cylinder.TabIndex = 8
        '
        'Label_PrpMngrDiameterName_Cylinder
        '
        Me.Label_PrpMngrDiameterName_Cylinder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_PrpMngrDiameterName_Cylinder.AutoSize = True
        Me.TableLayoutPanel5.SetColumnSpan(Me.Label_PrpMngrDiameterName_Cylinder, 2)
        Me.Label_PrpMngrDiameterName_Cylinder.Location = New System.Drawing.Point(3, 148)
        Me.Label_PrpMngrDiameterName_Cylinder.Name = "Label_PrpMngrDiameterName_Cylinder"
        Me.Label_PrpMngrDiameterName_Cylinder.Size = New System.Drawing.Size(139, 13)
        Me.Label_PrpMngrDiameterName_Cylinder.TabIndex = 7
        Me.Label_PrpMngrDiameterName_Cylinder.Text = "Cylinder Diameter size name"
        '
        'TextBox_PrpMngrZName_Box
        '
        Me.TextBox_PrpMngrZName_Box.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextBox_PrpMngrZName_Box.Location = New System.Drawing.Point(19, 118)
        Me.TextBox_PrpMngrZName_Box.Name = "TextBox_PrpMngrZName_Box"
        Me.TextBox_PrpMngrZName_Box.Size = New System.Drawing.Size(280, 20)
        Me.TextBox_PrpMngrZName_Box.TabIndex = 6
        '
        'Label_PrpMngrHighName_Cylinder
        '
        Me.Label_PrpMngrHighName_Cylinder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_PrpMngrHighName_Cylinder.AutoSize = True
        Me.TableLayoutPanel5.SetColumnSpan(Me.Label_PrpMngrHighName_Cylinder, 2)
        Me.Label_PrpMngrHighName_Cylinder.Location = New System.Drawing.Point(3, 194)
        Me.Label_PrpMngrHighName_Cylinder.Name = "Label_PrpMngrHighName_Cylinder"
        Me.Label_PrpMngrHighName_Cylinder.Size = New System.Drawing.Size(119, 13)
        Me.Label_PrpMngrHighName_Cylinder.TabIndex = 9
        Me.Label_PrpMngrHighName_Cylinder.Text = "Cylinder High size name"
        '
        'Label_PrpMngrBoundingStringValue_Box
        '
        Me.Label_PrpMngrBoundingStringValue_Box.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_PrpMngrBoundingStringValue_Box.AutoSize = True
        Me.TableLayoutPanel5.SetColumnSpan(Me.Label_PrpMngrBoundingStringValue_Box, 2)
        Me.Label_PrpMngrBoundingStringValue_Box.Location = New System.Drawing.Point(3, 286)
        Me.Label_PrpMngrBoundingStringValue_Box.Name = "Label_PrpMngrBoundingStringValue_Box"
        Me.Label_PrpMngrBoundingStringValue_Box.Size = New System.Drawing.Size(156, 13)
        Me.Label_PrpMngrBoundingStringValue_Box.TabIndex = 13
        Me.Label_PrpMngrBoundingStringValue_Box.Text = "Bounding Box dimensions string"
        '
        'TextBox_PrpMngrYName_Box
        '
        Me.TextBox_PrpMngrYName_Box.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextBox_PrpMngrYName_Box.Location = New System.Drawing.Point(19, 72)
        Me.TextBox_PrpMngrYName_Box.Name = "TextBox_PrpMngrYName_Box"
        Me.TextBox_PrpMngrYName_Box.Size = New System.Drawing.Size(280, 20)
        Me.TextBox_PrpMngrYName_Box.TabIndex = 3
        '
        'Label_PrpMngrBoundingStringName_Box
        '
        Me.Label_PrpMngrBoundingStringName_Box.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_PrpMngrBoundingStringName_Box.AutoSize = True
        Me.TableLayoutPanel5.SetColumnSpan(Me.Label_PrpMngrBoundingStringName_Box, 2)
        Me.Label_PrpMngrBoundingStringName_Box.Location = New System.Drawing.Point(3, 240)
        Me.Label_PrpMngrBoundingStringName_Box.Name = "Label_PrpMngrBoundingStringName_Box"
        Me.Label_PrpMngrBoundingStringName_Box.Size = New System.Drawing.Size(101, 13)
        Me.Label_PrpMngrBoundingStringName_Box.TabIndex = 11
        Me.Label_PrpMngrBoundingStringName_Box.Text = "Bounding Box string"
        '
        'TextBox_PrpMngrXName_Box
        '
        Me.TextBox_PrpMngrXName_Box.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextBox_PrpMngrXName_Box.Location = New System.Drawing.Point(19, 26)
        Me.TextBox_PrpMngrXName_Box.Name = "TextBox_PrpMngrXName_Box"
        Me.TextBox_PrpMngrXName_Box.Size = New System.Drawing.Size(280, 20)
        Me.TextBox_PrpMngrXName_Box.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label_PrpMngrDigitsNumber, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.NumericUpDown_PrpMngrDigitsNumber, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(11, 22)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(169, 26)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'Label_PrpMngrDigitsNumber
        '
        Me.Label_PrpMngrDigitsNumber.AutoSize = True
        Me.Label_PrpMngrDigitsNumber.Location = New System.Drawing.Point(3, 0)
        Me.Label_PrpMngrDigitsNumber.Name = "Label_PrpMngrDigitsNumber"
        Me.Label_PrpMngrDigitsNumber.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label_PrpMngrDigitsNumber.Size = New System.Drawing.Size(113, 18)
        Me.Label_PrpMngrDigitsNumber.TabIndex = 0
        Me.Label_PrpMngrDigitsNumber.Text = "Decimal digits number:"
        '
        'NumericUpDown_PrpMngrDigitsNumber
        '
        Me.NumericUpDown_PrpMngrDigitsNumber.Dock = System.Windows.Forms.DockStyle.Top
        Me.NumericUpDown_PrpMngrDigitsNumber.Location = New System.Drawing.Point(122, 3)
        Me.NumericUpDown_PrpMngrDigitsNumber.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown_PrpMngrDigitsNumber.Name = "NumericUpDown_PrpMngrDigitsNumber"
        Me.NumericUpDown_PrpMngrDigitsNumber.Size = New System.Drawing.Size(44, 20)
        Me.NumericUpDown_PrpMngrDigitsNumber.TabIndex = 1
        '
        'UC_AppSettings3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox_SWxPrpMngr)
        Me.Controls.Add(Me.GroupBox_DefaultOptions)
        Me.Name = "UC_AppSettings3"
        Me.Size = New System.Drawing.Size(620, 500)
        Me.GroupBox_DefaultOptions.ResumeLayout(False)
        Me.GroupBox_DefaultOptions.PerformLayout()
        Me.GroupBox_Dimensions.ResumeLayout(False)
        Me.GroupBox_Dimensions.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        CType(Me.NumericUpDown_RoundStepValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_Extensions.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.NumericUpDown_Extension_Xplus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Extension_Yplus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Extension_Zplus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Extension_Xminus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Extension_Yminus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Extension_Zminus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.NumericUpDown_Extension_Radius, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_SWxPrpMngr.ResumeLayout(False)
        Me.GroupBox_SWxPrpMngr.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.NumericUpDown_PrpMngrDigitsNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox_DefaultOptions As System.Windows.Forms.GroupBox
    Friend WithEvents Label_BoundaryShapeType As System.Windows.Forms.Label
    Friend WithEvents ComboBox_BoundingShape As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox_SWxPrpMngr As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox_InputGeometry As System.Windows.Forms.ComboBox
    Friend WithEvents Label_InputGeometry As System.Windows.Forms.Label
    Friend WithEvents Label_GeneratedGeometry As System.Windows.Forms.Label
    Friend WithEvents ComboBox_GeneratedGeometry As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox_HideGeometry As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_UseExtensions As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox_Extensions As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_Extension_Xplus As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_Extension_Yplus As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_Extension_Zplus As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_Extension_Xminus As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_Extension_Yminus As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_Extension_Zminus As System.Windows.Forms.NumericUpDown
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label_Radius As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_Extension_Radius As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox_RoundDimensionsUp As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label_RoundStepValue As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_RoundStepValue As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox_AlwaysAtEnd As System.Windows.Forms.CheckBox
    Friend WithEvents Label_DimensionStepInterpretation As System.Windows.Forms.Label
    Friend WithEvents ComboBox_DimensionStepInterpretation As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_CylinderAxis As System.Windows.Forms.ComboBox
    Friend WithEvents Label_CylinderVector As System.Windows.Forms.Label
    Friend WithEvents GroupBox_Dimensions As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox_PrpMngrYName_Box As System.Windows.Forms.TextBox
    Friend WithEvents Label_PrpMngrYName_Box As System.Windows.Forms.Label
    Friend WithEvents TextBox_PrpMngrXName_Box As System.Windows.Forms.TextBox
    Friend WithEvents Label_PrpMngrXName_Box As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label_PrpMngrDigitsNumber As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_PrpMngrDigitsNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents TextBox_PrpMngrZName_Box As System.Windows.Forms.TextBox
    Friend WithEvents Label_PrpMngrZName_Box As System.Windows.Forms.Label
    Friend WithEvents TextBox_PrpMngrBoundingStringValue_Cylinder As System.Windows.Forms.TextBox
    Friend WithEvents Label_PrpMngrBoundingStringValue_Cylinder As System.Windows.Forms.Label
    Friend WithEvents TextBox_PrpMngrBoundingStringName_Cylinder As System.Windows.Forms.TextBox
    Friend WithEvents Label_PrpMngrBoundingStringName_Cylinder As System.Windows.Forms.Label
    Friend WithEvents TextBox_PrpMngrBoundingStringValue_Box As System.Windows.Forms.TextBox
    Friend WithEvents Label_PrpMngrBoundingStringValue_Box As System.Windows.Forms.Label
    Friend WithEvents TextBox_PrpMngrBoundingStringName_Box As System.Windows.Forms.TextBox
    Friend WithEvents Label_PrpMngrBoundingStringName_Box As System.Windows.Forms.Label
    Friend WithEvents TextBox_PrpMngrHighName_Cylinder As System.Windows.Forms.TextBox
    Friend WithEvents Label_PrpMngrHighName_Cylinder As System.Windows.Forms.Label
    Friend WithEvents TextBox_PrpMngrDiameterName_Cylinder As System.Windows.Forms.TextBox
    Friend WithEvents Label_PrpMngrDiameterName_Cylinder As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel

End Class
