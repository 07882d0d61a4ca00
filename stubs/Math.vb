' Stand-in for SolidWorks: transform maths. A transform's ArrayData is 16 doubles: a 3x3 rotation
' (rows are the images of the x, y and z axes), the translation, the scale and three unused entries.
' Points are row vectors: p' = (p * R) * scale + t, and A.Multiply(B) applies A first, then B.
Namespace SolidWorks.Interop.sldworks

    Partial Public Class IMathUtility
        Public Function CreateTransform(ArrayDataIn As Object) As MathTransform
            Return New MathTransform(ToDoubles(ArrayDataIn))
        End Function

        Public Function CreatePoint(ArrayDataIn As Object) As MathPoint
            Return New MathPoint With {.Data = ToDoubles(ArrayDataIn)}
        End Function

        Public Function CreateVector(ArrayDataIn As Object) As MathVector
            Return New MathVector With {.Data = ToDoubles(ArrayDataIn)}
        End Function

        Public Function ComposeTransform(XAxis As MathVector, YAxis As MathVector, ZAxis As MathVector, Translation As MathVector, Scale As Double) As MathTransform
            Dim X = XAxis.Data, Y = YAxis.Data, Z = ZAxis.Data, T = Translation.Data
            Return New MathTransform(New Double() {X(0), X(1), X(2), Y(0), Y(1), Y(2), Z(0), Z(1), Z(2), T(0), T(1), T(2), Scale, 0, 0, 0})
        End Function

        Friend Shared Function ToDoubles(Data As Object) As Double()
            Dim Values As New List(Of Double)
            For Each V As Object In CType(Data, IEnumerable)
                Values.Add(CDbl(V))
            Next
            Return Values.ToArray()
        End Function
    End Class

    Partial Public Class IMathTransform
        Public Data As Double()

        Public Sub New()
            Me.New(New Double() {1, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0})
        End Sub

        Public Sub New(DataIn As Double())
            Data = CType(DataIn.Clone(), Double())
            If Data.Length < 16 Then ReDim Preserve Data(15)
        End Sub

        Public Property ArrayData As Object
            Get
                Return Data.Clone()
            End Get
            Set(value As Object)
                Data = IMathUtility.ToDoubles(value)
            End Set
        End Property

        ''' <summary>Applies this transform to a point (Translate) or a direction (not translated).</summary>
        Friend Function Apply(P As Double(), Translate As Boolean) As Double()
            Dim R(2) As Double
            For j As Integer = 0 To 2
                R(j) = (P(0) * Data(j) + P(1) * Data(3 + j) + P(2) * Data(6 + j)) * Data(12)
                If Translate Then R(j) += Data(9 + j)
            Next
            Return R
        End Function

        ''' <summary>This transform followed by Other.</summary>
        Public Function Multiply(Other As MathTransform) As MathTransform
            Dim D(15) As Double
            For i As Integer = 0 To 2
                Dim Row As Double() = Other.Apply(New Double() {Data(3 * i), Data(3 * i + 1), Data(3 * i + 2)}, False)
                For j As Integer = 0 To 2
                    D(3 * i + j) = Row(j) / Other.Data(12)
                Next
            Next
            Dim T As Double() = Other.Apply(New Double() {Data(9), Data(10), Data(11)}, True)
            D(9) = T(0) : D(10) = T(1) : D(11) = T(2)
            D(12) = Data(12) * Other.Data(12)
            Return New MathTransform(D)
        End Function

        Public Function Inverse() As MathTransform
            ' The rotation is orthonormal, so its inverse is its transpose.
            Dim D(15) As Double
            For i As Integer = 0 To 2
                For j As Integer = 0 To 2
                    D(3 * i + j) = Data(3 * j + i)
                Next
            Next
            D(12) = 1 / Data(12)
            Dim Inv As New MathTransform(D)
            Dim T As Double() = Inv.Apply(New Double() {-Data(9), -Data(10), -Data(11)}, False)
            Inv.Data(9) = T(0) : Inv.Data(10) = T(1) : Inv.Data(11) = T(2)
            Return Inv
        End Function
    End Class

    Partial Public Class MathTransform
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(DataIn As Double())
            MyBase.New(DataIn)
        End Sub
    End Class

    Partial Public Class IMathPoint
        Public Data As Double() = {0, 0, 0}

        Public Property ArrayData As Object
            Get
                Return Data.Clone()
            End Get
            Set(value As Object)
                Data = IMathUtility.ToDoubles(value)
            End Set
        End Property

        Public Function MultiplyTransform(Transform As MathTransform) As MathPoint
            Return New MathPoint With {.Data = Transform.Apply(Data, True)}
        End Function

        Public Function ConvertToVector() As MathVector
            Return New MathVector With {.Data = CType(Data.Clone(), Double())}
        End Function
    End Class

    Partial Public Class IMathVector
        Public Data As Double() = {0, 0, 0}

        Public Property ArrayData As Object
            Get
                Return Data.Clone()
            End Get
            Set(value As Object)
                Data = IMathUtility.ToDoubles(value)
            End Set
        End Property

        Public Function MultiplyTransform(Transform As MathTransform) As MathVector
            Return New MathVector With {.Data = Transform.Apply(Data, False)}
        End Function

        Public Function Normalise() As MathVector
            Dim L As Double = Math.Sqrt(Data(0) ^ 2 + Data(1) ^ 2 + Data(2) ^ 2)
            Return New MathVector With {.Data = New Double() {Data(0) / L, Data(1) / L, Data(2) / L}}
        End Function
    End Class

End Namespace
