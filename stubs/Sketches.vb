' Stand-in for SolidWorks: sketches. A sketch keeps its points and segments in sketch coordinates and
' its Transform (sketch to model); a 3D sketch uses model coordinates. Segments know their sketch.
Imports SolidWorks.Interop.swconst

Namespace SolidWorks.Interop.sldworks

    Partial Public Class ISketch
        Public Is3D As Boolean
        ''' <summary>Sketch to model space.</summary>
        Public Transform As New MathTransform
        Public ReadOnly Segments As New List(Of SketchSegment)
        Public ReadOnly Points As New List(Of SketchPoint)

        Protected Overrides ReadOnly Property TypeCode As Integer
            Get
                Return swSelectType_e.swSelSKETCHES
            End Get
        End Property

        Public Function GetSketchSegments() As Object
            Return If(Segments.Count > 0, Segments.ToArray(), Nothing)
        End Function

        Public Function GetSketchPoints2() As Object
            Return If(Points.Count > 0, Points.ToArray(), Nothing)
        End Function

        Public Function ModelToSketchTransform() As MathTransform
            Return Transform.Inverse()
        End Function

        ''' <summary>A sketch point at sketch coordinates P.</summary>
        Public Function NewPoint(P As Double()) As SketchPoint
            Dim Pt As New SketchPoint With {.Doc = Doc, .Sketch = Me, .X = P(0), .Y = P(1), .Z = P(2)}
            Points.Add(Pt)
            Return Pt
        End Function

        Public Function AddSegment(Seg As SketchSegment) As SketchSegment
            Seg.Doc = Doc
            Seg.Sketch = Me
            Segments.Add(Seg)
            Return Seg
        End Function

        ''' <summary>Sketch coordinates to model coordinates.</summary>
        Public Function ToModel(P As Double()) As Double()
            Return Transform.Apply(P, True)
        End Function
    End Class

    Partial Public Class ISketchPoint
        Public Sketch As Sketch
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double

        Protected Overrides ReadOnly Property TypeCode As Integer
            Get
                Return swSelectType_e.swSelEXTSKETCHPOINTS
            End Get
        End Property

        Public Function GetSketch() As Object
            Return Sketch
        End Function

        ''' <summary>The point in model coordinates.</summary>
        Public ReadOnly Property ModelPoint As Double()
            Get
                Return Sketch.ToModel(New Double() {X, Y, Z})
            End Get
        End Property
    End Class

    Partial Public Class ISketchSegment
        Public Sketch As Sketch
        Public Property ConstructionGeometry As Boolean

        ''' <summary>A pick inside the sketch being edited is a sketch segment; elsewhere an external one.</summary>
        Public Overrides ReadOnly Property SelType As Integer
            Get
                If Doc IsNot Nothing AndAlso Doc.SketchManager.ActiveSketch Is Sketch Then Return swSelectType_e.swSelSKETCHSEGS
                Return swSelectType_e.swSelEXTSKETCHSEGS
            End Get
        End Property

        Public Function GetSketch() As Object
            Return Sketch
        End Function

        ''' <summary>The segment's curve in model coordinates.</summary>
        Public Overridable Function IGetCurve() As Curve
            Throw New NotImplementedException("curve of " & TypeName(Me))
        End Function

        Public Function GetLength() As Double
            Dim C As Curve = IGetCurve()
            Return C.GetLength3(C.StartParam, C.EndParam)
        End Function
    End Class

    Partial Public Class ISketchLine
        Public StartPoint As SketchPoint
        Public EndPoint As SketchPoint

        Protected Overrides ReadOnly Property TypeCode As Integer
            Get
                Return swSketchSegments_e.swSketchLINE
            End Get
        End Property

        Public Function GetStartPoint2() As Object
            Return StartPoint
        End Function

        Public Function GetEndPoint2() As Object
            Return EndPoint
        End Function

        Public Overrides Function IGetCurve() As Curve
            Return Curve.MakeLine(StartPoint.ModelPoint, EndPoint.ModelPoint)
        End Function
    End Class

    Partial Public Class ISketchArc
        Public CenterPoint As SketchPoint
        Public StartPoint As SketchPoint
        Public EndPoint As SketchPoint
        Public Radius As Double
        Public FullCircle As Boolean

        Protected Overrides ReadOnly Property TypeCode As Integer
            Get
                Return swSketchSegments_e.swSketchARC
            End Get
        End Property

        Public Function GetRadius() As Double
            Return Radius
        End Function

        Public Function SetRadius(R As Double) As Boolean
            Radius = R
            Return True
        End Function

        Public Function IsCircle() As Integer
            Return If(FullCircle, 1, 0)
        End Function

        Public Function GetStartPoint2() As Object
            Return StartPoint
        End Function

        Public Function GetEndPoint2() As Object
            Return EndPoint
        End Function

        ''' <summary>A full circle in the arc's own plane, about its own axis.</summary>
        Public Overrides Function IGetCurve() As Curve
            Return Curve.MakeCircle(CenterPoint.ModelPoint, ModelAxis, Radius)
        End Function
    End Class

    Partial Public Class ISketchEllipse
        ''' <summary>
        ''' There is no IGetCurve override here, so IGetCurve and GetLength throw for an ellipse;
        ''' SolidWorks returns the ellipse's curve and length.
        ''' </summary>
        Public StartPoint As SketchPoint
        Public EndPoint As SketchPoint

        Protected Overrides ReadOnly Property TypeCode As Integer
            Get
                Return swSketchSegments_e.swSketchELLIPSE
            End Get
        End Property

        Public Function GetStartPoint2() As Object
            Return StartPoint
        End Function

        Public Function GetEndPoint2() As Object
            Return EndPoint
        End Function
    End Class

    Partial Public Class ISketchParabola
        ''' <summary>
        ''' There is no IGetCurve override here, so IGetCurve and GetLength throw for a parabola;
        ''' SolidWorks returns its curve and length.
        ''' </summary>
        Public StartPoint As SketchPoint
        Public EndPoint As SketchPoint

        Protected Overrides ReadOnly Property TypeCode As Integer
            Get
                Return swSketchSegments_e.swSketchPARABOLA
            End Get
        End Property

        Public Function GetStartPoint2() As Object
            Return StartPoint
        End Function

        Public Function GetEndPoint2() As Object
            Return EndPoint
        End Function
    End Class

    Partial Public Class ISketchManager
        Private private_ActiveSketch As Sketch
        Private private_SketchCount As Integer

        Public ReadOnly Property ActiveSketch As Object
            Get
                Return private_ActiveSketch
            End Get
        End Property

        ''' <summary>Opens a new sketch with the given sketch-to-model transform, or closes the open one.</summary>
        Public Function ToggleSketch(Is3D As Boolean, Transform As MathTransform) As Sketch
            If private_ActiveSketch IsNot Nothing Then
                private_ActiveSketch = Nothing
                Return Nothing
            End If
            private_SketchCount += 1
            Dim S As New Sketch With {.Is3D = Is3D, .Transform = If(Transform, New MathTransform), .Name = If(Is3D, "3DSketch", "Sketch") & private_SketchCount, .TypeName = If(Is3D, "3DProfileFeature", "ProfileFeature")}
            Doc.AddFeature(S)
            private_ActiveSketch = S
            Return S
        End Function

        ''' <summary>Opens or closes a 3D sketch; a closed sketch is left selected, as SolidWorks does.</summary>
        Public Sub Insert3DSketch(UpdateEditRebuild As Boolean)
            ' UpdateEditRebuild is ignored here; in SolidWorks it controls whether the model is
            ' rebuilt when the sketch is closed.
            Dim Closed As Sketch = private_ActiveSketch
            ToggleSketch(True, Nothing)
            If Closed IsNot Nothing Then Closed.Select2(False, 0)
        End Sub

        Public Function CreatePoint(X As Double, Y As Double, Z As Double) As SketchPoint
            ' With no sketch open this throws NullReferenceException, while SolidWorks returns
            ' Nothing.
            Return private_ActiveSketch.NewPoint(New Double() {X, Y, Z})
        End Function

        Public Function CreateLine(X1 As Double, Y1 As Double, Z1 As Double, X2 As Double, Y2 As Double, Z2 As Double) As SketchSegment
            Dim S As Sketch = private_ActiveSketch
            Return S.AddSegment(New SketchLine With {.StartPoint = S.NewPoint(New Double() {X1, Y1, Z1}), .EndPoint = S.NewPoint(New Double() {X2, Y2, Z2})})
        End Function

        Public Function CreateCircleByRadius(XC As Double, YC As Double, Zc As Double, Radius As Double) As SketchSegment
            Dim S As Sketch = private_ActiveSketch
            Dim Center As SketchPoint = S.NewPoint(New Double() {XC, YC, Zc})
            Dim OnCircle As SketchPoint = S.NewPoint(New Double() {XC + Radius, YC, Zc})
            Return S.AddSegment(New SketchArc With {.CenterPoint = Center, .StartPoint = OnCircle, .EndPoint = OnCircle, .Radius = Radius, .FullCircle = True})
        End Function
    End Class

End Namespace
