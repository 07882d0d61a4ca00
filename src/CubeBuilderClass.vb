' Creates a new part containing one rectangular block sized in millimetres. The block is built
' either as a sketched rectangle plus an extrusion or as a body made directly by the modeler. The
' steps run in order: template lookup, document creation with a fallback, a fixed view
' orientation, then one of the two build paths. Each stage reports its outcome through
' Tools.LogOut.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Public Class CubeBuilderClass

    Public Sub CreateCube(ByRef swAppIn As SldWorks, ByVal WithParameters As Boolean, ByVal XsizeIn_mm As Double, ByVal YsizeIn_mm As Double, ByVal ZsizeIn_mm As Double)

        ' The API takes lengths in metres, so each size is scaled by 0.001 first; 50 mm becomes
        ' 0.05, and every later length in this method is in metres.
        XsizeIn_mm *= 0.001
        YsizeIn_mm *= 0.001
        ZsizeIn_mm *= 0.001

        Dim partTemplate As String
        partTemplate = swAppIn.GetUserPreferenceStringValue(swUserPreferenceStringValue_e.swDefaultTemplatePart)
        Tools.LogOut(String.Format("partTemplate={0}", partTemplate))

        Dim swNewPart As PartDoc
        swNewPart = swAppIn.NewDocument(partTemplate, 9, 0, 0)


        ' When NewDocument with the default template returns Nothing, the code falls back to
        ' NewPart and rebuilds the result. The ModelDoc2 it returns is assigned to the PartDoc
        ' variable, so that COM object must expose both interfaces.
        If swNewPart Is Nothing Then
            Tools.LogOut(String.Format("swNewPart Is Nothing (swAppIn.NewDocument)"))

            swAppIn.UserControl = True
            Dim swModel As ModelDoc2
            swModel = swAppIn.NewPart

            If Not swModel Is Nothing Then
                swNewPart = swModel
                swNewPart.EditRebuild()
            End If

        End If

        If Not swNewPart Is Nothing Then

            Dim swMathUtil As MathUtility

            swMathUtil = swAppIn.GetMathUtility()

            Dim xAxis As MathVector
            Dim yAxis As MathVector
            Dim zAxis As MathVector
            Dim xyzOrigin As MathPoint


            ' These three axis vectors, with the origin taken from a zero-filled three-element
            ' array, are composed at scale 1 into the transform that becomes the active view
            ' orientation.
            xAxis = swMathUtil.CreateVector(New Double(2) {0.94, -0.06, 0.34})
            yAxis = swMathUtil.CreateVector(New Double(2) {0.34, 0.16, -0.93})
            zAxis = swMathUtil.CreateVector(New Double(2) {0, 0.98, 0.17})

            xyzOrigin = swMathUtil.CreatePoint(New Double(2) {})

            If Not xyzOrigin Is Nothing Then
                Tools.LogOut(String.Format("xyzOrigin Obj Created"))
            Else
                Tools.LogOut(String.Format("xyzOrigin Is Nothing"))
            End If


            Dim swMathTran As MathTransform

            swMathTran = swMathUtil.ComposeTransform(xAxis, yAxis, zAxis, xyzOrigin.ConvertToVector(), 1)
            CType(swNewPart.ActiveView, ModelView).Orientation3 = swMathTran

            If WithParameters Then

                swNewPart.InsertSketch2(True)
                Dim swSketchManager As SketchManager
                swSketchManager = swNewPart.SketchManager

                Dim swSketch As Sketch
                swSketch = swSketchManager.ActiveSketch


                Dim swSketchSeg As SketchSegment
                Dim vSketchLines As Object
                Dim i As Long

                ' A centre rectangle at the origin with its corner at half of each size spans the
                ' full size; X = 50 mm puts the corner at 0.025 m, giving a width of 0.05 m.
                vSketchLines = swSketchManager.CreateCenterRectangle(0, 0, 0, XsizeIn_mm / 2.0, YsizeIn_mm / 2.0, 0)
                swSketchSeg = vSketchLines(2)
                swSketchSeg.Select4(False, Nothing)


                i = swSketch.AutoDimension2(1, 1, 1, 1, 1)

                Dim swFeatMgr As FeatureManager
                swFeatMgr = swNewPart.FeatureManager

                Dim swFeature As Feature
                ' With the first argument False the extrusion runs in both directions, Z/2 each
                ' way, so the block is centred on the sketch plane; Z = 20 mm gives 0.01 m on each
                ' side.
                swFeature = swFeatMgr.FeatureExtrusion2(False, False, False, 0, 0, ZsizeIn_mm / 2.0, ZsizeIn_mm / 2.0, False, False, False, False, 0, 0, False, False, False, False, True, True, True, 0, 0, False)

                swNewPart.ClearSelection2(True)
            Else


                Dim RectParam
                Dim ThisBody As Body2

                ' Box parameters are the base centre (0, 0, -Z/2), the axis direction +Z, then
                ' width X, length Y and height Z, so the body spans -Z/2 to +Z/2, just like the
                ' extruded block.
                RectParam = New Double(8) {0, 0, -1 * (ZsizeIn_mm / 2), 0, 0, 1, XsizeIn_mm, YsizeIn_mm, ZsizeIn_mm}

                ThisBody = CType(swAppIn.GetModeler(), Modeler).CreateBodyFromBox(RectParam)
                Dim CreatedFeat As Feature

                CreatedFeat = swNewPart.CreateFeatureFromBody3(ThisBody, False, 3)
                ' The name converts metres back to millimetres, so a 50 by 30 by 20 mm block is
                ' named 50x30x20.
                CreatedFeat.Name = String.Format("{0}x{1}x{2}", XsizeIn_mm * 1000, YsizeIn_mm * 1000, ZsizeIn_mm * 1000)
                Tools.LogOut(String.Format("Assigned swFeat.Name={0}", CreatedFeat.Name))
            End If

            swNewPart.ViewZoomtofit2()

        Else
            Tools.LogOut(String.Format("swNewPart Is Nothing (swAppIn.NewPart)"))
        End If

    End Sub

End Class
