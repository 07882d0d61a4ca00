' Handles the callbacks of a PropertyManager page for choosing sketches and a from and a to
' diameter, and after an OK close passes them to SelectRangeSketchCirclesClass. Picking a single
' sketch arc in the from or to box fills the matching diameter through the page's setters. Changes
' to the target-sketch box, and each activation, refresh the OK button. OnClose captures the
' objects carrying the target-sketch mark as features, reads both diameters and clears the
' selection before setting CloseOk, so AfterClose can run the operation from the stored fields.
' The remaining interface methods are empty or return fixed values.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Public Class SelectRangeSketchCirclesDialogBoxHandler
    Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6

    ' Global variables
    Private iSwApp As SolidWorks.Interop.sldworks.SldWorks
    Private userAddin As SwAddin
    Private ParentDlg As SelectRangeSketchCirclesDialogBox

    Private DummyControl As PropertyManagerPageControl
    Private boolstatus As Boolean
    Private Part As IModelDoc2
    Private SelMgr As ISelectionMgr
    Private TargetSketchFeaturesCount As Integer
    ''' <summary>
    ''' Filled in OnClose with the objects carrying the target-sketch mark, held as IFeature, and
    ''' passed to the worker in AfterClose.
    ''' </summary>
    Private TargetSketchFeatures() As IFeature
    Private FromValue, ToValue As Double

    ''' <summary>
    ''' Becomes True only on an OK close, and it gates the call in AfterClose.
    ''' </summary>
    Private CloseOk As Boolean = False
    Private SelectRangeSketchCircles As SelectRangeSketchCirclesClass


    ''' <summary>
    ''' Keeps the parent dialog so callbacks can read its marks, IDs and values, and creates the
    ''' worker used by AfterClose. Always returns True.
    ''' </summary>
    Public Function Init(ByVal sw As SolidWorks.Interop.sldworks.SldWorks, ByVal addin As SwAddin, ByVal Calling As SelectRangeSketchCirclesDialogBox) As Boolean

        iSwApp = sw
        userAddin = addin
        ParentDlg = Calling
        SelectRangeSketchCircles = New SelectRangeSketchCirclesClass

        Return True

    End Function


    ''' <summary>
    ''' Stores a document in Part; OnClose and DetectDiameterOfSelectedCircle replace it with the
    ''' active document before use.
    ''' </summary>
    Public Sub PartPasser(ByRef PassedPart As IModelDoc2)

        Part = PassedPart

    End Sub

    ''' <summary>
    ''' Runs after the page has closed and uses only the fields captured in OnClose, since the
    ''' selection was cleared there.
    ''' </summary>
    Public Sub AfterClose() Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.AfterClose

        Debug.Indent()
        If CloseOk = True Then
            SelectRangeSketchCircles.SelectRangeSketchCircles(iSwApp, TargetSketchFeatures, FromValue, ToValue)

        End If
        Debug.Unindent()

    End Sub

    Public Sub OnCheckboxCheck(ByVal id As Integer, ByVal status As Boolean) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnCheckboxCheck
        'OnCheckboxCheck


    End Sub

    ''' <summary>
    ''' Only an OK close collects input and sets CloseOk.
    ''' </summary>
    Public Sub OnClose(ByVal reason As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnClose
        'OnClose


        Debug.Indent()
        If reason = swPropertyManagerPageCloseReasons_e.swPropertyManagerPageClose_Okay Then


            Part = iSwApp.ActiveDoc

            SelMgr = Part.SelectionManager

            ' Counts only objects tagged with the target-sketch mark, so circles picked in the
            ' from and to boxes are left out.
            Me.TargetSketchFeaturesCount = SelMgr.GetSelectedObjectCount2(ParentDlg.GetTargetSketchMark())

            ' Sizes the array to the count. With no sketches the bound is -1, which gives an empty
            ' array rather than an error.
            ReDim TargetSketchFeatures(Me.TargetSketchFeaturesCount - 1)

            If Me.TargetSketchFeaturesCount > 0 Then

                For i As Integer = 0 To Me.TargetSketchFeaturesCount - 1

                    ' Selection indices start at 1 and array indices at 0, hence i + 1.
                    TargetSketchFeatures(i) = SelMgr.GetSelectedObject6(i + 1, ParentDlg.GetTargetSketchMark())

                Next

            End If

            ' Both diameters are read from the page now, before the selection is cleared, and kept
            ' for AfterClose.
            FromValue = ParentDlg.GetFromDiameter()
            ToValue = ParentDlg.GetToDiameter()

            Part.ClearSelection2(True)


            CloseOk = True


        End If

        Debug.Unindent()

    End Sub


    Public Sub OnComboboxEditChanged(ByVal id As Integer, ByVal text As String) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnComboboxEditChanged


    End Sub


    Public Function OnActiveXControlCreated(ByVal id As Integer, ByVal status As Boolean) As Integer Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnActiveXControlCreated
        'OnActiveXControlCreated

        OnActiveXControlCreated = -1

    End Function


    Public Sub OnButtonPress(ByVal id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnButtonPress
        'OnButtonPress


    End Sub


    Public Sub OnComboboxSelectionChanged(ByVal id As Integer, ByVal item As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnComboboxSelectionChanged
        'OnComboboxSelectionChanged


    End Sub


    Public Sub OnGroupCheck(ByVal id As Integer, ByVal status As Boolean) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnGroupCheck
        'OnGroupCheck


    End Sub


    Public Sub OnGroupExpand(ByVal id As Integer, ByVal status As Boolean) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnGroupExpand
        'OnGroupExpand


    End Sub


    Public Function OnHelp() As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnHelp
        'OnHelp


        OnHelp = True

    End Function


    Public Sub OnListboxSelectionChanged(ByVal id As Integer, ByVal item As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnListboxSelectionChanged
        'OnListboxSelectionChanged


    End Sub


    Public Function OnNextPage() As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnNextPage
        'OnNextPage


        OnNextPage = True

    End Function

    Public Sub OnNumberboxChanged(ByVal id As Integer, ByVal val As Double) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnNumberboxChanged
        'OnNumberboxChanged

    End Sub


    Public Sub OnOptionCheck(ByVal id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnOptionCheck
        'OnOptionCheck


    End Sub


    Public Function OnPreviousPage() As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnPreviousPage
        'OnPreviousPage


        OnPreviousPage = True

    End Function


    Public Sub OnSelectionboxCalloutCreated(ByVal id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSelectionboxCalloutCreated
        'OnSelectionboxCalloutCreated


    End Sub


    Public Sub OnSelectionboxCalloutDestroyed(ByVal id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSelectionboxCalloutDestroyed
        'OnSelectionboxCalloutDestroyed


    End Sub


    Public Sub OnSelectionboxFocusChanged(ByVal Id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSelectionboxFocusChanged
        'OnSelectionboxFocusChanged


    End Sub

    ' Selectionbox OnListChanged handler
    Public Sub OnSelectionboxListChanged(ByVal id As Integer, ByVal item As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSelectionboxListChanged
        'OnSelectionboxListChanged


        If id = ParentDlg.GetFromSegmentSelectionBoxID AndAlso ParentDlg.GetFromSegmentSelectionBoxObjCount() > 0 Then
            ' Runs only when the from box has at least one entry. The detected diameter replaces
            ' the from number box value; it is 0 when the pick is not a single sketch arc.
            ParentDlg.SetFromDiameter(DetectDiameterOfSelectedCircle(ParentDlg.GetFromMark()))
        End If

        If id = ParentDlg.GetToSegmentSelectionBoxID AndAlso ParentDlg.GetToSegmentSelectionBoxObjCount() > 0 Then
            ParentDlg.SetToDiameter(DetectDiameterOfSelectedCircle(ParentDlg.GetToMark()))
        End If

        ' Any change to the target-sketch list re-evaluates whether OK may be pressed.
        If id = ParentDlg.GetTargetSketchSelectionBoxID Then
            ParentDlg.UpdateOkButton()
        End If

    End Sub


    Public Sub OnTextboxChanged(ByVal id As Integer, ByVal text As String) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnTextboxChanged
        'OnTextboxChanged


    End Sub


    ''' <summary>
    ''' Refreshes the OK button as soon as the page is active, so its state matches the
    ''' target-sketch list before any list change occurs.
    ''' </summary>
    Public Sub AfterActivation() Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.AfterActivation
        'AfterActivation
        ParentDlg.UpdateOkButton()

    End Sub


    Public Function OnKeystroke(ByVal Wparam As Integer, ByVal Message As Integer, ByVal Lparam As Integer, ByVal Id As Integer) As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnKeystroke
        'OnKeystroke


        OnKeystroke = True

    End Function


    Public Sub OnPopupMenuItem(ByVal Id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnPopupMenuItem
        'OnPopupMenuItem


    End Sub


    Public Sub OnPopupMenuItemUpdate(ByVal Id As Integer, ByRef retval As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnPopupMenuItemUpdate
        'OnPopupMenuItemUpdate


    End Sub


    Public Function OnPreview() As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnPreview
        'OnPreview


        OnPreview = True

    End Function


    Public Sub OnSliderPositionChanged(ByVal Id As Integer, ByVal Value As Double) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSliderPositionChanged
        'OnSliderPositionChanged


    End Sub


    Public Sub OnSliderTrackingCompleted(ByVal Id As Integer, ByVal Value As Double) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSliderTrackingCompleted
        'OnSliderTrackingCompleted


    End Sub


    ''' <summary>
    ''' Returning True accepts every submitted selection; the filters on each box decide what can be
    ''' picked.
    ''' </summary>
    Public Function OnSubmitSelection(ByVal Id As Integer, ByVal Selection As Object, ByVal SelType As Integer, ByRef ItemText As String) As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSubmitSelection
        'OnSubmitSelection


        OnSubmitSelection = True

    End Function


    Public Function OnTabClicked(ByVal Id As Integer) As Boolean Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnTabClicked
        'OnTabClicked


        OnTabClicked = True

    End Function


    Public Sub OnUndo() Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnUndo
        'OnUndo


    End Sub


    Public Sub OnRedo() Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnRedo
        'OnRedo


    End Sub


    Public Sub OnWhatsNew() Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnWhatsNew
        'OnWhatsnew


    End Sub


    ''' <summary>
    ''' Returns the diameter of a sketch arc only when exactly one object carries Mark and it is a
    ''' sketch segment or external sketch segment of arc type. Any other case leaves Radius at 0 and
    ''' returns 0. Example: an arc with radius 0.0125 gives 0.025.
    ''' </summary>
    Public Function DetectDiameterOfSelectedCircle(ByRef Mark As Integer) As Double

        Dim SketchSegment As ISketchSegment
        Dim Radius As Double


        ' Part and SelMgr are read from the active document on each call.
        Part = iSwApp.ActiveDoc
        SelMgr = Part.SelectionManager


        ' Requiring a count of exactly 1 means two objects under the same mark give 0, rather than
        ' one of them being chosen.
        If (SelMgr.GetSelectedObjectCount2(Mark) = 1) AndAlso ((SelMgr.GetSelectedObjectType3(1, Mark) = swSelectType_e.swSelEXTSKETCHSEGS) _
         Or (SelMgr.GetSelectedObjectType3(1, Mark) = swSelectType_e.swSelSKETCHSEGS)) Then

            SketchSegment = CType(SelMgr.GetSelectedObject6(1, Mark), ISketchSegment)


            ' Only the segment type is tested here; the radius is then read by treating the same
            ' object as ISketchArc.
            If SketchSegment.GetType = swSketchSegments_e.swSketchARC Then

                Radius = CType(SketchSegment, ISketchArc).GetRadius

            End If

        End If


        ' Doubles the radius. Radius starts at 0, so a rejected selection yields 0.
        DetectDiameterOfSelectedCircle = 2 * Radius

    End Function


End Class
