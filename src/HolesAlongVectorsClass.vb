' Cuts a round hole along each chosen sketch line or spline of the active part. For each segment
' that is not construction geometry, it takes the two end points and builds a reference plane from
' the segment and its start point. It then sketches a circle of the given diameter on that plane,
' cuts it blind in both directions and hides the plane. The sketch manager's add-to-database and
' display settings are switched for the run and put back at the end.
Imports SolidWorks.Interop

Public Class HolesAlongVectorsClass
  Public Sub HolesAlongVectors(ByVal SwApp As SldWorks.SldWorks _
      , ByVal PassedDiameter As Double _
      , ByRef vSelectedSketchSegments() As SldWorks.SketchSegment _
      , ByRef StartExtension As Double _
      , ByRef EndExtension As Double)

    Dim SwModel As SldWorks.IModelDoc2
    Dim SwSketchManager As SldWorks.ISketchManager
    Dim SwSelectData As SldWorks.ISelectData
    Dim SwFeatureManager As SldWorks.IFeatureManager
    Dim SwLine As SldWorks.ISketchLine
    Dim SwType As Long
    Dim DiameterPD As Double
    Dim SwSketchPoint1 As SldWorks.ISketchPoint
    Dim SwSketchPoint2 As SldWorks.ISketchPoint
    Dim SwRefPlane As SldWorks.IRefPlane
    Dim SwSketchSegment As SldWorks.ISketchSegment
    Dim SwSpline As SldWorks.ISketchSpline
    Dim SwSPoint As SldWorks.ISketchPoint
    Dim SwEPoint As SldWorks.ISketchPoint
    Dim swSketchPointArray As Object
    Dim FirstPointSk As SldWorks.ISketchPoint
    Dim LastPointSk As SldWorks.ISketchPoint
    Dim ArcCircle As SldWorks.ISketchArc
    Dim SketchDistance As Double
    Dim FeatureCut As SldWorks.IFeature

    FirstPointSk = Nothing
    LastPointSk = Nothing
    SwModel = SwApp.ActiveDoc
    Dim swSelectionMgr As SldWorks.ISelectionMgr = SwModel.SelectionManager

    SwSketchManager = SwModel.SketchManager
    SwSelectData = swSelectionMgr.CreateSelectData
    SwFeatureManager = SwModel.FeatureManager
    DiameterPD = PassedDiameter

    ' The user's settings are saved here and restored after the loop, so the command leaves them
    ' as it found them.
    Dim UserAddBoolStatus = SwSketchManager.AddToDB
    Dim UserDispWhenAddedStatus = SwSketchManager.DisplayWhenAdded
    SwSketchManager.AddToDB = True
    SwSketchManager.DisplayWhenAdded = False
    SwModel.ClearSelection2(True)

    For SegmentCounter = 0 To UBound(vSelectedSketchSegments)
      'Check that each segment is not construction geometry.
      SwSketchSegment = vSelectedSketchSegments(SegmentCounter)
      ' Cleared for each segment, so one that is neither a line nor a spline makes no hole.
      FirstPointSk = Nothing
      LastPointSk = Nothing
      SwType = SwSketchSegment.GetType
      If SwSketchSegment.ConstructionGeometry = False Then
        'Find out if segment is a line or spline.
        Select Case SwType
          Case swconst.swSketchSegments_e.swSketchLINE
            'Handle segment selected as a line
            SwLine = vSelectedSketchSegments(SegmentCounter)
            SwSketchPoint1 = SwLine.GetStartPoint2
            SwSketchPoint2 = SwLine.GetEndPoint2
            FirstPointSk = SwSketchPoint1
            LastPointSk = SwSketchPoint2
            SwLine.Select4(True, SwSelectData)
            SwSketchPoint1.Select4(True, SwSelectData)

          Case swconst.swSketchSegments_e.swSketchSPLINE
            'Handle segment selected as a spline

            SwSpline = vSelectedSketchSegments(SegmentCounter)
            ' Only the first and last of the spline's points are used, as its ends; the points in
            ' between play no part in the depth.
            swSketchPointArray = SwSpline.GetPoints2
            SwSPoint = swSketchPointArray(0)
            SwEPoint = swSketchPointArray(UBound(swSketchPointArray))
            FirstPointSk = SwSPoint
            LastPointSk = SwEPoint
            SwSpline.Select4(True, SwSelectData)
            SwSPoint.Select4(True, SwSelectData)

        End Select
        If LastPointSk Is Nothing = False And FirstPointSk Is Nothing = False Then

          ' Uses the segment and start point selected just above with append, which is why the
          ' plane is made before the selection is cleared.
          SwRefPlane = SwModel.CreatePlanePerCurveAndPassPoint3(False, True)

          SwModel.ClearSelection2(True)
          SwRefPlane.Select4(True, SwSelectData)
          SwSketchManager.InsertSketch(True)

          ' The circle is centred on the sketch origin with a placeholder radius of 1, then set to
          ' half the diameter, e.g. 0.002 gives 0.001.
          ArcCircle = SwSketchManager.CreateCircleByRadius(0, 0, 0, 1)
          ArcCircle.SetRadius(DiameterPD / 2)
          ' Straight distance between the end points, a chord for a curved spline: ends at (0,0,0)
          ' and (0.03,0.04,0) give 0.05.
          SketchDistance = System.Math.Sqrt(System.Math.Pow(LastPointSk.X - FirstPointSk.X, 2) + System.Math.Pow(LastPointSk.Y - FirstPointSk.Y, 2) + System.Math.Pow(LastPointSk.Z - FirstPointSk.Z, 2))
          ' Blind both ways: segment distance plus end extension one way, start extension the
          ' other; e.g. 0.05 and 0.001 give depths 0.051 and 0.001.
          FeatureCut = SwFeatureManager.FeatureCut(False, False, False, 0, 0, (SketchDistance + EndExtension), StartExtension, False, False, False, False, 0, 0, False, False, False, False, False, False, True)
          If FeatureCut Is Nothing = True Then
            ' If that cut fails, the same two depths are tried with the directions swapped.
            FeatureCut = SwFeatureManager.FeatureCut(False, False, False, 0, 0, StartExtension, (SketchDistance + EndExtension), False, False, False, False, 0, 0, False, False, False, False, False, False, True)
          End If
          If FeatureCut Is Nothing = True Then
            ' With no cut made, the sketch is still open, and this call closes it before the next
            ' segment.
            SwSketchManager.InsertSketch(True)
          End If

          SwModel.ClearSelection2(True)
          SwRefPlane.Select4(True, SwSelectData)
          ' Hides the helper plane, selected just before, so it does not show in the model.
          SwModel.BlankRefGeom()
          SwModel.ClearSelection2(True)
        End If
      End If
    Next
    SwModel.ClearSelection2(True)
    SwModel.SketchManager.AddToDB = UserAddBoolStatus
    SwModel.SketchManager.DisplayWhenAdded = UserDispWhenAddedStatus
  End Sub

End Class
