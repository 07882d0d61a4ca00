' Builds a SOLIDWORKS PropertyManager page that gathers the inputs for section generation: one
' base plane or planar face, optional vertices or sketch points, and a step-down setup with start
' and end offsets plus either a step size or a level count. GenerateSectionsDialogBox creates the
' page and its controls and keeps their visible and enabled state consistent.
' GenerateSectionsDialogBoxHandler receives the page callbacks and routes group, option and
' selection events back to the dialog. When OK closes the page, the handler reads the selections
' by mark and copies the control values into its fields, and AfterClose hands them to
' GenerateSectionsClass.Init. Init must run before Show, because it creates ppage, which every
' other dialog method uses.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
''' <summary>
''' Owns the page and every control reference, and exposes getters so the handler can read IDs,
''' marks and values without holding the controls itself.
''' </summary>
Public Class GenerateSectionsDialogBox

    'The SOLIDWORKS application object
    Dim iSwApp As SolidWorks.Interop.sldworks.SldWorks
    Dim userAddin As SwAddin

    'The Dialog-box event handler
    Dim handler As GenerateSectionsDialogBoxHandler
    Public ppage As PropertyManagerPage2

    'Some global variables:
    Dim Part As IModelDoc2
    ''' <summary>
    ''' Selection marks tag what is picked in each selection box, so the handler can ask the
    ''' selection manager for the objects of one box only; the two values must differ or plane and
    ''' point picks would mix.
    ''' </summary>
    Dim PlanesMark As Integer = 1
    Dim PointsMark As Integer = 2
    Dim boolstatus As Boolean
    Dim sStr As myGenerateSections_Strings = _LangStr.GenerateSections_utility

    'Groups:
    Dim BasePlaneGroup, PointsGroup, StepDownGroup As PropertyManagerPageGroup
    ''' <summary>
    ''' Group IDs (0 to 2) and control IDs (10 to 17) are all distinct, so an id passed to a handler
    ''' callback names exactly one group or control.
    ''' </summary>
    Dim BasePlaneGroupID As Integer = 0
    Dim PointsGroupID As Integer = 1
    Dim StepDownGroupID As Integer = 2

    'Selection boxes:
    Dim PlaneSelectionBox, PointsSelectionBox As PropertyManagerPageSelectionbox
    Dim PlaneSelectionBoxID As Integer = 10
    Dim PointsSelectionBoxID As Integer = 11

    'Numeric boxes:
    Dim StartOffsetBox, EndOffsetBox, StepDownNumberBox, NumberLevelsNumberBox As PropertyManagerPageNumberbox
    Dim StartOffsetBoxID As Integer = 12
    Dim EndOffsetBoxID As Integer = 13
    Dim StepDownNumberBoxID As Integer = 14
    Dim NumberLevelsNumberBoxID As Integer = 15

    'Options:
    Dim StepDownOption, NumberLevelsOption As PropertyManagerPageOption
    Dim StepDownOptionID As Integer = 16
    Dim NumberLevelsOptionID As Integer = 17

    'Dummy:
    Dim DummyControl As PropertyManagerPageControl

    ''' <summary>
    ''' Stores the application and add-in first because CreatePage passes them on to the handler,
    ''' and CreatePage must run before AddControls because every control is added through ppage.
    ''' </summary>
    Sub Init(ByVal sw As SolidWorks.Interop.sldworks.SldWorks, ByVal addin As SwAddin)
        iSwApp = sw
        userAddin = addin
        CreatePage()
        AddControls()
    End Sub

    ''' <summary>
    ''' Valid only after Init has built ppage; once the page is shown, the handler's AfterActivation
    ''' sets the first visible and enabled state.
    ''' </summary>
    Sub Show()
        ppage.Show()
    End Sub

    Sub CreatePage()

        Dim pagetype As Integer
        Dim pageoptions, errors As Integer

        ' The handler is built before the page because CreatePropertyManagerPage takes it as the
        ' callback target, and it gets Me so its callbacks can reach this dialog's methods.
        handler = New GenerateSectionsDialogBoxHandler
        handler.Init(iSwApp, userAddin, Me)

        ' The button flags are bit values combined with Or, so the page shows both OK and Cancel;
        ' errors receives the creation status by reference.
        pagetype = swPropertyManagerPageOptions_e.swPropertyManagerOptions_OkayButton Or swPropertyManagerPageOptions_e.swPropertyManagerOptions_CancelButton
        ppage = iSwApp.CreatePropertyManagerPage(sStr.DialogName.ts(), pagetype, handler, errors)

    End Sub

    ''' <summary>
    ''' Adds the message, three groups and their controls; each control is configured only when
    ''' AddControl returned an object, and the flag sums with + act as Or because each flag is a
    ''' distinct bit.
    ''' </summary>
    Sub AddControls()

        Dim pageicon() As Integer
        Dim pagename As String
        Dim status As Boolean
        Dim ctrl As PropertyManagerPageControl


        'Message:
        boolstatus = ppage.SetMessage3(sStr.MessageText.ts(), 4, 1, sStr.MessageName.ts())

        'Groups:
        BasePlaneGroup = ppage.AddGroupBox(BasePlaneGroupID, sStr.BasePlaneGroupName.ts(), swAddGroupBoxOptions_e.swGroupBoxOptions_Visible + swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded)
        ' The points group has a checkbox and starts checked and expanded, while the step-down
        ' group below starts unchecked, so the page opens in points mode.
        PointsGroup = ppage.AddGroupBox(PointsGroupID, sStr.PointsGroupName.ts(), swAddGroupBoxOptions_e.swGroupBoxOptions_Checkbox + swAddGroupBoxOptions_e.swGroupBoxOptions_Visible)
        If Not PointsGroup Is Nothing Then
            PointsGroup.Checked = True
            PointsGroup.Expanded = True
        End If
        ' Left unchecked, so it starts as the opposite of PointsGroup, which GroupsActivate then
        ' keeps true on every group check.
        StepDownGroup = ppage.AddGroupBox(StepDownGroupID, sStr.StepDownGroupName.ts(), swAddGroupBoxOptions_e.swGroupBoxOptions_Checkbox + swAddGroupBoxOptions_e.swGroupBoxOptions_Visible)

        'Selection boxes:
        Dim SelectionBoxType As Integer = swPropertyManagerPageControlType_e.swControlType_Selectionbox
        Dim leftalign As Integer = swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge
        Dim controloptions As Integer = swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled
        '
        PlaneSelectionBox = BasePlaneGroup.AddControl(PlaneSelectionBoxID, SelectionBoxType, sStr.PlaneSelectionBoxName.ts(), leftalign, controloptions, sStr.PlaneSelectionBoxPrompt.ts())
        If Not PlaneSelectionBox Is Nothing Then
            ' The filter admits datum planes, faces and sketch planes; DetectSelectedPlane and
            ' DetectSelectedFace later sort the one allowed item into a plane or a planar face.
            Dim PlaneArr(2) As Integer
            PlaneArr(0) = swSelectType_e.swSelDATUMPLANES
            PlaneArr(1) = swSelectType_e.swSelFACES
            PlaneArr(2) = swSelectType_e.swSketchPlane

            PlaneSelectionBox.Height = 13
            PlaneSelectionBox.SetSelectionFilters(PlaneArr)
            ' Only one base entity may be held, which lets the handler read selection index 1
            ' under PlanesMark as the whole base.
            PlaneSelectionBox.SingleEntityOnly = True
            ' Picks made while this box is active carry PlanesMark, so selection queries with that
            ' mark return only the base entity.
            PlaneSelectionBox.Mark = PlanesMark
            CObj(PlaneSelectionBox).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectFace)
            PlaneSelectionBox.SetCalloutLabel(sStr.PlaneSelectionBoxCallout.ts())
            PlaneSelectionBox.SetSelectionColor(True, 104)
        End If
        '
        SelectionBoxType = swPropertyManagerPageControlType_e.swControlType_Selectionbox
        leftalign = swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge
        controloptions = swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled
        '
        PointsSelectionBox = PointsGroup.AddControl(PointsSelectionBoxID, SelectionBoxType, sStr.PointsSelectionBoxName.ts(), leftalign, controloptions, sStr.PointsSelectionBoxPrompt.ts())
        If Not PointsSelectionBox Is Nothing Then
            ' Vertices and sketch points are both accepted, and several may be held at once; the
            ' handler splits them into two arrays by type.
            Dim PointsArr(1) As Integer
            PointsArr(0) = swSelectType_e.swSelVERTICES
            PointsArr(1) = swSelectType_e.swSelEXTSKETCHPOINTS
            PointsSelectionBox.Height = 32
            PointsSelectionBox.SetSelectionFilters(PointsArr)
            PointsSelectionBox.SingleEntityOnly = False
            ' PointsMark separates these picks from the base plane when the handler queries the
            ' selection manager.
            PointsSelectionBox.Mark = PointsMark
            CObj(PointsSelectionBox).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectVertex)
            PointsSelectionBox.SetCalloutLabel(sStr.PointsSelectionBoxCallout.ts())
            PointsSelectionBox.SetSelectionColor(True, 105)
        End If

        'Options:
        Dim OptionType As Integer = swPropertyManagerPageControlType_e.swControlType_Option
        Dim Optionleftalign As Integer = swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge
        Dim Optioncontroloptions As Integer = swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled
        '
        StepDownOption = StepDownGroup.AddControl(StepDownOptionID, OptionType, sStr.StepDownOptionName.ts(), Optionleftalign, Optioncontroloptions, sStr.StepDownOptionPrompt.ts())
        '
        OptionType = swPropertyManagerPageControlType_e.swControlType_Option
        Optionleftalign = swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge
        Optioncontroloptions = swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled
        '
        NumberLevelsOption = StepDownGroup.AddControl(NumberLevelsOptionID, OptionType, sStr.NumberLevelsOptionName.ts(), Optionleftalign, Optioncontroloptions, sStr.NumberLevelsOptionPrompt.ts())
        '
        If Not StepDownOption Is Nothing Then
            StepDownOption.Checked = True
        End If

        'Numeric Boxes:
        Dim NumberBoxType As Integer = swPropertyManagerPageControlType_e.swControlType_Numberbox
        Dim NumberBoxLeftalign As Integer = swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge
        Dim NumberBoxControloptions As Integer = swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled
        '
        StartOffsetBox = StepDownGroup.AddControl(StartOffsetBoxID, NumberBoxType, sStr.StartOffsetBoxName.ts(), NumberBoxLeftalign, NumberBoxControloptions, sStr.StartOffsetBoxPrompt.ts())
        If Not StartOffsetBox Is Nothing Then
            ' Length boxes take values in the API's units, meters, here limited to -200 to 200;
            ' the start offset defaults to 0.
            StartOffsetBox.SetRange2(swNumberboxUnitType_e.swNumberBox_Length, -200, 200, False, 1, 10, 1)
            StartOffsetBox.Value = 0
            CObj(StartOffsetBox).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_Thickness1)
            StartOffsetBox.Style = swPropertyManagerPageControlStyle_e.swControlStyle_EnableShortcuts
        End If

        NumberBoxType = swPropertyManagerPageControlType_e.swControlType_Numberbox
        NumberBoxLeftalign = swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge
        NumberBoxControloptions = swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled
        '
        EndOffsetBox = StepDownGroup.AddControl(EndOffsetBoxID, NumberBoxType, sStr.EndOffsetBoxName.ts(), NumberBoxLeftalign, NumberBoxControloptions, sStr.EndOffsetBoxPrompt.ts())
        If Not EndOffsetBox Is Nothing Then
            EndOffsetBox.SetRange2(swNumberboxUnitType_e.swNumberBox_Length, -200, 200, False, 1, 10, 1)
            ' Defaults to 0.1 m, so with the start at 0 the default span is 0.1 m.
            EndOffsetBox.Value = 0.1
            CObj(EndOffsetBox).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_Thickness1)
            EndOffsetBox.Style = swPropertyManagerPageControlStyle_e.swControlStyle_EnableShortcuts
        End If

        NumberBoxType = swPropertyManagerPageControlType_e.swControlType_Numberbox
        NumberBoxLeftalign = swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge
        NumberBoxControloptions = swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled
        '
        StepDownNumberBox = StepDownGroup.AddControl(StepDownNumberBoxID, NumberBoxType, sStr.StepDownNumberBoxName.ts(), NumberBoxLeftalign, NumberBoxControloptions, sStr.StepDownNumberBoxPrompt.ts())
        If Not StepDownNumberBox Is Nothing Then
            StepDownNumberBox.SetRange2(swNumberboxUnitType_e.swNumberBox_Length, -200, 200, False, 1, 10, 1)
            ' Defaults to 0.01 m; with the default span of 0.1 m that is ten steps of equal size.
            StepDownNumberBox.Value = 0.01
            CObj(StepDownNumberBox).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_Thickness1)
            StepDownNumberBox.Style = swPropertyManagerPageControlStyle_e.swControlStyle_EnableShortcuts
        End If

        NumberBoxType = swPropertyManagerPageControlType_e.swControlType_Numberbox
        NumberBoxLeftalign = swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge
        NumberBoxControloptions = swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled
        '
        NumberLevelsNumberBox = StepDownGroup.AddControl(NumberLevelsNumberBoxID, NumberBoxType, sStr.NumberLevelsNumberBoxName.ts(), NumberBoxLeftalign, NumberBoxControloptions, sStr.NumberLevelsNumberBoxPrompt.ts())
        If Not NumberLevelsNumberBox Is Nothing Then
            ' A unitless integer box limited to 0 through 200, with a default of 5 levels.
            NumberLevelsNumberBox.SetRange2(swNumberboxUnitType_e.swNumberBox_UnitlessInteger, 0, 200, False, 1, 10, 1)
            NumberLevelsNumberBox.Value = 5
            CObj(NumberLevelsNumberBox).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_LinearPattern)
            NumberLevelsNumberBox.Style = swPropertyManagerPageControlStyle_e.swControlStyle_EnableShortcuts
        End If

    End Sub

    ''' <summary>
    ''' Shows exactly one of the step-size and level-count boxes, chosen by StepDownOption alone, so
    ''' checking the level-count option, which unchecks the step option, shows the level-count box;
    ''' the offset boxes stay visible either way.
    ''' </summary>
    Sub StepDownOptionsHandler()
        If StepDownOption.Checked Then
            ' The specific box is held through the base control type so that Visible, which
            ' belongs to the base control, can be set on it.
            DummyControl = StepDownNumberBox
            DummyControl.Visible = True
            DummyControl = NumberLevelsNumberBox
            DummyControl.Visible = False
        Else
            DummyControl = StepDownNumberBox
            DummyControl.Visible = False
            DummyControl = NumberLevelsNumberBox
            DummyControl.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps the two checkbox groups opposite: checking one unchecks the other, and unchecking one
    ''' checks the other. For example, checking the step-down group (id 2, status True) unchecks
    ''' PointsGroup, and EnableParameters then disables the points box and enables the six step-down
    ''' controls.
    ''' </summary>
    Sub GroupsActivate(ByVal id As Integer, ByVal status As Boolean)
        If id = PointsGroupID Then
            If status = True Then
                StepDownGroup.Checked = False
            Else
                StepDownGroup.Checked = True
            End If
        End If
        If id = StepDownGroupID Then
            If status = True Then
                PointsGroup.Checked = False
            Else
                PointsGroup.Checked = True
            End If
        End If
        ' Runs after either branch so control states and the OK button follow the new group
        ' checks.
        EnableParameters()
    End Sub

    ''' <summary>
    ''' Enables the points box only in points mode and the six step-down controls only in step-down
    ''' mode, then re-evaluates OK, because whether points are required depends on PointsGroup.
    ''' </summary>
    Sub EnableParameters()
        If PointsGroup.Checked Then
            ' Assigned to the base control type so that Enabled can be set on any kind of control.
            DummyControl = PointsSelectionBox
            DummyControl.Enabled = True
        Else
            DummyControl = PointsSelectionBox
            DummyControl.Enabled = False
        End If
        '
        If StepDownGroup.Checked Then
            DummyControl = StepDownOption
            DummyControl.Enabled = True
            DummyControl = NumberLevelsOption
            DummyControl.Enabled = True
            DummyControl = StartOffsetBox
            DummyControl.Enabled = True
            DummyControl = EndOffsetBox
            DummyControl.Enabled = True
            DummyControl = StepDownNumberBox
            DummyControl.Enabled = True
            DummyControl = NumberLevelsNumberBox
            DummyControl.Enabled = True
        Else
            DummyControl = StepDownOption
            DummyControl.Enabled = False
            DummyControl = NumberLevelsOption
            DummyControl.Enabled = False
            DummyControl = StartOffsetBox
            DummyControl.Enabled = False
            DummyControl = EndOffsetBox
            DummyControl.Enabled = False
            DummyControl = StepDownNumberBox
            DummyControl.Enabled = False
            DummyControl = NumberLevelsNumberBox
            DummyControl.Enabled = False
        End If
        ' Called last so the OK state uses the group check just applied.
        UpdateOkButton()
    End Sub

    ''' <summary>
    ''' These getters hand the handler the IDs and marks defined above, so callback ids and
    ''' selection marks are compared against one source.
    ''' </summary>
    Function GetStepDownOptionID() As Integer
        Return StepDownOptionID
    End Function

    Function GetNumberLevelsOptionID() As Integer
        Return NumberLevelsOptionID
    End Function

    Function GetPointsGroupID() As Integer
        Return PointsGroupID
    End Function

    Function GetStepDownGroupID() As Integer
        Return StepDownGroupID
    End Function

    Function GetPlanesMark() As Integer
        Return PlanesMark
    End Function

    Function GetPointsMark() As Integer
        Return PointsMark
    End Function

    ''' <summary>
    ''' Reports the group's checkbox rather than a control value; True means points mode.
    ''' </summary>
    Function GetPointsOption() As Boolean
        Return PointsGroup.Checked
    End Function

    ''' <summary>
    ''' False means the level-count option is in use rather than the step size.
    ''' </summary>
    Function GetStepDownOption() As Boolean
        Return StepDownOption.Checked
    End Function

    Function GetStartOffsetValue() As Double
        Return StartOffsetBox.Value
    End Function

    Function GetEndOffsetValue() As Double
        Return EndOffsetBox.Value
    End Function

    Function GetStepDownValue() As Double
        Return StepDownNumberBox.Value
    End Function

    ''' <summary>
    ''' The number box returns a Double, which is converted to Integer here; the box's unitless
    ''' integer range keeps it a whole number from 0 to 200.
    ''' </summary>
    Function GetNumberLevelsValue() As Integer
        Return NumberLevelsNumberBox.Value
    End Function

    ''' <summary>
    ''' OK is enabled only when a base entity is selected and, in points mode, at least one point is
    ''' too. For example, a plane with PointsGroup checked and no points leaves OK disabled; picking
    ''' one vertex enables it; in step-down mode a plane alone is enough.
    ''' </summary>
    Sub UpdateOkButton()
        If PlaneSelectionBox.ItemCount > 0 Then
            If PointsGroup.Checked Then
                If PointsSelectionBox.ItemCount > 0 Then
                    boolstatus = ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, True)
                Else
                    boolstatus = ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, False)
                End If
            Else
                boolstatus = ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, True)
            End If
        Else
            boolstatus = ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, False)
        End If
    End Sub

End Class

''' <summary>
''' Receives every page callback from SOLIDWORKS; most are empty or return True. OnClose captures
''' the inputs and AfterClose uses them, so the fields below carry state between those two calls.
''' </summary>
Public Class GenerateSectionsDialogBoxHandler
    Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6
    Dim GeomToolKit As New GeometryToolkit
    ''' <summary>
    ''' Becomes True only when OnClose sees the OK reason; on Cancel it stays False and AfterClose
    ''' does nothing.
    ''' </summary>
    Dim ConfirmStatus As Boolean

    Dim iSwApp As SolidWorks.Interop.sldworks.SldWorks
    Dim swModeler As SolidWorks.Interop.sldworks.IModeler
    Dim userAddin As SwAddin
    Dim GenerateSections As GenerateSectionsClass
    Dim ParentDlg As GenerateSectionsDialogBox
    Dim Part As SolidWorks.Interop.sldworks.IModelDoc2
    Dim SelectedPlane As IRefPlane
    Dim SelectedFace As IFace2
    Dim SelectedSketchPoints() As ISketchPoint
    Dim SelectedVertices() As Vertex
    Dim PointsMode, StepDownMode As Boolean
    Dim StartOffsetValue, EndOffsetValue, StepDownValue As Double
    Dim NumberLevelsValue As Integer
    Dim boolstatus As Boolean

    ''' <summary>
    ''' Called from CreatePage before the page exists, so it only stores references and builds the
    ''' GenerateSectionsClass instance; it returns True in every case.
    ''' </summary>
    Function Init(ByVal sw As SolidWorks.Interop.sldworks.SldWorks, ByVal addin As SwAddin, ByRef Parent As GenerateSectionsDialogBox) As Boolean
        iSwApp = sw
        userAddin = addin
        GenerateSections = New GenerateSectionsClass
        ParentDlg = Parent
        Return True
    End Function

    ''' <summary>
    ''' Runs after the page has closed and passes the values captured in OnClose to the section
    ''' generator.
    ''' </summary>
    Sub AfterClose() Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.AfterClose
        Dim currIndent As Integer = Debug.IndentSize

        ' The arguments are the fields filled by OnClose; plane or face and points or vertices may
        ' be Nothing, depending on what was selected.
        If ConfirmStatus = True Then
            GenerateSections.Init(iSwApp, userAddin, SelectedPlane, SelectedFace, SelectedSketchPoints, SelectedVertices, PointsMode, StepDownMode, StartOffsetValue, EndOffsetValue, StepDownValue, NumberLevelsValue)
        End If

    End Sub

    Sub OnCheckboxCheck(ByVal id As Integer, ByVal status As Boolean) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnCheckboxCheck

    End Sub

    ''' <summary>
    ''' Reads the selections and values while OnClose runs, before AfterClose, and only when the
    ''' close reason is OK.
    ''' </summary>
    Sub OnClose(ByVal reason As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnClose
        Dim currIndent As Integer = Debug.IndentSize

        If reason = swPropertyManagerPageCloseReasons_e.swPropertyManagerPageClose_Okay Then 'Checks if OK Button was pressed
            ConfirmStatus = True
            'Reads the definition values from the dialog-box
            SelectedPlane = DetectSelectedPlane(ParentDlg.GetPlanesMark())
            SelectedFace = DetectSelectedFace(ParentDlg.GetPlanesMark())
            ' Sketch points and vertices are both read under PointsMark; with a mixed selection
            ' both arrays can hold items, and either is Nothing when none of its type exist.
            SelectedSketchPoints = DetectSelectedSketchPoints(ParentDlg.GetPointsMark())
            SelectedVertices = DetectSelectedVertices(ParentDlg.GetPointsMark())
            PointsMode = ParentDlg.GetPointsOption()
            StepDownMode = ParentDlg.GetStepDownOption()
            StartOffsetValue = ParentDlg.GetStartOffsetValue()
            EndOffsetValue = ParentDlg.GetEndOffsetValue()
            StepDownValue = ParentDlg.GetStepDownValue()
            NumberLevelsValue = ParentDlg.GetNumberLevelsValue()
        End If
    End Sub

    Sub OnComboboxEditChanged(ByVal id As Integer, ByVal text As String) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnComboboxEditChanged

    End Sub

    Function OnActiveXControlCreated(ByVal id As Integer, ByVal status As Boolean) As Integer Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnActiveXControlCreated
        OnActiveXControlCreated = -1
    End Function

    Sub OnButtonPress(ByVal id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnButtonPress

    End Sub

    Sub OnComboboxSelectionChanged(ByVal id As Integer, ByVal item As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnComboboxSelectionChanged

    End Sub

    ''' <summary>
    ''' Only the points and step-down groups have checkboxes, so only their ids reach
    ''' GroupsActivate.
    ''' </summary>
    Sub OnGroupCheck(ByVal id As Integer, ByVal status As Boolean) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnGroupCheck
        If id = ParentDlg.GetPointsGroupID() Or id = ParentDlg.GetStepDownGroupID() Then
            ParentDlg.GroupsActivate(id, status)
        End If
    End Sub

    Sub OnGroupExpand(ByVal id As Integer, ByVal status As Boolean) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnGroupExpand

    End Sub

    Function OnHelp() As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnHelp
        OnHelp = True
    End Function

    Sub OnListboxSelectionChanged(ByVal id As Integer, ByVal item As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnListboxSelectionChanged

    End Sub

    Function OnNextPage() As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnNextPage
        OnNextPage = True
    End Function

    Sub OnNumberboxChanged(ByVal id As Integer, ByVal val As Double) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnNumberboxChanged

    End Sub

    ''' <summary>
    ''' Either option button refreshes which of the step-size and level-count boxes is visible.
    ''' </summary>
    Sub OnOptionCheck(ByVal id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnOptionCheck
        If id = ParentDlg.GetStepDownOptionID() Or id = ParentDlg.GetNumberLevelsOptionID() Then
            ParentDlg.StepDownOptionsHandler()
        End If
    End Sub

    Function OnPreviousPage() As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnPreviousPage
        OnPreviousPage = True
    End Function

    Sub OnSelectionboxCalloutCreated(ByVal id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSelectionboxCalloutCreated

    End Sub

    Sub OnSelectionboxCalloutDestroyed(ByVal id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSelectionboxCalloutDestroyed

    End Sub

    Sub OnSelectionboxFocusChanged(ByVal Id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSelectionboxFocusChanged

    End Sub

    ''' <summary>
    ''' A change in either selection box re-evaluates the OK button, since both its plane count and
    ''' its point count matter.
    ''' </summary>
    Sub OnSelectionboxListChanged(ByVal id As Integer, ByVal item As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSelectionboxListChanged
        ParentDlg.UpdateOkButton()
    End Sub

    Sub OnTextboxChanged(ByVal id As Integer, ByVal text As String) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnTextboxChanged

    End Sub

    ''' <summary>
    ''' Sets the initial state after the page is shown: step box visible, level-count box hidden,
    ''' points box enabled, step-down controls disabled, and OK disabled until a base entity is
    ''' picked.
    ''' </summary>
    Sub AfterActivation() Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.AfterActivation
        ParentDlg.StepDownOptionsHandler()
        ParentDlg.EnableParameters()
    End Sub

    Function OnKeystroke(ByVal Wparam As Integer, ByVal Message As Integer, ByVal Lparam As Integer, ByVal Id As Integer) As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnKeystroke
        OnKeystroke = True
    End Function

    Sub OnPopupMenuItem(ByVal Id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnPopupMenuItem

    End Sub

    Sub OnPopupMenuItemUpdate(ByVal Id As Integer, ByRef retval As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnPopupMenuItemUpdate

    End Sub

    Function OnPreview() As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnPreview
        OnPreview = True
    End Function

    Sub OnSliderPositionChanged(ByVal Id As Integer, ByVal Value As Double) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSliderPositionChanged

    End Sub

    Sub OnSliderTrackingCompleted(ByVal Id As Integer, ByVal Value As Double) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSliderTrackingCompleted

    End Sub

    ''' <summary>
    ''' Returning True accepts every selection that has already passed the box filters.
    ''' </summary>
    Function OnSubmitSelection(ByVal Id As Integer, ByVal Selection As Object, ByVal SelType As Integer, ByRef ItemText As String) As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSubmitSelection
        OnSubmitSelection = True
    End Function

    Function OnTabClicked(ByVal Id As Integer) As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnTabClicked
        OnTabClicked = True
    End Function

    Sub OnUndo() Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnUndo

    End Sub

    Sub OnRedo() Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnRedo

    End Sub

    Sub OnWhatsNew() Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnWhatsNew

    End Sub

    ''' <summary>
    ''' Returns the selected face only when exactly one object carries the mark, its type matches,
    ''' it converts to IFace2 and its surface is a plane. For example, a cylindrical face fails
    ''' IsPlane and gives Nothing, and a datum plane fails the type check and is left to
    ''' DetectSelectedPlane.
    ''' </summary>
    Function DetectSelectedFace(ByRef Mark As Integer) As IFace2
        'Selects currently chosen planar face as the basis for sectioning

        Part = iSwApp.ActiveDoc
        Dim selMgr As SelectionMgr = Part.SelectionManager

        'Case of 1 planar face selected
        If selMgr.GetSelectedObjectCount2(Mark) = 1 Then
            ' A sketch plane selection is accepted here only when it is a face, and then still has
            ' to pass the planar test below; any other object gives Nothing.
            If selMgr.GetSelectedObjectType3(1, Mark) = swSelectType_e.swSelFACES Or selMgr.GetSelectedObjectType3(1, Mark) = swSelectType_e.swSketchPlane Then
                Dim Face As IFace2 = TryCast(selMgr.GetSelectedObject6(1, Mark), IFace2)
                If Face Is Nothing Then Return Nothing
                Dim surface As Surface
                surface = DirectCast(Face.GetSurface(), Surface)
                If surface.IsPlane() Then
                    Return Face
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns the datum plane only when exactly one object carries the mark and it is a datum
    ''' plane; the selected object is a feature, and GetSpecificFeature2 yields its IRefPlane.
    ''' </summary>
    Function DetectSelectedPlane(ByRef Mark As Integer) As IRefPlane
        'Selects currently chosen plane as the basis for sectioning

        Part = iSwApp.ActiveDoc
        Dim selMgr As SelectionMgr = Part.SelectionManager

        'Case of 1 plane selected
        If selMgr.GetSelectedObjectCount2(Mark) = 1 Then
            If selMgr.GetSelectedObjectType3(1, Mark) = swSelectType_e.swSelDATUMPLANES Then
                Return DirectCast(DirectCast(selMgr.GetSelectedObject6(1, Mark), IFeature).GetSpecificFeature2(), IRefPlane)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Collects the sketch points among the objects under the mark into an array that grows by one
    ''' per match, skipping other types such as vertices.
    ''' </summary>
    Function DetectSelectedSketchPoints(ByRef Mark As Integer) As ISketchPoint()
        'Selects currently chosen points as the basis for sectioning
        'Returns nothing if no points are selected
        '
        Dim SketchPoints(0) As ISketchPoint
        Dim PointsFound As Boolean = False
        Dim ObjCount As Integer

        Part = iSwApp.ActiveDoc
        Dim selMgr As SelectionMgr = Part.SelectionManager
        ObjCount = selMgr.GetSelectedObjectCount2(Mark)

        'Case of point(s) selected
        If ObjCount > 0 Then
            ' Each index in the range is checked by type. For example, a vertex, then two sketch
            ' points, yield an array of two, at indexes 0 and 1.
            For iCount As Integer = 0 To ObjCount
                If selMgr.GetSelectedObjectType3(iCount, Mark) = swSelectType_e.swSelEXTSKETCHPOINTS Then
                    If PointsFound Then
                        ReDim Preserve SketchPoints(UBound(SketchPoints) + 1)
                    End If
                    SketchPoints(UBound(SketchPoints)) = selMgr.GetSelectedObject6(iCount, Mark)
                    PointsFound = True
                End If
            Next
        End If

        'Returns current selection:
        If PointsFound = False Then
            ' Returns Nothing rather than the one-slot array, so callers can test for no points.
            Return Nothing
        Else
            Return SketchPoints
        End If

    End Function

    ''' <summary>
    ''' Mirrors DetectSelectedSketchPoints, keeping vertices instead of sketch points under the same
    ''' mark.
    ''' </summary>
    Function DetectSelectedVertices(ByRef Mark As Integer) As Vertex()
        'Selects currently chosen vertices as the basis for sectioning
        'Returns nothing if no vertices are selected
        '
        Dim Verts(0) As Vertex
        Dim PointsFound As Boolean = False
        Dim ObjCount As Integer

        Part = iSwApp.ActiveDoc
        Dim selMgr As SelectionMgr = Part.SelectionManager
        ObjCount = selMgr.GetSelectedObjectCount2(Mark)

        'Case of vertice(s) selected
        If ObjCount > 0 Then
            For iCount As Integer = 0 To ObjCount
                If selMgr.GetSelectedObjectType3(iCount, Mark) = swSelectType_e.swSelVERTICES Then
                    If PointsFound Then
                        ReDim Preserve Verts(UBound(Verts) + 1)
                    End If
                    Verts(UBound(Verts)) = selMgr.GetSelectedObject6(iCount, Mark)
                    PointsFound = True
                End If
            Next
        End If

        'Returns current selection:
        If PointsFound = False Then
            ' Nothing stands for no vertices found, which is the case that AfterClose passes on
            ' when only sketch points were picked.
            Return Nothing
        Else
            Return Verts
        End If
    End Function
End Class
