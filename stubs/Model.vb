' Stand-in for SolidWorks: documents, their feature tree and the selection list. Entities know their
' document, so picking one selects it there with a mark, as SolidWorks does.
Imports SolidWorks.Interop.swconst

Namespace SolidWorks.Interop.sldworks

    Partial Public Class IEntity
        ''' <summary>The document that holds the entity (in an assembly: the part, see Component).</summary>
        Public Doc As ModelDoc2
        ''' <summary>The assembly component through which the entity is seen, or Nothing.</summary>
        Public Component As Component2

        ''' <summary>The selection type (swSelectType_e) under which a pick lists this entity.</summary>
        Public Overridable ReadOnly Property SelType As Integer
            Get
                Return TypeCode
            End Get
        End Property

        ''' <summary>The document in which a pick of this entity is listed.</summary>
        Protected ReadOnly Property SelectionDoc As ModelDoc2
            Get
                If Component IsNot Nothing AndAlso Component.Assembly IsNot Nothing Then Return Component.Assembly
                Return Doc
            End Get
        End Property

        ''' <summary>
        ''' ShowPopup is ignored in this stub, which never shows anything, whereas SolidWorks shows
        ''' a popup for the pick when it is True.
        ''' </summary>
        Public Function Select4(Append As Boolean, Data As SelectData, Optional ShowPopup As Boolean = False) As Boolean
            Return Select2(Append, Data)
        End Function

        ''' <summary>MarkOrData is the mark, or a SelectData that carries it.</summary>
        Public Function Select2(Append As Boolean, MarkOrData As Object) As Boolean
            Return SelectAt(Append, MarkOrData, Nothing)
        End Function

        ''' <summary>Select2 with the point where the entity was picked (Nothing: a point on it).</summary>
        Friend Function SelectAt(Append As Boolean, MarkOrData As Object, At As Double()) As Boolean
            Dim Mark As Integer = 0
            If TypeOf MarkOrData Is ISelectData Then
                Mark = CType(MarkOrData, ISelectData).Mark
            ElseIf MarkOrData IsNot Nothing Then
                Mark = CInt(MarkOrData)
            End If
            If Not Append Then SelectionDoc.SelectionManager.Items.Clear()
            SelectionDoc.SelectionManager.Add(Me, Mark, At)
            If SelectionDoc.App IsNot Nothing AndAlso SelectionDoc.App.ActivePage IsNot Nothing Then SelectionDoc.App.ActivePage.SelectedWithMark(Mark)
            Return True
        End Function

        Public Function DeSelect() As Boolean
            Return SelectionDoc.SelectionManager.Items.RemoveAll(Function(i) i.Obj Is Me) > 0
        End Function

        Public Function GetComponent() As Object
            Return Component
        End Function
    End Class

    ''' <summary>One entry of the selection list.</summary>
    Public Class SelectedItem
        Public Obj As Object
        Public Mark As Integer
        Public Type As Integer
        ''' <summary>Where the entity was picked, in model coordinates.</summary>
        Public Point As Double()
    End Class

    Partial Public Class ISelectData
        Public Property Mark As Integer
    End Class

    Partial Public Class ISelectionMgr
        Public ReadOnly Items As New List(Of SelectedItem)

        Public Shared Function SelectTypeOf(Obj As Object) As Integer
            If TypeOf Obj Is IEntity Then Return CType(Obj, IEntity).SelType
            Return 0
        End Function

        ''' <summary>
        ''' Lists a pick at the point At (Nothing: a point on the entity). An entity is listed once: a
        ''' new pick of a listed one gives it the new mark and point.
        ''' </summary>
        Public Sub Add(Obj As Object, Mark As Integer, Optional At As Double() = Nothing)
            Dim Item As SelectedItem = Items.Find(Function(i) i.Obj Is Obj)
            If Item Is Nothing Then
                Item = New SelectedItem With {.Obj = Obj, .Type = SelectTypeOf(Obj)}
                Items.Add(Item)
            End If
            Item.Mark = Mark
            Item.Point = If(At, PointOn(Obj))
        End Sub

        ''' <summary>A point on the entity: the start of a sketch segment or edge, a point itself; else the origin.</summary>
        Private Shared Function PointOn(Obj As Object) As Double()
            If TypeOf Obj Is ISketchLine Then Return CType(Obj, ISketchLine).StartPoint.ModelPoint
            If TypeOf Obj Is ISketchArc Then Return CType(Obj, ISketchArc).StartPoint.ModelPoint
            If TypeOf Obj Is ISketchSpline AndAlso CType(Obj, ISketchSpline).SplinePoints.Count > 0 Then Return CType(Obj, ISketchSpline).SplinePoints(0).ModelPoint
            If TypeOf Obj Is IEdge Then Return CType(Obj, IEdge).Curve.PointAt(CType(Obj, IEdge).Curve.StartParam)
            Return If(PointOf(Obj), New Double() {0, 0, 0})
        End Function

        Public Sub RemoveMark(Mark As Integer)
            Items.RemoveAll(Function(i) i.Mark = Mark)
        End Sub

        ''' <summary>The picks with this mark; -1 means every pick.</summary>
        Private Function WithMark(Mark As Integer) As List(Of SelectedItem)
            Return Items.FindAll(Function(i) Mark = -1 OrElse i.Mark = Mark)
        End Function

        Private Function Item(Index As Integer, Mark As Integer) As SelectedItem
            Dim List As List(Of SelectedItem) = WithMark(Mark)
            If Index < 1 OrElse Index > List.Count Then Return Nothing
            Return List(Index - 1)
        End Function

        Public Function CreateSelectData() As SelectData
            Return New SelectData
        End Function

        Public Function GetSelectedObjectCount2(Mark As Integer) As Integer
            Return WithMark(Mark).Count
        End Function

        Public Function GetSelectedObject6(Index As Integer, Mark As Integer) As Object
            Dim I As SelectedItem = Item(Index, Mark)
            Return If(I Is Nothing, Nothing, I.Obj)
        End Function

        Public Function GetSelectedObjectType3(Index As Integer, Mark As Integer) As Integer
            Dim I As SelectedItem = Item(Index, Mark)
            Return If(I Is Nothing, 0, I.Type)
        End Function

        Public Function GetSelectedObjectMark(Index As Integer) As Integer
            Dim I As SelectedItem = Item(Index, -1)
            Return If(I Is Nothing, 0, I.Mark)
        End Function

        Public Function GetSelectionPoint2(Index As Integer, Mark As Integer) As Object
            Dim I As SelectedItem = Item(Index, Mark)
            Return If(I Is Nothing, Nothing, I.Point.Clone())
        End Function

        Public Function DeSelect2(Index As Integer, Mark As Integer) As Integer
            Dim I As SelectedItem = Item(Index, Mark)
            If I Is Nothing Then Return 0
            Items.Remove(I)
            Return 1
        End Function
    End Class

    Partial Public Class IModelDoc2
        Public App As SldWorks
        ''' <summary>
        ''' Every document built directly starts with this fixed title, and assemblies and drawings
        ''' set their own fixed one. SolidWorks instead numbers each new document of a kind in turn
        ''' (Part1, Part2).
        ''' </summary>
        Public Title As String = "Part1"
        Public PathName As String = ""
        ''' <summary>The feature tree, top to bottom.</summary>
        Public ReadOnly Features As New List(Of Feature)
        Private private_SelectionMgr As New SelectionMgr
        Private private_FeatureManager As FeatureManager
        Private private_SketchManager As SketchManager
        Private private_Extension As ModelDocExtension

        Public ReadOnly Property SelectionManager As SelectionMgr
            Get
                Return private_SelectionMgr
            End Get
        End Property

        Public ReadOnly Property FeatureManager As FeatureManager
            Get
                If private_FeatureManager Is Nothing Then private_FeatureManager = New FeatureManager With {.Doc = Me}
                Return private_FeatureManager
            End Get
        End Property

        Public ReadOnly Property SketchManager As SketchManager
            Get
                If private_SketchManager Is Nothing Then private_SketchManager = New SketchManager With {.Doc = Me}
                Return private_SketchManager
            End Get
        End Property

        Public ReadOnly Property Extension As ModelDocExtension
            Get
                If private_Extension Is Nothing Then private_Extension = New ModelDocExtension With {.Doc = Me}
                Return private_Extension
            End Get
        End Property

        Public Sub ClearSelection2(All As Boolean)
            private_SelectionMgr.Items.Clear()
        End Sub

        Public Function GetTitle() As String
            Return Title
        End Function

        Public Function GetPathName() As String
            Return PathName
        End Function

        ''' <summary>Puts a feature at the end of the tree.</summary>
        Public Function AddFeature(Feat As Feature) As Feature
            Feat.Doc = Me
            Features.Add(Feat)
            Return Feat
        End Function

        Public Function FirstFeature() As Object
            Return If(Features.Count > 0, Features(0), Nothing)
        End Function
    End Class

    Partial Public Class IPartDoc
        Protected Overrides ReadOnly Property TypeCode As Integer
            Get
                Return swDocumentTypes_e.swDocPART
            End Get
        End Property
    End Class

    Partial Public Class IAssemblyDoc
        Public Sub New()
            Title = "Assem1"
        End Sub

        Protected Overrides ReadOnly Property TypeCode As Integer
            Get
                Return swDocumentTypes_e.swDocASSEMBLY
            End Get
        End Property
    End Class

    Partial Public Class IDrawingDoc
        Public Sub New()
            Title = "Draw1"
        End Sub

        Protected Overrides ReadOnly Property TypeCode As Integer
            Get
                Return swDocumentTypes_e.swDocDRAWING
            End Get
        End Property
    End Class

    Partial Public Class IComponent2
        ''' <summary>The assembly that holds the component.</summary>
        Public Assembly As AssemblyDoc
    End Class

    Partial Public Class IFeatureManager
        Public Doc As ModelDoc2
    End Class

    Partial Public Class ISketchManager
        Public Doc As ModelDoc2
        Public Property AddToDB As Boolean
        Public Property DisplayWhenAdded As Boolean = True
    End Class

    Partial Public Class IModelDocExtension
        Public Doc As ModelDoc2
    End Class

    Partial Public Class IFeature
        Public Property Name As String
        Public TypeName As String
        ''' <summary>The feature's own data object, returned by GetSpecificFeature2.</summary>
        Public Specific As Object
        Public ReadOnly SubFeatures As New List(Of Feature)
        Public Owner As Feature

        Public Function GetTypeName2() As String
            Return TypeName
        End Function

        Public Function GetSpecificFeature2() As Object
            Return If(Specific, Me)
        End Function

        Public Function GetNextFeature() As Object
            Dim i As Integer = Doc.Features.IndexOf(Me)
            Return If(i >= 0 AndAlso i < Doc.Features.Count - 1, Doc.Features(i + 1), Nothing)
        End Function

        Public Function GetFirstSubFeature() As Object
            Return If(SubFeatures.Count > 0, SubFeatures(0), Nothing)
        End Function

        Public Function GetNextSubFeature() As Object
            If Owner Is Nothing Then Return Nothing
            Dim i As Integer = Owner.SubFeatures.IndexOf(Me)
            Return If(i < Owner.SubFeatures.Count - 1, Owner.SubFeatures(i + 1), Nothing)
        End Function

        Public Function GetOwnerFeature() As Object
            Return Owner
        End Function
    End Class

End Namespace
