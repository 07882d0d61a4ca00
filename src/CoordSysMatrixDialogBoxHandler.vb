' Handles the PropertyManager page events for a dialog in which the user picks a master and a
' slave coordinate system, and keeps the dialog's matrix text box in step with those picks. Init
' must be called first, since every handler reads the application and parent dialog it stores.
' Each change to a selection box list moves focus to whichever box is still empty. DoCalculation
' then reads the marked selections, passes them to CoordSysMatrixClass and writes the result, and
' the OK button state is refreshed. OnClose records an OK close so AfterClose can run the
' calculation once more; most other callbacks do nothing or return fixed values.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished

Public Class CoordSysMatrixDialogBoxHandler
    ' **************************************************

    Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6
    '**************************************
    '   Internal Variable Defenitions
    '**************************************
    Private iSwApp As SldWorks
    Private userAddin As SwAddin
    Private CoordSysMatrix As CoordSysMatrixClass 'The PMP object handler

    ''' <summary>
    ''' The page whose selection boxes, text box, mark IDs and prompt strings the handlers read; set
    ''' by Init.
    ''' </summary>
    Private ParentDlg As CoordSysMatrixDialogBox
    ''' <summary>
    ''' Set in OnClose and read in AfterClose, which runs later, so the OK decision is carried
    ''' across the two callbacks. Nothing here sets it back to False.
    ''' </summary>
    Private ConfirmStatus As Boolean = False
    ''' <summary>
    ''' Refreshed from the active document on each DoCalculation call rather than cached at Init.
    ''' </summary>
    Private SelMgr As ISelectionMgr
    ''' <summary>
    ''' Used only to compare the control id in OnSelectionboxListChanged; the selection marks come
    ''' from ParentDlg.IDs instead.
    ''' </summary>
    Dim IDs As New CoordSysMatrixIDs

    '**************************************

    Public Function Init(ByVal sw As SldWorks, addin As SwAddin, ByRef Parent As CoordSysMatrixDialogBox) As Boolean
        ' Must run before the page raises events, since the handlers read iSwApp and ParentDlg; it
        ' always returns True.
        iSwApp = sw
        userAddin = addin
        CoordSysMatrix = New CoordSysMatrixClass
        ParentDlg = Parent
        Return True
    End Function

    ''' <summary>
    ''' Reads the first object selected under each box's mark. Either one stays Nothing when its box
    ''' is empty or the object is not an IFeature. The computed text, or the prompt when that text
    ''' is empty, goes into the matrix text box.
    ''' </summary>
    Private Sub DoCalculation()
        Dim iFeat As IFeature = Nothing
        Dim MatrixString As String
        'Get the modeler document
        Dim swModel As ModelDoc2 = iSwApp.ActiveDoc

        'Get the selection manager from the document
        SelMgr = swModel.SelectionManager

        If ParentDlg.m_SelectionBox_MasterCoordSys.ItemCount > 0 Then
            Try
                ' GetSelectedObject6 with index 1 takes the first selected item carrying the
                ' master box's mark; DirectCast throws when that item is not an IFeature, and the
                ' catch turns that into Nothing.
                iFeat = DirectCast(SelMgr.GetSelectedObject6(1, ParentDlg.IDs.m_SelectionBox_MasterCoordSys_Mark), IFeature)
            Catch myE As Exception
                iFeat = Nothing
            End Try
        End If

        Dim slave_iFeat As IFeature = Nothing
        If ParentDlg.m_SelectionBox_SlaveCoordSys.ItemCount > 0 Then
            Try
                ' Same lookup with the slave box's mark, so each box reads only its own picks.
                slave_iFeat = DirectCast(SelMgr.GetSelectedObject6(1, ParentDlg.IDs.m_SelectionBox_SlaveCoordSys_Mark), IFeature)
            Catch myE As Exception
                slave_iFeat = Nothing
            End Try
        End If

        ' Either argument may be Nothing here, for example while only one box has a pick.
        MatrixString = CoordSysMatrix.CoordSysMatrixByRefCoordSys(iSwApp, iFeat, slave_iFeat)

        ' In VB a Nothing string also equals "", so a Nothing result shows the prompt too.
        If MatrixString = "" Then
            MatrixString = ParentDlg.sStr.ResultPrompt.ts
        End If

        ParentDlg.m_Textbox_Matrix.Text = MatrixString
    End Sub

#Region "IPropertyManagerPage2Handler6 Members"

    Public Sub AfterClose() Implements IPropertyManagerPage2Handler6.AfterClose
        System.Diagnostics.Debug.Indent()
        System.Diagnostics.Debug.Indent()
        System.Diagnostics.Debug.WriteLine("")

        ' Runs only after an OK close; a Cancel close leaves ConfirmStatus False and the text box
        ' is not recomputed.
        If ConfirmStatus Then
            DoCalculation()
        End If

    End Sub

    Public Sub OnCheckboxCheck(ByVal id As Integer, ByVal status As Boolean) Implements IPropertyManagerPage2Handler6.OnCheckboxCheck

    End Sub

    ''' <summary>
    ''' Any reason other than Okay, such as Cancel, leaves ConfirmStatus as it was.
    ''' </summary>
    Public Sub OnClose(ByVal reason As Integer) Implements IPropertyManagerPage2Handler6.OnClose
        System.Diagnostics.Debug.Indent()
        System.Diagnostics.Debug.Indent()

        'When you click OK or Cancel
        If reason = swPropertyManagerPageCloseReasons_e.swPropertyManagerPageClose_Okay Then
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

    ''' <summary>
    ''' Fires on adds and removals. Example: picking a master system while the slave box is empty
    ''' sends focus to the slave box; picking the slave next moves nothing, since the master box
    ''' already has an item.
    ''' </summary>
    Public Sub OnSelectionboxListChanged(ByVal id As Integer, ByVal item As Integer) Implements IPropertyManagerPage2Handler6.OnSelectionboxListChanged
        If id = IDs.m_IDSelectionBox_MasterCoordSys Then
            If ParentDlg.m_SelectionBox_MasterCoordSys.ItemCount > 0 And
                ParentDlg.m_SelectionBox_SlaveCoordSys.ItemCount = 0 Then
                ParentDlg.m_SelectionBox_SlaveCoordSys.SetSelectionFocus()
            End If
        End If
        If id = IDs.m_IDSelectionBox_SlaveCoordSys Then
            If ParentDlg.m_SelectionBox_SlaveCoordSys.ItemCount > 0 And
            ParentDlg.m_SelectionBox_MasterCoordSys.ItemCount = 0 Then
                ParentDlg.m_SelectionBox_MasterCoordSys.SetSelectionFocus()
            End If
        End If

        ' Runs for every id, so removing an item recomputes at once with that box's feature as
        ' Nothing.
        DoCalculation()
        ' Called after the text is updated, so the OK state reflects the current picks.
        ParentDlg.UpdateOkButton()

    End Sub

    Public Sub OnTextboxChanged(ByVal id As Integer, ByVal text As String) Implements IPropertyManagerPage2Handler6.OnTextboxChanged

    End Sub

    Public Sub AfterActivation() Implements IPropertyManagerPage2Handler6.AfterActivation
        ' Sets the OK button state when the page first opens, before any list change has fired.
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

    Public Function OnSubmitSelection(ByVal Id As Integer, ByVal Selection As Object, ByVal SelType As Integer, ByRef ItemText As String) As Boolean Implements IPropertyManagerPage2Handler6.OnSubmitSelection
        ' Returning True for every Id accepts each submitted selection; no extra filtering is done
        ' here.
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
