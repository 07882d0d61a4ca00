' Selects the circular edges of the given faces whose diameter lies between two bounds.
' SelectRangeCircularEdges clears the selection, creates the shared select data and calls
' EdgesSelection for each non-null face. EdgesSelection adds each qualifying edge to the
' selection, so it relies on swSelData having been set first.
Imports SolidWorks.Interop.swpublished
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.sldworks

Public Class SelectRangeCircularEdgesClass

    Dim Part As IModelDoc2
    Dim SelMgr As ISelectionMgr
    Dim swModeler As Modeler
    Dim swSelData As ISelectData

    Public Sub SelectRangeCircularEdges(ByVal swApp As SldWorks, ByRef TargetFaces() As IFace2, ByRef FromValue As Double, ByRef ToValue As Double)

        Dim Index As Integer
        Dim swModelView As IModelView
        Part = swApp.ActiveDoc
        SelMgr = Part.SelectionManager
        swSelData = SelMgr.CreateSelectData
        swModelView = Part.ActiveView
        Part.ClearSelection2(True)

        For Index = 0 To UBound(TargetFaces)

            If TargetFaces(Index) IsNot Nothing Then

                EdgesSelection(swApp, Part, TargetFaces(Index), FromValue, ToValue)

            End If
        Next
    End Sub
    Public Sub EdgesSelection(ByVal swApp As SldWorks, ByRef Part As IModelDoc2, ByRef TargetFace As IFace2, ByRef FromValue As Double, ByRef ToValue As Double)

        Dim EdgeCount As Integer
        EdgeCount = TargetFace.GetEdgeCount

        Dim vEdgesArray As Object
        vEdgesArray = TargetFace.GetEdges
        Dim swCurve As ICurve
        Dim swEdge As IEdge
        Dim CircleParamsWithArray As Object
        If vEdgesArray Is Nothing Then
            Exit Sub
        End If
        For J As Integer = 0 To EdgeCount - 1

            swEdge = vEdgesArray(J)
            swCurve = swEdge.GetCurve
            If swCurve IsNot Nothing Then
                If swCurve.IsCircle = True Then

                    CircleParamsWithArray = swCurve.CircleParams

                    ' The diameter is twice the radius at index 6 of CircleParams. Both clauses
                    ' accept the bounds in either order, compared after rounding to six decimals;
                    ' for example, From 0.01, To 0.005 and radius 0.004 give 0.008, which passes
                    ' the second clause.
                    If (Math.Round(FromValue, 6) <= Math.Round(2 * CircleParamsWithArray(6), 6) _
                       And Math.Round(2 * CircleParamsWithArray(6), 6) <= Math.Round(ToValue, 6)) Or _
                       (Math.Round(ToValue, 6) <= Math.Round(2 * CircleParamsWithArray(6), 6) _
                       And Math.Round(2 * CircleParamsWithArray(6), 6) <= Math.Round(FromValue, 6)) Then
                        ' True adds the edge to the existing selection instead of replacing it.
                        swEdge.Select4(True, swSelData)
                    End If
                End If
            End If 'If swCurve Then
        Next

    End Sub

End Class
