' Builds section sketches in the active part or assembly. For each chosen sketch point, vertex or
' offset distance, it inserts a reference plane relative to a base plane or base face. It then
' opens a sketch on that plane, selects the bodies, creates 3D intersection curves, and hides the
' plane. Init must run first, because it fills the document, manager and selection-data fields
' that every other method uses. It also wraps the whole run in the toolkit's performance increase
' and restore calls. Each plane method returns the new plane or Nothing, and callers skip section
' creation on Nothing.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst


Public Class GenerateSectionsClass

    ''' <summary>
    ''' Shared state set only by Init; the other methods read these fields and assume Init has
    ''' already run on a valid active document.
    ''' </summary>
    Dim iSwApp As SldWorks
    Dim userAddin As SwAddin
    Dim Part As IModelDoc2
    Dim SelMgr As ISelectionMgr
    Dim swModeler As Modeler
    Dim swSketchMgr As SketchManager
    Dim swSelData As SelectData
    Dim swFtrMgr As FeatureManager
    Dim swPartExtension As ModelDocExtension

    Dim GeneralToolKit As New SWGeneralToolkit
    Dim GeomToolKit As New GeometryToolkit
    ''' <summary>
    ''' Holds the result of each selection call; the code overwrites it without checking it.
    ''' </summary>
    Dim boolstatus As Boolean

    Public Sub Init(ByVal sw As SldWorks, _
                    ByVal addin As SwAddin, _
                    ByRef BasePlanePassed As IRefPlane, _
                    ByRef BaseFacePassed As IFace2, _
                    ByRef SketchPointsArrayPassed() As ISketchPoint, _
                    ByRef VerticesArrayPassed() As Vertex, _
                    ByRef PointsMode As Boolean, _
                    ByRef StepDownMode As Boolean, _
                    ByRef StartOffsetValue As Double, _
                    ByRef EndOffsetValue As Double, _
                    ByRef StepDownValue As Double, _
                    ByRef NumberLevelsValue As Integer)

        iSwApp = sw
        userAddin = addin

        ' ActiveDoc must not be Nothing here, because every manager below is read from it.
        Part = iSwApp.ActiveDoc
        swSketchMgr = Part.SketchManager
        SelMgr = Part.SelectionManager
        swSelData = SelMgr.CreateSelectData
        swFtrMgr = Part.FeatureManager
        swPartExtension = Part.Extension

        ' The increase and restore calls bracket both section modes, and the selection is cleared
        ' before and after so that no stale picks feed InsertRefPlane.
        GeneralToolKit.IncreasePerformance(Part)
        Part.ClearSelection2(True)

        ' PointsMode picks planes through picked points; otherwise planes are placed at computed
        ' offsets from the base.
        If PointsMode Then
            SectionsByPoints(BasePlanePassed, BaseFacePassed, SketchPointsArrayPassed, VerticesArrayPassed)
        Else
            SectionsByValues(BasePlanePassed, BaseFacePassed, StepDownMode, StartOffsetValue, EndOffsetValue, StepDownValue, NumberLevelsValue)
        End If

        GeneralToolKit.RestorePerformance(Part)
        Part.ClearSelection2(True)

    End Sub
    Public Sub SectionsByPoints(ByRef BasePlanePassed As IRefPlane, _
                                ByRef BaseFacePassed As IFace2, _
                                ByRef SketchPointsArrayPassed() As ISketchPoint, _
                                ByRef VerticesArrayPassed() As Vertex)

        Dim RefPlaneToExtend As IRefPlane

        ' 1. If we're on Assembly - can use RefGeomPlane (under Active Doc)
        ' 2. If we're on Part - can use regualar plane (under Feature Tree)
        ' 2.1. If "Pick" is selected - pick CPlane
        ' 2.2. If "Pick" is NOT selected - create Standard View plane
        ' 3. Need to create a plane through a point (sketch point or vertex)
        ' 4. Need to create a plane at specified distance from BasePlane

        If Not SketchPointsArrayPassed Is Nothing Then
            ' Sketch points are processed before vertices, and an array that is Nothing is
            ' skipped. Clearing the selection after each plane keeps that plane's references out
            ' of the next section.
            For i As Integer = 0 To UBound(SketchPointsArrayPassed)
                RefPlaneToExtend = CreatePlaneThroughSketchPoint(BasePlanePassed, BaseFacePassed, SketchPointsArrayPassed(i))
                Part.ClearSelection2(True)
                If Not RefPlaneToExtend Is Nothing Then CreateSketchSection(RefPlaneToExtend)
            Next
        End If

        If Not VerticesArrayPassed Is Nothing Then
            For i As Integer = 0 To UBound(VerticesArrayPassed)
                RefPlaneToExtend = CreatePlaneThroughVertex(BasePlanePassed, BaseFacePassed, VerticesArrayPassed(i))
                Part.ClearSelection2(True)
                If Not RefPlaneToExtend Is Nothing Then CreateSketchSection(RefPlaneToExtend)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Derives a signed step, then places one plane per level from the start offset toward the end
    ''' offset.
    ''' </summary>
    Public Sub SectionsByValues(ByRef BasePlanePassed As IRefPlane, _
                                ByRef BaseFacePassed As IFace2, _
                                ByRef StepDownMode As Boolean, _
                                ByRef StartOffsetValue As Double, _
                                ByRef EndOffsetValue As Double, _
                                ByRef StepDownValuePassed As Double, _
                                ByRef NumberLevelsValue As Integer)

        Dim dblStepValue As Double
        Dim CurrentPlane As IRefPlane

        ' In step-down mode the sign is flipped so a positive step heads toward a smaller end;
        ' start 10, end 2, step 3 gives -3. A negative step passed toward a larger end gives zero
        ' iterations.
        If StepDownMode Then
            ' Step Down Value Passed

            If EndOffsetValue < StartOffsetValue And StepDownValuePassed > 0 Then
                dblStepValue = -StepDownValuePassed
            Else
                dblStepValue = StepDownValuePassed
            End If
        Else
            ' Number of Levels Passed
            dblStepValue = (EndOffsetValue - StartOffsetValue) / NumberLevelsValue
        End If


        ' The loop bound is floor(range / step + 1e-9), and the tiny term absorbs rounding. Start
        ' 0, end 10, step 2.5 gives i = 0..4, so offsets 0, 2.5, 5, 7.5 and 10 make five planes
        ' for four levels. Start 10, end 2, step -3 gives floor(2.67) = 2, so offsets are 10, 7
        ' and 4.
        Dim lowerLimit As Double = StartOffsetValue
        Dim upperLimit As Double = EndOffsetValue
        Dim stepValue As Double = dblStepValue

        ' A step of 0 (a step-down value of 0, or levels over a zero range) gives the start plane alone.
        For i As Integer = 0 To If(stepValue = 0, 0, CInt(Math.Floor((upperLimit - lowerLimit) / stepValue + 0.000000001)))
            ' The first level is the start offset itself, also for 0 levels, whose step is infinite.
            Dim dist As Double = If(i = 0, lowerLimit, lowerLimit + i * stepValue)
            CurrentPlane = CreatePlaneAtOffset(BasePlanePassed, BaseFacePassed, dist)
            Part.ClearSelection2(True)
            If Not CurrentPlane Is Nothing Then CreateSketchSection(CurrentPlane)
        Next

    End Sub

    ''' <summary>
    ''' Returns a plane through the vertex, parallel to the base plane or base face, or one
    ''' coincident with the base when the vertex already lies on it.
    ''' </summary>
    Public Function CreatePlaneThroughVertex(ByRef BasePlanePassed As IRefPlane, _
                                             ByRef BaseFacePassed As IFace2, _
                                             ByRef CurrentVertex As Vertex) As IRefPlane

        Dim NewRefPlane As IRefPlane = Nothing

        ' Select2(False, ...) replaces the selection with the plane as the first reference. Mark 1
        ' makes the vertex the second reference, so InsertRefPlane applies Parallel to the plane
        ' and Coincident to the vertex.
        If Not BasePlanePassed Is Nothing Then
            ' 2.1. If "Pick" is selected - pick registered CPlane
            ' 2.2. If "Pick" is NOT selected - Create RefPlane using Standard View

            If Not GeomToolKit.IsPointBelongsToPlane(iSwApp, Part, CurrentVertex, BasePlanePassed) Then
                boolstatus = BasePlanePassed.Select2(False, 0)
                swSelData.Mark = 1
                boolstatus = CurrentVertex.select4(True, swSelData)
                NewRefPlane = swFtrMgr.InsertRefPlane(swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Parallel, 0, swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Coincident, 0, 0, 0)
            Else
                boolstatus = BasePlanePassed.Select2(False, 0)
                NewRefPlane = swFtrMgr.InsertRefPlane(swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Distance, 0, 0, 0, 0, 0)
            End If
        End If
        ' The face branch runs after the plane branch. If both a plane and a face are passed, its
        ' result replaces NewRefPlane as the returned value. The face is appended with mark 0 and
        ' the vertex with mark 1.
        If Not BaseFacePassed Is Nothing Then
            swSelData.Mark = 0
            boolstatus = BaseFacePassed.Select4(True, swSelData)
            swSelData.Mark = 1
            boolstatus = CurrentVertex.select4(True, swSelData)
            If Not GeomToolKit.IsPointBelongsToFace(iSwApp, Part, CurrentVertex, BaseFacePassed) Then
                NewRefPlane = swFtrMgr.InsertRefPlane(swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Parallel, 0, swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Coincident, 0, 0, 0)
            Else
                NewRefPlane = swFtrMgr.InsertRefPlane(swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Distance, 0, 0, 0, 0, 0)
            End If
        End If


        Part.ClearSelection2(True)

        If Not NewRefPlane Is Nothing Then
            ' 3. Need to create a plane through a vertex or sketch point or section sketch
            ' 3.1. by selecting "Parallel" + "Point" constraint and vertex point
            CreatePlaneThroughVertex = NewRefPlane
        Else
            CreatePlaneThroughVertex = Nothing
        End If

    End Function

    ''' <summary>
    ''' Same logic as CreatePlaneThroughVertex, applied to a sketch point through its own Select4
    ''' and the toolkit's point-on-plane and point-on-face tests.
    ''' </summary>
    Public Function CreatePlaneThroughSketchPoint(ByRef BasePlanePassed As IRefPlane, _
                                                  ByRef BaseFacePassed As IFace2, _
                                                  ByRef CurrentPoint As ISketchPoint) As IRefPlane


        Dim NewRefPlane As IRefPlane = Nothing

        If Not BasePlanePassed Is Nothing Then
            ' 2.1. If "Pick" is selected - pick registered CPlane
            ' 2.2. If "Pick" is NOT selected - Create RefPlane using Standard View

            If Not GeomToolKit.IsPointBelongsToPlane(iSwApp, Part, CurrentPoint, BasePlanePassed) Then
                boolstatus = BasePlanePassed.Select2(False, 0)
                swSelData.Mark = 1
                boolstatus = CurrentPoint.Select4(True, swSelData)
                NewRefPlane = swFtrMgr.InsertRefPlane(swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Parallel, 0, swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Coincident, 0, 0, 0)
            Else
                boolstatus = BasePlanePassed.Select2(False, 0)
                NewRefPlane = swFtrMgr.InsertRefPlane(swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Distance, 0, 0, 0, 0, 0)
            End If
        End If
        If Not BaseFacePassed Is Nothing Then
            swSelData.Mark = 0
            boolstatus = BaseFacePassed.Select4(True, swSelData)
            swSelData.Mark = 1
            boolstatus = CurrentPoint.Select4(True, swSelData)
            If Not GeomToolKit.IsPointBelongsToFace(iSwApp, Part, CurrentPoint, BaseFacePassed) Then
                NewRefPlane = swFtrMgr.InsertRefPlane(swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Parallel, 0, swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Coincident, 0, 0, 0)
            Else
                NewRefPlane = swFtrMgr.InsertRefPlane(swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Distance, 0, 0, 0, 0, 0)
            End If
        End If


        Part.ClearSelection2(True)

        If Not NewRefPlane Is Nothing Then
            ' 3. Need to create a plane through a vertex or sketch point or section sketch
            ' 3.1. by selecting "Parallel" + "Point" constraint and vertex point
            CreatePlaneThroughSketchPoint = NewRefPlane
        Else
            CreatePlaneThroughSketchPoint = Nothing
        End If

    End Function

    ''' <summary>
    ''' Offsets a plane from the selected base plane and/or face; a positive offset uses the default
    ''' side and a negative one the flipped side.
    ''' </summary>
    Public Function CreatePlaneAtOffset(ByRef BasePlanePassed As IRefPlane, _
                                        ByRef BaseFacePassed As IFace2, _
                                        ByRef OffsetValue As Double) As IRefPlane

        Dim NewRefPlane As IRefPlane

        If Not BasePlanePassed Is Nothing Then
            boolstatus = BasePlanePassed.Select2(False, 0)
        End If
        If Not BaseFacePassed Is Nothing Then
            ' The face is appended with whatever Mark swSelData holds from earlier calls.
            boolstatus = BaseFacePassed.Select4(True, swSelData)
        End If

        ' InsertRefPlane takes a non-negative distance, so a negative offset is sent as its
        ' absolute value with the flip option added to the Distance flag; -5 becomes distance 5
        ' with flip.
        If OffsetValue >= 0 Then
            NewRefPlane = swFtrMgr.InsertRefPlane(swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Distance, OffsetValue, 0, 0, 0, 0)
        Else
            NewRefPlane = swFtrMgr.InsertRefPlane(swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Distance + swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_OptionFlip, -OffsetValue, 0, 0, 0, 0)
        End If

        Part.ClearSelection2(True)

        If Not NewRefPlane Is Nothing Then
            ' 3. Need to create a plane through a vertex or sketch point or section sketch
            ' 3.1. by selecting "Parallel" + "Point" constraint and vertex point
            CreatePlaneAtOffset = NewRefPlane
        Else
            CreatePlaneAtOffset = Nothing
        End If

    End Function

    ''' <summary>
    ''' Turns the given plane into a section: opens a sketch on it, intersects it with the bodies,
    ''' closes the sketch and hides the plane.
    ''' </summary>
    Public Sub CreateSketchSection(ByRef RefPlane As IRefPlane)

        'Create New Section Sketch on RefGeomPlane:
        boolstatus = RefPlane.Select4(True, swSelData)
        ' With the plane selected, this call opens a sketch on it, and the matching call after the
        ' intersections closes it.
        Part.InsertSketch2(True)

        ' Create 3D intersection curves between new created sketch and all bodies on the part
        Dim vBodies As Object = Nothing
        ' Part documents return visible bodies of every type. For assemblies, GetComponents(False)
        ' returns components at all levels, and their bodies are gathered into one array. Other
        ' document types leave vBodies as Nothing and create no curves.
        If Part.GetType = swDocumentTypes_e.swDocPART Then
            vBodies = Part.GetBodies2(swBodyType_e.swAllBodies, True)
        ElseIf Part.GetType = swDocumentTypes_e.swDocASSEMBLY Then
            Dim vComponents As Object
            Dim vComponent As Object
            Dim swAssy As IAssemblyDoc
            swAssy = Part
            vComponents = swAssy.GetComponents(False)

            Dim AllBodies As New List(Of Object)
            For Each vComponent In vComponents
                Dim swComponent As Component2
                swComponent = vComponent
                vBodies = swComponent.GetBodies2(swBodyType_e.swAllBodies)
                If Not vBodies Is Nothing Then AllBodies.AddRange(vBodies)
            Next
            ' The assembly path always yields an array, possibly empty. UBound is then -1, so the
            ' loop selects nothing, but Sketch3DIntersections is still called.
            vBodies = AllBodies.ToArray()
        End If

        If Not vBodies Is Nothing Then
            Dim i As Integer
            Dim swBody As IBody2

            For i = 0 To UBound(vBodies)
                swBody = vBodies(i)
                ' Bodies are appended to the plane selection, so Sketch3DIntersections cuts every
                ' selected body with the active sketch.
                boolstatus = swBody.Select2(True, swSelData)
            Next
            Part.Sketch3DIntersections()
        End If

        Part.InsertSketch2(True)
        Part.ClearSelection2(True)
        ' The plane is reselected after the sketch closes so BlankRefGeom hides only it, leaving
        ' the section sketch visible.
        boolstatus = RefPlane.Select4(True, swSelData)
        Part.BlankRefGeom()
        Part.ClearSelection2(True)

    End Sub

End Class
