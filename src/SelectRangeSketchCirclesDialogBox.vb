' Builds a PropertyManager page for choosing sketches and a diameter range. Init must run before
' Show. It creates the event handler and passes it this object, creates the page with OK and
' Cancel buttons around that handler, then adds three groups: one selection box for target
' sketches, and in each of the From and To groups a single-segment selection box and a diameter
' number box. The handler reaches back through the public getters and setters for control IDs,
' selection marks, item counts and diameter values, and UpdateOkButton enables OK only while at
' least one sketch is chosen.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swcommands

Public Class SelectRangeSketchCirclesDialogBox

    Inherits Object

    Dim iSwApp As SldWorks
    Dim userAddin As SwAddin
    Dim handler As SelectRangeSketchCirclesDialogBoxHandler
    Public ppage As PropertyManagerPage2

    Dim Part As IModelDoc2
    ''' <summary>
    ''' Selection marks tag what each selection box holds. Because 1, 2 and 4 are distinct bits,
    ''' picks in the From, To and target boxes can be told apart by mark.
    ''' </summary>
    Dim FromMark As Integer = 1
    Dim ToMark As Integer = 2
    Dim TargetSketchMark As Integer = 4
    Dim boolstatus As Boolean
    Dim sStr As mySelectRangeSketchCircles_Strings
    Dim TargetSketchGroup As PropertyManagerPageGroup
    Dim FromGroup As PropertyManagerPageGroup
    Dim ToGroup As PropertyManagerPageGroup
    Dim TargetSketchSelectionBox As PropertyManagerPageSelectionbox
    Dim FromSegmentSelectionBox As PropertyManagerPageSelectionbox
    Dim FromDiameterBox As PropertyManagerPageNumberbox
    Dim ToSegmentSelectionBox As PropertyManagerPageSelectionbox
    Dim ToDiameterBox As PropertyManagerPageNumberbox

    ''' <summary>
    ''' Group IDs 0 to 2 and control IDs 10 to 14 must not collide on the page, and the getters
    ''' below hand the control IDs to callers.
    ''' </summary>
    Dim TargetSketchGroupID As Integer = 0
    Dim FromGroupID As Integer = 1
    Dim ToGroupID As Integer = 2
    Dim TargetSketchSelectionBoxID As Integer = 10
    Dim FromSegmentSelectionBoxID As Integer = 11
    Dim FromDiameterBoxID As Integer = 12
    Dim ToSegmentSelectionBoxID As Integer = 13
    Dim ToDiameterBoxID As Integer = 14

    Sub New()
        ' The strings are loaded at construction because CreatePage and AddControls read titles,
        ' prompts and captions from sStr.
        sStr = DataContainer._LangStr.SelectRangeSketchCircles_utility
    End Sub
    Public Sub Init(ByVal sw As SldWorks, ByVal addin As SwAddin)
        iSwApp = sw
        userAddin = addin

        ' Order matters: AddControls adds groups to ppage, which exists only once CreatePage has
        ' run.
        CreatePage()
        AddControls()
    End Sub
    Public Sub Show()
        ppage.Show()
    End Sub
    Sub CreatePage()

        'Create the event handler
        handler = New SelectRangeSketchCirclesDialogBoxHandler()

        ' The handler is set up before the page exists because CreatePropertyManagerPage takes it
        ' as the page's callback object.
        handler.Init(iSwApp, userAddin, Me)

        'Create the Page
        Dim options As Integer = CInt(swPropertyManagerPageOptions_e.swPropertyManagerOptions_OkayButton) + CInt(swPropertyManagerPageOptions_e.swPropertyManagerOptions_CancelButton)
        Dim errors As Integer

        'Create the PropertyManagerPage
        ppage = iSwApp.CreatePropertyManagerPage(sStr.DialogName.ts, options, handler, errors)

    End Sub
    ''' <summary>
    ''' Every control follows the same pattern: set the control type, alignment and options, call
    ''' AddControl on a group, then configure the control only if one was returned.
    ''' </summary>
    Sub AddControls()

        Dim Selection As PropertyManagerPageSelectionbox

        Dim swControlType As Integer
        Dim leftAlign As Integer
        Dim swControlEndType As Integer
        Dim ControlOptions As Integer

        'setting up the page options
        boolstatus = ppage.SetMessage3(sStr.MessageText.ts, 4, 1, sStr.MessageName.ts)

        'Add the group box to the Page
        ControlOptions = (CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Visible) + CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded))
        ' Groups are added in page order (target sketches, then From, then To), each visible and
        ' expanded.
        TargetSketchGroup = CType(ppage.AddGroupBox(TargetSketchGroupID, sStr.TargetSketchesGroupName.ts, ControlOptions), PropertyManagerPageGroup)

        ControlOptions = (CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Visible) + CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded))
        FromGroup = CType(ppage.AddGroupBox(FromGroupID, sStr.FromGroupName.ts, ControlOptions), PropertyManagerPageGroup)

        ControlOptions = (CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Visible) + CInt(swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded))
        ToGroup = CType(ppage.AddGroupBox(ToGroupID, sStr.ToGroupName.ts, ControlOptions), PropertyManagerPageGroup)


        'Add the Selection field to the group TargetSketchGroup
        swControlType = CInt(swPropertyManagerPageControlType_e.swControlType_Selectionbox)
        leftAlign = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)
        swControlEndType = 1
        ControlOptions = CInt(swAddControlOptions_e.swControlOptions_Visible) + CInt(swAddControlOptions_e.swControlOptions_Enabled)
        TargetSketchSelectionBox = CType(TargetSketchGroup.AddControl(TargetSketchSelectionBoxID, swControlType, sStr.TargetSketchSelectionBoxName.ts, leftAlign, ControlOptions, sStr.TargetSketchSelectionBoxPrompt.ts), PropertyManagerPageSelectionbox)
        If Not TargetSketchSelectionBox Is Nothing Then
            Dim SelectionFilters(0) As Integer
            ' Only whole sketches can be picked into this box, and with SingleEntityOnly set to
            ' False it can hold several at once.
            SelectionFilters(0) = CInt(swSelectType_e.swSelSKETCHES)

            TargetSketchSelectionBox.Height = 70
            TargetSketchSelectionBox.SetSelectionFilters(SelectionFilters)
            TargetSketchSelectionBox.SingleEntityOnly = False
            ' Items in this box carry mark 4, which keeps them apart from the segment picks marked
            ' 1 and 2.
            TargetSketchSelectionBox.Mark = TargetSketchMark
            CType(TargetSketchSelectionBox, Object).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectProfile)
            TargetSketchSelectionBox.SetCalloutLabel(sStr.TargetSketchSelectionBoxCallout.ts)
            TargetSketchSelectionBox.SetSelectionColor(True, 104)
        End If


        'Add the Selection field to the group FromGroup
        swControlType = CInt(swPropertyManagerPageControlType_e.swControlType_Selectionbox)
        leftAlign = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)
        swControlEndType = 1
        ControlOptions = CInt(swAddControlOptions_e.swControlOptions_Visible) + CInt(swAddControlOptions_e.swControlOptions_Enabled)
        FromSegmentSelectionBox = CType(FromGroup.AddControl(FromSegmentSelectionBoxID, swControlType, sStr.FromSegmentSelectionBoxName.ts, leftAlign, ControlOptions, sStr.FromSegmentSelectionBoxPrompt.ts), PropertyManagerPageSelectionbox)
        If Not FromSegmentSelectionBox Is Nothing Then
            ' Accepts both sketch segments and external sketch segments, but only one entity at a
            ' time, since SingleEntityOnly is True.
            Dim SelectionFilters(1) As Integer
            SelectionFilters(0) = CInt(swSelectType_e.swSelEXTSKETCHSEGS)
            SelectionFilters(1) = CInt(swSelectType_e.swSelSKETCHSEGS)

            FromSegmentSelectionBox.Height = 14
            FromSegmentSelectionBox.SetSelectionFilters(SelectionFilters)
            FromSegmentSelectionBox.SingleEntityOnly = True
            FromSegmentSelectionBox.Mark = FromMark
            CType(FromSegmentSelectionBox, Object).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectProfile)
            FromSegmentSelectionBox.SetCalloutLabel(sStr.FromSegmentSelectionBoxCallout.ts)
            FromSegmentSelectionBox.SetSelectionColor(True, 105)

        End If


        'FromDiameter

        swControlType = CInt(swPropertyManagerPageControlType_e.swControlType_Numberbox)
        leftAlign = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)
        swControlEndType = 1
        ControlOptions = CInt(swAddControlOptions_e.swControlOptions_Visible) + CInt(swAddControlOptions_e.swControlOptions_Enabled)
        FromDiameterBox = CType(FromGroup.AddControl(FromDiameterBoxID, swControlType, sStr.FromDiameterBoxName.ts, leftAlign, ControlOptions, sStr.FromDiameterBoxPrompt.ts), PropertyManagerPageNumberbox)
        If Not FromDiameterBox Is Nothing Then

            ' SetRange2 takes the unit type, then a minimum of 0 and a maximum of 100 with
            ' inclusive limits, then normal, fast and slow increments of 0.001, 0.01 and 0.0001.
            ' The box opens at 0.001.
            FromDiameterBox.SetRange2(3, 0, 100, True, 0.001, 0.01, 0.0001)
            FromDiameterBox.Value = 0.001
            CType(FromDiameterBox, Object).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_Diameter)
            FromDiameterBox.Style = 32

        End If


        'Add the Selection field to the group ToGroup
        swControlType = CInt(swPropertyManagerPageControlType_e.swControlType_Selectionbox)
        leftAlign = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)
        swControlEndType = 1
        ControlOptions = CInt(swAddControlOptions_e.swControlOptions_Visible) + CInt(swAddControlOptions_e.swControlOptions_Enabled)
        ' Mirrors the From segment box with the same filters and single-entity rule, but with its
        ' own mark of 2.
        ToSegmentSelectionBox = CType(ToGroup.AddControl(ToSegmentSelectionBoxID, swControlType, sStr.ToSegmentSelectionBoxName.ts, leftAlign, ControlOptions, sStr.ToSegmentSelectionBoxPrompt.ts), PropertyManagerPageSelectionbox)
        If Not ToSegmentSelectionBox Is Nothing Then
            Dim SelectionFilters(1) As Integer
            SelectionFilters(0) = CInt(swSelectType_e.swSelEXTSKETCHSEGS)
            SelectionFilters(1) = CInt(swSelectType_e.swSelSKETCHSEGS)

            ToSegmentSelectionBox.Height = 14
            ToSegmentSelectionBox.SetSelectionFilters(SelectionFilters)
            ToSegmentSelectionBox.SingleEntityOnly = True
            ToSegmentSelectionBox.Mark = ToMark
            CType(ToSegmentSelectionBox, Object).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectProfile)
            ToSegmentSelectionBox.SetCalloutLabel(sStr.ToSegmentSelectionBoxCallout.ts)
            ToSegmentSelectionBox.SetSelectionColor(True, 106)

        End If


        'ToDiameter

        swControlType = CInt(swPropertyManagerPageControlType_e.swControlType_Numberbox)
        leftAlign = CInt(swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge)
        swControlEndType = 1
        ControlOptions = CInt(swAddControlOptions_e.swControlOptions_Visible) + CInt(swAddControlOptions_e.swControlOptions_Enabled)
        ToDiameterBox = CType(ToGroup.AddControl(ToDiameterBoxID, swControlType, sStr.ToDiameterBoxName.ts, leftAlign, ControlOptions, sStr.ToDiameterBoxPrompt.ts), PropertyManagerPageNumberbox)
        If Not ToDiameterBox Is Nothing Then

            ' Uses the same range, steps and start value as the From diameter box.
            ToDiameterBox.SetRange2(3, 0, 100, True, 0.001, 0.01, 0.0001)
            ToDiameterBox.Value = 0.001
            CType(ToDiameterBox, Object).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_Diameter)
            ToDiameterBox.Style = 32

        End If


    End Sub
    ''' <summary>
    ''' Reads the number box on each call, so it returns whatever the user or SetFromDiameter last
    ''' put there. The box exists only after Init.
    ''' </summary>
    Public Function GetFromDiameter() As Double
        GetFromDiameter = FromDiameterBox.Value
    End Function
    Public Function GetToDiameter() As Double
        GetToDiameter = ToDiameterBox.Value
    End Function
    Public Function GetFromSegmentSelectionBoxID() As Integer
        GetFromSegmentSelectionBoxID = FromSegmentSelectionBoxID
    End Function
    ''' <summary>
    ''' ItemCount is the number of entities currently in the box. Like the other count getters, it
    ''' needs AddControls to have run first.
    ''' </summary>
    Public Function GetFromSegmentSelectionBoxObjCount() As Integer
        GetFromSegmentSelectionBoxObjCount = FromSegmentSelectionBox.ItemCount
    End Function
    Public Function GetToSegmentSelectionBoxID() As Integer
        GetToSegmentSelectionBoxID = ToSegmentSelectionBoxID
    End Function
    Public Function GetToSegmentSelectionBoxObjCount() As Integer
        GetToSegmentSelectionBoxObjCount = ToSegmentSelectionBox.ItemCount
    End Function
    ''' <summary>
    ''' Overwrites the displayed diameter. The argument is only read here, never assigned.
    ''' </summary>
    Public Sub SetFromDiameter(ByRef Value As Double)
        FromDiameterBox.Value = Value
    End Sub
    Public Sub SetToDiameter(ByRef Value As Double)
        ToDiameterBox.Value = Value
    End Sub
    ''' <summary>
    ''' The marks are set at construction and never changed in this class, so these getters return
    ''' 1, 2 and 4.
    ''' </summary>
    Public Function GetFromMark() As Integer
        GetFromMark = FromMark
    End Function
    Public Function GetToMark() As Integer
        GetToMark = ToMark
    End Function
    Public Function GetTargetSketchMark() As Integer
        GetTargetSketchMark = TargetSketchMark
    End Function
    Public Function GetTargetSketchSelectionBoxID() As Integer
        GetTargetSketchSelectionBoxID = TargetSketchSelectionBoxID
    End Function
    Public Function GetTargetSketchSelectionBoxObjCount() As Integer
        GetTargetSketchSelectionBoxObjCount = TargetSketchSelectionBox.ItemCount
    End Function
    ''' <summary>
    ''' OK is disabled whenever the target box is empty, for example after the last sketch is
    ''' removed, and enabled by one or more sketches. The state is refreshed only when this method
    ''' is called.
    ''' </summary>
    Public Sub UpdateOkButton()
        If TargetSketchSelectionBox.ItemCount > 0 Then
            ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, True)
        Else
            ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, False)
        End If

    End Sub
End Class
