' Stand-in for SolidWorks: the object types of the SolidWorks API that the add-in uses.
' Each SolidWorks interface pair (IX / X) is one class chain, so that an object converts to every
' type the add-in casts it to.
Namespace SolidWorks.Interop.sldworks

    Partial Public Class IPropertyManagerPageControl
    End Class

    Partial Public Class PropertyManagerPageControl
        Inherits IPropertyManagerPageControl
    End Class

    Partial Public Class IModelDoc2
        ''' <summary>The document type (swDocumentTypes_e), not the .NET type.</summary>
        Public Shadows Function [GetType]() As Integer
            ' Returns TypeCode, which is 0 for any class here that does not override it;
            ' SolidWorks instead returns the document's actual swDocumentTypes_e value.
            Return TypeCode
        End Function
        Protected Overridable ReadOnly Property TypeCode As Integer
            Get
                Return 0
            End Get
        End Property
    End Class

    Partial Public Class ModelDoc2
        Inherits IModelDoc2
    End Class

    Partial Public Class IPartDoc
        Inherits ModelDoc2
    End Class

    Partial Public Class PartDoc
        Inherits IPartDoc
        Public Event DestroyNotify()
        Public Event NewSelectionNotify()

        ''' <summary>The part is being closed.</summary>
        Friend Sub NotifyDestroy()
            ' This stub raises DestroyNotify only when code calls NotifyDestroy; in SolidWorks the
            ' part raises it by itself as the document closes.
            RaiseEvent DestroyNotify()
        End Sub
    End Class

    Partial Public Class IAssemblyDoc
        Inherits ModelDoc2
    End Class

    Partial Public Class AssemblyDoc
        Inherits IAssemblyDoc
    End Class

    Partial Public Class IDrawingDoc
        Inherits ModelDoc2
    End Class

    Partial Public Class DrawingDoc
        Inherits IDrawingDoc
    End Class

    Partial Public Class IEntity
        ''' <summary>The selection type (swSelectType_e) of the entity, not the .NET type.</summary>
        Public Shadows Function [GetType]() As Integer
            ' Returns TypeCode, which is 0 for any class here that does not override it;
            ' SolidWorks instead reports the entity's real swSelectType_e value.
            Return TypeCode
        End Function
        Protected Overridable ReadOnly Property TypeCode As Integer
            Get
                Return 0
            End Get
        End Property
    End Class

    Partial Public Class Entity
        Inherits IEntity
    End Class

    Partial Public Class IFace
        Inherits Entity
    End Class

    Partial Public Class IFace2
        Inherits IFace
    End Class

    Partial Public Class Face2
        Inherits IFace2
    End Class

    Partial Public Class IEdge
        Inherits Entity
    End Class

    Partial Public Class Edge
        Inherits IEdge
    End Class

    Partial Public Class IVertex
        Inherits Entity
    End Class

    Partial Public Class Vertex
        Inherits IVertex
    End Class

    Partial Public Class IBody2
        Inherits Entity
    End Class

    Partial Public Class Body2
        Inherits IBody2
    End Class

    Partial Public Class IComponent2
        Inherits Entity
    End Class

    Partial Public Class Component2
        Inherits IComponent2
    End Class

    Partial Public Class ISketchPoint
        Inherits Entity
    End Class

    Partial Public Class SketchPoint
        Inherits ISketchPoint
    End Class

    Partial Public Class ISketchSegment
        Inherits Entity
        ''' <summary>The segment type (swSketchSegments_e), not the .NET type.</summary>
        Public Shadows Function [GetType]() As Integer
            ' Returns TypeCode, which is 0 for any class here that does not override it;
            ' SolidWorks instead reports the segment's real swSketchSegments_e value.
            Return TypeCode
        End Function
        Protected Overridable ReadOnly Property TypeCode As Integer
            Get
                Return 0
            End Get
        End Property
    End Class

    Partial Public Class SketchSegment
        Inherits ISketchSegment
    End Class

    Partial Public Class ISketchArc
        Inherits SketchSegment
    End Class

    Partial Public Class SketchArc
        Inherits ISketchArc
    End Class

    Partial Public Class ISketchLine
        Inherits SketchSegment
    End Class

    Partial Public Class SketchLine
        Inherits ISketchLine
    End Class

    Partial Public Class ISketchSpline
        Inherits SketchSegment
    End Class

    Partial Public Class SketchSpline
        Inherits ISketchSpline
    End Class

    Partial Public Class ISketchParabola
        Inherits SketchSegment
    End Class

    Partial Public Class SketchParabola
        Inherits ISketchParabola
    End Class

    Partial Public Class ISketchEllipse
        Inherits SketchSegment
    End Class

    Partial Public Class SketchEllipse
        Inherits ISketchEllipse
    End Class

    Partial Public Class IFeature
        Inherits Entity
    End Class

    Partial Public Class Feature
        Inherits IFeature
    End Class

    Partial Public Class ISketch
        Inherits Feature
    End Class

    Partial Public Class Sketch
        Inherits ISketch
    End Class

    Partial Public Class IRefPlane
        Inherits Feature
    End Class

    Partial Public Class RefPlane
        Inherits IRefPlane
    End Class

    Partial Public Class ISelectionMgr
    End Class

    Partial Public Class SelectionMgr
        Inherits ISelectionMgr
    End Class

    Partial Public Class ISelectData
    End Class

    Partial Public Class SelectData
        Inherits ISelectData
    End Class

    Partial Public Class IFeatureManager
    End Class

    Partial Public Class FeatureManager
        Inherits IFeatureManager
    End Class

    Partial Public Class ISketchManager
    End Class

    Partial Public Class SketchManager
        Inherits ISketchManager
    End Class

    Partial Public Class IModelDocExtension
    End Class

    Partial Public Class ModelDocExtension
        Inherits IModelDocExtension
    End Class

    Partial Public Class IModeler
    End Class

    Partial Public Class Modeler
        Inherits IModeler
    End Class

    Partial Public Class IMathUtility
    End Class

    Partial Public Class MathUtility
        Inherits IMathUtility
    End Class

    Partial Public Class IMathTransform
    End Class

    Partial Public Class MathTransform
        Inherits IMathTransform
    End Class

    Partial Public Class IMathPoint
    End Class

    Partial Public Class MathPoint
        Inherits IMathPoint
    End Class

    Partial Public Class IMathVector
    End Class

    Partial Public Class MathVector
        Inherits IMathVector
    End Class

    Partial Public Class IModelView
    End Class

    Partial Public Class ModelView
        Inherits IModelView
    End Class

    Partial Public Class IConfiguration
    End Class

    Partial Public Class Configuration
        Inherits IConfiguration
    End Class

    Partial Public Class IConfigurationManager
    End Class

    Partial Public Class ConfigurationManager
        Inherits IConfigurationManager
    End Class

    Partial Public Class IDimension
    End Class

    Partial Public Class Dimension
        Inherits IDimension
    End Class

    Partial Public Class IDisplayDimension
    End Class

    Partial Public Class DisplayDimension
        Inherits IDisplayDimension
    End Class

    Partial Public Class IDimensionTolerance
    End Class

    Partial Public Class DimensionTolerance
        Inherits IDimensionTolerance
    End Class

    Partial Public Class IMacroFeatureData
    End Class

    Partial Public Class MacroFeatureData
        Inherits IMacroFeatureData
    End Class

    Partial Public Class ICoordinateSystemFeatureData
    End Class

    Partial Public Class CoordinateSystemFeatureData
        Inherits ICoordinateSystemFeatureData
    End Class

    Partial Public Class ICurve
    End Class

    Partial Public Class Curve
        Inherits ICurve
    End Class

    Partial Public Class ISurface
    End Class

    Partial Public Class Surface
        Inherits ISurface
    End Class

    Partial Public Class IMeasure
    End Class

    Partial Public Class Measure
        Inherits IMeasure
    End Class

    Partial Public Class IExportPdfData
    End Class

    Partial Public Class ExportPdfData
        Inherits IExportPdfData
    End Class

    Partial Public Class ICommandManager
    End Class

    Partial Public Class CommandManager
        Inherits ICommandManager
    End Class

    Partial Public Class ICommandGroup
    End Class

    Partial Public Class CommandGroup
        Inherits ICommandGroup
    End Class

    Partial Public Class ISldWorks
    End Class

    Partial Public Class SldWorks
        Inherits ISldWorks
    End Class

    Partial Public Class ICustomPropertyManager
    End Class

    Partial Public Class CustomPropertyManager
        Inherits ICustomPropertyManager
    End Class

    Partial Public Class IPropertyManagerPage2
    End Class

    Partial Public Class PropertyManagerPage2
        Inherits IPropertyManagerPage2
    End Class

    Partial Public Class IPropertyManagerPageGroup
    End Class

    Partial Public Class PropertyManagerPageGroup
        Inherits IPropertyManagerPageGroup
    End Class

    Partial Public Class IPropertyManagerPageSelectionbox
        Inherits PropertyManagerPageControl
    End Class

    Partial Public Class PropertyManagerPageSelectionbox
        Inherits IPropertyManagerPageSelectionbox
    End Class

    Partial Public Class IPropertyManagerPageCheckbox
        Inherits PropertyManagerPageControl
    End Class

    Partial Public Class PropertyManagerPageCheckbox
        Inherits IPropertyManagerPageCheckbox
    End Class

    Partial Public Class IPropertyManagerPageOption
        Inherits PropertyManagerPageControl
    End Class

    Partial Public Class PropertyManagerPageOption
        Inherits IPropertyManagerPageOption
    End Class

    Partial Public Class IPropertyManagerPageNumberbox
        Inherits PropertyManagerPageControl
    End Class

    Partial Public Class PropertyManagerPageNumberbox
        Inherits IPropertyManagerPageNumberbox
    End Class

    Partial Public Class IPropertyManagerPageLabel
        Inherits PropertyManagerPageControl
    End Class

    Partial Public Class PropertyManagerPageLabel
        Inherits IPropertyManagerPageLabel
    End Class

    Partial Public Class IPropertyManagerPageTextbox
        Inherits PropertyManagerPageControl
    End Class

    Partial Public Class PropertyManagerPageTextbox
        Inherits IPropertyManagerPageTextbox
    End Class

    Partial Public Class IPropertyManagerPageCombobox
        Inherits PropertyManagerPageControl
    End Class

    Partial Public Class PropertyManagerPageCombobox
        Inherits IPropertyManagerPageCombobox
    End Class

    Partial Public Class IPropertyManagerPageButton
        Inherits PropertyManagerPageControl
    End Class

    Partial Public Class PropertyManagerPageButton
        Inherits IPropertyManagerPageButton
    End Class

End Namespace
