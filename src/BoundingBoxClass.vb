' Draws a box of twelve 3D-sketch lines around each solid body in the active part, or around each
' body of each component in the active assembly. BoundingBoxXY aligns the boxes with the
' document's own axes, and BoundingBoxCoordSys aligns them with a chosen coordinate-system
' feature. Both gather the bodies and pass them to CreateBoxForBodies. That routine asks each body
' for its extreme points along the frame's six directions, carries those points through the
' component and coordinate-system transforms with GeometryToolkit, builds eight corners, maps them
' back and sketches them. Part is shared state, and an entry point must set it before
' CreateBoxForBodies runs, because the sketch manager is read from it.
Imports System
Imports System.Linq
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports System.Runtime.InteropServices


Public Class BoundingBoxClass

    Private swApp As SldWorks
    ''' <summary>
    ''' Set by both entry points from the active document; CreateBoxForBodies draws into this
    ''' document's sketch manager.
    ''' </summary>
    Private Part As IModelDoc2
    Private SelMgr As ISelectionMgr
    Private swDocExt As ModelDocExtension

    ''' <summary>
    ''' One toolkit instance serves every point conversion in this class.
    ''' </summary>
    Dim GeomToolKit As New GeometryToolkit


    Dim boolstatus As Boolean


    ''' <summary>
    ''' For a part, the bodies are boxed in document coordinates. For an assembly, each component's
    ''' bodies are boxed with that component's transform, so the extremes are found in component
    ''' space and then brought into assembly space.
    ''' </summary>
    Public Sub BoundingBoxXY(iswApp As SldWorks)


        Dim vComponents As Object
        Dim AllBodies As Object = Nothing

        Part = iswApp.ActiveDoc
        Dim swSkMgr As SketchManager = Part.SketchManager


        If Part.GetType = swDocumentTypes_e.swDocPART Then

            ' Part bodies are already in document space, so no component transform is passed.
            AllBodies = Part.GetBodies2(swBodyType_e.swAllBodies, True)

            CreateBoxForBodies(iswApp, AllBodies, Nothing, Nothing)



        ElseIf Part.GetType = swDocumentTypes_e.swDocASSEMBLY Then

            Dim AssemblyDoc As IAssemblyDoc
            AssemblyDoc = Part
            ' With False, GetComponents returns components at every level of the assembly, not
            ' only the top level.
            vComponents = AssemblyDoc.GetComponents(False)

            For Each vComponent In vComponents
                Dim Component As Component2 = vComponent
                ' Transform2 maps the component's own coordinates into the assembly's coordinates.
                Dim myTransform As MathTransform = Component.Transform2

                AllBodies = Component.GetBodies2(swBodyType_e.swAllBodies)

                CreateBoxForBodies(iswApp, AllBodies, Nothing, myTransform)

            Next

        End If

    End Sub

    ''' <summary>
    ''' Gathers bodies the same way as BoundingBoxXY, but aligns every box with
    ''' SelectedCoordSysFeat; when that feature is Nothing, the method draws nothing.
    ''' </summary>
    Public Sub BoundingBoxCoordSys(iswApp As SldWorks, ByRef SelectedCoordSysFeat As IFeature)

        Dim vComponents As Object
        Dim AllBodies As Object = Nothing
        Dim CoordSysTransform As MathTransform
        Dim ComponentTransform As MathTransform

        Part = iswApp.ActiveDoc
        SelMgr = Part.SelectionManager
        swDocExt = Part.Extension

        If Not SelectedCoordSysFeat Is Nothing Then
            ' The Transform from the feature definition gives the coordinate system's placement,
            ' and CreateBoxForBodies reads its rotation entries as the frame axes.
            Dim myFeatureData As CoordinateSystemFeatureData = SelectedCoordSysFeat.GetDefinition
            CoordSysTransform = myFeatureData.Transform

            If Part.GetType() = swDocumentTypes_e.swDocPART Then

                AllBodies = Part.GetBodies2(swBodyType_e.swAllBodies, True)

                CreateBoxForBodies(iswApp, AllBodies, CoordSysTransform, Nothing)

            ElseIf Part.GetType() = swDocumentTypes_e.swDocASSEMBLY Then

                Dim AssemblyDoc As IAssemblyDoc
                AssemblyDoc = Part
                vComponents = AssemblyDoc.GetComponents(False)

                For Each vComponent In vComponents
                    Dim Component As Component2 = vComponent
                    ComponentTransform = Component.Transform2

                    AllBodies = Component.GetBodies2(swBodyType_e.swAllBodies)

                    CreateBoxForBodies(iswApp, AllBodies, CoordSysTransform, ComponentTransform)

                Next

            End If
        End If

    End Sub

    ''' <summary>
    ''' A CoordSysTransform of Nothing means world axes. A ComponentTransform of Nothing means the
    ''' body points are already in document space. If AllBodies is Nothing nothing is drawn;
    ''' otherwise each body gets its own sketch.
    ''' </summary>
    Public Sub CreateBoxForBodies(iswApp As SldWorks, ByRef AllBodies As Object, ByRef CoordSysTransform As MathTransform, ByRef ComponentTransform As MathTransform)

        Dim singleBody As IBody2
        Dim XVector(2) As Double
        Dim YVector(2) As Double
        Dim ZVector(2) As Double

        Dim MaxXPoint(2) As Double
        Dim MinXPoint(2) As Double
        Dim MaxYPoint(2) As Double
        Dim MinYPoint(2) As Double
        Dim MaxZPoint(2) As Double
        Dim MinZPoint(2) As Double
        Dim MaxX, MaxY, MaxZ As Double
        Dim MinX, MinY, MinZ As Double

        Dim pt1(2) As Double
        Dim pt2(2) As Double
        Dim pt3(2) As Double
        Dim pt4(2) As Double
        Dim pt5(2) As Double
        Dim pt6(2) As Double
        Dim pt7(2) As Double
        Dim pt8(2) As Double


        Dim swSkMgr As SketchManager = Part.SketchManager




        If Not AllBodies Is Nothing Then
            ' Each element of the body array gets its own extreme-point pass and its own sketch.
            For i = 0 To UBound(AllBodies)
                singleBody = AllBodies(i)


                ' Entries 0 to 8 of a MathTransform's ArrayData hold its 3×3 rotation, and they
                ' are read here three at a time as the frame's X, Y and Z directions.
                If Not CoordSysTransform Is Nothing Then
                    XVector(0) = CoordSysTransform.ArrayData(0)
                    XVector(1) = CoordSysTransform.ArrayData(1)
                    XVector(2) = CoordSysTransform.ArrayData(2)

                    YVector(0) = CoordSysTransform.ArrayData(3)
                    YVector(1) = CoordSysTransform.ArrayData(4)
                    YVector(2) = CoordSysTransform.ArrayData(5)

                    ZVector(0) = CoordSysTransform.ArrayData(6)
                    ZVector(1) = CoordSysTransform.ArrayData(7)
                    ZVector(2) = CoordSysTransform.ArrayData(8)

                Else
                    ' Without a coordinate system the frame is the world axes, with X = (1, 0, 0),
                    ' Y = (0, 1, 0) and Z = (0, 0, 1).
                    XVector(0) = 1.0
                    XVector(1) = 0
                    XVector(2) = 0

                    YVector(0) = 0
                    YVector(1) = 1.0
                    YVector(2) = 0

                    ZVector(0) = 0
                    ZVector(1) = 0
                    ZVector(2) = 1.0

                End If

                ' The body answers in its component's space, so each direction is turned into it.
                If Not ComponentTransform Is Nothing Then
                    ' The inverse carries assembly directions into component space, and a vector
                    ' picks up only the rotation. For example, if a component is turned 90° about
                    ' Z, world X (1, 0, 0) becomes (0, -1, 0) in that component's space.
                    Dim ToComponent As MathTransform = ComponentTransform.Inverse
                    XVector = iswApp.GetMathUtility.CreateVector(XVector).MultiplyTransform(ToComponent).ArrayData
                    YVector = iswApp.GetMathUtility.CreateVector(YVector).MultiplyTransform(ToComponent).ArrayData
                    ZVector = iswApp.GetMathUtility.CreateVector(ZVector).MultiplyTransform(ToComponent).ArrayData
                End If

                ' GetExtremePoint returns the body point farthest along the given direction, and
                ' the negated direction gives the farthest point the other way, so the pair bounds
                ' the body along this axis.
                boolstatus = singleBody.GetExtremePoint(XVector(0), XVector(1), XVector(2), MaxXPoint(0), MaxXPoint(1), MaxXPoint(2))
                boolstatus = singleBody.GetExtremePoint(-XVector(0), -XVector(1), -XVector(2), MinXPoint(0), MinXPoint(1), MinXPoint(2))

                'Convert from Part or assy coord to the global coord system
                If Not ComponentTransform Is Nothing Then
                    ' The extremes come back in component space, so they are moved into assembly
                    ' space before the coordinate-system step. This order is needed because
                    ' CoordSysTransform is expressed in the document's space.
                    MaxXPoint = GeomToolKit.ConvertToAssyCoordinates(iswApp, MaxXPoint, ComponentTransform)
                    MinXPoint = GeomToolKit.ConvertToAssyCoordinates(iswApp, MinXPoint, ComponentTransform)

                End If

                'then convert from the Global Coord system to the respective small Coord Sys
                If Not CoordSysTransform Is Nothing Then
                    ' After this step each point is in the chosen frame, so its X coordinate alone
                    ' measures the extent along that frame's X axis.
                    MaxXPoint = GeomToolKit.ConvertToCoordSys(iswApp, MaxXPoint, CoordSysTransform)
                    MinXPoint = GeomToolKit.ConvertToCoordSys(iswApp, MinXPoint, CoordSysTransform)

                End If
                ' Only the X coordinate of each X extreme is kept. For example, extremes (5, 2, 1)
                ' and (-3, 0, 4) give MaxX = 5 and MinX = -3, whatever their other coordinates
                ' are.
                MaxX = MaxXPoint(0)
                MinX = MinXPoint(0)


                boolstatus = singleBody.GetExtremePoint(YVector(0), YVector(1), YVector(2), MaxYPoint(0), MaxYPoint(1), MaxYPoint(2))
                boolstatus = singleBody.GetExtremePoint(-YVector(0), -YVector(1), -YVector(2), MinYPoint(0), MinYPoint(1), MinYPoint(2))

                ' Convert to Global coordinates from specific component's coordinates
                If Not ComponentTransform Is Nothing Then
                    MaxYPoint = GeomToolKit.ConvertToAssyCoordinates(iswApp, MaxYPoint, ComponentTransform)
                    MinYPoint = GeomToolKit.ConvertToAssyCoordinates(iswApp, MinYPoint, ComponentTransform)

                End If
                'Convert into Small Coord Sys
                If Not CoordSysTransform Is Nothing Then
                    MaxYPoint = GeomToolKit.ConvertToCoordSys(iswApp, MaxYPoint, CoordSysTransform)
                    MinYPoint = GeomToolKit.ConvertToCoordSys(iswApp, MinYPoint, CoordSysTransform)

                End If
                ' Likewise for Y: only the second coordinate of each Y extreme is used.
                MaxY = MaxYPoint(1)
                MinY = MinYPoint(1)


                boolstatus = singleBody.GetExtremePoint(ZVector(0), ZVector(1), ZVector(2), MaxZPoint(0), MaxZPoint(1), MaxZPoint(2))
                boolstatus = singleBody.GetExtremePoint(-ZVector(0), -ZVector(1), -ZVector(2), MinZPoint(0), MinZPoint(1), MinZPoint(2))

                'From Loc component sys into Global
                If Not ComponentTransform Is Nothing Then
                    MaxZPoint = GeomToolKit.ConvertToAssyCoordinates(iswApp, MaxZPoint, ComponentTransform)
                    MinZPoint = GeomToolKit.ConvertToAssyCoordinates(iswApp, MinZPoint, ComponentTransform)

                End If
                'then from Global to Coord - Sys
                If Not CoordSysTransform Is Nothing Then
                    MaxZPoint = GeomToolKit.ConvertToCoordSys(iswApp, MaxZPoint, CoordSysTransform)
                    MinZPoint = GeomToolKit.ConvertToCoordSys(iswApp, MinZPoint, CoordSysTransform)
                End If
                ' Likewise for Z: only the third coordinate of each Z extreme is used.
                MaxZ = MaxZPoint(2)
                MinZ = MinZPoint(2)


                ' Corners 1 to 4 go round the top face at MaxZ, and corners 5 to 8 repeat the same
                ' X/Y pattern on the bottom face at MinZ, so corner k sits directly above corner k
                ' + 4.
                pt1(0) = MinX
                pt1(1) = MinY
                pt1(2) = MaxZ


                pt2(0) = MinX
                pt2(1) = MaxY
                pt2(2) = MaxZ

                pt3(0) = MaxX
                pt3(1) = MaxY
                pt3(2) = MaxZ

                pt4(0) = MaxX
                pt4(1) = MinY
                pt4(2) = MaxZ

                pt5(0) = MinX
                pt5(1) = MinY
                pt5(2) = MinZ

                pt6(0) = MinX
                pt6(1) = MaxY
                pt6(2) = MinZ

                pt7(0) = MaxX
                pt7(1) = MaxY
                pt7(2) = MinZ

                pt8(0) = MaxX
                pt8(1) = MinY
                pt8(2) = MinZ


                ' The corners were built in the chosen frame. Converting them back to document
                ' space places the box tilted with that frame, rather than along the world axes.
                If Not CoordSysTransform Is Nothing Then
                    pt1 = GeomToolKit.ConvertFromCoordSys(iswApp, pt1, CoordSysTransform)
                    pt2 = GeomToolKit.ConvertFromCoordSys(iswApp, pt2, CoordSysTransform)
                    pt3 = GeomToolKit.ConvertFromCoordSys(iswApp, pt3, CoordSysTransform)
                    pt4 = GeomToolKit.ConvertFromCoordSys(iswApp, pt4, CoordSysTransform)
                    pt5 = GeomToolKit.ConvertFromCoordSys(iswApp, pt5, CoordSysTransform)
                    pt6 = GeomToolKit.ConvertFromCoordSys(iswApp, pt6, CoordSysTransform)
                    pt7 = GeomToolKit.ConvertFromCoordSys(iswApp, pt7, CoordSysTransform)
                    pt8 = GeomToolKit.ConvertFromCoordSys(iswApp, pt8, CoordSysTransform)

                End If

                ' Clearing the selection first keeps earlier picks out of the new sketch.
                Part.ClearSelection2(True)
                ' Insert3DSketch toggles 3D sketch mode. This call opens a fresh sketch for the
                ' current body, and the matching call after the lines closes it.
                swSkMgr.Insert3DSketch(True)

                ' These four lines close the top face, running 1→2→3→4→1.
                swSkMgr.CreateLine(pt1(0), pt1(1), pt1(2), pt2(0), pt2(1), pt2(2))
                swSkMgr.CreateLine(pt2(0), pt2(1), pt2(2), pt3(0), pt3(1), pt3(2))
                swSkMgr.CreateLine(pt3(0), pt3(1), pt3(2), pt4(0), pt4(1), pt4(2))
                swSkMgr.CreateLine(pt4(0), pt4(1), pt4(2), pt1(0), pt1(1), pt1(2))

                ' These four lines close the bottom face, running 5→6→7→8→5.
                swSkMgr.CreateLine(pt5(0), pt5(1), pt5(2), pt6(0), pt6(1), pt6(2))
                swSkMgr.CreateLine(pt6(0), pt6(1), pt6(2), pt7(0), pt7(1), pt7(2))
                swSkMgr.CreateLine(pt7(0), pt7(1), pt7(2), pt8(0), pt8(1), pt8(2))
                swSkMgr.CreateLine(pt8(0), pt8(1), pt8(2), pt5(0), pt5(1), pt5(2))


                ' These four lines are the vertical edges, each joining a top corner to the corner
                ' below it.
                swSkMgr.CreateLine(pt1(0), pt1(1), pt1(2), pt5(0), pt5(1), pt5(2))
                swSkMgr.CreateLine(pt2(0), pt2(1), pt2(2), pt6(0), pt6(1), pt6(2))
                swSkMgr.CreateLine(pt3(0), pt3(1), pt3(2), pt7(0), pt7(1), pt7(2))
                swSkMgr.CreateLine(pt4(0), pt4(1), pt4(2), pt8(0), pt8(1), pt8(2))


                ' The second toggle closes the sketch, so the next body starts a sketch of its
                ' own.
                swSkMgr.Insert3DSketch(True)
                Part.ClearSelection2(True)


            Next
        End If


    End Sub


End Class
