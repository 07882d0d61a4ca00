' Stand-in for SolidWorks: boundary geometry. A body has faces; a face has a surface (plane or
' cylinder) and edges; an edge has a curve (line or circle) and two vertices. Everything is in metres,
' in the coordinates of the document that holds it.
Imports SolidWorks.Interop.swconst

Namespace SolidWorks.Interop.sldworks

    ''' <summary>Small vector helpers for the stand-in.</summary>
    Friend Module Vec
        Public Function Add(A As Double(), B As Double()) As Double()
            Return New Double() {A(0) + B(0), A(1) + B(1), A(2) + B(2)}
        End Function
        Public Function Subtract(A As Double(), B As Double()) As Double()
            Return New Double() {A(0) - B(0), A(1) - B(1), A(2) - B(2)}
        End Function
        Public Function Scale(A As Double(), K As Double) As Double()
            Return New Double() {A(0) * K, A(1) * K, A(2) * K}
        End Function
        Public Function Dot(A As Double(), B As Double()) As Double
            Return A(0) * B(0) + A(1) * B(1) + A(2) * B(2)
        End Function
        Public Function Cross(A As Double(), B As Double()) As Double()
            Return New Double() {A(1) * B(2) - A(2) * B(1), A(2) * B(0) - A(0) * B(2), A(0) * B(1) - A(1) * B(0)}
        End Function
        Public Function Length(A As Double()) As Double
            Return Math.Sqrt(Dot(A, A))
        End Function
        Public Function Unit(A As Double()) As Double()
            Return Scale(A, 1 / Length(A))
        End Function
        ''' <summary>Any unit vector normal to A.</summary>
        Public Function Normal(A As Double()) As Double()
            Dim Other As Double() = If(Math.Abs(A(0)) < 0.9, New Double() {1, 0, 0}, New Double() {0, 1, 0})
            Return Unit(Cross(A, Other))
        End Function
    End Module

    Partial Public Class ICurve
        ''' <summary>Line: Origin and unit Direction. Circle: Origin is the centre, Direction the axis.</summary>
        Public IsCircleCurve As Boolean
        Public Origin As Double()
        Public Direction As Double()
        Public Radius As Double
        ''' <summary>Parameter range: length along a line, angle (radians) on a circle.</summary>
        Public StartParam As Double
        Public EndParam As Double
        ''' <summary>In-plane unit vector at angle 0 of a circle.</summary>
        Public RefDir As Double()

        Public Shared Function MakeLine(P1 As Double(), P2 As Double()) As Curve
            Return New Curve With {.Origin = P1, .Direction = Unit(Subtract(P2, P1)), .StartParam = 0, .EndParam = Length(Subtract(P2, P1))}
        End Function

        Public Shared Function MakeCircle(Center As Double(), Axis As Double(), Radius As Double, Optional StartAngle As Double = 0, Optional EndAngle As Double = 2 * Math.PI) As Curve
            Dim A As Double() = Unit(Axis)
            Return New Curve With {.IsCircleCurve = True, .Origin = Center, .Direction = A, .Radius = Radius, .RefDir = Normal(A), .StartParam = StartAngle, .EndParam = EndAngle}
        End Function

        Public Function PointAt(T As Double) As Double()
            If Spline IsNot Nothing Then Return Spline(T)
            If Not IsCircleCurve Then Return Add(Origin, Scale(Direction, T))
            Dim V As Double() = Cross(Direction, RefDir)
            Return Add(Origin, Add(Scale(RefDir, Radius * Math.Cos(T)), Scale(V, Radius * Math.Sin(T))))
        End Function

        Public Function IsLine() As Boolean
            Return Not IsCircleCurve AndAlso Spline Is Nothing
        End Function

        Public Function IsCircle() As Boolean
            Return IsCircleCurve
        End Function

        Public Function IsBcurve() As Boolean
            Return Spline IsNot Nothing
        End Function

        ''' <summary>Centre (3), axis (3), radius.</summary>
        Public ReadOnly Property CircleParams As Object
            Get
                Return New Double() {Origin(0), Origin(1), Origin(2), Direction(0), Direction(1), Direction(2), Radius}
            End Get
        End Property

        Public Function GetEndParams(ByRef StartParam As Double, ByRef EndParam As Double, ByRef IsClosed As Boolean, ByRef IsPeriodic As Boolean) As Boolean
            StartParam = Me.StartParam
            EndParam = Me.EndParam
            IsClosed = IsCircleCurve AndAlso Math.Abs(Me.EndParam - Me.StartParam - 2 * Math.PI) < 0.000000001
            IsPeriodic = IsCircleCurve
            Return True
        End Function

        ''' <summary>Point (3) and unit tangent (3) at parameter T.</summary>
        Public Function Evaluate(T As Double) As Object
            Dim P As Double() = PointAt(T)
            Dim Tangent As Double() = Direction
            If IsCircleCurve Then Tangent = Unit(Cross(Direction, Subtract(P, Origin)))
            If Spline IsNot Nothing Then Tangent = SplineTangent(T)
            Return New Double() {P(0), P(1), P(2), Tangent(0), Tangent(1), Tangent(2)}
        End Function

        Public Function GetLength3(StartParam As Double, EndParam As Double) As Double
            If Spline IsNot Nothing Then Return SplineLength(StartParam, EndParam)
            Return If(IsCircleCurve, Radius, 1) * Math.Abs(EndParam - StartParam)
        End Function

        ''' <summary>Closest point (3) on the curve, its parameter, and the distance.</summary>
        Public Function GetClosestPointOn(X As Double, Y As Double, Z As Double) As Object
            Dim P As Double() = {X, Y, Z}
            Dim T As Double
            If IsCircleCurve Then
                Dim D As Double() = Subtract(P, Origin)
                T = Math.Atan2(Dot(D, Cross(Direction, RefDir)), Dot(D, RefDir))
            Else
                T = Math.Max(StartParam, Math.Min(EndParam, Dot(Subtract(P, Origin), Direction)))
            End If
            Dim C As Double() = PointAt(T)
            Return New Double() {C(0), C(1), C(2), T, Length(Subtract(P, C))}
        End Function
    End Class

    Partial Public Class ISurface
        ''' <summary>Plane: Origin and unit Normal. Cylinder: Origin on the axis, Normal the axis, Radius.</summary>
        Public IsCylinderSurface As Boolean
        Public Origin As Double()
        Public Normal As Double()
        Public Radius As Double

        Public Function IsPlane() As Boolean
            Return Not IsCylinderSurface
        End Function

        Public Function IsCylinder() As Boolean
            Return IsCylinderSurface
        End Function

        ''' <summary>Outward normal (3) at the point, then the point itself (3).</summary>
        Public Function EvaluateAtPoint(X As Double, Y As Double, Z As Double) As Object
            If Ruled IsNot Nothing Then Return Ruled.EvaluateAt(New Double() {X, Y, Z})
            Dim P As Double() = {X, Y, Z}
            Dim N As Double() = Normal
            If IsCylinderSurface Then
                Dim D As Double() = Subtract(P, Origin)
                N = Unit(Subtract(D, Scale(Normal, Dot(D, Normal))))
            End If
            Return New Double() {N(0), N(1), N(2), X, Y, Z}
        End Function
    End Class

    Partial Public Class IVertex
        Public Point As Double()

        Protected Overrides ReadOnly Property TypeCode As Integer
            Get
                Return swSelectType_e.swSelVERTICES
            End Get
        End Property

        Public Function GetPoint() As Object
            Return Point.Clone()
        End Function
    End Class

    Partial Public Class IEdge
        Public Curve As Curve
        Public StartVertex As Vertex
        Public EndVertex As Vertex
        Public ReadOnly Faces As New List(Of Face2)

        Protected Overrides ReadOnly Property TypeCode As Integer
            Get
                Return swSelectType_e.swSelEDGES
            End Get
        End Property

        Public Function GetCurve() As Object
            Return Curve
        End Function

        Public Function GetStartVertex() As Object
            Return StartVertex
        End Function

        Public Function GetEndVertex() As Object
            Return EndVertex
        End Function

        Public Function GetTwoAdjacentFaces2() As Object
            Return Faces.ToArray()
        End Function
    End Class

    Partial Public Class IFace2
        Public Body As Body2
        Public Surface As Surface
        Public ReadOnly Edges As New List(Of Edge)
        ''' <summary>The feature that made the face.</summary>
        Public Feature As Feature

        Protected Overrides ReadOnly Property TypeCode As Integer
            Get
                Return swSelectType_e.swSelFACES
            End Get
        End Property

        Public Function GetSurface() As Object
            Return Surface
        End Function

        Public Function GetBody() As Object
            Return Body
        End Function

        Public Function GetFeature() As Object
            Return Feature
        End Function

        Public Function GetEdges() As Object
            Return Edges.ToArray()
        End Function

        Public Function GetEdgeCount() As Integer
            Return Edges.Count
        End Function

        Public Function GetNextFace() As Object
            Dim i As Integer = Body.Faces.IndexOf(Me)
            Return If(i < Body.Faces.Count - 1, Body.Faces(i + 1), Nothing)
        End Function

        ''' <summary>Closest point on the face's surface (ignoring its boundary).</summary>
        Public Function GetClosestPointOn(X As Double, Y As Double, Z As Double) As Object
            Dim P As Double() = {X, Y, Z}
            If Surface.Ruled IsNot Nothing Then Return Surface.Ruled.ClosestPoint(P)
            Dim D As Double() = Subtract(P, Surface.Origin)
            Dim C As Double()
            If Surface.IsCylinderSurface Then
                Dim Radial As Double() = Subtract(D, Scale(Surface.Normal, Dot(D, Surface.Normal)))
                C = Add(Add(Surface.Origin, Scale(Surface.Normal, Dot(D, Surface.Normal))), Scale(Unit(Radial), Surface.Radius))
            Else
                C = Subtract(P, Scale(Surface.Normal, Dot(D, Surface.Normal)))
            End If
            Return New Double() {C(0), C(1), C(2)}
        End Function
    End Class

    Partial Public Class IBody2
        Public Name As String = "Body"
        Public BodyType As Integer = swBodyType_e.swSolidBody
        Public Visible As Boolean = True
        Public ReadOnly Faces As New List(Of Face2)

        Public Function GetFaces() As Object
            Return Faces.ToArray()
        End Function

        Public Function GetFirstFace() As Object
            Return If(Faces.Count > 0, Faces(0), Nothing)
        End Function

        Public Function GetFaceCount() As Integer
            Return Faces.Count
        End Function

        Public Sub HideBody(Hide As Boolean)
            Visible = Not Hide
        End Sub

        ''' <summary>Every edge of the body, once.</summary>
        Public Function AllEdges() As List(Of Edge)
            Dim Result As New List(Of Edge)
            For Each F As Face2 In Faces
                For Each E As Edge In F.Edges
                    If Not Result.Contains(E) Then Result.Add(E)
                Next
            Next
            Return Result
        End Function

        ''' <summary>
        ''' The body point farthest along (DirX, DirY, DirZ): over the vertices, and over circular edges
        ''' at their own extreme point.
        ''' </summary>
        Public Function GetExtremePoint(DirX As Double, DirY As Double, DirZ As Double, ByRef X As Double, ByRef Y As Double, ByRef Z As Double) As Boolean
            Dim Dir As Double() = {DirX, DirY, DirZ}
            Dim Best As Double() = Nothing
            For Each E As Edge In AllEdges()
                Dim Candidates As New List(Of Double())
                Candidates.Add(E.Curve.PointAt(E.Curve.StartParam))
                Candidates.Add(E.Curve.PointAt(E.Curve.EndParam))
                If E.Curve.IsCircleCurve Then
                    Dim InPlane As Double() = Subtract(Dir, Scale(E.Curve.Direction, Dot(Dir, E.Curve.Direction)))
                    If Length(InPlane) > 0.000000001 Then
                        Dim T As Double = Math.Atan2(Dot(InPlane, Cross(E.Curve.Direction, E.Curve.RefDir)), Dot(InPlane, E.Curve.RefDir))
                        Candidates.Add(E.Curve.PointAt(T))
                    End If
                End If
                For Each P As Double() In Candidates
                    If Best Is Nothing OrElse Dot(P, Dir) > Dot(Best, Dir) + 0.000000000001 Then Best = P
                Next
            Next
            If Best Is Nothing Then Return False
            X = Best(0) : Y = Best(1) : Z = Best(2)
            Return True
        End Function

        ''' <summary>A box body between two corners: 6 planar faces, 12 line edges, 8 vertices.</summary>
        Public Shared Function MakeBox(Min As Double(), Max As Double(), Optional Doc As ModelDoc2 = Nothing) As Body2
            Dim B As New Body2 With {.Doc = Doc}
            Dim V(7) As Vertex
            For i As Integer = 0 To 7
                V(i) = New Vertex With {.Doc = Doc, .Point = New Double() {If((i And 1) = 0, Min(0), Max(0)), If((i And 2) = 0, Min(1), Max(1)), If((i And 4) = 0, Min(2), Max(2))}}
            Next
            Dim EdgeOf As New Dictionary(Of String, Edge)
            ' Faces by axis and side; corners in loop order.
            Dim Loops As Integer()() = {New Integer() {0, 2, 6, 4}, New Integer() {1, 5, 7, 3}, New Integer() {0, 4, 5, 1}, New Integer() {2, 3, 7, 6}, New Integer() {0, 1, 3, 2}, New Integer() {4, 6, 7, 5}}
            Dim Normals As Double()() = {New Double() {-1, 0, 0}, New Double() {1, 0, 0}, New Double() {0, -1, 0}, New Double() {0, 1, 0}, New Double() {0, 0, -1}, New Double() {0, 0, 1}}
            For f As Integer = 0 To 5
                Dim Face As New Face2 With {.Doc = Doc, .Body = B, .Surface = New Surface With {.Origin = V(Loops(f)(0)).Point, .Normal = Normals(f)}}
                For k As Integer = 0 To 3
                    Dim a As Integer = Loops(f)(k), c As Integer = Loops(f)((k + 1) Mod 4)
                    Dim Key As String = Math.Min(a, c) & "-" & Math.Max(a, c)
                    If Not EdgeOf.ContainsKey(Key) Then
                        EdgeOf(Key) = New Edge With {.Doc = Doc, .StartVertex = V(Math.Min(a, c)), .EndVertex = V(Math.Max(a, c)), .Curve = Curve.MakeLine(V(Math.Min(a, c)).Point, V(Math.Max(a, c)).Point)}
                    End If
                    EdgeOf(Key).Faces.Add(Face)
                    Face.Edges.Add(EdgeOf(Key))
                Next
                B.Faces.Add(Face)
            Next
            Return B
        End Function
    End Class

    Partial Public Class IPartDoc
        ''' <summary>The bodies of the part.</summary>
        Public ReadOnly Bodies As New List(Of Body2)

        Public Function AddBody(B As Body2) As Body2
            B.Doc = Me
            For Each F As Face2 In B.Faces
                F.Doc = Me
                For Each E As Edge In F.Edges
                    E.Doc = Me
                    E.StartVertex.Doc = Me
                    E.EndVertex.Doc = Me
                Next
            Next
            Bodies.Add(B)
            Return B
        End Function

        Public Function GetBodies2(BodyType As Integer, VisibleOnly As Boolean) As Object
            Dim Result As List(Of Body2) = Bodies.FindAll(Function(b) (BodyType = swBodyType_e.swAllBodies OrElse b.BodyType = BodyType) AndAlso (b.Visible OrElse Not VisibleOnly))
            Return If(Result.Count > 0, Result.ToArray(), Nothing)
        End Function
    End Class

    Partial Public Class IComponent2
        Public Name2 As String = "Part1-1"
        ''' <summary>The part the component shows.</summary>
        Public Model As ModelDoc2
        ''' <summary>Component space to assembly space.</summary>
        Public Property Transform2 As MathTransform = New MathTransform

        Protected Overrides ReadOnly Property TypeCode As Integer
            Get
                Return swSelectType_e.swSelCOMPONENTS
            End Get
        End Property

        Public Function GetModelDoc2() As Object
            Return Model
        End Function

        ''' <summary>The bodies of the component's part, in the part's own coordinates, seen through the component.</summary>
        Public Function GetBodies2(BodyType As Integer) As Object
            Return SeenThrough(CType(Model, PartDoc).GetBodies2(BodyType, False))
        End Function
    End Class

    Partial Public Class IAssemblyDoc
        Public ReadOnly Components As New List(Of Component2)

        Public Function AddComponent(Part As ModelDoc2, Transform As MathTransform) As Component2
            ' The instance number counts every component already in the assembly, so a second,
            ' different part gets "-2"; SolidWorks numbers instances of each part on their own, so
            ' it would get "-1".
            Dim C As New Component2 With {.Model = Part, .Assembly = Me, .Doc = Me, .Transform2 = Transform, .Name2 = Part.GetTitle() & "-" & (Components.Count + 1)}
            Components.Add(C)
            Return C
        End Function

        Public Function GetComponents(TopLevelOnly As Boolean) As Object
            ' TopLevelOnly is ignored and every component is returned. In SolidWorks, True gives
            ' only the top-level components and False also gives the components inside
            ' subassemblies.
            Return Components.ToArray()
        End Function
    End Class

    Partial Public Class ICoordinateSystemFeatureData
        ''' <summary>Coordinate system to model space.</summary>
        Public Property Transform As MathTransform
    End Class

End Namespace
