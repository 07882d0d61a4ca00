' Stand-in for SolidWorks: members not yet given behaviour (they throw when called).
Namespace SolidWorks.Interop.sldworks

    Partial Public Class IAssemblyDoc
        '@ IAssemblyDoc.AddComponentConfiguration
        Public Function AddComponentConfiguration(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IAssemblyDoc.AddComponentConfiguration")
        End Function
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
        '@ IFeature.GetFaces
        Public Function GetFaces(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IFeature.GetFaces")
        End Function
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
        '@ IFeatureManager.InsertRefPlane
        Public Property InsertRefPlane(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IFeatureManager.InsertRefPlane")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IFeatureManager.InsertRefPlane")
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




    Partial Public Class IModelDoc2
        '@ IModelDoc2.BlankRefGeom
        Public Function BlankRefGeom(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IModelDoc2.BlankRefGeom")
        End Function
        '@ IModelDoc2.BlankSketch
        Public Function BlankSketch(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IModelDoc2.BlankSketch")
        End Function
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
        '@ IModelDoc2.EditDelete
        Public Function EditDelete(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IModelDoc2.EditDelete")
        End Function
        '@ IModelDoc2.EditSketch
        Public Function EditSketch(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IModelDoc2.EditSketch")
        End Function
        '@ IModelDoc2.InsertLoftRefSurface2
        Public Function InsertLoftRefSurface2(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IModelDoc2.InsertLoftRefSurface2")
        End Function
        '@ IModelDoc2.Sketch3DIntersections
        Public Function Sketch3DIntersections(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IModelDoc2.Sketch3DIntersections")
        End Function
        '@ IModelDoc2.SketchConvertIsoCurves
        Public Function SketchConvertIsoCurves(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IModelDoc2.SketchConvertIsoCurves")
        End Function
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




    Partial Public Class ISketchManager
        '@ ISketchManager.CreateSpline2
        Public Function CreateSpline2(ParamArray args() As Object) As Object
            Throw New NotImplementedException("ISketchManager.CreateSpline2")
        End Function
        '@ ISketchManager.InsertSketch
        Public Function InsertSketch(ParamArray args() As Object) As Object
            Throw New NotImplementedException("ISketchManager.InsertSketch")
        End Function
        '@ ISketchManager.SketchUseEdge2
        Public Property SketchUseEdge2(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("ISketchManager.SketchUseEdge2")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("ISketchManager.SketchUseEdge2")
            End Set
        End Property
        '@ ISketchManager.CreateEquationSpline2
        Public Function CreateEquationSpline2(ParamArray args() As Object) As Object
            Throw New NotImplementedException("ISketchManager.CreateEquationSpline2")
        End Function
    End Class

    Partial Public Class ISketchSpline
        '@ ISketchSpline.GetPoints2
        Public Property GetPoints2(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("ISketchSpline.GetPoints2")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("ISketchSpline.GetPoints2")
            End Set
        End Property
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
        '@ IMeasure.Calculate
        Public Function Calculate(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IMeasure.Calculate")
        End Function
        '@ IMeasure.Distance
        Public Property Distance(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IMeasure.Distance")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IMeasure.Distance")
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




    Partial Public Class IFeatureManager
        '@ IFeatureManager.EditRollback
        Public Function EditRollback(ParamArray args() As Object) As Object
            Throw New NotImplementedException("IFeatureManager.EditRollback")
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
        '@ IModelDocExtension.CreateMeasure
        Public Property CreateMeasure(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IModelDocExtension.CreateMeasure")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IModelDocExtension.CreateMeasure")
            End Set
        End Property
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
        '@ IModelDocExtension.SelectByID2
        Public Property SelectByID2(ParamArray args() As Object) As Object
            Get
                Throw New NotImplementedException("IModelDocExtension.SelectByID2")
            End Get
            Set(value As Object)
                Throw New NotImplementedException("IModelDocExtension.SelectByID2")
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
