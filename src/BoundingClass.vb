Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst


''' <summary>
''' Computes the bounding box and the bounding cylinder of the Bounding macro feature from the
''' model's bodies, and draws them into the feature's three 3D sketches: the box (12 lines), the
''' cylinder's points and the cylinder itself. The figures are kept in DataContainer
''' (public_Box_*, public_Cyl_*), and the sizes of the chosen shape are written to the document's
''' Summary Information as the Bounding settings describe. Lengths are in metres, except the
''' Summary Information values, which are in millimetres.
''' </summary>
Public Class BoundingClass

    Private private_Part As ModelDoc2
    Private private_MacroFeature As Feature

    ''' <summary>
    ''' Parallel to private_BodiesXform: body i is placed in the document by the ArrayData in slot
    ''' i, or is already in document space when that slot is Nothing. Add or clear both together.
    ''' </summary>
    Private private_Bodies As New List(Of Body2)
    Private private_BodiesXform As New List(Of Double())

    ''' <summary>
    ''' The bounding frame in MathTransform.ArrayData layout (16 entries): 0-2, 3-5 and 6-8 are its
    ''' X, Y and Z directions, 9-11 its origin and 12 its scale, all in document space. A frame
    ''' point p goes to the document as p * R * scale + origin.
    ''' </summary>
    Private private_Frame As Double()

    ''' <summary>
    ''' The sketch manager settings in force before a sketch is drawn, put back afterwards.
    ''' </summary>
    Private private_UserAddToDB As Boolean
    Private private_UserDisplayWhenAdded As Boolean

    ''' <summary>
    ''' Redrawing a sub-sketch rebuilds the macro feature, which may call Update3Dsketch again. While
    ''' this is set, the nested call computes the figures but leaves the sketches alone.
    ''' </summary>
    Private Shared private_IsRedrawing As Boolean = False

    ''' <summary>
    ''' Angle in degrees between two directions sampled around the cylinder axis.
    ''' </summary>
    Private Const CYLINDER_SAMPLING_STEP As Integer = 5

    Private GeomToolKit As New GeometryToolkit


#Region "Public methods"

    ''' <summary>
    ''' Computes the bounding box and cylinder of the model, stores them in DataContainer, writes
    ''' the Summary Information of the chosen shape and redraws each sketch that is not Nothing.
    ''' The picked components and the reference coordinate system are read from the macro feature's
    ''' selections. The feature is MacroFeatureIn, or else the owner of the first sketch given; with
    ''' neither, the document's current selections are read by their marks. Returns False, leaving
    ''' figures and sketches unchanged, when no body answers.
    ''' </summary>
    Public Function Update3Dsketch(ByVal swApp As SldWorks, ByVal Part As ModelDoc2,
                                   ByVal BoxSketchFeatIn As Feature, ByVal PointsSketchFeatIn As Feature, ByVal CylSketchFeatIn As Feature,
                                   ByVal DlgSettingsIn As MyBoundingDlgSettings,
                                   Optional ByVal MacroFeatureIn As Feature = Nothing) As Boolean

        Dim CoordSysFeat As IFeature = Nothing
        Dim PickedComponents As New List(Of Component2)

        private_Part = Part
        private_MacroFeature = MacroFeatureIn
        If private_MacroFeature Is Nothing Then
            private_MacroFeature = GetOwnerMacroFeature(BoxSketchFeatIn, PointsSketchFeatIn, CylSketchFeatIn)
        End If

        ReadSelections(DlgSettingsIn, CoordSysFeat, PickedComponents)
        private_Frame = GetFrame(DlgSettingsIn, CoordSysFeat, PickedComponents)
        CollectBodies(DlgSettingsIn, PickedComponents)

        If private_Bodies.Count = 0 Then Return False

        ' Both shapes are computed, so the hidden sketch is current too when Edit switches shape.
        Dim BoxLo As Double() = Nothing
        Dim BoxHi As Double() = Nothing
        If Not ComputeBox(DlgSettingsIn, BoxLo, BoxHi) Then Return False

        Dim CylBase As Double() = Nothing
        Dim CylAxis As Double() = Nothing
        Dim CylHeight As Double
        Dim CylRadius As Double
        If Not ComputeCylinder(DlgSettingsIn, CylBase, CylAxis, CylHeight, CylRadius) Then Return False

        DataContainer.public_BoundaryShape = DlgSettingsIn.BoundingShape

        DataContainer.public_Box_Xmin = BoxLo(0)
        DataContainer.public_Box_Ymin = BoxLo(1)
        DataContainer.public_Box_Zmin = BoxLo(2)
        DataContainer.public_Box_Xmax = BoxHi(0)
        DataContainer.public_Box_Ymax = BoxHi(1)
        DataContainer.public_Box_Zmax = BoxHi(2)
        DataContainer.public_Box_swXform = CType(swApp.GetMathUtility, MathUtility).CreateTransform(private_Frame)

        DataContainer.public_Cyl_CentX = CylBase(0)
        DataContainer.public_Cyl_CentY = CylBase(1)
        DataContainer.public_Cyl_CentZ = CylBase(2)
        DataContainer.public_CylHeight = CylHeight
        DataContainer.public_Cyl_Radius = CylRadius
        DataContainer.public_Cyl_VecX = CylAxis(0)
        DataContainer.public_Cyl_VecY = CylAxis(1)
        DataContainer.public_Cyl_VecZ = CylAxis(2)

        WriteSummaryInformation(DlgSettingsIn.BoundingShape)

        If Not private_IsRedrawing Then
            private_IsRedrawing = True
            Try
                ' A sketch feature's specific feature is its sketch.
                If Not BoxSketchFeatIn Is Nothing Then
                    Dim BoxSketch As Sketch = BoxSketchFeatIn.GetSpecificFeature2
                    UpdateOrCreate3DSketchBox(swApp, Part, True, BoxSketch,
                                              DataContainer.public_Box_Xmax, DataContainer.public_Box_Ymax, DataContainer.public_Box_Zmax,
                                              DataContainer.public_Box_Xmin, DataContainer.public_Box_Ymin, DataContainer.public_Box_Zmin,
                                              DataContainer.public_Box_swXform)
                End If

                Dim PointsSketch As Sketch = Nothing
                If Not PointsSketchFeatIn Is Nothing Then
                    PointsSketch = PointsSketchFeatIn.GetSpecificFeature2
                    UpdateOrCreate3DSketchPointsForCylinder(swApp, Part, True, PointsSketch,
                                                            CylBase(0), CylBase(1), CylBase(2), CylHeight, CylRadius,
                                                            CylAxis(0), CylAxis(1), CylAxis(2))
                End If

                If Not CylSketchFeatIn Is Nothing Then
                    Dim CylSketch As Sketch = CylSketchFeatIn.GetSpecificFeature2
                    UpdateOrCreate3DSketchCylinder(swApp, Part, True, CylSketch, PointsSketch,
                                                   CylBase(0), CylBase(1), CylBase(2), CylHeight, CylRadius,
                                                   CylAxis(0), CylAxis(1), CylAxis(2))
                End If
            Finally
                private_IsRedrawing = False
            End Try
        End If

        Part.ClearSelection2(True)
        Return True
    End Function

    ''' <summary>
    ''' Draws the 12 edges of a box into a 3D sketch. The limits are in the frame swXform maps to
    ''' the document (Nothing means the document's own axes). With UpdateIn False the sketch is the
    ''' one the caller has just opened; with True it is an existing, closed sketch, which is opened,
    ''' emptied and redrawn. The sketch is closed at the end in both cases.
    ''' </summary>
    Public Sub UpdateOrCreate3DSketchBox(ByVal swApp As SldWorks, ByVal Part As ModelDoc2, ByVal UpdateIn As Boolean, ByRef SketchIn As Sketch,
                                         ByVal Xmax As Double, ByVal Ymax As Double, ByVal Zmax As Double,
                                         ByVal Xmin As Double, ByVal Ymin As Double, ByVal Zmin As Double,
                                         ByVal swXform As MathTransform)

        Dim Frame As Double() = IdentityArray()
        If Not swXform Is Nothing Then Frame = ToArray16(swXform.ArrayData)

        ' Corners 0-3 lie on the Zmax face and 4-7 on the Zmin face, each listed around its face,
        ' so corner i + 4 is straight below corner i.
        Dim Corners(7)() As Double
        Corners(0) = TransformPoint(New Double() {Xmin, Ymin, Zmax}, Frame)
        Corners(1) = TransformPoint(New Double() {Xmin, Ymax, Zmax}, Frame)
        Corners(2) = TransformPoint(New Double() {Xmax, Ymax, Zmax}, Frame)
        Corners(3) = TransformPoint(New Double() {Xmax, Ymin, Zmax}, Frame)
        Corners(4) = TransformPoint(New Double() {Xmin, Ymin, Zmin}, Frame)
        Corners(5) = TransformPoint(New Double() {Xmin, Ymax, Zmin}, Frame)
        Corners(6) = TransformPoint(New Double() {Xmax, Ymax, Zmin}, Frame)
        Corners(7) = TransformPoint(New Double() {Xmax, Ymin, Zmin}, Frame)

        If Not BeginSketchDrawing(Part, UpdateIn, SketchIn) Then Exit Sub

        Dim swSkMgr As SketchManager = Part.SketchManager
        For i As Integer = 0 To 3
            DrawLine(swSkMgr, Corners(i), Corners((i + 1) Mod 4))           ' Zmax face
            DrawLine(swSkMgr, Corners(4 + i), Corners(4 + (i + 1) Mod 4))   ' Zmin face
            DrawLine(swSkMgr, Corners(i), Corners(4 + i))                   ' vertical edge
        Next

        EndSketchDrawing(Part)
    End Sub

    ''' <summary>
    ''' Draws the cylinder's points into a 3D sketch: the centre of the base face, the centre of the
    ''' top face (Height along the axis), then for each quarter turn a point on the base rim and one
    ''' on the top rim. The base centre and axis are in document space. UpdateIn works as in
    ''' UpdateOrCreate3DSketchBox.
    ''' </summary>
    Public Sub UpdateOrCreate3DSketchPointsForCylinder(ByVal swApp As SldWorks, ByVal Part As ModelDoc2, ByVal UpdateIn As Boolean, ByRef SketchIn As Sketch,
                                                       ByVal CentX As Double, ByVal CentY As Double, ByVal CentZ As Double,
                                                       ByVal Height As Double, ByVal Radius As Double,
                                                       ByVal VecX As Double, ByVal VecY As Double, ByVal VecZ As Double)

        Dim BaseCentre As Double() = Nothing
        Dim TopCentre As Double() = Nothing
        Dim BaseRim As Double()() = Nothing
        Dim TopRim As Double()() = Nothing
        GetCylinderPoints(CentX, CentY, CentZ, Height, Radius, VecX, VecY, VecZ, BaseCentre, TopCentre, BaseRim, TopRim)

        If Not BeginSketchDrawing(Part, UpdateIn, SketchIn) Then Exit Sub

        Dim swSkMgr As SketchManager = Part.SketchManager
        swSkMgr.CreatePoint(BaseCentre(0), BaseCentre(1), BaseCentre(2))
        swSkMgr.CreatePoint(TopCentre(0), TopCentre(1), TopCentre(2))
        For i As Integer = 0 To 3
            swSkMgr.CreatePoint(BaseRim(i)(0), BaseRim(i)(1), BaseRim(i)(2))
            swSkMgr.CreatePoint(TopRim(i)(0), TopRim(i)(1), TopRim(i)(2))
        Next

        EndSketchDrawing(Part)
    End Sub

    ''' <summary>
    ''' Draws the cylinder into a 3D sketch: each end circle as two half arcs through the rim points
    ''' of UpdateOrCreate3DSketchPointsForCylinder, and four lines joining the base rim points to the
    ''' top rim points. PointsSketchIn is not read; both sketches are drawn from the same figures.
    ''' UpdateIn works as in UpdateOrCreate3DSketchBox.
    ''' </summary>
    Public Sub UpdateOrCreate3DSketchCylinder(ByVal swApp As SldWorks, ByVal Part As ModelDoc2, ByVal UpdateIn As Boolean, ByRef SketchIn As Sketch,
                                              ByRef PointsSketchIn As Sketch,
                                              ByVal CentX As Double, ByVal CentY As Double, ByVal CentZ As Double,
                                              ByVal Height As Double, ByVal Radius As Double,
                                              ByVal VecX As Double, ByVal VecY As Double, ByVal VecZ As Double)

        Dim BaseCentre As Double() = Nothing
        Dim TopCentre As Double() = Nothing
        Dim BaseRim As Double()() = Nothing
        Dim TopRim As Double()() = Nothing
        GetCylinderPoints(CentX, CentY, CentZ, Height, Radius, VecX, VecY, VecZ, BaseCentre, TopCentre, BaseRim, TopRim)

        If Not BeginSketchDrawing(Part, UpdateIn, SketchIn) Then Exit Sub

        Dim swSkMgr As SketchManager = Part.SketchManager
        For Each Rim As Double()() In New Double()()() {BaseRim, TopRim}
            ' Start, end, then a point on the arc. Three points fix the arc's plane in a 3D sketch.
            swSkMgr.Create3PointArc(Rim(0)(0), Rim(0)(1), Rim(0)(2), Rim(2)(0), Rim(2)(1), Rim(2)(2), Rim(1)(0), Rim(1)(1), Rim(1)(2))
            swSkMgr.Create3PointArc(Rim(2)(0), Rim(2)(1), Rim(2)(2), Rim(0)(0), Rim(0)(1), Rim(0)(2), Rim(3)(0), Rim(3)(1), Rim(3)(2))
        Next
        For i As Integer = 0 To 3
            DrawLine(swSkMgr, BaseRim(i), TopRim(i))
        Next

        EndSketchDrawing(Part)
    End Sub

#End Region

#Region "Model reading"

    ''' <summary>
    ''' The macro feature that owns the first of the sketches that is not Nothing, or Nothing.
    ''' </summary>
    Private Function GetOwnerMacroFeature(ByVal ParamArray SketchFeaturesIn() As Feature) As Feature
        For Each SketchFeat As Feature In SketchFeaturesIn
            If Not SketchFeat Is Nothing Then
                Dim OwnerFeat As Feature = SketchFeat.GetOwnerFeature
                If Not OwnerFeat Is Nothing Then Return OwnerFeat
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Fills the reference coordinate system and the picked components. They are told apart by
    ''' their type, so the order GetSelections returns its arrays in does not matter. Without a
    ''' macro feature the document's selections carrying the page's marks are read instead.
    ''' </summary>
    Private Sub ReadSelections(ByVal DlgSettingsIn As MyBoundingDlgSettings, ByRef CoordSysFeat As IFeature, ByRef PickedComponents As List(Of Component2))
        If Not private_MacroFeature Is Nothing Then
            Dim vObjects As Object = Nothing
            Dim vObjectTypes As Object = Nothing
            Dim vSelMarks As Object = Nothing
            Dim FeatData As MacroFeatureData = TryCast(private_MacroFeature.GetDefinition, MacroFeatureData)

            If Not FeatData Is Nothing Then
                FeatData.GetSelections(vObjects, vObjectTypes, vSelMarks)
            End If
            If Not vObjects Is Nothing Then
                For i As Integer = 0 To UBound(vObjects)
                    SortSelection(vObjects(i), CoordSysFeat, PickedComponents)
                Next
            End If
        Else
            Dim SelMgr As SelectionMgr = private_Part.SelectionManager
            Dim CoordSysMark As Integer = CInt(DlgSettingsIn._SelectionMark_CoordSys)
            Dim ComponentsMark As Integer = CInt(DlgSettingsIn._SelectionMark_Components)

            ' SelectionMgr indices start at 1.
            If SelMgr.GetSelectedObjectCount2(CoordSysMark) > 0 Then
                SortSelection(SelMgr.GetSelectedObject6(1, CoordSysMark), CoordSysFeat, PickedComponents)
            End If
            For i As Integer = 1 To SelMgr.GetSelectedObjectCount2(ComponentsMark)
                SortSelection(SelMgr.GetSelectedObject6(i, ComponentsMark), CoordSysFeat, PickedComponents)
            Next
        End If
    End Sub

    ''' <summary>
    ''' A component goes to the picked list; a feature defined by a coordinate system becomes the
    ''' reference system. Sketches and anything else are skipped.
    ''' </summary>
    Private Sub SortSelection(ByVal SelectedIn As Object, ByRef CoordSysFeat As IFeature, ByRef PickedComponents As List(Of Component2))
        If SelectedIn Is Nothing Then Exit Sub

        If TypeOf SelectedIn Is Component2 Then
            PickedComponents.Add(SelectedIn)
        ElseIf TypeOf SelectedIn Is IFeature AndAlso Not TypeOf SelectedIn Is ISketch Then
            Try
                If TypeOf CType(SelectedIn, IFeature).GetDefinition Is CoordinateSystemFeatureData Then
                    CoordSysFeat = SelectedIn
                End If
            Catch ex As Exception
                ' A feature without a definition is not a coordinate system.
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The frame of the chosen orientation. The part system is the first picked component's own
    ''' axes. The assembly system, the part system with no component picked and a reference system
    ''' that was not picked give the document's own axes.
    ''' </summary>
    Private Function GetFrame(ByVal DlgSettingsIn As MyBoundingDlgSettings, ByVal CoordSysFeat As IFeature, ByVal PickedComponents As List(Of Component2)) As Double()
        Dim Frame As Double() = IdentityArray()

        Select Case DlgSettingsIn.BoundingOrientation
            Case MyConst.myBoundingOrientation.PartCoordSys
                If PickedComponents.Count > 0 Then
                    Frame = ToArray16(PickedComponents(0).Transform2.ArrayData)
                End If

            Case MyConst.myBoundingOrientation.SldRefCoordSys
                If Not CoordSysFeat Is Nothing Then
                    Dim CoordSysTransform As MathTransform = CType(CoordSysFeat.GetDefinition, CoordinateSystemFeatureData).Transform
                    ' A system inside a component is placed by that component first, as in
                    ' CoordSysMatrixClass.GetTransform.
                    If CType(private_Part, IModelDoc2).GetType = swDocumentTypes_e.swDocASSEMBLY Then
                        Dim CoordSysComponent As Component2 = CType(CoordSysFeat, Entity).GetComponent
                        If Not CoordSysComponent Is Nothing Then
                            CoordSysTransform = CoordSysTransform.Multiply(CoordSysComponent.Transform2)
                        End If
                    End If
                    Frame = ToArray16(CoordSysTransform.ArrayData)
                End If

            Case MyConst.myBoundingOrientation.Matrix
                If Not DlgSettingsIn.ViewMatrix Is Nothing Then
                    Frame = ViewMatrixToFrame(DlgSettingsIn.ViewMatrix)
                End If
        End Select

        Return Frame
    End Function

    ''' <summary>
    ''' The view matrix rows are stored to four decimals, so the directions are made orthonormal
    ''' again: X as stored, Z square to X and the stored Y, and Y from Z and X. Rows that give no
    ''' direction fall back to the document's axes.
    ''' </summary>
    Private Function ViewMatrixToFrame(ByVal ViewMatrixIn As myViewMatrix) As Double()
        Dim Xdir As Double() = {ViewMatrixIn.X_x, ViewMatrixIn.X_y, ViewMatrixIn.X_z}
        Dim Ydir As Double() = {ViewMatrixIn.Y_x, ViewMatrixIn.Y_y, ViewMatrixIn.Y_z}

        If VecNormalize(Xdir) = 0 Then Return IdentityArray()
        Dim Zdir As Double() = VecCross(Xdir, Ydir)
        If VecNormalize(Zdir) = 0 Then Return IdentityArray()
        Ydir = VecCross(Zdir, Xdir)

        Dim Frame As Double() = IdentityArray()
        For i As Integer = 0 To 2
            Frame(i) = Xdir(i)
            Frame(3 + i) = Ydir(i)
            Frame(6 + i) = Zdir(i)
        Next
        Return Frame
    End Function

    ''' <summary>
    ''' Collects the bodies of the chosen input geometry (solid bodies, surface bodies or both). A
    ''' part gives its visible bodies. An assembly gives the bodies of all its components at every
    ''' level, or of the picked components and everything below them, each with the component's
    ''' placement. The macro feature's own body is left out.
    ''' </summary>
    Private Sub CollectBodies(ByVal DlgSettingsIn As MyBoundingDlgSettings, ByVal PickedComponents As List(Of Component2))
        private_Bodies.Clear()
        private_BodiesXform.Clear()

        Dim BodyTypes As New List(Of Integer)
        If DlgSettingsIn.InputGeometry = MyConst.myInputGeometry.SolidBody Or DlgSettingsIn.InputGeometry = MyConst.myInputGeometry.SolidFacesBody Then
            BodyTypes.Add(swBodyType_e.swSolidBody)
        End If
        If DlgSettingsIn.InputGeometry = MyConst.myInputGeometry.FacesBody Or DlgSettingsIn.InputGeometry = MyConst.myInputGeometry.SolidFacesBody Then
            BodyTypes.Add(swBodyType_e.swSheetBody)
        End If

        If CType(private_Part, IModelDoc2).GetType = swDocumentTypes_e.swDocASSEMBLY Then
            Dim Components As New List(Of Component2)

            If DlgSettingsIn.AllParts Then
                Dim swAssembly As IAssemblyDoc = private_Part
                ' False returns the components of every level, so no recursion is needed here.
                Dim vComponents As Object = swAssembly.GetComponents(False)
                If Not vComponents Is Nothing Then
                    For Each vComponent As Object In vComponents
                        If Not vComponent Is Nothing Then Components.Add(vComponent)
                    Next
                End If
            Else
                For Each PickedComponent As Component2 In PickedComponents
                    AddComponentTree(PickedComponent, Components)
                Next
            End If

            For Each Component As Component2 In Components
                Dim ComponentXform As Double() = Nothing
                Dim ComponentTransform As MathTransform = Component.Transform2
                If Not ComponentTransform Is Nothing Then ComponentXform = ToArray16(ComponentTransform.ArrayData)

                For Each BodyType As Integer In BodyTypes
                    ' A suppressed component returns Nothing.
                    AddBodies(Component.GetBodies2(BodyType), ComponentXform)
                Next
            Next
        Else
            For Each BodyType As Integer In BodyTypes
                ' GetBodies2 is not a ModelDoc2 member, so the call is late-bound through CObj.
                AddBodies(CObj(private_Part).GetBodies2(BodyType, True), Nothing)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds a component and, for a sub-assembly, every component below it.
    ''' </summary>
    Private Sub AddComponentTree(ByVal ComponentIn As Component2, ByRef Components As List(Of Component2))
        If ComponentIn Is Nothing Then Exit Sub
        Components.Add(ComponentIn)

        Dim vChildren As Object = ComponentIn.GetChildren
        If Not vChildren Is Nothing Then
            For Each vChild As Object In vChildren
                AddComponentTree(vChild, Components)
            Next
        End If
    End Sub

    Private Sub AddBodies(ByVal vBodies As Object, ByVal XformIn As Double())
        If vBodies Is Nothing Then Exit Sub

        For Each vBody As Object In vBodies
            Dim swBody As Body2 = vBody
            If Not swBody Is Nothing Then
                ' Only the document's own bodies can come from the macro feature.
                If XformIn Is Nothing AndAlso IsMacroFeatureBody(swBody) Then Continue For
                private_Bodies.Add(swBody)
                private_BodiesXform.Add(XformIn)
            End If
        Next
    End Sub

    ''' <summary>
    ''' A body belongs to the macro feature when its first face's feature has the feature's name.
    ''' </summary>
    Private Function IsMacroFeatureBody(ByVal swBody As Body2) As Boolean
        If private_MacroFeature Is Nothing Then Return False

        Dim swFace As Face2 = swBody.GetFirstFace
        If swFace Is Nothing Then Return False
        Dim swFeature As Feature = swFace.GetFeature
        If swFeature Is Nothing Then Return False

        Return swFeature.Name = private_MacroFeature.Name
    End Function

    ''' <summary>
    ''' The point of all bodies that lies farthest along DirIn. The direction and the returned point
    ''' are in the bounding frame; each body is asked in its own space. Returns False when no body
    ''' answers.
    ''' </summary>
    Private Function GetExtremePointInFrame(ByVal DirIn As Double(), ByRef PointOut As Double()) As Boolean
        Dim DirDocument As Double() = RotateOut(DirIn, private_Frame)
        Dim Found As Boolean = False
        Dim Best As Double = 0

        For i As Integer = 0 To private_Bodies.Count - 1
            Dim Xform As Double() = private_BodiesXform(i)
            Dim DirBody As Double() = DirDocument
            If Not Xform Is Nothing Then DirBody = RotateIn(DirDocument, Xform)

            Dim X, Y, Z As Double
            If private_Bodies(i).GetExtremePoint(DirBody(0), DirBody(1), DirBody(2), X, Y, Z) Then
                Dim PointDocument As Double() = {X, Y, Z}
                If Not Xform Is Nothing Then PointDocument = TransformPoint(PointDocument, Xform)

                Dim PointFrame As Double() = InverseTransformPoint(PointDocument, private_Frame)
                Dim Reach As Double = VecDot(PointFrame, DirIn)
                If Not Found OrElse Reach > Best Then
                    Best = Reach
                    PointOut = PointFrame
                    Found = True
                End If
            End If
        Next

        Return Found
    End Function

#End Region

#Region "Figures"

    ''' <summary>
    ''' Box limits along the frame's axes: the extreme points in the six axis directions, then the
    ''' extensions (+X moves Xmax out, -X moves Xmin out, and so on), then the round-up.
    ''' </summary>
    Private Function ComputeBox(ByVal DlgSettingsIn As MyBoundingDlgSettings, ByRef LoOut As Double(), ByRef HiOut As Double()) As Boolean
        Dim Lo(2) As Double
        Dim Hi(2) As Double
        Dim Extreme As Double() = Nothing

        For k As Integer = 0 To 2
            Dim Dir As Double() = New Double(2) {}
            Dir(k) = 1
            If Not GetExtremePointInFrame(Dir, Extreme) Then Return False
            Hi(k) = Extreme(k)
            Dir(k) = -1
            If Not GetExtremePointInFrame(Dir, Extreme) Then Return False
            Lo(k) = Extreme(k)
        Next

        If DlgSettingsIn.UseExtensions Then
            Hi(0) += DlgSettingsIn.Xplus
            Lo(0) -= DlgSettingsIn.Xminus
            Hi(1) += DlgSettingsIn.Yplus
            Lo(1) -= DlgSettingsIn.Yminus
            Hi(2) += DlgSettingsIn.Zplus
            Lo(2) -= DlgSettingsIn.Zminus
        End If

        If DlgSettingsIn.RoundDimensionsUp And DlgSettingsIn.RoundStepValue > 0 Then
            For k As Integer = 0 To 2
                RoundSidesUp(Lo(k), Hi(k), DlgSettingsIn.RoundStepValue)
            Next
        End If

        LoOut = Lo
        HiOut = Hi
        Return True
    End Function

    ''' <summary>
    ''' Cylinder around the axis set in the Bounding settings, taken in the bounding frame. The
    ''' height is the extent along the axis. The rim comes from the extreme points sampled every
    ''' CYLINDER_SAMPLING_STEP degrees around the axis: the smallest circle holding their projections
    ''' gives the axis position and the radius. Then the extensions (Radius, +Z at the top end, -Z at
    ''' the base end) and the round-up. Base centre and axis are returned in document space.
    ''' </summary>
    Private Function ComputeCylinder(ByVal DlgSettingsIn As MyBoundingDlgSettings, ByRef BaseOut As Double(), ByRef AxisOut As Double(),
                                     ByRef HeightOut As Double, ByRef RadiusOut As Double) As Boolean
        Dim Axis(2) As Double
        Axis(0) = DataContainer._AppSettings.Bounding.CylinderAxis_Vx
        Axis(1) = DataContainer._AppSettings.Bounding.CylinderAxis_Vy
        Axis(2) = DataContainer._AppSettings.Bounding.CylinderAxis_Vz
        ' A zero vector becomes +Z.
        GeomToolKit.GetUnitVector(Axis(0), Axis(1), Axis(2))

        Dim Udir As Double() = Nothing
        Dim Vdir As Double() = Nothing
        GetPerpendicularPair(Axis, Udir, Vdir)

        Dim Extreme As Double() = Nothing
        If Not GetExtremePointInFrame(Axis, Extreme) Then Return False
        Dim TopLevel As Double = VecDot(Extreme, Axis)
        If Not GetExtremePointInFrame(VecScale(Axis, -1), Extreme) Then Return False
        Dim BaseLevel As Double = VecDot(Extreme, Axis)

        Dim Projected As New List(Of Double())
        For AngleDeg As Integer = 0 To 359 Step CYLINDER_SAMPLING_STEP
            Dim AngleRad As Double = AngleDeg * Math.PI / 180
            Dim Dir As Double() = VecAdd(VecScale(Udir, Math.Cos(AngleRad)), VecScale(Vdir, Math.Sin(AngleRad)))
            If GetExtremePointInFrame(Dir, Extreme) Then
                Projected.Add(New Double() {VecDot(Extreme, Udir), VecDot(Extreme, Vdir)})
            End If
        Next
        If Projected.Count = 0 Then Return False

        Dim CentreU, CentreV, Radius As Double
        EncloseInCircle(Projected, CentreU, CentreV, Radius)

        If DlgSettingsIn.UseExtensions Then
            Radius += DlgSettingsIn.Radius
            TopLevel += DlgSettingsIn.Zplus
            BaseLevel -= DlgSettingsIn.Zminus
        End If

        If DlgSettingsIn.RoundDimensionsUp And DlgSettingsIn.RoundStepValue > 0 Then
            RoundSidesUp(BaseLevel, TopLevel, DlgSettingsIn.RoundStepValue)
            Radius = RoundRadiusUp(Radius, DlgSettingsIn.RoundStepValue)
        End If

        Dim BaseFrame As Double() = VecAdd(VecAdd(VecScale(Udir, CentreU), VecScale(Vdir, CentreV)), VecScale(Axis, BaseLevel))
        BaseOut = TransformPoint(BaseFrame, private_Frame)
        AxisOut = RotateOut(Axis, private_Frame)
        VecNormalize(AxisOut)
        HeightOut = TopLevel - BaseLevel
        RadiusOut = Radius
        Return True
    End Function

    ''' <summary>
    ''' Rounds one dimension up to the step, as the Bounding setting "Dimension's step
    ''' interpretation" says. Symmetric: the size Hi - Lo is rounded up to a multiple of the step and
    ''' the growth is split equally between both sides, so the centre stays. Add on each side: each
    ''' side moves out on its own to the next multiple of the step, counted from the frame's origin
    ''' (Hi up, Lo down), so the sides land on the step grid.
    ''' </summary>
    Private Sub RoundSidesUp(ByRef Lo As Double, ByRef Hi As Double, ByVal StepIn As Double)
        If DataContainer._AppSettings.Bounding.DimensionStepInterpretation = MyConst.myDimensionStepInterpretationType.AddOnEachSide Then
            Hi = GeneralUtil.RoundToValue(Hi, StepIn, True)
            ' Rounding the negated value up rounds Lo down.
            Lo = -GeneralUtil.RoundToValue(-Lo, StepIn, True)
        Else
            Dim Extent As Double = Hi - Lo
            Dim Growth As Double = (GeneralUtil.RoundToValue(Extent, StepIn, True) - Extent) / 2
            Lo -= Growth
            Hi += Growth
        End If
    End Sub

    ''' <summary>
    ''' Symmetric rounds the diameter up to the step; Add on each side rounds the radius, the
    ''' distance from the axis to each side, up to the step.
    ''' </summary>
    Private Function RoundRadiusUp(ByVal RadiusIn As Double, ByVal StepIn As Double) As Double
        If DataContainer._AppSettings.Bounding.DimensionStepInterpretation = MyConst.myDimensionStepInterpretationType.AddOnEachSide Then
            Return GeneralUtil.RoundToValue(RadiusIn, StepIn, True)
        Else
            Return GeneralUtil.RoundToValue(2 * RadiusIn, StepIn, True) / 2
        End If
    End Function

    ''' <summary>
    ''' Smallest circle holding all points (incremental method; the result does not depend on the
    ''' point order). Points are {u, v} pairs; at least one is needed.
    ''' </summary>
    Private Shared Sub EncloseInCircle(ByVal Points As List(Of Double()), ByRef Cu As Double, ByRef Cv As Double, ByRef R As Double)
        Cu = Points(0)(0)
        Cv = Points(0)(1)
        R = 0

        For i As Integer = 1 To Points.Count - 1
            If Not IsInCircle(Points(i), Cu, Cv, R) Then
                ' Point i lies on the circle of the points 0 to i.
                Cu = Points(i)(0)
                Cv = Points(i)(1)
                R = 0
                For j As Integer = 0 To i - 1
                    If Not IsInCircle(Points(j), Cu, Cv, R) Then
                        ' Points i and j both lie on it.
                        CircleFromTwo(Points(i), Points(j), Cu, Cv, R)
                        For k As Integer = 0 To j - 1
                            If Not IsInCircle(Points(k), Cu, Cv, R) Then
                                CircleFromThree(Points(i), Points(j), Points(k), Cu, Cv, R)
                            End If
                        Next
                    End If
                Next
            End If
        Next
    End Sub

    Private Shared Function IsInCircle(ByVal P As Double(), ByVal Cu As Double, ByVal Cv As Double, ByVal R As Double) As Boolean
        ' The tolerance absorbs the rounding of the circle's own construction.
        Return Math.Sqrt((P(0) - Cu) ^ 2 + (P(1) - Cv) ^ 2) <= R + 0.000000001 * (1 + R)
    End Function

    Private Shared Sub CircleFromTwo(ByVal A As Double(), ByVal B As Double(), ByRef Cu As Double, ByRef Cv As Double, ByRef R As Double)
        Cu = (A(0) + B(0)) / 2
        Cv = (A(1) + B(1)) / 2
        R = Math.Sqrt((A(0) - B(0)) ^ 2 + (A(1) - B(1)) ^ 2) / 2
    End Sub

    ''' <summary>
    ''' Circle through three points. For points on one line the circle over the two farthest apart
    ''' is used.
    ''' </summary>
    Private Shared Sub CircleFromThree(ByVal A As Double(), ByVal B As Double(), ByVal C As Double(), ByRef Cu As Double, ByRef Cv As Double, ByRef R As Double)
        Dim D As Double = 2 * (A(0) * (B(1) - C(1)) + B(0) * (C(1) - A(1)) + C(0) * (A(1) - B(1)))

        If D = 0 Then
            Dim AB As Double = (A(0) - B(0)) ^ 2 + (A(1) - B(1)) ^ 2
            Dim AC As Double = (A(0) - C(0)) ^ 2 + (A(1) - C(1)) ^ 2
            Dim BC As Double = (B(0) - C(0)) ^ 2 + (B(1) - C(1)) ^ 2
            If AB >= AC And AB >= BC Then
                CircleFromTwo(A, B, Cu, Cv, R)
            ElseIf AC >= BC Then
                CircleFromTwo(A, C, Cu, Cv, R)
            Else
                CircleFromTwo(B, C, Cu, Cv, R)
            End If
            Exit Sub
        End If

        Dim A2 As Double = A(0) ^ 2 + A(1) ^ 2
        Dim B2 As Double = B(0) ^ 2 + B(1) ^ 2
        Dim C2 As Double = C(0) ^ 2 + C(1) ^ 2
        Cu = (A2 * (B(1) - C(1)) + B2 * (C(1) - A(1)) + C2 * (A(1) - B(1))) / D
        Cv = (A2 * (C(0) - B(0)) + B2 * (A(0) - C(0)) + C2 * (B(0) - A(0))) / D
        R = Math.Sqrt((A(0) - Cu) ^ 2 + (A(1) - Cv) ^ 2)
    End Sub

#End Region

#Region "Summary Information"

    ''' <summary>
    ''' Writes the sizes of the chosen shape to the document's custom properties (configuration
    ''' ""), in millimetres with the settings' number of decimal digits and the decimal point
    ''' character of the General settings. Box: X, Y and Z sizes, and the bounding string with {0},
    ''' {1}, {2} = X, Y, Z. Cylinder: diameter and height, and the bounding string with {0}, {1} =
    ''' D, H. An existing property is overwritten; a property whose name is empty is skipped.
    ''' </summary>
    Private Sub WriteSummaryInformation(ByVal ShapeIn As MyConst.myBoundaryShapeType)
        Dim Settings As myBounding = DataContainer._AppSettings.Bounding
        Dim NumberFormat As String = "0"
        If Settings.PrpMngrDigitsNumber > 0 Then
            NumberFormat = "0." & New String("0"c, CInt(Settings.PrpMngrDigitsNumber))
        End If

        Dim PrpMgr As CustomPropertyManager = private_Part.Extension.CustomPropertyManager("")
        If PrpMgr Is Nothing Then Exit Sub

        If ShapeIn = MyConst.myBoundaryShapeType.Cylinder Then
            Dim sDiameter As String = GeneralUtil.ToStr(2 * DataContainer.public_Cyl_Radius * 1000, NumberFormat)
            Dim sHeight As String = GeneralUtil.ToStr(DataContainer.public_CylHeight * 1000, NumberFormat)

            SetSummaryProperty(PrpMgr, Settings.PrpMngrDiameterName_Cylinder, sDiameter)
            SetSummaryProperty(PrpMgr, Settings.PrpMngrHighName_Cylinder, sHeight)
            SetSummaryProperty(PrpMgr, Settings.PrpMngrBoundingStringName_Cylinder,
                               FormatSummaryString(Settings.PrpMngrBoundingStringValue_Cylinder, sDiameter, sHeight))
        Else
            Dim sX As String = GeneralUtil.ToStr((DataContainer.public_Box_Xmax - DataContainer.public_Box_Xmin) * 1000, NumberFormat)
            Dim sY As String = GeneralUtil.ToStr((DataContainer.public_Box_Ymax - DataContainer.public_Box_Ymin) * 1000, NumberFormat)
            Dim sZ As String = GeneralUtil.ToStr((DataContainer.public_Box_Zmax - DataContainer.public_Box_Zmin) * 1000, NumberFormat)

            SetSummaryProperty(PrpMgr, Settings.PrpMngrXName_Box, sX)
            SetSummaryProperty(PrpMgr, Settings.PrpMngrYName_Box, sY)
            SetSummaryProperty(PrpMgr, Settings.PrpMngrZName_Box, sZ)
            SetSummaryProperty(PrpMgr, Settings.PrpMngrBoundingStringName_Box,
                               FormatSummaryString(Settings.PrpMngrBoundingStringValue_Box, sX, sY, sZ))
        End If
    End Sub

    Private Sub SetSummaryProperty(ByVal PrpMgr As CustomPropertyManager, ByVal NameIn As String, ByVal ValueIn As String)
        If String.IsNullOrEmpty(NameIn) Then Exit Sub
        PrpMgr.Add3(NameIn, swCustomInfoType_e.swCustomInfoText, ValueIn, swCustomPropertyAddOption_e.swCustomPropertyReplaceValue)
    End Sub

    ''' <summary>
    ''' The template with its placeholders filled. A template that is not a valid format string is
    ''' written as it is.
    ''' </summary>
    Private Function FormatSummaryString(ByVal TemplateIn As String, ByVal ParamArray ValuesIn() As Object) As String
        If TemplateIn Is Nothing Then Return ""
        Try
            Return String.Format(TemplateIn, ValuesIn)
        Catch ex As FormatException
            Return TemplateIn
        End Try
    End Function

#End Region

#Region "Sketch drawing"

    ''' <summary>
    ''' Makes the sketch ready for drawing. UpdateIn False: the caller has just opened it. UpdateIn
    ''' True: its feature is selected and opened for editing, and its segments and points are
    ''' deleted. Entities are then added straight to the database, so nothing snaps to the model.
    ''' Returns False when an existing sketch cannot be opened.
    ''' </summary>
    Private Function BeginSketchDrawing(ByVal Part As ModelDoc2, ByVal UpdateIn As Boolean, ByVal SketchIn As Sketch) As Boolean
        If UpdateIn Then
            If SketchIn Is Nothing Then Return False

            ' A sketch is also its own feature.
            Dim SketchFeature As Feature = SketchIn
            Part.ClearSelection2(True)
            If Not SketchFeature.Select2(False, 0) Then Return False
            Part.EditSketch()
            Part.ClearSelection2(True)

            Dim SelData As SelectData = CType(Part.SelectionManager, SelectionMgr).CreateSelectData

            ' Segments first; their end points go with them.
            Dim vSegments As Object = SketchIn.GetSketchSegments
            If Not vSegments Is Nothing Then
                For Each vSegment As Object In vSegments
                    CType(vSegment, SketchSegment).Select4(True, SelData)
                Next
                Part.EditDelete()
                Part.ClearSelection2(True)
            End If

            Dim vPoints As Object = SketchIn.GetSketchPoints2
            If Not vPoints Is Nothing Then
                For Each vPoint As Object In vPoints
                    CType(vPoint, SketchPoint).Select4(True, SelData)
                Next
                Part.EditDelete()
                Part.ClearSelection2(True)
            End If
        End If

        Dim swSkMgr As SketchManager = Part.SketchManager
        private_UserAddToDB = swSkMgr.AddToDB
        private_UserDisplayWhenAdded = swSkMgr.DisplayWhenAdded
        swSkMgr.AddToDB = True
        swSkMgr.DisplayWhenAdded = False
        Return True
    End Function

    ''' <summary>
    ''' Puts the sketch manager settings back and closes the active 3D sketch.
    ''' </summary>
    Private Sub EndSketchDrawing(ByVal Part As ModelDoc2)
        Dim swSkMgr As SketchManager = Part.SketchManager
        swSkMgr.AddToDB = private_UserAddToDB
        swSkMgr.DisplayWhenAdded = private_UserDisplayWhenAdded

        swSkMgr.Insert3DSketch(True)
        Part.ClearSelection2(True)
    End Sub

    Private Sub DrawLine(ByVal swSkMgr As SketchManager, ByVal P1 As Double(), ByVal P2 As Double())
        swSkMgr.CreateLine(P1(0), P1(1), P1(2), P2(0), P2(1), P2(2))
    End Sub

    ''' <summary>
    ''' The cylinder's centres and rim points in document space. The rim points follow a quarter
    ''' turn each (U, V, -U, -V), where U is the document axis least parallel to the cylinder axis,
    ''' made square to it, and V = axis x U.
    ''' </summary>
    Private Sub GetCylinderPoints(ByVal CentX As Double, ByVal CentY As Double, ByVal CentZ As Double,
                                  ByVal Height As Double, ByVal Radius As Double,
                                  ByVal VecX As Double, ByVal VecY As Double, ByVal VecZ As Double,
                                  ByRef BaseCentre As Double(), ByRef TopCentre As Double(),
                                  ByRef BaseRim As Double()(), ByRef TopRim As Double()())
        Dim Axis As Double() = {VecX, VecY, VecZ}
        GeomToolKit.GetUnitVector(Axis(0), Axis(1), Axis(2))

        Dim Udir As Double() = Nothing
        Dim Vdir As Double() = Nothing
        GetPerpendicularPair(Axis, Udir, Vdir)

        BaseCentre = New Double() {CentX, CentY, CentZ}
        TopCentre = VecAdd(BaseCentre, VecScale(Axis, Height))

        Dim RimDirs As Double()() = {Udir, Vdir, VecScale(Udir, -1), VecScale(Vdir, -1)}
        ReDim BaseRim(3)
        ReDim TopRim(3)
        For i As Integer = 0 To 3
            BaseRim(i) = VecAdd(BaseCentre, VecScale(RimDirs(i), Radius))
            TopRim(i) = VecAdd(TopCentre, VecScale(RimDirs(i), Radius))
        Next
    End Sub

#End Region

#Region "Vector and transform helpers"

    ''' <summary>
    ''' Two unit directions square to the unit vector AxisIn and to each other, with U x V = axis.
    ''' U starts from the coordinate axis least parallel to AxisIn.
    ''' </summary>
    Private Shared Sub GetPerpendicularPair(ByVal AxisIn As Double(), ByRef Udir As Double(), ByRef Vdir As Double())
        Dim m As Integer = 0
        For i As Integer = 1 To 2
            If Math.Abs(AxisIn(i)) < Math.Abs(AxisIn(m)) Then m = i
        Next
        Dim Start(2) As Double
        Start(m) = 1

        Udir = VecAdd(Start, VecScale(AxisIn, -AxisIn(m)))
        VecNormalize(Udir)
        Vdir = VecCross(AxisIn, Udir)
    End Sub

    ''' <summary>
    ''' Identity in MathTransform.ArrayData layout: unit rotation, no shift, scale 1.
    ''' </summary>
    Private Shared Function IdentityArray() As Double()
        Return New Double() {1, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0}
    End Function

    ''' <summary>
    ''' Copies an ArrayData variant into 16 doubles. A missing or zero scale is taken as 1.
    ''' </summary>
    Private Shared Function ToArray16(ByVal vData As Object) As Double()
        If vData Is Nothing Then Return IdentityArray()
        Dim Result(15) As Double
        For i As Integer = 0 To Math.Min(15, UBound(vData))
            Result(i) = CDbl(vData(i))
        Next
        If Result(12) = 0 Then Result(12) = 1
        Return Result
    End Function

    ''' <summary>
    ''' Point P taken through the transform A: P * R * scale + shift.
    ''' </summary>
    Private Shared Function TransformPoint(ByVal P As Double(), ByVal A As Double()) As Double()
        Dim Result(2) As Double
        For i As Integer = 0 To 2
            Result(i) = A(12) * (P(0) * A(i) + P(1) * A(3 + i) + P(2) * A(6 + i)) + A(9 + i)
        Next
        Return Result
    End Function

    ''' <summary>
    ''' The inverse of TransformPoint for an orthonormal rotation: ((P - shift) * R^T) / scale.
    ''' </summary>
    Private Shared Function InverseTransformPoint(ByVal P As Double(), ByVal A As Double()) As Double()
        Dim Shifted As Double() = {P(0) - A(9), P(1) - A(10), P(2) - A(11)}
        Dim Result(2) As Double
        For j As Integer = 0 To 2
            Result(j) = (Shifted(0) * A(3 * j) + Shifted(1) * A(3 * j + 1) + Shifted(2) * A(3 * j + 2)) / A(12)
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Direction D turned by the rotation of A (no shift, no scale): D * R.
    ''' </summary>
    Private Shared Function RotateOut(ByVal D As Double(), ByVal A As Double()) As Double()
        Dim Result(2) As Double
        For i As Integer = 0 To 2
            Result(i) = D(0) * A(i) + D(1) * A(3 + i) + D(2) * A(6 + i)
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Direction D turned back by the rotation of A: D * R^T.
    ''' </summary>
    Private Shared Function RotateIn(ByVal D As Double(), ByVal A As Double()) As Double()
        Dim Result(2) As Double
        For j As Integer = 0 To 2
            Result(j) = D(0) * A(3 * j) + D(1) * A(3 * j + 1) + D(2) * A(3 * j + 2)
        Next
        Return Result
    End Function

    Private Shared Function VecDot(ByVal A As Double(), ByVal B As Double()) As Double
        Return A(0) * B(0) + A(1) * B(1) + A(2) * B(2)
    End Function

    Private Shared Function VecCross(ByVal A As Double(), ByVal B As Double()) As Double()
        Return New Double() {A(1) * B(2) - A(2) * B(1), A(2) * B(0) - A(0) * B(2), A(0) * B(1) - A(1) * B(0)}
    End Function

    Private Shared Function VecAdd(ByVal A As Double(), ByVal B As Double()) As Double()
        Return New Double() {A(0) + B(0), A(1) + B(1), A(2) + B(2)}
    End Function

    Private Shared Function VecScale(ByVal A As Double(), ByVal Factor As Double) As Double()
        Return New Double() {A(0) * Factor, A(1) * Factor, A(2) * Factor}
    End Function

    ''' <summary>
    ''' Scales A to unit length in place and returns its former length. A zero vector is left as it
    ''' is.
    ''' </summary>
    Private Shared Function VecNormalize(ByVal A As Double()) As Double
        Dim Length As Double = Math.Sqrt(VecDot(A, A))
        If Length > 0 Then
            A(0) /= Length
            A(1) /= Length
            A(2) /= Length
        End If
        Return Length
    End Function

#End Region

End Class
