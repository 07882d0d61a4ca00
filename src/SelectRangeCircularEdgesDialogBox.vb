' Builds the PropertyManager page where the user picks target faces and a from and a to circular
' edge, with a diameter number box beside each edge. Init stores the application and add-in,
' creates a SelectRangeCircularEdgesDialogBoxHandler bound to this page, then creates the page and
' adds three groups and their controls; Show must come after Init. The handler reads the page back
' through the public getters. Selection marks and control IDs let it tell the boxes apart, item
' counts decide when it acts, and the diameter setters and getters carry values between edge
' picks, the number boxes and the final operation.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Public Class SelectRangeCircularEdgesDialogBox


    'Global variables 
    Dim iSwApp As SolidWorks.Interop.sldworks.SldWorks
    Dim userAddin As SwAddin
    Dim handler As SelectRangeCircularEdgesDialogBoxHandler
    Public ppage As PropertyManagerPage2
    Dim Part As IModelDoc2

    'Marks
    Dim FromMark As Integer = 1
    ''' <summary>
    ''' Selection marks tag each pick with the box it came from: FromMark 1, ToMark 2 and
    ''' TargetFacesMark 4. The handler counts and fetches selections by these numbers, so they must
    ''' stay distinct or picks from two boxes would be mixed together.
    ''' </summary>
    Dim ToMark As Integer = 2
    Dim TargetFacesMark As Integer = 4
    ' Boolean status
    Dim boolstatus As Boolean
    ' String
    Dim sStr As mySelectRangeCircularEdges_Strings = _LangStr.SelectRangeCircularEdges_utility

    'Group box
    Dim TargetFacesGroup As PropertyManagerPageGroup
    Dim FromGroup As PropertyManagerPageGroup
    Dim ToGroup As PropertyManagerPageGroup

    'Controls
    Dim TargetFacesSelectionBox As PropertyManagerPageSelectionbox
    Dim FromEdgeSelectionBox As PropertyManagerPageSelectionbox
    Dim FromDiameterBox As PropertyManagerPageNumberbox
    Dim ToEdgeSelectionBox As PropertyManagerPageSelectionbox
    Dim ToDiameterBox As PropertyManagerPageNumberbox


    'Control IDs
    'Group IDs
    Dim TargetFacesGroupID As Integer = 0
    ''' <summary>
    ''' The group IDs and the control IDs below identify items on the page. The handler compares the
    ''' id passed to its callbacks against the control IDs, so no two controls may share a value.
    ''' </summary>
    Dim FromGroupID As Integer = 1
    Dim ToGroupID As Integer = 2

    'ControlIDs
    Dim TargetFacesSelectionBoxID As Integer = 10
    Dim FromEdgeSelectionBoxID As Integer = 11
    Dim FromDiameterBoxID As Integer = 12
    Dim ToEdgeSelectionBoxID As Integer = 13
    Dim ToDiameterBoxID As Integer = 14


    ''' <summary>
    ''' Must run once, before Show. It keeps the application and add-in for CreatePage, which needs
    ''' them to build the handler. It then creates the page before adding controls, because
    ''' AddControls works on ppage.
    ''' </summary>
    Public Sub Init(ByVal sw As SolidWorks.Interop.sldworks.SldWorks, ByVal addin As SwAddin)

        iSwApp = sw
        userAddin = addin

        CreatePage()
        AddControls()

    End Sub


    ' Show the property manager page
    Public Sub Show()

        ' Requires Init to have run, since ppage is assigned only in CreatePage.
        Me.ppage.Show()

    End Sub


    ' Create the property manager page
    Public Sub CreatePage()

        ' The handler is built and given this page before the page exists, because
        ' CreatePropertyManagerPage takes the handler as the object that receives the page's
        ' callbacks.
        handler = New SelectRangeCircularEdgesDialogBoxHandler

        handler.Init(iSwApp, userAddin, Me)

        Dim options As Integer = swPropertyManagerPageOptions_e.swPropertyManagerOptions_OkayButton Or swPropertyManagerPageOptions_e.swPropertyManagerOptions_CancelButton
        ' Only OK and Cancel buttons are requested in options; the handler passed here receives
        ' every callback of the new page.
        ppage = iSwApp.CreatePropertyManagerPage(sStr.DialogName.ts(), options, handler, 0)

    End Sub


    ' Add controls to the property manager page
    Public Sub AddControls()

        boolstatus = ppage.SetMessage3(sStr.MessageText.ts(), 4, 1, sStr.MessageName.ts())

        'Add the group boxes
        Dim options As Integer = swAddGroupBoxOptions_e.swGroupBoxOptions_Visible Or swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded
        TargetFacesGroup = ppage.AddGroupBox(TargetFacesGroupID, sStr.TargetFacesGroupName.ts(), options)
        options = swAddGroupBoxOptions_e.swGroupBoxOptions_Visible Or swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded
        FromGroup = ppage.AddGroupBox(FromGroupID, sStr.FromGroupName.ts(), options)
        options = swAddGroupBoxOptions_e.swGroupBoxOptions_Visible Or swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded
        ToGroup = ppage.AddGroupBox(ToGroupID, sStr.ToGroupName.ts(), options)

        'Add the controls

        'Selection box 
        Dim controlType As swPropertyManagerPageControlType_e = swPropertyManagerPageControlType_e.swControlType_Selectionbox
        Dim leftAlign As Short = swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge
        options = swAddControlOptions_e.swControlOptions_Visible Or swAddControlOptions_e.swControlOptions_Enabled
        TargetFacesSelectionBox = TargetFacesGroup.AddControl(TargetFacesSelectionBoxID, controlType, sStr.TargetFacesSelectionBoxName.ts(), leftAlign, options, sStr.TargetFacesSelectionBoxPrompt.ts())
        If TargetFacesSelectionBox IsNot Nothing Then
            ' Accepts both model faces and reference faces and allows many entities at once
            ' (SingleEntityOnly False). It tags them with TargetFacesMark so the handler's OnClose
            ' can gather all of them by that mark.
            Dim FaceFilters() As Integer = {swSelectType_e.swSelREFFACES, swSelectType_e.swSelFACES}
            TargetFacesSelectionBox.Height = 70
            TargetFacesSelectionBox.SetSelectionFilters(FaceFilters)
            TargetFacesSelectionBox.SingleEntityOnly = False
            TargetFacesSelectionBox.Mark = TargetFacesMark
            TargetFacesSelectionBox.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectFace)
            TargetFacesSelectionBox.SetCalloutLabel(sStr.TargetFacesSelectionBoxCallout.ts())
            TargetFacesSelectionBox.SetSelectionColor(True, 104)
        End If

        'From Edge Selection Box 
        controlType = swPropertyManagerPageControlType_e.swControlType_Selectionbox
        leftAlign = swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge
        options = swAddControlOptions_e.swControlOptions_Visible Or swAddControlOptions_e.swControlOptions_Enabled
        FromEdgeSelectionBox = FromGroup.AddControl(FromEdgeSelectionBoxID, controlType, sStr.FromEdgeSelectionBoxName.ts(), leftAlign, options, sStr.FromEdgeSelectionBoxPrompt.ts())
        If FromEdgeSelectionBox IsNot Nothing Then
            ' Only model or reference edges are accepted, and SingleEntityOnly True keeps a single
            ' edge in this box, so the diameter read under mark 1 comes from one edge.
            Dim EdgeFilters() As Integer = {swSelectType_e.swSelEDGES, swSelectType_e.swSelREFEDGES}
            FromEdgeSelectionBox.Height = 14
            FromEdgeSelectionBox.SetSelectionFilters(EdgeFilters)
            FromEdgeSelectionBox.SingleEntityOnly = True
            FromEdgeSelectionBox.Mark = FromMark
            FromEdgeSelectionBox.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectEdge)
            FromEdgeSelectionBox.SetCalloutLabel(sStr.FromEdgeSelectionBoxCallout.ts())
            FromEdgeSelectionBox.SetSelectionColor(True, 105)
        End If

        'From Diameter Number Box
        controlType = swPropertyManagerPageControlType_e.swControlType_Numberbox
        leftAlign = swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge
        options = swAddControlOptions_e.swControlOptions_Visible Or swAddControlOptions_e.swControlOptions_Enabled
        FromDiameterBox = FromGroup.AddControl(FromDiameterBoxID, controlType, sStr.FromDiameterBoxName.ts(), leftAlign, options, sStr.FromDiameterBoxPrompt.ts())
        If FromDiameterBox IsNot Nothing Then
            ' Range arguments are length units, minimum 0, maximum 100, limits inclusive,
            ' increment 0.001, then 0.010 and 0.0001 as the other step sizes. Values are in
            ' metres, the API's length unit, so the start value 0.001 below is 1 mm and the upper
            ' limit is 100 m.
            FromDiameterBox.SetRange2(swNumberBoxUnitType_e.swNumberBox_Length, 0.0, 100.0, True, 0.001, 0.010, 0.0001)
            FromDiameterBox.Value = 0.001
            FromDiameterBox.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_Diameter)
            FromDiameterBox.Style = 32
        End If

        'To Edge Selection Box  
        controlType = swPropertyManagerPageControlType_e.swControlType_Selectionbox
        leftAlign = swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge
        options = swAddControlOptions_e.swControlOptions_Visible Or swAddControlOptions_e.swControlOptions_Enabled
        ' Built like the from edge box, but its selections carry ToMark (2), so the handler can
        ' tell a to edge from a from edge.
        ToEdgeSelectionBox = ToGroup.AddControl(ToEdgeSelectionBoxID, controlType, sStr.ToEdgeSelectionBoxName.ts(), leftAlign, options, sStr.ToEdgeSelectionBoxPrompt.ts())
        If ToEdgeSelectionBox IsNot Nothing Then
            Dim EdgeFilters() As Integer = {swSelectType_e.swSelEDGES, swSelectType_e.swSelREFEDGES}
            ToEdgeSelectionBox.Height = 14
            ToEdgeSelectionBox.SetSelectionFilters(EdgeFilters)
            ToEdgeSelectionBox.SingleEntityOnly = True
            ToEdgeSelectionBox.Mark = ToMark
            ToEdgeSelectionBox.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectEdge)
            ToEdgeSelectionBox.SetCalloutLabel(sStr.ToEdgeSelectionBoxCallout.ts())
            ToEdgeSelectionBox.SetSelectionColor(True, 106)
        End If

        'To Diameter Number Box
        controlType = swPropertyManagerPageControlType_e.swControlType_Numberbox
        leftAlign = swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge
        options = swAddControlOptions_e.swControlOptions_Visible Or swAddControlOptions_e.swControlOptions_Enabled
        ToDiameterBox = ToGroup.AddControl(ToDiameterBoxID, controlType, sStr.ToDiameterBoxName.ts(), leftAlign, options, sStr.ToDiameterBoxPrompt.ts())
        If ToDiameterBox IsNot Nothing Then
            ' Same range and 1 mm start value as the from diameter; the handler overwrites it when
            ' a to edge is picked.
            ToDiameterBox.SetRange2(swNumberBoxUnitType_e.swNumberBox_Length, 0.0, 100.0, True, 0.001, 0.010, 0.0001)
            ToDiameterBox.Value = 0.001
            ToDiameterBox.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_Diameter)
            ToDiameterBox.Style = 32
        End If

    End Sub


    ''' <summary>
    ''' The three mark getters let the handler query the selection manager with the same numbers
    ''' these boxes were given.
    ''' </summary>
    Public Function GetFromMark() As Integer

        Return FromMark

    End Function


    Public Function GetToMark() As Integer

        Return ToMark

    End Function


    Public Function GetTargetFacesMark() As Integer

        Return TargetFacesMark

    End Function


    ''' <summary>
    ''' Called by the handler with the diameter of a newly picked from edge, replacing whatever the
    ''' box held; Value is ByRef but only read.
    ''' </summary>
    Public Sub SetFromDiameter(ByRef Value As Double)

        FromDiameterBox.Value = Value

    End Sub


    Public Sub SetToDiameter(ByRef Value As Double)

        ToDiameterBox.Value = Value

    End Sub


    Public Function GetFromEdgeSelectionBoxID() As Integer

        Return FromEdgeSelectionBoxID

    End Function

    ''' <summary>
    ''' Current number of entities in the from edge box; the handler derives a diameter only when
    ''' this is above zero.
    ''' </summary>
    Public Function GetFromEdgeSelectionBoxObjCount() As Integer

        Return FromEdgeSelectionBox.ItemCount

    End Function


    Public Function GetToEdgeSelectionBoxID() As Integer

        Return ToEdgeSelectionBoxID

    End Function

    Public Function GetToEdgeSelectionBoxObjCount() As Integer

        Return ToEdgeSelectionBox.ItemCount

    End Function

    Public Function GetTargetFacesSelectionBoxID() As Integer

        Return TargetFacesSelectionBoxID

    End Function

    Public Function GetTargetFacesSelectionBoxObjCount() As Integer

        Return TargetFacesSelectionBox.ItemCount

    End Function


    ''' <summary>
    ''' Returns whatever the box currently holds: a diameter copied from a picked edge, a typed
    ''' value, or the 0.001 start value.
    ''' </summary>
    Public Function GetFromDiameter() As Double

        Return FromDiameterBox.Value

    End Function


    Public Function GetToDiameter() As Double

        Return ToDiameterBox.Value

    End Function


    ''' <summary>
    ''' Enables OK only while at least one target face is listed, so an empty face list cannot be
    ''' confirmed. The handler calls this whenever the target-face list changes.
    ''' </summary>
    Public Sub UpdateOkButton()
        If Me.GetTargetFacesSelectionBoxObjCount() > 0 Then
            ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, True)
        Else
            ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, False)
        End If
    End Sub


End Class
