Imports System.Globalization
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.IxraRix.Utilities

''' <summary>
''' Involute curve, iso lines, mid spline and generate sections, each run from the add-in's command on
''' documents built for the test, with the page filled and OK pressed.
''' </summary>
Public Class CurvesTests

    Private ReadOnly App As SldWorks
    ''' <summary>
    ''' Tol is the decimal-place precision for xUnit's double Assert.Equal: both values are rounded
    ''' to 9 places, which in metres is about a nanometre.
    ''' </summary>
    Private Const Tol As Integer = 9

    ''' <summary>
    ''' Host.Reset runs before StartAddin, and App is read only afterwards, so the field holds the
    ''' host's application as it stands once the add-in has started.
    ''' </summary>
    Public Sub New()
        Host.Reset()
        StartAddin()
        App = Host.App
    End Sub

#Region "Helpers"
    ''' <summary>
    ''' The item's ts result is used as the command text that ClickCommand looks up.
    ''' </summary>
    Private Shared Function Menu(Name As Item) As String
        Return Name.ts()
    End Function

    ''' <summary>A part with one open 2D sketch on the XY plane.</summary>
    Private Function PartWithOpenSketch() As PartDoc
        ' The one ToggleSketch call leaves a sketch open, because the involute command draws into
        ' the active sketch that DrawInvolute reads back.
        Dim Doc As PartDoc = CType(App.OpenDocument(New PartDoc), PartDoc)
        Doc.SketchManager.ToggleSketch(False, Nothing)
        Return Doc
    End Function

    ''' <summary>A closed XY sketch holding the given segments (lines as two points, arcs as centre, start, end).</summary>
    Private Shared Function SketchOf(Doc As PartDoc, ParamArray Segs As Double()()()) As Sketch
        ' The first toggle opens the sketch and returns it. A segment of two points becomes a line
        ' through SketchManager; any other length is read as centre, start and end of an arc. Its
        ' radius is the distance from centre to start, so centre (0.05, 0.05, 0) and start (0.1,
        ' 0.05, 0) give 0.05.
        Dim S As Sketch = Doc.SketchManager.ToggleSketch(False, Nothing)
        For Each Seg As Double()() In Segs
            If Seg.Length = 2 Then
                Doc.SketchManager.CreateLine(Seg(0)(0), Seg(0)(1), Seg(0)(2), Seg(1)(0), Seg(1)(1), Seg(1)(2))
            Else
                S.AddSegment(New SketchArc With {.CenterPoint = S.NewPoint(Seg(0)), .StartPoint = S.NewPoint(Seg(1)), .EndPoint = S.NewPoint(Seg(2)), .Radius = Vec3.Dist(Seg(0), Seg(1))})
            End If
        Next
        ' The second toggle closes the sketch, and clearing the selection makes the page's picks
        ' start from nothing.
        Doc.SketchManager.ToggleSketch(False, Nothing)
        Doc.ClearSelection2(True)
        Return S
    End Function

    Private Shared Function P(X As Double, Y As Double, Z As Double) As Double()
        Return New Double() {X, Y, Z}
    End Function

    ''' <summary>The sketch features of the document, in tree order.</summary>
    Private Shared Function Sketches(Doc As ModelDoc2) As List(Of Sketch)
        Return Doc.Features.OfType(Of Sketch)().ToList()
    End Function

    ''' <summary>
    ''' Each of x, y and z is compared on its own to Tol decimal places.
    ''' </summary>
    Private Shared Sub AssertPoint(Expected As Double(), Actual As Double())
        For i As Integer = 0 To 2
            Assert.Equal(Expected(i), Actual(i), Tol)
        Next
    End Sub

    ''' <summary>Line ends in model coordinates, as (first end, second end) with the end on y = 0 first.</summary>
    Private Shared Function LineEnds(L As SketchLine) As Double()()
        Dim A As Double() = L.StartPoint.ModelPoint, B As Double() = L.EndPoint.ModelPoint
        ' The end with the smaller |y| comes first. For ends (0.05, 0.05, 0) and (0.05, 0, 0), the
        ' second is returned first. On a tie, B comes first.
        Return If(Math.Abs(A(1)) < Math.Abs(B(1)), New Double()() {A, B}, New Double()() {B, A})
    End Function

    ''' <summary>Runs the iso lines (or mid spline) command on two picked sections.</summary>
    Private Sub RunIsoPage(Command As Item, First As Object, Second As Object, Count As Integer, Optional Angle As Double = 0, Optional RemoveInitial As Boolean = True, Optional FirstAt As Double() = Nothing, Optional SecondAt As Double() = Nothing)
        ' Boxes 10 and 11 take the two sections, each with an optional pick point (Nothing when
        ' none is given). The branch compares the item by reference. Iso lines take the count in
        ' box 14, and a nonzero angle turns on group 3 with the angle in box 12 and the remove
        ' check in 13. Mid spline takes the count in box 12.
        App.ClickCommand(Menu(Command))
        Dim Page As PropertyManagerPage2 = App.ActivePage
        Page.Pick(10, First, FirstAt)
        Page.Pick(11, Second, SecondAt)
        If Command Is DataContainer._LangStr.MainMenu.IsoLinesName Then
            Page.SetNumber(14, Count)
            If Angle <> 0 Then
                Page.SetGroupCheck(3, True)
                Page.SetNumber(12, Angle)
                Page.SetCheck(13, RemoveInitial)
            End If
        Else
            Page.SetNumber(12, Count)
        End If
        Page.PressOk()
    End Sub
#End Region

#Region "Involute curve"
    ''' <summary>Evaluates an expression in t with + - *, brackets, numbers, pi, sin and cos.</summary>
    Private Class Expr
        ''' <summary>
        ''' S is the normalised text, T the value put in for "t", and Pos the read position, which
        ''' is shared by all the parse methods.
        ''' </summary>
        Private ReadOnly S As String, T As Double
        Private Pos As Integer

        Public Shared Function Eval(Text As String, T As Double) As Double
            ' Spaces are removed and letters lowered before parsing. The assert then demands that
            ' Pos reached the end, so any unparsed tail fails the test.
            Dim E As New Expr(Text.Replace(" ", "").ToLowerInvariant(), T)
            Dim V As Double = E.Sum()
            Assert.Equal(E.S.Length, E.Pos)
            Return V
        End Function

        Private Sub New(Text As String, TValue As Double)
            S = Text : T = TValue
        End Sub

        Private Function Peek() As Char
            ' Past the end Peek gives NUL, which matches no operator, letter or digit, so every
            ' loop stops there without an index check.
            Return If(Pos < S.Length, S(Pos), ChrW(0))
        End Function

        ''' <summary>
        ''' Sum has the lowest precedence and folds left to right, taking the operator from the
        ''' character just consumed. For "1-2+3": 1, then 1-2 = -1, then -1+3 = 2.
        ''' </summary>
        Private Function Sum() As Double
            Dim V As Double = Product()
            While Peek() = "+"c OrElse Peek() = "-"c
                Pos += 1
                V = If(S(Pos - 1) = "+"c, V + Product(), V - Product())
            End While
            Return V
        End Function

        ''' <summary>
        ''' Product binds tighter than Sum, so "2+3*4" gives 2 + 12 = 14. There is no division.
        ''' </summary>
        Private Function Product() As Double
            Dim V As Double = Factor()
            While Peek() = "*"c
                Pos += 1
                V *= Factor()
            End While
            Return V
        End Function

        ''' <summary>
        ''' A leading minus recurses, so "--t" is t. After a bracketed Sum, the next character is
        ''' skipped as the closing bracket. Otherwise a run of letters, digits and dots forms one
        ''' word. sin and cos apply to the factor that follows, so "sin(t)" reads as sin of the
        ''' bracket.
        ''' </summary>
        Private Function Factor() As Double
            Dim Start As Integer = Pos
            If Peek() = "-"c Then Pos += 1 : Return -Factor()
            If Peek() = "("c Then
                Pos += 1
                Dim V As Double = Sum()
                Pos += 1
                Return V
            End If
            While Char.IsLetterOrDigit(Peek()) OrElse Peek() = "."c
                Pos += 1
            End While
            Dim Word As String = S.Substring(Start, Pos - Start)
            Select Case Word
                Case "t" : Return T
                Case "pi" : Return Math.PI
                Case "sin" : Return Math.Sin(Factor())
                Case "cos" : Return Math.Cos(Factor())
            End Select
            ' Numbers are parsed with the invariant culture, so "7.5" reads with a dot whatever
            ' the thread culture is.
            Return Double.Parse(Word, CultureInfo.InvariantCulture)
        End Function
    End Class

    ''' <summary>Draws the involute with the page's values and returns its spline.</summary>
    Private Function DrawInvolute(Diameter As Double, StartAngle As Double, Turns As Double, Clockwise As Boolean) As SketchSpline
        ' Page boxes are 10 for diameter, 11 for start angle and 12 for turns. Option 13 is
        ' clockwise and 14 counter-clockwise. After OK the active sketch must hold exactly one
        ' segment, the spline.
        Dim Doc As PartDoc = PartWithOpenSketch()
        App.ClickCommand(Menu(DataContainer._LangStr.MainMenu.InvoluteCurveName))
        Dim Page As PropertyManagerPage2 = App.ActivePage
        Page.SetNumber(10, Diameter)
        Page.SetNumber(11, StartAngle)
        Page.SetNumber(12, Turns)
        Page.SetOption(If(Clockwise, 13, 14))
        Page.PressOk()
        Dim Segs As Object() = CType(CType(Doc.SketchManager.ActiveSketch, Sketch).GetSketchSegments(), Object())
        Assert.Single(Segs)
        Return CType(Segs(0), SketchSpline)
    End Function

    <Fact>
    Public Sub InvoluteCurve_DrawsTheInvoluteOfTheBaseCircle()
        ' A diameter of 0.02 m is a radius of 10 mm in the equations, and 1.5 turns add 1.5 × 2π =
        ' 3π to the start angle.
        Dim Spline As SketchSpline = DrawInvolute(0.02, Math.PI / 2, 1.5, False)

        ' The range runs from the start angle over 1.5 turns; the curve is in millimetres.
        Assert.Equal(Math.PI / 2, Expr.Eval(Spline.RangeStart, 0), Tol)
        Assert.Equal(Math.PI / 2 + 3 * Math.PI, Expr.Eval(Spline.RangeEnd, 0), Tol)
        ' An empty Z expression keeps the curve in the sketch plane.
        Assert.Equal("", Spline.ZExpression)
        For Each T As Double In {Math.PI / 2, 2.0, 7.5}
            ' The involute of a circle of radius 10: the string unwound by the arc length r*t.
            Assert.Equal(10 * (Math.Cos(T) + T * Math.Sin(T)), Expr.Eval(Spline.XExpression, T), Tol)
            Assert.Equal(10 * (Math.Sin(T) - T * Math.Cos(T)), Expr.Eval(Spline.YExpression, T), Tol)
        Next

        ' Under a culture with a decimal comma the equations still take points: radius 7.5 mm.
        Dim Culture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
            ' A diameter of 0.015 m gives the 7.5 mm radius below.
            Spline = DrawInvolute(0.015, Math.PI / 2, 1, False)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
        Assert.Equal(Math.PI / 2, Expr.Eval(Spline.RangeStart, 0), Tol)
        ' At t = 2 the expected x is 7.5·(cos 2 + 2·sin 2). A comma in the equation text would
        ' fail Double.Parse or the end-of-text assert.
        Assert.Equal(7.5 * (Math.Cos(2.0) + 2 * Math.Sin(2.0)), Expr.Eval(Spline.XExpression, 2.0), Tol)
    End Sub

    <Fact>
    Public Sub InvoluteCurve_ClockwiseMirrorsCounterClockwiseInY()
        ' Each DrawInvolute call opens its own part, so the two splines do not share a sketch.
        Dim Ccw As SketchSpline = DrawInvolute(0.01, 0, 1, False)
        Dim Cw As SketchSpline = DrawInvolute(0.01, 0, 1, True)

        Assert.Equal(Expr.Eval(Ccw.RangeEnd, 0), Expr.Eval(Cw.RangeEnd, 0), Tol)
        For Each T As Double In {0.5, 3.0, 6.0}
            Assert.Equal(Expr.Eval(Ccw.XExpression, T), Expr.Eval(Cw.XExpression, T), Tol)
            Assert.Equal(-Expr.Eval(Ccw.YExpression, T), Expr.Eval(Cw.YExpression, T), Tol)
        Next
        ' Counter-clockwise leaves the base circle at (5, 0) upwards.
        Assert.True(Expr.Eval(Ccw.YExpression, 1.0) > 0)
    End Sub
#End Region

#Region "Iso lines and mid spline"
    Private Shared Function LastSketchLines(Doc As ModelDoc2) As List(Of SketchLine)
        ' The last sketch in tree order is taken as the command's output. Every segment must be a
        ' line before the cast.
        Dim S As Sketch = Sketches(Doc).Last()
        Assert.True(S.Segments.All(Function(g) TypeOf g Is SketchLine))
        Return S.Segments.Cast(Of SketchLine)().ToList()
    End Function

    <Fact>
    Public Sub IsoLines_JoinTwoStraightEdgesAtEqualSteps()
        Dim Doc As PartDoc = CType(App.OpenDocument(New PartDoc), PartDoc)
        ' The box spans (0,0,0) to (0.1,0.05,0.02). Both edges are found by exact vertex
        ' coordinates, so each runs in +x: Bottom at y = 0, z = 0 and Top at y = 0.05, z = 0.02.
        Dim Box As Body2 = Doc.AddBody(Body2.MakeBox(P(0, 0, 0), P(0.1, 0.05, 0.02)))
        Dim Bottom As Edge = Box.AllEdges().Find(Function(e) e.StartVertex.Point.SequenceEqual(P(0, 0, 0)) AndAlso e.EndVertex.Point.SequenceEqual(P(0.1, 0, 0)))
        Dim Top As Edge = Box.AllEdges().Find(Function(e) e.StartVertex.Point.SequenceEqual(P(0, 0.05, 0.02)) AndAlso e.EndVertex.Point.SequenceEqual(P(0.1, 0.05, 0.02)))

        RunIsoPage(DataContainer._LangStr.MainMenu.IsoLinesName, Bottom, Top, 5)

        Dim Lines As List(Of SketchLine) = LastSketchLines(Doc)
        Assert.Equal(5, Lines.Count)
        For k As Integer = 0 To 4
            Dim Ends As Double()() = LineEnds(Lines(k))
            ' Five lines with both ends included split the 0.1 length into four steps of 0.025, so
            ' x = 0, 0.025, …, 0.1 on both edges.
            AssertPoint(P(0.025 * k, 0, 0), Ends(0))
            AssertPoint(P(0.025 * k, 0.05, 0.02), Ends(1))
        Next
        ' The loft surface is hidden, as the page's default asks.
        Assert.False(Doc.Bodies.Single(Function(b) b.BodyType = SolidWorks.Interop.swconst.swBodyType_e.swSheetBody).Visible)
    End Sub

    <Fact>
    Public Sub IsoLines_RunFromALineToAnArcAtEqualParameter()
        Dim Doc As PartDoc = CType(App.OpenDocument(New PartDoc), PartDoc)
        ' A line from (0,0) to (0.1,0), and an arc about (0.05, 0.05) of radius 0.05 from (0.1,
        ' 0.05) to (0, 0.05).
        Dim S As Sketch = SketchOf(Doc, {P(0, 0, 0), P(0.1, 0, 0)}, {P(0.05, 0.05, 0), P(0.1, 0.05, 0), P(0, 0.05, 0)})

        ' The arc is picked near its (0, 0.05) end, so that section starts at x = 0 like the line.
        RunIsoPage(DataContainer._LangStr.MainMenu.IsoLinesName, S.Segments(0), S.Segments(1), 5, SecondAt:=P(0.005, 0.06, 0))

        Dim Lines As List(Of SketchLine) = LastSketchLines(Doc)
        Assert.Equal(5, Lines.Count)
        For k As Integer = 0 To 4
            ' Both sections start at the end nearer the pick: (0, 0) and (0, 0.05), over the arc's top.
            Dim Angle As Double = Math.PI - Math.PI * k / 4
            Dim Ends As Double()() = LineEnds(Lines(k))
            AssertPoint(P(0.025 * k, 0, 0), Ends(0))
            AssertPoint(P(0.05 + 0.05 * Math.Cos(Angle), 0.05 + 0.05 * Math.Sin(Angle), 0), Ends(1))
        Next
    End Sub

    <Fact>
    Public Sub IsoLines_RunBetweenSectionsSketchedOffTheXYPlane()
        Dim Doc As PartDoc = CType(App.OpenDocument(New PartDoc), PartDoc)
        ' A sketch on the plane x = 20 mm: sketch x, y are model y, z. A line and a half circle over it.
        Dim S As Sketch = Doc.SketchManager.ToggleSketch(False, New MathTransform(New Double() {0, 1, 0, 0, 0, 1, 1, 0, 0, 0.02, 0, 0, 1, 0, 0, 0}))
        ' CreateLine takes sketch coordinates, so this line lies on model y at x = 0.02, z = 0.
        Doc.SketchManager.CreateLine(0, 0, 0, 0.1, 0, 0)
        S.AddSegment(New SketchArc With {.CenterPoint = S.NewPoint(P(0.05, 0.05, 0)), .StartPoint = S.NewPoint(P(0.1, 0.05, 0)), .EndPoint = S.NewPoint(P(0, 0.05, 0)), .Radius = 0.05})
        Doc.SketchManager.ToggleSketch(False, Nothing)

        RunIsoPage(DataContainer._LangStr.MainMenu.IsoLinesName, S.Segments(0), S.Segments(1), 5)

        ' Each iso line runs in that plane from the line to the half circle.
        Dim Lines As List(Of SketchLine) = LastSketchLines(Doc)
        Assert.Equal(5, Lines.Count)
        For Each L As SketchLine In Lines
            ' Ordering by model z puts the end on the line (z = 0) first and the end on the arc
            ' second.
            Dim Ends As Double()() = {L.StartPoint.ModelPoint, L.EndPoint.ModelPoint}.OrderBy(Function(e) e(2)).ToArray()
            Assert.Equal(0.02, Ends(0)(0), Tol) : Assert.Equal(0, Ends(0)(2), Tol)
            Assert.Equal(0.02, Ends(1)(0), Tol)
            ' The arc centre (0.05, 0.05) in sketch space is (0.02, 0.05, 0.05) in the model. A
            ' distance of 0.05 puts the end on the half circle.
            Assert.Equal(0.05, Vec3.Dist(Ends(1), P(0.02, 0.05, 0.05)), Tol)
        Next
    End Sub

    <Fact>
    Public Sub IsoLinesAndMidSpline_RunBetweenTwoClosedCircularEdges()
        Dim Doc As PartDoc = CType(App.OpenDocument(New PartDoc), PartDoc)
        ' The end edges of a cylinder of radius 20 mm and height 50 mm: full circles without vertices.
        Dim Bottom As New Edge With {.Doc = Doc, .Curve = Curve.MakeCircle(P(0, 0, 0), P(0, 0, 1), 0.02)}
        Dim Top As New Edge With {.Doc = Doc, .Curve = Curve.MakeCircle(P(0, 0, 0.05), P(0, 0, 1), 0.02)}

        ' Each section starts where its curve starts; the lines run up the cylinder at equal steps.
        RunIsoPage(DataContainer._LangStr.MainMenu.IsoLinesName, Bottom, Top, 4)
        Dim Lines As List(Of SketchLine) = LastSketchLines(Doc)
        Assert.Equal(4, Lines.Count)
        For k As Integer = 0 To 3
            Dim Ends As Double()() = {Lines(k).StartPoint.ModelPoint, Lines(k).EndPoint.ModelPoint}.OrderBy(Function(e) e(2)).ToArray()
            ' Four lines with both ends included use the parameter 2πk/3. The fourth lands at 2π,
            ' where the circle closes on the first line's point.
            AssertPoint(Bottom.Curve.PointAt(2 * Math.PI * k / 3), Ends(0))
            AssertPoint(Top.Curve.PointAt(2 * Math.PI * k / 3), Ends(1))
        Next

        ' The same document is reused, so the mid spline's sketch is now the last one.
        RunIsoPage(DataContainer._LangStr.MainMenu.MidSplineName, Bottom, Top, 4)
        Dim Points As Object() = CType(CType(Sketches(Doc).Last().Segments.Single(), SketchSpline).GetPoints2(), Object())
        For k As Integer = 0 To 3
            ' Both circles share an axis and a radius of 0.02, so the midpoints lie on the same
            ' circle at the half height z = 0.025.
            AssertPoint(Curve.MakeCircle(P(0, 0, 0.025), P(0, 0, 1), 0.02).PointAt(2 * Math.PI * k / 3), CType(Points(k), SketchPoint).ModelPoint)
        Next
    End Sub

    <Fact>
    Public Sub IsoLines_StartEachSectionAtTheEndNearerWhereItWasPicked()
        Dim Doc As PartDoc = CType(App.OpenDocument(New PartDoc), PartDoc)
        ' Two parallel lines at y = 0 and y = 0.05, each from x = 0 to x = 0.1.
        Dim S As Sketch = SketchOf(Doc, {P(0, 0, 0), P(0.1, 0, 0)}, {P(0, 0.05, 0), P(0.1, 0.05, 0)})

        ' Both sections are clicked near their ends at x = 100 mm.
        RunIsoPage(DataContainer._LangStr.MainMenu.IsoLinesName, S.Segments(0), S.Segments(1), 3, FirstAt:=P(0.09, 0.001, 0), SecondAt:=P(0.08, 0.049, 0))

        Dim Lines As List(Of SketchLine) = LastSketchLines(Doc)
        For k As Integer = 0 To 2
            ' Three lines from the picked ends give x = 0.1, 0.05 and 0, stepping 0.05 back from x
            ' = 0.1.
            AssertPoint(P(0.1 - 0.05 * k, 0, 0), LineEnds(Lines(k))(0))
            AssertPoint(P(0.1 - 0.05 * k, 0.05, 0), LineEnds(Lines(k))(1))
        Next
    End Sub

    <Theory>
    <InlineData(True, 3)>
    <InlineData(False, 6)>
    Public Sub IsoLines_InclinationTiltsEachLineAboutItsEndOnTheSecondSection(RemoveInitial As Boolean, ExpectedLines As Integer)
        Dim Doc As PartDoc = CType(App.OpenDocument(New PartDoc), PartDoc)
        Dim S As Sketch = SketchOf(Doc, {P(0, 0, 0), P(0.1, 0, 0)}, {P(0, 0.05, 0), P(0.1, 0.05, 0)})

        RunIsoPage(DataContainer._LangStr.MainMenu.IsoLinesName, S.Segments(0), S.Segments(1), 3, 0.1, RemoveInitial)

        Dim Lines As List(Of SketchLine) = LastSketchLines(Doc)
        Assert.Equal(ExpectedLines, Lines.Count)
        ' Tilted lines are those whose first-section end leaves z = 0 by more than 1e-6. Flat
        ' lines stay in the XY plane.
        Dim Tilted As List(Of SketchLine) = Lines.FindAll(Function(l) Math.Abs(LineEnds(l)(0)(2)) > 0.000001)
        Assert.Equal(3, Tilted.Count)
        For k As Integer = 0 To 2
            ' The end on the first section leaves the flat loft by length * tan(angle) along its normal.
            Dim Ends As Double()() = LineEnds(Tilted(k))
            ' Each line spans the 0.05 gap in y, so its first end rises 0.05·tan(0.1) ≈ 0.00502
            ' along z, the normal of the flat loft.
            AssertPoint(P(0.05 * k, 0, 0.05 * Math.Tan(0.1)), Ends(0))
            AssertPoint(P(0.05 * k, 0.05, 0), Ends(1))
        Next
    End Sub

    <Fact>
    Public Sub MidSpline_RunsThroughTheMidpointsOfTheIsoLines()
        Dim Doc As PartDoc = CType(App.OpenDocument(New PartDoc), PartDoc)
        Dim S As Sketch = SketchOf(Doc, {P(0, 0, 0), P(0.1, 0, 0)}, {P(0.05, 0.05, 0), P(0.1, 0.05, 0), P(0, 0.05, 0)})

        RunIsoPage(DataContainer._LangStr.MainMenu.MidSplineName, S.Segments(0), S.Segments(1), 5, SecondAt:=P(0.005, 0.06, 0))

        Dim Spline As SketchSpline = CType(Sketches(Doc).Last().Segments.Single(), SketchSpline)
        Dim Points As Object() = CType(Spline.GetPoints2(), Object())
        Assert.Equal(5, Points.Length)
        For k As Integer = 0 To 4
            Dim Angle As Double = Math.PI - Math.PI * k / 4
            ' Each point is the average of the line end (0.025k, 0, 0) and the arc point. k = 0
            ' gives (0, 0.025); k = 2 gives (0.05, 0.05).
            AssertPoint(P((0.025 * k + 0.05 + 0.05 * Math.Cos(Angle)) / 2, (0.05 + 0.05 * Math.Sin(Angle)) / 2, 0), CType(Points(k), SketchPoint).ModelPoint)
        Next
        ' The iso-line sketch is blanked, so only the spline shows.
        Assert.True(Sketches(Doc)(Sketches(Doc).Count - 2).Blanked)
    End Sub

    <Fact>
    Public Sub MidSpline_OkStaysDisabledUntilBothSectionsArePicked()
        Dim Doc As PartDoc = CType(App.OpenDocument(New PartDoc), PartDoc)
        Dim S As Sketch = SketchOf(Doc, {P(0, 0, 0), P(0.1, 0, 0)}, {P(0, 0.05, 0), P(0.1, 0.05, 0)})
        App.ClickCommand(Menu(DataContainer._LangStr.MainMenu.MidSplineName))
        Dim Page As PropertyManagerPage2 = App.ActivePage

        ' OK is checked with no section picked, then with one, then with both.
        Assert.False(Page.IsOkEnabled)
        Page.Pick(10, S.Segments(0))
        Assert.False(Page.IsOkEnabled)
        Page.Pick(11, S.Segments(1))
        Assert.True(Page.IsOkEnabled)
    End Sub
#End Region

#Region "Generate sections"
    ''' <summary>A part with a box 0.1 x 0.05 x 0.3 and a base plane z = 0.</summary>
    Private Function BoxPart(ByRef Base As RefPlane) As PartDoc
        ' The base plane is named "Front Plane", and AssertSections uses that name to tell it
        ' apart from the generated planes. ByRef hands it back for picking.
        Dim Doc As PartDoc = CType(App.OpenDocument(New PartDoc), PartDoc)
        Doc.AddBody(Body2.MakeBox(P(0, 0, 0), P(0.1, 0.05, 0.3)))
        Base = New RefPlane With {.Name = "Front Plane", .TypeName = "RefPlane"}
        Doc.AddFeature(Base)
        Return Doc
    End Function

    ''' <summary>Each new plane is hidden and holds a sketch with the box's outline at its offset.</summary>
    Private Shared Sub AssertSections(Doc As PartDoc, ParamArray Offsets As Double())
        ' Planes are taken in feature order, and the i-th plane must sit at Offsets(i), so the
        ' order of creation is checked too.
        Dim Planes As List(Of RefPlane) = Doc.Features.OfType(Of RefPlane)().Where(Function(p) p.Name <> "Front Plane").ToList()
        Assert.Equal(Offsets.Length, Planes.Count)
        For i As Integer = 0 To Offsets.Length - 1
            Dim Plane As RefPlane = Planes(i)
            Assert.Equal(Offsets(i), Plane.Offset, Tol)
            Assert.False(Plane.Visible)
            ' Each plane must own exactly one sketch, matched by PlaneEntity reference.
            Dim Section As Sketch = Sketches(Doc).Single(Function(s) s.PlaneEntity Is Plane)
            ' The sketch must list every body of the document as intersected, in the same order.
            Assert.Equal(Doc.Bodies.ToArray(), Section.IntersectedBodies.ToArray())
            Assert.Equal(4, Section.Segments.Count)
            Dim Corners As New HashSet(Of String)
            For Each L As SketchLine In Section.Segments
                For Each Pt As Double() In {L.StartPoint.ModelPoint, L.EndPoint.ModelPoint}
                    Assert.Equal(Offsets(i), Pt(2), Tol)
                    ' Corners are rounded to 6 places and joined as text. The expected keys use a
                    ' dot, so this relies on the thread culture writing decimals with a dot.
                    Corners.Add(Math.Round(Pt(0), 6) & ";" & Math.Round(Pt(1), 6))
                Next
            Next
            ' The set collapses the repeated line ends, so the four lines must meet exactly the
            ' four corners of the 0.1 × 0.05 cross-section.
            Assert.True(Corners.SetEquals({"0;0", "0;0.05", "0.1;0", "0.1;0.05"}))
        Next
    End Sub

    <Fact>
    Public Sub GenerateSections_ByPoints_CutsAParallelPlaneThroughEachPoint()
        Dim Base As RefPlane = Nothing
        Dim Doc As PartDoc = BoxPart(Base)
        Dim S As Sketch = Doc.SketchManager.ToggleSketch(True, Nothing)
        ' The point's z of 0.12 is the offset expected for its plane.
        Dim Pt As SketchPoint = Doc.SketchManager.CreatePoint(0.05, 0.02, 0.12)
        Doc.SketchManager.ToggleSketch(True, Nothing)
        Doc.ClearSelection2(True)
        ' Any end vertex with z exactly 0.3 will do. The exact comparison holds because the box
        ' was built with 0.3.
        Dim TopCorner As Vertex = Doc.Bodies(0).AllEdges().Select(Function(e) e.EndVertex).First(Function(v) v.Point(2) = 0.3)

        App.ClickCommand(Menu(DataContainer._LangStr.MainMenu.GenerateSectionsName))
        Dim Page As PropertyManagerPage2 = App.ActivePage
        ' Box 10 takes the base plane, and box 11 takes both the sketch point and the vertex.
        Page.Pick(10, Base)
        Page.Pick(11, Pt)
        Page.Pick(11, TopCorner)
        Page.PressOk()

        ' Sketch points first, then vertices.
        AssertSections(Doc, 0.12, 0.3)
    End Sub

    ''' <summary>
    ''' Option 16 takes a step in box 14: 0.1 from 0 to 0.3 gives 0, 0.1, 0.2 and 0.3. Option 17
    ''' takes a count in box 15: 3 gives the same four planes, since both ends are included. A value
    ''' of 0 in either gives one plane.
    ''' </summary>
    <Theory>
    <InlineData(16, 14, 0.1, 4)>
    <InlineData(17, 15, 3, 4)>
    <InlineData(17, 15, 0, 1)>
    <InlineData(16, 14, 0, 1)>
    Public Sub GenerateSections_FromStartToEnd_IncludeBothEnds(ModeOption As Integer, ValueBox As Integer, Value As Double, Planes As Integer)
        Dim Base As RefPlane = Nothing
        Dim Doc As PartDoc = BoxPart(Base)

        App.ClickCommand(Menu(DataContainer._LangStr.MainMenu.GenerateSectionsName))
        Dim Page As PropertyManagerPage2 = App.ActivePage
        Page.Pick(10, Base)
        ' Group 2 switches to a start-to-end range, with the start in box 12 and the end in box
        ' 13.
        Page.SetGroupCheck(2, True)
        Page.SetOption(ModeOption)
        Page.SetNumber(12, 0)
        Page.SetNumber(13, 0.3)
        Page.SetNumber(ValueBox, Value)
        Page.PressOk()

        ' 0 levels, or a step of 0, give the start plane alone.
        AssertSections(Doc, New Double() {0, 0.1, 0.2, 0.3}.Take(Planes).ToArray())
    End Sub

    <Fact>
    Public Sub GenerateSections_InAnAssembly_CutsTheBodiesOfEveryComponent()
        Dim Box As New PartDoc With {.Title = "Box"}
        Box.AddBody(Body2.MakeBox(P(0, 0, 0), P(0.1, 0.05, 0.3)))
        Dim Assy As AssemblyDoc = CType(App.OpenDocument(New AssemblyDoc), AssemblyDoc)
        ' The same part is added twice: once in place, and once with an identity rotation and a
        ' translation of 0.2 along x.
        Assy.AddComponent(Box, New MathTransform)
        Assy.AddComponent(Box, New MathTransform(New Double() {1, 0, 0, 0, 1, 0, 0, 0, 1, 0.2, 0, 0, 1, 0, 0, 0}))
        Dim Base As New RefPlane With {.Name = "Front Plane", .TypeName = "RefPlane"}
        Assy.AddFeature(Base)

        App.ClickCommand(Menu(DataContainer._LangStr.MainMenu.GenerateSectionsName))
        Dim Page As PropertyManagerPage2 = App.ActivePage
        Page.Pick(10, Base)
        Page.SetGroupCheck(2, True)
        ' With start and end both at 0.1 there is a single level, at z = 0.1.
        Page.SetNumber(12, 0.1)
        Page.SetNumber(13, 0.1)
        Page.PressOk()

        ' One level; its sketch outlines both boxes, the second moved 0.2 along x.
        Dim Section As Sketch = Sketches(Assy).Single()
        Assert.Equal(2, Section.IntersectedBodies.Count)
        ' Eight lines is four per box outline.
        Assert.Equal(8, Section.Segments.Count)
        Dim Xs As Double() = Section.Segments.Cast(Of SketchLine)().SelectMany(Function(l) {l.StartPoint.ModelPoint(0), l.EndPoint.ModelPoint(0)}).Select(Function(x) Math.Round(x, 6)).Distinct().OrderBy(Function(x) x).ToArray()
        ' x = 0 and 0.1 come from the first box, and 0.2 and 0.3 from the moved copy.
        Assert.Equal({0, 0.1, 0.2, 0.3}, Xs)
    End Sub

    <Fact>
    Public Sub GenerateSections_Cancel_MakesNothing()
        Dim Base As RefPlane = Nothing
        Dim Doc As PartDoc = BoxPart(Base)
        ' The feature count is taken after the base plane is added, so Cancel must add nothing,
        ' even after a pick and the range group are set.
        Dim Before As Integer = Doc.Features.Count

        App.ClickCommand(Menu(DataContainer._LangStr.MainMenu.GenerateSectionsName))
        Dim Page As PropertyManagerPage2 = App.ActivePage
        Page.Pick(10, Base)
        Page.SetGroupCheck(2, True)
        Page.PressCancel()

        Assert.Equal(Before, Doc.Features.Count)
    End Sub
#End Region

End Class

''' <summary>Vector helpers for the curves tests.</summary>
Friend Module Vec3
    Public Function Dist(A As Double(), B As Double()) As Double
        ' Euclidean distance in 3D. For (0.05, 0.05, 0) and (0.1, 0.05, 0) it is 0.05, the arc
        ' radius used above.
        Return Math.Sqrt((A(0) - B(0)) ^ 2 + (A(1) - B(1)) ^ 2 + (A(2) - B(2)) ^ 2)
    End Function
End Module
