' Handles the callbacks of the circular-edge range page and, after an OK close, hands the gathered
' input to SelectRangeCircularEdgesClass. While the page is open, OnSelectionboxListChanged turns
' a picked from or to edge into a diameter and writes it into the matching number box. When the
' target-face list changes, it re-checks the OK button. OnClose acts only for the OK reason: it
' copies the faces carrying the target mark and the two diameters into fields, clears the
' selection and sets CloseOk. AfterClose then runs the operation from those fields, and the
' remaining interface methods are empty or return fixed values.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Public Class SelectRangeCircularEdgesDialogBoxHandler
    Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6

    ' Global variables
    Dim iSwApp As SolidWorks.Interop.sldworks.SldWorks
    Dim userAddin As SwAddin
    Dim ParentDlg As SelectRangeCircularEdgesDialogBox

    Dim DummyControl As PropertyManagerPageControl
    Dim boolstatus As Boolean
    Dim Part As IModelDoc2
    Dim SelMgr As ISelectionMgr
    Dim TargetFacesCount As Integer
    ''' <summary>
    ''' Faces gathered in OnClose under the target-face mark. They are kept for AfterClose because
    ''' the selection itself is cleared before the page finishes closing.
    ''' </summary>
    Dim TargetFaces() As IFace2
    Dim FromValue As Double
    Dim ToValue As Double

    ''' <summary>
    ''' Set True only in OnClose when the reason is OK. AfterClose runs the operation only when it
    ''' is True.
    ''' </summary>
    Dim CloseOk As Boolean = False
    Dim SelectRangeCircularEdges As SelectRangeCircularEdgesClass


    ''' <summary>
    ''' Called by the dialog's CreatePage before the page is created. It keeps the parent dialog so
    ''' callbacks can reach its getters, and creates the worker object used in AfterClose. Always
    ''' returns True.
    ''' </summary>
    Public Function Init(ByVal sw As SolidWorks.Interop.sldworks.SldWorks, ByVal addin As SwAddin, ByVal Calling As SelectRangeCircularEdgesDialogBox) As Boolean

        Me.iSwApp = sw
        userAddin = addin
        ParentDlg = Calling
        SelectRangeCircularEdges = New SelectRangeCircularEdgesClass
        Return True

    End Function


    ''' <summary>
    ''' Stores a document in Part, but OnClose and CircularEdgeDiameter reassign Part from the
    ''' active document before using it.
    ''' </summary>
    Public Sub PartPasser(ByRef PassedPart As IModelDoc2)

        Part = PassedPart

    End Sub

    ''' <summary>
    ''' Runs after the page has closed. It passes the faces and the two diameters captured in
    ''' OnClose to the worker, with the from value before the to value.
    ''' </summary>
    Public Sub AfterClose() Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.AfterClose

        Debug.Indent()
        If CloseOk = True Then
            SelectRangeCircularEdges.SelectRangeCircularEdges(iSwApp, TargetFaces, FromValue, ToValue)

        End If
        Debug.Unindent()

    End Sub

    Public Sub OnCheckboxCheck(ByVal id As Integer, ByVal status As Boolean) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnCheckboxCheck
        'OnCheckboxCheck


    End Sub

    ''' <summary>
    ''' Only the OK reason does any work. Faces and diameters are read first and the selection is
    ''' cleared afterwards; clearing first would leave nothing carrying the target mark to collect.
    ''' </summary>
    Public Sub OnClose(ByVal reason As Integer) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnClose
        'OnClose


        Debug.Indent()
        If reason = swPropertyManagerPageCloseReasons_e.swPropertyManagerPageClose_Okay Then


            Part = iSwApp.ActiveDoc

            SelMgr = Part.SelectionManager

            Me.TargetFacesCount = SelMgr.GetSelectedObjectCount2(ParentDlg.GetTargetFacesMark())

            ' Sizes the array to the count: 3 faces gives indices 0 to 2, and a count of 0 gives
            ' ReDim TargetFaces(-1), an empty array, so AfterClose still receives an array.
            ReDim TargetFaces(Me.TargetFacesCount - 1)

            If Me.TargetFacesCount > 0 Then

                For i As Integer = 0 To Me.TargetFacesCount - 1

                    ' The selection manager counts from 1 while the array counts from 0, hence i +
                    ' 1. Objects are fetched by mark, so edges picked in the from and to boxes are
                    ' not included.
                    TargetFaces(i) = SelMgr.GetSelectedObject6(i + 1, ParentDlg.GetTargetFacesMark())

                Next

            End If

            FromValue = ParentDlg.GetFromDiameter()
            ToValue = ParentDlg.GetToDiameter()

            ' Clears the model selection only after faces and diameters have been copied into
            ' fields.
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


        If id = ParentDlg.GetFromEdgeSelectionBoxID AndAlso ParentDlg.GetFromEdgeSelectionBoxObjCount() > 0 Then
            ' When the from edge list changes and still holds at least one edge, this recomputes
            ' the diameter from the objects carrying the from mark and writes it into the from
            ' number box. Removing the last edge leaves the box value unchanged.
            ParentDlg.SetFromDiameter(CircularEdgeDiameter(ParentDlg.GetFromMark()))
        End If

        If id = ParentDlg.GetToEdgeSelectionBoxID AndAlso ParentDlg.GetToEdgeSelectionBoxObjCount() > 0 Then
            ParentDlg.SetToDiameter(CircularEdgeDiameter(ParentDlg.GetToMark))
        End If

        ' Any change to the target-face list, including a removal, re-evaluates whether OK may be
        ' pressed.
        If id = ParentDlg.GetTargetFacesSelectionBoxID Then

            ParentDlg.UpdateOkButton()

        End If

    End Sub


    Public Sub OnTextboxChanged(ByVal id As Integer, ByVal text As String) Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.OnTextboxChanged
        'OnTextboxChanged


    End Sub


    Public Sub AfterActivation() Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6.AfterActivation
        'AfterActivation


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
    ''' Returning True accepts every submitted selection; the type filters set on each box decide
    ''' which entities can reach it.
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
    ''' Returns twice the radius of the last circular edge among the objects carrying Mark, in the
    ''' curve's length units. An edge that is not a circle, or an object that is not an edge, is
    ''' skipped. If none qualifies, the function's default 0 is doubled and 0 is returned. Example:
    ''' a picked circle of radius 0.004 yields 0.008.
    ''' </summary>
    Public Function CircularEdgeDiameter(ByRef Mark As Integer) As Double
        ' Detect Magnitude of the radius of a selected Arc feature.

        Dim ObjCount As Integer
        Dim SelObject As Object
        Dim SelObjectType As Long
        Dim Arc As ICurve

        ' Part and SelMgr are refreshed from the active document on each call.
        Part = iSwApp.ActiveDoc

        SelMgr = Part.SelectionManager

        ObjCount = SelMgr.GetSelectedObjectCount2(Mark)

        If ObjCount > 0 Then

            ' Selection indices start at 1. When several objects share one mark, each circular
            ' edge overwrites the previous result.
            For i As Integer = 1 To ObjCount
                SelObject = SelMgr.GetSelectedObject6(i, Mark)
                SelObjectType = SelMgr.GetSelectedObjectType3(i, Mark)

                If (SelObjectType = swSelectType_e.swSelREFEDGES) Or (SelObjectType = swSelectType_e.swSelEDGES) Then
                    Arc = CType(SelObject, IEdge).GetCurve()
                    If (Not Arc Is Nothing) AndAlso (Arc.IsCircle) Then
                        ' Index 6 of CircleParams holds the radius, after the three centre and
                        ' three axis components; it is doubled once the loop ends.
                        CircularEdgeDiameter = Arc.CircleParams(6)
                    End If
                End If

            Next
        End If
        ' Return Radius Diameter
        CircularEdgeDiameter = 2.0# * CircularEdgeDiameter
    End Function

End Class
