' Stand-in for SolidWorks: members not yet given behaviour (they throw when called).
Namespace SolidWorks.Interop.sldworks

    Partial Public Class IDimension
        '@ IDimension.SetSystemValue3
        Public Function SetSystemValue3(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IDimension.SetSystemValue3")
        End Function
        '@ IDimension.Tolerance
        Public Property Tolerance(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IDimension.Tolerance")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IDimension.Tolerance")
            End Set
        End Property
        '@ IDimension.GetSystemValue3
        Public Property GetSystemValue3(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IDimension.GetSystemValue3")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IDimension.GetSystemValue3")
            End Set
        End Property
    End Class

    Partial Public Class IDimensionTolerance
        '@ IDimensionTolerance.GetMaxValue
        Public Property GetMaxValue(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IDimensionTolerance.GetMaxValue")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IDimensionTolerance.GetMaxValue")
            End Set
        End Property
        '@ IDimensionTolerance.GetMinValue
        Public Property GetMinValue(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IDimensionTolerance.GetMinValue")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IDimensionTolerance.GetMinValue")
            End Set
        End Property
        '@ IDimensionTolerance.SetValues
        Public Function SetValues(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IDimensionTolerance.SetValues")
        End Function
        '@ IDimensionTolerance.Type
        Public Property Type(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IDimensionTolerance.Type")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IDimensionTolerance.Type")
            End Set
        End Property
    End Class

    Partial Public Class IDisplayDimension
        '@ IDisplayDimension.GetDimension
        Public Property GetDimension(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IDisplayDimension.GetDimension")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IDisplayDimension.GetDimension")
            End Set
        End Property
        '@ IDisplayDimension.Type2
        Public Property Type2(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IDisplayDimension.Type2")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IDisplayDimension.Type2")
            End Set
        End Property
    End Class

    Partial Public Class IDrawingDoc
        '@ IDrawingDoc.CreateDrawViewFromModelView3
        Public Function CreateDrawViewFromModelView3(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IDrawingDoc.CreateDrawViewFromModelView3")
        End Function
        '@ IDrawingDoc.GetCurrentSheet
        Public Property GetCurrentSheet(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IDrawingDoc.GetCurrentSheet")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IDrawingDoc.GetCurrentSheet")
            End Set
        End Property
    End Class

    Partial Public Class IFace2
        '@ IFace2.RemoveMaterialProperty2
        Public Function RemoveMaterialProperty2(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IFace2.RemoveMaterialProperty2")
        End Function
    End Class

    Partial Public Class IFeature
        '@ IFeature.GetFirstDisplayDimension
        Public Property GetFirstDisplayDimension(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IFeature.GetFirstDisplayDimension")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IFeature.GetFirstDisplayDimension")
            End Set
        End Property
        '@ IFeature.GetNextDisplayDimension
        Public Property GetNextDisplayDimension(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IFeature.GetNextDisplayDimension")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IFeature.GetNextDisplayDimension")
            End Set
        End Property
    End Class

    Partial Public Class IFeatureManager
        '@ IFeatureManager.FeatureExtrusion2
        Public Property FeatureExtrusion2(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IFeatureManager.FeatureExtrusion2")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IFeatureManager.FeatureExtrusion2")
            End Set
        End Property
        '@ IFeatureManager.InsertFeatureTreeFolder2
        Public Property InsertFeatureTreeFolder2(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IFeatureManager.InsertFeatureTreeFolder2")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IFeatureManager.InsertFeatureTreeFolder2")
            End Set
        End Property
        '@ IFeatureManager.InsertDeleteBody
        Public Function InsertDeleteBody(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IFeatureManager.InsertDeleteBody")
        End Function
    End Class

    Partial Public Class IModelDoc2
        '@ IModelDoc2.FeatureByPositionReverse
        Public Property FeatureByPositionReverse(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IModelDoc2.FeatureByPositionReverse")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IModelDoc2.FeatureByPositionReverse")
            End Set
        End Property
        '@ IModelDoc2.InsertDeleteFace2
        Public Property InsertDeleteFace2(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IModelDoc2.InsertDeleteFace2")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IModelDoc2.InsertDeleteFace2")
            End Set
        End Property
        '@ IModelDoc2.InsertOffsetSurface
        Public Function InsertOffsetSurface(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IModelDoc2.InsertOffsetSurface")
        End Function
        '@ IModelDoc2.MaterialPropertyValues
        Public Property MaterialPropertyValues(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IModelDoc2.MaterialPropertyValues")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IModelDoc2.MaterialPropertyValues")
            End Set
        End Property
    End Class

    Partial Public Class IModelDocExtension
        '@ IModelDocExtension.SaveAs
        Public Function SaveAs(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IModelDocExtension.SaveAs")
        End Function
    End Class

    Partial Public Class IPartDoc
        '@ IPartDoc.CreateFeatureFromBody3
        Public Property CreateFeatureFromBody3(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IPartDoc.CreateFeatureFromBody3")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IPartDoc.CreateFeatureFromBody3")
            End Set
        End Property
        '@ IPartDoc.EditRebuild
        Public Function EditRebuild(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IPartDoc.EditRebuild")
        End Function
        '@ IPartDoc.InsertSketch2
        Public Function InsertSketch2(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IPartDoc.InsertSketch2")
        End Function
        '@ IPartDoc.ViewZoomtofit2
        Public Function ViewZoomtofit2(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IPartDoc.ViewZoomtofit2")
        End Function
    End Class

    Partial Public Class ISketch
        '@ ISketch.AutoDimension2
        Public Property AutoDimension2(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("ISketch.AutoDimension2")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("ISketch.AutoDimension2")
            End Set
        End Property
    End Class

    Partial Public Class ISketchEllipse
        '@ ISketchEllipse.GetEndPoint2
        Public Property GetEndPoint2(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("ISketchEllipse.GetEndPoint2")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("ISketchEllipse.GetEndPoint2")
            End Set
        End Property
        '@ ISketchEllipse.GetStartPoint2
        Public Property GetStartPoint2(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("ISketchEllipse.GetStartPoint2")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("ISketchEllipse.GetStartPoint2")
            End Set
        End Property
    End Class

    Partial Public Class ISketchManager
        '@ ISketchManager.CreateCenterRectangle
        Public Property CreateCenterRectangle(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("ISketchManager.CreateCenterRectangle")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("ISketchManager.CreateCenterRectangle")
            End Set
        End Property
    End Class

    Partial Public Class ISketchParabola
        '@ ISketchParabola.GetEndPoint2
        Public Property GetEndPoint2(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("ISketchParabola.GetEndPoint2")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("ISketchParabola.GetEndPoint2")
            End Set
        End Property
        '@ ISketchParabola.GetStartPoint2
        Public Property GetStartPoint2(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("ISketchParabola.GetStartPoint2")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("ISketchParabola.GetStartPoint2")
            End Set
        End Property
    End Class

    Partial Public Class ISldWorks
        '@ ISldWorks.GetExportFileData
        Public Property GetExportFileData(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("ISldWorks.GetExportFileData")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("ISldWorks.GetExportFileData")
            End Set
        End Property
        '@ ISldWorks.NewDocument
        Public Property NewDocument(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("ISldWorks.NewDocument")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("ISldWorks.NewDocument")
            End Set
        End Property
        '@ ISldWorks.NewPart
        Public Property NewPart(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("ISldWorks.NewPart")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("ISldWorks.NewPart")
            End Set
        End Property
    End Class

End Namespace
