' Builds and shows the PropertyManager page that collects the involute's parameters: a diameter, a
' start angle, a revolution count and a clockwise or counterclockwise choice. Init must run first:
' it creates the page with an InvoluteCurveDialogBoxHandler as its callback object, then adds the
' controls to it, and Show only displays the page. The handler gets this instance in its own Init.
' When the page is confirmed, the handler reads the values back through the four Get functions, so
' those controls must still exist at that moment.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Public Class InvoluteCurveDialogBox

   Private iSwApp As SldWorks
   Private userAddin As SwAddin
   Private handler As InvoluteCurveDialogBoxHandler
   Public ppage As PropertyManagerPage2

   Private boolstatus As Boolean
   ''' <summary>
   ''' Labels, prompts and message text for this page all come from this string set.
   ''' </summary>
   Private sStr As myInvoluteCurve_Strings = DataContainer._LangStr.InvoluteCurve_utility

   Private ParametersGroup As PropertyManagerPageGroup
   Private DiameterNumberBox As PropertyManagerPageNumberbox
   Private StartAngleNumberBox As PropertyManagerPageNumberbox
   Private RevolutionsNumberBox As PropertyManagerPageNumberbox
   Private CWOption As PropertyManagerPageOption
   Private CCWOption As PropertyManagerPageOption

   ''' <summary>
   ''' The control IDs are distinct so that the page's callbacks, which receive only an ID, can tell
   ''' the controls apart; the number boxes and options use 10 to 14.
   ''' </summary>
   Private ParametersGroupID As Integer = 0
   Private DiameterNumberBoxID As Integer = 10
   Private StartAngleNumberBoxID As Integer = 11
   Private RevolutionsNumberBoxID As Integer = 12
   Private CWOptionID As Integer = 13
   Private CCWOptionID As Integer = 14

   ''' <summary>
   ''' CreatePage has to come before AddControls, because AddControls adds everything to ppage.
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

   Public Sub CreatePage()

      handler = New InvoluteCurveDialogBoxHandler

      Dim options As Integer

      ' The handler receives this dialog before the page exists, and it only calls back into the
      ' dialog when the page closes.
      handler.Init(iSwApp, userAddin, Me)
      ' Sets the Options I want.
      options = swPropertyManagerPageOptions_e.swPropertyManagerOptions_CancelButton Or swPropertyManagerPageOptions_e.swPropertyManagerOptions_OkayButton
      Dim errs As Integer
      ' Creates the PMP.
      ppage = iSwApp.CreatePropertyManagerPage(sStr.DialogName.ts(), options, handler, errs)
   End Sub

   ''' <summary>
   ''' Every control is added to ParametersGroup, so the group box has to be created first; each
   ''' number box is configured only if AddControl returned it.
   ''' </summary>
   Public Sub AddControls()
      Dim height As Integer
      Dim controlOptions As Integer
      Dim ChLineSize As Integer

      '-------------------------------------------------------------------
      'Message Area
      '-------------------------------------------------------------------
      boolstatus = ppage.SetMessage3(sStr.MessageText.ts(), CInt(swPropertyManagerPageMessageVisibility.swMessageBoxVisible), CInt(swPropertyManagerPageMessageExpanded.swMessageBoxExpand), sStr.MessageName.ts())

      '-------------------------------------------------------------------
      'ParametersGroup Creation
      '-------------------------------------------------------------------
      height = 12
      ParametersGroup = CType(ppage.AddGroupBox(ParametersGroupID, sStr.ParametersGroupName.ts(), height), PropertyManagerPageGroup)

      '-------------------------------------------------------------------
      'DiameterNumberBox Creation
      '-------------------------------------------------------------------
      Dim leftAlign As Integer
      height = 8
      leftAlign = 1
      controlOptions = 3
      DiameterNumberBox = CType(ParametersGroup.AddControl(DiameterNumberBoxID, CShort(height), sStr.DiameterNumberBoxName.ts(), CShort(leftAlign), controlOptions, sStr.DiameterNumberBoxPrompt.ts()), PropertyManagerPageNumberbox)
      ' define values
      If DiameterNumberBox IsNot Nothing Then
         ' Diameter runs from 0 to 200 in steps of 1, with a fast step of 10, and starts at 0.01.
         ' CreateInvolute multiplies it by 500 (1000 times half) to form the radius coefficient,
         ' so 0.01 becomes 5.
         DiameterNumberBox.SetRange2(3, 0, 200, False, 1, 10, 1)
         DiameterNumberBox.Value = 0.01
         DiameterNumberBox.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_Diameter)
         DiameterNumberBox.Style = 32
      End If
      '-------------------------------------------------------------------
      'StartAngleNumberBox Creation
      '-------------------------------------------------------------------
      height = 8
      leftAlign = 1
      controlOptions = 3
      StartAngleNumberBox = CType(ParametersGroup.AddControl(StartAngleNumberBoxID, CShort(height), sStr.StartAngleNumberBoxName.ts(), CShort(leftAlign), controlOptions, sStr.StartAngleNumberBoxPrompt.ts()), PropertyManagerPageNumberbox)

      ' define values
      If StartAngleNumberBox IsNot Nothing Then
         ' The start angle is held in radians from 0 to 2π. Its steps of 1°, 10° and 0.1° are
         ' converted by π/180, so a single step is about 0.01745.
         StartAngleNumberBox.SetRange2(4, 0, (2 * Math.PI), True, 1 * (Math.PI / 180), 10 * (Math.PI / 180), 0.1 * (Math.PI / 180))
         StartAngleNumberBox.Value = 0
         StartAngleNumberBox.Style = 16
         StartAngleNumberBox.SetSliderParameters(4, 4)
         StartAngleNumberBox.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_AngularDistance)
      End If
      '-------------------------------------------------------------------
      'RevolutionsNumberBox Creation
      '-------------------------------------------------------------------
      height = 8
      leftAlign = 1
      controlOptions = 3
      RevolutionsNumberBox = CType(ParametersGroup.AddControl(RevolutionsNumberBoxID, CShort(height), sStr.RevolutionsNumberBoxName.ts(), CShort(leftAlign), controlOptions, sStr.RevolutionsNumberBoxPrompt.ts()), PropertyManagerPageNumberbox)
      ' define values
      If RevolutionsNumberBox IsNot Nothing Then
         ' Revolutions run from 0 to 500 with a default of 1; each revolution adds 2π to the
         ' spline's end parameter.
         RevolutionsNumberBox.SetRange2(2, 0, 500, False, 1, 10, 1)
         RevolutionsNumberBox.Value = 1
         RevolutionsNumberBox.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_CircularPattern)
         RevolutionsNumberBox.Style = 32
      End If

      '-------------------------------------------------------------------
      'CWOption Creation
      '-------------------------------------------------------------------
      height = 4
      leftAlign = 1
      controlOptions = 3
      CWOption = CType(ParametersGroup.AddControl(CWOptionID, CShort(height), sStr.CWOptionName.ts(), CShort(leftAlign), controlOptions, sStr.CWOptionPrompt.ts()), PropertyManagerPageOption)
      ' Clockwise starts checked. GetCWStatus reads only this option, so the direction is known
      ' solely from whether this option is checked.
      CWOption.Checked = True
      '-------------------------------------------------------------------
      'CCWOption Creation
      '-------------------------------------------------------------------
      height = 4
      leftAlign = 1
      controlOptions = 3
      CCWOption = CType(ParametersGroup.AddControl(CCWOptionID, CShort(height), sStr.CCWOptionName.ts(), CShort(leftAlign), controlOptions, sStr.CCWOptionPrompt.ts()), PropertyManagerPageOption)


   End Sub

   ''' <summary>
   ''' These getters read the live control values, so they are valid only while the page's controls
   ''' exist; the handler calls them from OnClose.
   ''' </summary>
   Function GetDiameterValue() As Double
      Return DiameterNumberBox.Value
   End Function
   Function GetStartAngleValue() As Double
      Return StartAngleNumberBox.Value
   End Function
   Function GetRevolutionsNumber() As Double
      Return RevolutionsNumberBox.Value
   End Function
   Function GetCWStatus() As Boolean
      Return CWOption.Checked
   End Function
End Class
