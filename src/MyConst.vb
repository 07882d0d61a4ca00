''' <summary>
''' Holds constants and enumerations shared across the add-in, plus a property that turns a
''' one-based index into a single-bit selection mark.
''' </summary>
Public Class MyConst
    Public Const BoundingFeatureBaseName As String = "Bounding"

    Public Enum swMyPageCmdState
        swCmdCreate = 1
        swCmdEdit = 2
    End Enum

    Public Enum swMyDocType
        swPart = 1
        swAssembly = 2
        swDrawing = 3
    End Enum

    Public Enum myInputGeometry
        SolidBody = 1
        FacesBody = 2
        SolidFacesBody = 3
    End Enum

    Public Enum myGeneratedGeometry
        None = 0
        Sketch = 1
        SolidBody = 2
        SurfaceBody = 3
    End Enum

    Public Enum myWhereToCreateFeature
        AssemblyLevel = 1
        PartLevel = 2
    End Enum

    ''' <summary>
    ''' Index n maps to 2^(n-1), so 1, 2 and 3 give 1, 2 and 4 and each index owns one bit; zero or
    ''' negative gives 0. The Double from Math.Pow is converted to Long on return.
    ''' </summary>
    Public Shared ReadOnly Property ID_SELECTION_MARK(indexIn As Integer) As Long
        Get
            If indexIn <= 0 Then
                Return 0
            Else
                Return Math.Pow(2, indexIn - 1)
            End If
        End Get
    End Property

    Public Enum myBoundingOrientation
        SldRefCoordSys = 1
        PartCoordSys = 2
        AssemCoordSys = 3
        Matrix = 4
    End Enum

    Public Enum myBoundaryShapeType
        Box = 1
        Cylinder = 2
    End Enum

    Public Enum myDimensionStepInterpretationType
        Symetric = 1
        AddOnEachSide = 2
    End Enum
End Class
