' Builds and holds a SolidWorks PropertyManager page that gathers two sets of curves, a line
' count, an optional inclination angle and two option checkboxes. Init stores the application and
' add-in, then runs CreatePage, which makes the handler and the page, and then AddControls, which
' fills the page with groups and controls. Show needs that sequence to have run, because it only
' calls into the page CreatePage assigned. The handler is given this instance. The Get functions,
' InclinationParameterUpdate and UpdateOkButton then read or change control state, and each one
' assumes AddControls has already created the control it touches.
Imports System.Windows.Forms
Imports SolidWorks.Interop
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports System.Runtime.InteropServices

''' <summary>
''' This class represent the PMP (Property Manager Page)
''' </summary>
''' <remarks></remarks>
Public Class IsoLinesDialogBox

#Region " Member Variables "
    ''' <summary>
    ''' Application object that CreatePage passes to the handler and uses to create the page.
    ''' </summary>
    Private iSwApp As SldWorks
    Private userAddin As SwAddin
    ''' <summary>
    ''' Created anew on each CreatePage call and initialised with this instance before the page
    ''' exists.
    ''' </summary>
    Private handler As IsoLinesDialogBoxHandler
    ''' <summary>
    ''' Stays Nothing until CreatePage runs, and Show and every AddGroupBox call go through it.
    ''' Because it is Public, code outside the class can also reach the page directly.
    ''' </summary>
    Public ppage as PropertyManagerPage2

    Private Part As IModelDoc2

    'Property manager page elements
    Private DummyControl As PropertyManagerPageControl

    'Property manager page strings
    Private boolstatus As Boolean
    ''' <summary>
    ''' Every caption, prompt and callout on the page is read from this object's members through
    ''' their TS property.
    ''' </summary>
    Private sStr As myIsoLines_Strings = _LangStr.IsoLines_utility

#Region " Elements - Constructor values "
    ''' <summary>
    ''' Controls are added to a group, not to the page, so each group must be created before the
    ''' controls placed in it.
    ''' </summary>
    Private FirstCurvesSelectionGroup As PropertyManagerPageGroup
    Private SecondCurvesSelectionGroup As PropertyManagerPageGroup
    Private LinesNumberGroup As PropertyManagerPageGroup
    Private InclinationGroup As PropertyManagerPageGroup
    Private OptionsGroup As PropertyManagerPageGroup

    ''' <summary>
    ''' Assigned in AddControls and left Nothing if AddControl returns nothing. The Get functions
    ''' and the update routines use them without a check.
    ''' </summary>
    Private FirstCurvesSelectionBox As PropertyManagerPageSelectionbox
    Private SecondCurvesSelectionBox As PropertyManagerPageSelectionbox
    Private LinesNumberBox As PropertyManagerPageNumberbox
    Private InclinationAngleNumberBox As PropertyManagerPageNumberbox
    Private RemoveInitialLinesCheckBox As PropertyManagerPageCheckbox
    Private HideReferenceGeometryCheckBox As PropertyManagerPageCheckbox

    'Control ID's - do not change
    'Group Box IDs must be unique among all IDs that are passed to them Protected IDs 
    'such as swPropertyManagerPageOK_Apply, swPropertyManagerPageCancel, 
    'swPropertyManagerPageOK_Close, swPropertyManagerPagePrevious, and swPropertyManagerPageNext 
    'are negative numbers. All other elements must have a non-negative ID.

    Private FirstCurvesSelectionGroupID As Integer = 0
    Private SecondCurvesSelectionGroupID As Integer = 1
    Private ParametersGroupID As Integer = 2
    Private InclinationGroupID As Integer = 3
    Private LinesNumberGroupID As Integer = 4
    Private OptionsGroupID As Integer = 5

    ''' <summary>
    ''' Control IDs start at 10 so they stay apart from the group IDs 0 to 5. The page is given each
    ''' ID, so every value here must stay non-negative and distinct from the others.
    ''' </summary>
    Private FirstCurvesSelectionBoxID As Integer = 10
    Private SecondCurvesSelectionBoxID As Integer = 11
    Private InclinationAngleNumberBoxID As Integer = 12
    Private RemoveInitialLinesCheckBoxID As Integer = 13
    Private LinesNumberBoxID As Integer = 14
    Private HideReferenceGeometryCheckBoxID As Integer = 15

#End Region

#End Region

#Region "Class Routines"

    ''' <summary>
    ''' Add-in initialization
    ''' </summary>
    ''' <param name="sw">Connection to SolidWorks</param>
    ''' <param name="addin">Add-in class</param>
    ''' <remarks></remarks>
    Public Sub Init(ByVal sw As SldWorks, ByVal addin As SwAddin)

        ' Stored first because CreatePage reads both fields when it initialises the handler and
        ' creates the page.
        Me.iSwApp = sw
        Me.userAddin = addin

        ' CreatePage must run before AddControls, since AddControls adds everything through ppage.
        CreatePage()
        AddControls()
    End Sub


    Public Sub Show()
        ' Shows whatever page CreatePage built. If Init has not run, ppage is Nothing and this
        ' call fails.
        ppage.Show()
    End Sub

    ''' <summary>
    ''' Creates the Property Manager Page
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CreatePage()
        ' The handler is set up before the page because CreatePage passes it to the page as the
        ' object that receives the page's events.
        handler = New IsoLinesDialogBoxHandler()
        handler.Init(iSwApp, userAddin, Me)

        Dim errors As Integer
        Dim options As Integer
        ' The two button flags are combined with Or, so the page gets exactly OK and Cancel and no
        ' other buttons.
        options = CInt(swPropertyManagerPageOptions_e.swPropertyManagerOptions_OkayButton Or _
                            swPropertyManagerPageOptions_e.swPropertyManagerOptions_CancelButton _
                            )

        ' The errors variable is filled by the call through its by-reference argument, and the
        ' title comes from the localized strings.
        ppage = iSwApp.CreatePropertyManagerPage(sStr.DialogName.TS, options, handler, errors)
    End Sub

    ''' <summary>
    ''' Adds all controls
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AddControls()

        ' These locals are reassigned before each control is added and carry nothing from one
        ' control to the next.
        Dim controlType As Integer
        Dim alignment As Integer

        'Add the information
        boolstatus = ppage.SetMessage3(sStr.MessageText.TS, _
                            CInt(swPropertyManagerPageMessageVisibility.swMessageBoxVisible), _
                            CInt(swPropertyManagerPageMessageExpanded.swMessageBoxExpand), _
                            sStr.MessageName.TS)

        'Add the groupbox
        Dim options As Integer
        ' Visible plus Expanded is shared by the two curve groups and the lines-number group,
        ' which are added next with this same value.
        options = CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Visible Or _
                    swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded)


        'FIRST CURVES SELECTION GROUP

        FirstCurvesSelectionGroup = ppage.AddGroupBox(FirstCurvesSelectionGroupID, _
                                        sStr.FirstCurvesSelectionGroupName.TS, _
                                        options)


        'SECOND CURVES SELECTION GROUP

        SecondCurvesSelectionGroup = ppage.AddGroupBox(SecondCurvesSelectionGroupID, _
                                                         sStr.SecondCurvesSelectionGroupName.TS, _
                                                         options)

        'LINES NUMBER GROUP

        LinesNumberGroup = ppage.AddGroupBox(LinesNumberGroupID, _
                                                 sStr.LinesNumberGroupName.TS, _
                                                 options)

        'INCLINATION GROUP

        options = CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Visible Or _
                      swAddGroupBoxOptions_e.swGroupBoxOptions_Checkbox)

        ' This group uses the Checkbox flag instead of Expanded, so its header carries a checkbox.
        ' GetInclinationGroupStatus reads that checkbox and InclinationParameterUpdate follows it.
        InclinationGroup = ppage.AddGroupBox(InclinationGroupID, _
                                                 sStr.InclinationGroupName.TS, _
                                                 options)

        'OPTIONS GROUP
        options = CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Visible Or _
                    swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded _
                    )

        ' The options are rebuilt here so the Checkbox flag set for the inclination group does not
        ' carry over to this group.
        OptionsGroup = ppage.AddGroupBox(OptionsGroupID, _
                                             sStr.OptionsGroupName.TS, _
                                             options)


        'CONTROLS

        'FIRST CURVES SELECTION BOX

        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Selectionbox)
        ' Both selection boxes align to the left edge and are added Enabled and Visible.
        alignment = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)
        options = CInt(swAddControlOptions_e.swControlOptions_Enabled Or swAddControlOptions_e.swControlOptions_Visible)

        FirstCurvesSelectionBox = FirstCurvesSelectionGroup.AddControl(FirstCurvesSelectionBoxID, _
                                                    controlType, _
                                                    sStr.FirstCurvesSelectionBoxName.TS, _
                                                    alignment, _
                                                    options, _
                                                    sStr.FirstCurvesSelectionBoxPrompt.TS)

        If Not FirstCurvesSelectionBox Is Nothing Then

            ' In Visual Basic, Dim Filter(3) declares four elements, indexes 0 to 3. The box then
            ' accepts only external sketch segments, edges, sketch segments and reference edges.
            Dim Filter(3) As Integer
            Filter(0) = _
            CInt(swSelectType_e.swSelEXTSKETCHSEGS)

            Filter(1) = _
            CInt(swSelectType_e.swSelEDGES)

            Filter(2) = _
            CInt(swSelectType_e.swSelSKETCHSEGS)

            Filter(3) = _
            CInt(swSelectType_e.swSelREFEDGES)

            ' Gives the list a fixed height, so several selected entities can be seen at once.
            FirstCurvesSelectionBox.Height = 32

            FirstCurvesSelectionBox.SetSelectionFilters(Filter)

            ' Setting this to False lets the box hold many entities, not just one.
            FirstCurvesSelectionBox.SingleEntityOnly = False

            ' Selections made through this box carry mark 1, while the second box uses mark 2, so
            ' code reading the selections can tell the two sets apart.
            FirstCurvesSelectionBox.Mark = 1

            CObj(FirstCurvesSelectionBox).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectProfile)

            FirstCurvesSelectionBox.SetCalloutLabel(sStr.FirstCurvesSelectionBoxCallout.TS)

            ' Turns on a custom selection color. The value differs from the second box's value, so
            ' the two sets are not drawn in the same color.
            FirstCurvesSelectionBox.SetSelectionColor(True, 104)

        End If

        'SECOND CURVES SELECTION BOX

        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Selectionbox)
        alignment = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)
        options = CInt(swAddControlOptions_e.swControlOptions_Enabled Or swAddControlOptions_e.swControlOptions_Visible)

        SecondCurvesSelectionBox = SecondCurvesSelectionGroup.AddControl(SecondCurvesSelectionBoxID, _
                                                    controlType, _
                                                    sStr.SecondCurvesSelectionBoxName.TS, _
                                                    alignment, _
                                                    options, _
                                                    sStr.SecondCurvesSelectionBoxPrompt.TS)

        ' Set up the same way as the first box except for its ID, strings, mark 2 and color value.
        If Not SecondCurvesSelectionBox Is Nothing Then

            Dim Filter(3) As Integer

            Filter(0) = _
            CInt(swSelectType_e.swSelEXTSKETCHSEGS)

            Filter(1) = _
            CInt(swSelectType_e.swSelEDGES)

            Filter(2) = _
            CInt(swSelectType_e.swSelSKETCHSEGS)

            Filter(3) = _
            CInt(swSelectType_e.swSelREFEDGES)

            SecondCurvesSelectionBox.Height = 32

            SecondCurvesSelectionBox.SetSelectionFilters(Filter)

            SecondCurvesSelectionBox.SingleEntityOnly = False

            SecondCurvesSelectionBox.Mark = 2

            CObj(SecondCurvesSelectionBox).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectProfile)

            SecondCurvesSelectionBox.SetCalloutLabel(sStr.SecondCurvesSelectionBoxCallout.TS)

            SecondCurvesSelectionBox.SetSelectionColor(True, 105)

        End If

        'LINES NUMBER BOX

        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Numberbox)

        alignment = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)

        options = CInt(swAddControlOptions_e.swControlOptions_Enabled Or swAddControlOptions_e.swControlOptions_Visible)

        LinesNumberBox = LinesNumberGroup.AddControl(LinesNumberBoxID, _
                                    controlType, _
                                    sStr.LinesNumberBoxName.TS, _
                                    alignment, _
                                    options, _
                                    sStr.LinesNumberBoxPrompt.TS)

        If Not LinesNumberBox Is Nothing Then

            ' Unitless integer from 0 to 200, with the limits passed as non-inclusive. The spin
            ' step is 1, the fast step 10 and the slow step 1.
            LinesNumberBox.SetRange2(CInt(swNumberboxUnitType_e.swNumberBox_UnitlessInteger), _
                                     0.0#, _
                                     200.0#, _
                                     False, _
                                     1.0#, _
                                     10.0#, _
                                     1.0#)

            ' The count starts at 5 when the page opens.
            LinesNumberBox.Value = 5.0#

            CObj(LinesNumberBox).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_LinearPattern)

            ' This style keeps the handler from being notified while the user drags the spin
            ' control. The change is reported once tracking ends.
            LinesNumberBox.Style = CInt(swPropMgrPageNumberBoxStyle_e.swPropMgrPageNumberBoxStyle_SuppressNotifyWhileTracking)

        End If

        'INCLINATION ANGLE NUMBER BOX

        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Numberbox)

        alignment = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)

        ' Only Visible is passed, without Enabled, so the angle box starts disabled until
        ' InclinationParameterUpdate enables it.
        options = CInt(swAddControlOptions_e.swControlOptions_Visible)

        InclinationAngleNumberBox = InclinationGroup.AddControl(InclinationAngleNumberBoxID, _
                                            controlType, _
                                             sStr.InclinationAngleNumberBoxName.TS, _
                                             alignment, _
                                             options, _
                                             sStr.InclinationAngleNumberBoxPrompt.TS)

        If Not InclinationAngleNumberBox Is Nothing Then

            ' Angle boxes work in radians. The range is -2π to 2π inclusive (-360° to 360°), the
            ' step π/180 is 1° (about 0.01745), the fast step is 10° and the slow step π/1800 is
            ' 0.1°.
            InclinationAngleNumberBox.SetRange2(CInt(swNumberboxUnitType_e.swNumberBox_Angle), _
                                                -2.0# * Math.PI, _
                                                2.0# * Math.PI, _
                                                True, _
                                                1.0# * Math.PI / 180.0#, _
                                                10.0# * Math.PI / 180.0#, _
                                                1.0# * Math.PI / 1800.0#)

            ' The angle starts at zero.
            InclinationAngleNumberBox.Value = 0.0#

            CObj(InclinationAngleNumberBox).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_AngularDistance)

            InclinationAngleNumberBox.Style = CInt(swPropMgrPageNumberBoxStyle_e.swPropMgrPageNumberBoxStyle_SuppressNotifyWhileTracking)

        End If

        'REMOVE INITIAL LINES

        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Checkbox)
        alignment = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)
        ' Unlike the angle box, this checkbox is added Enabled, so the two controls in this group
        ' start in different states until InclinationParameterUpdate sets them together.
        options = CInt(swAddControlOptions_e.swControlOptions_Enabled Or swAddControlOptions_e.swControlOptions_Visible)

        RemoveInitialLinesCheckBox = InclinationGroup.AddControl(RemoveInitialLinesCheckBoxID, _
                                                  controlType, _
                                                  sStr.RemoveInitialLinesCheckBoxName.TS, _
                                                  alignment, _
                                                  options, _
                                                  sStr.RemoveInitialLinesCheckBoxPrompt.TS)

        If Not RemoveInitialLinesCheckBox Is Nothing Then
            ' Starts checked.
            RemoveInitialLinesCheckBox.Checked = True
        End If

        'HIDE REFERENCE GEOMETRY

        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Checkbox)
        alignment = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)
        options = CInt(swAddControlOptions_e.swControlOptions_Enabled Or swAddControlOptions_e.swControlOptions_Visible)

        HideReferenceGeometryCheckBox = OptionsGroup.AddControl(HideReferenceGeometryCheckBoxID, _
                                                  controlType, _
                                                  sStr.HideReferenceGeometryCheckBoxName.TS, _
                                                  alignment, _
                                                  options, _
                                                  sStr.HideReferenceGeometryCheckBoxPrompt.TS)

        If Not HideReferenceGeometryCheckBox Is Nothing Then
            ' Starts checked.
            HideReferenceGeometryCheckBox.Checked = True
        End If

    End Sub

    Function GetLinesNumberBoxValue() As Integer
        ' CInt rounds the Double to the nearest integer, with halves going to the even number, so
        ' 7.4 gives 7 and 2.5 gives 2.
        Return CInt(LinesNumberBox.Value)
    End Function

    Function GetHideReferenceGeometryCheckBoxStatus() As Boolean
        Return HideReferenceGeometryCheckBox.Checked
    End Function

    Function GetInclinationGroupStatus() As Boolean
        ' Returns the state of the checkbox in the group's header, which exists because of the
        ' Checkbox flag.
        Return InclinationGroup.Checked
    End Function

    Function GetInclinationAngleValue() As Double
        ' Returns radians, so an entry of 10° comes back as about 0.1745.
        Return InclinationAngleNumberBox.Value
    End Function

    Function GetInclinationGroupID() As Integer
        ' Lets other code compare a group ID it receives against this group's ID without knowing
        ' the value.
        Return InclinationGroupID
    End Function

    Function GetRemoveInitialLinesStatus() As Boolean
        Return RemoveInitialLinesCheckBox.Checked
    End Function

    ''' <summary>
    ''' Enables both controls in the inclination group when the header checkbox is checked and
    ''' disables both when it is not. Enabled is set through the general PropertyManagerPageControl
    ''' type, so each control is first assigned to DummyControl to reach that property.
    ''' </summary>
    Sub InclinationParameterUpdate()
        If InclinationGroup.Checked = True Then

            DummyControl = InclinationAngleNumberBox
            DummyControl.Enabled = True

            DummyControl = RemoveInitialLinesCheckBox
            DummyControl.Enabled = True


        Else

            DummyControl = InclinationAngleNumberBox
            DummyControl.Enabled = False

            DummyControl = RemoveInitialLinesCheckBox
            DummyControl.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Sets the OK state again from the current counts on every call, so it is correct whether
    ''' items were just added to a box or removed from it.
    ''' </summary>
    Sub UpdateOkButton()
        ' Both boxes must hold at least one item before the page's OK button is enabled. Plain And
        ' evaluates both counts, so both selection boxes must exist.
        If FirstCurvesSelectionBox.ItemCount > 0 And SecondCurvesSelectionBox.ItemCount > 0 Then
            ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, True)
        Else
            ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, False)
        End If

    End Sub

#End Region


End Class
