' Takes a circle already selected in a sketch and adds to the selection every full circle of the
' same radius in that same sketch. The current selection is scanned for sketch segments that are
' circles. That circle's sketch is then searched and the matches are selected, or a message is
' shown when no circle was preselected.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished
Imports SolidWorks.Interop.swcommands
Public Class SelectSimilarCirclesClass

    Dim Part As IModelDoc2
    Dim SelMgr As ISelectionMgr
    Dim swModeler As Modeler
    Dim swSelData As ISelectData

    Sub New()
    End Sub
    Public Sub SelectSimilarCircles(ByVal swApp As SolidWorks.Interop.sldworks.SldWorks)

        Dim SelCount As Integer
        Dim i As Integer
        Dim vSelectedObjects As Object
        Dim SelType As Long
        Dim SketchSegment As SketchSegment
        Dim SketchArc As SketchArc
        Dim SketchArcPreselected As SketchArc
        Dim CircleRadiusPreselected As Double

        Dim vSketchEntities As Object
        Dim swSketchSegment As SketchSegment
        Dim swSketchArc As SketchArc
        Dim ModelView As IModelView
        Dim sStr As mySelectSimilarCircles_String
        sStr = DataContainer._LangStr.SelectSimilarCircles_utility
        Part = swApp.ActiveDoc
        SelMgr = Part.SelectionManager
        swModeler = swApp.GetModeler
        swSelData = SelMgr.CreateSelectData

        ' 1. We look for an already selected circle - which is the criteria for the sketch plane
        SelCount = SelMgr.GetSelectedObjectCount2(-1)
        If SelCount > 0 Then
            ' Selection indices run from 1 up to the count, and -1 matches any mark.
            For i = 1 To SelCount
                'Find all the selected faces or edges (except 3D sketches) and iterate over the existing array
                vSelectedObjects = SelMgr.GetSelectedObject6(i, -1)
                SelType = SelMgr.GetSelectedObjectType3(i, -1)

                Select Case SelType

                    Case swSelectType_e.swSelSKETCHSEGS, swSelectType_e.swSelEXTSKETCHSEGS
                        SketchSegment = CType(vSelectedObjects, SketchSegment)
                        If SketchSegment.GetType = swSketchSegments_e.swSketchARC Then
                            SketchArc = CType(SketchSegment, SketchArc)
                            If SketchArc.IsCircle = 1 Then
                                ' Each qualifying circle overwrites the previous one, so when
                                ' several circles are selected, the last in selection order sets
                                ' the radius.
                                SketchArcPreselected = SketchArc
                            End If
                        End If

                End Select
            Next
        End If

        If Not SketchArcPreselected Is Nothing Then
            swSketchSegment = CType(SketchArcPreselected, SketchSegment)
            CircleRadiusPreselected = SketchArcPreselected.GetRadius
            ' Only the reference circle's own sketch is searched, so same-sized circles in other
            ' sketches are left alone.
            vSketchEntities = swSketchSegment.GetSketch.GetSketchSegments
            If Not vSketchEntities Is Nothing Then
                For Each vSketchEntity In vSketchEntities
                    swSketchSegment = CType(vSketchEntity, SketchSegment)
                    If swSketchSegment.GetType = swSketchSegments_e.swSketchARC Then
                        swSketchArc = CType(swSketchSegment, SketchArc)
                        ' Radii are compared after rounding to 6 places, so 0.0050000004 and 0.005
                        ' both become 0.005 and match. The reference circle matches itself as
                        ' well.
                        If swSketchArc.IsCircle = 1 And Math.Round(swSketchArc.GetRadius, 6) = Math.Round(CircleRadiusPreselected, 6) Then
                            ' True appends, so the existing selection is kept.
                            swSketchSegment.Select4(True, swSelData)
                        End If
                    End If
                Next vSketchEntity
            End If
        Else
            ' Also reached when nothing is selected at all, or when the selection holds no full
            ' circle.
            MsgBox(sStr.MsgBox_NoSketchCirclePreselected.ts, MsgBoxStyle.Information, My.Application.Info.ProductName)
        End If


    End Sub

End Class
