' Stand-in for SolidWorks: editing a component's part in the context of an assembly, the document's
' view and rebuild, which regenerates the macro features. Switching between part and assembly editing
' clears the selection.
Imports SolidWorks.Interop.swconst

Namespace SolidWorks.Interop.sldworks

    Partial Public Class IAssemblyDoc
        Private private_EditTargetComponent As Component2

        ''' <summary>The document being edited: the part of the component edited in context, else the assembly.</summary>
        Public Function GetEditTarget() As Object
            If private_EditTargetComponent IsNot Nothing Then Return private_EditTargetComponent.Model
            Return Me
        End Function

        Public Function GetEditTargetComponent() As Object
            Return private_EditTargetComponent
        End Function

        ''' <summary>
        ''' Edits the part of the first selected component (or of the component of a selected entity) in
        ''' context. Returns 0 when it does, 1 when nothing fits.
        ''' </summary>
        Public Function EditPart2(Silent As Boolean, AllowReadOnly As Boolean, ByRef Information As Integer) As Integer
            Information = 0
            For Each Item As SelectedItem In SelectionManager.Items
                Dim C As Component2 = TryCast(Item.Obj, Component2)
                If C Is Nothing AndAlso TypeOf Item.Obj Is IEntity Then C = CType(Item.Obj, IEntity).Component
                If C IsNot Nothing Then
                    private_EditTargetComponent = C
                    ClearSelection2(True)
                    Return 0
                End If
            Next
            Return 1
        End Function

        ''' <summary>Returns from editing a part in context to editing the assembly.</summary>
        Public Sub EditAssembly()
            private_EditTargetComponent = Nothing
            ClearSelection2(True)
        End Sub
    End Class

    Partial Public Class IModelView
        ''' <summary>How often the view was redrawn.</summary>
        Public RedrawCount As Integer

        Public Sub GraphicsRedraw(RECT As Object)
            RedrawCount += 1
        End Sub
    End Class

    Partial Public Class IModelDoc2
        Private private_ActiveView As ModelView
        ''' <summary>How often the document was rebuilt.</summary>
        Public RebuildCount As Integer

        Public ReadOnly Property ActiveView As Object
            Get
                If private_ActiveView Is Nothing Then private_ActiveView = New ModelView
                Return private_ActiveView
            End Get
        End Property

        ''' <summary>Rebuilds the document: each macro feature is regenerated, in feature order.</summary>
        Public Function EditRebuild3() As Boolean
            RebuildCount += 1
            Dim Rebuilt As Boolean = True
            For Each Feat As Feature In Features.FindAll(Function(f) f.TypeName = "MacroFeature")
                Rebuilt = Feat.Regenerate() AndAlso Rebuilt
            Next
            Return Rebuilt
        End Function
    End Class

End Namespace
