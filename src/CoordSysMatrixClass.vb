' Measures where one coordinate system sits relative to another and formats the result as text.
' CoordSysMatrixByRefCoordSys first stores the math utility and the active document in the shared
' fields, which GetTransform reads. It then gets each feature's transform, and in an assembly
' GetTransform folds in the owning component's placement. The slave transform is multiplied by the
' inverse of the master's, or of an identity when there is no master. The product is rounded,
' CalculateAnglesInOrderXYZ splits its rotation into three angles, and shift, angles and axis rows
' are written into one multi-line string.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Public Class CoordSysMatrixClass
    Private swApp As SldWorks
    Private swModel As IModelDoc2
    Private swMathUtil As MathUtility

    Public Function GetTransform(ByRef swFeatureCoordSys As IFeature) As MathTransform
        If (swFeatureCoordSys Is Nothing) Then
            GetTransform = Nothing
            Exit Function
        End If

        Dim swModelCoordSysInst As Component2
        Dim swCoordSysTransform As MathTransform

        ' The feature's Transform is relative to the document that holds the feature, which is why
        ' an assembly needs the component step below.
        swCoordSysTransform = CType(swFeatureCoordSys.GetDefinition, CoordinateSystemFeatureData).Transform

        'Multiply by the component transformation
        If swModel.GetType = swDocumentTypes_e.swDocASSEMBLY Then
            swModelCoordSysInst = CType(swFeatureCoordSys, Entity).GetComponent
            If Not (swModelCoordSysInst Is Nothing) Then
                ' Transform2 carries the transform into assembly space. A coordinate system
                ' defined in the assembly itself has no component and keeps its own transform.
                swCoordSysTransform = swCoordSysTransform.Multiply(swModelCoordSysInst.Transform2)
            End If
        End If
        GetTransform = swCoordSysTransform
    End Function

    Public Function CoordSysMatrixByRefCoordSys(ByRef iswApp As SldWorks, ByRef masterCoordSys As IFeature, ByRef slaveCoordSys As IFeature) As String
        Dim swdebg As Integer = Debug.IndentSize
        Dim swCoordSysTransforms(1) As MathTransform
        swMathUtil = iswApp.GetMathUtility
        swModel = iswApp.ActiveDoc
        Dim Rx As Double
        Dim Ry As Double
        Dim Rz As Double
        ' Without a slave nothing is measured, so the master is never looked at.
        If (slaveCoordSys Is Nothing) Then
            CoordSysMatrixByRefCoordSys = ""
            Exit Function
        End If
        swCoordSysTransforms(0) = GetTransform(slaveCoordSys)
        If (masterCoordSys Is Nothing) Then
            ' The sixteen values follow the MathTransform.ArrayData layout: a 3x3 rotation in 0 to
            ' 8, translation in 9 to 11, scale in 12 and three unused values. Here that gives an
            ' identity rotation, zero shift and scale 1, so the world origin serves as master.
            Dim TransformMatrix(15) As Double
            'Create orign transform
            TransformMatrix(0) = 1.0#
            TransformMatrix(1) = 0.0#
            TransformMatrix(2) = 0.0#

            TransformMatrix(3) = 0.0#
            TransformMatrix(4) = 1.0#
            TransformMatrix(5) = 0.0#

            TransformMatrix(6) = 0.0#
            TransformMatrix(7) = 0.0#
            TransformMatrix(8) = 1.0#

            TransformMatrix(9) = 0.0#
            TransformMatrix(10) = 0.0#
            TransformMatrix(11) = 0.0#
            TransformMatrix(12) = 1.0#

            TransformMatrix(13) = 0.0#
            TransformMatrix(14) = 0.0#
            TransformMatrix(15) = 0.0#
            swCoordSysTransforms(1) = swMathUtil.CreateTransform(TransformMatrix)
        Else
            swCoordSysTransforms(1) = GetTransform(masterCoordSys)
        End If

        ' Slave times inverse master expresses the slave in the master's frame. With the identity
        ' master, the slave's own transform is kept.
        swCoordSysTransforms(0) = swCoordSysTransforms(0).Multiply(swCoordSysTransforms(1).Inverse)

        Dim TransformArray(12) As Double
        For TransformArray_idx As Integer = 0 To 12
            If (TransformArray_idx >= 9 And TransformArray_idx <= 11) Then 'Coordinate
                ' The API gives translation in metres, so multiplying by 1000 gives millimetres,
                ' rounded to 3 places; for example, 0.0125 becomes 12.5. Index 12, the scale, goes
                ' to the else branch.
                TransformArray(TransformArray_idx) = Math.Round(swCoordSysTransforms(0).ArrayData(TransformArray_idx) * 1000, 3)
            Else
                ' Rounding to 4 places lets near-unit values such as 0.99999 become exactly 1.
                ' The exact tests in CalculateAnglesInOrderXYZ rely on this.
                TransformArray(TransformArray_idx) = Math.Round(swCoordSysTransforms(0).ArrayData(TransformArray_idx), 4)
            End If
        Next

        CalculateAnglesInOrderXYZ(TransformArray, Rx, Ry, Rz)

        Dim retVal As String = ""
        ' Radians become degrees rounded to 3 places. Str pads non-negative numbers with a leading
        ' space, which Trim removes, so 0.5236 rad gives "30".
        Dim sRx As String = Replace(Str(Math.Round(Rx * 180 / Math.PI, 3)), ",", ".").Trim
        Dim sRy As String = Replace(Str(Math.Round(Ry * 180 / Math.PI, 3)), ",", ".").Trim
        Dim sRz As String = Replace(Str(Math.Round(Rz * 180 / Math.PI, 3)), ",", ".").Trim
        retVal += "ShiftX  = " & TransformArray(9) & vbCrLf
        retVal += "ShiftY  = " & TransformArray(10) & vbCrLf
        retVal += "ShiftZ  = " & TransformArray(11) & vbCrLf
        retVal += "(" & TransformArray(9) & "," & TransformArray(10) & "," & TransformArray(11) & ")" & vbCrLf
        retVal += vbCrLf

        retVal += "Rx   = " + sRx & vbCrLf
        retVal += "Ry'  = " + sRy & vbCrLf
        retVal += "Rz'' = " + sRz & vbCrLf
        retVal += "(" & sRx & "," & sRy & "," & sRz & ")" & vbCrLf
        retVal += vbCrLf


        retVal += "Matrix:"
        retVal += vbCrLf
        retVal += "    VecX   = (" & TransformArray(0) & ", " & TransformArray(1) & ", " & TransformArray(2) & ")" & vbCrLf
        retVal += "    VecY   = (" & TransformArray(3) & ", " & TransformArray(4) & ", " & TransformArray(5) & ")" & vbCrLf
        retVal += "    VecZ   = (" & TransformArray(6) & ", " & TransformArray(7) & ", " & TransformArray(8) & ")" & vbCrLf
        retVal += "    Shift  = (" & TransformArray(9) & ", " & TransformArray(10) & ", " & TransformArray(11) & ")" & vbCrLf
        CoordSysMatrixByRefCoordSys = retVal
    End Function

    ''' <summary>
    ''' Reads the axis rows of the rounded matrix (X in 0 to 2, Y in 3 to 5, Z in 6 to 8) and
    ''' returns three angles in radians through the ByRef arguments. They are found in turn: about
    ''' Z, then about the Y direction left after that, then about world X. Each angle comes from
    ''' gtk.AngleBetweenVectors, and its sign is then settled by rotating by its negative and
    ''' checking that the target is reached.
    ''' </summary>
    Private Sub CalculateAnglesInOrderXYZ(ByRef nArr As Double(), ByRef nRx As Double, ByRef nRy As Double, ByRef nRz As Double)

        Dim gtk As New GeometryToolkit

        Dim px As Double = nArr(0)
        Dim py As Double = nArr(1)
        Dim pz As Double = nArr(2)

        Dim vx As Double = nArr(3)
        Dim vy As Double = nArr(4)
        Dim vz As Double = nArr(5)

        Dim nx As Double = nArr(6)
        Dim ny As Double = nArr(7)
        Dim nz As Double = nArr(8)

        '1. Rotation around Z
        'Find a new Y direction -> Y direction should be perpendicular to Z direction
        Dim rx1 As Double
        Dim ry1 As Double
        Dim rz1 As Double
        If nz <> 0.0 Then
            ' Setting x to 0 and y to 1 gives a vector perpendicular to Z, because ny*1 +
            ' nz*(-ny/nz) = 0. For example, Z = (0, 0.6, 0.8) gives (0, 1, -0.75), which
            ' normalises to (0, 0.8, -0.6). An exact Z = (0, 0, 1) gives (0, 1, 0).
            rx1 = 0.0
            ry1 = 1.0
            rz1 = -ny * ry1 / nz
            gtk.GetUnitVector(rx1, ry1, rz1)
        ElseIf ny <> 0.0 Then
            rx1 = 0.0
            rz1 = 1.0
            ry1 = -nz * rz1 / ny
            gtk.GetUnitVector(rx1, ry1, rz1)
        Else
            rx1 = vx
            ry1 = vy
            rz1 = vz
        End If

        ' If the constructed direction matches the actual Y axis up to sign in every component
        ' (summed difference under 1e-4), the actual Y is taken. The angle is then measured
        ' between identical vectors rather than two nearly equal ones.
        If Math.Abs(Math.Abs(rx1) - Math.Abs(vx)) + Math.Abs(Math.Abs(ry1) - Math.Abs(vy)) + Math.Abs(Math.Abs(rz1) - Math.Abs(vz)) < 0.0001 Then
            rx1 = vx
            ry1 = vy
            rz1 = vz
        End If

        gtk.AngleBetweenVectors(rx1, ry1, rz1, vx, vy, vz, nRz)

        ' Two tries settle the sign. If rotating Y by -nRz about Z misses the direction by more
        ' than 0.001, the sign is flipped; a hit sets i to 10, which ends the loop. If both tries
        ' miss, the two flips cancel and the first value stays.
        For i = 1 To 2
            Dim tmpVx As Double = vx
            Dim tmpVy As Double = vy
            Dim tmpVz As Double = vz
            gtk.RotatePointAroundVector(-nRz, tmpVx, tmpVy, tmpVz, nx, ny, nz, tmpVx, tmpVy, tmpVz)
            If Math.Abs(tmpVx - rx1) + Math.Abs(tmpVy - ry1) + Math.Abs(tmpVz - rz1) > 0.001 Then
                nRz = -nRz
            Else
                i = 10
            End If
        Next
        'Rotate all points
        Dim tmpPx As Double = px
        Dim tmpPy As Double = py
        Dim tmpPz As Double = pz
        gtk.RotatePointAroundVector(-nRz, tmpPx, tmpPy, tmpPz, nx, ny, nz, tmpPx, tmpPy, tmpPz)


        '2. Rotation around Y
        'We already have Y direction afer there Z rotation: rx1, ry1, rz1
        'Find a new X direction -> the closest to the actual X direction. as x = {tmpPx,tmpPy,tmpPz}
        'If it is found, it will help us later -> rotation the CoordSys. around X direction to the X = Const.
        Dim xDirX As Double = 1
        Dim xDirY As Double = 0
        Dim xDirZ As Double = 0
        ' The Y angle brings the rotated X onto world X, turning about the new Y direction rx1,
        ' ry1, rz1. Its sign is fixed the same way as the Z angle's.
        gtk.AngleBetweenVectors(xDirX, xDirY, xDirZ, tmpPx, tmpPy, tmpPz, nRy)

        For i = 1 To 2
            Dim tmpVx As Double = tmpPx
            Dim tmpVy As Double = tmpPy
            Dim tmpVz As Double = tmpPz
            gtk.RotatePointAroundVector(-nRy, tmpVx, tmpVy, tmpVz, rx1, ry1, rz1, tmpVx, tmpVy, tmpVz)
            If Math.Abs(tmpVx - xDirX) + Math.Abs(tmpVy - xDirY) + Math.Abs(tmpVz - xDirZ) > 0.001 Then
                nRy = -nRy
            Else
                i = 10
            End If
        Next
        'Rotate all points again
        xDirX = tmpPx
        xDirY = tmpPy
        xDirZ = tmpPz
        gtk.RotatePointAroundVector(-nRy, xDirX, xDirY, xDirZ, rx1, ry1, rz1, xDirX, xDirY, xDirZ)

        '3 Rotation around X
        'We already have, X and Y directions:{tmpPx,tmpPy,tmpPz}(after Z and Y rotations) and {rx1, ry1, rz1}
        'And we must receive the Y direction, so that to not change the previous results.
        Dim yDirX As Double = rx1
        Dim yDirY As Double = ry1
        Dim yDirZ As Double = rz1
        Dim baseYx As Double = 0
        Dim baseYy As Double = 1
        Dim baseYz As Double = 0
        ' The X angle brings the new Y direction onto world Y, turning about world X (1, 0, 0).
        ' The loop below fixes its sign as for the other two angles.
        gtk.AngleBetweenVectors(baseYx, baseYy, baseYz, yDirX, yDirY, yDirZ, nRx)

        For i = 1 To 2
            Dim tmpVx As Double = yDirX
            Dim tmpVy As Double = yDirY
            Dim tmpVz As Double = yDirZ
            gtk.RotatePointAroundVector(-nRx, tmpVx, tmpVy, tmpVz, 1, 0, 0, tmpVx, tmpVy, tmpVz)
            If Math.Abs(tmpVx - baseYx) + Math.Abs(tmpVy - baseYy) + Math.Abs(tmpVz - baseYz) > 0.001 Then
                nRx = -nRx
            Else
                i = 10
            End If
        Next
    End Sub
End Class
