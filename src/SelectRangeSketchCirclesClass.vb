' Selects full sketch circles whose diameter lies between two values, across every sketch feature
' passed in. Each feature is cast to its sketch and its segments are scanned. Arcs that are whole
' circles and pass the range test are added to the current selection, and the active view is then
' redrawn.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swcommands
Public Class SelectRangeSketchCirclesClass

    Dim Part As IModelDoc2
    Dim SelMgr As ISelectionMgr
    Dim swModeler As Modeler
    Dim swSelData As ISelectData

    Sub New()
    End Sub
    Public Sub SelectRangeSketchCircles(ByVal swApp As SolidWorks.Interop.sldworks.SldWorks, ByRef TargetSketchFeatures() As IFeature, ByRef FromValue As Double, ByRef ToValue As Double)

        Part = swApp.ActiveDoc
        SelMgr = Part.SelectionManager
        swModeler = swApp.GetModeler
        swSelData = SelMgr.CreateSelectData

        Dim vSketchSegments As Object
        Dim swSketchSegment As SketchSegment
        Dim swSketchArc As SketchArc
        Dim ModelView As IModelView
        ModelView = Part.ActiveView

        Dim i As Integer
        Dim j As Integer

        ' Every entry must be a sketch feature, since DirectCast to ISketch fails for any other
        ' feature type.
        For i = 0 To UBound(TargetSketchFeatures)
            vSketchSegments = DirectCast(TargetSketchFeatures(i).GetSpecificFeature2, ISketch).GetSketchSegments

            If Not vSketchSegments Is Nothing Then
                For Each vSketchSegment In vSketchSegments
                    swSketchSegment = CType(vSketchSegment, SketchSegment)
                    If swSketchSegment.GetType = swSketchSegments_e.swSketchARC Then
                        swSketchArc = CType(swSketchSegment, SketchArc)
                        If swSketchArc.IsCircle = 1 Then
                            ' The diameter is twice the radius, rounded to 6 places like both
                            ' limits, and the limits may come in either order. For example, From
                            ' 0.010, To 0.005 and a radius of 0.004 give a diameter of 0.008,
                            ' which passes the second clause.
                            If (Math.Round(2 * swSketchArc.GetRadius, 6) >= Math.Round(FromValue, 6) And Math.Round(2 * swSketchArc.GetRadius, 6) <= Math.Round(ToValue, 6)) Or (Math.Round(2 * swSketchArc.GetRadius, 6) <= Math.Round(FromValue, 6) And Math.Round(2 * swSketchArc.GetRadius, 6) >= Math.Round(ToValue, 6)) Then
                                ' True appends, so earlier picks stay selected.
                                swSketchSegment.Select4(True, swSelData)
                            End If
                        End If
                    End If
                Next vSketchSegment
            End If

        Next

        If Not ModelView Is Nothing Then
            ModelView.GraphicsRedraw(Nothing)
        End If

    End Sub

End Class
