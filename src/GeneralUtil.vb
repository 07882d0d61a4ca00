''' <summary>
''' Shared helpers for number-to-text formatting, inverse trigonometry built from Math.Atan,
''' rounding to a step size, rotating a point about an axis through the origin, and splitting a
''' packed colour value into red, green and blue. The methods are independent: none keeps state, and
''' only ToStr reads outside settings.
''' </summary>
Public Class GeneralUtil

#Region "String Handling"
    ''' <summary>
    ''' Formats with the current culture, then turns both comma and period into the configured
    ''' decimal character, whichever the culture produced; 3.14159 becomes 3.142 with that character
    ''' in place of the point. With the default pattern, zero formats as an empty string.
    ''' </summary>
    Public Shared Function ToStr(ByVal NumberIn As Double, Optional ByVal FormatString As String = "#.###") As String
        Return String.Format("{0:" & FormatString & "}", NumberIn).Replace(",", DataContainer._AppSettings.DecimalPointChar).Replace(".", DataContainer._AppSettings.DecimalPointChar)
    End Function
#End Region

#Region "Math"

    Public Shared Function Arccos(ByVal X As Double) As Double
        ' 4*Atan(1) is pi and 2*Atan(1) is pi/2; the endpoints are returned directly because the
        ' general formula divides by Sqrt(1 - X^2), which is zero there.
        If X = -1 Then
            Arccos = 4 * Math.Atan(1)
        ElseIf X = 1 Then
            Arccos = 0
        Else
            ' Uses arccos(X) = pi/2 - arctan(X / Sqrt(1 - X^2)); X = 0 gives pi/2 and X = 0.5
            ' gives about 1.047 (pi/3).
            Arccos = Math.Atan(-X / Math.Sqrt(-X * X + 1)) + 2 * Math.Atan(1)
        End If
    End Function

    Public Shared Function Arcsin(ByVal X As Double) As Double
        ' Uses arcsin(X) = arctan(X / Sqrt(1 - X^2)) in radians; X = 0.5 gives atan(0.577), about
        ' 0.524 (pi/6).
        Arcsin = Math.Atan(X / Math.Sqrt(-X * X + 1))
    End Function

    ''' <summary>
    ''' Rounds to a multiple of CeilingIn, up by default or down when RoundUpIn is False; 12 with
    ''' step 5 gives 15 up and 10 down.
    ''' </summary>
    Public Shared Function RoundToValue(ByVal ValueToRoundIn As Double, ByVal CeilingIn As Double, Optional ByVal RoundUpIn As Boolean = True) As Double
        Dim Temp, TempFraction As Double
        Dim IntegralPart As Integer

        Const RATIO As Double = 1
        ' CInt(True) is -1 in VB, so the offset is +0.5 rounding up and -0.5 rounding down: 12/5
        ' becomes 2.9 or 1.9.
        Temp = ValueToRoundIn / CeilingIn + (-0.5 + -CInt(RoundUpIn))
        IntegralPart = Fix(Temp)
        ' Fix cuts toward zero and CInt rounds the leftover with banker's rounding, so 0.5 gives
        ' 0: 2.9 becomes 2 plus 1, three steps, while 10 rounding up gives 2.5, which stays two
        ' steps.
        TempFraction = CInt((Temp - IntegralPart) * RATIO)
        Temp = IntegralPart + TempFraction / RATIO

        Temp = Temp * CeilingIn

        'clean rounding error
        If Math.Round(Temp - CeilingIn, 5) = Math.Round(ValueToRoundIn, 5) Then
            ' Compared at five decimals to absorb floating error; a result exactly one step above
            ' the input is replaced by the input itself.
            Temp = ValueToRoundIn
        ElseIf Math.Round(Temp + CeilingIn, 5) = Math.Round(ValueToRoundIn, 5) Then
            ' Rounding down an exact multiple lands one step low (10 to step 5 gives 1.5, then 1
            ' and 5), so the value itself is kept.
            Temp = ValueToRoundIn
        End If

        Return Temp
    End Function

#End Region

    '**************************************************
    Public Shared Sub Rotate_point_around_vector(ByVal N_RotAngle As Double,
                                                 ByVal N_Xvector As Double, ByVal N_Yvector As Double, ByVal N_Zvector As Double,
                                                 ByVal N_Xpoint_ent As Double, ByVal N_Ypoint_ent As Double, ByVal N_Zpoint_ent As Double,
                                                 ByRef N_Xrotated As Double, ByRef N_Yrotated As Double, ByRef N_Zrotated As Double)

        ' Only indices 1 to 3 are used. The first index is the column: entry (j, i) holds row i,
        ' column j of the axis-angle rotation matrix.
        Dim N_Trans_Matrix(3, 3) As Double

        'This function makes a transformation matrix 
        N_Trans_Matrix(1, 1) = Math.Cos(N_RotAngle) + N_Xvector * N_Xvector * (1 - Math.Cos(N_RotAngle))
        ' The angle is in radians, and the matrix is a pure rotation only when the axis components
        ' form a unit vector.
        N_Trans_Matrix(2, 1) = N_Xvector * N_Yvector * (1 - Math.Cos(N_RotAngle)) - N_Zvector * Math.Sin(N_RotAngle)
        N_Trans_Matrix(3, 1) = N_Xvector * N_Zvector * (1 - Math.Cos(N_RotAngle)) + N_Yvector * Math.Sin(N_RotAngle)

        N_Trans_Matrix(1, 2) = N_Xvector * N_Yvector * (1 - Math.Cos(N_RotAngle)) + N_Zvector * Math.Sin(N_RotAngle)
        N_Trans_Matrix(2, 2) = Math.Cos(N_RotAngle) + N_Yvector * N_Yvector * (1 - Math.Cos(N_RotAngle))
        N_Trans_Matrix(3, 2) = N_Yvector * N_Zvector * (1 - Math.Cos(N_RotAngle)) - N_Xvector * Math.Sin(N_RotAngle)

        N_Trans_Matrix(1, 3) = N_Xvector * N_Zvector * (1 - Math.Cos(N_RotAngle)) - N_Yvector * Math.Sin(N_RotAngle)
        N_Trans_Matrix(2, 3) = N_Yvector * N_Zvector * (1 - Math.Cos(N_RotAngle)) + N_Xvector * Math.Sin(N_RotAngle)
        N_Trans_Matrix(3, 3) = Math.Cos(N_RotAngle) + N_Zvector * N_Zvector * (1 - Math.Cos(N_RotAngle))

        'This is the rotated point around the angle and vechtor omitted by the selected point
        N_Xrotated = N_Xpoint_ent * N_Trans_Matrix(1, 1) + N_Ypoint_ent * N_Trans_Matrix(2, 1) + N_Zpoint_ent * N_Trans_Matrix(3, 1)
        ' Each output coordinate is the point dotted with one matrix row; point (1, 0, 0) turned
        ' by pi/2 about axis (0, 0, 1) gives (0, 1, 0).
        N_Yrotated = N_Xpoint_ent * N_Trans_Matrix(1, 2) + N_Ypoint_ent * N_Trans_Matrix(2, 2) + N_Zpoint_ent * N_Trans_Matrix(3, 2)
        N_Zrotated = N_Xpoint_ent * N_Trans_Matrix(1, 3) + N_Ypoint_ent * N_Trans_Matrix(2, 3) + N_Zpoint_ent * N_Trans_Matrix(3, 3)

    End Sub

    ''' <summary>
    ''' Reads the colour as R + 256*G + 65536*B, so this is the low byte; 65280 gives 0.
    ''' </summary>
    Public Shared Function GetRValue(ByVal MyColour As Long) As Long
        Return MyColour Mod 256
    End Function

    ''' <summary>
    ''' Integer division drops the red byte: 65280 \ 256 is 255, so green is 255.
    ''' </summary>
    Public Shared Function GetGValue(ByVal MyColour As Long) As Long
        Return (MyColour \ 256) Mod 256
    End Function

    ''' <summary>
    ''' Drops the two low bytes; 65280 \ 65536 is 0, so blue is 0.
    ''' </summary>
    Public Shared Function GetBValue(ByVal MyColour As Long) As Long
        Return (MyColour \ 65536) Mod 256
    End Function
End Class
