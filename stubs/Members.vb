' Stand-in for SolidWorks: members not yet given behaviour (they throw when called).
Namespace SolidWorks.Interop.sldworks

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

End Namespace
