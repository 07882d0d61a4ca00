' Handles the events of the mid-spline PropertyManager page and turns the confirmed selection into
' input for IsoLinesClass. While the page is open it only keeps the OK button in step with the two
' selection boxes. When the page closes with OK, OnClose reads the selection (sorted by mark into
' the first and second curve sets) and the dialog values into fields. AfterClose, which SolidWorks
' raises after OnClose, then passes those fields to MidPointsLoader. For each curve set, the end
' of its first picked curve nearest to the pick point becomes that set's start point.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished

Public Class MidSplineDialogBoxHandler
    Implements IPropertyManagerPage2Handler6
    ''' <summary>
    ''' Supplies the conversions into part coordinates and the curve start point used when finding
    ''' start points.
    ''' </summary>
    Dim GeomToolKit As New GeometryToolkit
    ''' <summary>
    ''' Set only in OnClose when the user pressed OK; AfterClose builds geometry only when it is
    ''' True.
    ''' </summary>
    Dim ConfirmStatus As Boolean
    Dim iSwApp As SldWorks
    Dim swModeler As IModeler
    Dim userAddin As SwAddin
    ''' <summary>
    ''' Receives the collected curves, start points, point count and hide flag in AfterClose.
    ''' </summary>
    Dim IsoLines As IsoLinesClass
    Dim ParentDlg As MidSplineDialogBox
    Dim Part As IModelDoc2

    Dim SelMgr As ISelectionMgr
    Dim Selected_Objects_count As Integer
    Dim Selected_object As IFeature
    ''' <summary>
    ''' Model edges and sketch segments of each curve set are kept in separate arrays, grown by one
    ''' slot per item in SelectionParser.
    ''' </summary>
    Dim vFirstSectionSelectedItemsEnt() As IEntity
    Dim vSecondSectionSelectedItemsEnt() As IEntity
    Dim vFirstSectionSelectedItemsSeg() As SketchSegment
    Dim vSecondSectionSelectedItemsSeg() As SketchSegment
    ''' <summary>
    ''' The first picked item of each set is kept either as a segment or as an entity, depending on
    ''' its type, and DetermineStartPoint accepts both forms.
    ''' </summary>
    Dim FirstSectionStartElementSeg As SketchSegment
    Dim SecondSectionStartElementSeg As SketchSegment
    Dim FirstSectionStartElementEnt As IEntity
    Dim SecondSectionStartElementEnt As IEntity
    ''' <summary>
    ''' Three-element coordinate arrays produced by DetermineStartPoint.
    ''' </summary>
    Dim FirstSectionStartPoint As Object
    Dim SecondSectionStartPoint As Object
    Dim NumberOfIsoLines As Integer
    Dim HideRefGeomStatus As Boolean
    Dim boolstatus As Boolean
    Dim SelectedSketch As Object

    ''' <summary>
    ''' Stores the application, the add-in and the owning dialog, and creates the IsoLinesClass
    ''' instance used in AfterClose.
    ''' </summary>
    Public Function Init(ByVal sw As SldWorks, ByVal addin As SwAddin, ByRef Parent As MidSplineDialogBox) As Boolean
        iSwApp = sw
        userAddin = addin
        IsoLines = New IsoLinesClass
        ParentDlg = Parent
        Return True
    End Function

    ''' <summary>
    ''' Runs after the page has gone, using only the values captured in OnClose; a Cancel close
    ''' leaves ConfirmStatus False and nothing is built.
    ''' </summary>
    Public Sub AfterClose() Implements IPropertyManagerPage2Handler6.AfterClose

        If ConfirmStatus Then
            Call IsoLines.MidPointsLoader(iSwApp, Part, vFirstSectionSelectedItemsEnt, vSecondSectionSelectedItemsEnt, vFirstSectionSelectedItemsSeg, vSecondSectionSelectedItemsSeg, FirstSectionStartPoint, SecondSectionStartPoint, NumberOfIsoLines, HideRefGeomStatus)
        End If

       
    End Sub


    Public Sub OnCheckboxCheck(ByVal id As Integer, ByVal status As Boolean) Implements IPropertyManagerPage2Handler6.OnCheckboxCheck
        

    End Sub

    ''' <summary>
    ''' Reads the selection and control values here, while the page and its selection list still
    ''' exist.
    ''' </summary>
    Public Sub OnClose(ByVal reason As Integer) Implements IPropertyManagerPage2Handler6.OnClose

        If reason = swPropertyManagerPageCloseReasons_e.swPropertyManagerPageClose_Okay Then
            ConfirmStatus = True

            ' Must run before the geometry is built, because it fills the curve arrays and start
            ' points and then clears the selection.
            Call SelectionParser()
            ' Taken from the dialog now, because the controls can no longer be read in AfterClose.
            NumberOfIsoLines = ParentDlg.GetPointsNumberBoxValue()
            HideRefGeomStatus = ParentDlg.GetHideReferenceGeometryCheckBoxStatus()

        End If
    End Sub

    Public Sub OnComboboxEditChanged(ByVal id As Integer, ByVal text As String) Implements IPropertyManagerPage2Handler6.OnComboboxEditChanged

    End Sub

    ''' <summary>
    ''' Returning -1 here is independent of the page's controls, none of which is an ActiveX
    ''' control.
    ''' </summary>
    Public Function OnActiveXControlCreated(ByVal id As Integer, ByVal status As Boolean) As Integer Implements IPropertyManagerPage2Handler6.OnActiveXControlCreated
        OnActiveXControlCreated = -1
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
        OnHelp = True
    End Function

    Public Sub OnListboxSelectionChanged(ByVal id As Integer, ByVal item As Integer) Implements IPropertyManagerPage2Handler6.OnListboxSelectionChanged

    End Sub

    Public Function OnNextPage() As Boolean Implements IPropertyManagerPage2Handler6.OnNextPage
        OnNextPage = True
    End Function

    Public Sub OnNumberboxChanged(ByVal id As Integer, ByVal val As Double) Implements IPropertyManagerPage2Handler6.OnNumberboxChanged

    End Sub

    Public Sub OnOptionCheck(ByVal id As Integer) Implements IPropertyManagerPage2Handler6.OnOptionCheck

    End Sub

    Public Function OnPreviousPage() As Boolean Implements IPropertyManagerPage2Handler6.OnPreviousPage
        OnPreviousPage = True
    End Function

    Public Sub OnSelectionboxCalloutCreated(ByVal id As Integer) Implements IPropertyManagerPage2Handler6.OnSelectionboxCalloutCreated


    End Sub

    Public Sub OnSelectionboxCalloutDestroyed(ByVal id As Integer) Implements IPropertyManagerPage2Handler6.OnSelectionboxCalloutDestroyed

    End Sub

    Public Sub OnSelectionboxFocusChanged(ByVal Id As Integer) Implements IPropertyManagerPage2Handler6.OnSelectionboxFocusChanged


    End Sub

    ''' <summary>
    ''' Any change in either selection box re-checks whether OK may be enabled.
    ''' </summary>
    Public Sub OnSelectionboxListChanged(ByVal id As Integer, ByVal item As Integer) Implements IPropertyManagerPage2Handler6.OnSelectionboxListChanged

       
        Call ParentDlg.UpdateOkButton()


    End Sub

    Public Sub OnTextboxChanged(ByVal id As Integer, ByVal text As String) Implements IPropertyManagerPage2Handler6.OnTextboxChanged

    End Sub

    ''' <summary>
    ''' Sets the OK button's initial state as soon as the page is shown.
    ''' </summary>
    Public Sub AfterActivation() Implements IPropertyManagerPage2Handler6.AfterActivation

        Call ParentDlg.UpdateOkButton()

    End Sub
    Public Function OnKeystroke(ByVal Wparam As Integer, ByVal Message As Integer, ByVal Lparam As Integer, ByVal Id As Integer) As Boolean Implements IPropertyManagerPage2Handler6.OnKeystroke
        OnKeystroke = True
    End Function

    Public Sub OnPopupMenuItem(ByVal Id As Integer) Implements IPropertyManagerPage2Handler6.OnPopupMenuItem


    End Sub

    Public Sub OnPopupMenuItemUpdate(ByVal Id As Integer, ByRef retval As Integer) Implements IPropertyManagerPage2Handler6.OnPopupMenuItemUpdate


    End Sub

    Public Function OnPreview() As Boolean Implements IPropertyManagerPage2Handler6.OnPreview
        OnPreview = True
    End Function

    Public Sub OnSliderPositionChanged(ByVal Id As Integer, ByVal Value As Double) Implements IPropertyManagerPage2Handler6.OnSliderPositionChanged


    End Sub

    Public Sub OnSliderTrackingCompleted(ByVal Id As Integer, ByVal Value As Double) Implements IPropertyManagerPage2Handler6.OnSliderTrackingCompleted


    End Sub

    ''' <summary>
    ''' Returning True accepts every pick that has already passed the selection box filters.
    ''' </summary>
    Public Function OnSubmitSelection(ByVal Id As Integer, ByVal Selection As Object, ByVal SelType As Integer, ByRef ItemText As String) As Boolean Implements IPropertyManagerPage2Handler6.OnSubmitSelection
        OnSubmitSelection = True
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

    ''' <summary>
    ''' Walks the active document's selection and splits each item by its mark (1 = first set, 2 =
    ''' second set) and then by its type (edge or sketch segment). The first item of each set is
    ''' also recorded with its pick point, and the start points are then resolved and the selection
    ''' cleared. Items with any other mark or type are skipped.
    ''' </summary>
    Sub SelectionParser()


        Part = iSwApp.ActiveDoc
        SelMgr = Part.SelectionManager
        ' An argument of -1 counts selections across all marks. The selection manager indexes
        ' items from 1, so the loop below runs from 1 to this count.
        Selected_Objects_count = SelMgr.GetSelectedObjectCount2(-1)
        Dim FirstEntIndex As Integer = 0
        Dim SecondEntIndex As Integer = 0
        Dim FirstSegIndex As Integer = 0
        Dim SecondSegIndex As Integer = 0
        Dim StartElement1_flag As Boolean = False
        Dim StartElement2_flag As Boolean = False
        Dim StartElement1_position As Object
        Dim StartElement2_position As Object
        If Selected_Objects_count > 0 Then
            For K = 1 To Selected_Objects_count
                Select Case SelMgr.GetSelectedObjectMark(K)
                    Case 1

                        Select Case SelMgr.GetSelectedObjectType3(K, -1)
                            Case swSelectType_e.swSelEDGES, swSelectType_e.swSelREFEDGES
                                ' ReDim Preserve grows the array by one slot while keeping the
                                ' earlier items; the index counts the items stored so far.
                                ReDim Preserve vFirstSectionSelectedItemsEnt(FirstEntIndex)
                                vFirstSectionSelectedItemsEnt(FirstEntIndex) = SelMgr.GetSelectedObject6(K, -1)
                                FirstEntIndex = FirstEntIndex + 1
                                ' Determine start element of the profile
                                If StartElement1_flag = False Then
                                    FirstSectionStartElementEnt = SelMgr.GetSelectedObject6(K, -1)
                                    StartElement1_position = SelMgr.GetSelectionPoint2(K, -1)
                                    StartElement1_flag = True
                                End If
                            ' External and local sketch segments are handled the same way.
                            Case swSelectType_e.swSelSKETCHSEGS, swSelectType_e.swSelEXTSKETCHSEGS
                                ReDim Preserve vFirstSectionSelectedItemsSeg(FirstSegIndex)
                                vFirstSectionSelectedItemsSeg(FirstSegIndex) = SelMgr.GetSelectedObject6(K, -1)
                                FirstSegIndex = FirstSegIndex + 1
                                ' Determine start element of the profile
                                If StartElement1_flag = False Then
                                    FirstSectionStartElementSeg = SelMgr.GetSelectedObject6(K, -1)
                                    StartElement1_position = SelMgr.GetSelectionPoint2(K, -1)
                                    ' The pick point of a sketch segment is converted to part
                                    ' coordinates so it can be compared with the segment ends,
                                    ' which DetermineStartPoint also converts. Edge pick points
                                    ' are used unchanged.
                                    StartElement1_position = GeomToolKit.ConvertToPartCoordinates(iSwApp, StartElement1_position, FirstSectionStartElementSeg)
                                    StartElement1_flag = True
                                End If
                        End Select
                    ' Same steps as for mark 1, filling the second curve set's arrays and start
                    ' element.
                    Case 2
                        Select Case SelMgr.GetSelectedObjectType3(K, -1)
                            Case swSelectType_e.swSelEDGES, swSelectType_e.swSelREFEDGES
                                ReDim Preserve vSecondSectionSelectedItemsEnt(SecondEntIndex)
                                vSecondSectionSelectedItemsEnt(SecondEntIndex) = SelMgr.GetSelectedObject6(K, -1)
                                SecondEntIndex = SecondEntIndex + 1
                                ' Determine start element of the profile
                                If StartElement2_flag = False Then
                                    SecondSectionStartElementEnt = SelMgr.GetSelectedObject6(K, -1)
                                    StartElement2_position = SelMgr.GetSelectionPoint2(K, -1)
                                    StartElement2_flag = True
                                End If
                            Case swSelectType_e.swSelSKETCHSEGS, swSelectType_e.swSelEXTSKETCHSEGS
                                ReDim Preserve vSecondSectionSelectedItemsSeg(SecondSegIndex)
                                vSecondSectionSelectedItemsSeg(SecondSegIndex) = SelMgr.GetSelectedObject6(K, -1)
                                SecondSegIndex = SecondSegIndex + 1
                                ' Determine start element of the profile
                                If StartElement2_flag = False Then
                                    SecondSectionStartElementSeg = SelMgr.GetSelectedObject6(K, -1)
                                    StartElement2_position = SelMgr.GetSelectionPoint2(K, -1)
                                    StartElement2_position = GeomToolKit.ConvertToPartCoordinates(iSwApp, StartElement2_position, SecondSectionStartElementSeg)
                                    StartElement2_flag = True
                                End If
                        End Select
                End Select
            Next K

        End If
        ' Resolves each set's start point from whichever form of start element was recorded, using
        ' the matching pick point.
        FirstSectionStartPoint = DetermineStartPoint(FirstSectionStartElementEnt, FirstSectionStartElementSeg, StartElement1_position)
        SecondSectionStartPoint = DetermineStartPoint(SecondSectionStartElementEnt, SecondSectionStartElementSeg, StartElement2_position)
        ' Clears the picks only after every item and pick point has been read.
        Part.ClearSelection2(True)
        swModeler = iSwApp.GetModeler


    End Sub
    ''' <summary>
    ''' Euclidean distance between two points given as three-element arrays. For example, (0,0,0)
    ''' and (3,4,0) give 5.
    ''' </summary>
    Public Function DistanceBetweenPoints(ByRef FirstPoint As Object, ByRef SecondPoint As Object) As Double
        Return Math.Sqrt((SecondPoint(0) - FirstPoint(0)) ^ 2 + (SecondPoint(1) - FirstPoint(1)) ^ 2 + (SecondPoint(2) - FirstPoint(2)) ^ 2)

    End Function
    ''' <summary>
    ''' Finds the two ends of the start curve in part coordinates, then returns a new three-element
    ''' Double array holding the end nearer to the pick point. If both an entity and a segment are
    ''' given, the segment's ends replace the entity's.
    ''' </summary>
    Public Function DetermineStartPoint(ByRef StartElementEnt As IEntity, ByRef StartElementSeg As SketchSegment, ByRef ElementPickPosition As Object) As Object
        Dim StartVertex As IVertex
        Dim EndVertex As IVertex
        Dim StartVertexPos As Object = Nothing
        Dim EndVertexPos As Object = Nothing
        Dim Delta1 As Double
        Dim Delta2 As Double
        Dim DeltaPoint(2) As Double
        Dim Seg As SketchSegment
        Dim Points As Object = Nothing
        Dim SketchPoint1 As ISketchPoint = Nothing
        Dim SketchPoint2 As ISketchPoint = Nothing
        Dim SketchMathPoint1 As MathPoint = Nothing
        Dim SketchMathPoint2 As MathPoint = Nothing

        If StartElementEnt IsNot Nothing Then
            Dim Edge As IEdge = StartElementEnt
            StartVertex = Edge.GetStartVertex()
            EndVertex = Edge.GetEndVertex()
            ' Without a start vertex, both ends resolve to one point, so the comparison below
            ' returns that point whatever the pick position.
            If StartVertex Is Nothing Then
                ' A closed edge, such as a full circle, has no vertices: both ends are the start
                ' of its curve.
                StartVertexPos = GeomToolKit.EdgeCurveStartPoint(Edge)
                EndVertexPos = StartVertexPos
            Else
                ' Vertex points come straight from the model edge and are used as they are.
                StartVertexPos = StartVertex.GetPoint()
                EndVertexPos = EndVertex.GetPoint()
            End If


        End If
        ' Handle sketch segments
        If StartElementSeg IsNot Nothing Then

            ' Supported types are lines, arcs, ellipses, splines and parabolas. For any other type
            ' the end points stay unset.
            Seg = StartElementSeg
            Select Case Seg.GetType()
                Case swSketchSegments_e.swSketchLINE
                    Dim Line As SketchLine = Seg
                    SketchPoint1 = Line.GetStartPoint2()
                    SketchPoint2 = Line.GetEndPoint2()
                Case swSketchSegments_e.swSketchARC
                    Dim Arc As SketchArc = Seg
                    SketchPoint1 = Arc.GetStartPoint2()
                    SketchPoint2 = Arc.GetEndPoint2()
                Case swSketchSegments_e.swSketchELLIPSE
                    Dim Ellipse As SketchEllipse = Seg
                    SketchPoint1 = Ellipse.GetStartPoint2()
                    SketchPoint2 = Ellipse.GetEndPoint2()
                ' For a spline, the first and last entries of GetPoints2 are taken as its two
                ' ends.
                Case swSketchSegments_e.swSketchSPLINE
                    Dim Spline As SketchSpline = Seg
                    Points = Spline.GetPoints2()
                    SketchPoint1 = Points(LBound(Points))
                    SketchPoint2 = Points(UBound(Points))
                Case swSketchSegments_e.swSketchPARABOLA
                    Dim Parabola As SketchParabola = Seg
                    SketchPoint1 = Parabola.GetStartPoint2()
                    SketchPoint2 = Parabola.GetEndPoint2()
            End Select


            ' Sketch points are converted to part coordinates so they share a frame with the
            ' converted pick point.
            If SketchPoint1 IsNot Nothing Then
                SketchMathPoint1 = GeomToolKit.MathPointInPartCoordinates(iSwApp, SketchPoint1)
            End If
            If SketchPoint2 IsNot Nothing Then
                SketchMathPoint2 = GeomToolKit.MathPointInPartCoordinates(iSwApp, SketchPoint2)
            End If

            If SketchMathPoint1 IsNot Nothing Then
                StartVertexPos = SketchMathPoint1.ArrayData
            End If
            If SketchMathPoint2 IsNot Nothing Then
                EndVertexPos = SketchMathPoint2.ArrayData
            End If
        End If

        ' Worked case: start (0,0,0), end (10,0,0) and pick (7,0,0) give Delta1 = 7 and Delta2 =
        ' 3, so the end vertex is returned.
        Delta1 = DistanceBetweenPoints(StartVertexPos, ElementPickPosition)
        Delta2 = DistanceBetweenPoints(EndVertexPos, ElementPickPosition)
        ' On a tie, the start vertex is kept, because only a strictly larger Delta1 switches to
        ' the end.
        If Delta1 > Delta2 Then 'closest point is the end vertex
            DeltaPoint(0) = EndVertexPos(0)
            DeltaPoint(1) = EndVertexPos(1)
            DeltaPoint(2) = EndVertexPos(2)
        Else
            DeltaPoint(0) = StartVertexPos(0)
            DeltaPoint(1) = StartVertexPos(1)
            DeltaPoint(2) = StartVertexPos(2)

        End If
        ' The coordinates are copied into DeltaPoint, so the caller receives an array separate
        ' from the vertex data.
        Return DeltaPoint
    End Function

End Class
