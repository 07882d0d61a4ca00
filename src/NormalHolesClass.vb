' Cuts a circular hole of a given diameter at each supplied sketch point, on a plane built from
' that point and a chosen face. For each point, it maps the point into model coordinates, creates
' the reference plane, opens a sketch on it and draws the circle there. It then runs a cut that is
' either blind to Depth or through all, starting at the sketch plane or at StartOffset. The sketch
' manager's AddToDB and DisplayWhenAdded settings are switched for the run and restored at the
' end.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

#Region "NormalHolesClass..."
Public Class NormalHolesClass

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Each non-Nothing point that belongs to a sketch yields one plane, one sketch and one cut
    ''' attempt; Nothing entries and points without a sketch are skipped. vSelectedSketchPoints is
    ''' read as a zero-based array, or Nothing for no holes.
    ''' </summary>
    Public Sub NormalHoles(ByVal SwApp As SldWorks, _
                           ByRef vSelectedSketchPoints As Object, _
                           ByRef SelectedFace As IFace2, _
                           ByVal PassedDiameter As Double, _
                           ByRef Depth As Double, _
                           ByRef ThroughMode As Boolean, _
                           ByRef StartOffset As Double)
        '
        ' VARIABLES LIST
        '
        Dim swModel As IModelDoc2
        Dim swSketchManager As ISketchManager
        Dim Status As Boolean
        Dim swSelectData As ISelectData
        Dim RefPlane As IRefPlane
        Dim CirclDiam As Double
        Dim FeatManager As IFeatureManager
        Dim Feature As Feature

        Dim MathTransform As IMathTransform
        Dim MathPoint As IMathPoint
        Dim PointCoordinates(2) As Double


        Dim SwSketch As ISketch
        Dim SketchPoint As ISketchPoint
        'Get the ModelDoc2.
        swModel = SwApp.ActiveDoc
        'Get the SelectionManager
        Dim SelMgr As ISelectionMgr
        SelMgr = swModel.SelectionManager
        'Get the SketchManager
        swSketchManager = swModel.SketchManager
        swSelectData = SelMgr.CreateSelectData
        'Get Feature Manager
        FeatManager = swModel.FeatureManager
        'Get the diameter passed...
        CirclDiam = PassedDiameter

        Dim UserDisplayWhenAdded As Boolean
        Dim UserAddToDB As Boolean

        ' The user's settings are saved here so that they can be put back after the loop.
        UserAddToDB = swSketchManager.AddToDB
        UserDisplayWhenAdded = swSketchManager.DisplayWhenAdded

        ' AddToDB True adds sketch entities directly, without snapping or inferencing, so each
        ' circle lands at its computed centre. DisplayWhenAdded False skips drawing each entity as
        ' it is added.
        swSketchManager.AddToDB = True
        swSketchManager.DisplayWhenAdded = False

        'Do a loop and draw circles on the point coordinates in the sketch...
        If Not vSelectedSketchPoints Is Nothing Then
            For i = 0 To UBound(vSelectedSketchPoints)
                If Not vSelectedSketchPoints(i) Is Nothing Then
                    SketchPoint = vSelectedSketchPoints(i)
                    ' X, Y and Z are in the point's own sketch coordinates, not in model
                    ' coordinates.
                    PointCoordinates(0) = SketchPoint.X
                    PointCoordinates(1) = SketchPoint.Y
                    PointCoordinates(2) = SketchPoint.Z
                    Dim MathPointData As Object
                    MathPointData = PointCoordinates
                    SwSketch = SketchPoint.GetSketch
                    If Not SwSketch Is Nothing Then

                        'Create the reference plane for Revolve or Extrude Cut.
                        MathTransform = SwSketch.ModelToSketchTransform
                        'Get inverse of ModelToSketchTransform...
                        MathTransform = MathTransform.Inverse

                        ' The inverse of ModelToSketchTransform maps sketch coordinates to model
                        ' coordinates, giving the point's position in the model.
                        MathPoint = CType(SwApp.GetMathUtility, IMathUtility).CreatePoint(MathPointData)
                        'Multiplying the selected point coordinates all ready converted into
                        ' part COORDINATES by base point matrix MathTransform.Inverse
                        MathPoint = MathPoint.MultiplyTransform(MathTransform)

                        ' The point and the face are appended to one selection, which
                        ' CreatePlaneAtSurface3 takes as its references.
                        Status = SketchPoint.Select4(True, swSelectData)

                        Status = SelectedFace.Select4(True, swSelectData)

                        RefPlane = swModel.CreatePlaneAtSurface3(0, True, False, False, 0.7853981633975, True)

                        ' Drops the point and face, so that only the new plane is selected when
                        ' the sketch opens.
                        swModel.ClearSelection2(True)

                        Status = RefPlane.Select4(True, swSelectData)

                        swSketchManager.InsertSketch(True)

                        ' The model-space centre is mapped into the new sketch's coordinates,
                        ' because CreateCircleByRadius takes sketch coordinates.
                        MathTransform = swSketchManager.ActiveSketch.ModelToSketchTransform
                        MathPoint = MathPoint.MultiplyTransform(MathTransform)

                        Dim EndCondition As Integer
                        Dim StartCondition As Integer

                        Dim SketchSegment As ISketchArc

                        ' The circle is drawn with radius 1 and then resized. For example, a
                        ' diameter of 0.01 gives a radius of 0.005.
                        SketchSegment = swSketchManager.CreateCircleByRadius(MathPoint.ArrayData(0), MathPoint.ArrayData(1), MathPoint.ArrayData(2), 1)
                        SketchSegment.SetRadius(CirclDiam / 2)

                        ' Depth applies only to the blind case; through all ignores it.
                        If ThroughMode Then
                            EndCondition = swEndConditions_e.swEndCondThroughAll
                        Else
                            EndCondition = swEndConditions_e.swEndCondBlind
                        End If

                        ' Zero starts the cut from the sketch plane; any other value starts it at
                        ' that offset.
                        If StartOffset = 0 Then
                            StartCondition = swStartConditions_e.swStartSketchPlane
                        Else
                            ' StartOffset supplies the distance.
                            StartCondition = swStartConditions_e.swStartOffset
                        End If

                        swModel.ClearSelection2(True)

                        Status = RefPlane.Select4(True, swSelectData)

                        Feature = FeatManager.FeatureCut3(True, False, False, EndCondition, 0, Depth, 0, False, False, _
                                                          False, False, 0, 0, False, _
                                                          False, False, False, False, False, True, False, _
                                                          True, True, _
                                                          StartCondition, _
                                                          StartOffset, False)

                        ' When no cut is made, the sketch is still open, so a second
                        ' InsertSketch(True) toggles it closed.
                        If Feature Is Nothing Then
                            swSketchManager.InsertSketch(True)
                        End If


                        swModel.ClearSelection2(True)
                        Status = RefPlane.Select4(True, swSelectData)

                        ' Hides the reference plane made for this point, whether or not the cut
                        ' succeeded.
                        swModel.BlankRefGeom()

                        'Clear selection so the selection box will not show.
                        swModel.ClearSelection2(True)

                    End If
                End If
                ' Clears the selection for every entry, including skipped ones, so each point
                ' starts with nothing selected.
                swModel.ClearSelection2(True)
            Next
        End If

        swModel.SketchManager.AddToDB = UserAddToDB
        swModel.SketchManager.DisplayWhenAdded = UserDisplayWhenAdded

    End Sub

End Class
#End Region
