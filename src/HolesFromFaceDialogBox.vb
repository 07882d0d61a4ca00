' Builds and shows a PropertyManager page that collects the inputs for making holes from a face: a
' diameter, sketch segments or whole sketches, a single face, a depth and an optional start
' offset. Init first creates the page with a new HolesFromFaceDialogBoxHandler attached and then
' fills it with groups and controls, so Init must run before Show or any other member. The public
' getters, the start offset group setters and UpdateOkButton let a caller such as the handler read
' control values and keep the page's enabled states consistent while it is open.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports SolidWorks.Interop.swcommands
Imports SolidWorks.Interop.swdocumentmgr
Imports SolidWorks.Interop.swpw
Imports SolidWorks.Interop.soliduiconst
Public Class HolesFromFaceDialogBox

    '************************************************************
    'To initialise any variable or Object at the Start of the PMP, Here we pass from Caller Function and stored in Dialog variable 
    '************************************************************
    ' Reference to the application, here we define the SldWorks var which we defined at dialog class
    Private iSwApp As SldWorks
    ' Reference to the add-in, here we define the class SwAddin Object which we defined at dialog class
    Private userAddin As SwAddin

    ' Client reference to the handler
    Private handler As HolesFromFaceDialogBoxHandler


    ' Reference to the page
    Public ppage As PropertyManagerPage2

    Dim Part As IModelDoc2
    Dim DummyControl As PropertyManagerPageControl
    Dim boolstatus As Boolean
    ''' <summary>
    ''' Every page text (title, message, group and control labels, prompts and callouts) comes from
    ''' this language-strings object, read through its ts members.
    ''' </summary>
    Dim sStr As myHolesFromFace_Strings = DataContainer._LangStr.HolesFromFace_utility

    '************************************************************
    '       here we define the objects of the page's groups and boxes
    '************************************************************
    Private ParametersGroup As PropertyManagerPageGroup
    Private SelectionGroup As PropertyManagerPageGroup
    Private FaceGroup As PropertyManagerPageGroup
    Private DepthGroup As PropertyManagerPageGroup
    Private StartOffsetGroup As PropertyManagerPageGroup

    Private DiameterBox As PropertyManagerPageNumberbox
    Private SelectionSketchesBox As PropertyManagerPageSelectionbox
    Private FaceSelectionBox As PropertyManagerPageSelectionbox
    Private StartOffsetBox As PropertyManagerPageNumberbox
    Private DepthBox As PropertyManagerPageNumberbox

    '********************************************************************************************************************
    'For Defining the ButtonID value, we able to use any Different Name shown in user interface easy to understand
    '*********************************************************************************************************************
    Private ParametersGroupID As Integer = 0
    Private SelectionGroupID As Integer = 1
    Private FaceGroupID As Integer = 2
    Private DepthGroupID As Integer = 3
    Private StartOffsetGroupID As Integer = 4

    ''' <summary>
    ''' Control ids 11 to 15 are kept apart from the group ids 0 to 4 because both reach handler
    ''' callbacks as the same id argument; a handler compares against these numbers to tell which
    ''' group or box raised the event.
    ''' </summary>
    Dim DiameterBoxID As Integer = 11
    Dim SelectionSketchesBoxID As Integer = 12
    Dim FaceSelectionBoxID As Integer = 13
    Dim StartOffsetBoxID As Integer = 14
    Dim DepthBoxID As Integer = 15
    '********************************************************************************************************************
    '        we define Public Function to create the PropertyManagerPage
    '*********************************************************************************************************************
    Public Sub Init(ByVal sw As SldWorks, ByVal addin As SwAddin)
        ' Assign the reference to the application
        iSwApp = sw
        userAddin = addin
        ' First, call createpage to create the PropertyManagerPage
        CreatePage()
        ' Now add controls to the property manager page (AddControls)
        AddControls()

    End Sub

    ''' <summary>
    ''' Displays the page built by Init; before Init, ppage is still Nothing and this call fails.
    ''' </summary>
    Public Sub Show()
        ppage.Show()
    End Sub
    '*********************************************************************************************************************
    '    First, call createpage to create the PropertyManagerPage
    '***********************************************************************************************************************
    Public Sub CreatePage()
        Dim iErrors As Integer
        ' The handler is created and given this dialog before the page exists, because
        ' CreatePropertyManagerPage takes it as the object that receives the page's callbacks.
        handler = New HolesFromFaceDialogBoxHandler
        handler.Init(iSwApp, userAddin, Me)

        Dim pageOptions As Integer
        ' The page flags are combined by adding enum values, which works only while each option is
        ' a separate bit; only the OK and Cancel buttons are requested.
        pageOptions = swPropertyManagerPageOptions_e.swPropertyManagerOptions_OkayButton + _
                                            swPropertyManagerPageOptions_e.swPropertyManagerOptions_CancelButton


        ' The page title is the localized dialog name, and the creation status is returned through
        ' iErrors.
        ppage = iSwApp.CreatePropertyManagerPage(sStr.DialogName.ts, _
                                                         pageOptions, _
                                                         handler, iErrors)

    End Sub
    ' Add the controls like Group, Button, etc.
    Public Sub AddControls()



        Dim controlType As Integer
        Dim controlOptions As Integer


        ' Shows the localized message and caption at the top of the page; the returned status is
        ' kept in boolstatus.
        boolstatus = ppage.SetMessage3(sStr.MessageText.ts, _
                                            4, 1, sStr.MessageName.ts)


        '******************************************************************************
        'Here for defination of ID we pass the Class properties Value of Group 
        '******************************************************************************
        Dim options As Integer
        '//                       New controls must be added to a group box
        '//                       New controls must be added to a group box
        '//                       New controls must be added to a group box


        options = swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded + _
             swAddGroupBoxOptions_e.swGroupBoxOptions_Visible
        ' The parameters, selection, face and depth groups are created expanded and visible, in
        ' that order.
        ParametersGroup = ppage.AddGroupBox(ParametersGroupID, sStr.ParametersGroupName.ts, options)

        options = swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded + _
             swAddGroupBoxOptions_e.swGroupBoxOptions_Visible
        SelectionGroup = ppage.AddGroupBox(SelectionGroupID, sStr.SelectionGroupName.ts, options)

        options = swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded + _
             swAddGroupBoxOptions_e.swGroupBoxOptions_Visible
        FaceGroup = ppage.AddGroupBox(FaceGroupID, sStr.FaceGroupName.ts, options)


        options = swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded + _
             swAddGroupBoxOptions_e.swGroupBoxOptions_Visible
        DepthGroup = ppage.AddGroupBox(DepthGroupID, sStr.DepthGroupName.ts, options)

        ' The start offset group gets a checkbox instead of the expanded flag; its Checked state
        ' is what GetStartOffsetGroupStatus reports and what StartOffsetGroupUpdate mirrors onto
        ' the offset box.
        options = swAddGroupBoxOptions_e.swGroupBoxOptions_Checkbox + _
             swAddGroupBoxOptions_e.swGroupBoxOptions_Visible
        StartOffsetGroup = ppage.AddGroupBox(StartOffsetGroupID, sStr.StartOffsetGroupName.ts, options)


        '******************************************************************************
        '             Addacontrol(long id, int type, string text, int alignment, int options, string tip)
        'Here for defination of ID we pass the Class properties Value of button ID
        '******************************************************************************

        Dim leftAlign As Integer
        '//                       Begin property page control definition code.
        '//                       Begin property page control definition code.
        '//                       Begin property page control definition code.


        controlType = swPropertyManagerPageControlType_e.swControlType_Numberbox
        leftAlign = swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge

        controlOptions = swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled


        ' The diameter box goes into the parameters group with its localized label and tooltip;
        ' the test below skips its setup if no box was returned.
        DiameterBox = ParametersGroup.AddControl(DiameterBoxID, _
                    CType(controlType, Short), sStr.DiameterBoxName.ts, _
                   CType(leftAlign, Short), controlOptions, sStr.DiameterBoxPrompt.ts)


        If Not DiameterBox Is Nothing Then
            ' Lengths are in the API's system units, metres: the range is 0 to 100 inclusive, with
            ' a step of 0.001 and fast and slow steps of 0.01 and 0.0001, so the default of 0.001
            ' below is 1 mm.
            DiameterBox.SetRange2(swNumberboxUnitType_e.swNumberBox_Length, 0.0, 100.0, True, 0.001, 0.01, 0.0001)

            DiameterBox.Value = 0.001

            CType(DiameterBox, Object).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_Diameter)
            DiameterBox.Style = 32
        End If

        controlType = swPropertyManagerPageControlType_e.swControlType_Selectionbox
        leftAlign = swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge
        controlOptions = swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled

        SelectionSketchesBox = SelectionGroup.AddControl(SelectionSketchesBoxID, _
                    CType(controlType, Short), sStr.SelectionSketchesBoxName.ts, _
                   CType(leftAlign, Short), controlOptions, sStr.SelectionSketchesBoxPrompt.ts)
        If Not SelectionSketchesBox Is Nothing Then
            ' The sketch box accepts both individual sketch segments and whole sketches, several
            ' at once, and tags its picks with mark 1 so they can be told apart from face picks
            ' marked 2.
            Dim sketchFilters(1) As Integer

            sketchFilters(0) = swSelectType_e.swSelEXTSKETCHSEGS
            sketchFilters(1) = swSelectType_e.swSelSKETCHES

            SelectionSketchesBox.Height = 50

            SelectionSketchesBox.SetSelectionFilters(sketchFilters)

            SelectionSketchesBox.SingleEntityOnly = False

            SelectionSketchesBox.Mark = 1

            CType(SelectionSketchesBox, Object).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectProfile)

            SelectionSketchesBox.SetCalloutLabel(sStr.SelectionSketchesBoxCallout.ts)

            SelectionSketchesBox.SetSelectionColor(True, &H68)
        End If

        controlType = swPropertyManagerPageControlType_e.swControlType_Selectionbox
        leftAlign = swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge
        controlOptions = swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled

        FaceSelectionBox = FaceGroup.AddControl(FaceSelectionBoxID, _
                    CType(controlType, Short), sStr.FaceSelectionBoxName.ts, _
                   CType(leftAlign, Short), controlOptions, sStr.FaceSelectionBoxPrompt.ts)

        If Not FaceSelectionBox Is Nothing Then
            ' The face box filters to faces only and holds at most one entity, tagged with mark 2.
            Dim faceFilters(0) As Integer

            faceFilters(0) = swSelectType_e.swSelFACES

            FaceSelectionBox.Height = 14
            FaceSelectionBox.SetSelectionFilters(faceFilters)
            FaceSelectionBox.SingleEntityOnly = True
            FaceSelectionBox.Mark = 2


            CType(FaceSelectionBox, Object).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectFace)
            FaceSelectionBox.SetCalloutLabel(sStr.FaceSelectionBoxCallout.ts)
            FaceSelectionBox.SetSelectionColor(True, &H69)
        End If



        controlType = swPropertyManagerPageControlType_e.swControlType_Numberbox
        leftAlign = swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge

        controlOptions = swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled


        DepthBox = DepthGroup.AddControl(DepthBoxID, _
                    CType(controlType, Short), sStr.DepthBoxName.ts, _
                   CType(leftAlign, Short), controlOptions, sStr.DepthBoxPrompt.ts)


        ' Depth uses the same length range, steps and 1 mm default as the diameter box.
        If Not DepthBox Is Nothing Then
            DepthBox.SetRange2(swNumberboxUnitType_e.swNumberBox_Length, 0.0, 100.0, True, 0.001, 0.01, 0.0001)

            DepthBox.Value = 0.001

            CType(DepthBox, Object).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_Depth)
            DepthBox.Style = 32
        End If



        controlType = swPropertyManagerPageControlType_e.swControlType_Numberbox
        leftAlign = swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge

        controlOptions = swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled


        ' The offset box sits inside the checkable group, so whether it is enabled is set by
        ' StartOffsetGroupUpdate rather than fixed here.
        StartOffsetBox = StartOffsetGroup.AddControl(StartOffsetBoxID, _
                    CType(controlType, Short), sStr.StartExtensionBoxName.ts, _
                   CType(leftAlign, Short), controlOptions, sStr.StartExtensionBoxPrompt.ts)


        If Not StartOffsetBox Is Nothing Then
            ' Same length range, steps and 1 mm default as the other number boxes.
            StartOffsetBox.SetRange2(swNumberboxUnitType_e.swNumberBox_Length, 0.0, 100.0, True, 0.001, 0.01, 0.0001)

            StartOffsetBox.Value = 0.001

            CType(StartOffsetBox, Object).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_Thickness1)
            StartOffsetBox.Style = 32
        End If

    End Sub

    ''' <summary>
    ''' The getters read the boxes on demand and require AddControls to have created them; a box
    ''' that is still Nothing makes the call fail.
    ''' </summary>
    Public Function GetStartOffsetBoxValue() As Double
        Return StartOffsetBox.Value
    End Function

    Public Function GetDiameterBoxValue() As Double
        Return DiameterBox.Value
    End Function

    Public Function GetDepthBoxValue() As Double
        Return DepthBox.Value
    End Function

    Public Function GetStartOffsetGroupID() As Integer
        Return StartOffsetGroupID
    End Function

    ''' <summary>
    ''' True when the start offset group's checkbox is ticked.
    ''' </summary>
    Public Function GetStartOffsetGroupStatus() As Boolean
        Return StartOffsetGroup.Checked
    End Function
    ''' <summary>
    ''' Sets the checkbox and immediately applies the same state to the offset box, so both agree
    ''' when the state is changed from code; Status is passed ByRef but only read.
    ''' </summary>
    Public Sub SetStartOffsetGroupStatus(ByRef Status As Boolean)
        StartOffsetGroup.Checked = Status
        StartOffsetGroupUpdate(Status)

    End Sub

    ''' <summary>
    ''' Enabled is reached through the general PropertyManagerPageControl interface held in
    ''' DummyControl; after either branch the box is enabled exactly when Status is True.
    ''' </summary>
    Public Sub StartOffsetGroupUpdate(ByRef Status As Boolean)
        If Status Then
            DummyControl = StartOffsetBox
            DummyControl.Enabled = True
        Else
            DummyControl = StartOffsetBox
            DummyControl.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' OK depends only on the sketch selection box: for example, 0 items disable it and 3 items
    ''' enable it, while the face box's contents play no part.
    ''' </summary>
    Public Sub UpdateOkButton()
        If SelectionSketchesBox.ItemCount > 0 Then
            ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, True)
        Else
            ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, False)
        End If
    End Sub


End Class
