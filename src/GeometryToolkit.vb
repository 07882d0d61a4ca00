Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports System.Runtime.InteropServices
Imports System.Math
Public Class GeometryToolkit
	'Description:    Get unit vector
	'Parameters:
	'   nVx         x Component of source Vector
	'   nVy         y Component of source Vector
	'   nVz         z Component of source Vector
	'Return Value(s):        Unit Vector Component
	Sub GetUnitVector(ByRef nVx As Double, ByRef nVy As Double, ByRef nVz As Double)

		Dim Size As Double

		Size = Sqrt(nVx ^ 2 + nVy ^ 2 + nVz ^ 2)
		' Any non-zero length is normalised. For example, (3, 4, 0) has length 5 and becomes (0.6,
		' 0.8, 0).
		If Size > 0 Then
			nVx = nVx / Size
			nVy = nVy / Size
			nVz = nVz / Size
		Else
			' A zero-length vector has no direction, so callers get +Z instead of a division by
			' zero.
			nVx = 0 : nVy = 0 : nVz = 1
		End If

	End Sub


	'---------------------------------------------------------------------------
	'Description:	Rotating a point around a oriented vector
	'Parameters:
	'	nRotAngle	Rotation angle
	'	nEntPntX	Entity point x coordinate
	'	nEntPntY	Entity point y coordinate
	'	nEntPntZ	Entity point z coordinate
	'	nVectorX	Rotation vector x component
	'	nVectorY	Rotation vector y component
	'	nVectorZ		Rotation vector z component
	'	nRotatedX	Rotated point x coordinate value
	'	nRotatedY	Rotated point y coordinate value
	'	nRotatedZ	Rotated point z coordinate value
	'Return Value(s):		Rotated point x,y,z coordinates values
	'---------------------------------------------------------------------------
	Sub RotatePointAroundVector(ByVal nRotAngle As Double, _
		ByVal nEntPntX As Double, _
		ByVal nEntPntY As Double, _
		ByVal nEntPntZ As Double, _
		ByVal nVectorX As Double, _
		ByVal nVectorY As Double, _
		ByVal nVectorZ As Double, _
		ByRef nRotatedX As Double, _
		ByRef nRotatedY As Double, _
		ByRef nRotatedZ As Double)

		' Indices 1 to 3 hold the rotation matrix. Row and column 0 are never used.
		Dim nRotationMatrix(3, 3) As Double

		' Rotation matrix about an axis through the origin. The angle is in radians and the axis
		' must be unit length, for example from GetUnitVector, or the point is scaled as well as
		' turned.
		nRotationMatrix(1, 1) = Cos(nRotAngle) + nVectorX * nVectorX * (1 - Cos(nRotAngle))
		nRotationMatrix(2, 1) = nVectorX * nVectorY * (1 - Cos(nRotAngle)) - nVectorZ * Sin(nRotAngle)
		nRotationMatrix(3, 1) = nVectorX * nVectorZ * (1 - Cos(nRotAngle)) + nVectorY * Sin(nRotAngle)
		nRotationMatrix(1, 2) = nVectorX * nVectorY * (1 - Cos(nRotAngle)) + nVectorZ * Sin(nRotAngle)
		nRotationMatrix(2, 2) = Cos(nRotAngle) + nVectorY * nVectorY * (1 - Cos(nRotAngle))
		nRotationMatrix(3, 2) = nVectorY * nVectorZ * (1 - Cos(nRotAngle)) - nVectorX * Sin(nRotAngle)
		nRotationMatrix(1, 3) = nVectorX * nVectorZ * (1 - Cos(nRotAngle)) - nVectorY * Sin(nRotAngle)
		nRotationMatrix(2, 3) = nVectorY * nVectorZ * (1 - Cos(nRotAngle)) + nVectorX * Sin(nRotAngle)
		nRotationMatrix(3, 3) = Cos(nRotAngle) + nVectorZ * nVectorZ * (1 - Cos(nRotAngle))
		' The point is multiplied by the matrix column by column. Turning (1, 0, 0) by Pi/2 about
		' (0, 0, 1) gives (0, 1, 0).
		nRotatedX = nEntPntX * nRotationMatrix(1, 1) + nEntPntY * nRotationMatrix(2, 1) + nEntPntZ * nRotationMatrix(3, 1)
		nRotatedY = nEntPntX * nRotationMatrix(1, 2) + nEntPntY * nRotationMatrix(2, 2) + nEntPntZ * nRotationMatrix(3, 2)
		nRotatedZ = nEntPntX * nRotationMatrix(1, 3) + nEntPntY * nRotationMatrix(2, 3) + nEntPntZ * nRotationMatrix(3, 3)

	End Sub

	'Description:
	'  This sub gets two vectors
	'  and calculates the angle between the two vectors.
	Sub AngleBetweenVectors(ByVal nL_V1x As Double, _
		ByVal nL_V1y As Double, _
		ByVal nL_V1z As Double, _
		ByVal nL_V2x As Double, _
		ByVal nL_V2y As Double, _
		ByVal nL_V2z As Double, _
		ByRef nL_V1V2Angle As Double)

		Dim Length As Double
		Dim L_V1(2) As Double
		Dim L_V2(2) As Double


		L_V1(0) = nL_V1x
		L_V1(1) = nL_V1y
		L_V1(2) = nL_V1z

		L_V2(0) = nL_V2x
		L_V2(1) = nL_V2y
		L_V2(2) = nL_V2z

		'Get The unit vector for first vector
		Length = Sqrt(L_V1(0) ^ 2 + L_V1(1) ^ 2 + L_V1(2) ^ 2)
		' This is true only when the length is exactly zero. The message box is shown and the sub
		' exits, so nL_V1V2Angle keeps whatever value the caller passed in.
		If Length * 1000 = 0 Then
			MsgBox("Defined vector #1 is zero size, pls check your definition.")
			Exit Sub
		End If
		' Rounding to 5 decimals lets components that differ by less than 0.000005 count as equal
		' in the parallel test below.
		L_V1(0) = Round(L_V1(0) / Length, 5)
		L_V1(1) = Round(L_V1(1) / Length, 5)
		L_V1(2) = Round(L_V1(2) / Length, 5)

		'Get The unit vector for second vector
		Length = Sqrt(L_V2(0) ^ 2 + L_V2(1) ^ 2 + L_V2(2) ^ 2)
		If Length * 1000 = 0 Then
			MsgBox("Defined vector #2 is zero size, pls check your definition.")
			Exit Sub
		End If
		L_V2(0) = Round(L_V2(0) / Length, 5)
		L_V2(1) = Round(L_V2(1) / Length, 5)
		L_V2(2) = Round(L_V2(2) / Length, 5)

		'Get The angle between to vectors
		If L_V1(0) = L_V2(0) And L_V1(1) = L_V2(1) And L_V1(2) = L_V2(2) Then
			nL_V1V2Angle = 0
		Else
			' After rounding, the vectors are no longer exactly unit length, so the dot product is
			' divided by the product of their lengths.
			nL_V1V2Angle = Sqrt(L_V1(0) * L_V1(0) + L_V1(1) * L_V1(1) + L_V1(2) * L_V1(2)) * Sqrt(L_V2(0) * L_V2(0) + L_V2(1) * L_V2(1) + L_V2(2) * L_V2(2))
			Dim CosAngle As Double
			CosAngle = (L_V2(0) * L_V1(0) + L_V2(1) * L_V1(1) + L_V2(2) * L_V1(2)) / nL_V1V2Angle
			' Rounding can push the cosine slightly past 1 or -1, and Acos returns NaN there.
			' Values within 0.0000005 of 1 or -1 are set to exactly 1 or -1.
			If Abs(Round(CosAngle, 6)) = 1 Then CosAngle = 1 * Math.Sign(CosAngle)
			' The result is in radians from 0 to Pi. For example, (1, 0, 0) and (0, 1, 0) give a
			' cosine of 0 and an angle of Pi/2.
			nL_V1V2Angle = Acos(CosAngle)
		End If


	End Sub

	'--------------------------------------------------------------------------------
	'Description :      This Function Check if a point Belongs to a line

	'Parameters  : StartPoint        - Sketch point of line starting point
	'              EndPoint          - Sketch point of line Ending point
	'              IntersectionPoint - The intersection point
	'--------------------------------------------------------------------------------
	Function IsPointBelongsToLine(ByVal SwApp As SldWorks, _
                                  ByRef StartPoint As ISketchPoint, _
                                  ByRef EndPoint As ISketchPoint, _
                                  ByRef IntersectionPoint As ISketchPoint _
                                  ) As Boolean

		Dim LineSPointCoord As Object
		Dim LineEPointCoord As Object
		Dim IntersPointCoord As Object

		LineSPointCoord = MathPointInPartCoordinates(SwApp, StartPoint).ArrayData
		LineEPointCoord = MathPointInPartCoordinates(SwApp, EndPoint).ArrayData
		IntersPointCoord = MathPointInPartCoordinates(SwApp, IntersectionPoint).ArrayData

		Dim nValue As Double
		Dim mValue As Double
		Dim qValue As Double

		' This is the line parameter of the point on each axis. All three are equal when the point
		' is on the infinite line, not only on the segment. For start (0, 0, 0), end (2, 2, 2) and
		' point (1, 1, 1), each ratio is -0.5. Rounding to 5 decimals is the tolerance.
		nValue = Round((LineSPointCoord(0) - IntersPointCoord(0)) / (LineEPointCoord(0) - LineSPointCoord(0)), 5)
		mValue = Round((LineSPointCoord(1) - IntersPointCoord(1)) / (LineEPointCoord(1) - LineSPointCoord(1)), 5)
		qValue = Round((LineSPointCoord(2) - IntersPointCoord(2)) / (LineEPointCoord(2) - LineSPointCoord(2)), 5)


		If nValue = mValue And nValue = qValue Then
			IsPointBelongsToLine = True
		ElseIf mValue = qValue And nValue <> qValue Then
			If LineEPointCoord(0) = LineSPointCoord(0) And LineSPointCoord(0) = IntersPointCoord(0) Then
				IsPointBelongsToLine = True
			Else
				IsPointBelongsToLine = False
			End If
		ElseIf nValue = qValue And mValue <> qValue Then
			If LineEPointCoord(1) = LineSPointCoord(1) And LineSPointCoord(1) = IntersPointCoord(1) Then
				IsPointBelongsToLine = True
			Else
				IsPointBelongsToLine = False
			End If
		ElseIf mValue = nValue And qValue <> nValue Then
			If LineEPointCoord(2) = LineSPointCoord(2) And LineSPointCoord(2) = IntersPointCoord(2) Then
				IsPointBelongsToLine = True
			Else
				IsPointBelongsToLine = False
			End If
		ElseIf (Double.IsNaN(mValue) And Double.IsNaN(qValue)) Or (Double.IsNaN(nValue) And Double.IsNaN(qValue)) Or (Double.IsNaN(nValue) And Double.IsNaN(mValue)) Then
			' A line parallel to an axis: 0 / 0 gives NaN on the two coordinates that the line and
			' the point share, and the point lies on the line.
			IsPointBelongsToLine = True
		Else
			IsPointBelongsToLine = False
		End If


	End Function

	'Description:    This Function Check if a point Between of two Points
	'-------------------------------------------------------------------------------------------
	'Parameters:
	'   StartPoint         - Sketch point of line starting Point
	'   EndPoint           - Sketch point of line Ending Point
	'   IntersectionPoint  - The intersection Point
	'Return Value(s):  True if the point lies between the two points
	'---------------------------------------------------------------------------

	Function IsBetweenPoints(ByVal SwApp As SldWorks, _
                             ByRef StartPoint As ISketchPoint, _
                             ByRef EndPoint As ISketchPoint, _
                             ByRef IntersectionPoint As ISketchPoint _
                             ) As Boolean

		Dim LineSPointCoord As Object
		Dim LineEPointCoord As Object
		Dim IntersPointCoord As Object

		LineSPointCoord = MathPointInPartCoordinates(SwApp, StartPoint).ArrayData
		LineEPointCoord = MathPointInPartCoordinates(SwApp, EndPoint).ArrayData
		IntersPointCoord = MathPointInPartCoordinates(SwApp, IntersectionPoint).ArrayData

		Dim lx_InRange As Boolean
		Dim ly_InRange As Boolean
		Dim lz_InRange As Boolean

		' Each axis is checked against the range between start and end, inclusive and in either
		' order. This is a box test with no tolerance. It does not check that the point is on the
		' line, so pair it with IsPointBelongsToLine.
		lx_InRange = (LineSPointCoord(0) >= IntersPointCoord(0) And IntersPointCoord(0) >= LineEPointCoord(0)) Or (LineEPointCoord(0) >= IntersPointCoord(0) And IntersPointCoord(0) >= LineSPointCoord(0))
		ly_InRange = (LineSPointCoord(1) >= IntersPointCoord(1) And IntersPointCoord(1) >= LineEPointCoord(1)) Or (LineEPointCoord(1) >= IntersPointCoord(1) And IntersPointCoord(1) >= LineSPointCoord(1))
		lz_InRange = (LineSPointCoord(2) >= IntersPointCoord(2) And IntersPointCoord(2) >= LineEPointCoord(2)) Or (LineEPointCoord(2) >= IntersPointCoord(2) And IntersPointCoord(2) >= LineSPointCoord(2))

		If lx_InRange And ly_InRange And lz_InRange Then
			IsBetweenPoints = True
		Else
			IsBetweenPoints = False
		End If

	End Function

	'Description:  This Function gets the point where an edge's curve starts. A closed edge, such
	'              as a full circle, has no vertices, and this point stands for both of its ends.
	'Parameters:   SwEdge - The edge
	Function EdgeCurveStartPoint(ByRef SwEdge As IEdge) As Object
		Dim EdgeCurve As ICurve = SwEdge.GetCurve()
		Dim StartParam, EndParam As Double
		EdgeCurve.GetEndParams(StartParam, EndParam, Nothing, Nothing)
		Return EdgeCurve.Evaluate(StartParam)
	End Function
    '-------------------------------------------------------------------------------
    'Description:
    'This Function converts sketch point to part coordinates (M)

    'Parameters:
    'InputSketchPoint     - The sketch point
    '-------------------------------------------------------------------------------
    Function MathPointInPartCoordinates(ByVal SwApp As SldWorks, _
                       ByRef InputSketchPoint As ISketchPoint) As MathPoint

        Dim vInputCoord(2) As Double

        Dim MathUtil As MathUtility
        Dim OutMathPoint As MathPoint
        Dim MathTransf As MathTransform

        MathUtil = SwApp.GetMathUtility

        ' ISketchPoint X, Y and Z are in the sketch's own coordinate system.
        vInputCoord(0) = InputSketchPoint.X
        vInputCoord(1) = InputSketchPoint.Y
        vInputCoord(2) = InputSketchPoint.Z

        OutMathPoint = MathUtil.CreatePoint(vInputCoord)

        MathTransf = InputSketchPoint.GetSketch.ModelToSketchTransform
        ' ModelToSketchTransform maps part space to sketch space, so its inverse maps the sketch
        ' point back into part coordinates.
        MathTransf = MathTransf.Inverse
        MathPointInPartCoordinates = OutMathPoint.MultiplyTransform(MathTransf)


    End Function

    '-------------------------------------------------------------------------------
    'Description:
    'This Function converts Part Vertex to Part coordinates (M)

    'Parameters:
    'InputVertex     - The vertex
    '-------------------------------------------------------------------------------
    Function MathPointForVertex(ByVal SwApp As SldWorks, ByRef InputVertex As Vertex) As MathPoint

        Dim vInputCoord(2) As Double

        Dim MathUtil As MathUtility
        Dim vOutCoord As Object

        ' Vertex coordinates are already in part space, so no transform is applied.
        vOutCoord = InputVertex.GetPoint
        MathUtil = SwApp.GetMathUtility

        ' The three values are copied into a Double array because CreatePoint takes an array of
        ' Doubles.
        vInputCoord(0) = vOutCoord(0)
        vInputCoord(1) = vOutCoord(1)
        vInputCoord(2) = vOutCoord(2)

        MathPointForVertex = MathUtil.CreatePoint(vInputCoord)

    End Function
    '-------------------------------------------------------------------------------
    'Description:
    'This Function converts sketch coordinates to part coordinates (M)

    'Parameters:
    'vInputCoord     - Coordinates in the sketch
    'SketchSeg       - Sketch segment of the sketch
    '-------------------------------------------------------------------------------
    Function ConvertToPartCoordinates(ByVal SwApp As SldWorks, _
                       ByRef vInputCoord As Object, _
                       ByRef SketchSeg As ISketchSegment) As Object

        Dim vOutputCoord(2) As Double

        Dim MathUtil As MathUtility
        Dim OutMathPoint As MathPoint
        Dim MathTransf As MathTransform

        MathUtil = SwApp.GetMathUtility

        ' Only the first three elements of vInputCoord are read.
        vOutputCoord(0) = vInputCoord(0)
        vOutputCoord(1) = vInputCoord(1)
        vOutputCoord(2) = vInputCoord(2)

        OutMathPoint = MathUtil.CreatePoint(vOutputCoord)

        ' The segment only identifies the sketch. Its own geometry is not used.
        MathTransf = SketchSeg.GetSketch.ModelToSketchTransform
        MathTransf = MathTransf.Inverse
        OutMathPoint = OutMathPoint.MultiplyTransform(MathTransf)

        ConvertToPartCoordinates = OutMathPoint.ArrayData


    End Function

    '-------------------------------------------------------------------------------
    'Description:
    'This Function converts Part coordinates to AssemblyCoordinates

    'Parameters:
    'vInputCoord        - Coordinates in the part
    'CoordSysTransform  - Transform of the part in the assembly
    '-------------------------------------------------------------------------------
    Function ConvertToAssyCoordinates(ByVal SwApp As SldWorks, _
                       ByVal vInputCoord As Object, _
                       ByVal CoordSysTransform As MathTransform) As Object

        Dim vOutputCoord(2) As Double
        Dim MathUtil As MathUtility

        MathUtil = SwApp.GetMathUtility

        vOutputCoord(0) = vInputCoord(0)
        vOutputCoord(1) = vInputCoord(1)
        vOutputCoord(2) = vInputCoord(2)

        ' The transform is applied forward, from part space into the assembly. ConvertToCoordSys
        ' inverts its transform instead.
        ConvertToAssyCoordinates = MathUtil.CreatePoint(vOutputCoord).MultiplyTransform(CoordSysTransform).ArrayData

    End Function

    '-------------------------------------------------------------------------------
    'Description:
    'This Function converts Part coordinates to the given coordinate system

    'Parameters:
    'vInputCoord        - Coordinates in the part
    'CoordSysTransform  - Transform of the coordinate system
    '-------------------------------------------------------------------------------
    Function ConvertToCoordSys(ByVal SwApp As SldWorks, _
                       ByVal vInputCoord As Object, _
                       ByVal CoordSysTransform As MathTransform) As Object

        Dim vOutputCoord(2) As Double
        Dim OutMathPoint As MathPoint
        Dim MathUtil As MathUtility

        MathUtil = SwApp.GetMathUtility

        vOutputCoord(0) = vInputCoord(0)
        vOutputCoord(1) = vInputCoord(1)
        vOutputCoord(2) = vInputCoord(2)
        OutMathPoint = MathUtil.CreatePoint(vOutputCoord)
        ' CoordSysTransform is ByVal, so this reassignment changes only the local reference and
        ' not the caller's variable.
        CoordSysTransform = CoordSysTransform.Inverse
        ConvertToCoordSys = OutMathPoint.MultiplyTransform(CoordSysTransform).ArrayData

    End Function


    ''' <summary>
    ''' This is the reverse of ConvertToCoordSys. It takes coordinates given in the coordinate
    ''' system and returns part coordinates by applying the transform forward.
    ''' </summary>
    Function ConvertFromCoordSys(ByVal SwApp As SldWorks, _
                       ByVal vInputCoord As Object, _
                       ByVal CoordSysTransform As MathTransform) As Object

        Dim vOutputCoord(2) As Double
        Dim MathUtil As MathUtility

        MathUtil = SwApp.GetMathUtility

        vOutputCoord(0) = vInputCoord(0)
        vOutputCoord(1) = vInputCoord(1)
        vOutputCoord(2) = vInputCoord(2)
        ConvertFromCoordSys = MathUtil.CreatePoint(vOutputCoord).MultiplyTransform(CoordSysTransform).ArrayData
    End Function
	''' <summary>
	''' Both points are first brought into part coordinates, so points from different sketches can
	''' be measured. The result is in model units.
	''' </summary>
	Function PointsDist(ByVal SwApp As SldWorks, _
                        ByRef FirstPoint As ISketchPoint, _
                        ByRef SecondPoint As ISketchPoint) As Double

		Dim FirstPointCoord As Object
		Dim SecondPointCoord As Object

		FirstPointCoord = MathPointInPartCoordinates(SwApp, FirstPoint).ArrayData
		SecondPointCoord = MathPointInPartCoordinates(SwApp, SecondPoint).ArrayData

		PointsDist = Sqrt((FirstPointCoord(0) - SecondPointCoord(0)) ^ 2 + (FirstPointCoord(1) - SecondPointCoord(1)) ^ 2 + (FirstPointCoord(2) - SecondPointCoord(2)) ^ 2)

	End Function

	Function IsPointsCoincident(ByVal SwApp As SldWorks, _
                                ByRef FirstPoint As ISketchPoint, _
                                ByRef SecondPoint As ISketchPoint) As Boolean

		Dim FirstPointCoord As Object
		Dim SecondPointCoord As Object

		FirstPointCoord = MathPointInPartCoordinates(SwApp, FirstPoint).ArrayData
		SecondPointCoord = MathPointInPartCoordinates(SwApp, SecondPoint).ArrayData


		' Coordinates are compared exactly with no rounding, unlike the curve and face tests.
		If FirstPointCoord(0) = SecondPointCoord(0) And FirstPointCoord(1) = SecondPointCoord(1) And FirstPointCoord(2) = SecondPointCoord(2) Then
			IsPointsCoincident = True
		Else
			IsPointsCoincident = False
		End If

	End Function

	'Description:    This Function Check if a point Belongs to sketch Cuevers
	'-------------------------------------------------------------------------------------------
	'Parameters:
	'   Part                   Current Part Document
	'   Point                  The sketch point
	'   CurrentSketchFeature   The sketch feature
	'Return value(s):  True if the point lies on one of the sketch curves
	'---------------------------------------------------------------------------
	Function IsPointBelongsTosketchCurves(ByVal SwApp As SldWorks, _
                                          ByRef Part As IModelDoc2, _
                                          ByRef Point As ISketchPoint, _
                                          ByRef CurrentSketchFeature As IFeature) As Boolean

		DIm SKMng As SketchManager
		SKMng = Part.SketchManager

		Dim PointCoord As Object
		Dim PointCoordM As MathPoint

		PointCoordM = MathPointInPartCoordinates(SwApp, Point)
		If Not PointCoordM Is Nothing Then
			PointCoord = PointCoordM.ArrayData
		Else
			PointCoord = Nothing
		End If

		Dim CurSketch As ISketch
		Dim SketchSegColl As Object
		Dim i As Integer
		Dim ISketchSeg As ISketchSegment
		Dim ICurve As ICurve
		Dim CloseCoord As Object


		CurSketch = CurrentSketchFeature.GetSpecificFeature2
		SketchSegColl = CurSketch.GetSketchSegments

		If Not SketchSegColl Is Nothing Then
			' The function returns True on the first segment whose closest point matches. It
			' returns False when the sketch has no segments or the point could not be converted.
			For i = 0 To UBound(SketchSegColl)
				ISketchSeg = SketchSegColl(i)
				If Not ISketchSeg Is Nothing Then
					ICurve = ISketchSeg.IGetCurve
				Else
					ICurve = Nothing
				End If
				If Not ICurve Is Nothing Then
					If Not PointCoord Is Nothing Then
						CloseCoord = ICurve.GetClosestPointOn(PointCoord(0), PointCoord(1), PointCoord(2))
					Else
						CloseCoord = Nothing
					End If
					If Not CloseCoord Is Nothing Then
						' The point lies on the curve when the closest point on that curve is the
						' point itself, to 5 decimals.
						If Round(CloseCoord(0), 5) = Round(PointCoord(0), 5) And Round(CloseCoord(1), 5) = Round(PointCoord(1), 5) And Round(CloseCoord(2), 5) = Round(PointCoord(2), 5) Then
							IsPointBelongsTosketchCurves = True
							Exit Function
						End If
					End If
				End If
			Next
		End If

		IsPointBelongsTosketchCurves = False

	End Function

	'Description:    This Function Check if a sketch point belongs to a face
	'-------------------------------------------------------------------------------------------
	'Parameters:
	'   Point        - sketch point
	'   Part         - Current Part Document
	'   CurrentFace  -The face
	'Return value(s):  True if the point lies on the face
	'---------------------------------------------------------------------------
	Function IsPointBelongsToFace(ByVal SwApp As SldWorks, _
                                  ByRef Part As IModelDoc2, _
                                  ByRef Point As ISketchPoint, _
                                  ByRef CurrentFace As IFace2) As Boolean

        Dim CloseCoord As Object = Nothing
		Dim PointCoord As Object
		Dim PointCoordM As MathPoint

		PointCoordM = MathPointInPartCoordinates(SwApp, Point)
		If Not PointCoordM Is Nothing Then
            PointCoord = PointCoordM.ArrayData
        Else
            PointCoord = Nothing
		End If

		' The function returns False when the face or the point coordinates are Nothing.
		If Not CurrentFace Is Nothing Then
			If Not PointCoord Is Nothing Then
				CloseCoord = CurrentFace.GetClosestPointOn(PointCoord(0), PointCoord(1), PointCoord(2))
			Else
				CloseCoord = Nothing
			End If
		End If
		
		If Not CloseCoord Is Nothing Then
			' Face matching uses 8 decimals, which is stricter than the 5 used for sketch curves.
			If Round(CloseCoord(0), 8) = Round(PointCoord(0), 8) And Round(CloseCoord(1), 8) = Round(PointCoord(1), 8) And Round(CloseCoord(2), 8) = Round(PointCoord(2), 8) Then
				IsPointBelongsToFace = True
			Else
				IsPointBelongsToFace = False
			End If
		Else
			IsPointBelongsToFace = False
		End If

	End Function

	'Description:    This Function Check if a vertex Belongs to a face
	'-------------------------------------------------------------------------------------------
	'Parameters:
	'   Point        - vertex
	'   Part         - Current Part Document
	'   CurrentFace -The face
	'Return value(s):  True if the vertex lies on the face
	'---------------------------------------------------------------------------
	Function IsPointBelongsToFace(ByVal SwApp As SldWorks, _
                                  ByRef Part As IModelDoc2, _
                                  ByRef Point As Vertex, _
                                  ByRef CurrentFace As IFace2) As Boolean

		Dim CloseCoord As Object
        Dim PointCoord As Object = Nothing
		Dim PointCoordM As MathPoint

        CloseCoord = Nothing
		PointCoordM = MathPointForVertex(SwApp, Point)
		If Not PointCoordM Is Nothing Then PointCoord = PointCoordM.ArrayData

		' Both checks guard against Nothing only, so evaluating both sides with And does not
		' dereference either object.
		If Not CurrentFace Is Nothing And Not PointCoord Is Nothing Then
			CloseCoord = CurrentFace.GetClosestPointOn(PointCoord(0), PointCoord(1), PointCoord(2))
		End If

		If Not CloseCoord Is Nothing Then
			If Round(CloseCoord(0), 8) = Round(PointCoord(0), 8) And Round(CloseCoord(1), 8) = Round(PointCoord(1), 8) And Round(CloseCoord(2), 8) = Round(PointCoord(2), 8) Then
				IsPointBelongsToFace = True
			Else
				IsPointBelongsToFace = False
			End If
		Else
			IsPointBelongsToFace = False
		End If

	End Function
	'Description:    This Function Check if a sketch point Belongs to a plane
	'-------------------------------------------------------------------------------------------
	'Parameters:
	'   Part          - Current Part Document
	'   Point         - sketch point
	'   CurrentPlane  - The plane
	'Return value(s):  True if the measured distance is zero
	'---------------------------------------------------------------------------
	Function IsPointBelongsToPlane(ByVal SwApp As SldWorks, _
                                   ByRef Part As IModelDoc2, _
                                   ByRef Point As ISketchPoint, _
                                   ByRef CurrentPlane As IRefPlane _
                                   ) As Boolean

		Dim SelDat As SelectData
		SelDat = CType(Part.SelectionManager, SelectionMgr).CreateSelectData
		DIm iMea As Measure
		iMea = Part.Extension.CreateMeasure
		Dim bStatus As Boolean

		' Append is False, so selecting the plane replaces the current selection. The point is
		' then appended, and Measure works on these two selected entities.
		If Not CurrentPlane Is Nothing Then bStatus = CObj(CurrentPlane).Select2(False, 0)
		Point.Select4(True, SelDat)
		' Calculate needs the selection in place, so the selection is cleared only after
		' measuring. Clearing also drops anything the user had selected before the call.
		iMea.Calculate(Nothing)
		Part.ClearSelection2(True)

		' An exact zero is required, with no tolerance.
		If iMea.Distance = 0 Then
			IsPointBelongsToPlane = True
		Else
			IsPointBelongsToPlane = False
		End If

	End Function
    'Description:    This Function Check if a vertex Belongs to a plane
    '-------------------------------------------------------------------------------------------
    'Parameters:
    '   Part          - Current Part Document
    '   Point         - vertex
    '   CurrentPlane  - The plane
    'Return value(s):  True if the measured distance is zero
    '---------------------------------------------------------------------------
	Function IsPointBelongsToPlane(ByVal SwApp As SldWorks, _
                                ByRef Part As IModelDoc2, _
                                ByRef Point As Vertex, _
                                ByRef CurrentPlane As IRefPlane _
                                ) As Boolean

		Dim SelDat As SelectData
		SelDat = CType(Part.SelectionManager, SelectionMgr).CreateSelectData
		Dim iMea As Measure
		iMea = Part.Extension.CreateMeasure
		Dim bStatus As Boolean

		If Not CurrentPlane Is Nothing Then bStatus = CObj(CurrentPlane).Select2(False, 0)
		' This is the same plane-then-point selection order as the sketch point overload.
		bStatus = CObj(Point).Select4(True, SelDat)
		iMea.Calculate(Nothing)
		Part.ClearSelection2(True)

		If iMea.Distance = 0 Then
			IsPointBelongsToPlane = True
		Else
			IsPointBelongsToPlane = False
		End If

	End Function

	'Description:
	'This Function evaluate the normal of a face in a point
	'Parameters:
	'	CurrentFace -	The face
	'	CurrentPoint -	The point
	'Return Value(s):	 Retruning the normal vector component
	'---------------------------------------------------------------------------
	Function GetFaceNormalInPoint(ByRef iSwApp As SldWorks, _
                                  ByRef Part As IModelDoc2, _
                                  ByRef CurrentFace As IFace2, _
                                  ByRef CurrentPoint As ISketchPoint) As Object

		Dim NormalDirection As Object
		Dim NormalDirectionArray(2) As Double
		Dim FaceSurf As Surface


		Dim TempPoint As MathPoint
		Dim TempCoord As Object = Nothing

		FaceSurf = CurrentFace.GetSurface

		' The surface is evaluated in part space, so the sketch point is converted first.
		TempPoint = MathPointInPartCoordinates(iSwApp, CurrentPoint)
		If Not TempPoint Is Nothing Then TempCoord = TempPoint.ArrayData

		' The first three values returned by EvaluateAtPoint are the normal components. Only those
		' are copied out.
		NormalDirection = FaceSurf.EvaluateAtPoint(TempCoord(0), TempCoord(1), TempCoord(2))

		NormalDirectionArray(0) = NormalDirection(0)
		NormalDirectionArray(1) = NormalDirection(1)
		NormalDirectionArray(2) = NormalDirection(2)

		GetFaceNormalInPoint = NormalDirectionArray

	End Function
	'-------------------------------------------------------------------------------
	'Description:
	'Calculates the middle point between two sketch points
	'-------------------------------------------------------------------------------
	Function MidPointsCoordinates(ByRef iSwApp As SldWorks, _
		ByRef Part As IModelDoc2, _
		ByRef StartPoint As ISketchPoint, _
		ByRef EndPoint As ISketchPoint) As Object

		Dim P_coord_m(2) As Double


		' This is the same as (Start + End) / 2, using raw sketch coordinates with no transform.
		' The result is in the sketch space of the points, so both should belong to the same
		' sketch. For example, (0, 0, 0) and (2, 4, 6) give (1, 2, 3).
		P_coord_m(0) = StartPoint.X - (StartPoint.X - EndPoint.X) / 2
		P_coord_m(1) = StartPoint.Y - (StartPoint.Y - EndPoint.Y) / 2
		P_coord_m(2) = StartPoint.Z - (StartPoint.Z - EndPoint.Z) / 2

		MidPointsCoordinates = P_coord_m

	End Function
End Class
