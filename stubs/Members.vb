' Stand-in for SolidWorks: members not yet given behaviour (they throw when called).
Namespace SolidWorks.Interop.sldworks

    Partial Public Class IAssemblyDoc
        '@ IAssemblyDoc.EditAssembly
        Public Function EditAssembly(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IAssemblyDoc.EditAssembly")
        End Function
        '@ IAssemblyDoc.EditPart2
        Public Property EditPart2(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IAssemblyDoc.EditPart2")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IAssemblyDoc.EditPart2")
            End Set
        End Property
        '@ IAssemblyDoc.AddComponentConfiguration
        Public Function AddComponentConfiguration(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IAssemblyDoc.AddComponentConfiguration")
        End Function
        '@ IAssemblyDoc.GetEditTarget
        Public Property GetEditTarget(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IAssemblyDoc.GetEditTarget")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IAssemblyDoc.GetEditTarget")
            End Set
        End Property
        '@ IAssemblyDoc.GetEditTargetComponent
        Public Property GetEditTargetComponent(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IAssemblyDoc.GetEditTargetComponent")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IAssemblyDoc.GetEditTargetComponent")
            End Set
        End Property
    End Class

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

    Partial Public Class IFace2
        '@ IFace2.MaterialPropertyValues
        Public Property MaterialPropertyValues(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IFace2.MaterialPropertyValues")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IFace2.MaterialPropertyValues")
            End Set
        End Property
        '@ IFace2.RemoveMaterialProperty2
        Public Function RemoveMaterialProperty2(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IFace2.RemoveMaterialProperty2")
        End Function
    End Class

    Partial Public Class IFeature
        '@ IFeature.ExcludeFromCutList
        Public Property ExcludeFromCutList(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IFeature.ExcludeFromCutList")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IFeature.ExcludeFromCutList")
            End Set
        End Property
        '@ IFeature.GetDefinition
        Public Property GetDefinition(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IFeature.GetDefinition")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IFeature.GetDefinition")
            End Set
        End Property
        '@ IFeature.MakeSubFeature
        Public Function MakeSubFeature(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IFeature.MakeSubFeature")
        End Function
        '@ IFeature.ModifyDefinition
        Public Property ModifyDefinition(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IFeature.ModifyDefinition")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IFeature.ModifyDefinition")
            End Set
        End Property
        '@ IFeature.SetUIState
        Public Function SetUIState(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IFeature.SetUIState")
        End Function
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
        '@ IFeature.ISetSuppression2
        Public Property ISetSuppression2(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IFeature.ISetSuppression2")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IFeature.ISetSuppression2")
            End Set
        End Property
    End Class

    Partial Public Class IFeatureManager
        '@ IFeatureManager.FeatureCut3
        Public Property FeatureCut3(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IFeatureManager.FeatureCut3")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IFeatureManager.FeatureCut3")
            End Set
        End Property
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
        '@ IFeatureManager.FeatureCut
        Public Property FeatureCut(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IFeatureManager.FeatureCut")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IFeatureManager.FeatureCut")
            End Set
        End Property
    End Class

    Partial Public Class IConfigurationManager
        '@ IConfigurationManager.ActiveConfiguration
        Public Property ActiveConfiguration(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IConfigurationManager.ActiveConfiguration")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IConfigurationManager.ActiveConfiguration")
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

    Partial Public Class IModelDoc2
        '@ IModelDoc2.ActiveView
        Public Property ActiveView(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IModelDoc2.ActiveView")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IModelDoc2.ActiveView")
            End Set
        End Property
        '@ IModelDoc2.ConfigurationManager
        Public Property ConfigurationManager(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IModelDoc2.ConfigurationManager")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IModelDoc2.ConfigurationManager")
            End Set
        End Property
        '@ IModelDoc2.CreatePlaneAtSurface3
        Public Property CreatePlaneAtSurface3(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IModelDoc2.CreatePlaneAtSurface3")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IModelDoc2.CreatePlaneAtSurface3")
            End Set
        End Property
        '@ IModelDoc2.CreatePlanePerCurveAndPassPoint3
        Public Property CreatePlanePerCurveAndPassPoint3(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IModelDoc2.CreatePlanePerCurveAndPassPoint3")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IModelDoc2.CreatePlanePerCurveAndPassPoint3")
            End Set
        End Property
        '@ IModelDoc2.EditRebuild3
        Public Function EditRebuild3(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IModelDoc2.EditRebuild3")
        End Function
        '@ IModelDoc2.FeatureByPositionReverse
        Public Property FeatureByPositionReverse(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IModelDoc2.FeatureByPositionReverse")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IModelDoc2.FeatureByPositionReverse")
            End Set
        End Property
        '@ IModelDoc2.GetActiveConfiguration
        Public Property GetActiveConfiguration(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IModelDoc2.GetActiveConfiguration")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IModelDoc2.GetActiveConfiguration")
            End Set
        End Property
        '@ IModelDoc2.IAddConfiguration3
        Public Function IAddConfiguration3(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IModelDoc2.IAddConfiguration3")
        End Function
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
        '@ IModelDoc2.CreatePlaneThruPtParallelToPlane
        Public Property CreatePlaneThruPtParallelToPlane(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IModelDoc2.CreatePlaneThruPtParallelToPlane")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IModelDoc2.CreatePlaneThruPtParallelToPlane")
            End Set
        End Property
        '@ IModelDoc2.GetUserPreferenceIntegerValue
        Public Property GetUserPreferenceIntegerValue(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IModelDoc2.GetUserPreferenceIntegerValue")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IModelDoc2.GetUserPreferenceIntegerValue")
            End Set
        End Property
        '@ IModelDoc2.GraphicsRedraw2
        Public Function GraphicsRedraw2(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IModelDoc2.GraphicsRedraw2")
        End Function
        '@ IModelDoc2.SketchAddConstraints
        Public Function SketchAddConstraints(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IModelDoc2.SketchAddConstraints")
        End Function
        '@ IModelDoc2.UnblankSketch
        Public Function UnblankSketch(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IModelDoc2.UnblankSketch")
        End Function
    End Class

    Partial Public Class IModelView
        '@ IModelView.GraphicsRedraw
        Public Function GraphicsRedraw(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IModelView.GraphicsRedraw")
        End Function
    End Class

    Partial Public Class IPartDoc
        '@ IPartDoc.ActiveView
        Public Property ActiveView(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IPartDoc.ActiveView")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IPartDoc.ActiveView")
            End Set
        End Property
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

    Partial Public Class ISketchManager
        '@ ISketchManager.InsertSketch
        Public Function InsertSketch(ParamArray args() As Object) As Object
            Throw New NotImplementedException("ISketchManager.InsertSketch")
        End Function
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

    Partial Public Class ISketchSpline
    End Class

    Partial Public Class IMacroFeatureData
        '@ IMacroFeatureData.AccessSelections
        Public Function AccessSelections(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IMacroFeatureData.AccessSelections")
        End Function
        '@ IMacroFeatureData.GetIntegerByName
        Public Function GetIntegerByName(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IMacroFeatureData.GetIntegerByName")
        End Function
        '@ IMacroFeatureData.GetSelections
        Public Function GetSelections(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IMacroFeatureData.GetSelections")
        End Function
        '@ IMacroFeatureData.GetStringByName
        Public Function GetStringByName(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IMacroFeatureData.GetStringByName")
        End Function
        '@ IMacroFeatureData.ReleaseSelectionAccess
        Public Function ReleaseSelectionAccess(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IMacroFeatureData.ReleaseSelectionAccess")
        End Function
        '@ IMacroFeatureData.SetIntegerByName
        Public Function SetIntegerByName(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IMacroFeatureData.SetIntegerByName")
        End Function
        '@ IMacroFeatureData.SetSelections
        Public Function SetSelections(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IMacroFeatureData.SetSelections")
        End Function
        '@ IMacroFeatureData.SetStringByName
        Public Function SetStringByName(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IMacroFeatureData.SetStringByName")
        End Function
    End Class

    Partial Public Class IMeasure
    End Class

    Partial Public Class IModelDocExtension
        '@ IModelDocExtension.SaveAs
        Public Function SaveAs(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IModelDocExtension.SaveAs")
        End Function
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

    Partial Public Class IModelView
        '@ IModelView.Orientation3
        Public Property Orientation3(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IModelView.Orientation3")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IModelView.Orientation3")
            End Set
        End Property
    End Class

    Partial Public Class IModeler
        '@ IModeler.CreateBodyFromBox
        Public Property CreateBodyFromBox(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IModeler.CreateBodyFromBox")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IModeler.CreateBodyFromBox")
            End Set
        End Property
    End Class

    Partial Public Class IFeatureManager
        '@ IFeatureManager.EditRollback
        Public Function EditRollback(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IFeatureManager.EditRollback")
        End Function
        '@ IFeatureManager.InsertDeleteBody
        Public Function InsertDeleteBody(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IFeatureManager.InsertDeleteBody")
        End Function
        '@ IFeatureManager.InsertMacroFeature3
        Public Property InsertMacroFeature3(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IFeatureManager.InsertMacroFeature3")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IFeatureManager.InsertMacroFeature3")
            End Set
        End Property
    End Class

    Partial Public Class IModelDocExtension
        '@ IModelDocExtension.GetObjectByPersistReference3
        Public Property GetObjectByPersistReference3(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IModelDocExtension.GetObjectByPersistReference3")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IModelDocExtension.GetObjectByPersistReference3")
            End Set
        End Property
        '@ IModelDocExtension.GetPersistReference3
        Public Property GetPersistReference3(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IModelDocExtension.GetPersistReference3")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IModelDocExtension.GetPersistReference3")
            End Set
        End Property
    End Class

    Partial Public Class IComponent2
        '@ IComponent2.GetChildren
        Public Property GetChildren(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IComponent2.GetChildren")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IComponent2.GetChildren")
            End Set
        End Property
    End Class

    Partial Public Class ICustomPropertyManager
        '@ ICustomPropertyManager.Add3
        Public Function Add3(ParamArray args() As Object) As Object
            Throw New NotImplementedException("ICustomPropertyManager.Add3")
        End Function
    End Class

    Partial Public Class IModelDocExtension
        '@ IModelDocExtension.CustomPropertyManager
        Public Property CustomPropertyManager(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IModelDocExtension.CustomPropertyManager")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IModelDocExtension.CustomPropertyManager")
            End Set
        End Property
    End Class

    Partial Public Class ISketchManager
        '@ ISketchManager.Create3PointArc
        Public Function Create3PointArc(ParamArray args() As Object) As Object
            Throw New NotImplementedException("ISketchManager.Create3PointArc")
        End Function
    End Class

End Namespace
