' Handles the events of the holes property page and passes its results to HolesFromFaceClass. Init
' stores the application, add-in, parent dialog and a new hole object that the other handlers use.
' On closing, OnClose records whether OK was pressed, collects the selected sketch segments and
' face, and reads the start offset, depth and diameter from the parent dialog. AfterClose then
' runs the hole command with those values only if OK was pressed. A few handlers keep the OK
' button and the start-offset group in step, and the rest return fixed values or do nothing.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Public Class HolesFromFaceDialogBoxHandler
    Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6

    Dim iSwApp As SldWorks
    Dim userAddin As SwAddin
    Dim ChosenMode As Integer = 1
    Dim Part As ModelDoc2
    Dim HolesFromFace As HolesFromFaceClass
    Dim ParentDlg As HolesFromFaceDialogBox
    ''' <summary>
    ''' Becomes True only when the page closes with OK; AfterClose reads it to decide whether to
    ''' cut.
    ''' </summary>
    Dim ConfirmStatus As Boolean = False

    ''' <summary>
    ''' Read in AfterActivation and read again in OnClose, which gives the value that is passed to
    ''' the cut.
    ''' </summary>
    Dim DiameterValue As Double
    Dim SelMgr As SelectionMgr
    Dim Selected_Objects_count As Integer
    Dim Selected_object As Feature
    ''' <summary>
    ''' Rebuilt in OnClose to hold only sketch segments, in selection order, with a selected sketch
    ''' expanded into all of its segments.
    ''' </summary>
    Dim vSelectedSketchSegments() As SketchSegment
    Dim SketchFeature As Feature
    Dim swSketch As Sketch
    Dim AllSketchSegments As Object
    ''' <summary>
    ''' Holds the last face found in the selection, so when several faces are selected only the
    ''' final one is used.
    ''' </summary>
    Dim SelectedFace As IFace
    Dim boolstatus As Boolean

    ''' <summary>
    ''' Set in OnClose: StartOffset is 0 when the start-offset group is off, and Depth comes from
    ''' the depth box; they become the cut's start offset and its end offset.
    ''' </summary>
    Dim StartOffset As Double
    Dim Depth As Double

    Dim SelectedSketch As Object
    ''' <summary>
    ''' Only stores its arguments and always returns True; it must run before the page raises
    ''' events, since the handlers use ParentDlg and HolesFromFace.
    ''' </summary>
    Public Function Init(ByVal sw As SldWorks, _
                             ByVal addin As SwAddin, _
                             ByRef Parent As HolesFromFaceDialogBox) As Boolean

        iSwApp = sw
        userAddin = addin
        HolesFromFace = New HolesFromFaceClass
        ParentDlg = Parent
        Return True

    End Function
    ''' <summary>
    ''' Runs after OnClose has collected the selection and values, so the cut uses the data captured
    ''' when the page closed.
    ''' </summary>
    Public Sub AfterClose() Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.AfterClose

        If ConfirmStatus = True Then
            HolesFromFace.HolesFromFace( _
                                iSwApp, _
                                DiameterValue, _
                                vSelectedSketchSegments, _
                                SelectedFace, _
                                StartOffset, _
                                Depth _
                            )
        End If

    End Sub
    Public Sub OnCheckboxCheck(ByVal id As Integer, ByVal status As Boolean) Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnCheckboxCheck

    End Sub
    ''' <summary>
    ''' Everything after the reason check runs for every close reason; only ConfirmStatus depends on
    ''' OK.
    ''' </summary>
    Public Sub OnClose(ByVal reason As Integer) Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnClose

        Dim SegmentCount As Integer = 0

        If reason = swPropertyManagerPageCloseReasons_e.swPropertyManagerPageClose_Okay Then
            ConfirmStatus = True
        End If

        Part = iSwApp.ActiveDoc
        SelMgr = Part.SelectionManager
        Selected_Objects_count = SelMgr.GetSelectedObjectCount2(-1)

        ' The array is sized to the whole selection first and then trimmed by ReDim Preserve as
        ' segments are added; for example, a face and two segments give three slots at first and
        ' two after the loop.
        ReDim vSelectedSketchSegments(Selected_Objects_count - 1)
        If Selected_Objects_count > 0 Then
            For i As Integer = 0 To Selected_Objects_count - 1

                ' SelectionMgr indexes are 1-based, hence i + 1 in every call.
                If SelMgr.GetSelectedObjectType3(i + 1, -1) = swSelectType_e.swSelEXTSKETCHSEGS Then

                    ReDim Preserve vSelectedSketchSegments(SegmentCount)
                    vSelectedSketchSegments(SegmentCount) = SelMgr.GetSelectedObject6(i + 1, -1)
                    SegmentCount = SegmentCount + 1

                End If
                If SelMgr.GetSelectedObjectType3(i + 1, -1) = swSelectType_e.swSelFACES Then
                    SelectedFace = SelMgr.GetSelectedObject6(i + 1, -1)
                End If
                ' A selected sketch feature adds every segment of its sketch, in the order
                ' GetSketchSegments returns them.
                If SelMgr.GetSelectedObjectType3(i + 1, -1) = swSelectType_e.swSelSKETCHES Then
                    SketchFeature = SelMgr.GetSelectedObject6(i + 1, -1)
                    swSketch = SketchFeature.GetSpecificFeature2()
                    AllSketchSegments = swSketch.GetSketchSegments

                    For j As Integer = 0 To UBound(AllSketchSegments)
                        ReDim Preserve vSelectedSketchSegments(SegmentCount)
                        vSelectedSketchSegments(SegmentCount) = AllSketchSegments(j)
                        SegmentCount = SegmentCount + 1
                    Next
                End If
            Next i
        End If
        ' The start offset is used only when the parent dialog reports its group as on; otherwise
        ' it is 0.
        If ParentDlg.GetStartOffsetGroupStatus = False Then
            StartOffset = 0
        Else
            StartOffset = ParentDlg.GetStartOffsetBoxValue
        End If

        Depth = ParentDlg.GetDepthBoxValue
        DiameterValue = ParentDlg.GetDiameterBoxValue

    End Sub
    Public Sub OnComboboxEditChanged(ByVal id As Integer, ByVal text As String) Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnComboboxEditChanged

    End Sub
    Public Function OnActiveXControlCreated(ByVal id As Integer, ByVal status As Boolean) As Integer Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnActiveXControlCreated

        Return -1

    End Function
    Public Sub OnButtonPress(ByVal id As Integer) Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnButtonPress

    End Sub
    Public Sub OnComboboxSelectionChanged(ByVal id As Integer, ByVal item As Integer) Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnComboboxSelectionChanged

    End Sub

    ''' <summary>
    ''' Only the start-offset group's check event is passed on, so that the dialog can update that
    ''' group.
    ''' </summary>
    Public Sub OnGroupCheck(ByVal id As Integer, ByVal status As Boolean) Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnGroupCheck
        If id = ParentDlg.GetStartOffsetGroupID Then
            ParentDlg.StartOffsetGroupUpdate(status)
        End If

    End Sub
    Public Sub OnGroupExpand(ByVal id As Integer, ByVal status As Boolean) Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnGroupExpand

    End Sub
    Public Function OnHelp() As Boolean Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnHelp
        Return True

    End Function
    Public Sub OnListboxSelectionChanged(ByVal id As Integer, ByVal item As Integer) Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnListboxSelectionChanged

    End Sub
    Public Function OnNextPage() As Boolean Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnNextPage

        Return True

    End Function
    Public Sub OnNumberboxChanged(ByVal id As Integer, ByVal val As Double) Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnNumberboxChanged

    End Sub
    Public Sub OnOptionCheck(ByVal id As Integer) Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnOptionCheck

    End Sub
    Public Function OnPreviousPage() As Boolean Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnPreviousPage

        Return True

    End Function
    Public Sub OnSelectionboxCalloutCreated(ByVal id As Integer) Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnSelectionboxCalloutCreated

    End Sub
    Public Sub OnSelectionboxCalloutDestroyed(ByVal id As Integer) Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnSelectionboxCalloutDestroyed

    End Sub
    Public Sub OnSelectionboxFocusChanged(ByVal Id As Integer) Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnSelectionboxFocusChanged

    End Sub

    ''' <summary>
    ''' Any change to a selection list makes the dialog re-evaluate the OK button.
    ''' </summary>
    Public Sub OnSelectionboxListChanged(ByVal id As Integer, ByVal item As Integer) Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnSelectionboxListChanged

        ParentDlg.UpdateOkButton()
    End Sub
    Public Sub OnTextboxChanged(ByVal id As Integer, ByVal text As String) Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnTextboxChanged

    End Sub
    ''' <summary>
    ''' Each activation reads the diameter, refreshes the OK button and sets the start-offset group
    ''' off, so StartOffset is 0 unless the group is turned on again.
    ''' </summary>
    Public Sub AfterActivation() Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.AfterActivation
        DiameterValue = ParentDlg.GetDiameterBoxValue()
        ParentDlg.UpdateOkButton()
        ParentDlg.SetStartOffsetGroupStatus(False)

    End Sub
    ''' <summary>
    ''' Returns True without doing anything else, as do the other Boolean handlers below.
    ''' </summary>
    Public Function OnKeystroke(ByVal Wparam As Integer, ByVal Message As Integer, ByVal Lparam As Integer, ByVal Id As Integer) As Boolean Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnKeystroke

        Return True

    End Function
    Public Sub OnPopupMenuItem(ByVal Id As Integer) Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnPopupMenuItem

    End Sub
    Public Sub OnPopupMenuItemUpdate(ByVal Id As Integer, ByRef retval As Integer) Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnPopupMenuItemUpdate

    End Sub
    Public Function OnPreview() As Boolean Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnPreview

        Return True

    End Function
    Public Sub OnSliderPositionChanged(ByVal Id As Integer, ByVal Value As Double) Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnSliderPositionChanged

    End Sub
    Public Sub OnSliderTrackingCompleted(ByVal Id As Integer, ByVal Value As Double) Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnSliderTrackingCompleted

    End Sub
    ''' <summary>
    ''' Every submitted selection is accepted, with no check on the selection type.
    ''' </summary>
    Public Function OnSubmitSelection(ByVal Id As Integer, _
                                      ByVal Selection As Object, _
                                      ByVal SelType As Integer, _
                                      ByRef ItemText As String) As Boolean Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnSubmitSelection

        Return True

    End Function
    Public Function OnTabClicked(ByVal Id As Integer) As Boolean Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnTabClicked

        Return True

    End Function
    Public Sub OnUndo() Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnUndo

    End Sub
    Public Sub OnRedo() Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnRedo

    End Sub
    Public Sub OnWhatsNew() Implements SolidWorks.Interop.swpublished.PropertyManagerPage2Handler6.OnWhatsNew

    End Sub
End Class
