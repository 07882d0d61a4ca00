' Extends the current edge selection to the circular edges of the same radius that lie on the
' non-cylindrical faces next to a preselected circular edge. SelectSimilarCircularEdges scans the
' selection, reads the radius and adjacent faces of the chosen edge, and hands each qualifying
' face to EdgesSelection. EdgesSelection then appends matching edges to the selection. Both
' methods share the swSelData field, so SelectSimilarCircularEdges must run first to create it.
Option Explicit On

Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished

''' <summary>
''' Container class
''' </summary>
Public Class SelectSimilarCircularEdgesClass
    Private Part As IModelDoc2
    Private SelMgr As ISelectionMgr
    Private swModeler As Modeler
    Private swSelData As ISelectData
    Sub SelectSimilarCircularEdges(swApp As SldWorks)
        Dim iSelCount As Integer
        Dim i As Integer
        Dim mSelectedObj As Object
        Dim lSelectedObjType As Long
        Dim swEdge As IEdge
        Dim swTempEdge As IEdge
        Dim swCurve As ICurve
        Dim CircleRadius As double
        Dim RadiusDia As double
        Dim vAdjacentFaces As Object

        Dim AdjacentFaces(1) As IFace2
        Dim swSurface As ISurface

        Dim Str As mySelectSimilarCircles_String = DataContainer._LangStr.SelectSimilarCircles_utility

        ' Get part pointer
        Part = swApp.ActiveDoc()

        ' Get selection manager
        SelMgr = Part.SelectionManager

        'Add code to initialize the modeler and
        'to create a data object for passing to the API
        swModeler = swApp.GetModeler

        'Create a data object for passing to the API
        swSelData = SelMgr.CreateSelectData()

        ' Iterate through the selected entities
        iSelCount = SelMgr.GetSelectedObjectCount2(-1)
        If iSelCount > 0 Then
            ' Selection indices start at 1. The loop does not stop at the first match, so when
            ' several circular edges are selected, the last one in selection order is the one
            ' used.
            For i = 1 To iSelCount
                mSelectedObj = SelMgr.GetSelectedObject6(i, -1)
                lSelectedObjType = SelMgr.GetSelectedObjectType3(i, -1)

                If (lSelectedObjType = swSelectType_e.swSelREFEDGES Or lSelectedObjType = swSelectType_e.swSelEDGES) Then
                    swTempEdge = mSelectedObj
                    swCurve = swTempEdge.GetCurve

                    If (swCurve IsNot Nothing) Then
                        If (swCurve.IsCircle = True) Then
                            swEdge = swTempEdge
                        End If
                    End If

                End If
            Next
        End If
        If (swEdge IsNot Nothing) Then
            swCurve = swEdge.GetCurve
            ' Index 6 of the circle parameters is the radius; it comes after the three centre
            ' coordinates and the three axis components.
            CircleRadius = swCurve.CircleParams(6)
            vAdjacentFaces = swEdge.GetTwoAdjacentFaces2

            Dim Indx As Integer
            For Indx = 0 To 1
                AdjacentFaces(Indx) = vAdjacentFaces(Indx)
                If AdjacentFaces(Indx) IsNot Nothing Then
                    swSurface = AdjacentFaces(Indx).GetSurface()
                    If swSurface IsNot Nothing Then
                        ' Cylindrical faces are skipped. For a hole edge between a flat face and
                        ' the hole's wall, only the flat face is searched.
                        If swSurface.IsCylinder = False Then
                            EdgesSelection(swApp, Part, AdjacentFaces(Indx), CircleRadius)
                        End If
                    End If
                End If
            Next
        Else
            MsgBox(Str.MsgBox_NoCircleEdgePreselected.ts, vbInformation, My.Application.Info.ProductName)
        End If
    End Sub

    ''' <summary>
    ''' Walks the edges of one face and appends each circular edge whose radius matches Radius. If
    ''' GetEdges returns nothing, the face is left alone.
    ''' </summary>
    Sub EdgesSelection(ByVal swApp As SldWorks, ByRef Part As IModelDoc2, _
                       ByRef Plane As IFace2, ByRef Radius As Double)

        Dim edgeCount As Integer
        Dim mCircleEdges As Object
        Dim swcurve As ICurve
        Dim swEdge As IEdge
        Dim CompParams As Object

        edgeCount = Plane.GetEdgeCount
        mCircleEdges = Plane.GetEdges()	' get edge objects on face
        If Not mCircleEdges Is Nothing Then
            For J = 0 To edgeCount - 1
                swEdge = mCircleEdges(J)
                swcurve = swEdge.GetCurve
                If swcurve IsNot Nothing Then
                    If swcurve.IsCircle Then
                        CompParams = swcurve.CircleParams
                        ' Both radii are rounded to six decimals before comparing, so 0.0050000004
                        ' and 0.005 count as equal. The preselected edge matches itself and stays
                        ' selected because Select4 appends.
                        If Math.Round(Radius, 6) = Math.Round(CompParams(6), 6) Then
                            CObj(swEdge).Select4(True, swSelData)
                        End If
                    End If
                End If
            Next J
        End If
    End Sub

End Class
