' Builds and runs a PropertyManager page that edits the settings of a bounding-shape feature, both
' when creating one and when editing an existing one. Init creates a BoundingDialogBoxCmd, which
' loads either default settings or the feature's stored settings. CreatePage then creates the page
' and its handler, and AddControls builds every group and control from the command's _DlgSettings.
' While building the comboboxes, AddControls also fills index-to-enum tables inside that settings
' object. The *_ItemChanged methods and the properties below later use those tables to turn a
' combobox index back into a setting, keeping control visibility and _DlgSettings in step. Control
' IDs are handed out in sequence by GetID as the fields are initialised, so the ID of each control
' depends on the order of the declarations.
Imports System.Runtime.InteropServices
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

''' <summary>
''' Holds the page, its handler, the command with the shared settings, and one field per control.
''' Controls in assembly-only groups stay Nothing when the document is not an assembly.
''' </summary>
Public Class BoundingDialogBox
    Private private_SwApp As SldWorks
    Private private_SwAddin As SwAddin
    Private private_Handler As BoundingDialogBoxHandler
    Private private_PMPage As IPropertyManagerPage2
    Private private_Part As IModelDoc2
    Private private_PMPControl As IPropertyManagerPageControl
    Private m_swPageCmd As BoundingDialogBoxCmd
    ''' <summary>
    ''' Stays Nothing unless Init receives a feature. In edit mode both ReadFeatureDlgSettings and
    ''' the page title in CreatePage read from this field.
    ''' </summary>
    Private m_feature As Feature = Nothing

    ''' <summary>
    ''' Starts at -1 because GetID increments before it returns, so the first ID handed out is 0.
    ''' This initializer must stay above the ID fields: VB runs field initializers in textual order,
    ''' and the counter has to be reset before the first GetID call.
    ''' </summary>
    Private private_IDindex As Integer = -1
    ''' <summary>
    ''' True only between the start and the end of Init. Setters that run while controls are being
    ''' built therefore see it as True.
    ''' </summary>
    Private private_InDesignTime As Boolean
    ''' <summary>
    ''' Localised caption and tip source. Each entry is turned into display text with .ts() at the
    ''' point where a control is added.
    ''' </summary>
    Private sStr As myBounding_Strings = DataContainer._LangStr.Bounding_utility

    'Create Group Box control Variables -------
    Private m_Group_BoundingShape As IPropertyManagerPageGroup
    ''' <summary>
    ''' Radio options for the shape. AddControls checks exactly one of them from the stored
    ''' BoundingShape.
    ''' </summary>
    Private m_Option_Box As IPropertyManagerPageOption
    Private m_Option_Cylinder As IPropertyManagerPageOption
    Private m_Group_PartsToInclude As IPropertyManagerPageGroup
    ''' <summary>
    ''' The AllParts checkbox and the parts selection box exist only in assemblies. Code that
    ''' touches them must first test AssemblyCase.
    ''' </summary>
    Private m_Checkbox_AllParts As IPropertyManagerPageCheckbox
    Private m_Selectionbox_Parts As IPropertyManagerPageSelectionbox
    Private m_Checkbox_BoundingPerPart As IPropertyManagerPageCheckbox
    Private m_Group_InputGeometry As IPropertyManagerPageGroup
    Private m_Combobox_InputGeometry As IPropertyManagerPageCombobox
    Private m_Group_WhereToCreateFeature As IPropertyManagerPageGroup
    Private m_Combobox_WhereToCreateFeature As IPropertyManagerPageCombobox
    Private m_Group_BoundingOrientation As IPropertyManagerPageGroup
    Private m_Combobox_BoundingOrientation As IPropertyManagerPageCombobox
    ''' <summary>
    ''' Only one of three things is shown in the orientation group, depending on the chosen
    ''' orientation: the coordinate-system box, or the matrix textbox together with the capture
    ''' button.
    ''' </summary>
    Private m_Selectionbox_CoordinateSystem As IPropertyManagerPageSelectionbox
    Private m_Textbox_Matrix As IPropertyManagerPageTextbox
    Private m_Button_CaptureMatrix As IPropertyManagerPageButton
    Private m_Group_GeneratedGeometry As IPropertyManagerPageGroup
    Private m_Combobox_GeneratedGeometry As IPropertyManagerPageCombobox
    Private m_Checkbox_HideGeometry As IPropertyManagerPageCheckbox
    Private m_Group_Extensions As IPropertyManagerPageGroup
    ''' <summary>
    ''' Six directional extension numberboxes and a radius numberbox. Which of them are visible
    ''' depends on the shape (see Enabled_ExtensionValues).
    ''' </summary>
    Private m_Numberbox_Xplus As PropertyManagerPageNumberbox
    Private m_Numberbox_Xminus As PropertyManagerPageNumberbox
    Private m_Numberbox_Yplus As PropertyManagerPageNumberbox
    Private m_Numberbox_Yminus As PropertyManagerPageNumberbox
    Private m_Numberbox_Zplus As PropertyManagerPageNumberbox
    Private m_Numberbox_Zminus As PropertyManagerPageNumberbox
    Private m_Numberbox_Radius As PropertyManagerPageNumberbox
    ''' <summary>
    ''' Each label is placed by hand beside its numberbox through Top, Left and Width rather than by
    ''' automatic layout.
    ''' </summary>
    Private m_Label_Xplus As PropertyManagerPageLabel
    Private m_Label_Xminus As PropertyManagerPageLabel
    Private m_Label_Yplus As PropertyManagerPageLabel
    Private m_Label_Yminus As PropertyManagerPageLabel
    Private m_Label_Zplus As PropertyManagerPageLabel
    Private m_Label_Zminus As PropertyManagerPageLabel
    Private m_Label_Radius As PropertyManagerPageLabel
    Private m_Group_RoundDimensionsUp As IPropertyManagerPageGroup
    Private m_Numberbox_RoundStepValue As PropertyManagerPageNumberbox
    Private m_Group_Options As IPropertyManagerPageGroup
    Private m_Checkbox_AlwaysAtEnd As IPropertyManagerPageCheckbox

    ''' <summary>
    ''' The IDs are consecutive integers in declaration order: this group gets 0, Option_Box 1,
    ''' Option_Cylinder 2, Group_PartsToInclude 3, and so on up to Checkbox_AlwaysAtEnd at 36.
    ''' Inserting or moving any ID field renumbers every ID after it.
    ''' </summary>
    Public m_IDGroup_BoundingShape As Integer = GetID()
    Public m_IDOption_Box As Integer = GetID()
    Public m_IDOption_Cylinder As Integer = GetID()

    ''' <summary>
    ''' IDs for the assembly-only controls are reserved even in part documents, so the numbering of
    ''' later controls does not change with the document type.
    ''' </summary>
    Public m_IDGroup_PartsToInclude As Integer = GetID()
    Public m_IDCheckbox_AllParts As Integer = GetID()
    Public m_IDSelectionbox_Parts As Integer = GetID()

    Public m_IDGroup_InputGeometry As Integer = GetID()
    Public m_IDCombobox_InputGeometry As Integer = GetID()

    Public m_IDGroup_WhereToCreateFeature As Integer = GetID()
    Public m_IDCombobox_WhereToCreateFeature As Integer = GetID()

    Public m_IDGroup_BoundingOrientation As Integer = GetID()
    Public m_IDCombobox_BoundingOrientation As Integer = GetID()
    Public m_IDSelectionbox_CoordinateSystem As Integer = GetID()
    Public m_IDTextbox_Matrix As Integer = GetID()
    Public m_IDButton_CaptureMatrix As Integer = GetID()

    Public m_IDGroup_GeneratedGeometry As Integer = GetID()
    Public m_IDCombobox_GeneratedGeometry As Integer = GetID()
    Public m_IDCheckbox_HideGeometry As Integer = GetID()

    Public m_IDGroup_Extensions As Integer = GetID()
    Public m_IDNumberbox_Xplus As Integer = GetID()
    Public m_IDNumberbox_Xminus As Integer = GetID()
    Public m_IDNumberbox_Yplus As Integer = GetID()
    Public m_IDNumberbox_Yminus As Integer = GetID()
    Public m_IDNumberbox_Zplus As Integer = GetID()
    Public m_IDNumberbox_Zminus As Integer = GetID()
    Public m_IDNumberbox_Radius As Integer = GetID()
    ''' <summary>
    ''' The label IDs are private but still draw from the same counter, so they occupy 26 to 32 in
    ''' the sequence.
    ''' </summary>
    Private m_IDLabel_Xplus As Integer = GetID()
    Private m_IDLabel_Xminus As Integer = GetID()
    Private m_IDLabel_Yplus As Integer = GetID()
    Private m_IDLabel_Yminus As Integer = GetID()
    Private m_IDLabel_Zplus As Integer = GetID()
    Private m_IDLabel_Zminus As Integer = GetID()
    Private m_IDLabel_Radius As Integer = GetID()

    Public m_IDGroup_RoundDimensionsUp As Integer = GetID()
    Public m_IDNumberbox_RoundStepValue As Integer = GetID()

    Public m_IDGroup_Options As Integer = GetID()
    Public m_IDCheckbox_AlwaysAtEnd As Integer = GetID()

    ''' <summary>
    ''' Every call advances the shared counter by one and returns the new value. The ID fields call
    ''' it during construction, and any later call would hand out a number above 36.
    ''' </summary>
    Private Function GetID() As Integer
        private_IDindex += 1
        Return private_IDindex
    End Function

    ''' <summary>
    ''' Init must run before Show. It loads the settings before building the page, because
    ''' AddControls reads every initial control state from the command's settings object.
    ''' </summary>
    Public Sub Init(ByVal SwAppIn As SldWorks, ByVal PartIn As IModelDoc2, ByVal SwAddinIn As SwAddin, _
                          ByVal FeatureIn As Feature, ByVal cmdStateIn As MyConst.swMyPageCmdState)
        private_InDesignTime = True
        private_SwApp = SwAppIn
        private_SwAddin = SwAddinIn
        private_Part = PartIn
        ' A Nothing feature leaves m_feature unchanged. Edit mode therefore depends on the caller
        ' passing a real feature.
        If (Not FeatureIn Is Nothing) Then m_feature = FeatureIn
        ' Clears the document selection before the page exists, so the selection boxes do not
        ' start out holding entities picked earlier.
        private_Part.ClearSelection2(True)

        m_swPageCmd = New BoundingDialogBoxCmd
        ' The command is given the application and the document before any settings are loaded
        ' into it.
        m_swPageCmd.Init(private_SwApp, private_Part)

        ' Create mode starts from defaults for the document type. Every other state reads the
        ' settings stored in m_feature.
        If cmdStateIn = MyConst.swMyPageCmdState.swCmdCreate Then
            m_swPageCmd.LoadDefaultDlgSettings(private_Part.GetType)
        Else
            m_swPageCmd.ReadFeatureDlgSettings(m_feature, private_Part.GetType)
        End If

        ' The page has to exist first, because AddControls returns at once when private_PMPage is
        ' Nothing.
        CreatePage(cmdStateIn)
        ' The settings object passed here is the command's own _DlgSettings. Tables filled in
        ' AddControls and the later property accessors therefore all work on the same instance.
        AddControls(m_swPageCmd._DlgSettings, cmdStateIn)
        ' Construction is over, so InDesignTime now reports False for later control events.
        private_InDesignTime = False
    End Sub

    Public Sub Show()
        ' Displays the page that Init built; Init must have completed first.
        private_PMPage.Show()
    End Sub

    ''' <summary>
    ''' Creates the handler first and passes it this dialog, because the page is created with that
    ''' handler as its event target.
    ''' </summary>
    Private Sub CreatePage(ByVal cmdStateIn As MyConst.swMyPageCmdState)
        private_Handler = New BoundingDialogBoxHandler
        private_Handler.Init(private_SwApp, private_SwAddin, Me, cmdStateIn)

        'Create the PropertyManagerPage
        Dim PageOptions As Integer
        ' The page gets OK and Cancel buttons and is created locked; the three flags are OR-ed
        ' into one integer mask.
        PageOptions = CInt(swPropertyManagerPageOptions_e.swPropertyManagerOptions_OkayButton Or _
                           swPropertyManagerPageOptions_e.swPropertyManagerOptions_CancelButton Or _
                           swPropertyManagerPageOptions_e.swPropertyManagerOptions_LockedPage)

        ' CreatePropertyManagerPage writes its error code here, and the code below does not read
        ' it.
        Dim Errors As Integer

        Dim PageTitle As String
        ' A new feature shows the localised dialog name as its title. Editing shows the existing
        ' feature's name, which requires m_feature to be set.
        If cmdStateIn = MyConst.swMyPageCmdState.swCmdCreate Then
            PageTitle = sStr.DialogName.ts()
        Else
            PageTitle = m_feature.Name
        End If

        private_PMPage = private_SwApp.CreatePropertyManagerPage(PageTitle, _
                                                  PageOptions, _
                                                  private_Handler, _
                                                  Errors)
    End Sub

    ''' <summary>
    ''' Adds the groups in a fixed order: shape, parts (assemblies only), input geometry, where to
    ''' create (assemblies only), orientation, generated geometry, options, rounding, and
    ''' extensions. Besides setting control states, it writes the combobox index tables into
    ''' DlgSettingsIn.
    ''' </summary>
    Private Sub AddControls(ByRef DlgSettingsIn As MyBoundingDlgSettings, ByVal cmdStateIn As MyConst.swMyPageCmdState)
        If (private_PMPage Is Nothing) Then
            Exit Sub
        End If

        'Add a help message for the entire PropertyManagerPage
        'The help message appears as a ToolTip below the title in the PropertyManagerPage
        private_PMPage.SetMessage3(sStr.MessageText.ts(), 4, 1, sStr.MessageName.ts())


        'BOUNDING SHAPE
        'Add the Group Box
        Dim groupBoxOptions, Options As Integer
        ' Every plain group is created expanded and visible. Only rounding and extensions add a
        ' checkbox to the group header.
        groupBoxOptions = CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded Or swAddGroupBoxOptions_e.swGroupBoxOptions_Visible)
        m_Group_BoundingShape = private_PMPage.AddGroupBox(m_IDGroup_BoundingShape, sStr.BoundingShape_GroupName.ts(), groupBoxOptions)

        'Add the Option controls
        Dim controlType As Integer = 0
        ' These locals are reused for each control below, so each block sets its own type, ID,
        ' alignment and options before calling AddControl.
        Dim controlId As Integer = m_IDOption_Box
        ' Pixel widths are set afterwards through the control's Width property.
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Option)
        Options = 3
        Dim leftAlign As Integer = 1
        m_Option_Box = m_Group_BoundingShape.AddControl(controlId, CType(controlType, Short), sStr.BoundingShape_OptionBox_Caption.ts(), CType(leftAlign, Short), Options, sStr.BoundingShape_OptionBox_Tip.ts())
        ' Marks the box option as the first of its radio group, so the two options act as one
        ' exclusive pair.
        m_Option_Box.Style = swPropMgrPageOptionStyle_e.swPropMgrPageOptionStyle_FirstInGroup
        If m_Option_Box IsNot Nothing Then
            ' Box and cylinder share Top 0 and sit side by side, at Left 2 and Left 70.
            m_Option_Box.Top = 0
            m_Option_Box.Left = 2
            m_Option_Box.Width = 60
        End If

        controlId = m_IDOption_Cylinder
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Option)
        Options = 7
        leftAlign = 1
        m_Option_Cylinder = m_Group_BoundingShape.AddControl(controlId, CType(controlType, Short), sStr.BoundingShape_OptionCylinder_Caption.ts(), CType(leftAlign, Short), Options, sStr.BoundingShape_OptionCylinder_Tip.ts())

        ' Checks the option that matches the stored shape. Any value other than Box or Cylinder
        ' falls back to Box.
        If m_Option_Box IsNot Nothing AndAlso m_Option_Cylinder IsNot Nothing Then
            m_Option_Cylinder.Top = 0
            m_Option_Cylinder.Left = 70
            Select Case DlgSettingsIn.BoundingShape
                Case MyConst.myBoundaryShapeType.Box
                    m_Option_Box.Checked = True
                Case MyConst.myBoundaryShapeType.Cylinder
                    m_Option_Cylinder.Checked = True
                Case Else
                    m_Option_Box.Checked = True
            End Select
        End If

        'PARTS TO INCLUDE
        If DlgSettingsIn.AssemblyCase Then
            ' Built only for assemblies. In a part document the parts group, checkbox and
            ' selection box are never created.
            groupBoxOptions = CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded Or swAddGroupBoxOptions_e.swGroupBoxOptions_Visible)
            m_Group_PartsToInclude = private_PMPage.AddGroupBox(m_IDGroup_PartsToInclude, sStr.PartsToInclude_GroupName.ts(), groupBoxOptions)

            'Checkbox
            controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Checkbox)
            leftAlign = 2
            controlId = m_IDCheckbox_AllParts
            Options = 3
            m_Checkbox_AllParts = m_Group_PartsToInclude.AddControl(controlId, CType(controlType, Short), sStr.PartsToInclude_CheckboxAllParts_Caption.ts(), CType(leftAlign, Short), Options, sStr.PartsToInclude_CheckboxAllParts_Tip.ts())
            ' The checkbox starts from the stored AllParts value. That value is then used just
            ' below to decide whether the selection box is shown.
            m_Checkbox_AllParts.Checked = DlgSettingsIn.AllParts

            'Selection Box
            controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Selectionbox)
            leftAlign = 1
            controlId = m_IDSelectionbox_Parts
            Options = 3
            m_Selectionbox_Parts = m_Group_PartsToInclude.AddControl(controlId, CType(controlType, Short), sStr.PartsToInclude_SelectionboxParts_Caption.ts(), CType(leftAlign, Short), Options, sStr.PartsToInclude_SelectionboxParts_Tip.ts())

            If m_Selectionbox_Parts IsNot Nothing Then
                ' The box accepts only components and allows several of them, but not the same
                ' component twice.
                Dim items() As Integer = {swSelectType_e.swSelCOMPONENTS}
                m_Selectionbox_Parts.Height = 50
                m_Selectionbox_Parts.SetSelectionFilters(items)
                m_Selectionbox_Parts.SingleEntityOnly = False
                ' Uses the selection mark kept in the settings, so selections made through this
                ' box can be told apart from those of the coordinate-system box.
                m_Selectionbox_Parts.Mark = CInt(DlgSettingsIn._SelectionMark_Components)
                m_Selectionbox_Parts.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectComponent)
                m_Selectionbox_Parts.SetCalloutLabel(sStr.PartsToInclude_SelectionboxParts_Callout.ts())
                m_Selectionbox_Parts.SetSelectionColor(True, 104)
                m_Selectionbox_Parts.AllowMultipleSelectOfSameEntity = False

                ' Goes through the property rather than the control, so the setter's
                ' OnComponentSelect call also runs here, while InDesignTime is still True.
                If m_Checkbox_AllParts.Checked Then
                    Visible_Selectionbox_Parts = False
                Else
                    Visible_Selectionbox_Parts = True
                End If
            End If
        End If

        'INPUT GEOMETRY
        groupBoxOptions = CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded Or swAddGroupBoxOptions_e.swGroupBoxOptions_Visible)
        m_Group_InputGeometry = private_PMPage.AddGroupBox(m_IDGroup_InputGeometry, sStr.InputGeometry_GroupName.ts(), groupBoxOptions)

        'Combobox
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Combobox)
        leftAlign = 2
        controlId = m_IDCombobox_InputGeometry
        Options = CInt(swAddControlOptions_e.swControlOptions_Visible Or swAddControlOptions_e.swControlOptions_Enabled)
        m_Combobox_InputGeometry = m_Group_InputGeometry.AddControl(controlId, CType(controlType, Short), sStr.InputGeometry_ComboboxInputGeometry_Caption.ts(), CType(leftAlign, Short), Options, sStr.InputGeometry_ComboboxInputGeometry_Tip.ts())

        If m_Combobox_InputGeometry IsNot Nothing Then
            ' The three captions and the three _InputGeometryItems entries are filled in the same
            ' order. Combobox index i therefore maps to _InputGeometryItems(i); for example, index
            ' 1 maps to FacesBody.
            Dim aItems(2) As String

            aItems(0) = sStr.InputGeometry_ComboboxInputGeometry_ItemSolidBody.ts()
            aItems(1) = sStr.InputGeometry_ComboboxInputGeometry_ItemFacesBody.ts()
            aItems(2) = sStr.InputGeometry_ComboboxInputGeometry_ItemSolidAndFacesBody.ts()

            DlgSettingsIn._InputGeometryItems(0) = MyConst.myInputGeometry.SolidBody
            DlgSettingsIn._InputGeometryItems(1) = MyConst.myInputGeometry.FacesBody
            DlgSettingsIn._InputGeometryItems(2) = MyConst.myInputGeometry.SolidFacesBody

            ' The read-only edit style lets the user only pick from the list, so CurrentSelection
            ' is always one of the indices in the table.
            m_Combobox_InputGeometry.Style = swPropMgrPageComboBoxStyle_e.swPropMgrPageComboBoxStyle_EditBoxReadOnly Or swPropMgrPageComboBoxStyle_e.swPropMgrPageComboBoxStyle_AvoidSelectionText
            m_Combobox_InputGeometry.AddItems(aItems)
            ' The starting index comes from the settings object's default indexed member, applied
            ' to the stored InputGeometry value.
            m_Combobox_InputGeometry.CurrentSelection = DlgSettingsIn(DlgSettingsIn.InputGeometry)
        End If

        'WHERE TO CREATE FEATURE
        If DlgSettingsIn.AssemblyCase Then
            ' Assemblies only. This choice also decides below how many generated-geometry items
            ' are offered.
            groupBoxOptions = CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded Or swAddGroupBoxOptions_e.swGroupBoxOptions_Visible)
            m_Group_WhereToCreateFeature = private_PMPage.AddGroupBox(m_IDGroup_WhereToCreateFeature, sStr.WhereToCreateFeature_GroupName.ts(), groupBoxOptions)

            'Combobox
            controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Combobox)
            leftAlign = 2
            controlId = m_IDCombobox_WhereToCreateFeature
            Options = 3
            m_Combobox_WhereToCreateFeature = m_Group_WhereToCreateFeature.AddControl(controlId, CType(controlType, Short), sStr.WhereToCreateFeature_Combobox_Caption.ts(), CType(leftAlign, Short), Options, sStr.WhereToCreateFeature_Combobox_Tip.ts())
            If m_Combobox_WhereToCreateFeature IsNot Nothing Then
                Dim aItems(1) As String
                aItems(0) = sStr.WhereToCreateFeature_Combobox_ItemTopAssemblyLevel.ts()
                aItems(1) = sStr.WhereToCreateFeature_Combobox_ItemPartOrSubassemblyLevel.ts()

                ' Index 0 maps to AssemblyLevel and index 1 to PartLevel.
                ' Combobox_WhereToCreateFeature_ItemChanged reads the same table.
                DlgSettingsIn._WhereToCreateFeatureItems(0) = MyConst.myWhereToCreateFeature.AssemblyLevel
                DlgSettingsIn._WhereToCreateFeatureItems(1) = MyConst.myWhereToCreateFeature.PartLevel

                m_Combobox_WhereToCreateFeature.Style = swPropMgrPageComboBoxStyle_e.swPropMgrPageComboBoxStyle_EditBoxReadOnly Or swPropMgrPageComboBoxStyle_e.swPropMgrPageComboBoxStyle_AvoidSelectionText
                m_Combobox_WhereToCreateFeature.AddItems(aItems)
                ' Converts the stored enum back to a list index through the settings object, which
                ' keeps display and settings aligned.
                m_Combobox_WhereToCreateFeature.CurrentSelection = DlgSettingsIn.WhereToCreateFeature_GetItemIndex(DlgSettingsIn.WhereToCreateFeature)
            End If
        End If

        'BOUNDING ORIENTATION
        groupBoxOptions = CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded Or swAddGroupBoxOptions_e.swGroupBoxOptions_Visible)
        m_Group_BoundingOrientation = private_PMPage.AddGroupBox(m_IDGroup_BoundingOrientation, sStr.BoundingOrientation_GroupName.ts(), groupBoxOptions)

        'Combobox
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Combobox)
        leftAlign = 2
        controlId = m_IDCombobox_BoundingOrientation
        Options = 3
        m_Combobox_BoundingOrientation = m_Group_BoundingOrientation.AddControl(controlId, CType(controlType, Short), sStr.BoundingOrientation_ComboboxBoundingOrientation_Caption.ts(), CType(leftAlign, Short), Options, sStr.BoundingOrientation_ComboboxBoundingOrientation_Tip.ts())
        If m_Combobox_BoundingOrientation IsNot Nothing Then
            ' Four captions are prepared, but the array is handed to the settings object before
            ' AddItems. The combobox lists whatever that call leaves in the array.
            Dim aItems(3) As String
            aItems(0) = sStr.BoundingOrientation_ComboboxBoundingOrientation_ItemModelView.ts()
            aItems(1) = sStr.BoundingOrientation_ComboboxBoundingOrientation_ItemPartCoordSys.ts()
            aItems(2) = sStr.BoundingOrientation_ComboboxBoundingOrientation_ItemAsmCoordSys.ts()
            aItems(3) = sStr.BoundingOrientation_ComboboxBoundingOrientation_ItemRefCoordSys.ts()

            DlgSettingsIn.GetListBoundingOrientation(aItems)

            m_Combobox_BoundingOrientation.Style = swPropMgrPageComboBoxStyle_e.swPropMgrPageComboBoxStyle_EditBoxReadOnly Or swPropMgrPageComboBoxStyle_e.swPropMgrPageComboBoxStyle_AvoidSelectionText
            m_Combobox_BoundingOrientation.AddItems(aItems)
            ' The index is looked up from the stored orientation.
            ' Combobox_BoundingOrientation_ItemChanged maps it back through
            ' _BoundingOrientationItems.
            m_Combobox_BoundingOrientation.CurrentSelection = DlgSettingsIn.BoundingOrientation_GetItemIndex(DlgSettingsIn.BoundingOrientation)
        End If

        'Selection box
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Selectionbox)
        leftAlign = 1
        controlId = m_IDSelectionbox_CoordinateSystem
        Options = 3
        m_Selectionbox_CoordinateSystem = m_Group_BoundingOrientation.AddControl(controlId, CType(controlType, Short), sStr.BoundingOrientation_SelectionboxCoordSys_Caption.ts(), CType(leftAlign, Short), Options, sStr.BoundingOrientation_SelectionboxCoordSys_Tip.ts())
        ' A single-entity box that accepts coordinate systems only. It is shown only when the
        ' stored orientation is SldRefCoordSys, which is the same rule
        ' Combobox_BoundingOrientation_ItemChanged applies later.
        If m_Selectionbox_CoordinateSystem IsNot Nothing Then
            Dim aFilters(0) As Integer
            aFilters(0) = CInt(swSelectType_e.swSelCOORDSYS)
            m_Selectionbox_CoordinateSystem.Height = 13
            m_Selectionbox_CoordinateSystem.SetSelectionFilters(aFilters)
            m_Selectionbox_CoordinateSystem.SingleEntityOnly = True
            m_Selectionbox_CoordinateSystem.Mark = CInt(DlgSettingsIn._SelectionMark_CoordSys)
            m_Selectionbox_CoordinateSystem.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectVertex)
            m_Selectionbox_CoordinateSystem.SetCalloutLabel(sStr.BoundingOrientation_SelectionboxCoordSys_Callout.ts())
            m_Selectionbox_CoordinateSystem.SetSelectionColor(True, 105)
            If DlgSettingsIn.BoundingOrientation <> MyConst.myBoundingOrientation.SldRefCoordSys Then
                m_Selectionbox_CoordinateSystem.Visible = False
            End If
        End If

        'Textbox
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Textbox)
        leftAlign = 2
        controlId = m_IDTextbox_Matrix
        Options = 3
        m_Textbox_Matrix = m_Group_BoundingOrientation.AddControl(controlId, CType(controlType, Short), sStr.BoundingOrientation_TextboxMatrix_Caption.ts(), CType(leftAlign, Short), Options, sStr.BoundingOrientation_TextboxMatrix_Tip.ts())
        ' A read-only, multi-line view of the stored matrix text, shown only for the Matrix
        ' orientation.
        If m_Textbox_Matrix IsNot Nothing Then
            m_Textbox_Matrix.Height = 30
            m_Textbox_Matrix.Style = swPropMgrPageTextBoxStyle_e.swTextBoxStyle_Multiline Or swPropMgrPageTextBoxStyle_e.swTextBoxStyle_ReadOnly
            m_Textbox_Matrix.Text = DlgSettingsIn.ViewMatrix.GetString
            If DlgSettingsIn.BoundingOrientation <> MyConst.myBoundingOrientation.Matrix Then
                m_Textbox_Matrix.Visible = False
            End If
        End If

        'Button
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Button)
        controlId = m_IDButton_CaptureMatrix
        Options = 3
        leftAlign = 2
        m_Button_CaptureMatrix = m_Group_BoundingOrientation.AddControl(controlId, CType(controlType, Short), sStr.BoundingOrientation_ButtonCaptureMatrix_Caption.ts(), CType(leftAlign, Short), Options, sStr.BoundingOrientation_ButtonCaptureMatrix_Tip.ts())
        ' The capture button shares its visibility rule with the matrix textbox, so the two are
        ' always shown or hidden together.
        If m_Button_CaptureMatrix IsNot Nothing Then
            If DlgSettingsIn.BoundingOrientation <> MyConst.myBoundingOrientation.Matrix Then
                m_Button_CaptureMatrix.Visible = False
            End If
        End If

        'GENERATED GEOMETRY
        groupBoxOptions = CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded Or swAddGroupBoxOptions_e.swGroupBoxOptions_Visible)
        m_Group_GeneratedGeometry = private_PMPage.AddGroupBox(m_IDGroup_GeneratedGeometry, sStr.GeneratedGeometry_GroupName.ts(), groupBoxOptions)

        'Combobox
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Combobox)
        leftAlign = 2
        controlId = m_IDCombobox_GeneratedGeometry
        Options = 3
        m_Combobox_GeneratedGeometry = m_Group_GeneratedGeometry.AddControl(controlId, CType(controlType, Short), sStr.GeneratedGeometry_ComboboxGeneratedGeometry_Caption.ts(), CType(leftAlign, Short), Options, sStr.GeneratedGeometry_ComboboxGeneratedGeometry_Tip.ts())
        If m_Combobox_GeneratedGeometry IsNot Nothing Then
            Dim aItems() As String

            ' In an assembly with the feature at assembly level, only None and 3D sketch are
            ' offered. Otherwise all four items are. Because `And` is used, both conditions are
            ' evaluated even in parts.
            If DlgSettingsIn.AssemblyCase And DlgSettingsIn.WhereToCreateFeature = MyConst.myWhereToCreateFeature.AssemblyLevel Then
                ReDim aItems(1)
                aItems(0) = sStr.GeneratedGeometry_ComboboxGeneratedGeometry_ItemNone.ts()
                aItems(1) = sStr.GeneratedGeometry_ComboboxGeneratedGeometry_Item3DSketch.ts()

                ' Only the first two table entries are written in this branch.
                ' GeneratedGeometry_GetItemIndex must resolve the stored value against this
                ' shorter list.
                DlgSettingsIn._GeneratedGeometryItems(0) = MyConst.myGeneratedGeometry.None
                DlgSettingsIn._GeneratedGeometryItems(1) = MyConst.myGeneratedGeometry.Sketch
            Else
                ReDim aItems(3)
                aItems(0) = sStr.GeneratedGeometry_ComboboxGeneratedGeometry_ItemNone.ts()
                aItems(1) = sStr.GeneratedGeometry_ComboboxGeneratedGeometry_Item3DSketch.ts()
                aItems(2) = sStr.GeneratedGeometry_ComboboxGeneratedGeometry_ItemSolidBody.ts()
                aItems(3) = sStr.GeneratedGeometry_ComboboxGeneratedGeometry_ItemSurfaceBody.ts()

                ' In a part document the table maps 0 to None, 1 to Sketch, 2 to SolidBody and 3
                ' to SurfaceBody. For example, a stored SolidBody selects index 2.
                DlgSettingsIn._GeneratedGeometryItems(0) = MyConst.myGeneratedGeometry.None
                DlgSettingsIn._GeneratedGeometryItems(1) = MyConst.myGeneratedGeometry.Sketch
                DlgSettingsIn._GeneratedGeometryItems(2) = MyConst.myGeneratedGeometry.SolidBody
                DlgSettingsIn._GeneratedGeometryItems(3) = MyConst.myGeneratedGeometry.SurfaceBody
            End If

            m_Combobox_GeneratedGeometry.Style = swPropMgrPageComboBoxStyle_e.swPropMgrPageComboBoxStyle_EditBoxReadOnly Or swPropMgrPageComboBoxStyle_e.swPropMgrPageComboBoxStyle_AvoidSelectionText
            m_Combobox_GeneratedGeometry.AddItems(aItems)
            m_Combobox_GeneratedGeometry.CurrentSelection = DlgSettingsIn.GeneratedGeometry_GetItemIndex(DlgSettingsIn.GeneratedGeometry)
            ' When editing an existing feature, the kind of generated geometry cannot be changed,
            ' so the combobox is shown but disabled.
            If cmdStateIn = MyConst.swMyPageCmdState.swCmdEdit Then
                m_Combobox_GeneratedGeometry.Enabled = False
            End If
        End If

        'Checkbox
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Checkbox)
        leftAlign = 2
        controlId = m_IDCheckbox_HideGeometry
        Options = 3
        m_Checkbox_HideGeometry = m_Group_GeneratedGeometry.AddControl(controlId, CType(controlType, Short), sStr.GeneratedGeometry_CheckboxHideGeometry_Caption.ts(), CType(leftAlign, Short), Options, sStr.GeneratedGeometry_CheckboxHideGeometry_Tip.ts())
        ' Starts from the stored HideGeometry value. When None is selected, the check below
        ' overrides it so that there is nothing to hide.
        m_Checkbox_HideGeometry.Checked = DlgSettingsIn.HideGeometry
        ' Compares the shown index with the index of None, not with the enum value, because
        ' CurrentSelection holds a list position.
        If m_Combobox_GeneratedGeometry.CurrentSelection = DlgSettingsIn.GeneratedGeometry_GetItemIndex(MyConst.myGeneratedGeometry.None) Then
            m_Checkbox_HideGeometry.Checked = False
            m_Checkbox_HideGeometry.Enabled = False
        End If

        'OPTIONS
        groupBoxOptions = CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded Or swAddGroupBoxOptions_e.swGroupBoxOptions_Visible)
        m_Group_Options = private_PMPage.AddGroupBox(m_IDGroup_Options, sStr.Options_GroupName.ts(), groupBoxOptions)

        'Checkbox
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Checkbox)
        leftAlign = 2
        controlId = m_IDCheckbox_AlwaysAtEnd
        Options = 3
        m_Checkbox_AlwaysAtEnd = m_Group_Options.AddControl(controlId, CType(controlType, Short), sStr.Options_CheckboxAlwaysAtEnd_Caption.ts(), CType(leftAlign, Short), Options, sStr.Options_CheckboxAlwaysAtEnd_Tip.ts())
        m_Checkbox_AlwaysAtEnd.Checked = DlgSettingsIn.AlwaysAtEnd
        ' The always-at-end choice is fixed once the feature exists, so editing disables it.
        If cmdStateIn = MyConst.swMyPageCmdState.swCmdEdit Then
            m_Checkbox_AlwaysAtEnd.Enabled = False
        End If

        'ROUND DIMENSION UP
        groupBoxOptions = CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Checkbox Or swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded Or swAddGroupBoxOptions_e.swGroupBoxOptions_Visible)
        ' The header checkbox of this group stands for RoundDimensionsUp. It is expanded here and
        ' collapsed or expanded again at the end of AddControls.
        m_Group_RoundDimensionsUp = private_PMPage.AddGroupBox(m_IDGroup_RoundDimensionsUp, sStr.RoundDimensionsUp_GroupName.ts(), groupBoxOptions)
        m_Group_RoundDimensionsUp.Checked = DlgSettingsIn.RoundDimensionsUp
        m_Group_RoundDimensionsUp.Expanded = True

        'Numberbox
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Numberbox)
        leftAlign = 1
        controlId = m_IDNumberbox_RoundStepValue
        Options = 3
        m_Numberbox_RoundStepValue = m_Group_RoundDimensionsUp.AddControl(controlId, CType(controlType, Short), sStr.RoundDimensionsUp_NumberboxRound_Caption.ts(), CType(leftAlign, Short), Options, sStr.RoundDimensionsUp_NumberboxRound_Tip.ts())
        If m_Numberbox_RoundStepValue IsNot Nothing Then
            ' The step value is unitless, limited to 0.0 through 1.0, and moves in increments of
            ' 0.0001.
            m_Numberbox_RoundStepValue.SetRange(swNumberboxUnitType_e.swNumberBox_UnitlessDouble, 0.0, 1.0, 0.0001, True)
            m_Numberbox_RoundStepValue.Value = DlgSettingsIn.RoundStepValue
            m_Numberbox_RoundStepValue.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_LinearDistance)
            m_Numberbox_RoundStepValue.Style = 32
            ' The step box stays visible but is disabled while rounding is off.
            ' Enabled_Numberbox_RoundStepValue toggles it later.
            If DlgSettingsIn.RoundDimensionsUp = False Then
                m_Numberbox_RoundStepValue.Enabled = False
            End If
        End If

        'EXTENSIONS
        groupBoxOptions = CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Checkbox Or swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded Or swAddGroupBoxOptions_e.swGroupBoxOptions_Visible)
        ' The header checkbox stands for UseExtensions. Enabled_ExtensionValues, called at the end
        ' of AddControls, sets which of the boxes below are shown and enabled.
        m_Group_Extensions = private_PMPage.AddGroupBox(m_IDGroup_Extensions, sStr.Extensions_GroupName.ts(), groupBoxOptions)
        m_Group_Extensions.Checked = DlgSettingsIn.UseExtensions
        m_Group_Extensions.Expanded = True

        '+X'
        Dim labelPosition As Integer = 0
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Label)
        leftAlign = 1
        controlId = m_IDLabel_Xplus
        Options = 3
        ' The rows come in pairs at Top 0 and 15 (X), 40 and 55 (Y), and 80 and 95 (Z). Each label
        ' and its numberbox share a Top value.
        m_Label_Xplus = m_Group_Extensions.AddControl(controlId, CType(controlType, Short), " " & "+X", CType(leftAlign, Short), Options, "+X")
        If m_Label_Xplus IsNot Nothing Then
            m_Label_Xplus.Top = 0 + labelPosition
            m_Label_Xplus.Left = 0
            m_Label_Xplus.Width = 20
            m_Label_Xplus.OptionsForResize = swPropMgrPageControlOnResizeOptions_e.swControlOptionsOnResize_LockLeft
        End If

        'Numberbox
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Numberbox)
        leftAlign = 2
        controlId = m_IDNumberbox_Xplus
        Options = 3
        m_Numberbox_Xplus = m_Group_Extensions.AddControl(controlId, CType(controlType, Short), sStr.Extensions_NumberboxXplus_Caption.ts(), CType(leftAlign, Short), Options, sStr.Extensions_NumberboxXplus_Tip.ts())

        If m_Numberbox_Xplus IsNot Nothing Then
            ' Every extension box uses the same unitless range, -1.0 to 1.0 in steps of 0.001.
            m_Numberbox_Xplus.SetRange(swNumberboxUnitType_e.swNumberBox_UnitlessDouble, -1.0, 1.0, 0.001, True)
            m_Numberbox_Xplus.Value = DlgSettingsIn.Xplus
            m_Numberbox_Xplus.Top = 0
            m_Numberbox_Xplus.OptionsForResize = 3
        End If

        '"-X"
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Label)
        leftAlign = 1
        controlId = m_IDLabel_Xminus
        Options = 3
        m_Label_Xminus = m_Group_Extensions.AddControl(controlId, CType(controlType, Short), " " & "-X", CType(leftAlign, Short), Options, "-X")
        If m_Label_Xminus IsNot Nothing Then
            m_Label_Xminus.Top = 15 + labelPosition
            m_Label_Xminus.Left = 2
            m_Label_Xminus.Width = 20
            m_Label_Xminus.OptionsForResize = swPropMgrPageControlOnResizeOptions_e.swControlOptionsOnResize_LockLeft
        End If

        'Numberbox
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Numberbox)
        leftAlign = 2
        controlId = m_IDNumberbox_Xminus
        Options = 7
        m_Numberbox_Xminus = m_Group_Extensions.AddControl(controlId, CType(controlType, Short), sStr.Extensions_NumberboxXminus_Caption.ts(), CType(leftAlign, Short), Options, sStr.Extensions_NumberboxXminus_Tip.ts())

        If m_Numberbox_Xminus IsNot Nothing Then
            m_Numberbox_Xminus.SetRange(swNumberboxUnitType_e.swNumberBox_UnitlessDouble, -1.0, 1.0, 0.001, True)
            m_Numberbox_Xminus.Value = DlgSettingsIn.Xminus
            m_Numberbox_Xminus.Top = 15
            m_Numberbox_Xminus.OptionsForResize = 3
        End If

        '+Y'
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Label)
        leftAlign = 1
        controlId = m_IDLabel_Yplus
        Options = 3
        m_Label_Yplus = m_Group_Extensions.AddControl(controlId, CType(controlType, Short), " " & "+Y", CType(leftAlign, Short), Options, "+Y")
        If m_Label_Yplus IsNot Nothing Then
            m_Label_Yplus.Top = 40 + labelPosition
            m_Label_Yplus.Left = 0
            m_Label_Yplus.Width = 20
            m_Label_Yplus.OptionsForResize = swPropMgrPageControlOnResizeOptions_e.swControlOptionsOnResize_LockLeft
        End If

        'Numberbox
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Numberbox)
        leftAlign = 2
        controlId = m_IDNumberbox_Yplus
        Options = 3
        m_Numberbox_Yplus = m_Group_Extensions.AddControl(controlId, CType(controlType, Short), sStr.Extensions_NumberboxYplus_Caption.ts(), CType(leftAlign, Short), Options, sStr.Extensions_NumberboxYplus_Tip.ts())

        If m_Numberbox_Yplus IsNot Nothing Then
            m_Numberbox_Yplus.SetRange(swNumberboxUnitType_e.swNumberBox_UnitlessDouble, -1.0, 1.0, 0.001, True)
            m_Numberbox_Yplus.Value = DlgSettingsIn.Yplus
            m_Numberbox_Yplus.Top = 40
            m_Numberbox_Yplus.OptionsForResize = 3
        End If

        '-Y'
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Label)
        leftAlign = 1
        controlId = m_IDLabel_Yminus
        Options = 3
        m_Label_Yminus = m_Group_Extensions.AddControl(controlId, CType(controlType, Short), " " & "-Y", CType(leftAlign, Short), Options, "-Y")
        If m_Label_Yminus IsNot Nothing Then
            m_Label_Yminus.Top = 55 + labelPosition
            m_Label_Yminus.Left = 2
            m_Label_Yminus.Width = 20
            m_Label_Yminus.OptionsForResize = swPropMgrPageControlOnResizeOptions_e.swControlOptionsOnResize_LockLeft
        End If

        'Numberbox
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Numberbox)
        leftAlign = 2
        controlId = m_IDNumberbox_Yminus
        Options = 7
        m_Numberbox_Yminus = m_Group_Extensions.AddControl(controlId, CType(controlType, Short), sStr.Extensions_NumberboxYminus_Caption.ts(), CType(leftAlign, Short), Options, sStr.Extensions_NumberboxYminus_Tip.ts())

        If m_Numberbox_Yminus IsNot Nothing Then
            m_Numberbox_Yminus.SetRange(swNumberboxUnitType_e.swNumberBox_UnitlessDouble, -1.0, 1.0, 0.001, True)
            m_Numberbox_Yminus.Value = DlgSettingsIn.Yminus
            m_Numberbox_Yminus.Top = 55
            m_Numberbox_Yminus.OptionsForResize = 3
        End If

        '+Z'
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Label)
        leftAlign = 1
        controlId = m_IDLabel_Zplus
        Options = 3
        m_Label_Zplus = m_Group_Extensions.AddControl(controlId, CType(controlType, Short), " " & "+Z", CType(leftAlign, Short), Options, "+Z")
        If m_Label_Zplus IsNot Nothing Then
            m_Label_Zplus.Top = 80 + labelPosition
            m_Label_Zplus.Left = 0
            m_Label_Zplus.Width = 20
            m_Label_Zplus.OptionsForResize = swPropMgrPageControlOnResizeOptions_e.swControlOptionsOnResize_LockLeft
        End If

        'Numberbox
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Numberbox)
        leftAlign = 2
        controlId = m_IDNumberbox_Zplus
        Options = 3
        m_Numberbox_Zplus = m_Group_Extensions.AddControl(controlId, CType(controlType, Short), sStr.Extensions_NumberboxZplus_Caption.ts(), CType(leftAlign, Short), Options, sStr.Extensions_NumberboxZplus_Tip.ts())

        If m_Numberbox_Zplus IsNot Nothing Then
            m_Numberbox_Zplus.SetRange(swNumberboxUnitType_e.swNumberBox_UnitlessDouble, -1.0, 1.0, 0.001, True)
            m_Numberbox_Zplus.Value = DlgSettingsIn.Zplus
            m_Numberbox_Zplus.Top = 80
            m_Numberbox_Zplus.OptionsForResize = 3
        End If

        '-Z'
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Label)
        leftAlign = 1
        controlId = m_IDLabel_Zminus
        Options = 3
        m_Label_Zminus = m_Group_Extensions.AddControl(controlId, CType(controlType, Short), " " & "-Z", CType(leftAlign, Short), Options, "-Z")
        If m_Label_Zminus IsNot Nothing Then
            m_Label_Zminus.Top = 95 + labelPosition
            m_Label_Zminus.Left = 2
            m_Label_Zminus.Width = 20
            m_Label_Zminus.OptionsForResize = swPropMgrPageControlOnResizeOptions_e.swControlOptionsOnResize_LockLeft
        End If

        'Numberbox
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Numberbox)
        leftAlign = 2
        controlId = m_IDNumberbox_Zminus
        Options = 7
        m_Numberbox_Zminus = m_Group_Extensions.AddControl(controlId, CType(controlType, Short), sStr.Extensions_NumberboxZminus_Caption.ts(), CType(leftAlign, Short), Options, sStr.Extensions_NumberboxZminus_Tip.ts())

        If m_Numberbox_Zminus IsNot Nothing Then
            m_Numberbox_Zminus.SetRange(swNumberboxUnitType_e.swNumberBox_UnitlessDouble, -1.0, 1.0, 0.001, True)
            m_Numberbox_Zminus.Value = DlgSettingsIn.Zminus
            m_Numberbox_Zminus.Top = 95
            m_Numberbox_Zminus.OptionsForResize = 3
        End If

        'Radius R
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Label)
        leftAlign = 1
        controlId = m_IDLabel_Radius
        Options = 3
        ' The radius label and numberbox use Top 0, the same row as +X. They do not overlap on
        ' screen because Enabled_ExtensionValues never shows both at once.
        m_Label_Radius = m_Group_Extensions.AddControl(controlId, CType(controlType, Short), "   " & "R", CType(leftAlign, Short), Options, sStr.Extensions_LabelRadius_tip.ts())
        If m_Label_Radius IsNot Nothing Then
            m_Label_Radius.Top = 0 + labelPosition
            m_Label_Radius.Left = 0
            m_Label_Radius.Width = 20
            m_Label_Radius.OptionsForResize = swPropMgrPageControlOnResizeOptions_e.swControlOptionsOnResize_LockLeft
        End If

        'Numberbox
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Numberbox)
        leftAlign = 2
        controlId = m_IDNumberbox_Radius
        Options = 7

        m_Numberbox_Radius = m_Group_Extensions.AddControl(controlId, CType(controlType, Short), sStr.Extensions_NumberboxRadius_Caption.ts(), CType(leftAlign, Short), Options, sStr.Extensions_NumberboxRadius_Tip.ts())

        If m_Numberbox_Radius IsNot Nothing Then
            m_Numberbox_Radius.SetRange(swNumberboxUnitType_e.swNumberBox_UnitlessDouble, -1.0, 1.0, 0.001, True)
            m_Numberbox_Radius.Value = DlgSettingsIn.Radius
            m_Numberbox_Radius.Top = 0
            m_Numberbox_Radius.OptionsForResize = 3
        End If

        ' Setting the property both lays out the boxes for the current shape and enables or
        ' disables all of them from UseExtensions.
        If DlgSettingsIn.UseExtensions Then
            Enabled_ExtensionValues = True
        Else
            Enabled_ExtensionValues = False
        End If

        ' The final expanded state follows each group's checkbox, so a disabled group starts
        ' collapsed.
        m_Group_RoundDimensionsUp.Expanded = DlgSettingsIn.RoundDimensionsUp
        m_Group_Extensions.Expanded = DlgSettingsIn.UseExtensions
    End Sub

    'PROPERTY VISIBLE
    Property Visible_Selectionbox_Parts() As Boolean
        Get
            ' Reads the parts selection box directly, so it is only valid in assemblies, where the
            ' box exists.
            Return m_Selectionbox_Parts.Visible
        End Get
        Set(ByVal Value As Boolean)
            ' After changing visibility, the command's OnComponentSelect runs. Hiding or showing
            ' the box therefore also reaches the command, including during AddControls.
            m_Selectionbox_Parts.Visible = Value
            m_swPageCmd.OnComponentSelect()
        End Set
    End Property

    'PROPERTY ENABLED
    Property Enabled_ExtensionValues() As Boolean
        Get
            ' The getter also applies the shape-dependent visibility before it reports. For a box
            ' it returns the +X box's Enabled state; for a cylinder, the radius box's. The setter
            ' gives all seven boxes the same state, so either one stands for the whole set.
            Dim mEnabled As Boolean
            If m_swPageCmd._DlgSettings.BoundingShape = MyConst.myBoundaryShapeType.Box Then
                m_Numberbox_Xplus.Visible = True
                m_Numberbox_Xminus.Visible = True
                m_Numberbox_Yplus.Visible = True
                m_Numberbox_Yminus.Visible = True
                m_Numberbox_Zplus.Visible = True
                m_Numberbox_Zminus.Visible = True
                m_Numberbox_Radius.Visible = False

                m_Label_Xplus.Visible = True
                m_Label_Xminus.Visible = True
                m_Label_Yplus.Visible = True
                m_Label_Yminus.Visible = True
                m_Label_Zplus.Visible = True
                m_Label_Zminus.Visible = True
                m_Label_Radius.Visible = False

                mEnabled = m_Numberbox_Xplus.Enabled
            Else
                m_Numberbox_Xplus.Visible = False
                m_Numberbox_Xminus.Visible = False
                m_Numberbox_Yplus.Visible = False
                m_Numberbox_Yminus.Visible = False
                ' A cylinder keeps the two Z extensions and adds the radius, while all X and Y
                ' rows are hidden.
                m_Numberbox_Zplus.Visible = True
                m_Numberbox_Zminus.Visible = True
                m_Numberbox_Radius.Visible = True

                m_Label_Xplus.Visible = False
                m_Label_Xminus.Visible = False
                m_Label_Yplus.Visible = False
                m_Label_Yminus.Visible = False
                m_Label_Zplus.Visible = True
                m_Label_Zminus.Visible = True
                m_Label_Radius.Visible = True
                mEnabled = m_Numberbox_Radius.Enabled
            End If
            Return mEnabled
        End Get
        Set(ByVal myValue As Boolean)
            ' The same visibility split as the getter, keyed on the shape stored in the command's
            ' settings. Callers must update BoundingShape before setting this property for the
            ' layout to change.
            If m_swPageCmd._DlgSettings.BoundingShape = MyConst.myBoundaryShapeType.Box Then
                m_Numberbox_Xplus.Visible = True
                m_Numberbox_Xminus.Visible = True
                m_Numberbox_Yplus.Visible = True
                m_Numberbox_Yminus.Visible = True
                m_Numberbox_Zplus.Visible = True
                m_Numberbox_Zminus.Visible = True
                m_Numberbox_Radius.Visible = False

                m_Label_Xplus.Visible = True
                m_Label_Xminus.Visible = True
                m_Label_Yplus.Visible = True
                m_Label_Yminus.Visible = True
                m_Label_Zplus.Visible = True
                m_Label_Zminus.Visible = True
                m_Label_Radius.Visible = False
            Else
                m_Numberbox_Xplus.Visible = False
                m_Numberbox_Xminus.Visible = False
                m_Numberbox_Yplus.Visible = False
                m_Numberbox_Yminus.Visible = False
                m_Numberbox_Zplus.Visible = True
                m_Numberbox_Zminus.Visible = True
                m_Numberbox_Radius.Visible = True

                m_Label_Xplus.Visible = False
                m_Label_Xminus.Visible = False
                m_Label_Yplus.Visible = False
                m_Label_Yminus.Visible = False
                m_Label_Zplus.Visible = True
                m_Label_Zminus.Visible = True
                m_Label_Radius.Visible = True
            End If
            ' Enabled is applied to all seven boxes, including hidden ones, so switching shape
            ' later shows them already in the right state.
            m_Numberbox_Xplus.Enabled = myValue
            m_Numberbox_Xminus.Enabled = myValue
            m_Numberbox_Yplus.Enabled = myValue
            m_Numberbox_Yminus.Enabled = myValue
            m_Numberbox_Zplus.Enabled = myValue
            m_Numberbox_Zminus.Enabled = myValue
            m_Numberbox_Radius.Enabled = myValue
        End Set
    End Property

    Property Enabled_Numberbox_RoundStepValue() As Boolean
        Get
            ' Reached when the rounding group's checkbox changes; the box stays visible either
            ' way.
            Return m_Numberbox_RoundStepValue.Enabled
        End Get
        Set(ByVal Value As Boolean)
            m_Numberbox_RoundStepValue.Enabled = Value
        End Set
    End Property

    Property Enabled_Combobox_GeneratedGeometry() As Boolean
        Get
            ' Wraps the generated-geometry combobox's Enabled state. AddControls disables it in
            ' edit mode.
            Return m_Combobox_GeneratedGeometry.Enabled
        End Get
        Set(ByVal Value As Boolean)
            m_Combobox_GeneratedGeometry.Enabled = Value
        End Set
    End Property

    Property SelectedItem_Combobox_GeneratedGeometry() As Short
        Get
            ' Returns a list position, not a myGeneratedGeometry value. _GeneratedGeometryItems
            ' converts between the two.
            Return m_Combobox_GeneratedGeometry.CurrentSelection
        End Get
        Set(ByVal Value As Short)
            m_Combobox_GeneratedGeometry.CurrentSelection = Value
        End Set
    End Property

    Public Property ViewMatrix() As String
        Get
            ' Reads and writes the read-only matrix textbox directly. Setting it changes only the
            ' display, not DlgSettings.ViewMatrix.
            Return m_Textbox_Matrix.Text
        End Get
        Set(ByVal strValue As String)
            m_Textbox_Matrix.Text = strValue
        End Set
    End Property

    Sub Combobox_WhereToCreateFeature_ItemChanged(ByVal itemIn As Short)
        ' Stores the new level first, so the orientation list built next reflects it.
        m_swPageCmd._DlgSettings.WhereToCreateFeature = m_swPageCmd._DlgSettings._WhereToCreateFeatureItems(itemIn)
        ' Only three slots are passed here, against four in AddControls, and the list comes from
        ' the settings object for the level just stored.
        Dim aItems(2) As String
        m_swPageCmd._DlgSettings.GetListBoundingOrientation(aItems)
        ' The old position is kept and reapplied after the list is rebuilt. Calling the
        ' orientation handler then makes visibility and BoundingOrientation follow whatever entry
        ' now sits at that position.
        Dim nextSelIdx As Short = m_Combobox_BoundingOrientation.CurrentSelection
        m_Combobox_BoundingOrientation.Clear()
        m_Combobox_BoundingOrientation.AddItems(aItems)
        m_Combobox_BoundingOrientation.CurrentSelection = nextSelIdx
        Combobox_BoundingOrientation_ItemChanged(nextSelIdx)
    End Sub

    Sub Combobox_BoundingOrientation_ItemChanged(ByVal itemIn As Short)
        ' Maps the list position to an orientation through _BoundingOrientationItems and shows
        ' only the controls that orientation needs.
        Select Case m_swPageCmd._DlgSettings._BoundingOrientationItems(itemIn)
            Case MyConst.myBoundingOrientation.SldRefCoordSys
                m_Button_CaptureMatrix.Visible = False
                m_Textbox_Matrix.Visible = False
                m_Selectionbox_CoordinateSystem.Visible = True
                ' Moves selection focus to the coordinate-system box, so the next entity the user
                ' picks lands there.
                m_Selectionbox_CoordinateSystem.SetSelectionFocus()
            Case MyConst.myBoundingOrientation.Matrix
                m_Button_CaptureMatrix.Visible = True
                m_Textbox_Matrix.Visible = True
                m_Selectionbox_CoordinateSystem.Visible = False
            Case Else
                m_Button_CaptureMatrix.Visible = False
                m_Textbox_Matrix.Visible = False
                m_Selectionbox_CoordinateSystem.Visible = False
        End Select
        ' The setting is stored after the visibility update. UpdateOkButton reads this value to
        ' decide whether a coordinate system is required.
        m_swPageCmd._DlgSettings.BoundingOrientation = m_swPageCmd._DlgSettings._BoundingOrientationItems(itemIn)
    End Sub

    Sub Combobox_InputGeometry_ItemChanged(ByVal itemIn As Short)
        ' Converts the position through the table filled in AddControls. For example, index 2
        ' stores SolidFacesBody.
        m_swPageCmd._DlgSettings.InputGeometry = m_swPageCmd._DlgSettings._InputGeometryItems(itemIn)
    End Sub

    Sub Combobox_GeneratedGeometry_ItemChanged(ByVal itemIn As Short)
        ' Choosing None clears and locks the hide checkbox. Any other choice restores the checkbox
        ' from the stored HideGeometry value.
        If m_swPageCmd._DlgSettings._GeneratedGeometryItems(itemIn) = MyConst.myGeneratedGeometry.None Then
            m_Checkbox_HideGeometry.Checked = False
            m_Checkbox_HideGeometry.Enabled = False
        Else
            ' Clearing the checkbox for None does not change DlgSettings.HideGeometry, so
            ' switching back to real geometry brings back the earlier choice.
            m_Checkbox_HideGeometry.Checked = m_swPageCmd._DlgSettings.HideGeometry
            m_Checkbox_HideGeometry.Enabled = True
        End If
        ' Stored after the checkbox update, using the same table. Its length depends on the branch
        ' taken in AddControls.
        m_swPageCmd._DlgSettings.GeneratedGeometry = m_swPageCmd._DlgSettings._GeneratedGeometryItems(itemIn)
    End Sub

    Public ReadOnly Property InDesignTime() As Boolean
        Get
            ' Lets code that reacts to control changes tell construction in Init apart from later
            ' user edits.
            Return private_InDesignTime
        End Get
    End Property

    ''' <summary>
    ''' OK is enabled only when every required selection is present. A coordinate system must be
    ''' selected when the orientation is SldRefCoordSys. In an assembly where AllParts is off, at
    ''' least one component must be selected.
    ''' </summary>
    Public Sub UpdateOkButton()
        Dim isOk As Boolean = True
        If m_swPageCmd._DlgSettings.BoundingOrientation = MyConst.myBoundingOrientation.SldRefCoordSys Then
            ' For example, with orientation SldRefCoordSys and an empty coordinate-system box,
            ' isOk becomes False and OK is disabled.
            If m_Selectionbox_CoordinateSystem.ItemCount = 0 Then isOk = False
        End If
        ' The parts box is read only in assemblies with AllParts off. In part documents that box
        ' was never created.
        If m_swPageCmd._DlgSettings.AssemblyCase And Not m_swPageCmd._DlgSettings.AllParts Then
            If m_Selectionbox_Parts.ItemCount = 0 Then isOk = False
        End If
        If isOk Then
            private_PMPage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, True)
        Else
            private_PMPage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, False)
        End If
    End Sub

    ''' <summary>
    ''' Returns the command that owns _DlgSettings. Every value edited through this page ends up in
    ''' that command's settings object.
    ''' </summary>
    Function GetCmd() As BoundingDialogBoxCmd
        Return m_swPageCmd
    End Function

End Class
