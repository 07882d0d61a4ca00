Imports System.Globalization
Imports SolidWorks.Interop.swconst

''' <summary>
''' Issue 5: the three Bounding commands, run from SwAddin on bodies the tests build: the box by the
''' part origin, the box by a coordinate system, and the Bounding macro feature (create, edit, rules).
''' </summary>
Public Class BoundingTests

    ''' <summary>
    ''' xUnit builds a new instance for every Fact, so this runs before each test: the host is reset
    ''' first, and the add-in is then started on it.
    ''' </summary>
    Public Sub New()
        Host.Reset()
        StartAddin()
    End Sub

#Region "Helpers"
    Private Shared Sub Click(Name As Item)
        App.ClickCommand(Name.ts())
    End Sub

    ''' <summary>A part holding one box body per {xmin, ymin, zmin, xmax, ymax, zmax}, opened as active.</summary>
    Private Shared Function NewPart(ParamArray Boxes As Double()()) As PartDoc
        ' Bodies are added in argument order, and later tests rely on it, for example when
        ' Part.Bodies(1) is taken to be the second box given.
        Dim Part As New PartDoc
        For Each B As Double() In Boxes
            Part.AddBody(Body2.MakeBox(New Double() {B(0), B(1), B(2)}, New Double() {B(3), B(4), B(5)}))
        Next
        Return App.OpenDocument(Part)
    End Function

    Private Shared Function Shift(X As Double, Y As Double, Z As Double) As MathTransform
        ' Sixteen values in the SolidWorks MathTransform array layout: an identity rotation (nine
        ' values), the translation X, Y, Z in metres, scale 1, then three zeros.
        Return New MathTransform(New Double() {1, 0, 0, 0, 1, 0, 0, 0, 1, X, Y, Z, 1, 0, 0, 0})
    End Function

    Private Shared Function Key(P As Double()) As String
        ' Rounding to six decimals lets points that differ only by floating-point noise compare
        ' equal. Adding 0.0 turns a negative zero into positive zero, so -1E-12 prints as 0.000000
        ' rather than -0.000000 and still matches. The invariant culture keeps a point as the
        ' decimal mark whatever the machine's locale.
        Return String.Join(";", P.Select(Function(v) (Math.Round(v, 6) + 0.0).ToString("0.000000", CultureInfo.InvariantCulture)))
    End Function

    ''' <summary>The distinct end points of a sketch's lines.</summary>
    Private Shared Function Corners(S As Sketch) As SortedSet(Of String)
        ' A sorted set drops the shared ends: a box sketch's 12 lines give 24 end points but only
        ' 8 distinct keys. Arcs and other segments are ignored.
        Dim Result As New SortedSet(Of String)
        For Each L As SketchLine In S.Segments.OfType(Of SketchLine)()
            Result.Add(Key(L.StartPoint.ModelPoint))
            Result.Add(Key(L.EndPoint.ModelPoint))
        Next
        Return Result
    End Function

    Private Shared Function BoxCorners(Min As Double(), Max As Double()) As SortedSet(Of String)
        Dim Result As New SortedSet(Of String)
        ' Bit 0 of i picks Min or Max for x, bit 1 does so for y and bit 2 for z, so 0..7 yields
        ' all eight corners; i = 5 (binary 101) gives (Max x, Min y, Max z).
        For i As Integer = 0 To 7
            Result.Add(Key(New Double() {If((i And 1) = 0, Min(0), Max(0)), If((i And 2) = 0, Min(1), Max(1)), If((i And 4) = 0, Min(2), Max(2))}))
        Next
        Return Result
    End Function

    Private Shared Sub AssertBox(Min As Double(), Max As Double())
        ' Reads the box the add-in last left in DataContainer, so only the most recent run is
        ' checked.
        Dim Actual As Double() = {DataContainer.public_Box_Xmin, DataContainer.public_Box_Ymin, DataContainer.public_Box_Zmin,
                                  DataContainer.public_Box_Xmax, DataContainer.public_Box_Ymax, DataContainer.public_Box_Zmax}
        ' Both sides are joined into one string so that a failure shows all six values at once,
        ' compared after the same six-decimal rounding as Key.
        Assert.Equal(Key(Min) & " " & Key(Max), Key(Actual.Take(3).ToArray()) & " " & Key(Actual.Skip(3).ToArray()))
    End Sub

    ''' <summary>Opens the Bounding page on the active document; Ids gives its control IDs.</summary>
    Private Shared Function OpenBoundingPage(ByRef Ids As BoundingDialogBox) As PropertyManagerPage2
        Click(DataContainer._LangStr.MainMenu.BoundingName)
        Ids = New BoundingDialogBox
        ' Returns whatever page is active after the command, so the intended document must already
        ' be the active one.
        Return App.ActivePage
    End Function

    ''' <summary>The limits, along the frame's axes from its origin, of the corners of the box Min..Max.</summary>
    Private Shared Sub FrameLimits(Axes As Double()(), Origin As Double(), Min As Double(), Max As Double(), ByRef Lo As Double(), ByRef Hi As Double())
        ' Starting from the extreme doubles lets the first corner set both limits; Double.MinValue
        ' is the most negative double, not the smallest positive one.
        Lo = New Double() {Double.MaxValue, Double.MaxValue, Double.MaxValue}
        Hi = New Double() {Double.MinValue, Double.MinValue, Double.MinValue}
        For i As Integer = 0 To 7
            ' Each corner is taken relative to the frame origin before projecting, so the limits
            ' are distances along the axes from that origin.
            Dim P As Double() = {If((i And 1) = 0, Min(0), Max(0)) - Origin(0), If((i And 2) = 0, Min(1), Max(1)) - Origin(1), If((i And 4) = 0, Min(2), Max(2)) - Origin(2)}
            For k As Integer = 0 To 2
                ' Dot product with axis k; this is the coordinate along that axis only when the
                ' axes are unit length and at right angles, as every caller passes them. Example
                ' with the 30 degree frame at (0.01, 0.005, 0): corner (0.1, 0, 0) becomes (0.09,
                ' -0.005, 0), and 0.09 x 0.866025 - 0.005 x 0.5 = 0.075442 along X.
                Dim L As Double = P(0) * Axes(k)(0) + P(1) * Axes(k)(1) + P(2) * Axes(k)(2)
                Lo(k) = Math.Min(Lo(k), L) : Hi(k) = Math.Max(Hi(k), L)
            Next
        Next
    End Sub

    Private Shared Function MacroFeatures(Doc As ModelDoc2) As List(Of Feature)
        ' Macro features are told apart by TypeName alone, so every macro feature in the document
        ' is returned, not only Bounding ones.
        Return Doc.Features.FindAll(Function(f) f.TypeName = "MacroFeature")
    End Function
#End Region

#Region "Jobs"
    <Fact>
    Public Sub PartOriginBoxIsDrawnAroundEachBody()
        ' The second body lies apart from the first, with y from -0.05 to 0, so each body must get
        ' its own box sketch rather than one box around both.
        Dim Part As PartDoc = NewPart({0, 0, 0, 0.1, 0.02, 0.03}, {0.2, -0.05, 0.01, 0.25, 0, 0.04})
        Click(DataContainer._LangStr.MainMenu.BoundingBoxPartCoordinatesName)

        Dim Sketches As List(Of Sketch) = Part.Features.OfType(Of Sketch)().ToList()
        Assert.Equal(2, Sketches.Count)
        Assert.All(Sketches, Sub(S) Assert.Equal(12, S.Segments.OfType(Of SketchLine)().Count()))
        ' The sketches are compared by index, so the test expects them in the order of the bodies.
        Assert.Equal(BoxCorners({0, 0, 0}, {0.1, 0.02, 0.03}), Corners(Sketches(0)))
        Assert.Equal(BoxCorners({0.2, -0.05, 0.01}, {0.25, 0, 0.04}), Corners(Sketches(1)))
    End Sub

    <Fact>
    Public Sub PartOriginBoxFollowsATurnedAndMovedComponent()
        Dim Part As New PartDoc
        Part.AddBody(Body2.MakeBox({0, 0, 0}, {0.04, 0.025, 0.012}))
        Dim Assembly As New AssemblyDoc
        ' Turned 90 degrees about z, then moved by (100, 200, 0) mm.
        Assembly.AddComponent(Part, New MathTransform(New Double() {0, 1, 0, -1, 0, 0, 0, 0, 1, 0.1, 0.2, 0, 1, 0, 0, 0}))
        App.OpenDocument(Assembly)
        Click(DataContainer._LangStr.MainMenu.BoundingBoxPartCoordinatesName)

        Dim Sketch As Sketch = Assembly.Features.OfType(Of Sketch)().Single()
        ' A part point (x, y, z) lands at (0.1 - y, 0.2 + x, z). The 25 mm side therefore spans x
        ' 0.075..0.1 and the 40 mm side spans y 0.2..0.24, which gives the expected box in
        ' assembly axes after the turn.
        Assert.Equal(BoxCorners({0.075, 0.2, 0}, {0.1, 0.24, 0.012}), Corners(Sketch))
    End Sub

    <Fact>
    Public Sub CoordSysBoxLiesAlongTheSystemAxes()
        Dim Part As PartDoc = NewPart({0, 0, 0, 0.1, 0.02, 0.03})
        Dim C As Double = Math.Cos(Math.PI / 6), S As Double = Math.Sin(Math.PI / 6)
        Dim Axes As Double()() = {New Double() {C, S, 0}, New Double() {-S, C, 0}, New Double() {0, 0, 1}}
        Dim Origin As Double() = {0.01, 0.005, 0}
        Dim CoordSys As Feature = Part.AddCoordinateSystem("Coordinate System1", New MathTransform(New Double() {C, S, 0, -S, C, 0, 0, 0, 1, Origin(0), Origin(1), Origin(2), 1, 0, 0, 0}))

        Click(DataContainer._LangStr.MainMenu.BoundingBoxCoordSysName)
        Dim Page As PropertyManagerPage2 = App.ActivePage
        ' OK stays disabled until a coordinate system is picked.
        Assert.False(Page.IsOkEnabled)
        Assert.True(Page.Pick(11, CoordSys)) ' the page's only selection box
        Page.PressOk()

        ' Expected: the limits of the body's corners in the system, and those corners back in the part.
        Dim Lo As Double() = Nothing, Hi As Double() = Nothing
        ' Box limits in the system's frame for the body 0..0.1 x 0..0.02 x 0..0.03 turned 30
        ' degrees about z.
        FrameLimits(Axes, Origin, {0, 0, 0}, {0.1, 0.02, 0.03}, Lo, Hi)
        Dim Expected As New SortedSet(Of String)
        For i As Integer = 0 To 7
            Dim L As Double() = {If((i And 1) = 0, Lo(0), Hi(0)), If((i And 2) = 0, Lo(1), Hi(1)), If((i And 4) = 0, Lo(2), Hi(2))}
            ' Each limit corner maps back to the part as origin + L0 X + L1 Y + L2 Z, which gives
            ' the eight points the sketch should hold in part coordinates.
            Expected.Add(Key(Enumerable.Range(0, 3).Select(Function(j) Origin(j) + L(0) * Axes(0)(j) + L(1) * Axes(1)(j) + L(2) * Axes(2)(j)).ToArray()))
        Next

        Dim Sketch As Sketch = Part.Features.OfType(Of Sketch)().Single()
        Assert.Equal(Expected, Corners(Sketch))
        For Each Line As SketchLine In Sketch.Segments.OfType(Of SketchLine)()
            Dim A As Double() = Line.StartPoint.ModelPoint, B As Double() = Line.EndPoint.ModelPoint
            Dim D As Double() = {B(0) - A(0), B(1) - A(1), B(2) - A(2)}
            Dim Length As Double = Math.Sqrt(D(0) ^ 2 + D(1) ^ 2 + D(2) ^ 2)
            ' For unit axes, |D . Ax| equals the line's length only when D is parallel to Ax, so
            ' each line must run along one system axis and not merely join the right corners.
            Assert.Contains(Axes, Function(Ax) Math.Abs(Math.Abs(D(0) * Ax(0) + D(1) * Ax(1) + D(2) * Ax(2)) - Length) < 0.000000001)
        Next
    End Sub

    <Fact>
    Public Sub BoundingBoxFeatureIsCreatedThenEdited()
        Dim Part As PartDoc = NewPart({0, 0, 0, 0.1, 0.02, 0.03}, {0.2, -0.05, 0.01, 0.25, 0, 0.04})
        Dim Ids As BoundingDialogBox = Nothing
        Dim Page As PropertyManagerPage2 = OpenBoundingPage(Ids)
        Page.SelectComboItem(Ids.m_IDCombobox_GeneratedGeometry, 1) ' 3D sketch
        Page.SetCheck(Ids.m_IDCheckbox_HideGeometry, True)
        Page.PressOk()

        Dim Feat As Feature = MacroFeatures(Part).Single()
        Assert.Equal("Bounding1", Feat.Name)
        ' The union of both bodies: x 0..0.25, y -0.05..0.02, z 0..0.04.
        AssertBox({0, -0.05, 0}, {0.25, 0.02, 0.04})
        ' Sub-sketches box, points, cylinder; with Hide geometry all three are hidden.
        Assert.Equal(3, Feat.SubFeatures.Count)
        Dim BoxSketch As Sketch = Feat.SubFeatures(0)
        Assert.Equal(12, BoxSketch.Segments.Count)
        Assert.Equal(BoxCorners({0, -0.05, 0}, {0.25, 0.02, 0.04}), Corners(BoxSketch))
        Assert.All(Feat.SubFeatures, Sub(F) Assert.True(CType(F, Sketch).Blanked, F.Name))
        ' The sketches are the feature's selections under their own marks.
        Assert.Equal({4, 8, 16}, CType(Feat.Definition, MacroFeatureData).Selections.Select(Function(s) s.Mark).OrderBy(Function(m) m).ToArray())
        ' Properties are in millimetres with three decimals: x spans 0.25 m and gives 250.000, and
        ' y spans 0.02 - (-0.05) = 0.07 m and gives 70.000.
        Dim Props As Dictionary(Of String, String) = Part.Extension.CustomPropertyManager("").Values
        Assert.Equal("250.000", Props("BBox X"))
        Assert.Equal("70.000", Props("BBox Y"))
        Assert.Equal("40.000", Props("BBox Z"))
        Assert.Equal("H 250.000 x W 70.000 x T 40.000", Props("Bounding string"))

        ' Edit: the page opens on the feature; +X grows by 10 mm.
        Feat.EditByUser()
        ' EditByUser opens a new page, so the reference is read again; the Ids from creation are
        ' still used, so the edit page is expected to carry the same control IDs.
        Page = App.ActivePage
        Assert.Equal("Bounding1", Page.Title)
        Page.SetGroupCheck(Ids.m_IDGroup_Extensions, True)
        Page.SetNumber(Ids.m_IDNumberbox_Xplus, 0.01)
        Page.PressOk()

        ' Only the +X side moves, from 0.25 to 0.26; the other five limits stay.
        AssertBox({0, -0.05, 0}, {0.26, 0.02, 0.04})
        ' BoxSketch is the object taken before the edit, so these checks expect the same sketch to
        ' be redrawn in place, still with 12 lines, rather than replaced.
        Assert.Equal(BoxCorners({0, -0.05, 0}, {0.26, 0.02, 0.04}), Corners(BoxSketch))
        Assert.Equal(12, BoxSketch.Segments.Count)
        Assert.Equal("260.000", Props("BBox X"))
        ' Hide geometry, set at creation, still holds after the edit.
        Assert.All(Feat.SubFeatures, Sub(F) Assert.True(CType(F, Sketch).Blanked, F.Name))
    End Sub

    <Fact>
    Public Sub BoundingFeatureFollowsAMovedBodyOnRebuild()
        Dim Part As PartDoc = NewPart({0, 0, 0, 0.1, 0.02, 0.03}, {0.2, -0.05, 0.01, 0.25, 0, 0.04})
        Dim Ids As BoundingDialogBox = Nothing
        ' Nothing is changed on the page, so the feature is built from the page's defaults.
        OpenBoundingPage(Ids).PressOk() ' output: solid body (default)
        Dim Feat As Feature = MacroFeatures(Part).Single()

        ' Moves the second body up 15 mm, so its top goes from 0.04 to 0.055 and becomes the new
        ' zmax.
        Part.Bodies(1).ApplyTransform(Shift(0, 0, 0.015))
        ' The feature must follow the move on rebuild without its page being opened.
        Part.EditRebuild3()

        AssertBox({0, -0.05, 0}, {0.25, 0.02, 0.055})
        ' The feature's own body is the one whose first face belongs to the feature; the other two
        ' bodies are the inputs.
        Dim Body As Body2 = Part.Bodies.Single(Function(b) CType(b.GetFirstFace(), Face2).Feature Is Feat)
        Dim X, Y, Z As Double
        Body.GetExtremePoint(0, 0, 1, X, Y, Z)
        ' The third argument of this xUnit overload compares to 9 decimal places.
        Assert.Equal(0.055, Z, 9)
    End Sub

    <Fact>
    Public Sub BoundingCylinderFeatureIsCreated()
        Dim Part As PartDoc = NewPart({0, 0, 0, 0.1, 0.1, 0.05})
        Dim Ids As BoundingDialogBox = Nothing
        Dim Page As PropertyManagerPage2 = OpenBoundingPage(Ids)
        Page.SetOption(Ids.m_IDOption_Cylinder)
        Page.SelectComboItem(Ids.m_IDCombobox_GeneratedGeometry, 1) ' 3D sketch
        Page.PressOk()

        ' The cylinder along z around a 100 x 100 mm base takes the half diagonal as its radius:
        ' sqrt(0.05^2 + 0.05^2) = 0.0707107 m.
        Dim Radius As Double = Math.Sqrt(0.05 ^ 2 + 0.05 ^ 2)
        ' The centre is the middle of the base at z = 0, with the axis pointing up z.
        Assert.Equal(Key({0.05, 0.05, 0}), Key({DataContainer.public_Cyl_CentX, DataContainer.public_Cyl_CentY, DataContainer.public_Cyl_CentZ}))
        Assert.Equal(Key({0, 0, 1}), Key({DataContainer.public_Cyl_VecX, DataContainer.public_Cyl_VecY, DataContainer.public_Cyl_VecZ}))
        Assert.Equal(Radius, DataContainer.public_Cyl_Radius, 9)
        Assert.Equal(0.05, DataContainer.public_CylHeight, 9)

        Dim Feat As Feature = MacroFeatures(Part).Single()
        Dim BoxSketch As Sketch = Feat.SubFeatures(0), PointsSketch As Sketch = Feat.SubFeatures(1), CylSketch As Sketch = Feat.SubFeatures(2)
        Dim Arcs As List(Of SketchArc) = CylSketch.Segments.OfType(Of SketchArc)().ToList()
        ' The four arcs share two centres, the bottom one at z = 0 and the top one at z = 0.05,
        ' and each of the four side lines spans the 0.05 m height.
        Assert.Equal(4, Arcs.Count)
        Assert.All(Arcs, Sub(A) Assert.Equal(Radius, A.Radius, 9))
        Assert.Equal({Key({0.05, 0.05, 0}), Key({0.05, 0.05, 0.05})}, Arcs.Select(Function(A) Key(A.CenterPoint.ModelPoint)).Distinct().OrderBy(Function(k) k).ToArray())
        Dim Sides As List(Of SketchLine) = CylSketch.Segments.OfType(Of SketchLine)().ToList()
        Assert.Equal(4, Sides.Count)
        Assert.All(Sides, Sub(L) Assert.Equal(0.05, L.GetLength(), 9))
        ' The points sketch must hold at least the top centre of the cylinder.
        Assert.Contains(Key({0.05, 0.05, 0.05}), PointsSketch.Points.Select(Function(P) Key(P.ModelPoint)))
        ' Only the cylinder shows.
        Assert.False(CylSketch.Blanked)
        Assert.True(BoxSketch.Blanked)
        Assert.True(PointsSketch.Blanked)

        Dim Props As Dictionary(Of String, String) = Part.Extension.CustomPropertyManager("").Values
        ' The diameter is twice the radius in millimetres: 2 x 70.7107 = 141.421; the height of
        ' 0.05 m gives 50.000.
        Assert.Equal("141.421", Props("BCylinder D"))
        Assert.Equal("50.000", Props("BCylinder H"))
        Assert.Equal("D 141.421 x H 50.000", Props("Bounding string"))
    End Sub

    <Fact>
    Public Sub ReferenceCoordinateSystemOrientsTheFeatureBox()
        Dim Part As PartDoc = NewPart({0, 0, 0, 0.1, 0.02, 0.03})
        Dim C As Double = Math.Cos(Math.PI / 6), S As Double = Math.Sin(Math.PI / 6)
        Dim Axes As Double()() = {New Double() {C, S, 0}, New Double() {-S, C, 0}, New Double() {0, 0, 1}}
        Dim Data As Double() = {C, S, 0, -S, C, 0, 0, 0, 1, 0.01, 0.005, 0, 1, 0, 0, 0}
        Dim CoordSys As Feature = Part.AddCoordinateSystem("Coordinate System1", New MathTransform(Data))
        Dim Ids As BoundingDialogBox = Nothing
        Dim Page As PropertyManagerPage2 = OpenBoundingPage(Ids)
        Page.SelectComboItem(Ids.m_IDCombobox_BoundingOrientation, 2) ' reference coordinate system
        ' Choosing the reference system leaves OK disabled until a coordinate system is picked.
        Assert.False(Page.IsOkEnabled)
        Assert.True(Page.Pick(Ids.m_IDSelectionbox_CoordinateSystem, CoordSys))
        Page.PressOk()

        Dim Lo As Double() = Nothing, Hi As Double() = Nothing
        FrameLimits(Axes, {0.01, 0.005, 0}, {0, 0, 0}, {0.1, 0.02, 0.03}, Lo, Hi)
        ' The stored limits are measured in the system's frame, not in part axes.
        AssertBox(Lo, Hi)
        ' The transform kept for the box is expected to hold the same 16 values as the system's
        ' own transform.
        Assert.Equal(Key(Data), Key(CType(DataContainer.public_Box_swXform.ArrayData, Double())))
    End Sub

    <Fact>
    Public Sub ViewMatrixOrientsTheFeatureBox()
        Dim Part As PartDoc = NewPart({0, 0, 0, 0.1, 0.02, 0.03})
        ' The view's axes in the model: X (0.6, 0.8, 0), Y (-0.8, 0.6, 0), Z (0, 0, 1).
        Dim Axes As Double()() = {New Double() {0.6, 0.8, 0}, New Double() {-0.8, 0.6, 0}, New Double() {0, 0, 1}}
        ' Orientation3 receives the inverse of the transform whose first three rows are the listed
        ' view axes.
        CType(Part.ActiveView, ModelView).Orientation3 = New MathTransform(New Double() {0.6, 0.8, 0, -0.8, 0.6, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0}).Inverse()
        Dim Ids As BoundingDialogBox = Nothing
        Dim Page As PropertyManagerPage2 = OpenBoundingPage(Ids)
        Page.SelectComboItem(Ids.m_IDCombobox_BoundingOrientation, 0) ' model view
        Page.PressButton(Ids.m_IDButton_CaptureMatrix)
        ' Capturing the matrix writes it into the text box, and its first row must be the view's X
        ' axis.
        Assert.StartsWith("vX:   0.6000   0.8000   0.0000", CType(Page.Control(Ids.m_IDTextbox_Matrix), PropertyManagerPageTextbox).Text)
        Page.PressOk()

        Dim Lo As Double() = Nothing, Hi As Double() = Nothing
        ' The view frame has its origin at the model origin. For the 100 x 20 x 30 mm box, x runs
        ' from 0 to 0.1 x 0.6 + 0.02 x 0.8 = 0.076, and y runs from -0.08 to 0.012.
        FrameLimits(Axes, {0, 0, 0}, {0, 0, 0}, {0.1, 0.02, 0.03}, Lo, Hi)
        AssertBox(Lo, Hi)
    End Sub
#End Region

#Region "Rules"
    <Fact>
    Public Sub ExtensionsGrowEachSideOfTheSolidBox()
        Dim Part As PartDoc = NewPart({0, 0, 0, 0.1, 0.02, 0.03})
        Dim Ids As BoundingDialogBox = Nothing
        Dim Page As PropertyManagerPage2 = OpenBoundingPage(Ids) ' output: solid body (default)
        Page.SetGroupCheck(Ids.m_IDGroup_Extensions, True)
        Page.SetNumber(Ids.m_IDNumberbox_Xplus, 0.005)
        Page.SetNumber(Ids.m_IDNumberbox_Xminus, 0.001)
        Page.SetNumber(Ids.m_IDNumberbox_Yplus, 0.002)
        Page.SetNumber(Ids.m_IDNumberbox_Zplus, 0.003)
        Page.SetNumber(Ids.m_IDNumberbox_Zminus, 0.004)
        Page.PressOk()

        ' Each side moves out by its own value: xmax 0.1 + 0.005, xmin 0 - 0.001, ymax 0.02 +
        ' 0.002, zmax 0.03 + 0.003, zmin 0 - 0.004. Yminus is left at zero, so ymin stays 0.
        AssertBox({-0.001, 0, -0.004}, {0.105, 0.022, 0.033})
        ' The feature's body is that box, made transparent.
        Dim Feat As Feature = MacroFeatures(Part).Single()
        Dim Body As Body2 = Part.Bodies.Single(Function(b) CType(b.GetFirstFace(), Face2).Feature Is Feat)
        Dim X, Y, Z As Double
        ' The extreme points toward (1, 1, 1) and (-1, -1, -1) are the box body's far corners, so
        ' they give its max and min corners.
        Body.GetExtremePoint(1, 1, 1, X, Y, Z)
        Assert.Equal(Key({0.105, 0.022, 0.033}), Key({X, Y, Z}))
        Body.GetExtremePoint(-1, -1, -1, X, Y, Z)
        Assert.Equal(Key({-0.001, 0, -0.004}), Key({X, Y, Z}))
        ' Index 7 of the SolidWorks material property values is the transparency.
        Assert.Equal(0.95, CType(CType(Body.GetFirstFace(), Face2).MaterialPropertyValues, Double())(7))

        ' A cylinder grows by the radius and the Z extensions; as a surface body.
        Part = NewPart({0, 0, 0, 0.1, 0.1, 0.05})
        ' This page opens on the new 100 x 100 x 50 mm part, which is now the active document, so
        ' the feature lands there.
        Page = OpenBoundingPage(Ids)
        Page.SetOption(Ids.m_IDOption_Cylinder)
        Page.SelectComboItem(Ids.m_IDCombobox_GeneratedGeometry, 3) ' surface body
        Page.SetGroupCheck(Ids.m_IDGroup_Extensions, True)
        Page.SetNumber(Ids.m_IDNumberbox_Radius, 0.002)
        Page.SetNumber(Ids.m_IDNumberbox_Zplus, 0.003)
        Page.SetNumber(Ids.m_IDNumberbox_Zminus, 0.001)
        Page.PressOk()
        ' The base radius sqrt(0.05^2 + 0.05^2) = sqrt(0.005) grows by the 2 mm radius extension.
        Assert.Equal(Math.Sqrt(0.005) + 0.002, DataContainer.public_Cyl_Radius, 9)
        ' The height is 0.05 + 0.003 above + 0.001 below = 0.054, and the base drops to z =
        ' -0.001.
        Assert.Equal(0.054, DataContainer.public_CylHeight, 9)
        Assert.Equal(-0.001, DataContainer.public_Cyl_CentZ, 9)
        Feat = MacroFeatures(Part).Single()
        Body = Part.Bodies.Single(Function(b) CType(b.GetFirstFace(), Face2).Feature Is Feat)
        Assert.Equal(swBodyType_e.swSheetBody, Body.BodyType)
        Body.GetExtremePoint(1, 0, 0, X, Y, Z)
        ' The body reaches along x to the axis at x = 0.05 plus the grown radius.
        Assert.Equal(0.05 + Math.Sqrt(0.005) + 0.002, X, 9)
    End Sub

    <Fact>
    Public Sub RoundUpFollowsTheStepInterpretation()
        ' The sizes are 15.3 x 21 x 5 mm, and the x side crosses zero, so the two interpretations
        ' give different boxes.
        Dim Part As PartDoc = NewPart({-0.003, 0, 0, 0.0123, 0.021, 0.005})
        For Each Interpretation As MyConst.myDimensionStepInterpretationType In {MyConst.myDimensionStepInterpretationType.Symetric, MyConst.myDimensionStepInterpretationType.AddOnEachSide}
            ' The interpretation is an application setting rather than a page control, so it is
            ' set before each page opens; both runs build a feature on the same part, and
            ' AssertBox reads only the latest.
            DataContainer._AppSettings.Bounding.DimensionStepInterpretation = Interpretation
            Dim Ids As BoundingDialogBox = Nothing
            Dim Page As PropertyManagerPage2 = OpenBoundingPage(Ids)
            Page.SelectComboItem(Ids.m_IDCombobox_GeneratedGeometry, 1) ' 3D sketch
            Page.SetGroupCheck(Ids.m_IDGroup_RoundDimensionsUp, True)
            Page.SetNumber(Ids.m_IDNumberbox_RoundStepValue, 0.01)
            Page.PressOk()
            ' Symmetric keeps the centre: the x centre (-0.003 + 0.0123) / 2 = 0.00465, plus or
            ' minus 0.01, gives -0.00535..0.01465. Per side, -0.003 goes out to -0.01 and 0.0123
            ' to 0.02, while the sides already on the grid stay.
            If Interpretation = MyConst.myDimensionStepInterpretationType.Symetric Then
                ' Sizes 15.3, 21, 5 mm become 20, 30, 10 mm around the same centre.
                AssertBox({-0.00535, -0.0045, -0.0025}, {0.01465, 0.0255, 0.0075})
            Else
                ' Each side moves out to the 10 mm grid.
                AssertBox({-0.01, 0, 0}, {0.02, 0.03, 0.01})
            End If
        Next
    End Sub

    <Fact>
    Public Sub PickedComponentsOnlyAreBounded()
        Dim Big As New PartDoc, Small As New PartDoc
        Big.AddBody(Body2.MakeBox({0, 0, 0}, {0.1, 0.1, 0.1}))
        Small.AddBody(Body2.MakeBox({0, 0, 0}, {0.02, 0.01, 0.03}))
        Dim Assembly As New AssemblyDoc
        Assembly.AddComponent(Big, Shift(0, 0, 0))
        ' Small sits 0.3 m along x, well clear of Big, so a box around both would reach from 0 to
        ' 0.32.
        Dim Picked As Component2 = Assembly.AddComponent(Small, Shift(0.3, 0, 0))
        App.OpenDocument(Assembly)

        Dim Ids As BoundingDialogBox = Nothing
        Dim Page As PropertyManagerPage2 = OpenBoundingPage(Ids) ' output in an assembly: 3D sketch
        Page.SetCheck(Ids.m_IDCheckbox_AllParts, False)
        ' With all parts unchecked, a pick is required, so OK is off until a component is chosen.
        Assert.False(Page.IsOkEnabled)
        Assert.True(Page.Pick(Ids.m_IDSelectionbox_Parts, Picked))
        Page.PressOk()

        ' Only Small's box, moved by 0.3: x 0.3..0.32, y 0..0.01, z 0..0.03.
        AssertBox({0.3, 0, 0}, {0.32, 0.01, 0.03})
        Dim Feat As Feature = MacroFeatures(Assembly).Single()
        Assert.Equal(BoxCorners({0.3, 0, 0}, {0.32, 0.01, 0.03}), Corners(Feat.SubFeatures(0)))

        ' Edit shows the picked component again and keeps it.
        Feat.EditByUser()
        Page = App.ActivePage
        ' OK being enabled shows that the edit page restores the picked component.
        Assert.True(Page.IsOkEnabled)
        Page.PressOk()
        AssertBox({0.3, 0, 0}, {0.32, 0.01, 0.03})
    End Sub

    <Fact>
    Public Sub PartCoordinateSystemTakesThePickedComponentsAxes()
        Dim Part As New PartDoc
        Part.AddBody(Body2.MakeBox({0, 0, 0}, {0.04, 0.025, 0.012}))
        Dim Assembly As New AssemblyDoc
        Dim C As Double = Math.Cos(Math.PI / 6), S As Double = Math.Sin(Math.PI / 6)
        ' The part is turned 30 degrees about z and moved 0.1 m along x in the assembly.
        Dim Picked As Component2 = Assembly.AddComponent(Part, New MathTransform(New Double() {C, S, 0, -S, C, 0, 0, 0, 1, 0.1, 0, 0, 1, 0, 0, 0}))
        App.OpenDocument(Assembly)

        Dim Ids As BoundingDialogBox = Nothing
        Dim Page As PropertyManagerPage2 = OpenBoundingPage(Ids)
        Page.SelectComboItem(Ids.m_IDCombobox_WhereToCreateFeature, 1) ' part or subassembly level
        Page.SelectComboItem(Ids.m_IDCombobox_BoundingOrientation, 1) ' part coordinate system
        Page.SelectComboItem(Ids.m_IDCombobox_GeneratedGeometry, 2) ' solid body
        Page.SetCheck(Ids.m_IDCheckbox_AllParts, False)
        Assert.True(Page.Pick(Ids.m_IDSelectionbox_Parts, Picked))
        Page.PressOk()

        ' 40 x 25 x 12 mm in the part's own axes, not the turned part's 47.141 x 41.651 in the assembly's.
        AssertBox({0, 0, 0}, {0.04, 0.025, 0.012})
    End Sub

    <Fact>
    Public Sub InputGeometryChoosesSolidsOrSurfaces()
        Dim Part As PartDoc = NewPart({0, 0, 0, 0.1, 0.1, 0.1}, {0.5, 0.5, 0.5, 0.6, 0.7, 0.8})
        ' Only the second body becomes a surface body, so each run sees exactly one of the two
        ' boxes.
        Part.Bodies(1).BodyType = swBodyType_e.swSheetBody
        For Item As Integer = 0 To 1 ' solid bodies, then surface bodies
            Dim Ids As BoundingDialogBox = Nothing
            Dim Page As PropertyManagerPage2 = OpenBoundingPage(Ids)
            Page.SelectComboItem(Ids.m_IDCombobox_InputGeometry, Item)
            Page.SelectComboItem(Ids.m_IDCombobox_GeneratedGeometry, 1) ' 3D sketch
            Page.PressOk()
            ' Item 0 bounds the first, solid box alone; item 1 bounds the second, surface box
            ' alone.
            If Item = 0 Then AssertBox({0, 0, 0}, {0.1, 0.1, 0.1}) Else AssertBox({0.5, 0.5, 0.5}, {0.6, 0.7, 0.8})
        Next
    End Sub

    <Fact>
    Public Sub CancelLeavesTheModelUnchanged()
        Dim Part As PartDoc = NewPart({0, 0, 0, 0.1, 0.02, 0.03})
        Dim Ids As BoundingDialogBox = Nothing
        Dim Page As PropertyManagerPage2 = OpenBoundingPage(Ids)
        Page.SetGroupCheck(Ids.m_IDGroup_Extensions, True)
        Page.SetNumber(Ids.m_IDNumberbox_Xplus, 0.005)
        Page.PressCancel()
        ' Cancel on a new page must add no feature, no extra body and no custom property, even
        ' with an extension entered.
        Assert.Empty(Part.Features)
        Assert.Single(Part.Bodies)
        Assert.Empty(Part.Extension.CustomPropertyManager("").Values)

        ' Cancel on the edit page keeps the feature's settings and figures.
        Page = OpenBoundingPage(Ids)
        Page.SelectComboItem(Ids.m_IDCombobox_GeneratedGeometry, 1) ' 3D sketch
        Page.PressOk()
        Dim Feat As Feature = MacroFeatures(Part).Single()
        Feat.EditByUser()
        Page = App.ActivePage
        Page.SetGroupCheck(Ids.m_IDGroup_Extensions, True)
        Page.SetNumber(Ids.m_IDNumberbox_Xplus, 0.005)
        Page.PressCancel()
        ' The parameter stays "0" and the box sketch keeps its unextended corners, so the
        ' cancelled +X value reached neither the stored settings nor the geometry.
        Assert.Equal("0", CType(Feat.Definition, MacroFeatureData).Parameters("UseExtensions"))
        Assert.Equal(BoxCorners({0, 0, 0}, {0.1, 0.02, 0.03}), Corners(Feat.SubFeatures(0)))
    End Sub
#End Region

End Class
