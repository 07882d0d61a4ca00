' Receives the PropertyManager page callbacks for the involute dialog and turns a confirmed page
' into a sketch curve. On an Okay close only, OnClose copies the diameter, start angle,
' revolutions and direction out of the parent dialog into fields and sets ConfirmStatus.
' AfterClose then passes those copies to InvoluteCurveClass.CreateInvolute. Because the values are
' captured in OnClose, drawing in AfterClose does not depend on the page's controls. Most other
' callbacks are empty or simply return True.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished

Public Class InvoluteCurveDialogBoxHandler
   Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6

   Private GeomToolKit As New GeometryToolkit
   Dim ConfirmStatus As Boolean
   Private iSwApp As SldWorks
   Private swModeler As IModeler
   Private userAddin As SwAddin
   Private InvoluteCurve As InvoluteCurveClass
   Private ParentDlg As InvoluteCurveDialogBox

   ''' <summary>
   ''' These hold copies of the control values taken in OnClose; they outlive the page's controls
   ''' and are the only inputs AfterClose uses.
   ''' </summary>
   Private DiameterValue, StartAngleValue, RevolutionsNumber As Double
   Private CWStatus As Boolean

   Dim boolstatus As Boolean

   ''' <summary>
   ''' InvoluteCurveDialogBox.CreatePage calls this before the page is created. It stores the
   ''' application, the add-in and the parent dialog, creates the InvoluteCurveClass instance used
   ''' at close, and always returns True.
   ''' </summary>
   Function Init(ByVal sw As SldWorks, ByVal addin As SwAddin, ByRef Parent As InvoluteCurveDialogBox) As Boolean
      iSwApp = sw
      userAddin = addin
      InvoluteCurve = New InvoluteCurveClass
      ParentDlg = Parent
      Return True
   End Function

   ''' <summary>
   ''' Runs after the page has closed; the curve is created only when ConfirmStatus was set by an
   ''' Okay close, using the values copied then.
   ''' </summary>
   Sub AfterClose() Implements IPropertyManagerPage2Handler6.AfterClose
      If ConfirmStatus = True Then
         InvoluteCurve.CreateInvolute(iSwApp, userAddin, DiameterValue, StartAngleValue, RevolutionsNumber, CWStatus)
      End If
   End Sub

   Sub OnCheckboxCheck(id As Integer, status As Boolean) Implements IPropertyManagerPage2Handler6.OnCheckboxCheck

   End Sub

   Sub OnClose(reason As Integer) Implements IPropertyManagerPage2Handler6.OnClose
      ' Only the Okay reason copies values; any other reason, such as Cancel, leaves the fields
      ' and ConfirmStatus untouched.
      If reason = swPropertyManagerPageCloseReasons_e.swPropertyManagerPageClose_Okay Then
         ConfirmStatus = True
         DiameterValue = ParentDlg.GetDiameterValue
         StartAngleValue = ParentDlg.GetStartAngleValue
         RevolutionsNumber = ParentDlg.GetRevolutionsNumber
         CWStatus = ParentDlg.GetCWStatus
      End If
   End Sub

   Sub OnComboboxEditChanged(id As Integer, text As String) Implements IPropertyManagerPage2Handler6.OnComboboxEditChanged

   End Sub

   ''' <summary>
   ''' Returns -1 for any ActiveX control; this page adds none.
   ''' </summary>
   Function OnActiveXControlCreated(id As Integer, status As Boolean) As Integer Implements IPropertyManagerPage2Handler6.OnActiveXControlCreated
      Return -1
   End Function

   Sub OnButtonPress(id As Integer) Implements IPropertyManagerPage2Handler6.OnButtonPress

   End Sub

   Sub OnComboboxSelectionChanged(id As Integer, item As Integer) Implements IPropertyManagerPage2Handler6.OnComboboxSelectionChanged

   End Sub


   Sub OnGroupCheck(id As Integer, status As Boolean) Implements IPropertyManagerPage2Handler6.OnGroupCheck

   End Sub

   Sub OnGroupExpand(id As Integer, status As Boolean) Implements IPropertyManagerPage2Handler6.OnGroupExpand

   End Sub

   ''' <summary>
   ''' Like the other Boolean callbacks below, this returns True without doing any work; none of
   ''' them reads or changes the handler's fields.
   ''' </summary>
   Function OnHelp() As Boolean Implements IPropertyManagerPage2Handler6.OnHelp
      Return True
   End Function

   Sub OnListboxSelectionChanged(id As Integer, item As Integer) Implements IPropertyManagerPage2Handler6.OnListboxSelectionChanged

   End Sub

   Function OnNextPage() As Boolean Implements IPropertyManagerPage2Handler6.OnNextPage
      Return True
   End Function

   ''' <summary>
   ''' Number box and option changes are not tracked here; values are read from the dialog only
   ''' once, at an Okay close.
   ''' </summary>
   Sub OnNumberboxChanged(id As Integer, val As Double) Implements IPropertyManagerPage2Handler6.OnNumberboxChanged

   End Sub

   Sub OnOptionCheck(id As Integer) Implements IPropertyManagerPage2Handler6.OnOptionCheck

   End Sub

   Function OnPreviousPage() As Boolean Implements IPropertyManagerPage2Handler6.OnPreviousPage
      Return True
   End Function

   Sub OnSelectionboxCalloutCreated(id As Integer) Implements IPropertyManagerPage2Handler6.OnSelectionboxCalloutCreated

   End Sub

   Sub OnSelectionboxCalloutDestroyed(id As Integer) Implements IPropertyManagerPage2Handler6.OnSelectionboxCalloutDestroyed

   End Sub

   Sub OnSelectionboxFocusChanged(Id As Integer) Implements IPropertyManagerPage2Handler6.OnSelectionboxFocusChanged

   End Sub

   Sub OnSelectionboxListChanged(id As Integer, item As Integer) Implements IPropertyManagerPage2Handler6.OnSelectionboxListChanged

   End Sub

   Sub OnTextboxChanged(id As Integer, text As String) Implements IPropertyManagerPage2Handler6.OnTextboxChanged

   End Sub

   Sub AfterActivation() Implements IPropertyManagerPage2Handler6.AfterActivation

   End Sub

   Function OnKeystroke(Wparam As Integer, Message As Integer, Lparam As Integer, Id As Integer) As Boolean Implements IPropertyManagerPage2Handler6.OnKeystroke
      Return True
   End Function

   Sub OnPopupMenuItem(Id As Integer) Implements IPropertyManagerPage2Handler6.OnPopupMenuItem

   End Sub

   Sub OnPopupMenuItemUpdate(Id As Integer, ByRef retval As Integer) Implements IPropertyManagerPage2Handler6.OnPopupMenuItemUpdate

   End Sub

   ''' <summary>
   ''' No preview geometry is drawn here; the curve appears only in AfterClose.
   ''' </summary>
   Function OnPreview() As Boolean Implements IPropertyManagerPage2Handler6.OnPreview
      Return True
   End Function

   Sub OnSliderPositionChanged(Id As Integer, Value As Double) Implements IPropertyManagerPage2Handler6.OnSliderPositionChanged

   End Sub

   Sub OnSliderTrackingCompleted(Id As Integer, Value As Double) Implements IPropertyManagerPage2Handler6.OnSliderTrackingCompleted

   End Sub

   Function OnSubmitSelection(Id As Integer, Selection As Object, SelType As Integer, ByRef ItemText As String) As Boolean Implements IPropertyManagerPage2Handler6.OnSubmitSelection
      Return True
   End Function

   Function OnTabClicked(Id As Integer) As Boolean Implements IPropertyManagerPage2Handler6.OnTabClicked
      Return True
   End Function

   Sub OnUndo() Implements IPropertyManagerPage2Handler6.OnUndo

   End Sub

   Sub OnRedo() Implements IPropertyManagerPage2Handler6.OnRedo

   End Sub
   Sub OnWhatsNew() Implements IPropertyManagerPage2Handler6.OnWhatsNew

   End Sub
End Class
