' Turns every solid body of the active part into surfaces: each face is copied as a zero-distance
' offset surface and then deleted from its solid, and a body whose only face cannot be deleted is
' removed whole. The feature that is last in the tree beforehand marks where the new features
' start. Afterwards, everything after it is selected and gathered into one new folder.
Imports SolidWorks.Interop
Imports SolidWorks.Interop.swconst

Public Class ConvertSolidToSurfacesClass
  Private Part As SldWorks.IModelDoc2
  Private SelMgr As SldWorks.ISelectionMgr
  Private swModeler As SldWorks.Modeler
  Private sStr As myConvertSolidToSurfaces_Strings ' SW2016

  Public Sub New()
    sStr = _LangStr.ConvertSolidToSurfaces_utility ' SW2016
  End Sub


  Public Sub ConvertSolidToSurfaces(ByVal swApp As SldWorks.SldWorks)
    Dim Face As Object
    Dim BodyFeat As SldWorks.IFeature
    Dim swBody As SldWorks.IBody2
    Dim swFace As SldWorks.IFace2
    Dim swFeatMgr As SldWorks.FeatureManager
    Dim swSelData As SldWorks.ISelectData
    Dim nextFeat As SldWorks.IFeature
    Dim NewFolder As SldWorks.IFeature

    Part = swApp.ActiveDoc
    swFeatMgr = Part.FeatureManager
    SelMgr = Part.SelectionManager
    swModeler = swApp.GetModeler

    swSelData = SelMgr.CreateSelectData
    Part.ClearSelection2(True)
    ' Taken before any change, so every feature that follows it afterwards is one this run
    ' created.
    BodyFeat = Part.FeatureByPositionReverse(0)

    Dim SolidBodies As Object = Part.GetBodies2(swBodyType_e.swSolidBody, True)
    ' A part without solid bodies, such as one already converted, has nothing to convert.
    If SolidBodies Is Nothing Then Exit Sub
    For Each swBody In SolidBodies
      For Each Face In swBody.GetFaces
        Face.Select4(True, swSelData)
        Part.InsertOffsetSurface(0.0#, False) ' Creates error has Marked "Exclude from materials" 
        Part.ClearSelection2(True)
        Face.Select4(True, swSelData)
        If Part.InsertDeleteFace2(0) = False Then
          swFace = Face
          swBody = swFace.GetBody
          'Check that there will not be an empty solid
          If swBody.GetFaceCount = 1 Then
            Part.ClearSelection2(True)
            swBody.Select2(True, swSelData)
            Part.FeatureManager.InsertDeleteBody()
            Part.ClearSelection2(True)
          End If
        End If
        Part.ClearSelection2(True)
      Next Face
    Next swBody
    

    nextFeat = BodyFeat.GetNextFeature

    ' Each Select2 call appends to the selection, so the loop leaves all new features selected for
    ' the folder insert below, which wraps them.
    While Not nextFeat Is Nothing
      nextFeat.Select2(True, -1)
      nextFeat = nextFeat.GetNextFeature
    End While
    NewFolder = swFeatMgr.InsertFeatureTreeFolder2(swFeatureTreeFolderType_e.swFeatureTreeFolder_Containing)
    NewFolder.Name = sStr.FolderName.ts() 'SW2016 "Curves"
  End Sub


End Class
