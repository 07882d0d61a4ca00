' Builds the PropertyManager page where the user picks a min, mid or max tolerance mode and can
' exclude small diameters, and handles the page's events. SetToToleranceDialog creates the page,
' its handler and its controls, and exposes the control values. SetToToleranceDialogHandler tracks
' the chosen mode and keeps the numberbox enabled only while the exclude box is checked. When the
' page closes with OK, the handler runs SetToToleranceClass, and it rebuilds the part afterwards.
' The dialog and handler hold references to each other, set up in CreatePage, and the option and
' checkbox IDs defined in the dialog must match the ones the handler tests.
Option Explicit On

Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished

''' <summary>
''' Receives the page's events. Only the option, checkbox, activation, close and after-close events
''' do any work.
''' </summary>
Public Class SetToToleranceDialogHandler
    Implements IPropertyManagerPage2Handler6

    Dim iSwApp As SldWorks
    Dim userAddin As SwAddin
    Dim ParentDlg As SetToToleranceDialog
    ''' <summary>
    ''' Starts at 1 to match the mid option that AddControls checks by default, so pressing OK
    ''' without touching the options converts to mid tolerance.
    ''' </summary>
    Dim ChosenMode As Integer = 1
    ''' <summary>
    ''' Set through PartPasser while an OK close is processed, and read by AfterClose.
    ''' </summary>
    Dim Part As IModelDoc2
    Dim SetToTolerance As SetToToleranceClass


    ''' <summary>
    ''' Must be called before the page is shown, because OnClose, OnCheckboxCheck and
    ''' AfterActivation use the stored dialog and application. Always returns True.
    ''' </summary>
    Function Init(ByVal sw As SldWorks, ByVal addin As SwAddin, ByVal Calling As SetToToleranceDialog) As Boolean
        iSwApp = sw
        userAddin = addin
        ParentDlg = Calling
        SetToTolerance = New SetToToleranceClass
        Return True
    End Function
    ''' <summary>
    ''' Called by SetToToleranceClass at the end of a conversion to hand over the part that
    ''' AfterClose rebuilds.
    ''' </summary>
    Public Sub PartPasser(ByRef PassedPart As IModelDoc2)
        Part = PassedPart
    End Sub

    Public Sub AfterClose() Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.AfterClose

        Debug.Indent()
        ' Rebuilds the part so that the changed dimension values are applied to the model. After
        ' Cancel no part was passed, so there is nothing to rebuild; the part is let go once
        ' rebuilt, so a later Cancel on this page does not rebuild it again.
        If Not Part Is Nothing Then Part.EditRebuild3()
        Part = Nothing

    End Sub

    ''' <summary>
    ''' Only the exclude checkbox is acted on. Its state enables or disables the diameter numberbox.
    ''' </summary>
    Public Sub OnCheckboxCheck(ByVal id As Integer, ByVal status As Boolean) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnCheckboxCheck

        If id = ParentDlg.GetExcludeSmallDiametersID Then
            ParentDlg.ExcludeSmallDiametersUpdate(status)
        End If

    End Sub

    ''' <summary>
    ''' Runs the conversion only for an OK close, reading the checkbox and numberbox at that moment,
    ''' so a Cancel leaves the model untouched. OnClose comes before AfterClose, so PartPasser has
    ''' stored the part by the time the rebuild runs.
    ''' </summary>
    Public Sub OnClose(ByVal reason As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnClose

        Debug.Indent()

        If reason = swPropertyManagerPageCloseReasons_e.swPropertyManagerPageClose_Okay Then
            SetToTolerance.SetToTolerance(iSwApp, ChosenMode, ParentDlg.GetExcludeSmallDiametersStatus, ParentDlg.GetSmallDiametersNumberboxValue, _
                                          Me)
        End If

    End Sub

    ''' <summary>
    ''' Events with empty bodies, such as this one, must exist to implement the interface and have
    ''' no effect here.
    ''' </summary>
    Public Sub OnComboboxEditChanged(ByVal id As Integer, ByVal text As String) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnComboboxEditChanged
    End Sub

    Public Function OnActiveXControlCreated(ByVal id As Integer, ByVal status As Boolean) As Integer _
     Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnActiveXControlCreated

        ' Returns -1 for every ActiveX creation event; the page adds no ActiveX controls.
        OnActiveXControlCreated = -1

    End Function

    Public Sub OnButtonPress(ByVal id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnButtonPress
    End Sub

    Public Sub OnComboboxSelectionChanged(ByVal id As Integer, ByVal item As Integer) _
    Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnComboboxSelectionChanged
    End Sub

    Public Sub OnGroupCheck(ByVal id As Integer, ByVal status As Boolean) _
    Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnGroupCheck
    End Sub

    Public Sub OnGroupExpand(ByVal id As Integer, ByVal status As Boolean) _
     Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnGroupExpand
    End Sub

    ''' <summary>
    ''' OnHelp, OnNextPage and OnPreviousPage return True and do nothing else.
    ''' </summary>
    Public Function OnHelp() As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnHelp
        OnHelp = True
    End Function

    Public Sub OnListboxSelectionChanged(ByVal id As Integer, ByVal item As Integer) _
    Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnListboxSelectionChanged
    End Sub

    Public Function OnNextPage() As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnNextPage
        OnNextPage = True
    End Function

    Public Sub OnNumberboxChanged(ByVal id As Integer, ByVal val As Double) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnNumberboxChanged
    End Sub

    ''' <summary>
    ''' Maps option IDs 10, 11 and 12, which the dialog gives to the min, mid and max options, to
    ''' modes 0, 1 and 2 as SetToToleranceClass expects. Other IDs keep the current mode.
    ''' </summary>
    Public Sub OnOptionCheck(ByVal id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnOptionCheck
        Select Case id
            Case 10
                ChosenMode = 0
            Case 11
                ChosenMode = 1
            Case 12
                ChosenMode = 2
        End Select
    End Sub

    Public Function OnPreviousPage() As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnPreviousPage
        OnPreviousPage = True
    End Function

    Public Sub OnSelectionboxCalloutCreated(ByVal id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSelectionboxCalloutCreated
    End Sub

    Public Sub OnSelectionboxCalloutDestroyed(ByVal id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSelectionboxCalloutDestroyed
    End Sub

    Public Sub OnSelectionboxFocusChanged(ByVal Id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSelectionboxFocusChanged
    End Sub

    Public Sub OnSelectionboxListChanged(ByVal id As Integer, ByVal item As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSelectionboxListChanged
    End Sub

    Public Sub OnTextboxChanged(ByVal id As Integer, ByVal text As String) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnTextboxChanged
    End Sub

    ''' <summary>
    ''' Each time the page opens, the exclude box is cleared and the numberbox disabled, so the
    ''' exclude option always starts off.
    ''' </summary>
    Public Sub AfterActivation() Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.AfterActivation
        ParentDlg.SetExcludeSmallDiameters(False)
    End Sub

    ''' <summary>
    ''' Returns True for every keystroke without inspecting it.
    ''' </summary>
    Public Function OnKeystroke(ByVal Wparam As Integer, ByVal Message As Integer, ByVal Lparam As Integer, ByVal Id As Integer) _
            As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnKeystroke
        Return True
    End Function

    Public Sub OnPopupMenuItem(ByVal Id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnPopupMenuItem
    End Sub

    Public Sub OnPopupMenuItemUpdate(ByVal Id As Integer, ByRef retval As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnPopupMenuItemUpdate
    End Sub

    ''' <summary>
    ''' OnPreview, OnSubmitSelection and OnTabClicked return True without further work. The page has
    ''' no selection boxes or tabs.
    ''' </summary>
    Public Function OnPreview() As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnPreview
        Return True
    End Function

    Public Sub OnSliderPositionChanged(ByVal Id As Integer, ByVal Value As Double) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSliderPositionChanged
    End Sub

    Public Sub OnSliderTrackingCompleted(ByVal Id As Integer, ByVal Value As Double) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSliderTrackingCompleted
    End Sub

    Public Function OnSubmitSelection(ByVal Id As Integer, ByVal Selection As Object, ByVal SelType As Integer, ByRef ItemText As String) _
    As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSubmitSelection
        Return True
    End Function

    Public Function OnTabClicked(ByVal Id As Integer) As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnTabClicked
        Return True
    End Function

    Public Sub OnUndo() Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnUndo
    End Sub

    Public Sub OnRedo() Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnRedo
    End Sub

    Public Sub OnWhatsNew() Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnWhatsNew
    End Sub

End Class

''' <summary>
''' Owns the page and its controls. Init must run before Show, because Show uses the page that
''' CreatePage builds.
''' </summary>
Public Class SetToToleranceDialog
    Dim iSwApp As SldWorks
    Dim userAddin As SwAddin
    Dim handler As SetToToleranceDialogHandler
    Dim ppage As PropertyManagerPage2
    Dim Part As IModelDoc2
    Dim boolstatus As Boolean
    Dim sStr As mySetToTolerance_Strings = DataContainer._LangStr.SetToTolerance_utility

    Private ModeGroup As PropertyManagerPageGroup
    Private OptionsGroup As PropertyManagerPageGroup
    Private MinToleranceOption As PropertyManagerPageOption
    Private MidToleranceOption As PropertyManagerPageOption
    Private MaxToleranceOption As PropertyManagerPageOption
    Private ExcludeSmallDiameters As PropertyManagerPageCheckbox
    Private SmallDiametersNumberbox As PropertyManagerPageNumberbox
    Private DummyControl As PropertyManagerPageControl

    ''' <summary>
    ''' Control IDs by which the handler identifies events. OnOptionCheck tests the literal values
    ''' 10 to 12, so changing an option ID here also requires changing it there.
    ''' </summary>
    Dim ModeGroupID As Integer = 1
    Dim OptionsGroupID As Integer = 2
    Dim MinToleranceOptionID As Integer = 10
    Dim MidToleranceOptionID As Integer = 11
    Dim MaxToleranceOptionID As Integer = 12
    Dim ExcludeSmallDiametersID As Integer = 13
    Dim SmallDiametersNumberboxID As Integer = 14

    Sub Init(ByVal sw As SldWorks, ByVal addin As SwAddin)
        iSwApp = sw
        userAddin = addin
        CreatePage()
        AddControls()
    End Sub

    Sub Show()
        ppage.Show()
    End Sub
    ''' <summary>
    ''' Creates the handler first and passes it to CreatePropertyManagerPage so the page reports its
    ''' events to it. The page gets only OK and Cancel buttons.
    ''' </summary>
    Sub CreatePage()
        Dim Options As Integer
        handler = New SetToToleranceDialogHandler
        handler.Init(iSwApp, userAddin, Me)
        Options = swPropertyManagerPageOptions_e.swPropertyManagerOptions_OkayButton + _
      swPropertyManagerPageOptions_e.swPropertyManagerOptions_CancelButton

        Dim Errors As Integer

        ppage = iSwApp.CreatePropertyManagerPage(sStr.DialogName.ts, Options, handler, Errors)
    End Sub
    Sub AddControls()

        ' Adds the page's message text, visible and expanded.
        boolstatus = ppage.SetMessage3(sStr.MessageText.ts, _
           swPropertyManagerPageMessageVisibility.swMessageBoxVisible, _
           swPropertyManagerPageMessageExpanded.swMessageBoxExpand, _
           sStr.MessageName.ts)

        Dim GroupOptions As Integer
        GroupOptions = swAddGroupBoxOptions_e.swGroupBoxOptions_Visible + _
                       swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded

        ' The mode options go in one group, and the exclude checkbox and its numberbox go in the
        ' other.
        ModeGroup = ppage.AddGroupBox(ModeGroupID, sStr.ModeGroupName.ts, GroupOptions)
        OptionsGroup = ppage.AddGroupBox(OptionsGroupID, sStr.OptionsGroupName.ts, GroupOptions)

        MinToleranceOption = ModeGroup.AddControl(MinToleranceOptionID,
                                                         swPropertyManagerPageControlType_e.swControlType_Option,
                                                         sStr.MinToleranceOptionName.ts,
                                                         swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge,
                                                         swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled,
                                                         sStr.MinToleranceOptionPrompt.ts)
        MidToleranceOption = ModeGroup.AddControl(MidToleranceOptionID,
                                                         swPropertyManagerPageControlType_e.swControlType_Option,
                                                         sStr.MidToleranceOptionName.ts,
                                                         swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge,
                                                         swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled,
                                                         sStr.MidToleranceOptionPrompt.ts)
        ' Checking the mid option here is what the handler's ChosenMode default of 1 relies on.
        If MidToleranceOption Is Nothing = False Then
            MidToleranceOption.Checked = True
        End If
        MaxToleranceOption = ModeGroup.AddControl(MaxToleranceOptionID,
                                                         swPropertyManagerPageControlType_e.swControlType_Option,
                                                         sStr.MaxToleranceOptionName.ts,
                                                         swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge,
                                                         swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled,
                                                         sStr.MaxToleranceOptionPrompt.ts)

        ExcludeSmallDiameters = OptionsGroup.AddControl(ExcludeSmallDiametersID,
                                                         swPropertyManagerPageControlType_e.swControlType_Checkbox,
                                                         sStr.ExcludeSmallDiametersName.ts,
                                                         swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge,
                                                         swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled,
                                                         sStr.ExcludeSmallDiametersPrompt.ts)
        ' Added visible but without the enabled flag, so it starts disabled until the exclude box
        ' is checked.
        SmallDiametersNumberbox = OptionsGroup.AddControl(SmallDiametersNumberboxID,
                                               swPropertyManagerPageControlType_e.swControlType_Numberbox,
                                               sStr.SmallDiametersNumberboxName.ts,
                                               swPropertyManagerPageControlLeftAlign_e.swControlAlign_LeftEdge,
                                               swAddControlOptions_e.swControlOptions_Visible,
                                               sStr.SmallDiametersNumberboxPrompt.ts)
        If Not SmallDiametersNumberbox Is Nothing Then
            ' Sets a length range of 0 to 100 inclusive, in system length units, with a step of
            ' 0.001, a fast step of 0.01 and a slow step of 0.0001. The value of 0.01 is the
            ' diameter threshold used when the box is checked.
            SmallDiametersNumberbox.SetRange2(swNumberboxUnitType_e.swNumberBox_Length, 0, 100, True, 0.001, 0.01, 0.0001)
            SmallDiametersNumberbox.Value = 0.01
            ' Called through CObj, so the method is bound late at run time.
            CObj(SmallDiametersNumberbox).SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_Diameter)
            SmallDiametersNumberbox.Style = 32
        End If

    End Sub


    Public Function GetExcludeSmallDiametersID() As Integer
        Return ExcludeSmallDiametersID
    End Function
    ''' <summary>
    ''' Read by the handler's OnClose when OK is pressed.
    ''' </summary>
    Public Function GetExcludeSmallDiametersStatus() As Boolean
        Return ExcludeSmallDiameters.Checked
    End Function
    ''' <summary>
    ''' Returns the threshold in system length units, which SetToToleranceClass compares against
    ''' diameters.
    ''' </summary>
    Public Function GetSmallDiametersNumberboxValue() As Double
        Return SmallDiametersNumberbox.Value
    End Function
    ''' <summary>
    ''' Sets the checkbox and then updates the numberbox directly, so the two stay in step.
    ''' </summary>
    Sub SetExcludeSmallDiameters(ByRef Status As Boolean)
        ExcludeSmallDiameters.Checked = Status
        ExcludeSmallDiametersUpdate(Status)
    End Sub

    ''' <summary>
    ''' The numberbox is assigned to a general control reference to reach its Enabled property. It
    ''' is enabled only when Status is True.
    ''' </summary>
    Sub ExcludeSmallDiametersUpdate(ByRef Status As Boolean)
        DummyControl = SmallDiametersNumberbox
        If Status = True Then
            DummyControl.Enabled = True
        Else
            DummyControl.Enabled = False
        End If

    End Sub
End Class
