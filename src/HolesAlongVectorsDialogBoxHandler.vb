' Handles the callbacks of a PropertyManager page for placing holes along sketch segments, and
' runs the hole operation once the page closes with OK. Init stores the application, the add-in, a
' new HolesAlongVectorsClass and the parent dialog, which the handler queries for control values
' and asks to refresh its OK button and extension group. The diameter is tracked while the page is
' open: AfterActivation seeds it from the dialog and OnNumberboxChanged updates it. OnClose
' captures the selection and the extensions. AfterClose then passes these fields to
' HolesAlongVectors, so OnClose must have run first for them to be filled.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports SolidWorks.Interop.swcommands
Imports SolidWorks.Interop.swdocumentmgr
Imports SolidWorks.Interop.swpw
Imports SolidWorks.Interop.soliduiconst
Imports SolidWorks.Interop.swext
Imports SolidWorks.Interop.soligdi
Public Class HolesAlongVectorsDialogBoxHandler
    Implements IPropertyManagerPage2Handler6

    '!!************************************************************
    '!!    Install a PropertyManagerPage handler object to reflect the changes on UI
    '!!
    '!!    Par:  sw:  Reference to the SolidWorks application
    '!!
    '!!************************************************************


    '************************************************************
    'To initialise any variable or Object at the Start of the PMP, Here we pass from Dialog and stored in Handler variable 
    '************************************************************
    ' Reference to the application
    Private iSwApp As SldWorks
    ' Reference to the add-in
    Private userAddin As SwAddin

    Private ChosenMode As Integer = 1
    Dim Part As IModelDoc2
    Private HolesAlongVectors As HolesAlongVectorsClass

    Private ParentDlg As HolesAlongVectorsDialogBox

    ''' <summary>
    ''' Must be called before any page callback fires, since the callbacks read ParentDlg and
    ''' iSwApp; it always returns True and creates a fresh operation object each time it is called.
    ''' </summary>
    Public Function Init(ByVal sw As SldWorks, ByVal addin As SwAddin, ByRef Parent As HolesAlongVectorsDialogBox) As Boolean
        iSwApp = sw
        userAddin = addin
        HolesAlongVectors = New HolesAlongVectorsClass
        ParentDlg = Parent
        Return True
    End Function

    ''' <summary>
    ''' Runs the hole operation only when OnClose recorded the OK reason; on cancel the captured
    ''' selection and values are simply left unused. The diameter, collected segments and both
    ''' extensions all come from fields filled earlier by AfterActivation, OnNumberboxChanged and
    ''' OnClose.
    ''' </summary>
    Public Sub AfterClose() Implements IPropertyManagerPage2Handler6.AfterClose
        If ConfirmStatus Then

            HolesAlongVectors.HolesAlongVectors(iSwApp, DiameterValue, vSelectedSketchSegments, StartExtension, EndExtension)

        End If
    End Sub

    ''' <summary>
    ''' Stays False until OnClose sees the OK close reason; AfterClose reads it to decide whether
    ''' holes are built.
    ''' </summary>
    Dim ConfirmStatus As Boolean = False
    ''' <summary>
    ''' Diameter handed to the operation; seeded from the dialog in AfterActivation and replaced by
    ''' each edit of number box 11.
    ''' </summary>
    Dim DiameterValue As Double
    Dim SelMgr As ISelectionMgr
    Dim Selected_Objects_count As Integer


    Public Sub OnCheckboxCheck(ByVal id As Integer, ByVal status As Boolean) Implements IPropertyManagerPage2Handler6.OnCheckboxCheck

    End Sub

    ''' <summary>
    ''' Filled in OnClose with the individually picked sketch segments plus every segment of each
    ''' picked sketch, in selection order.
    ''' </summary>
    Dim vSelectedSketchSegments() As SketchSegment
    Dim SketchFeature As IFeature
    Dim swSketch       As ISketch
    Dim AllSketchSegments As Object
    Dim boolstatus As Boolean
    Dim StartExtension As Double
    Dim EndExtension As Double
    Dim SelectedSketch As Object

    Public Sub OnClose(ByVal reason As Integer) Implements IPropertyManagerPage2Handler6.OnClose
        ' Only the OK reason arms AfterClose; the selection below is still collected whatever the
        ' reason.
        If reason = swPropertyManagerPageCloseReasons_e.swPropertyManagerPageClose_Okay Then
            ConfirmStatus = True

        End If


        Dim i As Integer = 0
        Dim j As Integer = 0

        ' The segments are taken from the active document's selection at close time rather than
        ' from a page control, so every selected item is examined.
        Part = iSwApp.ActiveDoc
        SelMgr = Part.SelectionManager
        ' Passing -1 as the mark counts selections regardless of mark; the same -1 is used below
        ' so the indices refer to the same list.
        Selected_Objects_count = SelMgr.GetSelectedObjectCount2(-1)
        ' With no selections the count is 0 and this gives an empty array with upper bound -1.
        ReDim vSelectedSketchSegments(Selected_Objects_count - 1)
        If Selected_Objects_count > 0 Then
            For k As Integer = 0 To Selected_Objects_count - 1
                ' Selection indices are 1-based, so loop index k maps to selection position k + 1.
                If SelMgr.GetSelectedObjectType3(k + 1, -1) = swSelectType_e.swSelEXTSKETCHSEGS Then
                    ' Each kept entry resizes the array to exactly i + 1 elements, so i is both
                    ' the next free slot and the count collected so far.
                    ReDim Preserve vSelectedSketchSegments(i)
                    vSelectedSketchSegments(i) = SelMgr.GetSelectedObject6(k + 1, -1)
                    i = i + 1
                End If
                ' A whole sketch arrives as a selected feature, and every segment inside it is
                ' appended.
                If SelMgr.GetSelectedObjectType3(k + 1, -1) = swSelectType_e.swSelSKETCHES Then
                    SketchFeature = SelMgr.GetSelectedObject6(k + 1, -1)
                    ' GetSpecificFeature2 turns the selected feature into its sketch object so its
                    ' segments can be listed.
                    swSketch = SketchFeature.GetSpecificFeature2
                    AllSketchSegments = swSketch.GetSketchSegments
                    ' UBound gives the last index, so a sketch with 3 segments loops j from 0 to
                    ' 2; if 2 segments were picked before it, these fill indices 2, 3 and 4.
                    For j = 0 To UBound(AllSketchSegments)
                        ReDim Preserve vSelectedSketchSegments(i)
                        vSelectedSketchSegments(i) = AllSketchSegments(j)
                        i = i + 1
                    Next
                End If
            Next
        End If
        ' Extensions are read from the dialog at close time, while the diameter is tracked live
        ' through OnNumberboxChanged. An unchecked extension group means extensions of 0.
        StartExtension = If(ParentDlg.GetExtensionGroupStatus, ParentDlg.GetStartExtensionValue, 0)
        EndExtension = If(ParentDlg.GetExtensionGroupStatus, ParentDlg.GetEndExtensionValue, 0)

    End Sub


    Public Sub OnComboboxEditChanged(ByVal id As Integer, ByVal text As String) Implements IPropertyManagerPage2Handler6.OnComboboxEditChanged

    End Sub

    Public Function OnActiveXControlCreated(ByVal id As Integer, ByVal status As Boolean) As Integer Implements IPropertyManagerPage2Handler6.OnActiveXControlCreated
        ' Returns -1 for every control id.
        Return -1
    End Function

    Public Sub OnButtonPress(ByVal id As Integer) Implements IPropertyManagerPage2Handler6.OnButtonPress

    End Sub

    Public Sub OnComboboxSelectionChanged(ByVal id As Integer, ByVal item As Integer) Implements IPropertyManagerPage2Handler6.OnComboboxSelectionChanged

    End Sub

    Public Sub OnGroupCheck(ByVal id As Integer, ByVal status As Boolean) Implements IPropertyManagerPage2Handler6.OnGroupCheck
        ' Only the extension group's checkbox is handled; toggles of any other group id are
        ' ignored.
        If id = ParentDlg.GetExtensionGroupID() Then
            ParentDlg.ExtensionGroupUpdate(status)

        End If
    End Sub

    Public Sub OnGroupExpand(ByVal id As Integer, ByVal status As Boolean) Implements IPropertyManagerPage2Handler6.OnGroupExpand

    End Sub

    Public Function OnHelp() As Boolean Implements IPropertyManagerPage2Handler6.OnHelp
        Return True
    End Function

    Public Sub OnListboxSelectionChanged(ByVal id As Integer, ByVal item As Integer) Implements IPropertyManagerPage2Handler6.OnListboxSelectionChanged

    End Sub

    Public Function OnNextPage() As Boolean Implements IPropertyManagerPage2Handler6.OnNextPage

        Return True

    End Function

    Public Sub OnNumberboxChanged(ByVal id As Integer, ByVal val As Double) Implements IPropertyManagerPage2Handler6.OnNumberboxChanged
        ' Only id 11 updates the diameter; changes in any other number box are ignored here.
        If id = 11 Then
            DiameterValue = val
        End If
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


    Public Sub OnSelectionboxFocusChanged(ByVal Id As Integer) Implements IPropertyManagerPage2Handler6.OnSelectionboxFocusChanged


    End Sub


    Public Sub OnSelectionboxListChanged(ByVal id As Integer, ByVal item As Integer) Implements IPropertyManagerPage2Handler6.OnSelectionboxListChanged
        ' Any selection box change, whatever its id, makes the dialog re-evaluate whether OK may
        ' be enabled.
        ParentDlg.UpdateOkButton()
    End Sub

    Public Sub OnTextboxChanged(ByVal id As Integer, ByVal text As String) Implements IPropertyManagerPage2Handler6.OnTextboxChanged

    End Sub

    Public Sub AfterActivation() Implements IPropertyManagerPage2Handler6.AfterActivation
        ' Seeds the diameter so AfterClose has a value even if the user never edits the box.
        DiameterValue = ParentDlg.GetDiameterBoxValue
        ' The page opens with the extension group unchecked, so both extensions read as 0 at close
        ' unless the user checks it.
        ParentDlg.SetExtensionGroupStatus(False)
        ' Sets the OK button's initial state from the current selection.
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
        ' Returning True accepts every submitted selection.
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
End Class
