Imports SolidWorks.Interop.swconst

''' <summary>Issue 8: Create a cube, Convert face/solid to surfaces, Change color, Remove colors, Set to tolerance, Save to AI.</summary>
Public Class ModelTests

    ''' <summary>
    ''' Menu texts read once in the constructor, after the add-in has started; each test starts its
    ''' command by clicking one of these names.
    ''' </summary>
    Private ReadOnly Menu As myMainMenu_Strings

    Public Sub New()
        ' Reset runs before StartAddin, so the add-in starts on the reset host rather than on
        ' whatever an earlier test left behind.
        Host.Reset()
        StartAddin()
        ' An installed SolidWorks has default templates.
        App.UserPreferenceStrings(swUserPreferenceStringValue_e.swDefaultTemplatePart) = "C:\ProgramData\SolidWorks\templates\Part.prtdot"
        App.UserPreferenceStrings(swUserPreferenceStringValue_e.swDefaultTemplateDrawing) = "C:\ProgramData\SolidWorks\templates\Drawing.drwdot"
        ' Read only after StartAddin, so the strings come from the add-in's data container as it
        ' stands once started.
        Menu = DataContainer._LangStr.MainMenu
        ' A save dialog opens on the desktop unless it knows a last folder; this machine has no
        ' desktop folder, so the test's folder stands for it.
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", DataContainer._TempFolderPath)
    End Sub

#Region "Helpers"
    ''' <summary>An open part holding these bodies, made by one feature.</summary>
    Private Shared Function OpenPart(ParamArray Bodies As Body2()) As PartDoc
        ' Every body is added under this single feature, so tests can expect "Imported1" first in
        ' the feature list and can use Features(0) as the feature that owns the geometry.
        Dim P As New PartDoc
        P.AddFeature(New Feature With {.Name = "Imported1", .TypeName = "BaseBody"})
        For Each B As Body2 In Bodies
            P.AddBody(B)
        Next
        ' The part is opened only after its feature and bodies are in place.
        App.OpenDocument(P)
        Return P
    End Function

    Private Shared Function Box(Optional Size As Double = 0.01) As Body2
        ' One corner sits at the origin and the opposite corner at (Size, Size, Size) in metres,
        ' so the default is a 10 mm cube with six faces that tests pick by index.
        Return Body2.MakeBox(New Double() {0, 0, 0}, New Double() {Size, Size, Size})
    End Function

    ''' <summary>The body's span: min x, y, z then max x, y, z.</summary>
    Private Shared Function Span(B As Body2) As Double()
        ' R holds the three minima in slots 0 to 2 and the three maxima in slots 3 to 5; X, Y and
        ' Z receive each extreme point in turn.
        Dim R(5) As Double, X, Y, Z As Double
        For k As Integer = 0 To 2
            ' A fresh direction per axis keeps only component k non-zero, so each query looks
            ' straight along one axis.
            Dim D As Double() = {0, 0, 0}
            ' Looks along the negative axis and keeps only coordinate k of the point found. For
            ' the centred 100 x 60 x 40 mm cube with k = 0, the direction (-1, 0, 0) gives x =
            ' -0.05 in R(0).
            D(k) = -1 : B.GetExtremePoint(D(0), D(1), D(2), X, Y, Z) : R(k) = {X, Y, Z}(k)
            ' Overwrites the same slot with +1 to look the other way; for the same cube, (1, 0, 0)
            ' gives 0.05 in R(3).
            D(k) = 1 : B.GetExtremePoint(D(0), D(1), D(2), X, Y, Z) : R(3 + k) = {X, Y, Z}(k)
        Next
        Return R
    End Function

    Private Shared Sub AssertSpan(Expected As Double(), B As Body2)
        Dim Actual As Double() = Span(B)
        For k As Integer = 0 To 5
            ' Compared to 9 decimal places of a metre, so float noise well below a nanometre still
            ' passes.
            Assert.Equal(Expected(k), Actual(k), 9)
        Next
    End Sub

    ''' <summary>The box standing right of a dialog's label, as Host.Fill finds it.</summary>
    Private Shared Function BoxRightOf(Dialog As Form, LabelText As String) As Control
        ' Needs a label whose text matches exactly; First throws if the dialog has none.
        Dim Caption As Label = Descendants(Dialog).OfType(Of Label)().First(Function(l) l.Text = LabelText)
        ' Only siblings under the label's parent count. A candidate must lie to the right of the
        ' label and have its top within 12 pixels of the label's top; of those, the leftmost wins,
        ' and First throws if there are none.
        Return Caption.Parent.Controls.Cast(Of Control)().Where(Function(c) Not TypeOf c Is Label AndAlso c.Left > Caption.Left AndAlso Math.Abs(c.Top - Caption.Top) < 12).OrderBy(Function(c) c.Left).First()
    End Function

    ''' <summary>Answers the colour dialog with this RGB; returns what its Red box showed first.</summary>
    Private Shared Function AnswerColour(R As Integer, G As Integer, B As Integer) As Func(Of String)
        ' Written only inside the dialog handler, so the returned function gives Nothing until the
        ' command has actually shown the dialog.
        Dim Shown As String = Nothing
        AnswerNextDialog(Sub(f)
                             ' Read before the boxes are filled, so it captures the value the
                             ' dialog opened with, not the one typed here.
                             Shown = BoxRightOf(f, "Red:").Text
                             Fill(f, "Red:", CStr(R)) : Fill(f, "Green:", CStr(G)) : Fill(f, "Blue:", CStr(B)) : Press(f, "OK")
                         End Sub)
        ' The closure reads Shown when it is called, which is why callers invoke it only after the
        ' command has run.
        Return Function() Shown
    End Function

    ''' <summary>
    ''' Answers one SaveFileDialog shown twice. Its form is the same both times, and Host passes over
    ''' a form it has answered until it sees it closed, so the second showing is answered here, once
    ''' the form has been hidden and shown again.
    ''' </summary>
    Private Shared Sub AnswerSaveTwice(First As String, Second As String)
        AnswerNextDialog(Sub(f)
                             ' Hidden turns true when the form first becomes invisible; ShownAgain
                             ' turns true only on a later visible change that follows a hide,
                             ' never on the first showing.
                             Dim Hidden As Boolean = False, ShownAgain As Boolean = False
                             AddHandler f.VisibleChanged, Sub()
                                                              If Not f.Visible Then Hidden = True Else ShownAgain = Hidden
                                                          End Sub
                             ' Polling every 100 ms lets the second answer wait until the form has
                             ' actually reappeared.
                             Dim Again As New Timer With {.Interval = 100}
                             AddHandler Again.Tick, Sub()
                                                        If Not ShownAgain Then Exit Sub
                                                        ' Disposing first stops further ticks, so the second
                                                        ' name is entered only once.
                                                        Again.Dispose()
                                                        Fill(f, "File name:", Second) : Press(f, "Save")
                                                    End Sub
                             ' Started before the first Save is pressed, so the timer is already
                             ' running when the form hides and reappears.
                             Again.Start()
                             Fill(f, "File name:", First) : Press(f, "Save")
                         End Sub)
    End Sub

    ''' <summary>A part with one feature whose dimension is 10 mm +0.2/-0.1, plus any more dimensions given.</summary>
    Private Shared Function TolerancedPart(ByRef D As Dimension) As PartDoc
        Dim P As PartDoc = OpenPart(Box())
        ' A 0.01 m nominal dimension on the part's only feature; ByRef hands it back so the test
        ' can read it after the command has run.
        D = P.Features(0).AddDimension(0.01).Dimension
        D.Tolerance.Type = swTolType_e.swTolBILAT
        ' The lower deviation comes first: -0.1 mm and +0.2 mm, a band from 9.9 to 10.2 mm.
        D.Tolerance.SetValues(-0.0001, 0.0002)
        Return P
    End Function

    Private Shared Function ValueOf(D As Dimension) As Double
        ' Asks for this configuration only and takes the first entry of the returned array, which
        ' is the value in metres.
        Return CType(D.GetSystemValue3(swInConfigurationOpts_e.swThisConfiguration, Nothing), Double())(0)
    End Function
#End Region

#Region "Main: one per job"
    <Fact>
    Public Sub CreateCubeWithParametersExtrudesACentreRectangleBothWays()
        ' Sizes are in millimetres; the resulting body is expected centred on the origin, hence
        ' the ±0.05, ±0.03, ±0.02 m span below.
        DataContainer._AppSettings.CubeBuilder.SizeX = 100 : DataContainer._AppSettings.CubeBuilder.SizeY = 60 : DataContainer._AppSettings.CubeBuilder.SizeZ = 40
        App.ClickCommand(Menu.CreateCubeName.ts())
        Dim P As PartDoc = App.ActiveDoc
        AssertSpan(New Double() {-0.05, -0.03, -0.02, 0.05, 0.03, 0.02}, P.Bodies.Single())
        Dim Extrusion As Feature = P.Features.Single(Function(f) f.TypeName = "Extrusion")
        Dim Profile As Sketch = Extrusion.SubFeatures.Cast(Of Sketch)().Single()
        ' Only four non-construction segments count, so any centre lines in the profile are
        ' ignored.
        Assert.Equal(4, Profile.Segments.Where(Function(s) Not s.ConstructionGeometry).Count())
        ' Sorted descending: 100 and 60 mm for the rectangle, then 20 mm twice, since a 40 mm
        ' depth split both ways from the sketch plane gives two 20 mm extents.
        Assert.Equal(New Double() {0.1, 0.06, 0.02, 0.02}, Extrusion.AllDisplayDimensions().Select(Function(d) Math.Round(d.Dimension.Value, 9)).OrderByDescending(Function(v) v).ToArray())
    End Sub

    <Fact>
    Public Sub ConvertFaceMakesZeroOffsetSurfacesAndDeletesTheFaces()
        Dim Solid As Body2 = Box()
        Dim P As PartDoc = OpenPart(Solid)
        ' Two of the cube's six faces; after conversion the solid should keep the other four.
        Dim Picked As Face2() = {Solid.Faces(1), Solid.Faces(4)}
        For Each F As Face2 In Picked
            F.Select4(True, Nothing)
        Next
        App.ClickCommand(Menu.ConvertFaceName.ts())
        Assert.Equal(4, Solid.Faces.Count)
        Assert.DoesNotContain(Picked(0), Solid.Faces)
        Dim Sheets As Body2() = P.Bodies.Where(Function(b) b.BodyType = swBodyType_e.swSheetBody AndAlso b IsNot Solid).ToArray()
        Assert.Equal(2, Sheets.Length)
        For k As Integer = 0 To 1
            ' Same normal and same origin as the picked face means the offset surface lies at zero
            ' distance; Sheets(k) is matched to Picked(k) by order.
            Assert.Equal(Picked(k).Surface.Normal, Sheets(k).Faces.Single().Surface.Normal)
            Assert.Equal(Picked(k).Surface.Origin, Sheets(k).Faces.Single().Surface.Origin)
        Next
        ' All offsets come before all deletions, numbered in the order the faces were picked.
        Assert.Equal(New String() {"Imported1", "Surface-Offset1", "Surface-Offset2", "Delete-Face1", "Delete-Face2"}, P.Features.Select(Function(f) f.Name).ToArray())
    End Sub

    <Fact>
    Public Sub ConvertSolidTurnsEveryFaceIntoASurfaceInOneFolder()
        ' The second box sits beside the first and does not touch it, so six faces each gives
        ' twelve sheet bodies.
        Dim P As PartDoc = OpenPart(Box(), Body2.MakeBox(New Double() {0.02, 0, 0}, New Double() {0.03, 0.01, 0.01}))
        App.ClickCommand(Menu.ConvertSolidName.ts())
        Assert.Equal(12, P.Bodies.Count)
        Assert.All(P.Bodies, Sub(b) Assert.Equal(swBodyType_e.swSheetBody, b.BodyType))
        Dim Folder As FeatureFolder = P.Features.OfType(Of FeatureFolder)().Single()
        Assert.Equal(DataContainer._LangStr.ConvertSolidToSurfaces_utility.FolderName.ts(), Folder.Name)
        Assert.Equal(12 + 10 + 2, Folder.Contents.Count)
        ' The folder must come directly after the importing feature in the tree.
        Assert.Equal(New String() {"Imported1", Folder.Name}, P.Features.Take(2).Select(Function(f) f.Name).ToArray())

        ' Run again on the part that now holds surfaces only: there is nothing to convert.
        Dim Before As Integer = P.Features.Count
        App.ClickCommand(Menu.ConvertSolidName.ts())
        ' With no solid left the command adds no feature at all.
        Assert.Equal(Before, P.Features.Count)
    End Sub

    <Fact>
    Public Sub ChangeColorWritesTheChosenColourToThePart()
        ' This stored setting is what the colour dialog should open with in its Red box.
        DataContainer._AppSettings.ChangeColor.ColorR = 10
        Dim P As PartDoc = OpenPart(Box())
        Dim Before As Double() = P.MaterialPropertyValues
        Dim Shown = AnswerColour(255, 51, 0)
        App.ClickCommand(Menu.ChangeColorName.ts())
        Assert.Equal("10", Shown())
        Dim After As Double() = P.MaterialPropertyValues
        ' RGB 255, 51, 0 divided by 255 gives 1, 0.2 and 0 as the part's first three material
        ' values.
        Assert.Equal(New Double() {1, 0.2, 0}, After.Take(3).ToArray())
        ' Everything after the colour, from the fourth value onward, must stay as it was.
        Assert.Equal(Before.Skip(3).ToArray(), After.Skip(3).ToArray())
    End Sub

    <Fact>
    Public Sub RemoveColorsClearsTheFacesOfVisibleBodiesAfterYes()
        Dim Shown As Body2 = Box(), Hidden As Body2 = Box()
        ' The hidden body is the case under test: its faces must keep their colour.
        Hidden.HideBody(True)
        OpenPart(Shown, Hidden)
        For Each F As Face2 In Shown.Faces.Concat(Hidden.Faces)
            F.MaterialPropertyValues = New Double() {1, 0, 0, 1, 1, 0.5, 0.3, 0, 0}
        Next
        ' The answer is queued before the click so it is ready when the confirmation dialog
        ' appears.
        AnswerNextDialog(Sub(f) Press(f, "Yes"))
        App.ClickCommand(Menu.RemoveColorsName.ts())
        Assert.All(Shown.Faces, Sub(f) Assert.Null(f.MaterialPropertyValues))
        Assert.All(Hidden.Faces, Sub(f) Assert.NotNull(f.MaterialPropertyValues))
    End Sub

    <Fact>
    Public Sub SetToToleranceMidCentresTheDimensionInANewConfiguration()
        Dim D As Dimension = Nothing
        Dim P As PartDoc = TolerancedPart(D)
        App.ClickCommand(Menu.SetToToleranceName.ts())
        ' No option is set, so OK runs with the page's default choice, which this test expects to
        ' be the mid value.
        App.ActivePage.PressOk()
        Assert.Equal("Mid_Tolerance", P.ConfigurationManager.ActiveConfiguration.Name)
        ' Mid of the 9.9 to 10.2 mm band: 10 + (0.2 - 0.1) / 2 = 10.05 mm.
        Assert.Equal(0.01005, ValueOf(D), 12)
        Assert.Equal(swTolType_e.swTolSYMMETRIC, CType(D.Tolerance.Type, swTolType_e))
        ' Half of the 0.3 mm band width, shown as ±0.15 mm.
        Assert.Equal(0.00015, D.Tolerance.GetMaxValue(), 12)
        ' The first configuration still holds the original 10 mm; only the new configuration
        ' changes.
        Assert.Equal(0.01, D.ValueIn(P.ConfigurationManager.Configurations(0)), 12)
    End Sub

    <Fact>
    Public Sub SaveToAiSavesTheNewPartThenWritesTheDrawingAsAi()
        Dim P As PartDoc = OpenPart(Box())
        Dim Folder As String = DataContainer._TempFolderPath
        ' The part has no path yet, so two dialogs come in turn: first the part is saved, then the
        ' drawing is exported.
        AnswerSaveTwice(Path.Combine(Folder, "bracket.sldprt"), Path.Combine(Folder, "bracket.ai"))
        App.ClickCommand(Menu.SaveToAiName.ts())
        Assert.Equal(Path.Combine(Folder, "bracket.sldprt"), P.GetPathName())
        Assert.Contains("Type: swDocPART", File.ReadAllText(P.GetPathName()))
        Dim Ai As String = File.ReadAllText(Path.Combine(Folder, "bracket.ai"))
        Assert.Contains("Type: swDocDRAWING", Ai)
        Assert.Contains("View: " & DataContainer._LangStr.SaveToAI_utility.ViewName.ts() & " of " & P.GetPathName(), Ai)
        ' Only the part is left open afterwards, so the drawing the command made is closed again.
        Assert.Equal(New ModelDoc2() {P}, App.Documents.ToArray())
    End Sub
#End Region

#Region "Rules"
    <Fact>
    Public Sub CreateCubeWithoutParametersMakesABoxFeatureNamedBySizes()
        DataContainer._AppSettings.CubeBuilder.WithParameters = False
        DataContainer._AppSettings.CubeBuilder.SizeX = 100 : DataContainer._AppSettings.CubeBuilder.SizeY = 60 : DataContainer._AppSettings.CubeBuilder.SizeZ = 40
        App.ClickCommand(Menu.CreateCubeName.ts())
        Dim P As PartDoc = App.ActiveDoc
        AssertSpan(New Double() {-0.05, -0.03, -0.02, 0.05, 0.03, 0.02}, P.Bodies.Single())
        ' Without parameters the feature name is built from the millimetre sizes.
        Assert.Equal("100x60x40", P.Features.Last().Name)
        Assert.DoesNotContain(P.Features, Function(f) f.TypeName = "Extrusion")
    End Sub

    <Fact>
    Public Sub ConvertFaceOfASingleFaceBodyDeletesTheBody()
        Dim Sheet As Body2 = Box()
        ' Removing five faces from index 1 leaves only face 0.
        Sheet.Faces.RemoveRange(1, 5)
        Sheet.BodyType = swBodyType_e.swSheetBody
        Dim P As PartDoc = OpenPart(Sheet)
        Sheet.Faces(0).Select4(False, Nothing)
        App.ClickCommand(Menu.ConvertFaceName.ts())
        Assert.DoesNotContain(Sheet, P.Bodies)
        Assert.Equal(Sheet.Faces(0).Surface.Origin, P.Bodies.Single().Faces.Single().Surface.Origin)
        ' A single-face body is removed as a whole body, so no Delete-Face feature appears.
        Assert.Equal("Body-Delete/Keep1", P.Features.Last().Name)
    End Sub

    <Fact>
    Public Sub ChangeColorInAnAssemblyColoursThePartOfTheSelectedFace()
        Dim A As PartDoc = OpenPart(Box()), B As PartDoc = OpenPart(Box())
        Dim Asm As New AssemblyDoc
        Asm.AddComponent(A, New MathTransform)
        Dim CB As Component2 = Asm.AddComponent(B, New MathTransform)
        App.OpenDocument(Asm)
        Dim Face As Face2 = B.Bodies(0).Faces(2)
        ' Tagging the face with B's component is how the command reaches B rather than A from the
        ' assembly selection.
        Face.Component = CB
        Face.Select4(False, Nothing)
        Dim Untouched As Double() = A.MaterialPropertyValues
        AnswerColour(0, 0, 255)
        App.ClickCommand(Menu.ChangeColorName.ts())
        Assert.Equal(New Double() {0, 0, 1}, CType(B.MaterialPropertyValues, Double()).Take(3).ToArray())
        Assert.Equal(Untouched, A.MaterialPropertyValues)
        ' The assembly stays the edit target after the part is coloured.
        Assert.Same(Asm, Asm.GetEditTarget)
    End Sub

    <Fact>
    Public Sub RemoveColorsAnsweredNoKeepsTheColours()
        Dim Solid As Body2 = Box()
        OpenPart(Solid)
        Solid.Faces(0).MaterialPropertyValues = New Double() {1, 0, 0, 1, 1, 0.5, 0.3, 0, 0}
        ' Same setup as the Yes case, but declining must leave the colour in place.
        AnswerNextDialog(Sub(f) Press(f, "No"))
        App.ClickCommand(Menu.RemoveColorsName.ts())
        Assert.NotNull(Solid.Faces(0).MaterialPropertyValues)
    End Sub

    <Fact>
    Public Sub RemoveColorsInAnAssemblyWithOnlyAPlaneSelectedChangesNothing()
        Dim Solid As Body2 = Box()
        Dim Asm As New AssemblyDoc
        Asm.AddComponent(OpenPart(Solid), New MathTransform)
        App.OpenDocument(Asm)
        Solid.Faces(0).MaterialPropertyValues = New Double() {1, 0, 0, 1, 1, 0.5, 0.3, 0, 0}
        ' The only selection is a reference plane, which carries no face or body to clear.
        Asm.AddFeature(New RefPlane With {.Name = "Front Plane", .TypeName = "RefPlane"}).Select2(False, 0)
        App.ClickCommand(Menu.RemoveColorsName.ts())
        Assert.NotNull(Solid.Faces(0).MaterialPropertyValues)
    End Sub

    <Theory>
    <InlineData(10, "Min_Tolerance", 0.0099, 0.0, 0.0003)>
    <InlineData(12, "Max_Tolerance", 0.0102, -0.0003, 0.0)>
    Public Sub SetToToleranceMinAndMaxMoveToTheEndsOfTheBand(OptionId As Integer, Config As String, Nominal As Double, TolMin As Double, TolMax As Double)
        Dim D As Dimension = Nothing
        Dim P As PartDoc = TolerancedPart(D)
        App.ClickCommand(Menu.SetToToleranceName.ts())
        ' Option ids come from the inline data: 10 gives the minimum, 12 the maximum.
        App.ActivePage.SetOption(OptionId)
        App.ActivePage.PressOk()
        Assert.Equal(Config, P.ConfigurationManager.ActiveConfiguration.Name)
        ' 9.9 mm at the low end of the band and 10.2 mm at the high end.
        Assert.Equal(Nominal, ValueOf(D), 12)
        Assert.Equal(swTolType_e.swTolBILAT, CType(D.Tolerance.Type, swTolType_e))
        ' The band stays 0.3 mm wide but now lies entirely on one side of the new nominal: 0 to
        ' +0.3 mm, or -0.3 to 0 mm.
        Assert.Equal(TolMin, D.Tolerance.GetMinValue(), 12)
        Assert.Equal(TolMax, D.Tolerance.GetMaxValue(), 12)
    End Sub

    <Fact>
    Public Sub SetToToleranceLeavesDiametersNotAboveTheLimit()
        Dim Linear As Dimension = Nothing
        Dim P As PartDoc = TolerancedPart(Linear)
        Dim Moved = Function(Value As Double, Type As swDimensionType_e)
                        ' Each extra dimension goes on the same feature as the linear one, with
                        ' its own type.
                        Dim D As Dimension = P.Features(0).AddDimension(Value, Type).Dimension
                        D.Tolerance.Type = swTolType_e.swTolSYMMETRIC
                        ' A deviation of 0.1 mm, so the maximum of each is its value plus 0.1 mm.
                        D.Tolerance.SetValues(0, 0.0001)
                        Return D
                    End Function
        Dim SmallDiameter As Dimension = Moved(0.008, swDimensionType_e.swDiameter)
        Dim LimitDiameter As Dimension = Moved(0.01, swDimensionType_e.swDiameter)
        Dim LargeRadius As Dimension = Moved(0.006, swDimensionType_e.swRadial)
        App.ClickCommand(Menu.SetToToleranceName.ts())
        ' With option 12 (maximum), control 13 checked and control 14 set to 0.01 m, diameters up
        ' to 10 mm are expected to stay put.
        App.ActivePage.SetOption(12)
        App.ActivePage.SetCheck(13, True)
        App.ActivePage.SetNumber(14, 0.01)
        App.ActivePage.PressOk()
        Assert.Equal(0.008, ValueOf(SmallDiameter), 12)
        ' Exactly at the limit still counts as not above it.
        Assert.Equal(0.01, ValueOf(LimitDiameter), 12)
        ' A radial dimension still moves to its maximum: 6 + 0.1 mm.
        Assert.Equal(0.0061, ValueOf(LargeRadius), 12)
        ' The linear dimension moves as in the plain maximum case: 10 + 0.2 mm.
        Assert.Equal(0.0102, ValueOf(Linear), 12)
    End Sub

    <Fact>
    Public Sub SetToToleranceCancelChangesNothing()
        Dim D As Dimension = Nothing
        Dim P As PartDoc = TolerancedPart(D)
        App.ClickCommand(Menu.SetToToleranceName.ts())
        App.ActivePage.PressCancel()
        Assert.Single(P.ConfigurationManager.Configurations)
        ' Cancel leaves both the single configuration and the 10 mm value untouched.
        Assert.Equal(0.01, ValueOf(D), 12)
    End Sub

    <Fact>
    Public Sub SaveToAiOnASavedPartAsksOnlyForTheAiFileNamedByThePart()
        ' A dot in a folder name is not the part's extension.
        Dim Folder As String = Directory.CreateDirectory(Path.Combine(DataContainer._TempFolderPath, "rev.2")).FullName
        Dim P As PartDoc = OpenPart(Box())
        ' Giving the part a path and title makes it a saved part, so only the export dialog should
        ' appear.
        P.PathName = Path.Combine(Folder, "plate.sldprt")
        P.Title = "plate.sldprt"
        Dim Proposed As String = Nothing
        AnswerNextDialog(Sub(f)
                             Proposed = BoxRightOf(f, "File name:").Text
                             Fill(f, "File name:", Path.Combine(Folder, "plate.ai")) : Press(f, "Save")
                         End Sub)
        App.ClickCommand(Menu.SaveToAiName.ts())
        ' The proposal is the part's title with its extension swapped, not a name built from the
        ' folder containing "rev.2".
        Assert.Equal("plate.ai", Proposed)
        ' The part is saved in place before the export runs.
        Assert.True(File.Exists(P.GetPathName()))
        Assert.Contains("of " & P.GetPathName(), File.ReadAllText(Path.Combine(Folder, "plate.ai")))

        ' Once the part can't be saved in place (its folder is gone), nothing is exported.
        Directory.Delete(Folder, True)
        ' If it exists afterwards, the command exported even though saving the part failed.
        Dim Stale As String = Path.Combine(DataContainer._TempFolderPath, "stale.ai")
        AnswerNextDialog(Sub(f)
                             Fill(f, "File name:", Stale) : Press(f, "Save")
                         End Sub)
        App.ClickCommand(Menu.SaveToAiName.ts())
        Assert.False(File.Exists(Stale))
        ' The failed attempt must also leave no extra document open.
        Assert.Equal(New ModelDoc2() {P}, App.Documents.ToArray())
    End Sub
#End Region

End Class
