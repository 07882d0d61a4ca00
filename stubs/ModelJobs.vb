' Stand-in for SolidWorks: new documents, box bodies (sketched rectangle extruded, or a modeler body),
' offset surfaces, face and body deletion, feature folders, material colours of documents and faces,
' display dimensions with tolerances, saving to a file and drawings with views. It is not SolidWorks; it holds only what the add-in calls.
Imports SolidWorks.Interop.swconst

Namespace SolidWorks.Interop.sldworks

#Region "Application"
    Partial Public Class ISldWorks
        Private private_NewCounts As New Dictionary(Of String, Integer)

        ''' <summary>
        ''' Makes a document from a template: the template's extension (.prtdot, .asmdot, .drwdot)
        ''' decides its type. An unknown or empty template gives Nothing, as a missing template does.
        ''' The new document is opened and becomes the active one. Width and Height size a drawing's
        ''' sheet, in metres.
        ''' </summary>
        Public Function NewDocument(TemplateName As String, PaperSize As Integer, Width As Double, Height As Double) As Object
            Select Case LCase(IO.Path.GetExtension(If(TemplateName, "")))
                Case ".prtdot" : Return MakeNewDocument(New PartDoc, "Part")
                Case ".asmdot" : Return MakeNewDocument(New AssemblyDoc, "Assem")
                Case ".drwdot"
                    Dim Drawing As New DrawingDoc
                    Drawing.Sheets.Add(New Sheet With {.Name = "Sheet1", .Width = Width, .Height = Height})
                    Return MakeNewDocument(Drawing, "Draw")
            End Select
            Return Nothing
        End Function

        ''' <summary>Makes a new part without a template name (the older call).</summary>
        Public Function NewPart() As Object
            Return MakeNewDocument(New PartDoc, "Part")
        End Function

        ''' <summary>Titles count up per kind (Part1, Part2, Draw1); a new part holds the standard planes.</summary>
        Private Function MakeNewDocument(Doc As ModelDoc2, Kind As String) As ModelDoc2
            Dim Count As Integer = 0
            private_NewCounts.TryGetValue(Kind, Count)
            private_NewCounts(Kind) = Count + 1
            Doc.Title = Kind & (Count + 1)
            If TypeOf Doc Is PartDoc Then
                For Each Name As String In New String() {"Front Plane", "Top Plane", "Right Plane"}
                    Doc.AddFeature(New RefPlane With {.Name = Name, .TypeName = "RefPlane"})
                Next
                Doc.AddFeature(New Feature With {.Name = "Origin", .TypeName = "OriginProfileFeature"})
            End If
            Return OpenDocument(Doc)
        End Function

        Public Function GetExportFileData(FileType As Integer) As Object
            Return New ExportPdfData
        End Function
    End Class

#End Region

#Region "Model view"
#End Region

#Region "Documents"
    Partial Public Class IModelDoc2
        ''' <summary>Red, green, blue, ambient, diffuse, specular, shininess, transparency, emission (0-1).</summary>
        Private private_MaterialPropertyValues As Double() = {0.792156862745098, 0.819607843137255, 0.933333333333333, 1, 1, 0.5, 0.3125, 0, 0}
        Private private_FeatureCounts As New Dictionary(Of String, Integer)
        ''' <summary>The document's colour and lighting: nine values (see the field).</summary>
        Public Property MaterialPropertyValues As Object
            Get
                Return private_MaterialPropertyValues.Clone()
            End Get
            Set(value As Object)
                private_MaterialPropertyValues = IMathUtility.ToDoubles(value)
            End Set
        End Property

        ''' <summary>Base name plus the next number for that name in this document: "Surface-Offset2".</summary>
        Public Function NextFeatureName(Base As String) As String
            Dim Count As Integer = 0
            private_FeatureCounts.TryGetValue(Base, Count)
            private_FeatureCounts(Base) = Count + 1
            Return Base & (Count + 1)
        End Function

        ''' <summary>The feature Num places from the end of the tree (0 is the last one).</summary>
        Public Function FeatureByPositionReverse(Num As Integer) As Object
            Dim i As Integer = Features.Count - 1 - Num
            Return If(i >= 0 AndAlso i < Features.Count, Features(i), Nothing)
        End Function

        ''' <summary>
        ''' One surface feature that copies each selected face as a one-face sheet body, moved by
        ''' Thickness along the face normal (against it when Reverse).
        ''' </summary>
        Public Sub InsertOffsetSurface(Thickness As Double, Reverse As Boolean)
            Dim Faces As List(Of Face2) = SelectedOf(Of Face2)()
            If Faces.Count = 0 OrElse Not TypeOf Me Is IPartDoc Then Return
            Dim Feat As Feature = AddFeature(New Feature With {.Name = NextFeatureName("Surface-Offset"), .TypeName = "RefSurface"})
            For Each F As Face2 In Faces
                Dim Body As Body2 = CopyFace(F, Vec.Scale(F.Surface.Normal, If(Reverse, -Thickness, Thickness)))
                Body.Name = Feat.Name
                Body.Faces(0).Feature = Feat
                DirectCast(Me, IPartDoc).AddBody(Body)
            Next
        End Sub

        ''' <summary>A sheet body with one copy of the face, its edges and vertices, shifted by Shift.</summary>
        Private Shared Function CopyFace(F As Face2, Shift As Double()) As Body2
            Dim Body As New Body2 With {.BodyType = swBodyType_e.swSheetBody}
            Dim Copy As New Face2 With {.Body = Body, .Surface = New Surface With {.IsCylinderSurface = F.Surface.IsCylinderSurface, .Origin = Vec.Add(F.Surface.Origin, Shift), .Normal = F.Surface.Normal, .Radius = F.Surface.Radius}}
            Dim Vertices As New Dictionary(Of Vertex, Vertex)
            Dim CopyOf = Function(V As Vertex) As Vertex
                             If V Is Nothing Then Return Nothing
                             If Not Vertices.ContainsKey(V) Then Vertices(V) = New Vertex With {.Point = Vec.Add(V.Point, Shift)}
                             Return Vertices(V)
                         End Function
            For Each E As Edge In F.Edges
                Dim C As Curve = E.Curve
                Dim NewCurve As New Curve With {.IsCircleCurve = C.IsCircleCurve, .Origin = Vec.Add(C.Origin, Shift), .Direction = C.Direction, .Radius = C.Radius, .StartParam = C.StartParam, .EndParam = C.EndParam, .RefDir = C.RefDir}
                Dim NewEdge As New Edge With {.Curve = NewCurve, .StartVertex = CopyOf(E.StartVertex), .EndVertex = CopyOf(E.EndVertex)}
                NewEdge.Faces.Add(Copy)
                Copy.Edges.Add(NewEdge)
            Next
            Body.Faces.Add(Copy)
            Return Body
        End Function

        ''' <summary>
        ''' Deletes the selected faces from their bodies (Option 0: delete, leaving an open surface
        ''' body). Fails, changing nothing, when no face is selected or a body would lose its last face.
        ''' </summary>
        Public Function InsertDeleteFace2(Options As Integer) As Boolean
            Dim Faces As List(Of Face2) = SelectedOf(Of Face2)()
            If Faces.Count = 0 Then Return False
            For Each F As Face2 In Faces
                If F.Body.Faces.TrueForAll(Function(Other) Faces.Contains(Other)) Then Return False
            Next
            Dim Feat As Feature = AddFeature(New Feature With {.Name = NextFeatureName("Delete-Face"), .TypeName = "DeleteFace"})
            For Each F As Face2 In Faces
                F.Body.Faces.Remove(F)
                F.Body.BodyType = swBodyType_e.swSheetBody
                For Each E As Edge In F.Edges
                    E.Faces.Remove(F)
                Next
            Next
            Return True
        End Function
    End Class

    Partial Public Class IPartDoc
        ''' <summary>Puts a body (for example a modeler's temporary box) into the part as an imported feature.</summary>
        Public Function CreateFeatureFromBody3(Body As Object, MakeRefSurface As Boolean, Options As Integer) As Object
            Dim B As Body2 = CType(Body, Body2)
            Dim Feat As Feature = AddFeature(New Feature With {.Name = NextFeatureName("Imported"), .TypeName = "BaseBody"})
            B.Name = Feat.Name
            AddBody(B)
            For Each F As Face2 In B.Faces
                F.Feature = Feat
            Next
            Return Feat
        End Function

        Public Function EditRebuild() As Boolean
            Return EditRebuild3()
        End Function

        ''' <summary>Only changes what the user sees; nothing is recorded.</summary>
        Public Sub ViewZoomtofit2()
        End Sub
    End Class

#End Region

#Region "Sketches and features"
    Partial Public Class ISketchManager
        ''' <summary>
        ''' A rectangle about a centre point (X1, Y1) with a corner at (X2, Y2): four lines, then two
        ''' construction diagonals.
        ''' </summary>
        Public Function CreateCenterRectangle(X1 As Double, Y1 As Double, Z1 As Double, X2 As Double, Y2 As Double, Z2 As Double) As Object
            Dim Dx As Double = X2 - X1, Dy As Double = Y2 - Y1
            Dim Xs As Double() = {X1 - Dx, X1 + Dx, X1 + Dx, X1 - Dx}
            Dim Ys As Double() = {Y1 - Dy, Y1 - Dy, Y1 + Dy, Y1 + Dy}
            Dim Segments As New List(Of Object)
            For k As Integer = 0 To 3
                Segments.Add(CreateLine(Xs(k), Ys(k), Z1, Xs((k + 1) Mod 4), Ys((k + 1) Mod 4), Z1))
            Next
            For k As Integer = 0 To 1
                Dim Diagonal As SketchSegment = CreateLine(Xs(k), Ys(k), Z1, Xs(k + 2), Ys(k + 2), Z1)
                Diagonal.ConstructionGeometry = True
                Segments.Add(Diagonal)
            Next
            Return Segments.ToArray()
        End Function
    End Class

    Partial Public Class ISketch
        ''' <summary>The sketch's extent (min x, min y, max x, max y) over its lines, construction lines left out.</summary>
        Public Function LineExtent() As Double()
            Dim E As Double() = {Double.MaxValue, Double.MaxValue, Double.MinValue, Double.MinValue}
            For Each Seg As SketchSegment In Segments
                If Seg.ConstructionGeometry OrElse Not TypeOf Seg Is SketchLine Then Continue For
                For Each P As SketchPoint In New SketchPoint() {CType(Seg, SketchLine).StartPoint, CType(Seg, SketchLine).EndPoint}
                    E(0) = Math.Min(E(0), P.X) : E(1) = Math.Min(E(1), P.Y)
                    E(2) = Math.Max(E(2), P.X) : E(3) = Math.Max(E(3), P.Y)
                Next
            Next
            Return E
        End Function

        ''' <summary>Dimensions the sketch's overall width and height. Returns 0 (done).</summary>
        Public Function AutoDimension2(HorizontalEntity As Integer, HorizontalScheme As Integer, HorizontalPlacement As Integer, VerticalScheme As Integer, VerticalPlacement As Integer) As Integer
            Dim E As Double() = LineExtent()
            If E(2) < E(0) Then Return 1
            AddDimension(E(2) - E(0))
            AddDimension(E(3) - E(1))
            Return 0
        End Function
    End Class

    Partial Public Class IFeatureManager
        ''' <summary>
        ''' Extrudes the open sketch (or the sketch of the selected segments) into a box body: its lines'
        ''' rectangle, D1 along the sketch normal and, when not single-ended (Sd False), D2 the other
        ''' way; Dir reverses the first direction. The sketch is closed and absorbed by the feature,
        ''' which carries the depth dimensions.
        ''' </summary>
        Public Function FeatureExtrusion2(Sd As Boolean, Flip As Boolean, Dir As Boolean, T1 As Integer, T2 As Integer, D1 As Double, D2 As Double, Dchk1 As Boolean, Dchk2 As Boolean, Ddir1 As Boolean, Ddir2 As Boolean, Dang1 As Double, Dang2 As Double, OffsetReverse1 As Boolean, OffsetReverse2 As Boolean, TranslateSurface1 As Boolean, TranslateSurface2 As Boolean, Merge As Boolean, UseFeatScope As Boolean, UseAutoSelect As Boolean, T0 As Integer, StartOffset As Double, FlipStartOffset As Boolean) As Object
            Dim Profile As Sketch = Doc.SketchManager.ActiveSketch
            If Profile Is Nothing Then
                Dim Segments As List(Of SketchSegment) = Doc.SelectedOf(Of SketchSegment)()
                If Segments.Count > 0 Then Profile = Segments(0).Sketch
            End If
            If Profile Is Nothing Then
                Dim Sketches As List(Of Sketch) = Doc.SelectedOf(Of Sketch)()
                If Sketches.Count > 0 Then Profile = Sketches(0)
            End If
            If Profile Is Nothing OrElse Not TypeOf Doc Is IPartDoc Then Return Nothing
            If Doc.SketchManager.ActiveSketch Is Profile Then Doc.SketchManager.ToggleSketch(False, Nothing)
            Dim E As Double() = Profile.LineExtent()
            If E(2) <= E(0) OrElse E(3) <= E(1) Then Return Nothing
            Dim Up As Double = If(Dir, -1, 1)
            Dim Z1 As Double = Up * D1, Z2 As Double = If(Sd, 0, -Up * D2)
            Dim A As Double() = Profile.ToModel(New Double() {E(0), E(1), Math.Min(Z1, Z2)})
            Dim B As Double() = Profile.ToModel(New Double() {E(2), E(3), Math.Max(Z1, Z2)})
            Dim Body As Body2 = Body2.MakeBox(New Double() {Math.Min(A(0), B(0)), Math.Min(A(1), B(1)), Math.Min(A(2), B(2))}, New Double() {Math.Max(A(0), B(0)), Math.Max(A(1), B(1)), Math.Max(A(2), B(2))})
            Dim Feat As Feature = Doc.AddFeature(New Feature With {.Name = Doc.NextFeatureName("Boss-Extrude"), .TypeName = "Extrusion"})
            Feat.SubFeatures.Add(Profile)
            Profile.Owner = Feat
            Feat.AddDimension(D1)
            If Not Sd Then Feat.AddDimension(D2)
            Body.Name = Feat.Name
            DirectCast(Doc, IPartDoc).AddBody(Body)
            For Each F As Face2 In Body.Faces
                F.Feature = Feat
            Next
            Return Feat
        End Function

        ''' <summary>Deletes the selected bodies from the part, as one Body-Delete/Keep feature.</summary>
        Public Function InsertDeleteBody() As Object
            Dim Bodies As List(Of Body2) = Doc.SelectedOf(Of Body2)()
            If Bodies.Count = 0 OrElse Not TypeOf Doc Is IPartDoc Then Return Nothing
            For Each B As Body2 In Bodies
                DirectCast(Doc, IPartDoc).Bodies.Remove(B)
            Next
            Return Doc.AddFeature(New Feature With {.Name = Doc.NextFeatureName("Body-Delete/Keep"), .TypeName = "BodyDelete"})
        End Function

        ''' <summary>
        ''' A folder holding the selected features, put in the tree where the first of them was.
        ''' Returns Nothing when no feature is selected.
        ''' </summary>
        Public Function InsertFeatureTreeFolder2(Type As Integer) As Object
            Dim Selected As List(Of Feature) = Doc.SelectedOf(Of Feature)()
            Selected.RemoveAll(Function(f) Not Doc.Features.Contains(f))
            If Selected.Count = 0 Then Return Nothing
            Selected.Sort(Function(a, b) Doc.Features.IndexOf(a).CompareTo(Doc.Features.IndexOf(b)))
            Dim Folder As New FeatureFolder With {.Doc = Doc, .Name = Doc.NextFeatureName("Folder"), .TypeName = "FtrFolder"}
            Folder.Contents.AddRange(Selected)
            Doc.Features.Insert(Doc.Features.IndexOf(Selected(0)), Folder)
            Return Folder
        End Function
    End Class

    ''' <summary>A folder of the feature tree and the features it holds.</summary>
    Public Class FeatureFolder
        Inherits Feature
        Public ReadOnly Contents As New List(Of Feature)
    End Class
#End Region

#Region "Colours"
    Partial Public Class IFace2
        Private private_MaterialPropertyValues As Double()

        ''' <summary>The face's own colour (nine values, as on a document), or Nothing when it has none.</summary>
        Public Property MaterialPropertyValues As Object
            Get
                Return If(private_MaterialPropertyValues Is Nothing, Nothing, private_MaterialPropertyValues.Clone())
            End Get
            Set(value As Object)
                private_MaterialPropertyValues = If(value Is Nothing, Nothing, IMathUtility.ToDoubles(value))
            End Set
        End Property

        ''' <summary>Removes the face's own colour, so the body's or the part's shows again.</summary>
        Public Function RemoveMaterialProperty2(Config_opt As Integer, Config_names As Object) As Boolean
            private_MaterialPropertyValues = Nothing
            Return True
        End Function
    End Class
#End Region

#Region "Dimensions"
    Partial Public Class IFeature
        ''' <summary>The feature's own display dimensions (its sub-features hold theirs).</summary>
        Public ReadOnly DisplayDimensions As New List(Of DisplayDimension)

        ''' <summary>Adds a dimension "Dn@Feature" of this value (metres, radians) and display type.</summary>
        Public Function AddDimension(Value As Double, Optional Type2 As Integer = 0) As DisplayDimension
            Dim D As New DisplayDimension With {.Type2 = Type2, .Dimension = New Dimension With {.Feature = Me, .Name = "D" & (DisplayDimensions.Count + 1) & "@" & Name, .Value = Value}}
            DisplayDimensions.Add(D)
            Return D
        End Function

        ''' <summary>The feature's dimensions and, after them, those of its sub-features.</summary>
        Public Function AllDisplayDimensions() As List(Of DisplayDimension)
            Dim Result As New List(Of DisplayDimension)(DisplayDimensions)
            For Each S As Feature In SubFeatures
                Result.AddRange(S.AllDisplayDimensions())
            Next
            Return Result
        End Function

        Public Function GetFirstDisplayDimension() As Object
            Dim All As List(Of DisplayDimension) = AllDisplayDimensions()
            Return If(All.Count > 0, All(0), Nothing)
        End Function

        Public Function GetNextDisplayDimension(DispIn As Object) As Object
            Dim All As List(Of DisplayDimension) = AllDisplayDimensions()
            Dim i As Integer = All.IndexOf(CType(DispIn, DisplayDimension))
            Return If(i >= 0 AndAlso i < All.Count - 1, All(i + 1), Nothing)
        End Function
    End Class

    Partial Public Class IDisplayDimension
        Public Dimension As Dimension
        ''' <summary>swDimensionType_e: diameter, radial; 0 for any other (linear) dimension.</summary>
        Public Property Type2 As Integer

        Public Function GetDimension() As Object
            Return Dimension
        End Function
    End Class

    Partial Public Class IDimension
        Public Feature As Feature
        Public Name As String
        ''' <summary>The value (metres, radians) where no configuration has its own.</summary>
        Public Value As Double
        ''' <summary>Values set for one configuration only.</summary>
        Public ReadOnly ConfigurationValues As New Dictionary(Of Configuration, Double)
        Private private_Tolerance As New DimensionTolerance

        Public ReadOnly Property Tolerance As DimensionTolerance
            Get
                Return private_Tolerance
            End Get
        End Property

        ''' <summary>The value in a configuration: its own, else that of the configuration it was made from.</summary>
        Public Function ValueIn(Config As Configuration) As Double
            Do While Config IsNot Nothing
                If ConfigurationValues.ContainsKey(Config) Then Return ConfigurationValues(Config)
                Config = Config.MadeFrom
            Loop
            Return Value
        End Function

        Private ReadOnly Property Configurations As ConfigurationManager
            Get
                Return Feature.Doc.ConfigurationManager
            End Get
        End Property

        ''' <summary>The values in the active configuration (one value) or in every configuration.</summary>
        Public Function GetSystemValue3(WhichConfigurations As Integer, Config_names As Object) As Object
            If WhichConfigurations = swInConfigurationOpts_e.swAllConfiguration Then
                Return Configurations.Configurations.ConvertAll(Function(c) ValueIn(c)).ToArray()
            End If
            Return New Double() {ValueIn(Configurations.ActiveConfiguration)}
        End Function

        ''' <summary>Sets the value in the active configuration, or in all of them. Returns 0 (done).</summary>
        Public Function SetSystemValue3(NewValue As Double, WhichConfigurations As Integer, Config_names As Object) As Integer
            If WhichConfigurations = swInConfigurationOpts_e.swAllConfiguration Then
                ConfigurationValues.Clear()
                Value = NewValue
            Else
                ConfigurationValues(Configurations.ActiveConfiguration) = NewValue
            End If
            Return 0
        End Function
    End Class

    Partial Public Class IDimensionTolerance
        ''' <summary>swTolType_e; a new dimension has none.</summary>
        Public Property Type As Integer = swTolType_e.swTolNONE
        Private private_Min As Double
        Private private_Max As Double

        ''' <summary>Lower deviation, signed (10 +0.2/-0.1 gives -0.1); a symmetric one gives minus the upper.</summary>
        Public Function GetMinValue() As Double
            Return If(Type = swTolType_e.swTolSYMMETRIC, -private_Max, private_Min)
        End Function

        Public Function GetMaxValue() As Double
            Return private_Max
        End Function

        Public Function SetValues(TolMin As Double, TolMax As Double) As Boolean
            private_Min = TolMin
            private_Max = TolMax
            Return True
        End Function
    End Class
#End Region

#Region "Saving and drawings"
    Partial Public Class IModelDocExtension
        ''' <summary>
        ''' Writes a plain text record of the document to Name. A part, assembly or drawing file name
        ''' (.sldprt, .sldasm, .slddrw) becomes the document's path and title; any other (an export
        ''' such as .ai) leaves them. Errors is 1 when the file cannot be written.
        ''' </summary>
        Public Function SaveAs(Name As String, Version As Integer, Options As Integer, ExportData As Object, ByRef Errors As Integer, ByRef Warnings As Integer) As Boolean
            Errors = 0
            Warnings = 0
            Try
                IO.File.WriteAllText(Name, Doc.Record(), Text.Encoding.UTF8)
            Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is ArgumentException
                Errors = 1
                Return False
            End Try
            Select Case LCase(IO.Path.GetExtension(Name))
                Case ".sldprt", ".sldasm", ".slddrw"
                    Doc.PathName = Name
                    Doc.Title = IO.Path.GetFileName(Name)
            End Select
            Return True
        End Function
    End Class

    Partial Public Class IModelDoc2
        ''' <summary>What a save writes: the document's kind and title, and what it holds.</summary>
        Public Overridable Function Record() As String
            Dim Text As New Text.StringBuilder
            Text.AppendLine("SolidWorks stand-in document")
            Text.AppendLine("Type: " & CType([GetType](), swDocumentTypes_e).ToString())
            Text.AppendLine("Title: " & Title)
            If TypeOf Me Is IPartDoc Then
                For Each B As Body2 In DirectCast(Me, IPartDoc).Bodies
                    Text.AppendLine(String.Format(Globalization.CultureInfo.InvariantCulture, "Body: {0}, {1} faces", B.Name, B.Faces.Count))
                Next
            End If
            If TypeOf Me Is IDrawingDoc Then
                For Each S As Sheet In DirectCast(Me, IDrawingDoc).Sheets
                    Text.AppendLine(String.Format(Globalization.CultureInfo.InvariantCulture, "Sheet: {0}, {1} x {2} m", S.Name, S.Width, S.Height))
                    For Each V As View In S.Views
                        Text.AppendLine(String.Format(Globalization.CultureInfo.InvariantCulture, "View: {0} of {1} at {2}, {3}", V.Name, V.ModelName, V.X, V.Y))
                    Next
                Next
            End If
            Return Text.ToString()
        End Function
    End Class

    Partial Public Class IDrawingDoc
        Public ReadOnly Sheets As New List(Of Sheet)

        Public Function GetCurrentSheet() As Object
            Return If(Sheets.Count > 0, Sheets(0), Nothing)
        End Function

        ''' <summary>
        ''' A view of the model saved at ModelName (it must be open here), centred at X, Y on the
        ''' current sheet. Nothing when no open document has that path.
        ''' </summary>
        Public Function CreateDrawViewFromModelView3(ModelName As String, ViewName As String, LocX As Double, LocY As Double, LocZ As Double) As Object
            Dim Model As ModelDoc2 = If(App Is Nothing, Nothing, App.Documents.Find(Function(d) d.GetPathName() <> "" AndAlso String.Equals(d.GetPathName(), ModelName, StringComparison.OrdinalIgnoreCase)))
            If Model Is Nothing OrElse Sheets.Count = 0 Then Return Nothing
            Dim V As New View With {.Name = ViewName, .Model = Model, .ModelName = ModelName, .X = LocX, .Y = LocY}
            Sheets(0).Views.Add(V)
            Return V
        End Function
    End Class

    Partial Public Class ISheet
        Public Name As String
        Public Width As Double
        Public Height As Double
        Public ReadOnly Views As New List(Of View)

        Public Function GetName() As String
            Return Name
        End Function
    End Class

    Partial Public Class Sheet
        Inherits ISheet
    End Class

    Partial Public Class IView
        Public Name As String
        Public Model As ModelDoc2
        Public ModelName As String
        Public X As Double
        Public Y As Double
    End Class

    Partial Public Class View
        Inherits IView
    End Class
#End Region

End Namespace
