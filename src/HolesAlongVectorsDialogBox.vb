' Builds the property page for the holes-along-vectors command and gives the rest of the add-in
' access to its values. Init must run first: it makes the event handler, creates the page with
' that handler and OK/Cancel buttons, then adds a message, three groups and four controls. Callers
' then read the diameter and extension values and query or set the extension group's check, which
' also enables or disables the two extension boxes. The OK button is turned on only while
' something is selected.
Imports SolidWorks.Interop
Imports SolidWorks.Interop.swconst

Public Class HolesAlongVectorsDialogBox
  ''' <summary>
  ''' Application and add-in given to Init; CreatePage passes both on to the handler.
  ''' </summary>
  Private iSwApp As SldWorks.SldWorks
  Private userAddin As SwAddin
  Private handler As HolesAlongVectorsDialogBoxHandler

  Public ppage As SldWorks.PropertyManagerPage2
  Private Part As SldWorks.IModelDoc2
  ''' <summary>
  ''' Holds one extension box as the generic control type so its Enabled property can be set; see
  ''' ExtensionGroupUpdate.
  ''' </summary>
  Private DummyControl As SldWorks.PropertyManagerPageControl
  Dim boolstatus As Boolean
  Dim sStr As myHolesAlongVectors_Strings = _LangStr.HolesAlongVectors_utility ' SW2016

  Private ParametersGroup As SldWorks.PropertyManagerPageGroup
  Private SelectionGroup As SldWorks.PropertyManagerPageGroup
  Private ExtensionGroup As SldWorks.PropertyManagerPageGroup
  Private DiameterBox As SldWorks.PropertyManagerPageNumberbox
  Private SelectionSketchesBox As SldWorks.PropertyManagerPageSelectionbox
  Private StartExtensionBox As SldWorks.PropertyManagerPageNumberbox
  Private EndExtensionBox As SldWorks.PropertyManagerPageNumberbox

  ''' <summary>
  ''' Group and control IDs must all differ on one page. GetExtensionGroupID returns the
  ''' extension group's ID.
  ''' </summary>
  Private ParametersGroupID As Integer = 0
  Private SelectionGroupID As Integer = 1
  Private ExtensionGroupID As Integer = 2

  ''' <summary>
  ''' Control IDs start at 11, so none clashes with the group IDs 0 to 2.
  ''' </summary>
  Private DiameterBoxID As Integer = 11
  Private SelectionSketchesBoxID As Integer = 12

  Private StartExtensionBoxID As Integer = 13
  Private EndExtensionBoxID As Integer = 14

  Public Sub Init(ByVal sw As SldWorks.SldWorks, ByVal addin As SwAddin)
    iSwApp = sw
    userAddin = addin

    ' Order matters: AddControls writes to ppage, which CreatePage sets.
    CreatePage()
    AddControls()

  End Sub
  Public Sub Show()
    ppage.Show()
  End Sub

  Public Sub CreatePage()
    Dim errors As Integer
    Dim options As Integer

    ' The handler is built and initialised before the page, because the page is created with it as
    ' its event receiver.
    handler = New HolesAlongVectorsDialogBoxHandler
    handler.Init(iSwApp, userAddin, Me)
    options = swPropertyManagerPageOptions_e.swPropertyManagerOptions_OkayButton Or swPropertyManagerPageOptions_e.swPropertyManagerOptions_CancelButton

    ppage = iSwApp.CreatePropertyManagerPage(sStr.DialogName.ts(), _
                      options, handler, errors)
  End Sub

  ''' <summary>
  ''' Message first, then groups, then controls: each control is added to a group object created
  ''' here, so the groups must exist first.
  ''' </summary>
  Public Sub AddControls()
    Dim options As Integer

    ' Message
    boolstatus = ppage.SetMessage3(sStr.MessageText.ts(), 4, 1, sStr.MessageName.ts()) 'SW2016 !    

    ' Group box
    options = swAddGroupBoxOptions_e.swGroupBoxOptions_Visible Or swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded
    ParametersGroup = ppage.AddGroupBox(ParametersGroupID, sStr.ParametersGroupName.ts(), options) 'SW2016 Parameters
    options = swAddGroupBoxOptions_e.swGroupBoxOptions_Visible Or swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded
    SelectionGroup = ppage.AddGroupBox(SelectionGroupID, sStr.SelectionGroupName.ts(), options) 'SW2016 Selection
    ' This group has a checkbox. SetExtensionGroupStatus keeps its check and the two boxes'
    ' enabled state in step.
    options = swAddGroupBoxOptions_e.swGroupBoxOptions_Checkbox Or swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded Or swAddGroupBoxOptions_e.swGroupBoxOptions_Visible
    ExtensionGroup = ppage.AddGroupBox(ExtensionGroupID, sStr.ExtensionGroupName.ts(), options) 'SW2016 Extension

    'Diameter box
    Dim DiameterControlType = CType(swPropertyManagerPageControlType_e.swControlType_Numberbox, Integer)
    Dim DiameterLeftAlign = 1
    Dim DiameteroptionsBox = swAddControlOptions_e.swControlOptions_Enabled Or swAddControlOptions_e.swControlOptions_Visible
    DiameterBox = ParametersGroup.AddControl(DiameterBoxID, DiameterControlType, sStr.DiameterBoxName.ts(), DiameterLeftAlign, DiameteroptionsBox, sStr.DiameterBoxPrompt.ts())  'SW2016
    If Not DiameterBox Is Nothing Then
      ' Length box limited to 0 through 100 with a default of 0.001, which is 1 mm in the API's
      ' metre units; the last three arguments set the step sizes. The extension boxes below use
      ' the same range and default.
      DiameterBox.SetRange2(swNumberBoxUnitType_e.swNumberBox_Length, 0, 100, True, 0.001, 0.01, 0.0001)
      DiameterBox.Value = 0.001
      DiameterBox.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_Diameter)
      DiameterBox.Style = 32
    End If

    'Sketch selection box 
    Dim SelectionControlType = CType(swPropertyManagerPageControlType_e.swControlType_Selectionbox, Integer)
    Dim SelectionLeftAlign = 1
    Dim SelectionoptionsBox = swAddControlOptions_e.swControlOptions_Enabled Or swAddControlOptions_e.swControlOptions_Visible
    SelectionSketchesBox = SelectionGroup.AddControl(SelectionSketchesBoxID, SelectionControlType, sStr.SelectionSketchesBoxName.ts(), SelectionLeftAlign, SelectionoptionsBox, sStr.SelectionSketchesBoxPrompt.ts()) 'SW2016 Selection sketch      
    If Not SelectionSketchesBox Is Nothing Then
      ' Two filters, so the box accepts separate sketch segments as well as whole sketches;
      ' SingleEntityOnly set to False lets it hold several.
      Dim FiltersBox(1) As Integer 'Filter: curves, lines and arcs
      FiltersBox(0) = swSelectType_e.swSelEXTSKETCHSEGS
      FiltersBox(1) = swSelectType_e.swSelSKETCHES
      SelectionSketchesBox.Height = 50
      SelectionSketchesBox.SetSelectionFilters(FiltersBox)
      SelectionSketchesBox.SingleEntityOnly = False
      SelectionSketchesBox.Mark = 1
      SelectionSketchesBox.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectProfile)
      SelectionSketchesBox.SetCalloutLabel(sStr.SelectionSketchesBoxCallout.ts()) 'SW2016 Select a sketch containing one or more segments."
      SelectionSketchesBox.SetSelectionColor(True, 104)
    End If

    'Start extension
    Dim StartExtensionControlType = CType(swPropertyManagerPageControlType_e.swControlType_Numberbox, Integer)
    Dim StartExtensionLeftAlign = 1
    Dim StartExtensionoptionsBox = swAddControlOptions_e.swControlOptions_Enabled Or swAddControlOptions_e.swControlOptions_Visible
    StartExtensionBox = ExtensionGroup.AddControl(StartExtensionBoxID, StartExtensionControlType, sStr.StartExtensionBoxName.ts(), StartExtensionLeftAlign, StartExtensionoptionsBox, sStr.StartExtensionBoxPrompt.ts()) 'SW2016
    If Not StartExtensionBox Is Nothing Then
      StartExtensionBox.SetRange2(swNumberBoxUnitType_e.swNumberBox_Length, 0, 100, True, 0.001, 0.01, 0.0001)
      StartExtensionBox.Value = 0.001
      StartExtensionBox.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_Thickness1)
      StartExtensionBox.Style = 32
    End If

    'End extension
    Dim EndExtensionControlType = CType(swPropertyManagerPageControlType_e.swControlType_Numberbox, Integer)
    Dim EndExtensionLeftAlign = 1
    Dim EndExtensionoptionsBox = swAddControlOptions_e.swControlOptions_Enabled Or swAddControlOptions_e.swControlOptions_Visible
    EndExtensionBox = ExtensionGroup.AddControl(EndExtensionBoxID, EndExtensionControlType, sStr.EndExtensionBoxName.ts(), EndExtensionLeftAlign, EndExtensionoptionsBox, sStr.EndExtensionBoxPrompt.ts()) 'SW2016
    If Not EndExtensionBox Is Nothing Then
      EndExtensionBox.SetRange2(swNumberBoxUnitType_e.swNumberBox_Length, 0, 100, True, 0.001, 0.01, 0.0001)
      EndExtensionBox.Value = 0.001
      EndExtensionBox.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_Thickness2)
      EndExtensionBox.Style = 32
    End If

  End Sub
  Function GetStartExtensionValue() As Double
    ' Each getter reads the live control, so it returns whatever the user has entered at the time
    ' of the call.
    GetStartExtensionValue = StartExtensionBox.Value
  End Function
  Function GetEndExtensionValue() As Double
    GetEndExtensionValue = EndExtensionBox.Value
  End Function
  Function GetExtensionGroupID() As Integer
    GetExtensionGroupID = ExtensionGroupID
  End Function
  Function GetExtensionGroupStatus() As Boolean
    ' Whether the extension group's checkbox is ticked; SetExtensionGroupStatus sets it from code.
    GetExtensionGroupStatus = ExtensionGroup.Checked
  End Function
  Function GetDiameterBoxValue() As Double
    GetDiameterBoxValue = DiameterBox.Value
  End Function

  Public Sub SetExtensionGroupStatus(ByRef Status As Boolean)
    ExtensionGroup.Checked = Status
    ExtensionGroupUpdate(Status)
  End Sub

  Public Sub ExtensionGroupUpdate(ByRef status As Boolean)
    ' Both boxes follow the flag: True enables the start and end extension boxes, False disables
    ' both. Each is assigned to DummyControl first, since Enabled belongs to the generic control
    ' type rather than the number box.
    If status Then
      DummyControl = StartExtensionBox
      DummyControl.Enabled = True
      DummyControl = EndExtensionBox
      DummyControl.Enabled = True
    Else
      DummyControl = StartExtensionBox
      DummyControl.Enabled = False
      DummyControl = EndExtensionBox
      DummyControl.Enabled = False
    End If
  End Sub

  Sub UpdateOkButton()
    ' if no selection do not enable the Ok button -> in order to not have error.
    If SelectionSketchesBox.ItemCount > 0 Then
      ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, True)
    Else
      ppage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, False)
    End If
  End Sub


End Class
