' Stand-in for SolidWorks: reference planes made from picks, sketches opened on a selected plane,
' the sketch relations the hole commands add, extruded cuts and persistent references. Everything
' is computed from the picks in the selection list, in model coordinates (metres).
Imports SolidWorks.Interop.swconst

Namespace SolidWorks.Interop.sldworks

    ''' <summary>Geometry of picks for the stand-in: points, curves as polylines, planes.</summary>
    Friend Module PickGeometry
        ''' <summary>The model position of a sketch point or vertex, else Nothing.</summary>
        Public Function PointOf(Obj As Object) As Double()
            If TypeOf Obj Is ISketchPoint Then Return CType(Obj, ISketchPoint).ModelPoint
            If TypeOf Obj Is IVertex Then Return CType(Obj, IVertex).Point
            Return Nothing
        End Function

        ''' <summary>A sketch line or spline, or a straight edge, as model points along it; else Nothing.</summary>
        Public Function PolylineOf(Obj As Object) As List(Of Double())
            If TypeOf Obj Is ISketchLine Then
                Dim L As ISketchLine = CType(Obj, ISketchLine)
                Return New List(Of Double()) From {L.StartPoint.ModelPoint, L.EndPoint.ModelPoint}
            End If
            If TypeOf Obj Is ISketchSpline Then
                Return CType(Obj, ISketchSpline).SplinePoints.ConvertAll(Function(p) p.ModelPoint)
            End If
            If TypeOf Obj Is IEdge AndAlso CType(Obj, IEdge).Curve.IsLine() Then
                Dim C As Curve = CType(Obj, IEdge).Curve
                Return New List(Of Double()) From {C.PointAt(C.StartParam), C.PointAt(C.EndParam)}
            End If
            Return Nothing
        End Function

        ''' <summary>A reference plane or planar face: a point on it and its normal.</summary>
        Public Function PlaneOf(Obj As Object, ByRef Origin As Double(), ByRef Normal As Double()) As Boolean
            If TypeOf Obj Is IRefPlane Then
                Origin = CType(Obj, IRefPlane).Origin
                Normal = CType(Obj, IRefPlane).Normal
                Return True
            End If
            If TypeOf Obj Is IFace2 AndAlso CType(Obj, IFace2).Surface.IsPlane() Then
                Origin = CType(Obj, IFace2).Surface.Origin
                Normal = CType(Obj, IFace2).Surface.Normal
                Return True
            End If
            Return False
        End Function

        ''' <summary>The point of the polyline closest to P, and the polyline's direction there.</summary>
        Public Function ClosestOnPolyline(Poly As List(Of Double()), P As Double(), ByRef Tangent As Double()) As Double()
            Dim Best As Double() = Nothing
            For i As Integer = 0 To Poly.Count - 2
                Dim D As Double() = Subtract(Poly(i + 1), Poly(i))
                Dim T As Double = Math.Max(0, Math.Min(1, Dot(Subtract(P, Poly(i)), D) / Dot(D, D)))
                Dim C As Double() = Add(Poly(i), Scale(D, T))
                If Best Is Nothing OrElse Length(Subtract(P, C)) < Length(Subtract(P, Best)) - 0.000000000001 Then
                    Best = C
                    Tangent = Unit(D)
                End If
            Next
            Return Best
        End Function

        ''' <summary>Where the line through A and B meets the plane, or Nothing when parallel.</summary>
        Public Function LinePlane(A As Double(), B As Double(), Origin As Double(), Normal As Double(), ByRef T As Double) As Double()
            Dim Den As Double = Dot(Subtract(B, A), Normal)
            If Math.Abs(Den) < 0.000000000001 Then Return Nothing
            T = Dot(Subtract(Origin, A), Normal) / Den
            Return Add(A, Scale(Subtract(B, A), T))
        End Function

        ''' <summary>
        ''' Where the line through A and B meets a cylindrical surface: of two such points the one
        ''' nearer the segment A-B. Nothing when the line misses it.
        ''' </summary>
        Public Function LineCylinder(A As Double(), B As Double(), Cylinder As Surface, ByRef T As Double) As Double()
            ' Across the axis the line runs W + t D, which must be Radius from the axis.
            Dim Axis As Double() = Unit(Cylinder.Normal)
            Dim D As Double() = Subtract(B, A), W As Double() = Subtract(A, Cylinder.Origin)
            D = Subtract(D, Scale(Axis, Dot(D, Axis)))
            W = Subtract(W, Scale(Axis, Dot(W, Axis)))
            Dim Qa As Double = Dot(D, D), Qb As Double = 2 * Dot(W, D), Qc As Double = Dot(W, W) - Cylinder.Radius ^ 2
            Dim Disc As Double = Qb * Qb - 4 * Qa * Qc
            If Qa < 0.000000000001 OrElse Disc < 0 Then Return Nothing
            Dim T1 As Double = (-Qb - Math.Sqrt(Disc)) / (2 * Qa), T2 As Double = (-Qb + Math.Sqrt(Disc)) / (2 * Qa)
            Dim Outside As Func(Of Double, Double) = Function(x) Math.Max(0, Math.Max(-x, x - 1))
            T = If(Outside(T2) < Outside(T1), T2, T1)
            Return Add(A, Scale(Subtract(B, A), T))
        End Function

        ''' <summary>
        ''' Plane to model transform: z along the normal, x along the model x axis laid onto the plane
        ''' (the model y axis when the normal is near x), origin at Origin.
        ''' </summary>
        Public Function PlaneTransform(Origin As Double(), Normal As Double()) As MathTransform
            Dim Z As Double() = Unit(Normal)
            Dim Axis As Double() = If(Math.Abs(Z(0)) < 0.9, New Double() {1, 0, 0}, New Double() {0, 1, 0})
            Dim X As Double() = Unit(Subtract(Axis, Scale(Z, Dot(Axis, Z))))
            Dim Y As Double() = Cross(Z, X)
            Return New MathTransform(New Double() {X(0), X(1), X(2), Y(0), Y(1), Y(2), Z(0), Z(1), Z(2), Origin(0), Origin(1), Origin(2), 1, 0, 0, 0})
        End Function

        ''' <summary>Moves a sketch point to a model position.</summary>
        Public Sub MovePoint(Pt As ISketchPoint, P As Double())
            Dim Local As Double() = Pt.Sketch.Transform.Inverse().Apply(P, True)
            Pt.X = Local(0) : Pt.Y = Local(1) : Pt.Z = Local(2)
        End Sub
    End Module

    Partial Public Class ISketchPoint
        ''' <summary>The segment the point was made coincident with, if any.</summary>
        Public OnCurve As SketchSegment
    End Class

    Partial Public Class ISketch
        ''' <summary>Draws a spline through points given in sketch coordinates (host).</summary>
        Public Function AddSpline(Points As Double()()) As SketchSpline
            Dim S As New SketchSpline
            For Each P As Double() In Points
                S.SplinePoints.Add(NewPoint(P))
            Next
            Return CType(AddSegment(S), SketchSpline)
        End Function
    End Class

    Partial Public Class ISketchManager
        ''' <summary>Closes the open sketch, or opens a new one on the selected plane or planar face.</summary>
        Public Sub InsertSketch(UpdateEditRebuild As Boolean)
            If ActiveSketch IsNot Nothing Then
                ToggleSketch(False, Nothing)
                Exit Sub
            End If
            Dim Origin As Double() = Nothing, Normal As Double() = Nothing
            For Each Item As SelectedItem In Doc.SelectionManager.Items
                If PlaneOf(Item.Obj, Origin, Normal) Then
                    Doc.ClearSelection2(True)
                    ToggleSketch(False, PlaneTransform(Origin, Normal))
                    Exit Sub
                End If
            Next
            Throw New InvalidOperationException("InsertSketch: no plane or planar face is selected")
        End Sub
    End Class

    Partial Public Class IModelDoc2
        Private private_PlaneCount As Integer

        Private Function NewRefPlane(Origin As Double(), Normal As Double()) As RefPlane
            private_PlaneCount += 1
            Return CType(AddFeature(New RefPlane With {.Name = "Plane" & private_PlaneCount, .TypeName = "RefPlane", .Origin = Origin, .Normal = Unit(Normal)}), RefPlane)
        End Function

        ''' <summary>The first selected object that Test accepts.</summary>
        Private Function FirstSelected(Test As Func(Of Object, Boolean)) As Object
            Dim Item As SelectedItem = SelectionManager.Items.Find(Function(i) Test(i.Obj))
            Return If(Item Is Nothing, Nothing, Item.Obj)
        End Function

        ''' <summary>
        ''' A plane tangent to the selected face at the selected point's projection on it (through the
        ''' point itself when ProjOpt is False); its normal is the face's outward normal there, reversed
        ''' with ReverseDir. Only the tangent plane is made (NormalPlane False).
        ''' </summary>
        Public Function CreatePlaneAtSurface3(InterIndex As Short, ProjOpt As Boolean, ReverseDir As Boolean, NormalPlane As Boolean, Angle As Double, AutoSize As Boolean) As Object
            If NormalPlane Then Throw New NotSupportedException("CreatePlaneAtSurface3 with NormalPlane")
            Dim Pt As Object = FirstSelected(Function(o) PointOf(o) IsNot Nothing)
            Dim Face As Face2 = CType(FirstSelected(Function(o) TypeOf o Is Face2), Face2)
            If Pt Is Nothing OrElse Face Is Nothing Then Return Nothing
            Dim P As Double() = PointOf(Pt)
            Dim C As Double() = MathUtility.ToDoubles(Face.GetClosestPointOn(P(0), P(1), P(2)))
            Dim Eval As Double() = MathUtility.ToDoubles(Face.Surface.EvaluateAtPoint(C(0), C(1), C(2)))
            Dim N As Double() = {Eval(0), Eval(1), Eval(2)}
            If ReverseDir Then N = Scale(N, -1)
            Return NewRefPlane(If(ProjOpt, C, P), N)
        End Function

        ''' <summary>
        ''' A plane normal to the selected curve where it comes closest to the selected point: its normal
        ''' points back along the curve there (end to start), so that a cut's first direction runs along
        ''' the curve; its origin is the point (or the curve point with OrigAtCurve).
        ''' </summary>
        Public Function CreatePlanePerCurveAndPassPoint3(OrigAtCurve As Boolean, AutoSize As Boolean) As Object
            Dim CurveObj As Object = FirstSelected(Function(o) PolylineOf(o) IsNot Nothing)
            Dim Pt As Object = FirstSelected(Function(o) PointOf(o) IsNot Nothing)
            If CurveObj Is Nothing OrElse Pt Is Nothing Then Return Nothing
            Dim P As Double() = PointOf(Pt)
            Dim Tangent As Double() = Nothing
            Dim C As Double() = ClosestOnPolyline(PolylineOf(CurveObj), P, Tangent)
            Return NewRefPlane(If(OrigAtCurve, C, P), Scale(Tangent, -1))
        End Function

        ''' <summary>A plane through the selected point, parallel to the selected plane or planar face.</summary>
        Public Function CreatePlaneThruPtParallelToPlane(AutoSize As Boolean) As Object
            Dim Origin As Double() = Nothing, Normal As Double() = Nothing
            Dim PlaneObj As Object = FirstSelected(Function(o) PlaneOf(o, Origin, Normal))
            Dim Pt As Object = FirstSelected(Function(o) PointOf(o) IsNot Nothing)
            If PlaneObj Is Nothing OrElse Pt Is Nothing Then Return Nothing
            PlaneOf(PlaneObj, Origin, Normal)
            Return NewRefPlane(PointOf(Pt), Normal)
        End Function

        ''' <summary>Hides the selected reference planes.</summary>
        Public Sub BlankRefGeom()
            For Each Item As SelectedItem In SelectionManager.Items
                If TypeOf Item.Obj Is IRefPlane Then CType(Item.Obj, IRefPlane).Visible = False
            Next
        End Sub

        ''' <summary>
        ''' Adds a relation between the selected sketch point and the other picks, and moves the point to
        ''' satisfy it. "sgATINTERSECT" (a line and a face or plane): where the line, extended, meets the
        ''' face's surface (a plane or a cylinder). "sgCOINCIDENT" with a curve: onto the curve; with a
        ''' face: where the point's curve meets its surface, or, on no curve, onto the plane.
        ''' </summary>
        Public Sub SketchAddConstraints(IdStr As String)
            Dim Pt As ISketchPoint = CType(FirstSelected(Function(o) TypeOf o Is ISketchPoint), ISketchPoint)
            If Pt Is Nothing Then Exit Sub
            Dim CurveObj As Object = FirstSelected(Function(o) o IsNot Pt AndAlso PolylineOf(o) IsNot Nothing)
            Dim Origin As Double() = Nothing, Normal As Double() = Nothing
            Dim PlaneObj As Object = FirstSelected(Function(o) PlaneOf(o, Origin, Normal))
            If PlaneObj IsNot Nothing Then PlaneOf(PlaneObj, Origin, Normal)
            Dim CylinderFace As IFace2 = CType(FirstSelected(Function(o) TypeOf o Is IFace2 AndAlso CType(o, IFace2).Surface.IsCylinderSurface), IFace2)
            Dim T As Double
            ' Where the line through A and B meets the plane, or else the cylinder face.
            Dim Meet As Func(Of Double(), Double(), Double()) = Function(A, B) If(PlaneObj IsNot Nothing, LinePlane(A, B, Origin, Normal, T), LineCylinder(A, B, CylinderFace.Surface, T))
            Select Case IdStr
                Case "sgATINTERSECT"
                    If CurveObj Is Nothing OrElse (PlaneObj Is Nothing AndAlso CylinderFace Is Nothing) Then Exit Sub
                    Dim Poly As List(Of Double()) = PolylineOf(CurveObj)
                    Dim X As Double() = Meet(Poly(0), Poly(Poly.Count - 1))
                    If X IsNot Nothing Then MovePoint(Pt, X)
                Case "sgCOINCIDENT"
                    If CurveObj IsNot Nothing Then
                        Dim Tangent As Double() = Nothing
                        Pt.OnCurve = CType(CurveObj, SketchSegment)
                        MovePoint(Pt, ClosestOnPolyline(PolylineOf(CurveObj), Pt.ModelPoint, Tangent))
                    ElseIf PlaneObj IsNot Nothing OrElse CylinderFace IsNot Nothing Then
                        If Pt.OnCurve IsNot Nothing Then
                            Dim Poly As List(Of Double()) = PolylineOf(Pt.OnCurve)
                            For i As Integer = 0 To Poly.Count - 2
                                Dim X As Double() = Meet(Poly(i), Poly(i + 1))
                                If X IsNot Nothing AndAlso T >= 0 AndAlso T <= 1 Then
                                    MovePoint(Pt, X)
                                    Exit Sub
                                End If
                            Next
                        ElseIf PlaneObj IsNot Nothing Then
                            Dim P As Double() = Pt.ModelPoint
                            MovePoint(Pt, Subtract(P, Scale(Normal, Dot(Subtract(P, Origin), Normal))))
                        End If
                    End If
                Case Else
                    Throw New NotSupportedException("SketchAddConstraints " & IdStr)
            End Select
        End Sub
    End Class

    ''' <summary>
    ''' An extruded cut as FeatureCut and FeatureCut3 record it: the profile sketch, the conditions and
    ''' depths as given, and the extent they give along the cut's direction.
    ''' </summary>
    Public Class CutFeature
        Inherits Feature
        Public Profile As Sketch
        Public SingleEnded As Boolean
        Public FlipSideToCut As Boolean
        Public ReverseDirection As Boolean
        Public EndCondition1 As Integer
        Public EndCondition2 As Integer
        Public Depth1 As Double
        Public Depth2 As Double
        Public OffsetReverse1 As Boolean
        ''' <summary>The plane or face an "offset from surface" end is measured from.</summary>
        Public EndSurface As Object
        Public StartCondition As Integer
        Public StartOffset As Double
        Public FlipStartOffset As Boolean
        ''' <summary>Unit direction 1, in model coordinates: against the sketch normal, or along it when reversed.</summary>
        Public Direction As Double()
        ''' <summary>
        ''' Where the cut starts and ends along Direction, measured from the sketch plane (infinite for
        ''' through all).
        ''' </summary>
        Public FromDistance As Double
        Public ToDistance As Double

        ''' <summary>The centres of the profile's circles, in model coordinates.</summary>
        Public Function Centers() As List(Of Double())
            Return Circles().ConvertAll(Function(a) a.CenterPoint.ModelPoint)
        End Function

        ''' <summary>The diameters of the profile's circles.</summary>
        Public Function Diameters() As List(Of Double)
            Return Circles().ConvertAll(Function(a) 2 * a.Radius)
        End Function

        Private Function Circles() As List(Of SketchArc)
            Dim Result As New List(Of SketchArc)
            For Each S As SketchSegment In Profile.Segments
                If TypeOf S Is SketchArc AndAlso Not S.ConstructionGeometry Then Result.Add(CType(S, SketchArc))
            Next
            Return Result
        End Function
    End Class

    Partial Public Class IFeatureManager
        Private private_CutCount As Integer

        Public Function FeatureCut(Sd As Boolean, Flip As Boolean, Dir As Boolean, T1 As Integer, T2 As Integer, D1 As Double, D2 As Double, Dchk1 As Boolean, Dchk2 As Boolean, Ddir1 As Boolean, Ddir2 As Boolean, Dang1 As Double, Dang2 As Double, OffsetReverse1 As Boolean, OffsetReverse2 As Boolean, TranslateSurface1 As Boolean, TranslateSurface2 As Boolean, NormalCut As Boolean, UseFeatScope As Boolean, UseAutoSelect As Boolean) As Feature
            Return MakeCut(Sd, Flip, Dir, T1, T2, D1, D2, OffsetReverse1, swStartConditions_e.swStartSketchPlane, 0, False)
        End Function

        Public Function FeatureCut3(Sd As Boolean, Flip As Boolean, Dir As Boolean, T1 As Integer, T2 As Integer, D1 As Double, D2 As Double, Dchk1 As Boolean, Dchk2 As Boolean, Ddir1 As Boolean, Ddir2 As Boolean, Dang1 As Double, Dang2 As Double, OffsetReverse1 As Boolean, OffsetReverse2 As Boolean, TranslateSurface1 As Boolean, TranslateSurface2 As Boolean, NormalCut As Boolean, UseFeatScope As Boolean, UseAutoSelect As Boolean, AssemblyFeatureScope As Boolean, AutoSelectComponents As Boolean, PropagateFeatureToParts As Boolean, T0 As Integer, StartOffset As Double, FlipStartOffset As Boolean) As Feature
            Return MakeCut(Sd, Flip, Dir, T1, T2, D1, D2, OffsetReverse1, T0, StartOffset, FlipStartOffset)
        End Function

        ''' <summary>
        ''' Cuts with the open sketch (else the selected one). It fails (Nothing, the sketch left open)
        ''' when there is no profile, a blind depth is not positive, an "offset from surface" end lies
        ''' behind the start, or no axis of the profile, over the cut's extent, passes through a solid
        ''' body of the part. Direction 1 is against the sketch normal (along it when Dir); a start
        ''' offset moves the start along direction 1 (back with FlipStartOffset); direction 2 (Sd False)
        ''' runs back from the sketch plane. The axes tried are the circles' centres, or the profile's
        ''' centre when it has no circle.
        ''' </summary>
        Private Function MakeCut(Sd As Boolean, Flip As Boolean, Dir As Boolean, T1 As Integer, T2 As Integer, D1 As Double, D2 As Double, OffsetReverse1 As Boolean, T0 As Integer, StartOffset As Double, FlipStartOffset As Boolean) As Feature
            Dim Open As Sketch = CType(Doc.SketchManager.ActiveSketch, Sketch)
            Dim Profile As Sketch = Open
            If Profile Is Nothing Then Profile = CType(Doc.SelectionManager.Items.Find(Function(i) TypeOf i.Obj Is Sketch)?.Obj, Sketch)
            If Profile Is Nothing OrElse Profile.Segments.Count = 0 Then Return Nothing

            Dim Origin As Double() = Profile.ToModel(New Double() {0, 0, 0})
            Dim D As Double() = Scale(Unit(Profile.Transform.Apply(New Double() {0, 0, 1}, False)), If(Dir, 1, -1))
            Dim Start As Double = 0
            If T0 = swStartConditions_e.swStartOffset Then Start = If(FlipStartOffset, -StartOffset, StartOffset)

            Dim Finish As Double
            Dim Surface As Object = Nothing
            Select Case T1
                Case swEndConditions_e.swEndCondBlind
                    If D1 <= 0 Then Return Nothing
                    Finish = Start + D1
                Case swEndConditions_e.swEndCondThroughAll
                    Finish = Double.PositiveInfinity
                Case swEndConditions_e.swEndCondOffsetFromSurface
                    Dim SOrigin As Double() = Nothing, SNormal As Double() = Nothing
                    Surface = Doc.SelectionManager.Items.Find(Function(i) i.Obj IsNot Profile AndAlso PlaneOf(i.Obj, SOrigin, SNormal))?.Obj
                    If Surface Is Nothing Then Return Nothing
                    PlaneOf(Surface, SOrigin, SNormal)
                    Dim T As Double
                    If LinePlane(Origin, Add(Origin, D), SOrigin, SNormal, T) Is Nothing OrElse T <= Start Then Return Nothing
                    Finish = T + If(OffsetReverse1, D1, -D1)
                    If Finish <= Start Then Return Nothing
                Case Else
                    Throw New NotSupportedException("Cut end condition " & T1)
            End Select
            If Not Sd Then
                Select Case T2
                    Case swEndConditions_e.swEndCondBlind : Start = -D2
                    Case swEndConditions_e.swEndCondThroughAll : Start = Double.NegativeInfinity
                    Case Else : Throw New NotSupportedException("Cut end condition " & T2)
                End Select
            End If

            Dim Cut As New CutFeature With {.Profile = Profile, .SingleEnded = Sd, .FlipSideToCut = Flip, .ReverseDirection = Dir,
                .EndCondition1 = T1, .EndCondition2 = T2, .Depth1 = D1, .Depth2 = D2, .OffsetReverse1 = OffsetReverse1, .EndSurface = Surface,
                .StartCondition = T0, .StartOffset = StartOffset, .FlipStartOffset = FlipStartOffset, .Direction = D, .FromDistance = Start, .ToDistance = Finish}
            Dim Axes As List(Of Double()) = Cut.Centers()
            If Axes.Count = 0 Then Axes.Add(Scale(Profile.Points.Aggregate(New Double() {0, 0, 0}, Function(Sum, P) Add(Sum, P.ModelPoint)), 1.0 / Profile.Points.Count))
            If Not Axes.Exists(Function(C) RemovesMaterial(C, D, Start, Finish)) Then Return Nothing

            If Open IsNot Nothing Then Doc.SketchManager.ToggleSketch(False, Nothing)
            private_CutCount += 1
            Cut.Name = "Cut-Extrude" & private_CutCount
            Cut.TypeName = "Cut"
            Doc.Features.Remove(Profile)
            Doc.AddFeature(Cut)
            Cut.SubFeatures.Add(Profile)
            Profile.Owner = Cut
            Doc.ClearSelection2(True)
            Return Cut
        End Function

        ''' <summary>
        ''' Whether the axis C + t*D, From &lt;= t &lt;= To, passes through a solid body of the part. Bodies
        ''' bounded by planes are taken as convex; a body with other faces always counts.
        ''' </summary>
        Private Function RemovesMaterial(C As Double(), D As Double(), FromT As Double, ToT As Double) As Boolean
            If Not TypeOf Doc Is IPartDoc Then Return True
            For Each B As Body2 In CType(Doc, IPartDoc).Bodies
                If B.BodyType <> swBodyType_e.swSolidBody Then Continue For
                Dim Lo As Double = FromT, Hi As Double = ToT, Inside As Boolean = True
                For Each F As Face2 In B.Faces
                    If Not F.Surface.IsPlane() Then Return True
                    Dim Num As Double = Dot(Subtract(F.Surface.Origin, C), F.Surface.Normal)
                    Dim Den As Double = Dot(D, F.Surface.Normal)
                    If Math.Abs(Den) < 0.000000000001 Then
                        If Num < 0 Then Inside = False
                    ElseIf Den > 0 Then
                        Hi = Math.Min(Hi, Num / Den)
                    Else
                        Lo = Math.Max(Lo, Num / Den)
                    End If
                Next
                If Inside AndAlso Hi - Lo > 0.000000001 Then Return True
            Next
            Return False
        End Function
    End Class

    Partial Public Class IModelDocExtension
        Private ReadOnly private_Persisted As New List(Of Object)

        ''' <summary>A persistent reference (bytes) to an entity of the document.</summary>
        Public Function GetPersistReference3(Dispatch As Object) As Object
            If Not private_Persisted.Contains(Dispatch) Then private_Persisted.Add(Dispatch)
            Return BitConverter.GetBytes(private_Persisted.IndexOf(Dispatch))
        End Function

        Public Function GetObjectByPersistReference3(PersistId As Object, ByRef ErrorCode As Integer) As Object
            Dim Index As Integer = BitConverter.ToInt32(CType(PersistId, Byte()), 0)
            If Index < 0 OrElse Index >= private_Persisted.Count Then
                ErrorCode = 1
                Return Nothing
            End If
            ErrorCode = 0
            Return private_Persisted(Index)
        End Function
    End Class

End Namespace
