' Builds the PropertyManager page that collects two groups of curves, a point count and a
' hide-reference-geometry option for the mid-spline command. Init creates the page and its
' handler, then adds the groups and controls, so CreatePage must run before AddControls. The
' handler receives this dialog at creation and calls back into it: UpdateOkButton while the page
' is open, and the two Get functions when the user confirms. The selection boxes tag their picks
' with marks 1 and 2, and the handler uses those marks to tell the two curve sets apart.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Public Class MidSplineDialogBox
    'SolidWorks variables
    Private iSwApp As SldWorks
    Private userAddin As SwAddin
    ''' <summary>
    ''' Event sink for the page; it is built in CreatePage and given a reference back to this
    ''' dialog.
    ''' </summary>
    Private handler As MidSplineDialogBoxHandler
    Public ppage As PropertyManagerPage2
    Private Part As IModelDoc2
    Private DummyControl As PropertyManagerPageControl
    Private boolstatus As Boolean
    'Localizations
    Private sStr As myMidSpline_Strings = DataContainer._LangStr.MidSpline_utility
    
    'Controls
    Dim FirstCurvesSelectionGroup As PropertyManagerPageGroup
    Dim SecondCurvesSelectionGroup As PropertyManagerPageGroup
    Dim PointsNumberGroup As PropertyManagerPageGroup
    Dim OptionsGroup As PropertyManagerPageGroup
    Dim FirstCurvesSelectionBox As PropertyManagerPageSelectionbox
    Dim SecondCurvesSelectionBox As PropertyManagerPageSelectionbox
    Dim PointsNumberBox As PropertyManagerPageNumberbox
    Dim HideReferenceGeometryCheckBox As PropertyManagerPageCheckbox

    ''' <summary>
    ''' Group IDs are passed to AddGroupBox, and the control IDs below are passed to AddControl. The
    ''' two ranges do not overlap, so an ID reaching a handler callback names exactly one item.
    ''' </summary>
    Dim FirstCurvesSelectionGroupID As Integer = 0
    Dim SecondCurvesSelectionGroupID As Integer = 1
    Dim ParametersGroupID As Integer = 2
    Dim PointsNumberGroupID As Integer = 3
    Dim OptionsGroupID As Integer = 4


    Dim FirstCurvesSelectionBoxID As Integer = 10
    Dim SecondCurvesSelectionBoxID As Integer = 11
    Dim PointsNumberBoxID As Integer = 12
    Dim HideReferenceGeometryCheckBoxID As Integer = 13


    ''' <summary>
    ''' The order is required: AddControls works on ppage, which exists only after CreatePage has
    ''' run.
    ''' </summary>
    Public Sub Init(ByVal sw As SldWorks, ByVal addin As SwAddin)
        iSwApp = sw
        userAddin = addin
        CreatePage()
        AddControls()
    End Sub
    Public Sub Show()
        ppage.Show()

    End Sub


    ''' <summary>
    ''' Creates the handler before the page because CreatePropertyManagerPage needs the handler
    ''' object to route the page's events.
    ''' </summary>
    Public Sub CreatePage()

        Dim longerrorcode As Integer
        Dim options As Integer

        handler = New MidSplineDialogBoxHandler

        ' Passing Me lets the handler read the controls and toggle the OK button later on.
        handler.Init(iSwApp, userAddin, Me)

        ' Only OK and Cancel buttons are shown; the flags are combined with a bitwise Or.
        options = CInt(swPropertyManagerPageOptions_e.swPropertyManagerOptions_OkayButton) Or CInt(swPropertyManagerPageOptions_e.swPropertyManagerOptions_CancelButton)

        ' longerrorcode receives the creation status from SolidWorks but is not checked here.
        ppage = iSwApp.CreatePropertyManagerPage(sStr.DialogName.ts(), options, handler, longerrorcode)


    End Sub
    ''' <summary>
    ''' Adds the message box, then the four groups, then one control per group. Each control's
    ''' settings are applied only when AddControl returned an object.
    ''' </summary>
    Public Sub AddControls()

        boolstatus = ppage.SetMessage3(sStr.MessageText.ts(), _
                                       4, _
                                       1, _
                                       sStr.MessageName.ts())

        'Add the group box and controls to the new page
        Dim options As Integer

        'Find first curves selection group
        options = CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded) Or CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Visible)
        FirstCurvesSelectionGroup = ppage.AddGroupBox(FirstCurvesSelectionGroupID, sStr.FirstCurvesSelectionGroupName.ts(), options)

        'Find second curves selection group
        options = CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded) Or CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Visible)
        SecondCurvesSelectionGroup = ppage.AddGroupBox(SecondCurvesSelectionGroupID, sStr.SecondCurvesSelectionGroupName.ts(), options)

        'Points number group
        options = CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded) Or CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Visible)
        PointsNumberGroup = ppage.AddGroupBox(PointsNumberGroupID, sStr.PointsNumberGroupName.ts(), options)

        'Add options box for hide reference geometry
        options = CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded) Or CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Visible)
        OptionsGroup = ppage.AddGroupBox(OptionsGroupID, sStr.OptionsGroupName.ts(), options)
        Dim nType As Integer
        Dim nAlign As Integer


        'The selection box for first curve selection
        nType = CInt(swPropertyManagerPageControlType_e.swControlType_Selectionbox)
        nAlign = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)
        options = CInt(swAddControlOptions_e.swControlOptions_Visible) Or CInt(swAddControlOptions_e.swControlOptions_Enabled)
        ' Accepts edges, reference edges and sketch segments, including external ones. The handler
        ' sorts the picks on those same four types.
        FirstCurvesSelectionBox = FirstCurvesSelectionGroup.AddControl(FirstCurvesSelectionBoxID, nType, sStr.FirstCurvesSelectionBoxName.ts(), nAlign, options, sStr.FirstCurvesSelectionBoxPrompt.ts())

        If Not FirstCurvesSelectionBox Is Nothing Then
            Dim Filters(3) As Integer
            Filters(0) = swSelectType_e.swSelEXTSKETCHSEGS
            Filters(1) = swSelectType_e.swSelEDGES
            Filters(2) = swSelectType_e.swSelSKETCHSEGS
            Filters(3) = swSelectType_e.swSelREFEDGES

            FirstCurvesSelectionBox.Height = 32
            FirstCurvesSelectionBox.SetSelectionFilters(Filters)
            ' Allows several curves per box, so a profile can be a chain of segments.
            FirstCurvesSelectionBox.SingleEntityOnly = False
            ' Every entity picked in this box gets mark 1, which is how SelectionParser assigns it
            ' to the first curve set.
            FirstCurvesSelectionBox.Mark = 1
            CObj(FirstCurvesSelectionBox).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectProfile)
            FirstCurvesSelectionBox.SetCalloutLabel(sStr.FirstCurvesSelectionBoxCallout.ts())
            FirstCurvesSelectionBox.SetSelectionColor(True, 104)
        End If
        'The selection box for second curve selection
        nType = CInt(swPropertyManagerPageControlType_e.swControlType_Selectionbox)
        nAlign = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)
        options = CInt(swAddControlOptions_e.swControlOptions_Visible) Or CInt(swAddControlOptions_e.swControlOptions_Enabled)
        SecondCurvesSelectionBox = SecondCurvesSelectionGroup.AddControl(SecondCurvesSelectionBoxID, nType, sStr.SecondCurvesSelectionBoxName.ts(), nAlign, options, sStr.SecondCurvesSelectionBoxPrompt.ts())

        If Not SecondCurvesSelectionBox Is Nothing Then
            Dim Filters(3) As Integer
            Filters(0) = swSelectType_e.swSelEXTSKETCHSEGS
            Filters(1) = swSelectType_e.swSelEDGES
            Filters(2) = swSelectType_e.swSelSKETCHSEGS
            Filters(3) = swSelectType_e.swSelREFEDGES

            SecondCurvesSelectionBox.Height = 32
            SecondCurvesSelectionBox.SetSelectionFilters(Filters)
            SecondCurvesSelectionBox.SingleEntityOnly = False
            ' Mark 2 separates the second curve set from the first when the handler reads the
            ' shared selection list.
            SecondCurvesSelectionBox.Mark = 2
            CObj(SecondCurvesSelectionBox).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectProfile)
            SecondCurvesSelectionBox.SetCalloutLabel(sStr.SecondCurvesSelectionBoxCallout.ts())
            SecondCurvesSelectionBox.SetSelectionColor(True, 105)
        End If


        'Number of points per side
        nType = CInt(swPropertyManagerPageControlType_e.swControlType_Numberbox)
        nAlign = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)
        options = CInt(swAddControlOptions_e.swControlOptions_Visible) Or CInt(swAddControlOptions_e.swControlOptions_Enabled)
        ' Number box holding the count that the handler stores as NumberOfIsoLines when OK is
        ' pressed.
        PointsNumberBox = PointsNumberGroup.AddControl(PointsNumberBoxID, nType, sStr.PointsNumberBoxName.ts(), nAlign, options, sStr.PointsNumberBoxPrompt.ts())

        If Not PointsNumberBox Is Nothing Then
            ' Allowed range is 0 to 200 in steps of 1, and the value starts at 5. The stored value
            ' is a Double, which GetPointsNumberBoxValue turns into an Integer.
            PointsNumberBox.SetRange2(1, 0.0#, 200.0#, False, 1.0#, 10.0#, 1.0#)
            PointsNumberBox.Value = 5.0#
            CObj(PointsNumberBox).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_LinearPattern)
            PointsNumberBox.Style = 32
        End If

        'The hide references geometry checkbox
        nType = swPropertyManagerPageControlType_e.swControlType_Checkbox
        nAlign = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)
        options = CInt(swAddControlOptions_e.swControlOptions_Visible) Or CInt(swAddControlOptions_e.swControlOptions_Enabled)
        HideReferenceGeometryCheckBox = OptionsGroup.AddControl(HideReferenceGeometryCheckBoxID, nType, sStr.HideReferenceGeometryCheckBoxName.ts(), nAlign, options, sStr.HideReferenceGeometryCheckBoxPrompt.ts())
        If Not HideReferenceGeometryCheckBox Is Nothing Then
            HideReferenceGeometryCheckBox.Checked = True

        End If
    End Sub
    ''' <summary>
    ''' The number box holds a Double, and CInt rounds it to the nearest integer, with halves going
    ''' to the even neighbour. A whole value such as 5.0 comes back as 5.
    ''' </summary>
    Public Function GetPointsNumberBoxValue() As Integer

        Return CInt(PointsNumberBox.Value)

    End Function
    ''' <summary>
    ''' Read by the handler only when the page closes with OK.
    ''' </summary>
    Public Function GetHideReferenceGeometryCheckBoxStatus() As Boolean

        Return HideReferenceGeometryCheckBox.Checked

    End Function

    ''' <summary>
    ''' Enables OK only when both curve sets hold at least one item. For example, 3 items in the
    ''' first box and 0 in the second leave OK disabled. The handler calls this on activation and
    ''' after every selection-list change.
    ''' </summary>
    Public Sub UpdateOkButton()
        If FirstCurvesSelectionBox.ItemCount > 0 And SecondCurvesSelectionBox.ItemCount > 0 Then
            ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, True)
        Else
            ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, False)
        End If

    End Sub
End Class
