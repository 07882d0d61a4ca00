''' <summary>
''' Edits application settings in a dialog that shows one of four user-control pages at a time,
''' chosen from a tree view. On Load the form fills captions from DataContainer._LangStr.
''' BindAppSettingsToUI then copies DataContainer._AppSettings into the pages, and selecting the
''' first tree node lets the AfterSelect handler dock that page into Panel1 and detach the others.
''' The pages live as fields for the form's lifetime, so edits survive page switches.
''' UpdateAppSettingsContainer copies every page back into DataContainer._AppSettings, while OK and
''' Cancel only set DialogResult and close. The cylinder axis is saved from the form's vX, vY and vZ
''' properties rather than read straight from a control.
''' </summary>
Public Class Form_Settings

    ''' <summary>
    ''' One page per tree node, created with the form and kept for its whole life; AfterSelect only
    ''' moves them in and out of Panel1. Values typed on a hidden page are therefore still there
    ''' when UpdateAppSettingsContainer reads them. Node index 0 to 3 maps to settings0 to
    ''' settings3.
    ''' </summary>
    Private private_UserControl_settings0 As New UC_AppSettings0
    Private private_UserControl_settings1 As New UC_AppSettings1
    Private private_UserControl_settings2 As New UC_AppSettings2
    Private private_UserControl_settings3 As New UC_AppSettings3

    ''' <summary>
    ''' Cleared on the first Activated event so the tree view is focused only once; later
    ''' activations leave focus where it was.
    ''' </summary>
    Private FirstTimeFormActive As Boolean = True

#Region "Class Properties Region"


    ''' <summary>
    ''' This is the axis the form saves. BindAppSettingsToUI seeds these from the stored Bounding
    ''' axis, and UpdateAppSettingsContainer writes them back as they stand, so whatever sets them
    ''' between those two calls decides the saved axis.
    ''' </summary>
    Public Property vX As Double   ' *** CylinderAxis
    Public Property vY As Double  ' *** CylinderAxis
    Public Property vZ As Double   ' *** CylinderAxis

#End Region

#Region "Class Methods"

    ''' <summary>
    ''' Copies DataContainer._AppSettings into all four pages. It appends items to several combo
    ''' boxes, so it must run once per form instance after the captions are set, or the lists fill
    ''' with duplicates. The item order added here must match the SelectedIndex cases in
    ''' UpdateAppSettingsContainer.
    ''' </summary>
    Private Sub BindAppSettingsToUI()


        With private_UserControl_settings0

            .ParentFormSettings = Me  'Pass the parent form reference to the usercontrol

            .CheckBox_DoLogging.Checked = DataContainer._AppSettings.DoLoging

            .CheckBox_AppendToLogFile.Checked = DataContainer._AppSettings.AppendNewLog

            ' Selection is made by item here, but the value saved back is the combo's Text.
            .ComboBox_DecimalPointChar.SelectedItem = DataContainer._AppSettings.DecimalPointChar

            .ComboBox_Languages.Items.AddRange(DataContainer._Languages.ToArray)

            ' The shown language falls back in a chain: the stored language if _Languages holds
            ' it, otherwise _LangSWx if present, otherwise the literal "english". A stored "BySWx"
            ' falls through to _LangSWx unless _Languages itself holds that string.
            If DataContainer._Languages.Contains(DataContainer._AppSettings.CurrentLanguage) = True Then
                .ComboBox_Languages.SelectedItem = DataContainer._AppSettings.CurrentLanguage
            Else
                If DataContainer._Languages.Contains(DataContainer._LangSWx) = True Then
                    .ComboBox_Languages.SelectedItem = DataContainer._LangSWx
                Else
                    .ComboBox_Languages.SelectedItem = "english"
                End If

            End If

            ' An empty or "BySWx" language ticks the box and locks the combo.
            ' UpdateAppSettingsContainer writes "BySWx" whenever the box is ticked, so an empty
            ' setting becomes "BySWx" after a save.
            If DataContainer._AppSettings.CurrentLanguage = "" Or DataContainer._AppSettings.CurrentLanguage = "BySWx" Then
                .CheckBox_SetLanguageBySWx.Checked = True
                .ComboBox_Languages.Enabled = False
            Else
                .CheckBox_SetLanguageBySWx.Checked = False
                .ComboBox_Languages.Enabled = True
            End If

            .CheckBox_RecreatCommandmanagerTabOnEachStart.Checked = DataContainer._AppSettings.RecreatCommandmanagerTabOnEachStart
            .CheckBox_RecreatCommandmanagerTabOnNextStart.Checked = DataContainer._AppSettings.RecreatCommandmanagerTabOnNextStart

            ' This is the form's own label, not the page's, even though it sits inside the With
            ' block (no leading dot). It starts hidden here, and ShowsLangNote reveals it.
            Label_ApplyLanguageChange.Visible = False

        End With

        With private_UserControl_settings1

            .CheckBox_WithParameters.Checked = DataContainer._AppSettings.CubeBuilder.WithParameters
            ' Setting NumericUpDown.Value throws ArgumentOutOfRangeException when a stored value
            ' lies outside the control's Minimum/Maximum. Every spinner filled from settings in
            ' this method therefore needs its stored value inside the designer range.
            .NumericUpDown_SizeX.Value = DataContainer._AppSettings.CubeBuilder.SizeX
            .NumericUpDown_SizeY.Value = DataContainer._AppSettings.CubeBuilder.SizeY
            .NumericUpDown_SizeZ.Value = DataContainer._AppSettings.CubeBuilder.SizeZ

        End With

        With private_UserControl_settings2
            .NumericUpDown_Red.Value = DataContainer._AppSettings.ChangeColor.ColorR
            .NumericUpDown_Green.Value = DataContainer._AppSettings.ChangeColor.ColorG
            .NumericUpDown_Blue.Value = DataContainer._AppSettings.ChangeColor.ColorB
            ' The preview is built from the spinner values after they were set. CInt rounds each
            ' Decimal to the nearest integer (halves to even), and Color.FromArgb throws
            ' ArgumentException for any component outside 0 to 255.
            .Panel_ColorPreview.BackColor = Color.FromArgb(CInt(.NumericUpDown_Red.Value), CInt(.NumericUpDown_Green.Value), CInt(.NumericUpDown_Blue.Value))

            ' Only indexes 0 to 15 have a panel. Extra stored colors match no case and are
            ' skipped, and with fewer than 16 entries the remaining panels keep their designer
            ' color. Saving always writes all 16 panels, so a stored list of 10 comes back as 16
            ' entries.
            For i = 0 To DataContainer._AppSettings.ChangeColor.CustomColors.Count - 1

                Select Case i

                    Case 0
                        .Panel1.BackColor = Tools.ConvertIntegerToColor((DataContainer._AppSettings.ChangeColor.CustomColors(i)))

                    Case 1
                        .Panel2.BackColor = Tools.ConvertIntegerToColor((DataContainer._AppSettings.ChangeColor.CustomColors(i)))

                    Case 2
                        .Panel3.BackColor = Tools.ConvertIntegerToColor((DataContainer._AppSettings.ChangeColor.CustomColors(i)))

                    Case 3
                        .Panel4.BackColor = Tools.ConvertIntegerToColor((DataContainer._AppSettings.ChangeColor.CustomColors(i)))

                    Case 4
                        .Panel5.BackColor = Tools.ConvertIntegerToColor((DataContainer._AppSettings.ChangeColor.CustomColors(i)))

                    Case 5
                        .Panel6.BackColor = Tools.ConvertIntegerToColor((DataContainer._AppSettings.ChangeColor.CustomColors(i)))

                    Case 6
                        .Panel7.BackColor = Tools.ConvertIntegerToColor((DataContainer._AppSettings.ChangeColor.CustomColors(i)))

                    Case 7
                        .Panel8.BackColor = Tools.ConvertIntegerToColor((DataContainer._AppSettings.ChangeColor.CustomColors(i)))

                    Case 8
                        .Panel9.BackColor = Tools.ConvertIntegerToColor((DataContainer._AppSettings.ChangeColor.CustomColors(i)))

                    Case 9
                        .Panel10.BackColor = Tools.ConvertIntegerToColor((DataContainer._AppSettings.ChangeColor.CustomColors(i)))

                    Case 10
                        .Panel11.BackColor = Tools.ConvertIntegerToColor((DataContainer._AppSettings.ChangeColor.CustomColors(i)))

                    Case 11
                        .Panel12.BackColor = Tools.ConvertIntegerToColor((DataContainer._AppSettings.ChangeColor.CustomColors(i)))

                    Case 12
                        .Panel13.BackColor = Tools.ConvertIntegerToColor((DataContainer._AppSettings.ChangeColor.CustomColors(i)))

                    Case 13
                        .Panel14.BackColor = Tools.ConvertIntegerToColor((DataContainer._AppSettings.ChangeColor.CustomColors(i)))

                    Case 14
                        .Panel15.BackColor = Tools.ConvertIntegerToColor((DataContainer._AppSettings.ChangeColor.CustomColors(i)))

                    Case 15
                        .Panel16.BackColor = Tools.ConvertIntegerToColor((DataContainer._AppSettings.ChangeColor.CustomColors(i)))

                End Select

            Next

        End With


        ' Localized strings for the bounding page's combo items; each item is added in the same
        ' order as the enum cases that pick its index.
        Dim myForm_SettingsBounding_Strings = DataContainer._LangStr.Form_SettingsBounding


        With private_UserControl_settings3

            .ParentFormSettings = Me  'Pass the parent form reference to the usercontrol


            ' Index 0 is Box and 1 is Cylinder. A stored shape matching neither case leaves
            ' SelectedIndex at -1, and a save then keeps the old value.
            .ComboBox_BoundingShape.Items.Add((myForm_SettingsBounding_Strings.SET_BoundaryShapeType_Box).ts)
            .ComboBox_BoundingShape.Items.Add((myForm_SettingsBounding_Strings.SET_BoundaryShapeType_Cylinder).ts)

            Select Case DataContainer._AppSettings.Bounding.BoundingShape

                Case MyConst.myBoundaryShapeType.Box
                    .ComboBox_BoundingShape.SelectedIndex = 0

                Case MyConst.myBoundaryShapeType.Cylinder
                    .ComboBox_BoundingShape.SelectedIndex = 1

            End Select

            ' Index 0 is SolidBody, 1 FacesBody and 2 SolidFacesBody; UpdateAppSettingsContainer
            ' reads the same mapping back.
            .ComboBox_InputGeometry.Items.Add((myForm_SettingsBounding_Strings.SET_InputGeometry_SolidBody).ts)
            .ComboBox_InputGeometry.Items.Add((myForm_SettingsBounding_Strings.SET_InputGeometry_FacesBody).ts)
            .ComboBox_InputGeometry.Items.Add((myForm_SettingsBounding_Strings.SET_InputGeometry_SolidFacesBody).ts)

            Select Case DataContainer._AppSettings.Bounding.InputGeometry

                Case MyConst.myInputGeometry.SolidBody
                    .ComboBox_InputGeometry.SelectedIndex = 0

                Case MyConst.myInputGeometry.FacesBody
                    .ComboBox_InputGeometry.SelectedIndex = 1

                Case MyConst.myInputGeometry.SolidFacesBody
                    .ComboBox_InputGeometry.SelectedIndex = 2

            End Select

            ' Index 0 is None, 1 Sketch, 2 SolidBody and 3 SurfaceBody; this order must stay in
            ' step with the Select Case in UpdateAppSettingsContainer.
            .ComboBox_GeneratedGeometry.Items.Add((myForm_SettingsBounding_Strings.SET_GeneratedGeometry_None).ts)
            .ComboBox_GeneratedGeometry.Items.Add((myForm_SettingsBounding_Strings.SET_GeneratedGeometry_Sketch).ts)
            .ComboBox_GeneratedGeometry.Items.Add((myForm_SettingsBounding_Strings.SET_GeneratedGeometry_SolidBody).ts)
            .ComboBox_GeneratedGeometry.Items.Add((myForm_SettingsBounding_Strings.SET_GeneratedGeometry_SurfaceBody).ts)

            Select Case DataContainer._AppSettings.Bounding.GeneratedGeometry

                Case MyConst.myGeneratedGeometry.None
                    .ComboBox_GeneratedGeometry.SelectedIndex = 0

                Case MyConst.myGeneratedGeometry.Sketch
                    .ComboBox_GeneratedGeometry.SelectedIndex = 1

                Case MyConst.myGeneratedGeometry.SolidBody
                    .ComboBox_GeneratedGeometry.SelectedIndex = 2

                Case MyConst.myGeneratedGeometry.SurfaceBody
                    .ComboBox_GeneratedGeometry.SelectedIndex = 3

            End Select

            .CheckBox_HideGeometry.Checked = DataContainer._AppSettings.Bounding.HideGeometry

            .CheckBox_UseExtensions.Checked = DataContainer._AppSettings.Bounding.UseExtensions

            ' The extension, radius and round-step spinners below follow the same range rule as
            ' the cube sizes.
            .NumericUpDown_Extension_Xplus.Value = DataContainer._AppSettings.Bounding.Xplus

            .NumericUpDown_Extension_Xminus.Value = DataContainer._AppSettings.Bounding.Xminus

            .NumericUpDown_Extension_Yplus.Value = DataContainer._AppSettings.Bounding.Yplus

            .NumericUpDown_Extension_Yminus.Value = DataContainer._AppSettings.Bounding.Yminus

            .NumericUpDown_Extension_Zplus.Value = DataContainer._AppSettings.Bounding.Zplus

            .NumericUpDown_Extension_Zminus.Value = DataContainer._AppSettings.Bounding.Zminus

            .NumericUpDown_Extension_Radius.Value = DataContainer._AppSettings.Bounding.Radius

            .CheckBox_RoundDimensionsUp.Checked = DataContainer._AppSettings.Bounding.RoundDimensionsUp

            .NumericUpDown_RoundStepValue.Value = DataContainer._AppSettings.Bounding.RoundStepValue

            .CheckBox_AlwaysAtEnd.Checked = DataContainer._AppSettings.Bounding.AlwaysAtEnd

            ' Index 0 is Symetric and 1 is AddOnEachSide, mirrored in UpdateAppSettingsContainer.
            .ComboBox_DimensionStepInterpretation.Items.Add((myForm_SettingsBounding_Strings.SET_DimensionStepInterpretation_Symetric).ts)
            .ComboBox_DimensionStepInterpretation.Items.Add((myForm_SettingsBounding_Strings.SET_DimensionStepInterpretation_AddOnEachSide).ts)

            Select Case DataContainer._AppSettings.Bounding.DimensionStepInterpretation

                Case MyConst.myDimensionStepInterpretationType.Symetric
                    .ComboBox_DimensionStepInterpretation.SelectedIndex = 0

                Case MyConst.myDimensionStepInterpretationType.AddOnEachSide
                    .ComboBox_DimensionStepInterpretation.SelectedIndex = 1

            End Select

            ' The form properties receive the stored axis first, because they, not the page, are
            ' what UpdateAppSettingsContainer later saves.
            vX = DataContainer._AppSettings.Bounding.CylinderAxis_Vx
            vY = DataContainer._AppSettings.Bounding.CylinderAxis_Vy
            vZ = DataContainer._AppSettings.Bounding.CylinderAxis_Vz

            ' An all-zero vector has no direction, so it is replaced by +Z: (0, 0, 0) becomes (0,
            ' 0, 1) and selects the first preset below.
            If vX = 0 And vY = 0 And vZ = 0 Then vZ = 1

            ' The page gets the same vector, including the +Z default, and its user-defined copies
            ' start equal to it.
            .vX = vX
            .vY = vY
            .vZ = vZ

            .vX_userDefined = .vX
            .vY_userDefined = .vY
            .vZ_userDefined = .vZ

            ' Three fixed presets fill indexes 0 to 2, with "..." at index 3.
            .ComboBox_CylinderAxis.Items.Add(GetVectorString(0, 0, 1))
            .ComboBox_CylinderAxis.Items.Add(GetVectorString(0, 1, 0))
            .ComboBox_CylinderAxis.Items.Add(GetVectorString(1, 0, 0))
            .ComboBox_CylinderAxis.Items.Add("...")

            ' A preset is chosen by testing vZ, then vY, then vX for exactly 1, so the first
            ' component found equal to 1 wins. Any other vector, for example (0.6, 0.8, 0), is
            ' inserted at index 3 ahead of "...", which moves to index 4, and the new entry is
            ' selected. The page's SelectedIndex is set alongside the combo's so both agree.
            If vZ = 1 Then
                .SelectedIndex = 0
                .ComboBox_CylinderAxis.SelectedIndex = 0

            ElseIf vY = 1 Then
                .SelectedIndex = 1
                .ComboBox_CylinderAxis.SelectedIndex = 1

            ElseIf vX = 1 Then
                .SelectedIndex = 2
                .ComboBox_CylinderAxis.SelectedIndex = 2

            Else
                ' Formatted from the stored values. The all-zero case never reaches this branch,
                ' because it has already set vZ to 1.
                .ComboBox_CylinderAxis.Items.Insert(3, GetVectorString(DataContainer._AppSettings.Bounding.CylinderAxis_Vx, DataContainer._AppSettings.Bounding.CylinderAxis_Vy, DataContainer._AppSettings.Bounding.CylinderAxis_Vz))
                .SelectedIndex = 3
                .ComboBox_CylinderAxis.SelectedIndex = 3
            End If

            ' The remaining fields configure the property-manager output names and are copied one
            ' to one, mirrored at the end of UpdateAppSettingsContainer.
            .NumericUpDown_PrpMngrDigitsNumber.Value = DataContainer._AppSettings.Bounding.PrpMngrDigitsNumber

            ' The texts are copied verbatim; neither this method nor the save trims them or
            ' rejects empty names.
            .TextBox_PrpMngrXName_Box.Text = DataContainer._AppSettings.Bounding.PrpMngrXName_Box
            .TextBox_PrpMngrYName_Box.Text = DataContainer._AppSettings.Bounding.PrpMngrYName_Box
            .TextBox_PrpMngrZName_Box.Text = DataContainer._AppSettings.Bounding.PrpMngrZName_Box
            .TextBox_PrpMngrDiameterName_Cylinder.Text = DataContainer._AppSettings.Bounding.PrpMngrDiameterName_Cylinder
            .TextBox_PrpMngrHighName_Cylinder.Text = DataContainer._AppSettings.Bounding.PrpMngrHighName_Cylinder
            .TextBox_PrpMngrBoundingStringName_Box.Text = DataContainer._AppSettings.Bounding.PrpMngrBoundingStringName_Box
            .TextBox_PrpMngrBoundingStringValue_Box.Text = DataContainer._AppSettings.Bounding.PrpMngrBoundingStringValue_Box
            .TextBox_PrpMngrBoundingStringName_Cylinder.Text = DataContainer._AppSettings.Bounding.PrpMngrBoundingStringName_Cylinder
            .TextBox_PrpMngrBoundingStringValue_Cylinder.Text = DataContainer._AppSettings.Bounding.PrpMngrBoundingStringValue_Cylinder

        End With


    End Sub

    ''' <summary>
    ''' Builds the combo text for an axis. It creates a GeometryToolkit, calls GetUnitVector with
    ''' the three components, and formats the values as they then stand to five decimals each,
    ''' separated by " ; " inside parentheses. String.Format uses the current culture, so (0, 0, 1)
    ''' reads "(0.00000 ; 0.00000 ; 1.00000)" with a point separator and shows commas where the
    ''' culture uses them.
    ''' </summary>
    Public Function GetVectorString(vX As Double, vY As Double, vZ As Double) As String

        Dim SwxGeometryToolkit = New GeometryToolkit

        SwxGeometryToolkit.GetUnitVector(vX, vY, vZ)

        Return String.Format("({0:0.00000} ; {1:0.00000} ; {2:0.00000})", vX, vY, vZ)

    End Function

    ''' <summary>
    ''' Public, so code holding the form can reveal the apply-language note; BindAppSettingsToUI
    ''' hides it when the pages are filled.
    ''' </summary>
    Public Sub ShowsLangNote()

        Label_ApplyLanguageChange.Visible = True

    End Sub

    ''' <summary>
    ''' Copies every page back into DataContainer._AppSettings, the reverse of BindAppSettingsToUI.
    ''' OK_Button_Click does not call it, so the shared settings change only when code holding the
    ''' form calls this method.
    ''' </summary>
    Public Sub UpdateAppSettingsContainer()

        With private_UserControl_settings0

            DataContainer._AppSettings.DoLoging = .CheckBox_DoLogging.Checked
            DataContainer._AppSettings.AppendNewLog = .CheckBox_AppendToLogFile.Checked

            ' Saved from Text, while binding selected by item.
            DataContainer._AppSettings.DecimalPointChar = .ComboBox_DecimalPointChar.Text

            ' A ticked box stores the marker "BySWx" and ignores whatever the combo shows.
            If .CheckBox_SetLanguageBySWx.Checked = True Then
                DataContainer._AppSettings.CurrentLanguage = "BySWx"
            Else
                DataContainer._AppSettings.CurrentLanguage = .ComboBox_Languages.Text
            End If

            DataContainer._AppSettings.RecreatCommandmanagerTabOnNextStart = .CheckBox_RecreatCommandmanagerTabOnNextStart.Checked
            DataContainer._AppSettings.RecreatCommandmanagerTabOnEachStart = .CheckBox_RecreatCommandmanagerTabOnEachStart.Checked


        End With

        With private_UserControl_settings1

            DataContainer._AppSettings.CubeBuilder.WithParameters = .CheckBox_WithParameters.Checked
            ' The spinner Decimal values are assigned as they stand, so fractional sizes pass
            ' through to the settings unchanged by this code.
            DataContainer._AppSettings.CubeBuilder.SizeX = .NumericUpDown_SizeX.Value
            DataContainer._AppSettings.CubeBuilder.SizeY = .NumericUpDown_SizeY.Value
            DataContainer._AppSettings.CubeBuilder.SizeZ = .NumericUpDown_SizeZ.Value

        End With

        With private_UserControl_settings2

            ' NumericUpDown values are Decimal; CInt rounds them to integers, halves to even.
            DataContainer._AppSettings.ChangeColor.ColorR = CInt(.NumericUpDown_Red.Value)
            DataContainer._AppSettings.ChangeColor.ColorG = CInt(.NumericUpDown_Green.Value)
            DataContainer._AppSettings.ChangeColor.ColorB = CInt(.NumericUpDown_Blue.Value)
            ' This is always a fresh 16-element array, one entry per panel in order, whatever
            ' length was loaded.
            DataContainer._AppSettings.ChangeColor.CustomColors = New Integer() {Tools.ConvertColorToInteger(.Panel1.BackColor),
                                                                               Tools.ConvertColorToInteger(.Panel2.BackColor),
                                                                               Tools.ConvertColorToInteger(.Panel3.BackColor),
                                                                               Tools.ConvertColorToInteger(.Panel4.BackColor),
                                                                               Tools.ConvertColorToInteger(.Panel5.BackColor),
                                                                               Tools.ConvertColorToInteger(.Panel6.BackColor),
                                                                               Tools.ConvertColorToInteger(.Panel7.BackColor),
                                                                               Tools.ConvertColorToInteger(.Panel8.BackColor),
                                                                               Tools.ConvertColorToInteger(.Panel9.BackColor),
                                                                               Tools.ConvertColorToInteger(.Panel10.BackColor),
                                                                               Tools.ConvertColorToInteger(.Panel11.BackColor),
                                                                               Tools.ConvertColorToInteger(.Panel12.BackColor),
                                                                               Tools.ConvertColorToInteger(.Panel13.BackColor),
                                                                               Tools.ConvertColorToInteger(.Panel14.BackColor),
                                                                               Tools.ConvertColorToInteger(.Panel15.BackColor),
                                                                               Tools.ConvertColorToInteger(.Panel16.BackColor)}

        End With

        With private_UserControl_settings3

            ' SelectedIndex -1 (nothing selected) matches no case, so the previous setting stays.
            ' The same holds for each combo mapping below.
            Select Case .ComboBox_BoundingShape.SelectedIndex
                Case 0
                    DataContainer._AppSettings.Bounding.BoundingShape = MyConst.myBoundaryShapeType.Box
                Case 1
                    DataContainer._AppSettings.Bounding.BoundingShape = MyConst.myBoundaryShapeType.Cylinder
            End Select

            Select Case .ComboBox_InputGeometry.SelectedIndex
                Case 0
                    DataContainer._AppSettings.Bounding.InputGeometry = MyConst.myInputGeometry.SolidBody
                Case 1
                    DataContainer._AppSettings.Bounding.InputGeometry = MyConst.myInputGeometry.FacesBody
                Case 2
                    DataContainer._AppSettings.Bounding.InputGeometry = MyConst.myInputGeometry.SolidFacesBody
            End Select

            Select Case .ComboBox_GeneratedGeometry.SelectedIndex
                Case 0
                    DataContainer._AppSettings.Bounding.GeneratedGeometry = MyConst.myGeneratedGeometry.None
                Case 1
                    DataContainer._AppSettings.Bounding.GeneratedGeometry = MyConst.myGeneratedGeometry.Sketch
                Case 2
                    DataContainer._AppSettings.Bounding.GeneratedGeometry = MyConst.myGeneratedGeometry.SolidBody
                Case 3
                    DataContainer._AppSettings.Bounding.GeneratedGeometry = MyConst.myGeneratedGeometry.SurfaceBody
            End Select

            DataContainer._AppSettings.Bounding.HideGeometry = .CheckBox_HideGeometry.Checked

            DataContainer._AppSettings.Bounding.UseExtensions = .CheckBox_UseExtensions.Checked

            ' The extension, radius and round-step values go straight from the spinners, so the
            ' saved range is whatever the designer allows.
            DataContainer._AppSettings.Bounding.Xplus = .NumericUpDown_Extension_Xplus.Value
            DataContainer._AppSettings.Bounding.Xminus = .NumericUpDown_Extension_Xminus.Value
            DataContainer._AppSettings.Bounding.Yplus = .NumericUpDown_Extension_Yplus.Value
            DataContainer._AppSettings.Bounding.Yminus = .NumericUpDown_Extension_Yminus.Value
            DataContainer._AppSettings.Bounding.Zplus = .NumericUpDown_Extension_Zplus.Value
            DataContainer._AppSettings.Bounding.Zminus = .NumericUpDown_Extension_Zminus.Value

            DataContainer._AppSettings.Bounding.Radius = .NumericUpDown_Extension_Radius.Value

            DataContainer._AppSettings.Bounding.RoundDimensionsUp = .CheckBox_RoundDimensionsUp.Checked
            DataContainer._AppSettings.Bounding.RoundStepValue = .NumericUpDown_RoundStepValue.Value

            DataContainer._AppSettings.Bounding.AlwaysAtEnd = .CheckBox_AlwaysAtEnd.Checked

            Select Case .ComboBox_DimensionStepInterpretation.SelectedIndex
                Case 0
                    DataContainer._AppSettings.Bounding.DimensionStepInterpretation = MyConst.myDimensionStepInterpretationType.Symetric
                Case 1
                    DataContainer._AppSettings.Bounding.DimensionStepInterpretation = MyConst.myDimensionStepInterpretationType.AddOnEachSide
            End Select

            ' Taken from the form's properties, not from the page's own vX/vY/vZ, so the page must
            ' hand any axis change back through the form.
            DataContainer._AppSettings.Bounding.CylinderAxis_Vx = vX
            DataContainer._AppSettings.Bounding.CylinderAxis_Vy = vY
            DataContainer._AppSettings.Bounding.CylinderAxis_Vz = vZ

            ' CByte throws OverflowException outside 0 to 255 and rounds fractions, so the
            ' spinner's range must stay within a byte.
            DataContainer._AppSettings.Bounding.PrpMngrDigitsNumber = CByte(.NumericUpDown_PrpMngrDigitsNumber.Value)
            DataContainer._AppSettings.Bounding.PrpMngrXName_Box = .TextBox_PrpMngrXName_Box.Text
            DataContainer._AppSettings.Bounding.PrpMngrYName_Box = .TextBox_PrpMngrYName_Box.Text
            DataContainer._AppSettings.Bounding.PrpMngrZName_Box = .TextBox_PrpMngrZName_Box.Text
            DataContainer._AppSettings.Bounding.PrpMngrDiameterName_Cylinder = .TextBox_PrpMngrDiameterName_Cylinder.Text
            DataContainer._AppSettings.Bounding.PrpMngrHighName_Cylinder = .TextBox_PrpMngrHighName_Cylinder.Text
            DataContainer._AppSettings.Bounding.PrpMngrBoundingStringName_Box = .TextBox_PrpMngrBoundingStringName_Box.Text
            DataContainer._AppSettings.Bounding.PrpMngrBoundingStringValue_Box = .TextBox_PrpMngrBoundingStringValue_Box.Text
            DataContainer._AppSettings.Bounding.PrpMngrBoundingStringName_Cylinder = .TextBox_PrpMngrBoundingStringName_Cylinder.Text
            DataContainer._AppSettings.Bounding.PrpMngrBoundingStringValue_Cylinder = .TextBox_PrpMngrBoundingStringValue_Cylinder.Text

        End With

    End Sub

    ''' <summary>
    ''' Only sets DialogResult and closes; nothing is copied into the settings here.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub

    ''' <summary>
    ''' DataContainer._AppSettings is written only by UpdateAppSettingsContainer, so closing with
    ''' Cancel leaves it as loaded.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Me.Close()

    End Sub

    ''' <summary>
    ''' Node order fixes the indexes AfterSelect switches on: 0 general, 1 cube, 2 color, 3
    ''' bounding. BeginUpdate and EndUpdate suppress redrawing while the nodes are added.
    ''' </summary>
    Private Sub InitializeTreeView()


        '*** Initialize the settings treeview.
        TreeView_Settings.BeginUpdate()

        ' Captions come from the language strings; only node position, not text, drives page
        ' switching.
        TreeView_Settings.Nodes.Add((DataContainer._LangStr.Form_Settings.SettingsItem_General).ts)
        TreeView_Settings.Nodes.Add((DataContainer._LangStr.Form_Settings.SettingsItem_CreateCube).ts)
        TreeView_Settings.Nodes.Add((DataContainer._LangStr.Form_Settings.SettingsItem_ChangeModelColor).ts)
        TreeView_Settings.Nodes.Add((DataContainer._LangStr.Form_Settings.SettingsItem_BoundingBoxOrCylinder).ts)

        TreeView_Settings.EndUpdate()

    End Sub

    ''' <summary>
    ''' Runs on every activation; FirstTimeFormActive limits the focus move to the first one.
    ''' </summary>
    Private Sub Form_Settings_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        If FirstTimeFormActive Then
            TreeView_Settings.Focus()
            FirstTimeFormActive = False
        End If

    End Sub

    ''' <summary>
    ''' Order matters here. The tree nodes exist before anything selects one, captions are set
    ''' before BindAppSettingsToUI fills values and combo items, and selecting node 0 last brings
    ''' the general page into Panel1 through AfterSelect.
    ''' </summary>
    Private Sub Form_Settings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        InitializeTreeView()

        ' The title joins the assembly's product name with the localized settings caption.
        Me.Text = My.Application.Info.ProductName & " - " & DataContainer._LangStr.Form_Settings.SettingsText.ts

        Cancel_Button.Text = DataContainer._LangStr.General.btnCancel_Text.ts
        OK_Button.Text = DataContainer._LangStr.General.btnOK_Text.ts
        Label_ApplyLanguageChange.Text = DataContainer._LangStr.General.lblApplyLanguageChange.ts

        Dim myForm_SettingsGeneral_Strings = DataContainer._LangStr.Form_SettingsGeneral

        With private_UserControl_settings0
            ' Pages 0 and 1 are parented here. Pages 2 and 3 get a parent only when their node is
            ' selected.
            .Parent = Panel1
            .Dock = DockStyle.Fill
            .GroupBox_Logging.Text = (myForm_SettingsGeneral_Strings.SET_gbLogging_Text).ts
            .CheckBox_DoLogging.Text = (myForm_SettingsGeneral_Strings.SET_chbDoLogging_Text).ts
            .CheckBox_AppendToLogFile.Text = (myForm_SettingsGeneral_Strings.SET_chbAppendToLogFile_Text).ts
            .Label_DecimalPointCharacter.Text = (myForm_SettingsGeneral_Strings.SET_lblDecimalPointCharacter).ts
            .GroupBox_LanguageSettings.Text = (myForm_SettingsGeneral_Strings.SET_gbLanguageSettings).ts
            .CheckBox_SetLanguageBySWx.Text = (myForm_SettingsGeneral_Strings.SET_chbSetLanguageBySWx).ts
            .Label_SelectLanguage.Text = (myForm_SettingsGeneral_Strings.SET_lblSelectLanguage).ts
            .CheckBox_RecreatCommandmanagerTabOnEachStart.Text = (myForm_SettingsGeneral_Strings.SET_chbRecreatCommandmanagerTabOnEachStart).ts
            .CheckBox_RecreatCommandmanagerTabOnNextStart.Text = (myForm_SettingsGeneral_Strings.SET_chbRecreatCommandmanagerTabOnNextStart).ts

        End With

        Dim myForm_SettingsCube_Strings = DataContainer._LangStr.Form_SettingsCube

        With private_UserControl_settings1
            .Parent = Panel1
            .Dock = DockStyle.Fill
            .CheckBox_WithParameters.Text = (myForm_SettingsCube_Strings.SET_chbWithParameters).ts
            .GroupBox_Dimensions.Text = (myForm_SettingsCube_Strings.SET_chbCubeDimensions).ts
        End With

        Dim myForm_SettingsChangeColor_Strings = DataContainer._LangStr.Form_SettingsChangeColor

        ' No Parent or Dock is set for this page; AfterSelect does both when node 2 is chosen.
        With private_UserControl_settings2
            .GroupBox_SetColor.Text = (myForm_SettingsChangeColor_Strings.SET_gbSetColor).ts
            .Button_Reset.Text = (myForm_SettingsChangeColor_Strings.SET_btnButton_Reset).ts
            .GroupBox_CustomColors.Text = (myForm_SettingsChangeColor_Strings.SET_gbCustomColors).ts
            .Button_SaveCurrentColor.Text = (myForm_SettingsChangeColor_Strings.SET_btnSaveCurrentColor).ts
        End With

        Dim myForm_SettingsBounding_Strings = DataContainer._LangStr.Form_SettingsBounding

        ' Captions only; the combo items for this page are added later in BindAppSettingsToUI.
        With private_UserControl_settings3

            .GroupBox_DefaultOptions.Text = myForm_SettingsBounding_Strings.SET_gbDefaultOptions.ts
            .Label_BoundaryShapeType.Text = myForm_SettingsBounding_Strings.SET_lblBoundaryShapeType.ts
            .Label_InputGeometry.Text = myForm_SettingsBounding_Strings.SET_lblInputGeometry.ts
            .Label_GeneratedGeometry.Text = myForm_SettingsBounding_Strings.SET_lblGeneratedGeometry.ts
            .CheckBox_HideGeometry.Text = myForm_SettingsBounding_Strings.SET_chbHideGeometry.ts
            .CheckBox_UseExtensions.Text = myForm_SettingsBounding_Strings.SET_chbUseExtensions.ts
            .GroupBox_Extensions.Text = myForm_SettingsBounding_Strings.SET_gbExtensions.ts
            .Label_Radius.Text = myForm_SettingsBounding_Strings.SET_lblRadius.ts
            .GroupBox_Dimensions.Text = myForm_SettingsBounding_Strings.SET_gbDimensions.ts
            .CheckBox_RoundDimensionsUp.Text = myForm_SettingsBounding_Strings.SET_chbRoundDimensionsUp.ts
            .Label_RoundStepValue.Text = myForm_SettingsBounding_Strings.SET_lblRoundStepValue.ts
            .Label_DimensionStepInterpretation.Text = myForm_SettingsBounding_Strings.SET_lblDimensionStepInterpretation.ts
            .Label_CylinderVector.Text = myForm_SettingsBounding_Strings.SET_lblCylinderVector.ts
            .CheckBox_AlwaysAtEnd.Text = myForm_SettingsBounding_Strings.SET_chbAlwaysAtEnd.ts
            .GroupBox_SWxPrpMngr.Text = myForm_SettingsBounding_Strings.SET_gbSWxPrpMngr.ts
            .Label_PrpMngrDigitsNumber.Text = myForm_SettingsBounding_Strings.SET_lblPrpMngrDigitsNumber.ts
            .Label_PrpMngrXName_Box.Text = myForm_SettingsBounding_Strings.SET_lblPrpMngrXName_Box.ts
            .Label_PrpMngrYName_Box.Text = myForm_SettingsBounding_Strings.SET_lblPrpMngrYName_Box.ts
            .Label_PrpMngrZName_Box.Text = myForm_SettingsBounding_Strings.SET_lblPrpMngrZName_Box.ts
            .Label_PrpMngrDiameterName_Cylinder.Text = myForm_SettingsBounding_Strings.SET_lblPrpMngrDiameterName_Cylinder.ts
            .Label_PrpMngrHighName_Cylinder.Text = myForm_SettingsBounding_Strings.SET_lblPrpMngrHighName_Cylinder.ts
            .Label_PrpMngrBoundingStringName_Box.Text = myForm_SettingsBounding_Strings.SET_lblPrpMngrBoundingStringName_Box.ts
            .Label_PrpMngrBoundingStringValue_Box.Text = myForm_SettingsBounding_Strings.SET_lblPrpMngrBoundingStringValue_Box.ts
            .Label_PrpMngrBoundingStringName_Cylinder.Text = myForm_SettingsBounding_Strings.SET_lblPrpMngrBoundingStringName_Cylinder.ts
            .Label_PrpMngrBoundingStringValue_Cylinder.Text = myForm_SettingsBounding_Strings.SET_lblPrpMngrBoundingStringValue_Cylinder.ts

        End With

        ' Must follow the caption block and run only once, since it appends combo items.
        BindAppSettingsToUI()

        ' Setting SelectedNode raises AfterSelect, which docks page 0 and detaches page 1 that was
        ' parented above.
        TreeView_Settings.SelectedNode = TreeView_Settings.Nodes(0)

    End Sub


    ''' <summary>
    ''' Shows the page for the chosen node. The matching page is docked into Panel1, then every
    ''' other page has its Parent cleared, which removes it from Panel1 while the instance and its
    ''' values live on in the fields. An index outside 0 to 3 matches no case and detaches all four
    ''' pages.
    ''' </summary>
    Private Sub TreeView_Settings_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView_Settings.AfterSelect

        Select Case e.Node.Index
            Case 0
                private_UserControl_settings0.Parent = Panel1
                private_UserControl_settings0.Dock = DockStyle.Fill

            Case 1
                private_UserControl_settings1.Parent = Panel1
                private_UserControl_settings1.Dock = DockStyle.Fill

            Case 2
                private_UserControl_settings2.Parent = Panel1
                private_UserControl_settings2.Dock = DockStyle.Fill

            Case 3
                private_UserControl_settings3.Parent = Panel1
                private_UserControl_settings3.Dock = DockStyle.Fill
        End Select

        ' Each test is independent, so after any selection from 0 to 3 exactly one page stays in
        ' Panel1.
        If e.Node.Index <> 0 Then
            private_UserControl_settings0.Parent = Nothing
        End If
        If 1 <> e.Node.Index Then
            private_UserControl_settings1.Parent = Nothing
        End If
        If 2 <> e.Node.Index Then
            private_UserControl_settings2.Parent = Nothing
        End If
        If 3 <> e.Node.Index Then
            private_UserControl_settings3.Parent = Nothing
        End If

    End Sub

#End Region

End Class
