' Builds a lofted reference surface between two picked curve sets, guided by a straight line
' between their start points. It then sketches iso-parameter curves on each loft face and keeps
' only the straight rulings that reach both section curves. A loader stores the options in fields
' and brackets the work with GeneralToolkit's performance calls. IsoLinesCreateSketches turns each
' selection into its own 3D sketch and hands off to CreateLine and CreateLoftSurface.
' DetermineFaces then runs CreateIsoLines per face, which calls AnalyzeSketch and, in midpoint
' mode, CreateMidPointsSpline. Most steps rely on Insert3DSketch(True) toggling a 3D sketch open
' and shut, after which the new sketch feature is read back as the first selected object.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished


''' <summary>
''' Holds one run's options and intermediate features in fields, so a loader must set them before
''' any other method is called.
''' </summary>
Public Class IsoLinesClass
    Private GeneralToolkit As New SWGeneralToolkit
    Private GeomToolKit As New GeometryToolkit

    ''' <summary>
    ''' Coordinate triples read by index 0 to 2 in CreateLine; they become the ends of the loft's
    ''' guide line.
    ''' </summary>
    Private FirstSectionStartPoint As Object
    Private SecondSectionStartPoint As Object
    ''' <summary>
    ''' The section sketches made from the two selections; AnalyzeSketch and AddInclinedLine test
    ''' line endpoints against them.
    ''' </summary>
    Private FirstSketch As IFeature
    Private SecondSketch As IFeature
    ''' <summary>
    ''' Midpoint coordinates gathered per iso sketch in CreateMidPointsSpline, one indexable triple
    ''' per kept line.
    ''' </summary>
    Private MidPoints() As Object
    ''' <summary>
    ''' Face array of the current loft feature, set in DetermineFaces and searched by
    ''' UnderlyingFaceForPoint.
    ''' </summary>
    Private LoftFaces As Object

    ''' <summary>
    ''' For an inclined line, the origin is the endpoint lying on SecondSketch, the moving point is
    ''' the other end, and the normal face is the loft face under the moving point.
    ''' </summary>
    Private InclinationOriginPoint As ISketchPoint
    Private InclinationMovingPoint As ISketchPoint
    Private InclinationNormalFace As IFace2

    ''' <summary>
    ''' Iso lines per face. Each parametric direction gets one curve per line, spaced evenly from 0
    ''' to 100 percent.
    ''' </summary>
    Private NumberOfLines As Integer
    ''' <summary>
    ''' Passed to Math.Tan in AddInclinedLine, so it is read as radians; zero skips inclined lines
    ''' entirely.
    ''' </summary>
    Private InclinationAngle As Double = 0
    ''' <summary>
    ''' When True, a kept straight line is deleted after its inclined copy has been drawn.
    ''' </summary>
    Private RemoveInitialLines As Boolean = True
    ''' <summary>
    ''' When True, loft bodies are hidden, and in midpoint mode so are the iso sketches.
    ''' </summary>
    Private HideRefGeomStatus As Boolean
    ''' <summary>
    ''' Holds the last API return; most calls overwrite it without checking it.
    ''' </summary>
    Private boolstatus As Boolean
    ''' <summary>
    ''' Selects midpoint-spline mode over inclined-line mode; each loader sets it explicitly.
    ''' </summary>
    Private MidPointsStatus As Boolean = False
    Private sStr As myIsoLines_Strings = DataContainer._LangStr.IsoLines_utility

#Region "IsoLines Main"

    ''' <summary>
    ''' Entry point for the iso-line mode. It copies every option into the fields and runs the whole
    ''' chain between the two performance calls.
    ''' </summary>
    Public Sub IsoLinesLoader(ByRef iSwApp As SldWorks, ByRef Part As IModelDoc2, _
                            ByRef vFirstCurveSelectedItemsEnt() As IEntity, _
                            ByVal vSecondCurveSelectedItemsEnt() As IEntity, _
                                    ByRef vFirstCurveSelectedItemsSeg() As SketchSegment, _
                                    ByRef vSecondCurveSelectedItemsSeg() As SketchSegment, _
                                    ByRef FirstStartPoint As Object, _
                                    ByRef SecondStartPoint As Object, _
                                    ByRef PassedNumberOfLines As Integer, _
                                    ByRef PassedInclinationAngle As Double, _
                                    ByRef RemoveInitialLinesPassed As Boolean, _
                                    ByRef PassedHideRefGeomStatus As Boolean)

        FirstSectionStartPoint = FirstStartPoint
        SecondSectionStartPoint = SecondStartPoint
        NumberOfLines = PassedNumberOfLines
        InclinationAngle = PassedInclinationAngle
        RemoveInitialLines = RemoveInitialLinesPassed
        HideRefGeomStatus = PassedHideRefGeomStatus
        ' Forced off so AnalyzeSketch may add inclined lines and CreateIsoLines skips the spline
        ' step.
        MidPointsStatus = False

        GeneralToolkit.IncreasePerformance(Part)

        IsoLinesCreateSketches(iSwApp, Part, vFirstCurveSelectedItemsEnt, vSecondCurveSelectedItemsEnt, vFirstCurveSelectedItemsSeg, vSecondCurveSelectedItemsSeg)

        GeneralToolkit.RestorePerformance(Part)
    End Sub

    ''' <summary>
    ''' Entry point for the midpoint-spline mode. InclinationAngle and RemoveInitialLines keep
    ''' earlier values, but AnalyzeSketch reads them only when MidPointsStatus is False.
    ''' </summary>
    Public Sub MidPointsLoader(ByRef iSwApp As SldWorks, ByRef Part As IModelDoc2, _
                            ByRef vFirstCurveSelectedItemsEnt() As IEntity, _
                            ByVal vSecondCurveSelectedItemsEnt() As IEntity, _
                                    ByRef vFirstCurveSelectedItemsSeg() As SketchSegment, _
                                    ByRef vSecondCurveSelectedItemsSeg() As SketchSegment, _
                                    ByRef FirstStartPoint As Object, _
                                    ByRef SecondStartPoint As Object, _
                                    ByRef PassedNumberOfLines As Integer, _
                                    ByRef PassedHideRefGeomStatus As Boolean)

        FirstSectionStartPoint = FirstStartPoint
        SecondSectionStartPoint = SecondStartPoint
        NumberOfLines = PassedNumberOfLines
        HideRefGeomStatus = PassedHideRefGeomStatus
        MidPointsStatus = True

        GeneralToolkit.IncreasePerformance(Part)

        IsoLinesCreateSketches(iSwApp, Part, vFirstCurveSelectedItemsEnt, vSecondCurveSelectedItemsEnt, vFirstCurveSelectedItemsSeg, vSecondCurveSelectedItemsSeg)

        GeneralToolkit.RestorePerformance(Part)
    End Sub

#End Region

#Region ""

    ''' <summary>
    ''' Makes one 3D sketch per selection by converting the selected edges and segments into sketch
    ''' entities, storing them as FirstSketch and SecondSketch. It then adds the guide line and
    ''' lofts. If both inputs of a side are Nothing, no sketch is opened for it and the field keeps
    ''' its earlier value.
    ''' </summary>
    Public Sub IsoLinesCreateSketches(ByRef iSwApp As SldWorks, ByRef Part As IModelDoc2, _
                            ByRef vFirstCurveSelectedItemsEnt() As IEntity, _
                            ByVal vSecondCurveSelectedItemsEnt() As IEntity, _
                                    ByRef vFirstCurveSelectedItemsSeg() As SketchSegment, _
                                    ByRef vSecondCurveSelectedItemsSeg() As SketchSegment)

        Dim ISelMgr As ISelectionMgr = Part.SelectionManager
        Dim L_SelData As SelectData = ISelMgr.CreateSelectData
        Dim SketchMgr As ISketchManager = Part.SketchManager

        ' Opens a 3D sketch before selecting, so that SketchUseEdge2 below copies the selection
        ' into this sketch.
        If vFirstCurveSelectedItemsEnt IsNot Nothing Or vFirstCurveSelectedItemsSeg IsNot Nothing Then
            Part.ClearSelection2(True)
            SketchMgr.Insert3DSketch(True)
            Part.ClearSelection2(True)
        End If

        ' Select4 with True appends, so entities and segments together form one selection.
        If vFirstCurveSelectedItemsEnt IsNot Nothing Then
            For i = 0 To UBound(vFirstCurveSelectedItemsEnt)
                If Not vFirstCurveSelectedItemsEnt(i) Is Nothing Then
                    boolstatus = vFirstCurveSelectedItemsEnt(i).Select4(True, L_SelData)
                End If
            Next
        End If

        If vFirstCurveSelectedItemsSeg IsNot Nothing Then
            For i = 0 To UBound(vFirstCurveSelectedItemsSeg)
                If Not vFirstCurveSelectedItemsSeg(i) Is Nothing Then
                    boolstatus = vFirstCurveSelectedItemsSeg(i).Select4(True, L_SelData)
                End If
            Next
        End If

        ' Conversion and closing happen only when something was actually selected.
        If ISelMgr.GetSelectedObjectCount2(-1) > 0 Then

            boolstatus = SketchMgr.SketchUseEdge2(False)

            Part.ClearSelection2(True)

            ' Closes the sketch; the code then expects the new sketch feature to be the selected
            ' object at index 1.
            SketchMgr.Insert3DSketch(True)

            If ISelMgr.GetSelectedObjectCount2(-1) > 0 Then
                If ISelMgr.GetSelectedObjectType3(1, -1) = swSelectType_e.swSelSKETCHES Then
                    FirstSketch = ISelMgr.GetSelectedObject6(1, -1)
                End If
            End If
        End If

        Part.ClearSelection2(True)


        ' Same steps as above for the second curve set, producing SecondSketch.
        If vSecondCurveSelectedItemsEnt IsNot Nothing Or vSecondCurveSelectedItemsSeg IsNot Nothing Then
            Part.ClearSelection2(True)
            SketchMgr.Insert3DSketch(True)
            Part.ClearSelection2(True)
        End If

        If vSecondCurveSelectedItemsEnt IsNot Nothing Then
            For i = 0 To UBound(vSecondCurveSelectedItemsEnt)
                If Not vSecondCurveSelectedItemsEnt(i) Is Nothing Then
                    boolstatus = vSecondCurveSelectedItemsEnt(i).Select4(True, L_SelData)
                End If
            Next
        End If

        If vSecondCurveSelectedItemsSeg IsNot Nothing Then
            For i = 0 To UBound(vSecondCurveSelectedItemsSeg)
                If Not vSecondCurveSelectedItemsSeg(i) Is Nothing Then
                    boolstatus = vSecondCurveSelectedItemsSeg(i).Select4(True, L_SelData)
                End If
            Next
        End If


        If ISelMgr.GetSelectedObjectCount2(-1) > 0 Then

            boolstatus = SketchMgr.SketchUseEdge2(False)

            Part.ClearSelection2(True)

            SketchMgr.Insert3DSketch(True)

            If ISelMgr.GetSelectedObjectCount2(-1) > 0 Then
                If ISelMgr.GetSelectedObjectType3(1, -1) = swSelectType_e.swSelSKETCHES Then
                    SecondSketch = ISelMgr.GetSelectedObject6(1, -1)
                End If
            End If
        End If

        Part.ClearSelection2(True)

        ' The guide line must exist before the loft, which needs it as a third selected sketch.
        Dim LineSketch As IFeature = CreateLine(iSwApp, Part, FirstSectionStartPoint, SecondSectionStartPoint)

        CreateLoftSurface(iSwApp, Part, FirstSketch, SecondSketch, LineSketch)

    End Sub


    ''' <summary>
    ''' Draws one 3D line from StartPoint to EndPoint in a sketch of its own and returns that sketch
    ''' feature. It returns Nothing if the closed sketch is not the selected object.
    ''' </summary>
    Function CreateLine(ByRef iSwApp As SldWorks, ByRef Part As IModelDoc2, ByRef StartPoint As Object, ByRef EndPoint As Object) As IFeature
        Dim ISelMgr As ISelectionMgr
        Dim SketchMgr As ISketchManager

        Dim LineSketch As IFeature = Nothing

        ISelMgr = Part.SelectionManager
        SketchMgr = Part.SketchManager
        Part.ClearSelection2(True)

        SketchMgr.Insert3DSketch(True)

        ' Both points must be indexable with at least three coordinates, x, y and z.
        SketchMgr.CreateLine(StartPoint(0), StartPoint(1), StartPoint(2), EndPoint(0), EndPoint(1), EndPoint(2))

        Part.ClearSelection2(True)

        SketchMgr.Insert3DSketch(True)

        If ISelMgr.GetSelectedObjectCount2(-1) > 0 Then
            If ISelMgr.GetSelectedObjectType3(1, -1) = swSelectType_e.swSelSKETCHES Then
                LineSketch = ISelMgr.GetSelectedObject6(1, -1)
            End If
        End If

        Return LineSketch


    End Function

    ''' <summary>
    ''' Lofts a reference surface through the two section sketches, using the line sketch as a
    ''' guide. It passes the resulting feature to DetermineFaces only if it is a loft surface, and
    ''' otherwise shows a message. Nothing happens when either section sketch is Nothing.
    ''' </summary>
    Sub CreateLoftSurface(ByRef iSwApp As SldWorks, ByRef Part As IModelDoc2, ByRef FirstSectionSketchFeat As IFeature, ByRef SecondSectionSketchFeat As IFeature, ByRef LineSketchFeat As IFeature)

        Dim ISelMgr As ISelectionMgr
        ISelMgr = Part.SelectionManager

        Dim Modeler As IModeler
        Modeler = iSwApp.GetModeler


        If FirstSectionSketchFeat IsNot Nothing And SecondSectionSketchFeat IsNot Nothing Then

            Part.ClearSelection2(True)

            ' The first select replaces the selection and the next two append; the guide sketch
            ' gets a different mark from the two sections so the loft can tell it apart.
            boolstatus = Part.Extension.SelectByID2(FirstSectionSketchFeat.Name, "SKETCH", 0, 0, 0, False, 1, Nothing, 0)
            boolstatus = Part.Extension.SelectByID2(SecondSectionSketchFeat.Name, "SKETCH", 0, 0, 0, True, 1, Nothing, 0)
            boolstatus = Part.Extension.SelectByID2(LineSketchFeat.Name, "SKETCH", 0, 0, 0, True, 4098, Nothing, 0)

            ' The code expects the new feature to be left selected; the checks below read it back
            ' from the selection.
            Part.InsertLoftRefSurface2(False, True, False, 1.0, 0, 0)


            If ISelMgr.GetSelectedObjectCount2(-1) > 0 Then
                If ISelMgr.GetSelectedObjectType3(1, -1) = swSelectType_e.swSelREFSURFACES Then
                    Dim LoftFeat As IFeature = ISelMgr.GetSelectedObject6(1, -1)
                    If Not LoftFeat Is Nothing Then

                        Part.ClearSelection2(True)

                        ' Any other feature type means the loft did not come out as a surface
                        ' loft, so no iso lines are made.
                        If LoftFeat.GetTypeName2() = "BlendRefSurface" Then
                            DetermineFaces(iSwApp, Part, LoftFeat)
                        Else
                            LoftFeat = Nothing
                            MsgBox(sStr.MessageString.ts())
                        End If
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Stores the loft's faces in LoftFaces and builds iso lines on each face in turn. If hiding is
    ''' on, it then hides the body of that face.
    ''' </summary>
    Sub DetermineFaces(ByRef iSwApp As SldWorks, ByRef Part As IModelDoc2, ByRef LoftFeature As IFeature)

        Dim ISelMgr As ISelectionMgr
        Dim SketchMgr As ISketchManager

        Dim L_SelData As SelectData

        ISelMgr = Part.SelectionManager
        L_SelData = ISelMgr.CreateSelectData
        SketchMgr = Part.SketchManager

        If Not LoftFeature Is Nothing Then

            ' Kept in a field so UnderlyingFaceForPoint can find the face beneath an inclined
            ' line's moving end later in the same run.
            LoftFaces = LoftFeature.GetFaces


            If LoftFaces IsNot Nothing Then
                Dim vFace As IFace2
                Dim vEntity As IEntity
                Dim vBody As IBody2

                For i = 0 To UBound(LoftFaces)
                    vFace = LoftFaces(i)
                    vEntity = vFace

                    If vEntity IsNot Nothing Then
                        ' Each face gets its own iso sketch, analysed straight away.
                        CreateIsoLines(iSwApp, Part, vEntity, NumberOfLines)

                        'Hiding Part Step
                        vBody = vFace.GetBody

                        ' All faces share the one loft body, so repeated HideBody calls hit the
                        ' same body.
                        If Not vBody Is Nothing And HideRefGeomStatus = True Then
                            vBody.HideBody(True)
                        End If
                    End If
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' Converts iso curves of one face into a new 3D sketch, then cleans that sketch with
    ''' AnalyzeSketch. In midpoint mode it also adds a spline and can blank the iso sketch.
    ''' </summary>
    Sub CreateIsoLines(ByRef iSwApp As SldWorks, ByRef Part As IModelDoc2, ByRef FaceEntity As IEntity, ByRef IsoLinesNumber As Integer)

        Dim ISelMgr As ISelectionMgr
        Dim SketchMgr As ISketchManager

        Dim L_SelData As SelectData

        ISelMgr = Part.SelectionManager
        L_SelData = ISelMgr.CreateSelectData
        SketchMgr = Part.SketchManager

        SketchMgr.Insert3DSketch(True)


        ' The face is reselected on every pass because ClearSelection2 empties the selection after
        ' each conversion.
        For index = 0 To IsoLinesNumber - 1
            FaceEntity.Select4(True, L_SelData)

            ' Ratio in percent. For 5 lines, 100/4 = 25 gives 0, 25, 50, 75 and 100, so the first
            ' and last curves fall on the face edges. The two calls convert one curve in each
            ' parametric direction.
            Part.SketchConvertIsoCurves(index * (100 / (IsoLinesNumber - 1)), True, False, False)
            Part.SketchConvertIsoCurves(index * (100 / (IsoLinesNumber - 1)), False, False, False)
            Part.ClearSelection2(True)
        Next


        ' Closes the iso sketch; its feature is then read back as the selected object at index 1.
        SketchMgr.Insert3DSketch(True)
        If ISelMgr.GetSelectedObjectCount2(-1) > 0 Then
            If ISelMgr.GetSelectedObjectType3(1, -1) = swSelectType_e.swSelSKETCHES Then

                Dim FinalSketchFeature As IFeature = ISelMgr.GetSelectedObject6(1, -1)

                If Not FinalSketchFeature Is Nothing Then
                    AnalyzeSketch(iSwApp, Part, FinalSketchFeature)

                    ' The spline is built after AnalyzeSketch, so only the lines that survived the
                    ' cleanup give midpoints.
                    If MidPointsStatus = True Then
                        CreateMidPointsSpline(iSwApp, Part, FinalSketchFeature)

                        If HideRefGeomStatus = True Then

                            Part.ClearSelection2(True)
                            boolstatus = FinalSketchFeature.Select2(True, -1)
                            Part.BlankSketch()
                        End If

                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Edits an iso sketch and removes every segment that is not a straight ruling joining both
    ''' section sketches. It also replaces splines that are really straight with true lines. For
    ''' each kept line in inclined mode with a nonzero angle, it draws the inclined line and can
    ''' delete the original.
    ''' </summary>
    Sub AnalyzeSketch(ByRef iSwApp As SldWorks, ByRef Part As IModelDoc2, ByRef CurrentSketchFeature As IFeature)

        Dim ISelMgr As ISelectionMgr
        Dim SketchMgr As ISketchManager
        Dim CurrentSketch As ISketch

        Dim L_SelData As SelectData

        Dim segments As Object
        Dim currSeg As ISketchSegment
        Dim initPnt As Object = Nothing
        Dim finalPnt As Object = Nothing
        Dim initParam As Double
        Dim endParam As Double


        ISelMgr = Part.SelectionManager
        L_SelData = ISelMgr.CreateSelectData()
        SketchMgr = Part.SketchManager

        CurrentSketch = CurrentSketchFeature.GetSpecificFeature2

        Part.ClearSelection2(True)

        ' The sketch is edited only if selecting it worked; otherwise the segments are left alone.
        boolstatus = CurrentSketchFeature.Select2(True, -1)

        If boolstatus Then

            Part.EditSketch()
            Part.ClearSelection2(True)

            ' The array is taken once, so segments deleted in the loop are still visited; later
            ' steps act on their own copies.
            segments = CurrentSketch.GetSketchSegments

            If Not segments Is Nothing Then
                For i = 0 To UBound(segments)

                    currSeg = segments(i)

                    If Not currSeg Is Nothing Then
                        Dim currCurve As ICurve = currSeg.IGetCurve

                        If currCurve.IsLine Then
                            Dim sLine As ISketchLine = currSeg
                            Dim sPoint As ISketchPoint = sLine.GetStartPoint2
                            Dim ePoint As ISketchPoint = sLine.GetEndPoint2

                            ' A line goes if no endpoint lies on SecondSketch or no endpoint lies
                            ' on FirstSketch, so kept lines touch both sections.
                            If (Not GeomToolKit.IsPointBelongsTosketchCurves(iSwApp, Part, sPoint, SecondSketch) And Not GeomToolKit.IsPointBelongsTosketchCurves(iSwApp, Part, ePoint, SecondSketch)) Or _
                                (Not GeomToolKit.IsPointBelongsTosketchCurves(iSwApp, Part, sPoint, FirstSketch) And Not GeomToolKit.IsPointBelongsTosketchCurves(iSwApp, Part, ePoint, FirstSketch)) Then
                                Part.ClearSelection2(True)

                                boolstatus = currSeg.Select4(True, L_SelData)

                                Part.EditDelete()
                                Part.ClearSelection2(True)
                            End If
                        End If

                        ' Iso curves often come back as splines, even on ruled faces, so splines
                        ' are checked for straightness.
                        If currCurve.IsBcurve Then

                            boolstatus = currCurve.GetEndParams(initParam, endParam, Nothing, Nothing)

                            If boolstatus Then
                                initPnt = currCurve.Evaluate(initParam)
                                finalPnt = currCurve.Evaluate(endParam)
                            End If

                            ' A curve is straight when its arc length equals its chord. For ends
                            ' (0,0,0) and (3,4,0) the chord is √(9+16) = 5, so a spline of length
                            ' 5 becomes a line, while a bent one, being longer, is deleted.
                            Dim curveLength As Double = currCurve.GetLength3(initParam, endParam)
                            Dim pointDistance As Double = Math.Sqrt((initPnt(0) - finalPnt(0)) ^ 2 + (initPnt(1) - finalPnt(1)) ^ 2 + (initPnt(2) - finalPnt(2)) ^ 2)

                            ' Rounding both values to 8 decimals absorbs floating-point noise in
                            ' the comparison.
                            If Math.Round((curveLength), 8) = Math.Round((pointDistance), 8) Then

                                ' The line is drawn before the spline is deleted, so the
                                ' coordinates in initPnt and finalPnt are already used.
                                Dim newSegment As ISketchSegment = SketchMgr.CreateLine(initPnt(0), initPnt(1), initPnt(2), finalPnt(0), finalPnt(1), finalPnt(2))

                                If Not newSegment Is Nothing Then

                                    Part.ClearSelection2(True)

                                    boolstatus = currSeg.Select4(True, L_SelData)

                                    Part.EditDelete()
                                    Part.ClearSelection2(True)

                                    Dim sLine As ISketchLine = newSegment
                                    Dim sPoint As ISketchPoint = sLine.GetStartPoint2
                                    Dim ePoint As ISketchPoint = sLine.GetEndPoint2

                                    ' Same endpoint test as for plain lines, applied to the
                                    ' replacement line.
                                    If (Not GeomToolKit.IsPointBelongsTosketchCurves(iSwApp, Part, sPoint, SecondSketch) And Not GeomToolKit.IsPointBelongsTosketchCurves(iSwApp, Part, ePoint, SecondSketch)) Or _
                                        (Not GeomToolKit.IsPointBelongsTosketchCurves(iSwApp, Part, sPoint, FirstSketch) And Not GeomToolKit.IsPointBelongsTosketchCurves(iSwApp, Part, ePoint, FirstSketch)) Then

                                        Part.ClearSelection2(True)

                                        boolstatus = newSegment.Select4(True, L_SelData)

                                        Part.EditDelete()
                                        Part.ClearSelection2(True)

                                        'Inclination Part - Initialization
                                        InclinationOriginPoint = Nothing
                                        InclinationMovingPoint = Nothing
                                        newSegment = Nothing


                                    Else 'Start of Inclination Procedure

                                        ' Inclined lines are added only in iso-line mode and only
                                        ' for a nonzero angle; sPoint and ePoint are the new
                                        ' line's own ends.
                                        If MidPointsStatus = False Then
                                            If Not InclinationAngle = 0 Then

                                                AddInclinedLine(iSwApp, Part, newSegment, sPoint, ePoint)

                                                'The Addition of Initial Line to the Sketch is prevented
                                                If RemoveInitialLines = True Then
                                                    '**********************************************************************
                                                    'Delete the Initial Line
                                                    Part.ClearSelection2(True)
                                                    boolstatus = newSegment.Select4(True, L_SelData)
                                                    Part.EditDelete()
                                                    Part.ClearSelection2(True)
                                                    '**********************************************************************
                                                End If

                                            End If 'End of Inclination Procedure
                                        End If
                                    End If
                                End If
                            Else
                                ' Splines that are not straight are removed from the sketch.
                                boolstatus = currSeg.Select4(True, L_SelData)
                                Part.EditDelete()
                                Part.ClearSelection2(True)
                            End If
                        End If
                    End If
                Next
            End If
        End If

        ' Closes the sketch opened by EditSketch above.
        SketchMgr.Insert3DSketch(True)

    End Sub

    ''' <summary>
    ''' Collects the midpoint of each line segment in the iso sketch, in segment order. It then fits
    ''' one spline through them in a new 3D sketch, and no spline is made when the sketch holds no
    ''' lines.
    ''' </summary>
    Sub CreateMidPointsSpline(ByRef iSwApp As SldWorks, ByRef Part As IModelDoc2, ByRef CurrentSketchFeature As IFeature)

        Dim ISelMgr As ISelectionMgr
        Dim SketchMgr As ISketchManager
        Dim CurrentSketch As ISketch

        Dim L_SelData As SelectData


        Dim segments As Object
        Dim currSeg As ISketchSegment
        Dim loopIndex As Integer = 0
        Dim StartPoint As ISketchPoint
        Dim EndPoint As ISketchPoint


        ISelMgr = Part.SelectionManager
        L_SelData = ISelMgr.CreateSelectData()
        SketchMgr = Part.SketchManager

        CurrentSketch = CurrentSketchFeature.GetSpecificFeature2
        ' Midpoints of an earlier face or run are dropped, so the spline holds this sketch's only.
        MidPoints = Nothing

        If Not CurrentSketch Is Nothing Then

            segments = CurrentSketch.GetSketchSegments

            If Not segments Is Nothing Then
                For i = 0 To UBound(segments)

                    currSeg = segments(i)

                    If Not currSeg Is Nothing Then
                        Dim currCurve As ICurve = currSeg.IGetCurve

                        If currCurve.IsLine Then
                            Dim sLine As ISketchLine = currSeg
                            StartPoint = sLine.GetStartPoint2
                            EndPoint = sLine.GetEndPoint2

                            ' Grows the array one slot per line found; loopIndex counts only
                            ' lines, not other segment types.
                            ReDim Preserve MidPoints(loopIndex)
                            MidPoints(loopIndex) = GeomToolKit.MidPointsCoordinates(iSwApp, Part, StartPoint, EndPoint)
                            loopIndex = loopIndex + 1
                        End If
                    End If
                Next
            End If
        End If

        If Not MidPoints Is Nothing Then

            ' Flattens the midpoints into x, y, z triples. With 4 midpoints the upper bound is
            ' 3·3+2 = 11, giving 12 slots, and point i fills slots 3i to 3i+2.
            Dim midPointsData(UBound(MidPoints) * 3 + 2) As Double

            For i = 0 To UBound(MidPoints)
                midPointsData(i * 3) = MidPoints(i)(0)
                midPointsData(i * 3 + 1) = MidPoints(i)(1)
                midPointsData(i * 3 + 2) = MidPoints(i)(2)
            Next


            Part.ClearSelection2(True)
            SketchMgr.Insert3DSketch(True)
            ' The spline passes through the points in array order, which is the order of the
            ' sketch segments.
            SketchMgr.CreateSpline2(midPointsData, False)
            Part.ClearSelection2(True)
            SketchMgr.Insert3DSketch(True)
        End If


    End Sub

    ''' <summary>
    ''' Returns the first loft face that GeometryToolkit reports as containing the point, or Nothing
    ''' when LoftFaces is unset or no face matches.
    ''' </summary>
    Function UnderlyingFaceForPoint(ByRef iSwApp As SldWorks, ByRef Part As IModelDoc2, ByRef Point As ISketchPoint) As IFace2

        Dim ISelMgr As ISelectionMgr
        Dim SketchMgr As ISketchManager

        Dim L_SelData As SelectData

        ISelMgr = Part.SelectionManager
        L_SelData = ISelMgr.CreateSelectData
        SketchMgr = Part.SketchManager

        If Not LoftFaces Is Nothing Then

            Dim vFace As IFace2

            For i = 0 To UBound(LoftFaces)
                vFace = LoftFaces(i)

                If GeomToolKit.IsPointBelongsToFace(iSwApp, Part, Point, vFace) Then
                    Return vFace
                End If
            Next
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Draws a line from the endpoint on SecondSketch to the other endpoint pushed along the face
    ''' normal by length·tan(angle). It leaves the original line in place.
    ''' </summary>
    Sub AddInclinedLine(ByRef iswapp As SldWorks, ByRef Part As IModelDoc2, ByRef NewLineSegment As ISketchSegment, ByRef SketchStartPoint As ISketchPoint, ByRef SketchEndPoint As ISketchPoint)

        Dim SketchMgr As ISketchManager
        SketchMgr = Part.SketchManager

        Dim initialLineLength As Double
        Dim NormalFaceNormalsForMiddlePoint As Object
        Dim normalVector(2) As Double
        Dim scalar As Double
        Dim inclinedVector(2) As Double

        ' The offset scales with the original length, so the lean follows the same angle whatever
        ' the ruling's length.
        initialLineLength = NewLineSegment.GetLength()

        ' The start point is checked first, so when both ends lie on SecondSketch the start
        ' becomes the origin.
        If GeomToolKit.IsPointBelongsTosketchCurves(iswapp, Part, SketchStartPoint, SecondSketch) Then
            InclinationOriginPoint = SketchStartPoint
            InclinationMovingPoint = SketchEndPoint
        ElseIf GeomToolKit.IsPointBelongsTosketchCurves(iswapp, Part, SketchEndPoint, SecondSketch) Then
            InclinationOriginPoint = SketchEndPoint
            InclinationMovingPoint = SketchStartPoint
        Else
            InclinationOriginPoint = Nothing
            InclinationMovingPoint = Nothing
        End If

        ' Nothing is drawn when neither end lies on SecondSketch or no loft face holds the moving
        ' end.
        If Not InclinationMovingPoint Is Nothing Then
            InclinationNormalFace = UnderlyingFaceForPoint(iswapp, Part, InclinationMovingPoint)

            If Not InclinationNormalFace Is Nothing Then
                NormalFaceNormalsForMiddlePoint = GeomToolKit.GetFaceNormalInPoint(iswapp, Part, InclinationNormalFace, InclinationMovingPoint)

                ' For length 10 and angle 0.1 rad, tan ≈ 0.1003, so the normal is scaled by about
                ' 1.003.
                scalar = initialLineLength * Math.Tan(InclinationAngle)

                normalVector(0) = NormalFaceNormalsForMiddlePoint(0) * scalar
                normalVector(1) = NormalFaceNormalsForMiddlePoint(1) * scalar
                normalVector(2) = NormalFaceNormalsForMiddlePoint(2) * scalar

                ' Offset end point: the moving end shifted along the scaled normal.
                inclinedVector(0) = InclinationMovingPoint.X + normalVector(0)
                inclinedVector(1) = InclinationMovingPoint.Y + normalVector(1)
                inclinedVector(2) = InclinationMovingPoint.Z + normalVector(2)


                ' The new line starts at the original origin point, so both lines share the end on
                ' SecondSketch.
                SketchMgr.CreateLine(InclinationOriginPoint.X, InclinationOriginPoint.Y, InclinationOriginPoint.Z, inclinedVector(0), inclinedVector(1), inclinedVector(2))
                Part.ClearSelection2(True)
            End If
        End If

    End Sub

#End Region

End Class
