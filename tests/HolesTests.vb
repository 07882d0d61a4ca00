Imports SolidWorks.Interop.swconst

''' <summary>
''' Issue 6: the hole commands, run from SwAddin on a plate 100 x 100 x 10 mm (top face at z = 10 mm)
''' with sketches made for the run. Each cut is read back from the stand-in: its profile circle's
''' centre and diameter, its direction, and its extent (From/To along the direction, from the sketch
''' plane).
''' </summary>
Public Class HolesTests

    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test starts with the settings file and
    ''' Resources folder deleted, fresh add-in state, and a newly connected add-in behind App.
    ''' </summary>
    Public Sub New()
        Host.Reset()
        StartAddin()
    End Sub

#Region "Helpers"
    ''' <summary>A part holding the plate, opened in the host.</summary>
    Private Shared Function Plate() As PartDoc
        ' The part is opened in the host before the body is added. The box's corners are in
        ' metres, so the top face lies at z = 0.01, where the OnTop sketch plane sits.
        Dim Part As New PartDoc
        App.OpenDocument(Part)
        Part.AddBody(Body2.MakeBox(New Double() {0, 0, 0}, New Double() {0.1, 0.1, 0.01}))
        Return Part
    End Function

    Private Shared Function Face(Part As PartDoc, Normal As Double()) As Face2
        ' Normals are compared element by element with exact equality, so callers pass exact unit
        ' vectors such as {0, 0, 1} or {1, 0, 0}. First throws if no face of the first body
        ' matches.
        Return Part.Bodies(0).Faces.First(Function(f) f.Surface.Normal.SequenceEqual(Normal))
    End Function

    ''' <summary>A closed 2D sketch with the given sketch-to-model transform and points (sketch x, y).</summary>
    Private Shared Function PointSketch(Part As PartDoc, Transform As Double(), ParamArray XY As Double()()) As Sketch
        ' ToggleSketch(False, transform) opens a 2D sketch placed by the transform; the second
        ' call with Nothing closes it. The sketch returned by the opening call is the one handed
        ' back. Each point is made at sketch z = 0.
        Dim S As Sketch = Part.SketchManager.ToggleSketch(False, New MathTransform(Transform))
        For Each P As Double() In XY
            Part.SketchManager.CreatePoint(P(0), P(1), 0)
        Next
        Part.SketchManager.ToggleSketch(False, Nothing)
        Return S
    End Function

    ''' <summary>A closed 3D sketch of lines, each given as start and end (model coordinates).</summary>
    Private Shared Function LineSketch(Part As PartDoc, ParamArray Lines As Double()()) As Sketch
        ' Passing True opens a 3D sketch, so each line's six numbers are model coordinates and no
        ' transform is needed.
        Dim S As Sketch = Part.SketchManager.ToggleSketch(True, Nothing)
        For Each L As Double() In Lines
            Part.SketchManager.CreateLine(L(0), L(1), L(2), L(3), L(4), L(5))
        Next
        Part.SketchManager.ToggleSketch(False, Nothing)
        Return S
    End Function

    Private Shared Function Cuts(Part As ModelDoc2) As List(Of CutFeature)
        ' Features keep their creation order, and the tests index the result by position,
        ' expecting cuts in the order their points or segments were picked.
        Return Part.Features.OfType(Of CutFeature)().ToList()
    End Function

    Private Shared Sub Near(Expected As Double, Actual As Double)
        ' The tolerance is 1e-9 m and both bounds are inclusive. An expected
        ' Double.PositiveInfinity still passes against an infinite actual value, because infinity
        ' minus or plus 1e-9 stays infinite.
        Assert.InRange(Actual, Expected - 0.000000001, Expected + 0.000000001)
    End Sub

    Private Shared Sub Near(Expected As Double(), Actual As Double())
        ' Only the first three entries are compared; a shorter array throws
        ' IndexOutOfRangeException.
        For i As Integer = 0 To 2
            Near(Expected(i), Actual(i))
        Next
    End Sub

    ''' <summary>
    ''' Example: A = {0.02, 0.02, 0.03}, B = {0.02, 0.02, -0.01} gives D = {0, 0, -0.04}, L = 0.04
    ''' and the unit {0, 0, -1}. If A equals B, L is 0 and every component becomes NaN, which fails
    ''' any Near check.
    ''' </summary>
    Private Shared Function Unit(A As Double(), B As Double()) As Double()
        Dim D As Double() = {B(0) - A(0), B(1) - A(1), B(2) - A(2)}
        Dim L As Double = Math.Sqrt(D(0) ^ 2 + D(1) ^ 2 + D(2) ^ 2)
        Return New Double() {D(0) / L, D(1) / L, D(2) / L}
    End Function

    Private Shared Function Distance(A As Double(), B As Double()) As Double
        Return Math.Sqrt((B(0) - A(0)) ^ 2 + (B(1) - A(1)) ^ 2 + (B(2) - A(2)) ^ 2)
    End Function

    ''' <summary>
    ''' Checks one cut: circle centre and diameter, and that its axis runs along Axis from Back before
    ''' the centre to Ahead beyond it, whichever way the cut was made.
    ''' </summary>
    Private Shared Sub CheckCut(Cut As CutFeature, Center As Double(), Diameter As Double, Axis As Double(), Back As Double, Ahead As Double)
        ' Single throws unless the cut holds exactly one profile circle.
        Near(Center, Cut.Centers().Single())
        Near(Diameter, Cut.Diameters().Single())
        ' Along is the dot product of the cut's direction and the expected axis. A magnitude of 1
        ' accepts a cut made either way along the axis. Multiplying From and To by Along then
        ' expresses both ends along Axis. Example: Along = -1, From = 0 and To = -0.004 give 0 and
        ' 0.004, so Back = 0 and Ahead = 0.004.
        Dim Along As Double = Cut.Direction(0) * Axis(0) + Cut.Direction(1) * Axis(1) + Cut.Direction(2) * Axis(2)
        Near(1, Math.Abs(Along))
        Near(-Back, Math.Min(Cut.FromDistance * Along, Cut.ToDistance * Along))
        Near(Ahead, Math.Max(Cut.FromDistance * Along, Cut.ToDistance * Along))
    End Sub

    ''' <summary>The text of a Windows Forms message box, as the user reads it.</summary>
    Private Shared Function MessageText(Box As Form) As String
        ' The text is read from a non-public instance field named msgbox_text. If the form has no
        ' such field, GetField returns Nothing and the call throws. Inside a dialog answer, Host's
        ' Give catches that and cancels the dialog.
        Return CStr(Box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Box))
    End Function

    ' Sketch on the top face: sketch x, y = model x, y at z = 10 mm. Sketch on the side face x = 100 mm:
    ' sketch x, y = model y, z.
    Private Shared ReadOnly OnTop As Double() = {1, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0.01, 1, 0, 0, 0}
    ''' <summary>
    ''' The first nine numbers map sketch x to model y, sketch y to model z and the sketch normal to
    ''' model x. The translation moves the plane to x = 0.1. Example: sketch point (0.03, 0.005)
    ''' lands at model (0.1, 0.03, 0.005).
    ''' </summary>
    Private Shared ReadOnly OnSide As Double() = {0, 1, 0, 0, 0, 1, 1, 0, 0, 0.1, 0, 0, 1, 0, 0, 0}
#End Region

    ' Page control IDs of the three hole pages.
    Private Const NormalFace As Integer = 10, NormalPoints As Integer = 11, NormalDiameter As Integer = 13
    Private Const NormalOffset As Integer = 14, NormalDepth As Integer = 15, NormalDepthGroup As Integer = 3, NormalOffsetGroup As Integer = 4
    ''' <summary>
    ''' The IDs are per page. The Simple and Advanced pages share 11 for diameter and 12 for
    ''' segments, which is what lets the circle test drive both pages with the Simple constants.
    ''' </summary>
    Private Const SimpleDiameter As Integer = 11, SimpleSegments As Integer = 12, SimpleStart As Integer = 13, SimpleEnd As Integer = 14, SimpleExtGroup As Integer = 2
    Private Const AdvDiameter As Integer = 11, AdvSegments As Integer = 12, AdvFace As Integer = 13, AdvOffset As Integer = 14, AdvDepth As Integer = 15, AdvOffsetGroup As Integer = 4

    ''' <summary>A cut through all on the top face with the given profile sketch (a user's own cut).</summary>
    Private Shared Function UserCut(Part As PartDoc, Draw As Action(Of SketchManager)) As CutFeature
        ' The selection is cleared first so that the top face is the only selected entity when
        ' InsertSketch opens a sketch on it. Draw then adds the profile in that sketch's
        ' coordinates. The cast throws if FeatureCut3 returns anything other than a CutFeature.
        Part.ClearSelection2(True)
        Face(Part, {0, 0, 1}).Select4(False, Nothing)
        Part.SketchManager.InsertSketch(True)
        Draw(Part.SketchManager)
        Return CType(Part.FeatureManager.FeatureCut3(True, False, False, 1, 0, 0, 0, False, False, False, False, 0, 0, False, False, False, False, False, False, True, False, True, True, 0, 0, False), CutFeature)
    End Function

    ''' <summary>A plate with a round cut, a rectangular cut, a wizard hole and another feature.</summary>
    Private Shared Function PlateWithHoles(ByRef Round As Feature, ByRef Square As Feature, ByRef Wizard As Feature, ByRef Other As Feature) As PartDoc
        Dim Part As PartDoc = Plate()
        ' Other is added first and stands for a non-hole feature. Round uses a 4 mm radius circle
        ' at (20, 20) mm. Square is a closed 10 mm square of four lines. Wizard has the type name
        ' HoleWzd. The suppress tests expect only Round and Wizard to be suppressed.
        Other = Part.AddFeature(New Feature With {.Name = "Boss-Extrude1", .TypeName = "Extrusion"})
        Round = UserCut(Part, Sub(M) M.CreateCircleByRadius(0.02, 0.02, 0, 0.004))
        Square = UserCut(Part, Sub(M)
                                   M.CreateLine(0.05, 0.05, 0, 0.06, 0.05, 0) : M.CreateLine(0.06, 0.05, 0, 0.06, 0.06, 0)
                                   M.CreateLine(0.06, 0.06, 0, 0.05, 0.06, 0) : M.CreateLine(0.05, 0.06, 0, 0.05, 0.05, 0)
                               End Sub)
        Wizard = Part.AddFeature(New Feature With {.Name = "CBORE1", .TypeName = "HoleWzd"})
        Return Part
    End Function

    ' The four jobs.

    <Fact>
    Public Sub NormalHolesCutsBlindHolesIntoTheFaceAtEachPoint()
        Dim Part As PartDoc = Plate()
        Dim S As Sketch = PointSketch(Part, OnTop, {0.02, 0.03}, {0.05, 0.05}, {0.08, 0.07})

        App.ClickCommand("Holes normal to surface")
        Dim Page = App.ActivePage
        ' The face is picked before the points. Pick returns whether the page accepted the entity
        ' in that box.
        Assert.True(Page.Pick(NormalFace, Face(Part, {0, 0, 1})))
        For Each P As SketchPoint In S.Points
            Assert.True(Page.Pick(NormalPoints, P))
        Next
        Page.SetNumber(NormalDiameter, 0.006)
        ' Checking the depth group makes the cuts blind. In the side-face test the group stays
        ' unchecked and the cuts run through all, even though a depth is typed.
        Page.SetGroupCheck(NormalDepthGroup, True)
        Page.SetNumber(NormalDepth, 0.004)
        Page.PressOk()

        Dim Made As List(Of CutFeature) = Cuts(Part)
        Assert.Equal(3, Made.Count)
        For i As Integer = 0 To 2
            ' With OnTop's identity rotation, each centre is the point's sketch x and y at z =
            ' 0.01. The axis points into the plate, with nothing behind the face and 4 mm ahead.
            CheckCut(Made(i), New Double() {S.Points(i).X, S.Points(i).Y, 0.01}, 0.006, {0, 0, -1}, 0, 0.004)
            Near(New Double() {0, 0, -1}, Made(i).Direction)
            Assert.Equal(swEndConditions_e.swEndCondBlind, CType(Made(i).EndCondition1, swEndConditions_e))
            ' The offset group is left unchecked, so the start condition stays zero rather than
            ' swStartOffset.
            Assert.Equal(0, Made(i).StartCondition)
        Next
        ' Reference planes the command creates along the way must all be hidden once it ends.
        Assert.All(Part.Features.OfType(Of RefPlane)(), Sub(p) Assert.False(p.Visible))
    End Sub

    <Fact>
    Public Sub SimpleHolesCutAlongEachLineAndSplineWithExtensions()
        Dim Part As PartDoc = Plate()
        Dim A As Double() = {0.02, 0.02, 0.03}, B As Double() = {0.02, 0.02, -0.01}
        Dim C As Double() = {0.05, 0.05, 0.02}, D As Double() = {0.07, 0.05, -0.02}
        ' A to B runs straight down through the plate, from z = 30 mm to -10 mm. C to D slants
        ' across it.
        Dim S As Sketch = LineSketch(Part, New Double() {A(0), A(1), A(2), B(0), B(1), B(2)}, New Double() {C(0), C(1), C(2), D(0), D(1), D(2)})
        Dim Spline As SketchSpline = S.AddSpline(New Double()() {New Double() {0.08, 0.08, 0.03}, New Double() {0.08, 0.085, 0.015}, New Double() {0.08, 0.09, -0.005}})

        App.ClickCommand("Simple Holes along vector")
        Dim Page = App.ActivePage
        For Each Segment As SketchSegment In S.Segments
            Assert.True(Page.Pick(SimpleSegments, Segment))
        Next
        Page.SetNumber(SimpleDiameter, 0.005)
        Page.SetGroupCheck(SimpleExtGroup, True)
        Page.SetNumber(SimpleStart, 0.002)
        Page.SetNumber(SimpleEnd, 0.003)
        Page.PressOk()

        Dim Made As List(Of CutFeature) = Cuts(Part)
        Assert.Equal(3, Made.Count)
        ' The start extension appears as Back = 2 mm before the line's start. Ahead is the line
        ' length plus the end extension; for A to B that is 0.04 + 0.003 = 0.043.
        CheckCut(Made(0), A, 0.005, Unit(A, B), 0.002, Distance(A, B) + 0.003)
        CheckCut(Made(1), C, 0.005, Unit(C, D), 0.002, Distance(C, D) + 0.003)
        ' A spline's cut leaves along its first span; its depth is the straight distance between its ends.
        Dim P0 As Double() = {0.08, 0.08, 0.03}, P1 As Double() = {0.08, 0.085, 0.015}, P2 As Double() = {0.08, 0.09, -0.005}
        ' Here the first span is P0 to P1 = {0, 0.005, -0.015}, of length about 0.01581. The
        ' end-to-end distance from P0 to P2 is about 0.03640, so Ahead is about 0.03940.
        CheckCut(Made(2), P0, 0.005, Unit(P0, P1), 0.002, Distance(P0, P2) + 0.003)
        ' The cuts must extend both ways from the sketch plane, because the start extension puts
        ' part of each hole behind its start point.
        Assert.All(Made, Sub(m) Assert.False(m.SingleEnded))
    End Sub

    <Fact>
    Public Sub AdvancedHolesCutFromTheFarEndToADepthPastTheFace()
        Dim Part As PartDoc = Plate()
        ' The first line meets the top face near its end, the second near its start.
        Dim A As Double() = {0.02, 0.02, 0.04}, B As Double() = {0.02, 0.02, 0.005}
        ' A to B crosses z = 10 mm 5 mm before B. C to D crosses it just after C. Each cut must
        ' begin at the end farther from the face: A for the first line and D for the second.
        Dim C As Double() = {0.05, 0.06, 0.008}, D As Double() = {0.07, 0.06, 0.05}
        Dim S As Sketch = LineSketch(Part, New Double() {A(0), A(1), A(2), B(0), B(1), B(2)}, New Double() {C(0), C(1), C(2), D(0), D(1), D(2)})

        App.ClickCommand("Advanced Holes along vector")
        Dim Page = App.ActivePage
        For Each Segment As SketchSegment In S.Segments
            Assert.True(Page.Pick(AdvSegments, Segment))
        Next
        Assert.True(Page.Pick(AdvFace, Face(Part, {0, 0, 1})))
        Page.SetNumber(AdvDiameter, 0.003)
        Page.SetNumber(AdvDepth, 0.004)
        Page.PressOk()

        Dim Made As List(Of CutFeature) = Cuts(Part)
        Assert.Equal(2, Made.Count)
        ' Where each line meets the plane z = 10 mm.
        Dim I1 As Double() = {0.02, 0.02, 0.01}
        ' C to D rises 0.042 in z. Reaching z = 0.01 from C's 0.008 takes the fraction t = 0.002 /
        ' 0.042 of the line, so x = 0.05 + 0.02 t, about 0.050952, while y stays 0.06.
        Dim I2 As Double() = {0.05 + 0.02 * (0.002 / 0.042), 0.06, 0.01}
        ' There is no start offset, so Back is 0. Ahead runs from the far end to the face crossing
        ' plus the 4 mm depth; for A that is 0.03 + 0.004 = 0.034.
        CheckCut(Made(0), A, 0.003, Unit(A, I1), 0, Distance(A, I1) + 0.004)
        CheckCut(Made(1), D, 0.003, Unit(D, I2), 0, Distance(D, I2) + 0.004)
        ' Each cut ends at an offset from a reference plane whose origin is the point where the
        ' line meets the face. Depth1 carries the depth past that plane.
        Near(I1, CType(Made(0).EndSurface, RefPlane).Origin)
        Near(I2, CType(Made(1).EndSurface, RefPlane).Origin)
        Near(Unit(A, I1), Made(0).Direction)
        Near(Unit(D, I2), Made(1).Direction)
        Assert.Equal(swEndConditions_e.swEndCondOffsetFromSurface, CType(Made(0).EndCondition1, swEndConditions_e))
        Near(0.004, Made(0).Depth1)
        ' SWGeneralToolkit gives back the sketch settings it changed for the work.
        Assert.False(Part.SketchManager.AddToDB)
        Assert.True(Part.SketchManager.DisplayWhenAdded)
    End Sub

    <Fact>
    Public Sub SuppressHolesAddsAConfigurationWithTheRoundHolesSuppressed()
        Dim Round As Feature = Nothing, Square As Feature = Nothing, Wizard As Feature = Nothing, Other As Feature = Nothing
        Dim Part As PartDoc = PlateWithHoles(Round, Square, Wizard, Other)
        Dim Question As String = Nothing
        ' The answer is queued before the click because ClickCommand returns only after the modal
        ' question closes. Host's timer gives the answer from inside the dialog's message loop.
        AnswerNextDialog(Sub(f)
                             Question = MessageText(f)
                             Press(f, "Yes")
                         End Sub)

        App.ClickCommand("Suppress Holes")

        Assert.Contains("configuration Holes_Suppressed will", Question)
        ' The new configuration comes after Default and becomes active.
        Assert.Equal({"Default", "Holes_Suppressed"}, Part.Configurations.Select(Function(c) c.Name))
        Assert.Equal("Holes_Suppressed", CType(Part.GetActiveConfiguration(), Configuration).Name)
        Assert.True(Round.IsSuppressedIn("Holes_Suppressed"))
        Assert.True(Wizard.IsSuppressedIn("Holes_Suppressed"))
        Assert.False(Square.IsSuppressedIn("Holes_Suppressed"))
        Assert.False(Other.IsSuppressedIn("Holes_Suppressed"))
        ' Default must keep every feature unsuppressed; only the new configuration carries
        ' suppressions.
        Assert.All(Part.AllFeatures(), Sub(f) Assert.False(f.IsSuppressedIn("Default")))
    End Sub

    ' The rules they rest on.

    <Fact>
    Public Sub NormalHolesThroughAllWithStartOffsetFromAWholeSketchOnASideFace()
        Dim Part As PartDoc = Plate()
        Dim S As Sketch = PointSketch(Part, OnSide, {0.03, 0.005}, {0.07, 0.004})

        App.ClickCommand("Holes normal to surface")
        Dim Page = App.ActivePage
        Page.Pick(NormalFace, Face(Part, {1, 0, 0}))
        ' Picking the whole sketch rather than single points makes every point in it a hole
        ' position.
        Assert.True(Page.Pick(NormalPoints, S))
        Page.SetNumber(NormalDiameter, 0.003)
        ' The depth group is left unchecked, so this depth must be ignored and the end condition
        ' must be through all.
        Page.SetNumber(NormalDepth, 0.02)
        Page.SetGroupCheck(NormalOffsetGroup, True)
        Page.SetNumber(NormalOffset, 0.002)
        Page.PressOk()

        Dim Made As List(Of CutFeature) = Cuts(Part)
        Assert.Equal(2, Made.Count)
        ' A Back of -0.002 means the nearest end of the extent lies 2 mm inside the face along -x,
        ' because the start offset moves the start into the plate. Ahead is unbounded because the
        ' cut runs through all.
        CheckCut(Made(0), New Double() {0.1, 0.03, 0.005}, 0.003, {-1, 0, 0}, -0.002, Double.PositiveInfinity)
        CheckCut(Made(1), New Double() {0.1, 0.07, 0.004}, 0.003, {-1, 0, 0}, -0.002, Double.PositiveInfinity)
        Near(New Double() {-1, 0, 0}, Made(0).Direction)
        Assert.Equal(swEndConditions_e.swEndCondThroughAll, CType(Made(0).EndCondition1, swEndConditions_e))
        Assert.Equal(swStartConditions_e.swStartOffset, CType(Made(0).StartCondition, swStartConditions_e))
        Near(0.002, Made(0).StartOffset)
    End Sub

    <Fact>
    Public Sub CancelOnAHolePageMakesNothing()
        Dim Part As PartDoc = Plate()
        Dim S As Sketch = PointSketch(Part, OnTop, {0.02, 0.03})
        ' The count already includes the sketch, so any feature left behind by the cancelled page
        ' would show up here.
        Dim Before As Integer = Part.Features.Count

        App.ClickCommand("Holes normal to surface")
        App.ActivePage.Pick(NormalFace, Face(Part, {0, 0, 1}))
        App.ActivePage.Pick(NormalPoints, S.Points(0))
        App.ActivePage.PressCancel()

        Assert.Equal(Before, Part.Features.Count)
        ' Cancelling must also leave no sketch open in edit.
        Assert.Null(Part.SketchManager.ActiveSketch)

        ' The same page closed with OK, then shown again, filled and cancelled, cuts only once.
        App.ClickCommand("Holes normal to surface")
        Dim Page = App.ActivePage
        ' One page object is reused. The OK pass makes one cut and the Cancel pass must add
        ' nothing, so exactly one cut remains.
        For Each Close As Action In {New Action(AddressOf Page.PressOk), New Action(AddressOf Page.PressCancel)}
            Page.Show()
            Page.Pick(NormalFace, Face(Part, {0, 0, 1}))
            Page.Pick(NormalPoints, S.Points(0))
            Close()
        Next
        Assert.Single(Cuts(Part))
    End Sub

    <Fact>
    Public Sub SimpleHolesFromAWholeSketchWithoutExtensionsRunEndToEnd()
        Dim Part As PartDoc = Plate()
        Dim A As Double() = {0.03, 0.04, 0.02}, B As Double() = {0.03, 0.04, -0.01}
        Dim C As Double() = {0.06, 0.02, 0.025}, D As Double() = {0.06, 0.05, -0.005}
        ' The third line crosses the plate at z = 20 mm. It is made construction geometry just
        ' below, so picking the whole sketch must skip it and only two cuts appear.
        Dim S As Sketch = LineSketch(Part, New Double() {A(0), A(1), A(2), B(0), B(1), B(2)}, New Double() {C(0), C(1), C(2), D(0), D(1), D(2)}, New Double() {0, 0, 0.02, 0.1, 0.1, 0.02})
        S.Segments(2).ConstructionGeometry = True

        App.ClickCommand("Simple Holes along vector")
        Assert.True(App.ActivePage.Pick(SimpleSegments, S))
        App.ActivePage.SetNumber(SimpleDiameter, 0.004)
        App.ActivePage.PressOk()

        Dim Made As List(Of CutFeature) = Cuts(Part)
        Assert.Equal(2, Made.Count)
        ' Without extensions the extent runs from the start point (Back 0) to the line's end
        ' (Ahead equal to its length).
        CheckCut(Made(0), A, 0.004, Unit(A, B), 0, Distance(A, B))
        CheckCut(Made(1), C, 0.004, Unit(C, D), 0, Distance(C, D))
    End Sub

    <Fact>
    Public Sub HolesAlongVectorSkipACircleAmongTheLines()
        For Each Command As String In {"Simple Holes along vector", "Advanced Holes along vector"}
            Dim Part As PartDoc = Plate()
            ' The sketch is opened and closed by two calls with True. The circle between the lines
            ' must produce no cut on either page.
            Dim S As Sketch = Part.SketchManager.ToggleSketch(True, Nothing)
            Part.SketchManager.CreateLine(0.02, 0.02, 0.03, 0.02, 0.02, 0.005)
            Part.SketchManager.CreateCircleByRadius(0.05, 0.05, 0.02, 0.01)
            Part.SketchManager.CreateLine(0.07, 0.06, 0.03, 0.07, 0.06, 0.005)
            Part.SketchManager.ToggleSketch(True, Nothing)

            App.ClickCommand(Command)
            Assert.True(App.ActivePage.Pick(SimpleSegments, S)) ' the segments box has the same ID on both pages
            ' Only the Advanced page needs a face to measure depth from.
            If Command.StartsWith("Advanced") Then App.ActivePage.Pick(AdvFace, Face(Part, {0, 0, 1}))
            App.ActivePage.SetNumber(SimpleDiameter, 0.004)
            App.ActivePage.PressOk()

            ' One cut per line, from its start; the circle makes none.
            Assert.Equal({0.02, 0.07}, Cuts(Part).Select(Function(c) Math.Round(c.Centers().Single()(0), 9)))
            Assert.False(Part.SketchManager.AddToDB)
        Next
    End Sub

    <Fact>
    Public Sub AdvancedHolesStartOffsetExtendsTheHoleBeyondTheFarEnd()
        Dim Part As PartDoc = Plate()
        Dim A As Double() = {0.04, 0.03, 0.03}, B As Double() = {0.04, 0.03, 0.002}
        Dim S As Sketch = LineSketch(Part, New Double() {A(0), A(1), A(2), B(0), B(1), B(2)})

        App.ClickCommand("Advanced Holes along vector")
        Dim Page = App.ActivePage
        Assert.True(Page.Pick(AdvSegments, S))
        Page.Pick(AdvFace, Face(Part, {0, 0, 1}))
        Page.SetNumber(AdvDiameter, 0.005)
        Page.SetNumber(AdvDepth, 0.003)
        Page.SetGroupCheck(AdvOffsetGroup, True)
        Page.SetNumber(AdvOffset, 0.002)
        Page.PressOk()

        Dim Made As CutFeature = Cuts(Part).Single()
        ' The line meets the top face 20 mm below A, so the extent reaches 0.02 + 0.003 past A.
        ' The 2 mm start offset puts the extent's near end 2 mm before A.
        CheckCut(Made, A, 0.005, {0, 0, -1}, 0.002, 0.02 + 0.003)
        Near(0.002, Made.StartOffset)
    End Sub

    <Fact>
    Public Sub AdvancedHolesMeasureTheDepthFromACylinderFace()
        Dim Part As New PartDoc
        App.OpenDocument(Part)
        ' The cylinder stands on the z axis with a 25 mm radius and 30 mm height. Single relies on
        ' it having exactly one cylindrical face.
        Dim Side As Face2 = Part.AddBody(Body2.MakeCylinder({0, 0, 0}, {0, 0, 1}, 0.025, 0.03)).Faces.Single(Function(f) f.Surface.IsCylinderSurface)
        Dim A As Double() = {0.05, 0, 0.01}, B As Double() = {0.01, 0, 0.01}
        Dim S As Sketch = LineSketch(Part, New Double() {A(0), A(1), A(2), B(0), B(1), B(2)})

        App.ClickCommand("Advanced Holes along vector")
        Dim Page = App.ActivePage
        Assert.True(Page.Pick(AdvSegments, S.Segments(0)))
        Assert.True(Page.Pick(AdvFace, Side))
        Page.SetNumber(AdvDiameter, 0.003)
        Page.SetNumber(AdvDepth, 0.004)
        Page.PressOk()

        ' The radial line meets the face at (25, 0, 10) mm; the cut ends 4 mm past it.
        Dim Made As CutFeature = Cuts(Part).Single()
        Near(New Double() {0.025, 0, 0.01}, CType(Made.EndSurface, RefPlane).Origin)
        ' From A at x = 50 mm toward the axis, the face lies 25 mm away, so Ahead is 0.025 + 0.004
        ' along -x.
        CheckCut(Made, A, 0.003, {-1, 0, 0}, 0, 0.025 + 0.004)
    End Sub

    <Fact>
    Public Sub SuppressHolesAnsweredNoOrCancelChangesNothing()
        Dim Round As Feature = Nothing, Square As Feature = Nothing, Wizard As Feature = Nothing, Other As Feature = Nothing
        Dim Part As PartDoc = PlateWithHoles(Round, Square, Wizard, Other)
        For Each Answer As String In {"No", "Cancel"}
            ' Each pass queues one answer before its own click, so each dialog gets its own
            ' button.
            AnswerNextDialog(Sub(f) Press(f, Answer))
            App.ClickCommand("Suppress Holes")
        Next
        Assert.Equal({"Default"}, Part.Configurations.Select(Function(c) c.Name))
        ' SuppressedIn must be empty, so no feature is suppressed in any configuration.
        Assert.All(Part.AllFeatures(), Sub(f) Assert.Empty(f.SuppressedIn))
    End Sub

    <Fact>
    Public Sub SuppressHolesInAnAssemblyWorksOnTheSelectedComponentsPart()
        Dim Round As Feature = Nothing, Square As Feature = Nothing, Wizard As Feature = Nothing, Other As Feature = Nothing
        Dim Part1 As PartDoc = PlateWithHoles(Round, Square, Wizard, Other)
        Dim Round2 As Feature = Nothing
        ' Only Round2 is kept. It serves to check that the second part's configurations stay
        ' untouched.
        Dim Part2 As PartDoc = PlateWithHoles(Round2, Nothing, Nothing, Nothing)
        Dim Assembly As New AssemblyDoc
        App.OpenDocument(Assembly)
        Dim C1 As Component2 = Assembly.AddComponent(Part1, New MathTransform)
        Dim C2 As Component2 = Assembly.AddComponent(Part2, New MathTransform)
        ' A selection that holds no component, edge, face or vertex (a plane) changes nothing.
        Assembly.AddFeature(New RefPlane With {.Name = "Front Plane", .TypeName = "RefPlane"}).Select2(False, 0)
        AnswerNextDialog(Sub(f) Press(f, "Yes"))
        App.ClickCommand("Suppress Holes")
        Assert.Equal("Default", C1.ReferencedConfiguration)

        ' Selecting C1 makes the command work on Part1 alone. C1 must then reference the new
        ' configuration, while C2 and Part2 stay as they were.
        C1.Select4(False, Nothing, False)
        AnswerNextDialog(Sub(f) Press(f, "Yes"))

        App.ClickCommand("Suppress Holes")

        Assert.Equal("Holes_Suppressed", C1.ReferencedConfiguration)
        Assert.True(Round.IsSuppressedIn("Holes_Suppressed"))
        Assert.True(Wizard.IsSuppressedIn("Holes_Suppressed"))
        Assert.False(Square.IsSuppressedIn("Holes_Suppressed"))
        Assert.Equal("Default", C2.ReferencedConfiguration)
        Assert.Equal({"Default"}, Part2.Configurations.Select(Function(c) c.Name))
        ' Once the command ends, no component may be left as the assembly's edit target.
        Assert.Null(Assembly.GetEditTargetComponent())
    End Sub

End Class
