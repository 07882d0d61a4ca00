' Holds a 3 by 3 orientation as three axis rows, X, Y and Z, each with x, y and z parts, starting
' as the identity. Values come in by capturing the inverse of a model view's orientation or by
' parsing text. They go out as text or as unit MathVectors built through the application's
' MathUtility. GetString and LoadFromString form a round trip: the text is three lines, each a
' label followed by three numbers with a dot as decimal mark.
Imports System.Text
Imports SolidWorks.Interop.sldworks

Public Class myViewMatrix
    Public Sub New()
        ' Only the diagonal is set; the other six parts keep their default 0, giving the identity
        ' matrix.
        X_x = 1
        Y_y = 1
        Z_z = 1
    End Sub

    Public ReadOnly Property GetString As String
        Get
            Dim str As New StringBuilder
            ' Each number is right-aligned in 8 characters with four decimals, so the identity's
            ' first line reads vX:   1.0000   0.0000   0.0000.
            str.AppendLine(String.Format("vX: {0,8:0.0000} {1,8:0.0000} {2,8:0.0000}", X_x, X_y, X_z))
            str.AppendLine(String.Format("vY: {0,8:0.0000} {1,8:0.0000} {2,8:0.0000}", Y_x, Y_y, Y_z))
            str.AppendLine(String.Format("vZ: {0,8:0.0000} {1,8:0.0000} {2,8:0.0000}", Z_x, Z_y, Z_z))
            ' String.Format follows the current culture, so a comma decimal mark is turned into a
            ' dot to give the same text on every locale; the format adds no other commas.
            Return Replace(str.ToString, ",", ".")
        End Get
    End Property

    Public WriteOnly Property SetString As String
        Set(value As String)
            LoadFromString(value)
        End Set
    End Property

    Public Sub LoadFromString(ByVal TextIn As String)
        ' Two passes of turning double spaces into single ones shrink any run of up to four spaces
        ' to one, which covers the padding GetString adds. Line breaks then become spaces, so the
        ' three rows read as one sequence.
        TextIn = TextIn.Replace("  ", " ")
        TextIn = TextIn.Replace("  ", " ")
        TextIn = TextIn.Replace(vbCrLf, " ").Replace(vbLf, " ")

        ' At most 12 pieces. Pieces 0, 4 and 8 are the row labels and are skipped, while 1 to 3, 5
        ' to 7 and 9 to 11 are the numbers; anything after the last number stays inside piece 11.
        Dim ItemOut() As String = Split(TextIn, " ", 12)

        ' Val reads the leading number with a dot as decimal mark and ignores what follows, so
        ' commas become dots first; a piece with no number gives 0.
        X_x = Val(Replace(ItemOut(1), ",", "."))
        X_y = Val(Replace(ItemOut(2), ",", "."))
        X_z = Val(Replace(ItemOut(3), ",", "."))

        Y_x = Val(Replace(ItemOut(5), ",", "."))
        Y_y = Val(Replace(ItemOut(6), ",", "."))
        Y_z = Val(Replace(ItemOut(7), ",", "."))

        Z_x = Val(Replace(ItemOut(9), ",", "."))
        Z_y = Val(Replace(ItemOut(10), ",", "."))
        Z_z = Val(Replace(ItemOut(11), ",", "."))
    End Sub

    ''' <summary>
    ''' Inverts the active view's Orientation3 transform and copies the first nine ArrayData
    ''' entries, its rotation part, row by row into X, Y and Z.
    ''' </summary>
    Public Sub CaptureFromCurrentView(ByRef swModelIn As SolidWorks.Interop.sldworks.ModelDoc2)
        'Get Matrix
        Dim Matrix = DirectCast(DirectCast(swModelIn.ActiveView, SolidWorks.Interop.sldworks.ModelView).Orientation3.Inverse, SolidWorks.Interop.sldworks.MathTransform)

        X_x = Matrix.ArrayData(0)
        X_y = Matrix.ArrayData(1)
        X_z = Matrix.ArrayData(2)
        Y_x = Matrix.ArrayData(3)
        Y_y = Matrix.ArrayData(4)
        Y_z = Matrix.ArrayData(5)
        Z_x = Matrix.ArrayData(6)
        Z_y = Matrix.ArrayData(7)
        Z_z = Matrix.ArrayData(8)
    End Sub

    ''' <summary>
    ''' Builds a vector from the three parts through the application's MathUtility and returns it
    ''' normalised to unit length, so a stored row of (0, 2, 0) gives (0, 1, 0).
    ''' </summary>
    Private Function GetMathVector(ByVal Xpart As Double, Ypart As Double, Zpart As Double, ByVal swAppIn As SolidWorks.Interop.sldworks.SldWorks) As SolidWorks.Interop.sldworks.MathVector
        Dim ItemOut As New List(Of Double) From {Xpart, Ypart, Zpart}
        Return DirectCast(DirectCast(swAppIn.GetMathUtility, SolidWorks.Interop.sldworks.MathUtility).CreateVector(ItemOut.ToArray), SolidWorks.Interop.sldworks.MathVector).Normalise
    End Function
    ''' <summary>
    ''' Default indexed property: matrix(swApp) yields the unit X row, and Y_MathVec and Z_MathVec
    ''' do the same for the other rows.
    ''' </summary>
    Default Public ReadOnly Property X_MathVec(ByVal swAppIn As SolidWorks.Interop.sldworks.SldWorks) As SolidWorks.Interop.sldworks.MathVector
        Get
            Return GetMathVector(X_x, X_y, X_z, swAppIn)
        End Get
    End Property
    Public ReadOnly Property Y_MathVec(ByVal swAppIn As SolidWorks.Interop.sldworks.SldWorks) As SolidWorks.Interop.sldworks.MathVector
        Get
            Return GetMathVector(Y_x, Y_y, Y_z, swAppIn)
        End Get
    End Property
    Public ReadOnly Property Z_MathVec(ByVal swAppIn As SolidWorks.Interop.sldworks.SldWorks) As SolidWorks.Interop.sldworks.MathVector
        Get
            Return GetMathVector(Z_x, Z_y, Z_z, swAppIn)
        End Get
    End Property

    ''' <summary>
    ''' The nine parts are plain stored values; nothing here keeps the rows orthogonal or of unit
    ''' length.
    ''' </summary>
    Public Property X_x As Double
        Get
            Return private_Xx
        End Get
        Set(value As Double)
            private_Xx = value
        End Set
    End Property
    Public Property X_y As Double
        Get
            Return private_Xy
        End Get
        Set(value As Double)
            private_Xy = value
        End Set
    End Property
    Public Property X_z As Double
        Get
            Return private_Xz
        End Get
        Set(value As Double)
            private_Xz = value
        End Set
    End Property

    Public Property Y_x As Double
        Get
            Return private_Yx
        End Get
        Set(value As Double)
            private_Yx = value
        End Set
    End Property
    Public Property Y_y As Double
        Get
            Return private_Yy
        End Get
        Set(value As Double)
            private_Yy = value
        End Set
    End Property
    Public Property Y_z As Double
        Get
            Return private_Yz
        End Get
        Set(value As Double)
            private_Yz = value
        End Set
    End Property

    Public Property Z_x As Double
        Get
            Return private_Zx
        End Get
        Set(value As Double)
            private_Zx = value
        End Set
    End Property
    Public Property Z_y As Double
        Get
            Return private_Zy
        End Get
        Set(value As Double)
            private_Zy = value
        End Set
    End Property
    Public Property Z_z As Double
        Get
            Return private_Zz
        End Get
        Set(value As Double)
            private_Zz = value
        End Set
    End Property


    Private private_Xx As Double, private_Xy As Double, private_Xz As Double
    Private private_Yx As Double, private_Yy As Double, private_Yz As Double
    Private private_Zx As Double, private_Zy As Double, private_Zz As Double
End Class
