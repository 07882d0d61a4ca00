' Turns each selected face into its own surface and then removes that face from its solid body.
' ConvertFaceToSurface copies the face selections into an array and makes two passes over it. The
' first pass makes a zero-distance offset surface from each face. The second pass deletes each
' face, and deletes the whole body instead when the delete fails and the face is the body's only
' face.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Public Class ConvertFaceToSurfaceClass
    Dim Part As ModelDoc2
    Dim SelMgr As SelectionMgr
    Dim swModeler As Modeler

    Public Sub ConvertFaceToSurface(ByVal swApp As SldWorks)

        Part = swApp.ActiveDoc
        SelMgr = Part.SelectionManager
        swModeler = swApp.GetModeler
        Dim SelData As SelectData
        Dim Selected_Objects_count As Integer
        Dim Selected_object As Object

        SelData = SelMgr.CreateSelectData
        Selected_Objects_count = SelMgr.GetSelectedObjectCount2(-1)
        ' Sized to the full selection count, and slot i-1 matches selection index i, so non-face
        ' selections leave Nothing entries that both passes skip; with an empty selection the
        ' bound is -1 and neither loop runs.
        Dim vFaceArray(Selected_Objects_count - 1) As IFace2
        If Selected_Objects_count <> 0 Then
            For i As Integer = 1 To Selected_Objects_count

                Selected_object = SelMgr.GetSelectedObject6(i, -1)
                If SelMgr.GetSelectedObjectType3(i, -1) = swSelectType_e.swSelFACES Then

                    vFaceArray(i - 1) = Selected_object

                End If

            Next i
        End If
        ' Select4 with True appends to the selection, so clearing here and after each step keeps
        ' every offset or delete limited to one face.
        Part.ClearSelection2(True)
        'Create offset surfaces from the faces first
        For FaceIndex = 0 To UBound(vFaceArray)
            If Not vFaceArray(FaceIndex) Is Nothing Then

                vFaceArray(FaceIndex).Select4(True, SelData)
                Part.InsertOffsetSurface(0, False)
                Part.ClearSelection2(True)

            End If
        Next

        'Then delete the faces
        For FaceIndex = 0 To UBound(vFaceArray)
            If Not vFaceArray(FaceIndex) Is Nothing Then

                vFaceArray(FaceIndex).Select4(True, SelData)
                Dim boolstatus As Boolean
                boolstatus = Part.InsertDeleteFace2(0)
                Part.ClearSelection2(True)

                If boolstatus = False Then '(Deleting face)
                    Dim swBody As Body2
                    swBody = vFaceArray(FaceIndex).GetBody
                    ' A failed delete on a one-face body is handled by deleting that body; a
                    ' failed delete on a body with more faces leaves it unchanged.
                    If swBody.GetFaceCount = 1 Then
                        Part.ClearSelection2(True)
                        swBody.Select2(True, SelData)
                        Part.FeatureManager.InsertDeleteBody()
                        Part.ClearSelection2(True)
                    End If
                End If
            End If
        Next

    End Sub

End Class
