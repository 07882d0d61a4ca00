' Stand-in for SolidWorks: what the Bounding jobs call. Macro features (inserted by ProgId, their data,
' selections with marks, sub-features, regeneration through the class behind them), coordinate system
' features, sketch editing and blanking, bodies made by the modeler, custom properties. It is not
' SolidWorks; it holds only what the add-in calls, plus the host's own actions (insert a coordinate
' system, edit a feature).
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished

Namespace SolidWorks.Interop.swconst
    ''' <summary>What a macro feature's Security answers.</summary>
    Public Enum swMacroFeatureSecurityOptions_e
        swMacroFeatureSecurityByDefault = 0
    End Enum
End Namespace

Namespace SolidWorks.Interop.sldworks

#Region "Documents"
    Partial Public Class IModelDoc2
        ''' <summary>User preferences by swUserPreferenceIntegerValue_e; unset ones read 0.</summary>
        Public ReadOnly UserPreferenceIntegers As New Dictionary(Of Integer, Integer)

        Public Function GetUserPreferenceIntegerValue(UserPreferenceValue As Integer) As Integer
            Dim Value As Integer = 0
            UserPreferenceIntegers.TryGetValue(UserPreferenceValue, Value)
            Return Value
        End Function

        ''' <summary>A part's bodies (PartDoc.GetBodies2); other documents have no such member, as a late-bound call finds.</summary>
        Public Function GetBodies2(BodyType As Integer, VisibleOnly As Boolean) As Object
            If TypeOf Me Is IPartDoc Then Return CType(Me, IPartDoc).GetBodies2(BodyType, VisibleOnly)
            Throw New MissingMemberException(TypeName(Me), "GetBodies2")
        End Function

        ''' <summary>The selected sketches.</summary>
        Private Function SelectedSketches() As List(Of Sketch)
            Dim Result As New List(Of Sketch)
            For Each Item As SelectedItem In SelectionManager.Items
                If TypeOf Item.Obj Is Sketch Then Result.Add(Item.Obj)
            Next
            Return Result
        End Function

        ''' <summary>Hides the selected sketches.</summary>
        Public Sub BlankSketch()
            For Each S As Sketch In SelectedSketches()
                S.Blanked = True
            Next
        End Sub

        ''' <summary>Shows the selected sketches.</summary>
        Public Sub UnblankSketch()
            For Each S As Sketch In SelectedSketches()
                S.Blanked = False
            Next
        End Sub

        ''' <summary>Opens the selected sketch for editing: it becomes the active sketch.</summary>
        Public Sub EditSketch()
            Dim Sketches As List(Of Sketch) = SelectedSketches()
            If Sketches.Count > 0 Then SketchManager.OpenSketch(Sketches(0))
        End Sub

        ''' <summary>Deletes the selected sketch segments (with their points) and sketch points.</summary>
        Public Function EditDelete() As Boolean
            Dim Deleted As Boolean = False
            For Each Item As SelectedItem In New List(Of SelectedItem)(SelectionManager.Items)
                If TypeOf Item.Obj Is SketchSegment Then
                    Dim Seg As SketchSegment = Item.Obj
                    Seg.Sketch.Segments.Remove(Seg)
                    For Each P As SketchPoint In Seg.OwnPoints()
                        Seg.Sketch.Points.Remove(P)
                    Next
                    Deleted = True
                ElseIf TypeOf Item.Obj Is SketchPoint Then
                    Dim P As SketchPoint = Item.Obj
                    P.Sketch.Points.Remove(P)
                    Deleted = True
                End If
            Next
            SelectionManager.Items.Clear()
            Return Deleted
        End Function

        Public Sub GraphicsRedraw2()
        End Sub

#Region "Host"
        ''' <summary>The user inserts a coordinate system placed by Transform (system to model space).</summary>
        Public Function AddCoordinateSystem(Name As String, Transform As MathTransform) As Feature
            Return AddFeature(New Feature With {.Name = Name, .TypeName = "CoordSys", .Definition = New CoordinateSystemFeatureData With {.Transform = Transform}})
        End Function
#End Region
    End Class

    Partial Public Class IModelView
        ''' <summary>Model space to view space; the host turns the view by setting it.</summary>
        Public Property Orientation3 As MathTransform = New MathTransform
    End Class

    Partial Public Class IModelDocExtension
        Private ReadOnly private_Properties As New Dictionary(Of String, CustomPropertyManager)

        ''' <summary>The custom properties of a configuration; "" is the document's own.</summary>
        Public ReadOnly Property CustomPropertyManager(ConfigName As String) As CustomPropertyManager
            Get
                If Not private_Properties.ContainsKey(ConfigName) Then private_Properties(ConfigName) = New CustomPropertyManager
                Return private_Properties(ConfigName)
            End Get
        End Property
    End Class

    Partial Public Class ICustomPropertyManager
        ''' <summary>Property values by name.</summary>
        Public ReadOnly Values As New Dictionary(Of String, String)
        Public ReadOnly Types As New Dictionary(Of String, Integer)

        ''' <summary>Adds a property; an existing one is changed only with swCustomPropertyReplaceValue.</summary>
        Public Function Add3(FieldName As String, FieldType As Integer, FieldValue As String, OverwriteExisting As Integer) As Integer
            If Values.ContainsKey(FieldName) AndAlso OverwriteExisting <> swCustomPropertyAddOption_e.swCustomPropertyReplaceValue Then Return 1
            Values(FieldName) = FieldValue
            Types(FieldName) = FieldType
            Return 0
        End Function
    End Class

    Partial Public Class IComponent2
        ''' <summary>A part's component has no children.</summary>
        Public Function GetChildren() As Object
            Return New Object() {}
        End Function
    End Class
#End Region

#Region "Features"
    Partial Public Class IFeature
        ''' <summary>The feature's definition data (MacroFeatureData, CoordinateSystemFeatureData).</summary>
        Public Definition As Object
        ''' <summary>Hidden in the FeatureManager tree (SetUIState swIsHiddenInFeatureMgr).</summary>
        Public HiddenInTree As Boolean
        ''' <summary>The body a macro feature made, or Nothing.</summary>
        Public Body As Body2
        Public Property ExcludeFromCutList As Boolean

        ''' <summary>A coordinate system is picked as swSelCOORDSYS.</summary>
        Protected Overrides ReadOnly Property TypeCode As Integer
            Get
                If TypeOf Definition Is ICoordinateSystemFeatureData Then Return swSelectType_e.swSelCOORDSYS
                Return MyBase.TypeCode
            End Get
        End Property

        ''' <summary>A macro feature gives a copy of its data; ModifyDefinition applies it.</summary>
        Public Function GetDefinition() As Object
            If TypeOf Definition Is IMacroFeatureData Then Return CType(Definition, IMacroFeatureData).Copy()
            Return Definition
        End Function

        ''' <summary>Takes the changed data and rebuilds the feature.</summary>
        Public Function ModifyDefinition(DefinitionIn As Object, TopDoc As Object, Component As Object) As Boolean
            If TypeOf DefinitionIn Is IMacroFeatureData Then
                Definition = CType(DefinitionIn, IMacroFeatureData).Copy()
                Return Regenerate()
            End If
            Definition = DefinitionIn
            Return True
        End Function

        Public Function MakeSubFeature(SubFeature As Object) As Boolean
            Dim F As Feature = SubFeature
            If F Is Nothing OrElse SubFeatures.Contains(F) Then Return False
            SubFeatures.Add(F)
            F.Owner = Me
            Return True
        End Function

        Public Sub SetUIState(StateType As Integer, Flag As Boolean)
            If StateType = 1 Then HiddenInTree = Flag
        End Sub

        ''' <summary>
        ''' A macro feature's rebuild: a new object of its class (by ProgId) regenerates it. A body it
        ''' returns replaces the feature's former body in the part; a text is an error.
        ''' </summary>
        Friend Function Regenerate() As Boolean
            Dim Data As MacroFeatureData = Definition
            Dim Result As Object = CType(ISldWorks.CreateObject(Data.ProgId), SwComFeature).Regenerate(Doc.App, Doc, Me)
            If TypeOf Result Is String Then
                Data.LastError = Result
                Return False
            End If
            If Body IsNot Nothing AndAlso TypeOf Doc Is IPartDoc Then CType(Doc, IPartDoc).Bodies.Remove(Body)
            Body = Nothing
            If TypeOf Result Is Body2 AndAlso TypeOf Doc Is IPartDoc Then
                Body = Result
                CType(Doc, IPartDoc).AddBody(Body)
                For Each F As Face2 In Body.Faces
                    F.Feature = Me
                Next
            End If
            Return True
        End Function

#Region "Host"
        ''' <summary>The user edits a macro feature: its class's Edit runs on a new object.</summary>
        Public Function EditByUser() As Object
            Dim Data As MacroFeatureData = Definition
            Return CType(ISldWorks.CreateObject(Data.ProgId), SwComFeature).Edit(Doc.App, Doc, Me)
        End Function
#End Region
    End Class

    Partial Public Class IMacroFeatureData
        Public ProgId As String
        Public Options As Integer
        Public IconFiles As Object
        ''' <summary>Parameters by name, kept as text.</summary>
        Public ReadOnly Parameters As New Dictionary(Of String, String)
        Public ReadOnly ParameterTypes As New Dictionary(Of String, Integer)
        ''' <summary>The selections with their marks.</summary>
        Public ReadOnly Selections As New List(Of SelectedItem)
        Public IsAccessingSelections As Boolean
        Public LastError As String

        Friend Function Copy() As MacroFeatureData
            Dim C As New MacroFeatureData With {.ProgId = ProgId, .Options = Options, .IconFiles = IconFiles}
            For Each Pair As KeyValuePair(Of String, String) In Parameters
                C.Parameters(Pair.Key) = Pair.Value
            Next
            For Each Pair As KeyValuePair(Of String, Integer) In ParameterTypes
                C.ParameterTypes(Pair.Key) = Pair.Value
            Next
            C.Selections.AddRange(Selections)
            Return C
        End Function

        Public Function AccessSelections(TopDoc As Object, Component As Object) As Boolean
            IsAccessingSelections = True
            Return True
        End Function

        Public Sub ReleaseSelectionAccess()
            IsAccessingSelections = False
        End Sub

        ''' <summary>Objects, their selection types and their marks; Nothing each when there are none.</summary>
        Public Sub GetSelections(ByRef Objects As Object, ByRef ObjectTypes As Object, ByRef SelMarks As Object)
            If Selections.Count = 0 Then
                Objects = Nothing : ObjectTypes = Nothing : SelMarks = Nothing
                Exit Sub
            End If
            Objects = Selections.ConvertAll(Function(s) s.Obj).ToArray()
            ObjectTypes = Selections.ConvertAll(Function(s) s.Type).ToArray()
            SelMarks = Selections.ConvertAll(Function(s) s.Mark).ToArray()
        End Sub

        Public Sub SetSelections(Objects As Object, SelMarks As Object)
            Selections.Clear()
            If Objects Is Nothing Then Exit Sub
            Dim Marks As Object() = CType(SelMarks, Array).Cast(Of Object)().ToArray()
            Dim i As Integer = 0
            For Each Obj As Object In CType(Objects, IEnumerable)
                If Obj IsNot Nothing Then Selections.Add(New SelectedItem With {.Obj = Obj, .Mark = CInt(Marks(i)), .Type = SelectionMgr.SelectTypeOf(Obj)})
                i += 1
            Next
        End Sub

        Public Function GetIntegerByName(Name As String, ByRef Value As Integer) As Boolean
            If Not Parameters.ContainsKey(Name) Then Return False
            Value = CInt(Val(Parameters(Name)))
            Return True
        End Function

        Public Function SetIntegerByName(Name As String, Value As Integer) As Boolean
            Parameters(Name) = Value.ToString()
            Return True
        End Function

        Public Function GetStringByName(Name As String, ByRef Value As String) As Boolean
            If Not Parameters.ContainsKey(Name) Then Return False
            Value = Parameters(Name)
            Return True
        End Function

        Public Function SetStringByName(Name As String, Value As String) As Boolean
            Parameters(Name) = Value
            Return True
        End Function
    End Class

    Partial Public Class IFeatureManager
        ''' <summary>
        ''' Inserts a macro feature named BaseName with a number. It records the parameters, the current
        ''' selections with their marks and the options, then the class behind ProgId regenerates it.
        ''' Returns Nothing when the regeneration answers with an error text.
        ''' </summary>
        Public Function InsertMacroFeature3(BaseName As String, ProgId As String, MacroMethods As Object, ParamNames As Object, ParamTypes As Object, ParamValues As Object, DimTypes As Object, DimValues As Object, EditBody As Object, IconFiles As Object, Options As Integer) As Feature
            Dim Data As New MacroFeatureData With {.ProgId = ProgId, .Options = Options, .IconFiles = IconFiles}
            If ParamNames IsNot Nothing Then
                Dim Names As Object() = CType(ParamNames, Array).Cast(Of Object)().ToArray()
                Dim Types As Object() = CType(ParamTypes, Array).Cast(Of Object)().ToArray()
                Dim Values As Object() = CType(ParamValues, Array).Cast(Of Object)().ToArray()
                For i As Integer = 0 To Names.Length - 1
                    Data.Parameters(CStr(Names(i))) = CStr(Values(i))
                    Data.ParameterTypes(CStr(Names(i))) = CInt(Types(i))
                Next
            End If
            For Each Item As SelectedItem In Doc.SelectionManager.Items
                Data.Selections.Add(New SelectedItem With {.Obj = Item.Obj, .Mark = Item.Mark, .Type = Item.Type})
            Next

            Dim Count As Integer = Doc.Features.FindAll(Function(f) f.TypeName = "MacroFeature" AndAlso f.Name.StartsWith(BaseName)).Count
            Dim Feat As New Feature With {.Name = BaseName & (Count + 1), .TypeName = "MacroFeature", .Definition = Data}
            Feat.Doc = Doc
            If Not Feat.Regenerate() Then Return Nothing
            Doc.AddFeature(Feat)
            Doc.ClearSelection2(True)
            Return Feat
        End Function

        Public Function EditRollback(Position As Integer, FeatureName As String) As Boolean
            Return True
        End Function
    End Class
#End Region

#Region "Sketches"
    Partial Public Class ISketch
        ''' <summary>Hidden in the graphics area (BlankSketch).</summary>
        Public Blanked As Boolean
    End Class

    Partial Public Class ISketchSegment
        ''' <summary>The points that belong to this segment alone.</summary>
        Friend Function OwnPoints() As List(Of SketchPoint)
            Dim Result As New List(Of SketchPoint)
            If TypeOf Me Is ISketchLine Then
                Result.Add(CType(Me, ISketchLine).StartPoint)
                Result.Add(CType(Me, ISketchLine).EndPoint)
            ElseIf TypeOf Me Is ISketchArc Then
                Result.Add(CType(Me, ISketchArc).CenterPoint)
                Result.Add(CType(Me, ISketchArc).StartPoint)
                Result.Add(CType(Me, ISketchArc).EndPoint)
            ElseIf TypeOf Me Is ISketchSpline Then
                Result.AddRange(CType(Me, ISketchSpline).SplinePoints)
            End If
            Return Result
        End Function
    End Class

    Partial Public Class ISketchArc
        ''' <summary>The point the arc passes through between its ends (Create3PointArc).</summary>
        Public MidPoint As Double()
    End Class

    Partial Public Class ISketchManager
        ''' <summary>Makes an existing sketch the active one (EditSketch).</summary>
        Friend Sub OpenSketch(S As Sketch)
            private_ActiveSketch = S
        End Sub

        ''' <summary>An arc from (X1, Y1, Z1) to (X2, Y2, Z2) through (X3, Y3, Z3).</summary>
        Public Function Create3PointArc(X1 As Double, Y1 As Double, Z1 As Double, X2 As Double, Y2 As Double, Z2 As Double, X3 As Double, Y3 As Double, Z3 As Double) As SketchSegment
            Dim S As Sketch = private_ActiveSketch
            Dim P1 As Double() = {X1, Y1, Z1}, P2 As Double() = {X2, Y2, Z2}, P3 As Double() = {X3, Y3, Z3}
            ' Centre of the circle through three points: P3 + ((|a|^2 b - |b|^2 a) x (a x b)) / (2 |a x b|^2).
            Dim A As Double() = Subtract(P1, P3), B As Double() = Subtract(P2, P3)
            Dim AxB As Double() = Cross(A, B)
            Dim Centre As Double() = Add(P3, Scale(Cross(Subtract(Scale(B, Dot(A, A)), Scale(A, Dot(B, B))), AxB), 1 / (2 * Dot(AxB, AxB))))
            Return S.AddSegment(New SketchArc With {.CenterPoint = S.NewPoint(Centre), .StartPoint = S.NewPoint(P1), .EndPoint = S.NewPoint(P2),
                                                    .Radius = Length(Subtract(P1, Centre)), .MidPoint = P3})
        End Function
    End Class
#End Region

#Region "Bodies"
    Partial Public Class IBody2
        ''' <summary>Moves the body by the transform (a row-vector transform, see Math.vb).</summary>
        Public Function ApplyTransform(Transform As MathTransform) As Boolean
            Dim Vertices As New List(Of Vertex)
            For Each E As Edge In AllEdges()
                E.Curve.Origin = Transform.Apply(E.Curve.Origin, True)
                E.Curve.Direction = Unit(Transform.Apply(E.Curve.Direction, False))
                If E.Curve.RefDir IsNot Nothing Then E.Curve.RefDir = Unit(Transform.Apply(E.Curve.RefDir, False))
                If E.Curve.IsCircleCurve Then E.Curve.Radius *= Transform.Data(12)
                For Each V As Vertex In {E.StartVertex, E.EndVertex}
                    If V IsNot Nothing AndAlso Not Vertices.Contains(V) Then Vertices.Add(V)
                Next
            Next
            For Each V As Vertex In Vertices
                V.Point = Transform.Apply(V.Point, True)
            Next
            For Each F As Face2 In Faces
                F.Surface.Origin = Transform.Apply(F.Surface.Origin, True)
                F.Surface.Normal = Unit(Transform.Apply(F.Surface.Normal, False))
                If F.Surface.IsCylinderSurface Then F.Surface.Radius *= Transform.Data(12)
            Next
            Return True
        End Function

        ''' <summary>
        ''' A cylinder body: base face, top face and side face; two circular edges and a seam line.
        ''' </summary>
        Public Shared Function MakeCylinder(BaseCentre As Double(), Axis As Double(), Radius As Double, Height As Double) As Body2
            Dim Dir As Double() = Unit(Axis)
            Dim TopCentre As Double() = Add(BaseCentre, Scale(Dir, Height))
            Dim B As New Body2
            Dim BaseCircle As Curve = Curve.MakeCircle(BaseCentre, Dir, Radius)
            Dim TopCircle As Curve = Curve.MakeCircle(TopCentre, Dir, Radius)
            TopCircle.RefDir = BaseCircle.RefDir
            Dim V1 As New Vertex With {.Point = BaseCircle.PointAt(0)}
            Dim V2 As New Vertex With {.Point = TopCircle.PointAt(0)}
            Dim BaseEdge As New Edge With {.Curve = BaseCircle, .StartVertex = V1, .EndVertex = V1}
            Dim TopEdge As New Edge With {.Curve = TopCircle, .StartVertex = V2, .EndVertex = V2}
            Dim Seam As New Edge With {.Curve = Curve.MakeLine(V1.Point, V2.Point), .StartVertex = V1, .EndVertex = V2}
            Dim BaseFace As New Face2 With {.Body = B, .Surface = New Surface With {.Origin = BaseCentre, .Normal = Scale(Dir, -1)}}
            Dim TopFace As New Face2 With {.Body = B, .Surface = New Surface With {.Origin = TopCentre, .Normal = Dir}}
            Dim SideFace As New Face2 With {.Body = B, .Surface = New Surface With {.IsCylinderSurface = True, .Origin = BaseCentre, .Normal = Dir, .Radius = Radius}}
            BaseFace.Edges.Add(BaseEdge)
            TopFace.Edges.Add(TopEdge)
            SideFace.Edges.AddRange({BaseEdge, TopEdge, Seam})
            BaseEdge.Faces.AddRange({BaseFace, SideFace})
            TopEdge.Faces.AddRange({TopFace, SideFace})
            Seam.Faces.AddRange({SideFace, SideFace})
            B.Faces.AddRange({BaseFace, TopFace, SideFace})
            Return B
        End Function
    End Class

    Partial Public Class IModeler
        ''' <summary>
        ''' A box from {face centre (3), axis (3), width, length, height}: the face's centre is at the
        ''' given point, the box is extruded along the axis; width runs along X and length along Y when
        ''' the axis is Z.
        ''' </summary>
        Public Function CreateBodyFromBox(BoxDimArray As Object) As Object
            Dim D As Double() = IMathUtility.ToDoubles(BoxDimArray)
            Dim Body As Body2 = Body2.MakeBox(New Double() {-D(6) / 2, -D(7) / 2, 0}, New Double() {D(6) / 2, D(7) / 2, D(8)})
            Dim Zdir As Double() = Unit(New Double() {D(3), D(4), D(5)})
            Dim Xdir As Double() = If(Math.Abs(Zdir(2)) > 0.999999, New Double() {1, 0, 0}, Unit(Cross(New Double() {0, 0, 1}, Zdir)))
            Dim Ydir As Double() = Cross(Zdir, Xdir)
            Body.ApplyTransform(New MathTransform(New Double() {Xdir(0), Xdir(1), Xdir(2), Ydir(0), Ydir(1), Ydir(2), Zdir(0), Zdir(1), Zdir(2), D(0), D(1), D(2), 1, 0, 0, 0}))
            Return Body
        End Function

        ''' <summary>A sheet (surface) body of connected faces; the faces move to it.</summary>
        Public Function CreateSheetFromFaces(FaceArr As Object) As Body2
            Dim Sheet As New Body2 With {.BodyType = swBodyType_e.swSheetBody}
            For Each F As Face2 In CType(FaceArr, IEnumerable)
                F.Body = Sheet
                Sheet.Faces.Add(F)
            Next
            Return Sheet
        End Function

        ''' <summary>A cylinder from {base centre (3), axis (3), radius, height}.</summary>
        Public Function CreateBodyFromCyl(CylDimArray As Object) As Object
            Dim D As Double() = IMathUtility.ToDoubles(CylDimArray)
            Return Body2.MakeCylinder(New Double() {D(0), D(1), D(2)}, New Double() {D(3), D(4), D(5)}, D(6), D(7))
        End Function
    End Class
#End Region

End Namespace
