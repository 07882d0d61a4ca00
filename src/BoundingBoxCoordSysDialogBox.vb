' Builds a PropertyManager page with one group and a selection box that accepts a single
' coordinate system, and enables the OK button only while that box holds something. Init must run
' before Show: it creates the page with a BoundingBoxCoordSysDialogBoxHandler that is handed this
' dialog, and then adds the controls. All captions, prompts and messages come from the localized
' string table in DataContainer.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst


Public Class BoundingBoxCoordSysDialogBox

    Private iSwApp As SldWorks
    Private userAddin As SwAddin
    Private handler As BoundingBoxCoordSysDialogBoxHandler
    Private ppage As PropertyManagerPage2
    Private Part As IModelDoc2

    Private DummyControl As PropertyManagerPageControl

    Dim boolstatus As Boolean

    ''' <summary>
    ''' The localized strings are fetched once, when the dialog object is constructed.
    ''' </summary>
    Private sStr As myBoundingBox_Strings = DataContainer._LangStr.BoundingBox_utility


    Private CoordSysGroup As PropertyManagerPageGroup
    Private CoordSysSelectionBox As PropertyManagerPageSelectionbox

    ''' <summary>
    ''' PropertyManager callbacks report the control's ID, so these two values are how the handler
    ''' tells the group and the selection box apart.
    ''' </summary>
    Private CoordSysGroupID As Integer = 0
    Private CoordSysSelectionBoxID As Integer = 11


    ''' <summary>
    ''' The order matters: CreatePage assigns ppage, and AddControls writes into that page.
    ''' </summary>
    Public Sub Init(sw As SldWorks, addin As SwAddin)

        iSwApp = sw
        userAddin = addin

        CreatePage()
        AddControls()

    End Sub

    Public Sub Show()
        ppage.Show()
    End Sub

    Public Sub CreatePage()

        Dim errors As Integer

        ' The handler receives this dialog so that its page events can call back into it.
        handler = New BoundingBoxCoordSysDialogBoxHandler
        handler.Init(iSwApp, userAddin, Me)

        Dim options As Integer

        options = 3
        ' The handler passed here receives the page's events, and the cast exposes the
        ' PropertyManagerPage2 members used in AddControls.
        ppage = CType(iSwApp.CreatePropertyManagerPage(sStr.DialogName.ts(), options, handler, errors), PropertyManagerPage2)

    End Sub

    Public Sub AddControls()


        boolstatus = ppage.SetMessage3(sStr.MessageText.ts(), 4, 1, sStr.MessageName.ts())

        Dim options As Integer

        options = 12


        CoordSysGroup = ppage.AddGroupBox(CoordSysGroupID, sStr.CoordSysGroupName.ts(), options)

        Dim controlType As Integer
        controlType = swPropertyManagerPageControlType_e.swControlType_Selectionbox

        options = swAddControlOptions_e.swControlOptions_Visible
        ' Visible and Enabled are separate bit flags, so adding them combines them.
        options = options + swAddControlOptions_e.swControlOptions_Enabled
        CoordSysSelectionBox = CoordSysGroup.AddControl(CoordSysSelectionBoxID, controlType, sStr.CoordSysSelectionBoxName.ts(), swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge, options, sStr.CoordSysSelectionBoxPrompt.ts())



        ' Select by boxes
        Dim objTypes(0) As Integer
        objTypes(0) = swSelectType_e.swSelCOORDSYS ' 61
        ' The box is configured only if AddControl returned a control.
        If Not CoordSysSelectionBox Is Nothing Then
            CoordSysSelectionBox.Height = 13
            ' The filter limits picks to coordinate systems, and SingleEntityOnly keeps at most
            ' one, which matches the single feature that BoundingBoxCoordSys takes.
            CoordSysSelectionBox.SetSelectionFilters(objTypes)
            CoordSysSelectionBox.SingleEntityOnly = True
            ' Mark 1 tags items picked through this box, which separates them from other
            ' selections in the document.
            CoordSysSelectionBox.Mark = 1
            CoordSysSelectionBox.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectEdgeFaceVertex)
            CoordSysSelectionBox.SetCalloutLabel(sStr.CoordSysSelectionBoxCallout.ts)

            CoordSysSelectionBox.SetSelectionColor(True, 104)

        End If

    End Sub

    ''' <summary>
    ''' OK is enabled exactly while the box holds at least one item; because SingleEntityOnly is
    ''' set, that item is one coordinate system.
    ''' </summary>
    Public Sub UpdateOkButton()
        ' OK button should be enabled if a coordinate system is selected
        ' Otherwise the button should be disabled.

        If CoordSysSelectionBox.ItemCount > 0 Then
            ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, True)
        Else
            ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, False)
        End If

    End Sub

End Class
