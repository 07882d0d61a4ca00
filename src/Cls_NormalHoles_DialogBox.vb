' Builds a PropertyManager page that collects one face, sketch points or whole sketches, a
' diameter, and an optional depth and start offset, then passes them to a hole routine once the
' page closes with OK. NormalHolesDialogBox.Init creates the handler and gives it a back-reference
' to the dialog. Only then does it create the page and add the controls, and Show must follow
' Init. While the page is open, the handler enables or disables number boxes when a group is
' checked and switches the OK button when a selection changes. OnClose gathers the selection and
' the box values into handler fields, and AfterClose, which runs after it, uses them to call
' NormalHolesClass.NormalHoles.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished
Imports System.Runtime.InteropServices

''' <summary>
''' Owns the page and its controls. The handler reaches them only through the Get, Set, Update and
''' UpdateOkButton members below, so every control those members touch must already exist, which
''' means AddControls must have run.
''' </summary>
Public Class NormalHolesDialogBox
#Region "Variables"

    Dim iSwApp As SldWorks
    Dim userAddin As SwAddin
    Dim handler As NormalHolesDialogBoxHandler
    Public ppage As PropertyManagerPage2

    'Variables
    Dim Part As IModelDoc2
    Dim DummyControl As PropertyManagerPageControl
    Dim boolstatus As Boolean
    ''' <summary>
    ''' Supplies every caption, prompt, callout and message shown on the page; the strings are taken
    ''' when the dialog object is constructed.
    ''' </summary>
    Dim sStr As myNormalHoles_Strings = DataContainer._LangStr.NormalHoles_utility

    'PropertyManagerPage(Dialog Box)
    'PropertyManagerPage Groups
    Dim FaceSelectionGroup, PointsSelectionGroup As PropertyManagerPageGroup
    Dim DiameterGroup, DepthGroup, StartOffsetGroup As PropertyManagerPageGroup

    'PropertyManagerPage Items
    'Face Selection Box
    Dim FaceSelectionBox As PropertyManagerPageSelectionbox
    'Points Selection Box
    Dim PointsSelectionBox As PropertyManagerPageSelectionbox
    'Diameter
    Dim DiameterBox As PropertyManagerPageNumberbox
    'Offset
    Dim StartOffsetBox As PropertyManagerPageNumberbox
    'Depth Box
    Dim DepthBox As PropertyManagerPageNumberbox

    'Define Ctrl IDs
    'GroupBoxes
    Dim FaceSelectionGroupID As Integer = 0
    Dim PointsSelectionGroupID As Integer = 1
    Dim ParametersGroupID As Integer = 2
    ''' <summary>
    ''' OnGroupCheck recognises the depth and start-offset groups only by comparing event IDs with
    ''' these values, so every group and control ID must stay distinct on the page.
    ''' </summary>
    Dim DepthGroupID As Integer = 3
    Dim StartOffsetGroupID As Integer = 4

    'Selectionboxes and such
    Dim FaceSelectionBoxID As Integer = 10
    Dim PointsSelectionBoxID As Integer = 11
    'NumBoxes
    Dim DiameterBoxID As Integer = 13
    Dim StartOffsetBoxID As Integer = 14
    Dim DepthBoxID As Integer = 15

#End Region

    ''' <summary>
    ''' CreatePage must run before AddControls, because AddControls adds groups and boxes to the
    ''' ppage object that CreatePage assigns.
    ''' </summary>
    Sub Init(ByVal sw As SldWorks, ByVal addin As SwAddin)
        iSwApp = sw
        userAddin = addin
        CreatePage()
        AddControls()
    End Sub

    ''' <summary>
    ''' Needs Init first, because until then ppage is Nothing.
    ''' </summary>
    Sub Show()

        ppage.Show()
    End Sub

    Sub CreatePage()
        ' A new handler is made for each page; Init hands it this dialog so that its events can
        ' read values and change controls here.
        handler = New NormalHolesDialogBoxHandler
        Dim Options As Integer
        Dim Errors As New Integer

        handler.Init(iSwApp, userAddin, Me)
        ' Only OK and Cancel are shown; OnClose treats any close reason other than OK as a cancel.
        Options = swPropertyManagerPageOptions_e.swPropertyManagerOptions_OkayButton Or swPropertyManagerPageOptions_e.swPropertyManagerOptions_CancelButton
        ' The handler passed here receives every page event, including OnClose and AfterClose.
        ppage = iSwApp.CreatePropertyManagerPage(sStr.DialogName.ts, Options, handler, Errors)
    End Sub

    Sub AddControls()
        Dim options As Integer
        Dim controlType As Integer
        Dim leftAlign As Integer

        boolstatus = ppage.SetMessage3(sStr.MessageText.ts, CInt(swPropertyManagerPageMessageVisibility.swMessageBoxVisible), _
                                                            CInt(swPropertyManagerPageMessageExpanded.swMessageBoxExpand), sStr.MessageName.ts)

        'GroupOne
        options = CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Visible) Or CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded)
        ' The face, points and diameter groups are shown and expanded, with no title checkbox.
        FaceSelectionGroup = ppage.AddGroupBox(FaceSelectionGroupID, sStr.FaceSelectionGroupName.ts, options)
        'GroupTwo
        PointsSelectionGroup = ppage.AddGroupBox(PointsSelectionGroupID, sStr.PointsSelectionGroupName.ts, options)

        'groupTree
        DiameterGroup = ppage.AddGroupBox(ParametersGroupID, sStr.DiameterGroupName.ts, options)
        'GroupFour
        options = CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Checkbox) Or CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded) Or CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Visible)
        ' Depth and start offset get a title checkbox whose Checked state is read back through
        ' GetDepthGroupStatus and GetStartOffsetGroupStatus. OnClose turns an unchecked depth
        ' group into ThroughMode True and an unchecked offset group into a zero offset.
        DepthGroup = ppage.AddGroupBox(DepthGroupID, sStr.DepthGroupName.ts, options)

        options = CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Checkbox) Or CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded) Or CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Visible)
        StartOffsetGroup = ppage.AddGroupBox(StartOffsetGroupID, sStr.StartOffsetGroupName.ts, options)

        'Add Controls

        'Face Selection
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Selectionbox)
        leftAlign = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)
        options = CInt(swAddControlOptions_e.swControlOptions_Visible) Or CInt(swAddControlOptions_e.swControlOptions_Enabled)
        FaceSelectionBox = FaceSelectionGroup.AddControl(FaceSelectionBoxID, CShort(controlType), _
        sStr.FaceSelectionBoxName.ts, CShort(leftAlign), options, _
        sStr.FaceSelectionBoxPrompt.ts)

        Dim FaceSelectionEntities(0 To 0) As Integer
        If Not FaceSelectionBox Is Nothing Then
            ' Only faces pass this filter, and SingleEntityOnly keeps at most one, so OnClose
            ' finds a single face among the selections; Mark 1 tags it apart from the points box's
            ' selections.
            FaceSelectionEntities(0) = CInt(swSelectType_e.swSelFACES)
            FaceSelectionBox.Height = 14
            FaceSelectionBox.SetSelectionFilters(FaceSelectionEntities)
            FaceSelectionBox.SingleEntityOnly = True
            FaceSelectionBox.Mark = 1
            FaceSelectionBox.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectFace)
            FaceSelectionBox.SetCalloutLabel(sStr.FaceSelectionBoxCallout.ts)
            FaceSelectionBox.SetSelectionColor(True, 1 + 103)
        End If

        'Points Selection
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Selectionbox)
        leftAlign = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)
        options = CInt(swAddControlOptions_e.swControlOptions_Visible) Or CInt(swAddControlOptions_e.swControlOptions_Enabled)
        PointsSelectionBox = PointsSelectionGroup.AddControl(PointsSelectionBoxID, CShort(controlType), _
        sStr.PointsSelectionBoxName.ts, CShort(leftAlign), options, _
        sStr.PointsSelectionBoxPrompt.ts)

        Dim PointsSelectionEntities(0 To 1) As Integer
        If Not PointsSelectionBox Is Nothing Then
            ' Accepts external sketch points and whole sketches, any number of them. OnClose
            ' expands each selected sketch into all of its points, so both kinds end up in one
            ' point list.
            PointsSelectionEntities(0) = CInt(swSelectType_e.swSelEXTSKETCHPOINTS)
            PointsSelectionEntities(1) = CInt(swSelectType_e.swSelSKETCHES)
            PointsSelectionBox.Height = 50

            PointsSelectionBox.SetSelectionFilters(PointsSelectionEntities)
            PointsSelectionBox.SingleEntityOnly = False
            PointsSelectionBox.Mark = 2
            PointsSelectionBox.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_LinearPattern)
            PointsSelectionBox.SetCalloutLabel(sStr.PointsSelectionBoxCallout.ts)
            PointsSelectionBox.SetSelectionColor(True, 1 + 104)
        End If

        'Diameter
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Numberbox)
        leftAlign = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)
        options = CInt(swAddControlOptions_e.swControlOptions_Visible) Or CInt(swAddControlOptions_e.swControlOptions_Enabled)
        DiameterBox = DiameterGroup.AddControl(DiameterBoxID, CShort(controlType), _
        sStr.DiameterBoxName.ts, CShort(leftAlign), options, _
        sStr.DiameterBoxPrompt.ts)
        If Not DiameterBox Is Nothing Then
            ' Values are lengths in the API's system units, metres, limited to 0 to 100, with
            ' steps of 0.001, 0.01 and 0.0001; the starting value of 0.001 is therefore 1 mm.
            DiameterBox.SetRange2(CInt(swNumberboxUnitType_e.swNumberBox_Length), CDbl(0), CDbl(100), True, _
            0.001, 0.01, 0.0001)
            DiameterBox.Value = 0.001
            DiameterBox.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_Diameter)
            DiameterBox.Style = 32
        End If

        'Depth
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Numberbox)
        leftAlign = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)
        options = CInt(swAddControlOptions_e.swControlOptions_Visible) Or CInt(swAddControlOptions_e.swControlOptions_Enabled)
        DepthBox = DepthGroup.AddControl(DepthBoxID, CShort(controlType), _
        sStr.DepthBoxName.ts, CShort(leftAlign), options, _
        sStr.DepthBoxPrompt.ts)
        If Not DepthBox Is Nothing Then
            ' Same range, steps and 1 mm default as the diameter. The box is disabled while its
            ' group checkbox is off; see DepthGroupUpdate.
            DepthBox.SetRange2(CInt(swNumberboxUnitType_e.swNumberBox_Length), CDbl(0), CDbl(100), True, _
            0.001, 0.01, 0.0001)
            DepthBox.Value = 0.001
            DepthBox.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_Depth)
            DepthBox.Style = 32
        End If

        'Offset
        controlType = CInt(swPropertyManagerPageControlType_e.swControlType_Numberbox)
        leftAlign = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)
        options = CInt(swAddControlOptions_e.swControlOptions_Visible) Or CInt(swAddControlOptions_e.swControlOptions_Enabled)
        StartOffsetBox = StartOffsetGroup.AddControl(StartOffsetBoxID, CShort(controlType), _
        sStr.StartOffsetBoxName.ts, CShort(leftAlign), options, _
        sStr.StartOffsetBoxPrompt.ts)
        If Not StartOffsetBox Is Nothing Then
            ' Same range and default as the diameter. OnClose uses 0 instead of this value while
            ' the offset group is unchecked.
            StartOffsetBox.SetRange2(CInt(swNumberboxUnitType_e.swNumberBox_Length), CDbl(0), CDbl(100), True, _
            0.001, 0.01, 0.0001)
            StartOffsetBox.Value = 0.001
            StartOffsetBox.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_Thickness1)
            StartOffsetBox.Style = 32
        End If

    End Sub

    ''' <summary>
    ''' These getters read live control state, so they only work after AddControls has run; the
    ''' handler calls them from OnClose and AfterActivation.
    ''' </summary>
    Function GetStartOffsetGroupStatus() As Boolean

        GetStartOffsetGroupStatus = StartOffsetGroup.Checked
    End Function

    Function GetDepthGroupStatus() As Boolean
        GetDepthGroupStatus = DepthGroup.Checked
    End Function

    Function GetDepthBoxValue() As Double

        GetDepthBoxValue = DepthBox.Value

    End Function
    Function GetDiameterBoxValue() As Double

        GetDiameterBoxValue = DiameterBox.Value

    End Function
    Function GetStartOffsetBoxValue() As Double

        GetStartOffsetBoxValue = StartOffsetBox.Value

    End Function
    ''' <summary>
    ''' OnGroupCheck uses this to tell which group raised the event.
    ''' </summary>
    Function GetStartOffsetGroupID() As Integer
        GetStartOffsetGroupID = StartOffsetGroupID
    End Function
    Function GetDepthGroupID() As Integer
        GetDepthGroupID = DepthGroupID
    End Function

    ''' <summary>
    ''' Sets the checkbox and updates the number box's enabled state at once, so the two agree;
    ''' AfterActivation calls this with False.
    ''' </summary>
    Sub SetDepthGroupStatus(ByRef Status As Boolean)

        DepthGroup.Checked = Status
        DepthGroupUpdate(Status)
    End Sub

    Sub SetStartOffsetGroupStatus(ByRef Status As Boolean)
        StartOffsetGroup.Checked = Status
        StartOffsetGroupUpdate(Status)

    End Sub

    ''' <summary>
    ''' Enabled is set through the general PropertyManagerPageControl interface held in
    ''' DummyControl, because the number box interface does not carry that property. True enables
    ''' the box and False disables it; DummyControl is overwritten on each call and keeps no lasting
    ''' state.
    ''' </summary>
    Sub StartOffsetGroupUpdate(ByRef Status As Boolean)

        If Status Then

            DummyControl = StartOffsetBox
            DummyControl.Enabled = True

        Else

            DummyControl = StartOffsetBox
            DummyControl.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Same pattern as StartOffsetGroupUpdate, applied to the depth box.
    ''' </summary>
    Sub DepthGroupUpdate(ByRef Status As Boolean)
        If Status Then

            DummyControl = DepthBox
            DummyControl.Enabled = True

        Else


            DummyControl = DepthBox
            DummyControl.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' OK is enabled only while both boxes hold at least one item; for example, a chosen face with
    ''' no points or sketches keeps it disabled. This runs after activation and on every selection
    ''' list change.
    ''' </summary>
    Sub UpdateOkButton()
        If Me.FaceSelectionBox.ItemCount > 0 And Me.PointsSelectionBox.ItemCount > 0 Then

            Me.ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, True)
        Else
            Me.ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, False)

        End If

    End Sub


End Class

''' <summary>
''' Receives the page's events. Its fields carry state from OnClose, which fills them, to
''' AfterClose, which uses them.
''' </summary>
Public Class NormalHolesDialogBoxHandler

    Implements IPropertyManagerPage2Handler6
    Dim iSwApp As SldWorks
    Dim userAddin As SwAddin

    Dim ChosenMode As Integer = 1
    Dim Part As IModelDoc2
    Dim NormalHoles As NormalHolesClass
    Dim ParentDlg As NormalHolesDialogBox
    ''' <summary>
    ''' Set by OnClose to whether the page closed with OK; AfterClose reads it.
    ''' </summary>
    Dim ConfirmStatus As Boolean = False
    Dim DiameterValue As Double
    Dim SelMgr As ISelectionMgr
    Dim Selected_Objects_count As Integer
    Dim CurrentObject As Object

    ''' <summary>
    ''' OnClose fills this with every chosen sketch point, including all points of any chosen
    ''' sketch, and it is then passed to the hole routine.
    ''' </summary>
    Dim vSelectedSketchPoints() As SketchPoint
    Dim vAllSketchPoints As Object
    Dim SketchFeature As IFeature
    Dim swSketch As ISketch
    Dim SelectedFace As IFace2

    Dim boolstatus As Boolean
    Dim CurrentObjectType As Long
    ''' <summary>
    ''' These defaults hold until OnClose reads the page. AfterClose only uses them when
    ''' ConfirmStatus is True, and OnClose sets that flag in the same call that overwrites them.
    ''' </summary>
    Dim StartOffset As Double = 0
    Dim Depth As Double = 0
    Dim ThroughMode As Boolean = True

    Dim SelectedSketch As Object



    ''' <summary>
    ''' Creates the NormalHolesClass instance that AfterClose calls, and keeps Parent for reading
    ''' and updating the page's controls.
    ''' </summary>
    Function Init(ByVal sw As SldWorks, ByVal addin As SwAddin, ByRef Parent As NormalHolesDialogBox) As Boolean

        iSwApp = sw
        userAddin = addin
        NormalHoles = New NormalHolesClass
        ParentDlg = Parent
        Return True

    End Function
    Sub AfterClose() Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.AfterClose

        Dim C As New Integer

        C = Debug.IndentSize

        ' Holes are created only after a close with OK, using the values OnClose captured while
        ' the page still existed.
        If ConfirmStatus = True Then

            NormalHoles.NormalHoles(iSwApp, vSelectedSketchPoints, SelectedFace, DiameterValue, Depth, ThroughMode, StartOffset)

        End If
    End Sub

    Sub OnCheckboxCheck(ByVal id As Integer, ByVal status As Boolean) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnCheckboxCheck


    End Sub

    'PropertyManagerPage(Dialog Box)
    Sub OnClose(ByVal reason As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnClose
        ' Index is the next free slot in vSelectedSketchPoints and, at the end, the number of
        ' points gathered.
        Dim Index As New Integer
        Index = 0

        Dim C As New Integer
        C = Debug.IndentSize


        ' Cancel or any other close reason leaves ConfirmStatus False, so AfterClose does nothing;
        ' the selection is still read and cleared below.
        If reason = swPropertyManagerPageCloseReasons_e.swPropertyManagerPageClose_Okay Then

            ConfirmStatus = True

        Else

            ConfirmStatus = False

        End If
        ' Selections come from the active document's selection manager. Mark -1 counts and reads
        ' items of every mark, so the face box's and points box's selections are seen together and
        ' sorted by type.
        Part = iSwApp.ActiveDoc
        SelMgr = CType(Part.SelectionManager, ISelectionMgr)
        Selected_Objects_count = SelMgr.GetSelectedObjectCount2(-1)
        ' Starts with one slot per selected item, then each stored point resizes the array to
        ' exactly Index + 1 entries. For example, one face and three sketch points give a count of
        ' 4 and a final array of 3 points.
        ReDim vSelectedSketchPoints(0 To Selected_Objects_count - 1)

        If Selected_Objects_count > 0 Then

            For Index2 As Integer = 0 To Selected_Objects_count - 1

                'This if statement sorts out sketchpoints
                If SelMgr.GetSelectedObjectType3(Index2 + 1, -1) = swSelectType_e.swSelEXTSKETCHPOINTS Then

                    ' Selection manager indices start at 1, hence Index2 + 1.
                    ReDim Preserve vSelectedSketchPoints(0 To Index)
                    vSelectedSketchPoints(Index) = SelMgr.GetSelectedObject6(Index2 + 1, -1)
                    Index = Index + 1

                End If

                If SelMgr.GetSelectedObjectType3(Index2 + 1, -1) = swSelectType_e.swSelFACES Then

                    ' The face box holds one face, so this keeps that face.
                    SelectedFace = SelMgr.GetSelectedObject6(Index2 + 1, -1)

                End If


                'if a sketch is selected instead of sketchpoints

                If SelMgr.GetSelectedObjectType3(Index2 + 1, -1) = swSelectType_e.swSelSKETCHES Then


                    ' A selected sketch arrives as a feature. GetSpecificFeature2 yields the
                    ' sketch, and every point of it is appended after the points already gathered;
                    ' for example, two single points and then a sketch with five points give seven
                    ' entries.
                    SketchFeature = SelMgr.GetSelectedObject6(Index2 + 1, -1)
                    swSketch = SketchFeature.GetSpecificFeature2
                    vAllSketchPoints = swSketch.GetSketchPoints2

                    For innerIndex As Integer = 0 To UBound(vAllSketchPoints)

                        ReDim Preserve vSelectedSketchPoints(0 To Index)
                        vSelectedSketchPoints(Index) = vAllSketchPoints(innerIndex)
                        Index = Index + 1

                    Next

                End If

            Next

        End If

        ' The selection is cleared only after every selected entity has been read, since the
        ' selection manager is the source of those entities.
        Part.ClearSelection2(True)

        ' An unchecked offset group forces a zero offset whatever the box holds.
        If ParentDlg.GetStartOffsetGroupStatus() = False Then

            StartOffset = 0

        Else

            StartOffset = ParentDlg.GetStartOffsetBoxValue()

        End If
        ' Depth is always read. ThroughMode is the inverse of the depth checkbox, so an unchecked
        ' group gives ThroughMode True.
        Depth = ParentDlg.GetDepthBoxValue()
        ThroughMode = Not ParentDlg.GetDepthGroupStatus()
        DiameterValue = ParentDlg.GetDiameterBoxValue()

    End Sub

    Sub OnComboboxEditChanged(ByVal id As Integer, ByVal text As String) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnComboboxEditChanged

    End Sub
    'Both
    Function OnActiveXControlCreated(ByVal id As Integer, ByVal status As Boolean) As Integer Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnActiveXControlCreated

        OnActiveXControlCreated = -1

    End Function

    Sub OnButtonPress(ByVal id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnButtonPress

    End Sub

    Sub OnComboboxSelectionChanged(ByVal id As Integer, ByVal item As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnComboboxSelectionChanged

    End Sub

    Sub OnGroupCheck(ByVal id As Integer, ByVal status As Boolean) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnGroupCheck

        ' Only the start-offset and depth groups have checkboxes. Each click enables or disables
        ' the matching number box, and other IDs are ignored.
        If id = ParentDlg.GetStartOffsetGroupID Then

            ParentDlg.StartOffsetGroupUpdate(status)

        End If

        If id = ParentDlg.GetDepthGroupID Then

            ParentDlg.DepthGroupUpdate(status)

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

    'PropertyManagerPageOption

    Sub OnOptionCheck(ByVal id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnOptionCheck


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

    Sub OnSelectionboxListChanged(ByVal id As Integer, ByVal item As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSelectionboxListChanged

        ' Any change to either selection box checks again whether OK may be pressed.
        ParentDlg.UpdateOkButton()

    End Sub

    Sub OnTextboxChanged(ByVal id As Integer, ByVal text As String) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnTextboxChanged

    End Sub

    'IPMPHandle IPMPHandle2

    Sub AfterActivation() Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.AfterActivation

        ' Runs once the page is shown. It picks up the default diameter, sets OK from any items
        ' already in the boxes, and starts both optional groups unchecked with their boxes
        ' disabled.
        DiameterValue = ParentDlg.GetDiameterBoxValue()
        ParentDlg.UpdateOkButton()
        ParentDlg.SetStartOffsetGroupStatus(False)
        ParentDlg.SetDepthGroupStatus(False)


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

    Function OnSubmitSelection(ByVal Id As Integer, ByVal Selection As Object, ByVal SelType As Integer, ByRef ItemText As String) As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSubmitSelection

        ' Returning True accepts every selection that got past each box's filters.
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

End Class
