' Stand-in for SolidWorks: curves, iso lines and sections. Equation and point splines, converting edges
' into a sketch, a ruled loft between two sections and its iso curves, reference planes from a base and
' a point or an offset, sketches on planes and their intersection with bodies, and measuring a point
' against a plane.
Imports System.Linq
Imports SolidWorks.Interop.swconst

Namespace SolidWorks.Interop.sldworks

#Region "Curves"
    Partial Public Class ICurve
        ''' <summary>A B-curve: the model point at a parameter between StartParam and EndParam.</summary>
        Public Spline As Func(Of Double, Double())

        Public Shared Function MakeSpline(Shape As Func(Of Double, Double()), Optional StartParam As Double = 0, Optional EndParam As Double = 1) As Curve
            Return New Curve With {.Spline = Shape, .StartParam = StartParam, .EndParam = EndParam}
        End Function

        ''' <summary>Length of the B-curve as a polyline of 1000 pieces (exact for a straight one).</summary>
        Private Function SplineLength(T0 As Double, T1 As Double) As Double
            Dim Sum As Double = 0
            Dim Prev As Double() = Spline(T0)
            For k As Integer = 1 To 1000
                Dim P As Double() = Spline(T0 + (T1 - T0) * k / 1000)
                Sum += Length(Subtract(P, Prev))
                Prev = P
            Next
            Return Sum
        End Function

        Private Function SplineTangent(T As Double) As Double()
            Dim H As Double = (EndParam - StartParam) * 0.000001
            Dim A As Double = Math.Max(StartParam, T - H), B As Double = Math.Min(EndParam, T + H)
            Return Unit(Subtract(Spline(B), Spline(A)))
        End Function
    End Class

    ''' <summary>
    ''' A curve given as a function of s in [0, 1], in model coordinates: one section of a loft, its
    ''' segments chained in the order given and run through by arc length.
    ''' </summary>
    Public Class SectionChain
        Private ReadOnly Pieces As New List(Of Func(Of Double, Double()))
        Private ReadOnly Lengths As New List(Of Double)
        Public Reversed As Boolean

        ''' <summary>Adds a piece (a function of t in [0, 1]), turned so that it starts where the chain ends.</summary>
        Public Sub AddPiece(Piece As Func(Of Double, Double()), PieceLength As Double)
            If Pieces.Count = 1 Then
                ' The first piece is turned to run towards the second.
                Dim First As Func(Of Double, Double()) = Pieces(0)
                If Nearest(Piece, First(0)) < Nearest(Piece, First(1)) Then Pieces(0) = Function(t) First(1 - t)
            End If
            If Pieces.Count > 0 Then
                Dim Joint As Double() = Pieces(Pieces.Count - 1)(1)
                If Length(Subtract(Piece(1), Joint)) < Length(Subtract(Piece(0), Joint)) Then
                    Dim Orig As Func(Of Double, Double()) = Piece
                    Piece = Function(t) Orig(1 - t)
                End If
            End If
            Pieces.Add(Piece)
            Lengths.Add(PieceLength)
        End Sub

        ''' <summary>Distance from P to the nearer end of a piece.</summary>
        Private Shared Function Nearest(Piece As Func(Of Double, Double()), P As Double()) As Double
            Return Math.Min(Length(Subtract(Piece(0), P)), Length(Subtract(Piece(1), P)))
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Pieces.Count
            End Get
        End Property

        Public Function PointAt(S As Double) As Double()
            If Reversed Then S = 1 - S
            Dim Total As Double = Lengths.Sum()
            Dim Along As Double = S * Total
            For i As Integer = 0 To Pieces.Count - 1
                If Along <= Lengths(i) OrElse i = Pieces.Count - 1 Then Return Pieces(i)(Math.Min(1, Math.Max(0, Along / Lengths(i))))
                Along -= Lengths(i)
            Next
            Return Nothing
        End Function

        ''' <summary>The chain of a sketch's segments (lines and arcs).</summary>
        Public Shared Function OfSketch(S As Sketch) As SectionChain
            Dim Chain As New SectionChain
            For Each Seg As SketchSegment In S.Segments
                If TypeOf Seg Is SketchLine Then
                    Dim L As SketchLine = CType(Seg, SketchLine)
                    Dim P0 As Double() = L.StartPoint.ModelPoint, P1 As Double() = L.EndPoint.ModelPoint
                    Chain.AddPiece(Function(t) Add(P0, Scale(Subtract(P1, P0), t)), Length(Subtract(P1, P0)))
                ElseIf TypeOf Seg Is SketchArc Then
                    Dim A As SketchArc = CType(Seg, SketchArc)
                    Chain.AddPiece(AddressOf A.ArcPoint, A.Radius * A.Sweep)
                ElseIf TypeOf Seg Is SketchSpline Then
                    Dim C As Curve = CType(Seg, SketchSpline).IGetCurve()
                    Chain.AddPiece(Function(t) C.PointAt(C.StartParam + (C.EndParam - C.StartParam) * t), C.GetLength3(C.StartParam, C.EndParam))
                End If
            Next
            Return Chain
        End Function
    End Class

    ''' <summary>The ruled surface between two sections: straight lines between points at equal parameter.</summary>
    Public Class RuledShape
        Public First As SectionChain
        Public Second As SectionChain

        ''' <summary>U runs along the sections, V from the first (0) to the second (1).</summary>
        Public Function PointAt(U As Double, V As Double) As Double()
            Return Add(Scale(First.PointAt(U), 1 - V), Scale(Second.PointAt(U), V))
        End Function

        ''' <summary>The parameters (U, V) of the surface point nearest P.</summary>
        Public Function Parameters(P As Double()) As Double()
            Dim BestU As Double = 0, BestD As Double = Double.MaxValue
            For k As Integer = 0 To 400
                Dim D As Double = DistanceOnRuling(P, k / 400, Nothing)
                If D < BestD Then BestD = D : BestU = k / 400
            Next
            ' Golden-section search around the best sample.
            Dim A As Double = Math.Max(0, BestU - 1 / 400), B As Double = Math.Min(1, BestU + 1 / 400)
            Dim G As Double = (Math.Sqrt(5) - 1) / 2
            For k As Integer = 1 To 120
                Dim C As Double = B - G * (B - A), E As Double = A + G * (B - A)
                If DistanceOnRuling(P, C, Nothing) < DistanceOnRuling(P, E, Nothing) Then B = E Else A = C
            Next
            Dim U As Double = (A + B) / 2, V As Double
            DistanceOnRuling(P, U, V)
            Return New Double() {U, V}
        End Function

        Private Function DistanceOnRuling(P As Double(), U As Double, ByRef V As Double) As Double
            Dim A As Double() = First.PointAt(U), B As Double() = Second.PointAt(U)
            Dim AB As Double() = Subtract(B, A)
            V = Math.Max(0, Math.Min(1, Dot(Subtract(P, A), AB) / Dot(AB, AB)))
            Return Length(Subtract(P, Add(A, Scale(AB, V))))
        End Function

        Public Function ClosestPoint(P As Double()) As Double()
            Dim UV As Double() = Parameters(P)
            Return PointAt(UV(0), UV(1))
        End Function

        ''' <summary>Unit normal (3) at the surface point nearest P, then P (3), like Surface.EvaluateAtPoint.</summary>
        Public Function EvaluateAt(P As Double()) As Double()
            Dim UV As Double() = Parameters(P)
            Dim U0 As Double = Math.Max(0, UV(0) - 0.000001), U1 As Double = Math.Min(1, UV(0) + 0.000001)
            Dim dU As Double() = Subtract(PointAt(U1, UV(1)), PointAt(U0, UV(1)))
            Dim dV As Double() = Subtract(Second.PointAt(UV(0)), First.PointAt(UV(0)))
            Dim N As Double() = Unit(Cross(dU, dV))
            Return New Double() {N(0), N(1), N(2), P(0), P(1), P(2)}
        End Function
    End Class

    Partial Public Class ISurface
        ''' <summary>Set for the ruled surface of a loft.</summary>
        Public Ruled As RuledShape
    End Class
#End Region

#Region "Sketch entities"
    Partial Public Class ISketch
        ''' <summary>The plane or face the sketch was opened on (InsertSketch2).</summary>
        Public PlaneEntity As Object
        ''' <summary>The bodies that Sketch3DIntersections cut with this sketch's plane.</summary>
        Public ReadOnly IntersectedBodies As New List(Of Body2)
    End Class

    Partial Public Class ISketchArc
        ''' <summary>Model axis about which the arc runs counter-clockwise from start to end; Nothing: the sketch's Z.</summary>
        Public Axis As Double()

        Friend ReadOnly Property ModelAxis As Double()
            Get
                Return Unit(If(Axis, Sketch.Transform.Apply(New Double() {0, 0, 1}, False)))
            End Get
        End Property

        ''' <summary>Angle swept from start to end (2 pi for a full circle).</summary>
        Public ReadOnly Property Sweep As Double
            Get
                Dim C As Double() = CenterPoint.ModelPoint
                Dim A As Double() = Subtract(StartPoint.ModelPoint, C), B As Double() = Subtract(EndPoint.ModelPoint, C)
                Dim Angle As Double = Math.Atan2(Dot(Cross(A, B), ModelAxis), Dot(A, B))
                If Angle <= 0.000000001 Then Angle += 2 * Math.PI
                Return Angle
            End Get
        End Property

        ''' <summary>The arc point at t in [0, 1], start to end.</summary>
        Public Function ArcPoint(T As Double) As Double()
            Dim C As Double() = CenterPoint.ModelPoint
            Dim X As Double() = Unit(Subtract(StartPoint.ModelPoint, C))
            Dim Y As Double() = Cross(ModelAxis, X)
            Dim Angle As Double = Sweep * T
            Return Add(C, Add(Scale(X, Radius * Math.Cos(Angle)), Scale(Y, Radius * Math.Sin(Angle))))
        End Function
    End Class

    Partial Public Class ISketchSpline
        ''' <summary>The curve in model coordinates (iso curves); Nothing for an equation spline.</summary>
        Public Curve As Curve
        ''' <summary>The points the spline runs through, in order.</summary>
        Public ReadOnly SplinePoints As New List(Of SketchPoint)
        ''' <summary>Equation spline: x(t), y(t), z(t) and the range of t, as given.</summary>
        Public XExpression As String
        Public YExpression As String
        Public ZExpression As String
        Public RangeStart As String
        Public RangeEnd As String

        Protected Overrides ReadOnly Property TypeCode As Integer
            Get
                Return swSketchSegments_e.swSketchSPLINE
            End Get
        End Property

        Public Function GetPoints2() As Object
            Return If(SplinePoints.Count > 0, SplinePoints.ToArray(), Nothing)
        End Function

        ''' <summary>The recorded curve, or straight pieces between the spline's points.</summary>
        Public Overrides Function IGetCurve() As Curve
            If Curve IsNot Nothing Then Return Curve
            If SplinePoints.Count < 2 Then Throw New NotImplementedException("curve of an equation spline")
            Dim Chain As New SectionChain
            For i As Integer = 0 To SplinePoints.Count - 2
                Dim P0 As Double() = SplinePoints(i).ModelPoint, P1 As Double() = SplinePoints(i + 1).ModelPoint
                Chain.AddPiece(Function(t) Add(P0, Scale(Subtract(P1, P0), t)), Length(Subtract(P1, P0)))
            Next
            Return Curve.MakeSpline(AddressOf Chain.PointAt)
        End Function
    End Class

    Partial Public Class ISketchManager
        Public Function CreateEquationSpline2(XExpression As String, YExpression As String, ZExpression As String, RangeStart As String, RangeEnd As String, IsAngleRange As Boolean, RotationAngle As Double, XOffset As Double, YOffset As Double, LockStart As Boolean, LockEnd As Boolean) As SketchSpline
            If private_ActiveSketch Is Nothing Then Return Nothing
            Return CType(private_ActiveSketch.AddSegment(New SketchSpline With {.XExpression = XExpression, .YExpression = YExpression, .ZExpression = ZExpression, .RangeStart = RangeStart, .RangeEnd = RangeEnd}), SketchSpline)
        End Function

        ''' <summary>A spline through the points (x, y, z triples in sketch coordinates).</summary>
        Public Function CreateSpline2(PointData As Object, SimulateNaturalEnds As Boolean) As SketchSegment
            Dim S As Sketch = private_ActiveSketch
            If S Is Nothing Then Return Nothing
            Dim D As Double() = IMathUtility.ToDoubles(PointData)
            Dim Spline As New SketchSpline
            For i As Integer = 0 To D.Length \ 3 - 1
                Spline.SplinePoints.Add(S.NewPoint(New Double() {D(3 * i), D(3 * i + 1), D(3 * i + 2)}))
            Next
            Return S.AddSegment(Spline)
        End Function

        ''' <summary>Converts the selected edges and sketch segments (lines and arcs) into the open sketch.</summary>
        Public Function SketchUseEdge2(Chain As Boolean) As Boolean
            Dim S As Sketch = private_ActiveSketch
            If S Is Nothing Then Return False
            Dim ToSketch As MathTransform = S.Transform.Inverse()
            Dim Local As Func(Of Double(), SketchPoint) = Function(P) S.NewPoint(ToSketch.Apply(P, True))
            Dim Converted As Boolean = False
            For Each Item As SelectedItem In Doc.SelectionManager.Items.ToArray()
                If TypeOf Item.Obj Is SketchLine Then
                    Dim L As SketchLine = CType(Item.Obj, SketchLine)
                    S.AddSegment(New SketchLine With {.StartPoint = Local(L.StartPoint.ModelPoint), .EndPoint = Local(L.EndPoint.ModelPoint)})
                ElseIf TypeOf Item.Obj Is SketchArc Then
                    Dim A As SketchArc = CType(Item.Obj, SketchArc)
                    S.AddSegment(New SketchArc With {.CenterPoint = Local(A.CenterPoint.ModelPoint), .StartPoint = Local(A.StartPoint.ModelPoint), .EndPoint = Local(A.EndPoint.ModelPoint), .Radius = A.Radius, .FullCircle = A.FullCircle, .Axis = A.ModelAxis})
                ElseIf TypeOf Item.Obj Is Edge Then
                    Dim E As Edge = CType(Item.Obj, Edge)
                    If E.Curve.IsCircleCurve Then
                        Dim Closed As Boolean = Math.Abs(E.Curve.EndParam - E.Curve.StartParam - 2 * Math.PI) < 0.000000001
                        S.AddSegment(New SketchArc With {.CenterPoint = Local(E.Curve.Origin), .StartPoint = Local(E.Curve.PointAt(E.Curve.StartParam)), .EndPoint = Local(E.Curve.PointAt(E.Curve.EndParam)), .Radius = E.Curve.Radius, .FullCircle = Closed, .Axis = E.Curve.Direction})
                    Else
                        S.AddSegment(New SketchLine With {.StartPoint = Local(E.StartVertex.Point), .EndPoint = Local(E.EndVertex.Point)})
                    End If
                Else
                    Continue For
                End If
                Converted = True
            Next
            Return Converted
        End Function
    End Class
#End Region

#Region "Documents"
    ''' <summary>The feature of a reference surface (a loft surface); a pick lists it as swSelREFSURFACES.</summary>
    Public Class RefSurfaceFeature
        Inherits Feature

        Protected Overrides ReadOnly Property TypeCode As Integer
            Get
                Return swSelectType_e.swSelREFSURFACES
            End Get
        End Property
    End Class

    Partial Public Class IFeature
        ''' <summary>The faces the feature made.</summary>
        Public ReadOnly FeatureFaces As New List(Of Face2)

        Public Function GetFaces() As Object
            Return If(FeatureFaces.Count > 0, FeatureFaces.ToArray(), Nothing)
        End Function
    End Class

    Partial Public Class IModelDocExtension
        ''' <summary>Selects a feature by its name (the type is not checked), picked at (X, Y, Z).</summary>
        Public Function SelectByID2(Name As String, Type As String, X As Double, Y As Double, Z As Double, Append As Boolean, Mark As Integer, Callout As Object, SelectOption As Integer) As Boolean
            Dim Feat As Feature = Doc.Features.Find(Function(f) String.Equals(f.Name, Name, StringComparison.OrdinalIgnoreCase))
            If Feat Is Nothing Then Return False
            Return Feat.SelectAt(Append, Mark, New Double() {X, Y, Z})
        End Function

        Public Function CreateMeasure() As Measure
            Return New Measure With {.Doc = Doc}
        End Function
    End Class

    Partial Public Class IMeasure
        Public Doc As ModelDoc2
        ''' <summary>Distance found by the last Calculate, or -1.</summary>
        Public Distance As Double = -1

        ''' <summary>Measures the distance of a point (vertex or sketch point) from a plane, both selected.</summary>
        Public Function Calculate(Points As Object) As Boolean
            Distance = -1
            Dim Plane As RefPlane = Nothing
            Dim Point As Double() = Nothing
            For Each Item As SelectedItem In Doc.SelectionManager.Items
                If TypeOf Item.Obj Is RefPlane Then Plane = CType(Item.Obj, RefPlane)
                If TypeOf Item.Obj Is Vertex Then Point = CType(Item.Obj, Vertex).Point
                If TypeOf Item.Obj Is SketchPoint Then Point = CType(Item.Obj, SketchPoint).ModelPoint
            Next
            If Plane Is Nothing OrElse Point Is Nothing Then Return False
            Distance = Math.Abs(Dot(Subtract(Point, Plane.Origin), Plane.Normal))
            Return True
        End Function
    End Class

    Partial Public Class IModelDoc2
        ''' <summary>The selected objects of a type, in selection order.</summary>
        Friend Function SelectedOf(Of T)() As List(Of T)
            Dim Result As New List(Of T)
            For Each Item As SelectedItem In SelectionManager.Items
                If TypeOf Item.Obj Is T AndAlso Not Result.Contains(CType(Item.Obj, T)) Then Result.Add(CType(Item.Obj, T))
            Next
            Return Result
        End Function

        ''' <summary>
        ''' A ruled surface between the two sketches selected with mark 1. A sketch selected with another
        ''' mark holds the line that joins the two start points; each section starts at its end nearer
        ''' that line. The new feature is left selected.
        ''' </summary>
        Public Sub InsertLoftRefSurface2(Closed As Boolean, KeepTangency As Boolean, ForceNonRational As Boolean, TessToleranceFactor As Double, StartMatchingType As Integer, EndMatchingType As Integer)
            Dim Profiles As New List(Of Sketch), Connectors As New List(Of Sketch)
            For Each Item As SelectedItem In SelectionManager.Items
                If TypeOf Item.Obj Is Sketch Then
                    If Item.Mark = 1 Then Profiles.Add(CType(Item.Obj, Sketch)) Else Connectors.Add(CType(Item.Obj, Sketch))
                End If
            Next
            If Profiles.Count <> 2 Then Exit Sub
            Dim Shape As New RuledShape With {.First = SectionChain.OfSketch(Profiles(0)), .Second = SectionChain.OfSketch(Profiles(1))}
            If Shape.First.Count = 0 OrElse Shape.Second.Count = 0 Then Exit Sub
            If Connectors.Count > 0 AndAlso Connectors(0).Segments.Count > 0 Then
                Dim Line As Curve = Connectors(0).Segments(0).IGetCurve()
                Dim Ends As Double()() = {Line.PointAt(Line.StartParam), Line.PointAt(Line.EndParam)}
                For Each Chain As SectionChain In {Shape.First, Shape.Second}
                    Dim FromStart As Double = Ends.Min(Function(e) Length(Subtract(Chain.PointAt(0), e)))
                    Dim FromEnd As Double = Ends.Min(Function(e) Length(Subtract(Chain.PointAt(1), e)))
                    Chain.Reversed = FromEnd < FromStart
                Next
            End If
            Dim Feat As New RefSurfaceFeature With {.Name = "Surface-Loft" & (Features.FindAll(Function(f) f.TypeName = "BlendRefSurface").Count + 1), .TypeName = "BlendRefSurface"}
            Dim Body As New Body2 With {.Name = Feat.Name, .BodyType = swBodyType_e.swSheetBody}
            Dim Face As New Face2 With {.Body = Body, .Feature = Feat, .Surface = New Surface With {.Ruled = Shape}}
            Body.Faces.Add(Face)
            Feat.FeatureFaces.Add(Face)
            If TypeOf Me Is PartDoc Then CType(Me, PartDoc).AddBody(Body)
            AddFeature(Feat)
            Feat.Select2(False, 0)
        End Sub

        ''' <summary>
        ''' Converts into the open sketch the iso curve of each selected loft face at PercentRatio of its
        ''' parameter range: with VORUDir a line across the sections, otherwise a curve between them.
        ''' </summary>
        Public Function SketchConvertIsoCurves(PercentRatio As Double, VORUDir As Boolean, DoConstrain As Boolean, SkipHoles As Boolean) As Boolean
            Dim S As Sketch = SketchManager.ActiveSketch
            If S Is Nothing Then Return False
            Dim Done As Boolean = False
            For Each F As Face2 In SelectedOf(Of Face2)()
                If F.Surface.Ruled Is Nothing Then Throw New NotImplementedException("iso curves of a face that is not a loft")
                Dim R As RuledShape = F.Surface.Ruled
                Dim K As Double = PercentRatio / 100
                Dim Shape As Func(Of Double, Double())
                If VORUDir Then Shape = Function(v) R.PointAt(K, v) Else Shape = Function(u) R.PointAt(u, K)
                Dim ToSketch As MathTransform = S.Transform.Inverse()
                Dim Spline As New SketchSpline With {.Curve = Curve.MakeSpline(Shape)}
                Spline.SplinePoints.Add(S.NewPoint(ToSketch.Apply(Shape(0), True)))
                Spline.SplinePoints.Add(S.NewPoint(ToSketch.Apply(Shape(1), True)))
                S.AddSegment(Spline)
                Done = True
            Next
            Return Done
        End Function

        ''' <summary>
        ''' Closes the open sketch, or opens a new sketch on the selected plane or planar face, or on the
        ''' Front plane (XY) when nothing planar is selected.
        ''' </summary>
        Public Sub InsertSketch2(UpdateEditRebuild As Boolean)
            If SketchManager.ActiveSketch IsNot Nothing Then
                SketchManager.ToggleSketch(False, Nothing)
                Exit Sub
            End If
            Dim Origin As Double() = Nothing, Normal As Double() = Nothing, Base As Object = Nothing
            Dim T As New MathTransform
            For Each Item As SelectedItem In SelectionManager.Items
                If PlaneOf(Item.Obj, Origin, Normal) Then
                    Base = Item.Obj
                    T = PlaneTransform(Origin, Normal)
                    Exit For
                End If
            Next
            Dim S As Sketch = SketchManager.ToggleSketch(False, T)
            S.PlaneEntity = Base
        End Sub

        ''' <summary>
        ''' Adds to the open sketch the lines where its plane cuts the planar faces of the selected bodies
        ''' (in an assembly, a body seen through a component is placed by the component's transform).
        ''' </summary>
        Public Sub Sketch3DIntersections()
            Dim S As Sketch = SketchManager.ActiveSketch
            If S Is Nothing Then Exit Sub
            Dim Origin As Double() = S.Transform.Apply(New Double() {0, 0, 0}, True)
            Dim Normal As Double() = Unit(S.Transform.Apply(New Double() {0, 0, 1}, False))
            Dim ToSketch As MathTransform = S.Transform.Inverse()
            Dim Found As New List(Of Double()())
            For Each B As Body2 In SelectedOf(Of Body2)()
                S.IntersectedBodies.Add(B)
                Dim Place As Func(Of Double(), Double()) = Function(P) If(B.Component Is Nothing, P, B.Component.Transform2.Apply(P, True))
                Dim PlaceDir As Func(Of Double(), Double()) = Function(V) If(B.Component Is Nothing, V, B.Component.Transform2.Apply(V, False))
                For Each F As Face2 In B.Faces
                    If Not F.Surface.IsPlane() OrElse F.Surface.Ruled IsNot Nothing Then Continue For
                    If Length(Cross(PlaceDir(F.Surface.Normal), Normal)) < 0.000000001 Then Continue For
                    Dim Cuts As New List(Of Double())
                    For Each E As Edge In F.Edges
                        Dim P0 As Double() = Place(E.StartVertex.Point), P1 As Double() = Place(E.EndVertex.Point)
                        Dim D0 As Double = Dot(Subtract(P0, Origin), Normal), D1 As Double = Dot(Subtract(P1, Origin), Normal)
                        Dim Hits As New List(Of Double())
                        If Math.Abs(D0) < 0.000000001 Then Hits.Add(P0)
                        If Math.Abs(D1) < 0.000000001 Then Hits.Add(P1)
                        If Hits.Count = 0 AndAlso D0 * D1 < 0 Then Hits.Add(Add(P0, Scale(Subtract(P1, P0), D0 / (D0 - D1))))
                        For Each H As Double() In Hits
                            If Not Cuts.Exists(Function(c) Length(Subtract(c, H)) < 0.000000001) Then Cuts.Add(H)
                        Next
                    Next
                    If Cuts.Count <> 2 Then Continue For
                    If Found.Exists(Function(l) (Length(Subtract(l(0), Cuts(0))) < 0.000000001 AndAlso Length(Subtract(l(1), Cuts(1))) < 0.000000001) OrElse (Length(Subtract(l(0), Cuts(1))) < 0.000000001 AndAlso Length(Subtract(l(1), Cuts(0))) < 0.000000001)) Then Continue For
                    Found.Add(Cuts.ToArray())
                    S.AddSegment(New SketchLine With {.StartPoint = S.NewPoint(ToSketch.Apply(Cuts(0), True)), .EndPoint = S.NewPoint(ToSketch.Apply(Cuts(1), True))})
                Next
            Next
        End Sub
    End Class
#End Region

#Region "Components"
    Partial Public Class IComponent2
        Private ReadOnly private_SeenBodies As New Dictionary(Of Body2, Body2)

        ''' <summary>
        ''' The part's bodies as the assembly sees them through this component: the same faces (in part
        ''' coordinates) and the component set, so that a pick selects them in the assembly.
        ''' </summary>
        Private Function SeenThrough(Bodies As Object) As Object
            If Bodies Is Nothing Then Return Nothing
            Dim Result As New List(Of Body2)
            For Each B As Body2 In CType(Bodies, IEnumerable)
                If Not private_SeenBodies.ContainsKey(B) Then
                    Dim Seen As New Body2 With {.Name = B.Name, .BodyType = B.BodyType, .Visible = B.Visible, .Doc = B.Doc, .Component = CType(Me, Component2)}
                    Seen.Faces.AddRange(B.Faces)
                    private_SeenBodies(B) = Seen
                End If
                Result.Add(private_SeenBodies(B))
            Next
            Return Result.ToArray()
        End Function
    End Class
#End Region

#Region "Reference planes"
    Partial Public Class IRefPlane
        ''' <summary>A point of the plane and its unit normal, in model coordinates.</summary>
        Public Origin As Double() = {0, 0, 0}
        Public Normal As Double() = {0, 0, 1}
        ''' <summary>Signed distance from the base it was made from, along the base normal.</summary>
        Public Offset As Double
        Public Visible As Boolean = True

        Protected Overrides ReadOnly Property TypeCode As Integer
            Get
                Return swSelectType_e.swSelDATUMPLANES
            End Get
        End Property
    End Class

    Partial Public Class IFeatureManager
        ''' <summary>
        ''' A plane from the selection: the base (plane or planar face, mark 0) and, for Parallel, the
        ''' point it passes through (vertex or sketch point, mark 1); for Distance, offset from the base
        ''' (the other way with OptionFlip).
        ''' </summary>
        Public Function InsertRefPlane(FirstConstraint As Integer, FirstConstraintAngleOrDistance As Double, SecondConstraint As Integer, SecondConstraintAngleOrDistance As Double, ThirdConstraint As Integer, ThirdConstraintAngleOrDistance As Double) As Object
            Dim Origin As Double() = Nothing, Normal As Double() = Nothing, Point As Double() = Nothing
            For Each Item As SelectedItem In Doc.SelectionManager.Items
                If Origin Is Nothing AndAlso TypeOf Item.Obj Is RefPlane Then
                    Origin = CType(Item.Obj, RefPlane).Origin : Normal = CType(Item.Obj, RefPlane).Normal
                ElseIf Origin Is Nothing AndAlso TypeOf Item.Obj Is Face2 AndAlso CType(Item.Obj, Face2).Surface.IsPlane() Then
                    Origin = CType(Item.Obj, Face2).Surface.Origin : Normal = CType(Item.Obj, Face2).Surface.Normal
                ElseIf TypeOf Item.Obj Is Vertex Then
                    Point = CType(Item.Obj, Vertex).Point
                ElseIf TypeOf Item.Obj Is SketchPoint Then
                    Point = CType(Item.Obj, SketchPoint).ModelPoint
                End If
            Next
            If Origin Is Nothing Then Return Nothing
            Dim Offset As Double
            If (FirstConstraint And swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Parallel) <> 0 Then
                If Point Is Nothing Then Return Nothing
                Offset = Dot(Subtract(Point, Origin), Normal)
            ElseIf (FirstConstraint And swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Distance) <> 0 Then
                Offset = FirstConstraintAngleOrDistance
                If (FirstConstraint And swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_OptionFlip) <> 0 Then Offset = -Offset
            Else
                Throw New NotImplementedException("InsertRefPlane constraint " & FirstConstraint)
            End If
            Dim Count As Integer = Doc.Features.FindAll(Function(f) TypeOf f Is RefPlane).Count + 1
            Dim Plane As New RefPlane With {.Name = "Plane" & Count, .TypeName = "RefPlane", .Normal = Normal, .Offset = Offset, .Origin = Add(Origin, Scale(Normal, Offset))}
            Doc.AddFeature(Plane)
            Return Plane
        End Function
    End Class
#End Region

End Namespace
