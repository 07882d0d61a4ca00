Imports System.Reflection

''' <summary>
''' The selection jobs (circles and circular edges by range, equal circles and edges) and the
''' coordinate-system matrix, each started from its command on a document built for the test.
''' </summary>
Public Class SelectionTests
    ' Control ids of the range pages (the same on both) and of the matrix page.
    Const TargetBox As Integer = 10, FromBox As Integer = 11, FromNumber As Integer = 12, ToBox As Integer = 13, ToNumber As Integer = 14
    Const MasterBox As Integer = 11, SlaveBox As Integer = 21, MatrixText As Integer = 31

#Region "Helpers"
    Private ReadOnly App As SldWorks

    Public Sub New()
        Host.Reset()
        ' The English texts, so that each command is found by its menu name.
        DataContainer._LangStr.IntegrityCheck()
        Host.StartAddin()
        App = Host.App
    End Sub

    Private Function Menu() As myMainMenu_Strings
        Return DataContainer._LangStr.MainMenu
    End Function

    ''' <summary>A closed sketch of full circles with these radii (m), one line and one open arc of radius Radii(0).</summary>
    Private Shared Function CircleSketch(Doc As ModelDoc2, ParamArray Radii() As Double) As Sketch
        Dim S As Sketch = Doc.SketchManager.ToggleSketch(False, Nothing)
        For i As Integer = 0 To Radii.Length - 1
            Doc.SketchManager.CreateCircleByRadius(0.03 * i, 0, 0, Radii(i))
        Next
        Doc.SketchManager.CreateLine(0, 0.02, 0, 0.05, 0.02, 0)
        S.AddSegment(New SketchArc With {.CenterPoint = S.NewPoint({0, 0.05, 0}), .StartPoint = S.NewPoint({Radii(0), 0.05, 0}), .EndPoint = S.NewPoint({0, 0.05 + Radii(0), 0}), .Radius = Radii(0)})
        Doc.SketchManager.ToggleSketch(False, Nothing)
        Return S
    End Function

    Private Shared Function Circles(S As Sketch) As List(Of SketchArc)
        Return S.Segments.OfType(Of SketchArc).Where(Function(a) a.FullCircle).ToList()
    End Function

    ''' <summary>
    ''' A 100 x 50 x 10 mm plate whose holes (x, y, radius in m) run from the bottom face to the
    ''' top face: each hole has a cylinder face and one circular edge on each of the two faces.
    ''' </summary>
    Private Shared Function Plate(Part As PartDoc, ParamArray Holes()() As Double) As Body2
        Dim B As Body2 = Body2.MakeBox({0, 0, 0}, {0.1, 0.05, 0.01})
        For Each H As Double() In Holes
            Dim Cylinder As New Face2 With {.Body = B, .Surface = New Surface With {.IsCylinderSurface = True, .Origin = {H(0), H(1), 0}, .Normal = {0, 0, 1}, .Radius = H(2)}}
            For Each F As Face2 In {Bottom(B), Top(B)}
                Dim Z As Double = F.Surface.Origin(2)
                Dim V As New Vertex With {.Point = {H(0) + H(2), H(1), Z}}
                Dim E As New Edge With {.Curve = Curve.MakeCircle({H(0), H(1), Z}, {0, 0, 1}, H(2)), .StartVertex = V, .EndVertex = V}
                E.Faces.AddRange({F, Cylinder})
                F.Edges.Add(E)
                Cylinder.Edges.Add(E)
            Next
            B.Faces.Add(Cylinder)
        Next
        Return Part.AddBody(B)
    End Function

    Private Shared Function Top(B As Body2) As Face2
        Return B.Faces(5)
    End Function

    Private Shared Function Bottom(B As Body2) As Face2
        Return B.Faces(4)
    End Function

    ''' <summary>The circular edge of the given radius (m) on the face, left to right.</summary>
    Private Shared Function Hole(F As Face2, Radius As Double, Optional Index As Integer = 0) As Edge
        Return F.Edges.Where(Function(e) e.Curve.IsCircle() AndAlso Math.Abs(e.Curve.Radius - Radius) < 0.0000001).OrderBy(Function(e) e.Curve.Origin(0)).ElementAt(Index)
    End Function

    Private Shared Function Selected(Doc As ModelDoc2) As List(Of Object)
        Return Doc.SelectionManager.Items.Select(Function(i) i.Obj).ToList()
    End Function

    Private Shared Sub SameItems(Expected As IEnumerable(Of Object), Actual As IEnumerable(Of Object))
        Assert.Equal(Expected.Count(), Actual.Count())
        For Each Item As Object In Expected
            Assert.Contains(Item, Actual)
        Next
    End Sub

    ''' <summary>
    ''' A placement turned by Rx about x, then Ry about the new y, then Rz about the newest z
    ''' (degrees), and shifted (mm). Rows of the rotation are the images of the x, y and z axes.
    ''' </summary>
    Private Shared Function Placement(Rx As Double, Ry As Double, Rz As Double, Xmm As Double, Ymm As Double, Zmm As Double) As MathTransform
        Dim D As Func(Of Double, Double) = Function(a) a * Math.PI / 180
        Dim Cx As Double = Math.Cos(D(Rx)), Sx As Double = Math.Sin(D(Rx)), Cy As Double = Math.Cos(D(Ry)), Sy As Double = Math.Sin(D(Ry)), Cz As Double = Math.Cos(D(Rz)), Sz As Double = Math.Sin(D(Rz))
        Return New MathTransform({Cy * Cz, Cx * Sz + Sx * Sy * Cz, Sx * Sz - Cx * Sy * Cz,
                                  -Cy * Sz, Cx * Cz - Sx * Sy * Sz, Sx * Cz + Cx * Sy * Sz,
                                  Sy, -Sx * Cy, Cx * Cy,
                                  Xmm / 1000, Ymm / 1000, Zmm / 1000, 1, 0, 0, 0})
    End Function

    ''' <summary>The text of the message box, answered with OK, that the command shows.</summary>
    Private Function MessageOf(Command As String) As String
        Dim Text As String = Nothing
        Host.AnswerNextDialog(Sub(f)
                                  Text = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                                  Host.Press(f, "OK")
                              End Sub)
        App.ClickCommand(Command)
        Return Text
    End Function
#End Region

    <Fact>
    Public Sub SelectCirclesRangeSelectsTheCirclesOfThePickedSketchesInRange()
        Dim Part As ModelDoc2 = App.OpenDocument(New PartDoc)
        Dim S1 As Sketch = CircleSketch(Part, 0.003, 0.002, 0.004, 0.005)
        Dim S2 As Sketch = CircleSketch(Part, 0.0035, 0.006)
        Dim S3 As Sketch = CircleSketch(Part, 0.003)
        App.ClickCommand(Menu.SelectCirclesRangeName.ts())
        Dim Page As PropertyManagerPage2 = App.ActivePage
        Page.Pick(TargetBox, S1)
        Page.Pick(TargetBox, S2)
        Page.Pick(FromBox, Circles(S1)(0))
        Page.Pick(ToBox, Circles(S1)(2))
        Assert.Equal(0.006, CType(Page.Control(FromNumber), PropertyManagerPageNumberbox).Value, 9)
        Assert.Equal(0.008, CType(Page.Control(ToNumber), PropertyManagerPageNumberbox).Value, 9)
        Page.PressOk()
        ' Diameters 6 and 8 of S1 and 7 of S2; not 4, 10, 12, the open arc, or S3 (not picked).
        SameItems({Circles(S1)(0), Circles(S1)(2), Circles(S2)(0)}, Selected(Part))
    End Sub

    <Fact>
    Public Sub SelectCircularEdgesRangeSelectsTheEdgesOfThePickedFacesInRange()
        Dim Part As PartDoc = App.OpenDocument(New PartDoc)
        Dim B As Body2 = Plate(Part, {0.01, 0.025, 0.002}, {0.025, 0.025, 0.003}, {0.04, 0.025, 0.0035}, {0.06, 0.025, 0.004}, {0.08, 0.025, 0.005})
        App.ClickCommand(Menu.SelectCircularEdgesRangeName.ts())
        Dim Page As PropertyManagerPage2 = App.ActivePage
        Page.Pick(TargetBox, Top(B))
        Page.Pick(FromBox, Hole(Top(B), 0.003))
        Page.Pick(ToBox, Hole(Bottom(B), 0.004))
        Assert.Equal(0.008, CType(Page.Control(ToNumber), PropertyManagerPageNumberbox).Value, 9)
        Page.PressOk()
        ' Diameters 6, 7 and 8 on the top face; not 4 or 10, nor any edge of the bottom face.
        SameItems({Hole(Top(B), 0.003), Hole(Top(B), 0.0035), Hole(Top(B), 0.004)}, Selected(Part))
    End Sub

    <Fact>
    Public Sub RangeBoundsInReverseOrderSelectTheSame()
        Dim Part As PartDoc = App.OpenDocument(New PartDoc)
        Dim S As Sketch = CircleSketch(Part, 0.003, 0.002, 0.004, 0.005)
        App.ClickCommand(Menu.SelectCirclesRangeName.ts())
        App.ActivePage.Pick(TargetBox, S)
        App.ActivePage.SetNumber(FromNumber, 0.009)
        App.ActivePage.SetNumber(ToNumber, 0.005)
        App.ActivePage.PressOk()
        SameItems({Circles(S)(0), Circles(S)(2)}, Selected(Part))

        Dim B As Body2 = Plate(Part, {0.01, 0.025, 0.002}, {0.025, 0.025, 0.003}, {0.06, 0.025, 0.004}, {0.08, 0.025, 0.005})
        App.ClickCommand(Menu.SelectCircularEdgesRangeName.ts())
        App.ActivePage.Pick(TargetBox, Bottom(B))
        App.ActivePage.SetNumber(FromNumber, 0.008)
        App.ActivePage.SetNumber(ToNumber, 0.006)
        App.ActivePage.PressOk()
        SameItems({Hole(Bottom(B), 0.003), Hole(Bottom(B), 0.004)}, Selected(Part))
    End Sub

    <Fact>
    Public Sub OkIsEnabledOnlyWhenThePagesTargetsArePicked()
        Dim Part As PartDoc = App.OpenDocument(New PartDoc)
        Dim S As Sketch = CircleSketch(Part, 0.003, 0.004)
        App.ClickCommand(Menu.SelectCirclesRangeName.ts())
        Assert.False(App.ActivePage.IsOkEnabled)
        App.ActivePage.Pick(FromBox, Circles(S)(0))
        Assert.False(App.ActivePage.IsOkEnabled)
        App.ActivePage.Pick(TargetBox, S)
        Assert.True(App.ActivePage.IsOkEnabled)
        App.ActivePage.PressCancel()
        Part.ClearSelection2(True)

        Dim B As Body2 = Plate(Part, {0.02, 0.025, 0.003})
        App.ClickCommand(Menu.SelectCircularEdgesRangeName.ts())
        App.ActivePage.Pick(TargetBox, Top(B))
        Assert.True(App.ActivePage.IsOkEnabled)
        App.ActivePage.Unpick(TargetBox, Top(B))
        Assert.False(App.ActivePage.IsOkEnabled)
        App.ActivePage.PressCancel()
        Part.ClearSelection2(True)

        Part.AddCoordinateSystem("Master", New MathTransform)
        Part.AddCoordinateSystem("Slave", Placement(0, 0, 30, 1, 2, 3))
        App.ClickCommand(Menu.CoordSysMatrixName.ts())
        Assert.False(App.ActivePage.IsOkEnabled)
        App.ActivePage.Pick(MasterBox, Part.Features.Find(Function(f) f.Name = "Master"))
        Assert.False(App.ActivePage.IsOkEnabled)
        App.ActivePage.Pick(SlaveBox, Part.Features.Find(Function(f) f.Name = "Slave"))
        Assert.True(App.ActivePage.IsOkEnabled)
    End Sub

    <Fact>
    Public Sub CancelSelectsNothing()
        Dim Part As PartDoc = App.OpenDocument(New PartDoc)
        Dim S As Sketch = CircleSketch(Part, 0.003, 0.003, 0.004)
        App.ClickCommand(Menu.SelectCirclesRangeName.ts())
        App.ActivePage.Pick(TargetBox, S)
        App.ActivePage.Pick(FromBox, Circles(S)(0))
        App.ActivePage.Pick(ToBox, Circles(S)(2))
        App.ActivePage.PressCancel()
        SameItems({S, Circles(S)(0), Circles(S)(2)}, Selected(Part))

        Part.ClearSelection2(True)
        Dim B As Body2 = Plate(Part, {0.02, 0.025, 0.003}, {0.04, 0.025, 0.003})
        App.ClickCommand(Menu.SelectCircularEdgesRangeName.ts())
        App.ActivePage.Pick(TargetBox, Top(B))
        App.ActivePage.Pick(FromBox, Hole(Top(B), 0.003))
        App.ActivePage.PressCancel()
        SameItems({Top(B), Hole(Top(B), 0.003)}, Selected(Part))
    End Sub

    <Fact>
    Public Sub SelectEqualCirclesSelectsTheEqualCirclesOfItsSketch()
        Dim Part As PartDoc = App.OpenDocument(New PartDoc)
        Dim S As Sketch = CircleSketch(Part, 0.003, 0.004, 0.003, 0.003)
        CircleSketch(Part, 0.003)
        Circles(S)(2).Select2(False, 0)
        App.ClickCommand(Menu.SelectEqualCirclesName.ts())
        ' Not the radius 4 circle, the open arc of radius 3, nor the circle of the other sketch.
        SameItems({Circles(S)(0), Circles(S)(2), Circles(S)(3)}, Selected(Part))
    End Sub

    <Fact>
    Public Sub SelectEqualCircularEdgesSelectsTheEqualEdgesOfTheAdjacentPlane()
        Dim Part As PartDoc = App.OpenDocument(New PartDoc)
        Dim B As Body2 = Plate(Part, {0.02, 0.025, 0.003}, {0.05, 0.025, 0.004}, {0.08, 0.025, 0.003})
        Hole(Top(B), 0.003).Select2(False, 0)
        App.ClickCommand(Menu.SelectEqualCircularEdgesName.ts())
        ' Not the radius 4 edge, and not the bottom edges reached through the hole's cylinder.
        SameItems({Hole(Top(B), 0.003, 0), Hole(Top(B), 0.003, 1)}, Selected(Part))
    End Sub

    <Fact>
    Public Sub SelectEqualWithNothingPreselectedShowsTheMessage()
        Dim Part As PartDoc = App.OpenDocument(New PartDoc)
        CircleSketch(Part, 0.003, 0.003)
        Plate(Part, {0.02, 0.025, 0.003})
        Dim Strings As mySelectSimilarCircles_String = DataContainer._LangStr.SelectSimilarCircles_utility
        Assert.Equal(Strings.MsgBox_NoSketchCirclePreselected.ts(), MessageOf(Menu.SelectEqualCirclesName.ts()))
        Assert.Equal(Strings.MsgBox_NoCircleEdgePreselected.ts(), MessageOf(Menu.SelectEqualCircularEdgesName.ts()))
        Assert.Empty(Selected(Part))
    End Sub

    ''' <summary>
    ''' The matrix page's text for this master and slave, confirmed with OK: picked in the page's
    ''' boxes, or preselected in this order before the command.
    ''' </summary>
    Private Function MatrixOf(Master As Feature, Slave As Feature, Preselect As Boolean) As String
        If Preselect Then
            Master.Select2(False, 0)
            Slave.Select2(True, 0)
        End If
        App.ClickCommand(Menu.CoordSysMatrixName.ts())
        Dim Page As PropertyManagerPage2 = App.ActivePage
        If Not Preselect Then
            Page.Pick(MasterBox, Master)
            Page.Pick(SlaveBox, Slave)
        End If
        Page.PressOk()
        Return CType(Page.Control(MatrixText), PropertyManagerPageTextbox).Text
    End Function

    ''' <summary>
    ''' The page shows the shift (mm) on its first three lines and the angles Rx, Ry', Rz''
    ''' (degrees, computed from the matrix kept to 4 decimals) on lines 6 to 8.
    ''' </summary>
    Private Shared Sub ShowsShiftAndAngles(Text As String, Shift As Double(), Angles As Double())
        Dim Lines As String() = Text.Split({vbCrLf}, StringSplitOptions.None)
        For i As Integer = 0 To 2
            Assert.Equal(Shift(i), CDbl(Lines(i).Split("="c)(1)), 0.0011)
            Assert.Equal(Angles(i), Val(Lines(5 + i).Split("="c)(1)), 0.005)
        Next
    End Sub

    <Fact>
    Public Sub CoordSysMatrixShowsTheSlaveRelativeToTheMasterInAPart()
        Dim Part As PartDoc = App.OpenDocument(New PartDoc)
        Dim Master As Feature = Part.AddCoordinateSystem("Master", Placement(0, 0, 0, 10, 20, 30))
        Dim Slave As Feature = Part.AddCoordinateSystem("Slave", Placement(20, 30, 40, 40, -5, 12.5))
        ShowsShiftAndAngles(MatrixOf(Master, Slave, True), {40 - 10, -5 - 20, 12.5 - 30}, {20, 30, 40})
    End Sub

    <Fact>
    Public Sub CoordSysMatrixShowsTheSlaveRelativeToTheMasterInAnAssembly()
        Dim Part As PartDoc = App.OpenDocument(New PartDoc)
        Part.AddCoordinateSystem("Slave", Placement(0, 0, 30, 40, -5, 12.5))
        Dim Assembly As AssemblyDoc = App.OpenDocument(New AssemblyDoc)
        Dim Master As Feature = Assembly.AddCoordinateSystem("Master", Placement(0, 0, 0, 10, 20, 30))
        ' The component is turned 45 degrees about z and moved 100 mm along x: the slave's origin
        ' turns with it, and its angle about z becomes 30 + 45.
        Dim Comp As Component2 = Assembly.AddComponent(Part, Placement(0, 0, 45, 100, 0, 0))
        Dim C As Double = Math.Cos(Math.PI / 4), S As Double = Math.Sin(Math.PI / 4)
        ShowsShiftAndAngles(MatrixOf(Master, Comp.FeatureByName("Slave"), False), {40 * C + 5 * S + 100 - 10, 40 * S - 5 * C - 20, 12.5 - 30}, {0, 0, 75})
    End Sub

    <Fact>
    Public Sub CoordSysMatrixKeepsATiltBelowTheMatrixRounding()
        Dim Part As PartDoc = App.OpenDocument(New PartDoc)
        Dim Master As Feature = Part.AddCoordinateSystem("Master", Placement(0, 0, 90, 10, 20, 30))
        ' Placed relative to the master: its z axis leans 0.4 degrees, under the 4 decimals kept.
        Dim Slave As Feature = Part.AddCoordinateSystem("Slave", Placement(0.4, 0, 25, -8, 15, 2.5).Multiply(Placement(0, 0, 90, 10, 20, 30)))
        ShowsShiftAndAngles(MatrixOf(Master, Slave, False), {-8, 15, 2.5}, {0.4, 0, 25})
    End Sub
End Class
