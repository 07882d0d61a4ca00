' Stand-in for SolidWorks: what the selection jobs and the coordinate-system matrix use besides the core:
' features seen through an assembly component, and the host's removal of a pick from a selection box.
' It is not SolidWorks.
Imports System.Linq
Imports SolidWorks.Interop.swconst

Namespace SolidWorks.Interop.sldworks

    Partial Public Class IComponent2
        Private ReadOnly private_Features As New Dictionary(Of String, Feature)

        ''' <summary>
        ''' The part's feature with this name as the assembly sees it through this component: the
        ''' same data, with Component set, so a pick of it is listed in the assembly. Nothing when
        ''' the part has no such feature.
        ''' </summary>
        Public Function FeatureByName(Name As String) As Object
            If Not private_Features.ContainsKey(Name) Then
                Dim Own As Feature = Model.Features.Find(Function(f) f.Name = Name)
                If Own Is Nothing Then Return Nothing
                private_Features(Name) = New Feature With {.Name = Own.Name, .TypeName = Own.TypeName, .Specific = Own.Specific, .Definition = Own.Definition, .Doc = Model, .Component = Me}
            End If
            Return private_Features(Name)
        End Function
    End Class

    Partial Public Class IPropertyManagerPage2
        ''' <summary>
        ''' A program selected something with Mark while the page is open: as for a pick, the box
        ''' with that mark tells the handler its list changed (SolidWorks does so for selections
        ''' made through the API, e.g. Select2 or SelectByID2).
        ''' </summary>
        Friend Sub SelectedWithMark(Mark As Integer)
            If Not IsOpen OrElse Mark = 0 Then Exit Sub
            For Each Box As PropertyManagerPageSelectionbox In Controls.Values.OfType(Of PropertyManagerPageSelectionbox)().Where(Function(b) b.Mark = Mark).ToList()
                Handler.OnSelectionboxListChanged(Box.Id, Box.ItemCount)
            Next
        End Sub

        ''' <summary>
        ''' The user removes a pick from this selection box: it leaves the selection list and the
        ''' handler's OnSelectionboxListChanged runs.
        ''' </summary>
        Public Sub Unpick(Id As Integer, Entity As Object)
            Dim Box As PropertyManagerPageSelectionbox = CType(Controls(Id), PropertyManagerPageSelectionbox)
            Dim Doc As ModelDoc2 = App.ActiveDoc
            Doc.SelectionManager.Items.RemoveAll(Function(i) i.Obj Is Entity AndAlso i.Mark = Box.Mark)
            Handler.OnSelectionboxListChanged(Id, Box.ItemCount)
        End Sub
    End Class

End Namespace
