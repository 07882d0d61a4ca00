' Builds an involute of a circle as an equation-driven spline in the active document's sketch. It
' turns the diameter, start angle, revolution count and direction into the text expressions that
' SketchManager.CreateEquationSpline2 takes, with t as the parameter in radians.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Public Class InvoluteCurveClass

   Private iSwApp As SldWorks
   Private userAddin As SwAddin

   Private Part As IModelDoc2
   Dim swSketchManager As SketchManager

   Sub CreateInvolute(ByRef sw As SldWorks, ByRef addin As SwAddin, ByVal Diameter As Double, ByVal StartAngle As Double, ByVal RevolutionsNumber As Double, ByVal CWStatus As Boolean)

      Dim sParameterX As String
      Dim sParameterY As String
      Dim sStartAngleString As String
      Dim sEndAngleString As String

      iSwApp = sw
      userAddin = addin

      Part = iSwApp.ActiveDoc
      Part = iSwApp.ActiveDoc
      swSketchManager = Part.SketchManager
      ' The coefficient is the radius times 1000, written with a decimal point whatever the
      ' culture. For example, Diameter 0.01 gives "5*(cos(t)+t*sin(t))".
      sParameterX = (1000 * Diameter / 2).ToString(Globalization.CultureInfo.InvariantCulture) & "*(cos(t)+t*sin(t))"
      sParameterY = (1000 * Diameter / 2).ToString(Globalization.CultureInfo.InvariantCulture) & "*(sin(t)-t*cos(t))"
      ' Clockwise negates the Y coefficient, which mirrors the curve about the X axis.
      If CWStatus = False Then
         sParameterY = (1000 * Diameter / 2).ToString(Globalization.CultureInfo.InvariantCulture) & "*(sin(t)-t*cos(t))"
      Else
         sParameterY = (-1000 * Diameter / 2).ToString(Globalization.CultureInfo.InvariantCulture) & "*(sin(t)-t*cos(t))"
      End If

      ' The start angle is written as a multiple of pi rounded to three decimals, so π/2 gives
      ' "0.5*pi". The end adds two pi per revolution, so one revolution from π/2 gives
      ' "0.5*pi+2*pi".
      sStartAngleString = (Math.Round(StartAngle / (Math.PI), 3)).ToString(Globalization.CultureInfo.InvariantCulture) & "*pi"
      sEndAngleString = sStartAngleString & "+" & (RevolutionsNumber * 2).ToString(Globalization.CultureInfo.InvariantCulture) & "*pi"

      swSketchManager.CreateEquationSpline2(sParameterX, sParameterY, "", sStartAngleString, sEndAngleString, False, 0, 0, 0, True, True)

   End Sub

End Class
