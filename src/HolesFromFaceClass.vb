' Cuts a round hole along each given sketch line or spline where it meets a chosen face. For each
' segment it puts a point where the segment meets the face in a 3D sketch. It then builds a plane
' normal to the segment at the end farther from that point, and a parallel plane through the
' point. A circle of the given diameter is sketched on the first plane and cut toward the second,
' trying up to four cut variants. The face is held through a persistent reference and resolved
' again before use, and in an assembly the face's component is edited in context until the end.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Public Class HolesFromFaceClass

    ''' <summary>
    ''' Shared helpers: PointsDist gives the distances for choosing a segment end, and the general
    ''' toolkit's IncreasePerformance and RestorePerformance calls bracket the whole run.
    ''' </summary>
    Dim GeomToolkit As New GeometryToolkit
    Dim GeneralToolkit As New SWGeneralToolkit

    ''' <summary>
    ''' PassedDiameter is halved into the circle radius, and EndExtension and StartExtension become
    ''' the cut's offset from the second plane and its start offset; SelectedFace is reassigned, so
    ''' the caller's variable ends up holding the resolved face.
    ''' </summary>
    Public Sub HolesFromFace _
        (ByVal SwApp As SldWorks, _
         ByVal PassedDiameter As Double, _
         ByRef vSelectedSketchSegments As Object, _
         ByRef SelectedFace As IFace2, _
         ByRef StartExtension As Double, _
         ByRef EndExtension As Double)

        Dim Part As ModelDoc2
        Dim SketchMgr As SketchManager
        Dim SelectData As SelectData
        Dim FeatMgr As FeatureManager
        Dim Diameter As Double
        Dim CutFeature As Feature
        Dim SketchSegmentType As Long
        Dim fError, fWarning As Long
        Dim SketchLine As SketchLine = Nothing
        Dim PointStart As SketchPoint = Nothing
        Dim PointEnd As SketchPoint = Nothing
        Dim ReferencePlane As RefPlane
        Dim ReferencePlane2 As RefPlane
        Dim SketchSpline As SketchSpline = Nothing
        Dim PointStart2 As SketchPoint = Nothing
        Dim PointEnd2 As SketchPoint = Nothing
        Dim SketchPositionPoint As SketchPoint = Nothing

        Part = SwApp.ActiveDoc
        Dim SelMgr As SelectionMgr = Part.SelectionManager
        SketchMgr = Part.SketchManager
        SelectData = SelMgr.CreateSelectData
        FeatMgr = Part.FeatureManager
        Diameter = PassedDiameter

        ' Paired with RestorePerformance after the loop, while sketch entities are added with
        ' display turned off.
        GeneralToolkit.IncreasePerformance(Part)
        SketchMgr.DisplayWhenAdded = False

        Part.ClearSelection2(True)

        ' The persistent reference outlives changes to the model and to edit mode, which the face
        ' pointer does not, so the face is resolved from it here and again before it is selected.
        Dim vFace2 = Part.Extension.GetPersistReference3(SelectedFace)
        SelectedFace = Nothing
        SelectedFace = Part.Extension.GetObjectByPersistReference3(vFace2, fError)

        Dim swAssembly As AssemblyDoc = Nothing
        Dim swModel As ModelDoc2 = SwApp.ActiveDoc
        ' In an assembly, selecting the face's component and calling EditPart2 sends the new
        ' sketches and features into that part; EditAssembly after the loop returns to editing the
        ' assembly.
        If swModel.GetType = swDocumentTypes_e.swDocASSEMBLY Then
            swAssembly = swModel
            If CType(CType(SelectedFace, Entity).GetComponent, Component2).Select4(True, SelectData, False) = True Then
                Dim editRes As Long
                editRes = swAssembly.EditPart2(True, True, fWarning)
            End If
        End If

        ' Each segment is handled on its own and the model is rebuilt after each one, so a segment
        ' that yields no cut does not stop the rest.
        For SegmentIndex = 0 To UBound(vSelectedSketchSegments)

            Dim swSketchSegment As SketchSegment

            swSketchSegment = vSelectedSketchSegments(SegmentIndex)
            ' Cleared for each segment, so one that is neither a line nor a spline makes no hole.
            SketchPositionPoint = Nothing

            SketchSegmentType = swSketchSegment.GetType()
            If swSketchSegment.ConstructionGeometry = False Then 'skip existing construction segments

                If SketchSegmentType = swSketchSegments_e.swSketchLINE Then

                    SketchLine = vSelectedSketchSegments(SegmentIndex)

                    PointStart = SketchLine.GetStartPoint2
                    PointEnd = SketchLine.GetEndPoint2
                    SketchPositionPoint = PointStart ' Assing a default value

                End If

                If SketchSegmentType = swSketchSegments_e.swSketchSPLINE Then

                    Dim vPointArray
                    SketchSpline = vSelectedSketchSegments(SegmentIndex)
                    vPointArray = SketchSpline.GetPoints2
                    ' Only the first and last entries of GetPoints2 are used, as the spline's two
                    ' ends.
                    PointStart2 = vPointArray(0)
                    PointEnd2 = vPointArray(UBound(vPointArray))
                    SketchPositionPoint = PointStart2 ' Assing a default value

                End If

                ' Insert3DSketch(True) toggles: this call opens a 3D sketch for the helper point,
                ' and the next call closes it.
                SketchMgr.Insert3DSketch(True)

                Dim NewPoint As SketchPoint
                ' The point is created at the origin and moves only through the relations added
                ' below, which bring it to where the segment meets the face.
                NewPoint = SketchMgr.CreatePoint(0, 0, 0)

                If SketchSegmentType = swSketchSegments_e.swSketchLINE Then
                    SketchLine.Select4(True, SelectData)

                    '-----------------------------------------------------------------------------------------------------------------------------
                    ''This code is required because at this point the selected face's structure changes from the one at the beginning of the macro. That only happens in assembly. Otherwise there is no need.
                    '-----------------------------------------------------------------------------------------------------------------------------

                    SelectedFace = Part.Extension.GetObjectByPersistReference3(vFace2, fError)
                    SelectedFace.Select4(True, SelectData)
                    NewPoint.Select4(True, SelectData)
                    ' An at-intersection relation with the line and the face places the point at
                    ' their crossing.
                    Part.SketchAddConstraints("sgATINTERSECT")
                    Part.ClearSelection2(True)
                End If
                If SketchSegmentType = swSketchSegments_e.swSketchSPLINE Then
                    SketchSpline.Select4(True, SelectData)
                    NewPoint.Select4(True, SelectData)
                    ' For a spline, two coincident relations, one with the spline and one with the
                    ' face, place the point where the spline touches the face.
                    Part.SketchAddConstraints("sgCOINCIDENT")
                    Part.ClearSelection2(True)

                    ' Resolved again, as for a line, because the face pointer changes in an assembly.
                    SelectedFace = Part.Extension.GetObjectByPersistReference3(vFace2, fError)
                    SelectedFace.Select4(True, SelectData)
                    NewPoint.Select4(True, SelectData)
                    Part.SketchAddConstraints("sgCOINCIDENT")
                    Part.ClearSelection2(True)

                End If

                SketchMgr.Insert3DSketch(True)

                If SketchSegmentType = swSketchSegments_e.swSketchLINE Then

                    ' The end that is as close as or closer to the face point is replaced by the
                    ' other end, so the far end is chosen; for example, a start 2 away and an end
                    ' 30 away give 2 <= 30, so the end point is used, and a tie also picks the end
                    ' point.
                    If GeomToolkit.PointsDist(SwApp, PointStart, NewPoint) <= GeomToolkit.PointsDist(SwApp, PointEnd, NewPoint) Then
                        PointStart = PointEnd
                    End If

                    ' Curve plus end point is the selection CreatePlanePerCurveAndPassPoint3 uses
                    ' to make a plane normal to the segment at that end.
                    SketchLine.Select4(True, SelectData)
                    PointStart.Select4(True, SelectData)

                End If

                If SketchSegmentType = swSketchSegments_e.swSketchSPLINE Then

                    ' Same far-end choice as for a line, using the spline's first and last points.
                    If GeomToolkit.PointsDist(SwApp, PointStart2, NewPoint) <= GeomToolkit.PointsDist(SwApp, PointEnd2, NewPoint) Then
                        PointStart2 = PointEnd2
                    End If

                    SketchSpline.Select4(True, SelectData)
                    PointStart2.Select4(True, SelectData)

                End If

                ' Nothing here means the segment was neither a line nor a spline, so no planes and
                ' no cut are made for it.
                If Not SketchPositionPoint Is Nothing Then

                    ReferencePlane = Part.CreatePlanePerCurveAndPassPoint3(False, True)
                    Part.ClearSelection2(True)
                    ReferencePlane.Select4(True, SelectData)
                    NewPoint.Select4(True, SelectData)
                    ' The first plane plus the face point give a second plane through the point,
                    ' parallel to the first, which is the reference surface for the cut's end.
                    ReferencePlane2 = Part.CreatePlaneThruPtParallelToPlane(True)
                    Part.ClearSelection2(True)
                    ReferencePlane.Select4(True, SelectData)
                    ' The circle sketch is opened on the first plane, which sits at the segment's
                    ' far end.
                    SketchMgr.InsertSketch(True)

                    ' The circle is drawn with radius 1 and then resized, so a diameter of 0.01
                    ' gives SetRadius(0.005).
                    CType(SketchMgr.CreateCircleByRadius(0, 0, 0, 1), SketchArc).SetRadius(Diameter / 2)

                    Part.ClearSelection2(True)
                    ' The second plane is selected so that the offset-from-surface end condition
                    ' measures EndExtension from it.
                    ReferencePlane2.Select4(True, SelectData)
                    CutFeature = FeatMgr.FeatureCut3(True, False, True, _
                                                        swEndConditions_e.swEndCondOffsetFromSurface, _
                                                        swEndConditions_e.swEndCondBlind, _
                                                        EndExtension, 0, False, False, False, False, 0, 0, True, _
                                                        False, False, False, False, False, True, False, True, True, _
                                                        swStartConditions_e.swStartOffset, StartExtension, True)
                    ' The four attempts differ only in the third argument and in the flag just
                    ' after the two zero draft angles, tried as True/True, True/False, False/True
                    ' and False/False; the first cut that is created is kept.
                    If CutFeature Is Nothing Then

                        'Try not removing material inside
                        CutFeature = FeatMgr.FeatureCut3(True, False, True, _
                                                            swEndConditions_e.swEndCondOffsetFromSurface, _
                                                            swEndConditions_e.swEndCondBlind, _
                                                            EndExtension, 0, False, False, False, False, 0, 0, False, _
                                                            False, False, False, False, False, True, False, True, True, _
                                                            swStartConditions_e.swStartOffset, StartExtension, True)

                    End If

                    If CutFeature Is Nothing Then
                        'Try reverse direction
                        CutFeature = FeatMgr.FeatureCut3(True, False, False, _
                                                            swEndConditions_e.swEndCondOffsetFromSurface, _
                                                            swEndConditions_e.swEndCondBlind, _
                                                            EndExtension, 0, False, False, False, False, 0, 0, True, _
                                                            False, False, False, False, False, True, False, True, True, _
                                                            swStartConditions_e.swStartOffset, StartExtension, True)

                        If CutFeature Is Nothing Then
                            'Try not removing material inside
                            CutFeature = FeatMgr.FeatureCut3(True, False, False, _
                                                                swEndConditions_e.swEndCondOffsetFromSurface, _
                                                                swEndConditions_e.swEndCondBlind, _
                                                                EndExtension, 0, False, False, False, False, 0, 0, False, _
                                                                False, False, False, False, False, True, False, True, True, _
                                                                swStartConditions_e.swStartOffset, StartExtension, True)

                        End If
                    End If
                    ' When all four attempts return Nothing, the circle sketch is still open, and
                    ' this toggle closes it.
                    If CutFeature Is Nothing Then
                        SketchMgr.InsertSketch(True)
                    End If
                    Part.ClearSelection2(True)
                    ReferencePlane.Select4(True, SelectData)
                    ReferencePlane2.Select4(True, SelectData)
                    ' Both reference planes are hidden, not deleted, after each attempt.
                    Part.BlankRefGeom()
                    Part.ClearSelection2(True)

                End If

            End If
            ' Runs for every segment, including skipped construction segments.
            Part.EditRebuild3()
        Next

        Part.ClearSelection2(True)
        ' swAssembly is assigned only under this same test, so EditAssembly is never reached with
        ' it unset.
        If swModel.GetType = swDocumentTypes_e.swDocASSEMBLY Then
            swAssembly.EditAssembly()
        End If
        GeneralToolkit.RestorePerformance(Part)

    End Sub

End Class
