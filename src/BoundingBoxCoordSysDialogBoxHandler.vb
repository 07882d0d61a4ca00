Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished

''' <summary>
''' Event handler of the bounding box by coordinate system page. OnClose reads the picked coordinate
''' system on OK, and AfterClose draws the boxes aligned to it.
''' </summary>
Public Class BoundingBoxCoordSysDialogBoxHandler
    ' **************************************************

    Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6
    '**************************************
    '   Internal Variable Defenitions
    '**************************************
    Private iSwApp As SldWorks
    Private userAddin As SwAddin
    Private BoundingBox As BoundingBoxClass 'The PMP object handler

    Private ParentDlg As BoundingBoxCoordSysDialogBox
    ''' <summary>
    ''' Set by OnClose and read by AfterClose, which runs after the page has closed.
    ''' </summary>
    Private ConfirmStatus As Boolean = False
    Private SelMgr As ISelectionMgr
    ''' <summary>
    ''' The coordinate system read in OnClose. It stays Nothing when the page is cancelled or
    ''' nothing carries the mark.
    ''' </summary>
    Private SelectedCoordSys As IFeature = Nothing
    ''' <summary>
    ''' The mark BoundingBoxCoordSysDialogBox.AddControls gives its only selection box.
    ''' </summary>
    Private Const CoordSysSelectionMark As Integer = 1

    '**************************************

    Public Function Init(ByVal sw As SldWorks, addin As SwAddin, ByRef Parent As BoundingBoxCoordSysDialogBox) As Boolean
        iSwApp = sw
        userAddin = addin
        BoundingBox = New BoundingBoxClass
        ParentDlg = Parent
        Return True
    End Function

#Region "IPropertyManagerPage2Handler6 Members"

    Public Sub AfterClose() Implements IPropertyManagerPage2Handler6.AfterClose
        System.Diagnostics.Debug.Indent()
        System.Diagnostics.Debug.Indent()
        System.Diagnostics.Debug.WriteLine("")

        ' Only a confirmed page draws. BoundingBoxCoordSys itself draws nothing for a Nothing
        ' feature.
        If ConfirmStatus Then
            BoundingBox.BoundingBoxCoordSys(iSwApp, SelectedCoordSys)
        End If

    End Sub

    Public Sub OnCheckboxCheck(ByVal id As Integer, ByVal status As Boolean) Implements IPropertyManagerPage2Handler6.OnCheckboxCheck

    End Sub

    Public Sub OnClose(ByVal reason As Integer) Implements IPropertyManagerPage2Handler6.OnClose
        System.Diagnostics.Debug.Indent()
        System.Diagnostics.Debug.Indent()

        'When you click OK or Cancel
        If reason = swPropertyManagerPageCloseReasons_e.swPropertyManagerPageClose_Okay Then
            ' The selection is read here, while the page still holds it. By AfterClose it has
            ' been cleared.
            Dim swModel As ModelDoc2 = iSwApp.ActiveDoc
            SelMgr = swModel.SelectionManager

            SelectedCoordSys = Nothing
            If SelMgr.GetSelectedObjectCount2(CoordSysSelectionMark) > 0 Then
                Try
                    ' Index 1 takes the first object carrying the box's mark. A pick that is not a
                    ' feature fails the cast and counts as no selection.
                    SelectedCoordSys = DirectCast(SelMgr.GetSelectedObject6(1, CoordSysSelectionMark), IFeature)
                Catch myE As Exception
                    SelectedCoordSys = Nothing
                End Try
            End If

            ConfirmStatus = True 'Set the confirm box so as to notify the AfterClose function
        End If

    End Sub

    Public Sub OnComboboxEditChanged(ByVal id As Integer, ByVal text As String) Implements IPropertyManagerPage2Handler6.OnComboboxEditChanged

    End Sub

    Public Function OnActiveXControlCreated(ByVal id As Integer, ByVal status As Boolean) As Integer Implements IPropertyManagerPage2Handler6.OnActiveXControlCreated
        Return -1
    End Function

    Public Sub OnButtonPress(ByVal id As Integer) Implements IPropertyManagerPage2Handler6.OnButtonPress

    End Sub

    Public Sub OnComboboxSelectionChanged(ByVal id As Integer, ByVal item As Integer) Implements IPropertyManagerPage2Handler6.OnComboboxSelectionChanged

    End Sub

    Public Sub OnGroupCheck(ByVal id As Integer, ByVal status As Boolean) Implements IPropertyManagerPage2Handler6.OnGroupCheck

    End Sub

    Public Sub OnGroupExpand(ByVal id As Integer, ByVal status As Boolean) Implements IPropertyManagerPage2Handler6.OnGroupExpand

    End Sub

    Public Function OnHelp() As Boolean Implements IPropertyManagerPage2Handler6.OnHelp
        System.Diagnostics.Debug.Indent()
        System.Diagnostics.Debug.Indent()
        System.Diagnostics.Debug.WriteLine("Help. What do you need help for?")
        Return True
    End Function

    Public Sub OnListboxSelectionChanged(ByVal id As Integer, ByVal item As Integer) Implements IPropertyManagerPage2Handler6.OnListboxSelectionChanged

    End Sub

    Public Function OnNextPage() As Boolean Implements IPropertyManagerPage2Handler6.OnNextPage
        Return True
    End Function

    Public Sub OnNumberboxChanged(ByVal id As Integer, ByVal val As Double) Implements IPropertyManagerPage2Handler6.OnNumberboxChanged

    End Sub

    Public Sub OnOptionCheck(ByVal id As Integer) Implements IPropertyManagerPage2Handler6.OnOptionCheck

    End Sub

    Public Function OnPreviousPage() As Boolean Implements IPropertyManagerPage2Handler6.OnPreviousPage
        Return True
    End Function

    Public Sub OnSelectionboxCalloutCreated(ByVal id As Integer) Implements IPropertyManagerPage2Handler6.OnSelectionboxCalloutCreated

    End Sub

    Public Sub OnSelectionboxCalloutDestroyed(ByVal id As Integer) Implements IPropertyManagerPage2Handler6.OnSelectionboxCalloutDestroyed

    End Sub

    Public Sub OnSelectionboxFocusChanged(ByVal Id As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnSelectionboxFocusChanged

    End Sub

    Public Sub OnSelectionboxListChanged(ByVal id As Integer, ByVal item As Integer) Implements IPropertyManagerPage2Handler6.OnSelectionboxListChanged
        ' The page has a single selection box, so every list change, including a removal,
        ' refreshes the OK button.
        ParentDlg.UpdateOkButton()

    End Sub

    Public Sub OnTextboxChanged(ByVal id As Integer, ByVal text As String) Implements IPropertyManagerPage2Handler6.OnTextboxChanged

    End Sub

    Public Sub AfterActivation() Implements IPropertyManagerPage2Handler6.AfterActivation
        ' The page opens with an empty box, so OK starts disabled.
        ParentDlg.UpdateOkButton()

    End Sub

    Public Function OnKeystroke(ByVal Wparam As Integer, ByVal Message As Integer, ByVal Lparam As Integer, ByVal Id As Integer) As Boolean Implements IPropertyManagerPage2Handler6.OnKeystroke
        Return True
    End Function

    Public Sub OnPopupMenuItem(ByVal Id As Integer) Implements IPropertyManagerPage2Handler6.OnPopupMenuItem

    End Sub

    Public Sub OnPopupMenuItemUpdate(ByVal Id As Integer, ByRef retval As Integer) Implements IPropertyManagerPage2Handler6.OnPopupMenuItemUpdate

    End Sub

    Public Function OnPreview() As Boolean Implements IPropertyManagerPage2Handler6.OnPreview
        Return True
    End Function

    Public Sub OnSliderPositionChanged(ByVal Id As Integer, ByVal Value As Double) Implements IPropertyManagerPage2Handler6.OnSliderPositionChanged

    End Sub

    Public Sub OnSliderTrackingCompleted(ByVal Id As Integer, ByVal Value As Double) Implements IPropertyManagerPage2Handler6.OnSliderTrackingCompleted

    End Sub

    ''' <summary>
    ''' Returning True accepts every submitted selection. The box's filter already admits only
    ''' coordinate systems.
    ''' </summary>
    Public Function OnSubmitSelection(ByVal Id As Integer, ByVal Selection As Object, ByVal SelType As Integer, ByRef ItemText As String) As Boolean Implements IPropertyManagerPage2Handler6.OnSubmitSelection
        Return True
    End Function

    Public Function OnTabClicked(ByVal Id As Integer) As Boolean Implements IPropertyManagerPage2Handler6.OnTabClicked
        Return True
    End Function

    Public Sub OnUndo() Implements IPropertyManagerPage2Handler6.OnUndo

    End Sub

    Public Sub OnRedo() Implements IPropertyManagerPage2Handler6.OnRedo

    End Sub

    Public Sub OnWhatsNew() Implements IPropertyManagerPage2Handler6.OnWhatsNew

    End Sub

#End Region
End Class
