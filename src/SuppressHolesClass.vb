''' <summary>
''' Creates a configuration named by the localized NoHolesConfigurationName string and, in it,
''' suppresses hole features and those cut features whose profile sketch holds only full circles.
''' DetectSuppressPart is the entry point: it asks the user to confirm, then uses the active
''' document and its edit target to decide which part documents to process. For each part it adds
''' the configuration and passes the part to SuppressFeatures, which walks the feature tree and asks
''' IsFeatureSuitable about each cut. Class-level fields carry state between these calls, so
''' SuppressFeatures relies on DetectSuppressPart having set CurrentDocument first.
''' </summary>
Public Class SuppressHolesClass

    Dim swSelMgr As SolidWorks.Interop.sldworks.SelectionMgr
    Dim CurrentDocument As SolidWorks.Interop.sldworks.IModelDoc2
    Dim CurrentAssy As SolidWorks.Interop.sldworks.IAssemblyDoc
    Dim ActiveDocument As SolidWorks.Interop.sldworks.IModelDoc2

    Dim CurrentPart As SolidWorks.Interop.sldworks.IPartDoc
    Dim boolstatus As Boolean

    Dim Selected_Objects_count As Integer
    Dim vSelectedObjects As Object
    ''' <summary>
    ''' Components to process when the user has a selection; it grows one slot at a time with ReDim
    ''' Preserve, and ComponentsCounter holds how many slots are filled.
    ''' </summary>
    Dim vTargetComponents() As SolidWorks.Interop.sldworks.IComponent2
    Dim vAllComponents As Object
    Dim vComponent As SolidWorks.Interop.sldworks.IComponent2
    Dim ComponentsCounter As Integer = 0


    Dim SelectedEdge As SolidWorks.Interop.sldworks.IEdge
    Dim SelectedFace As SolidWorks.Interop.sldworks.IFace2
    Dim SelectedVertex As SolidWorks.Interop.sldworks.IVertex
    Dim SelectedEntity As SolidWorks.Interop.sldworks.IEntity

    ''' <summary>
    ''' Picks a path from the active document type and its edit target: an assembly with a
    ''' selection, an assembly with nothing selected, a part being edited in the context of an
    ''' assembly, or a standalone part. Unless the user declines the prompt, the top-level document
    ''' is rebuilt at the end.
    ''' </summary>
    Public Sub DetectSuppressPart(ByVal SwApp As SolidWorks.Interop.sldworks.SldWorks)

        Dim myLangStrSuppressHoles As mySuppressHoles_Strings = DataContainer._LangStr.SuppressHoles_utility

        Dim errorCode As Long
        Dim SelectData As SolidWorks.Interop.sldworks.ISelectData
        CurrentDocument = SwApp.ActiveDoc

        ' SelectData is created once and passed to every Select4 call below.
        swSelMgr = CurrentDocument.SelectionManager
        SelectData = swSelMgr.CreateSelectData

        ' Only parts and assemblies get the prompt, and any answer other than Yes, including
        ' Cancel, leaves without changes. Other document types skip the prompt and only reach the
        ' rebuild.
        If CurrentDocument.GetType = SolidWorks.Interop.swconst.swDocumentTypes_e.swDocPART Or CurrentDocument.GetType = SolidWorks.Interop.swconst.swDocumentTypes_e.swDocASSEMBLY Then
            Dim userAnswer As MsgBoxResult = MsgBox(String.Format(myLangStrSuppressHoles.MsgBox_DoYouWantToContinue.ts(), myLangStrSuppressHoles.NoHolesConfigurationName.ts()), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Information, My.Application.Info.ProductName)
            If userAnswer <> MsgBoxResult.Yes Then Exit Sub
        End If

        If CurrentDocument.GetType = SolidWorks.Interop.swconst.swDocumentTypes_e.swDocASSEMBLY Then
            CurrentAssy = CurrentDocument
            ' GetEditTarget returns the document currently being edited, which differs from the
            ' top assembly when a part or subassembly is edited in context.
            ActiveDocument = CurrentAssy.GetEditTarget
            If ActiveDocument.GetType = SolidWorks.Interop.swconst.swDocumentTypes_e.swDocASSEMBLY Then

                ' A mark of -1 counts selections with any mark. Selection indices in the calls
                ' below start at 1, hence i + 1.
                Selected_Objects_count = swSelMgr.GetSelectedObjectCount2(-1)

                If Selected_Objects_count > 0 Then

                    For i = 0 To Selected_Objects_count - 1

                        Dim my_EntType As Integer = swSelMgr.GetSelectedObjectType3(i + 1, -1)

                        Select Case my_EntType

                            ' Edges, faces and vertices stand for the component that owns them. A
                            ' selection that GetSelectedObject6 returns as Nothing is skipped
                            ' without taking a slot.
                            Case SolidWorks.Interop.swconst.swSelectType_e.swSelEDGES, SolidWorks.Interop.swconst.swSelectType_e.swSelFACES, SolidWorks.Interop.swconst.swSelectType_e.swSelVERTICES
                                SelectedEntity = swSelMgr.GetSelectedObject6(i + 1, -1)
                                If SelectedEntity Is Nothing Then Continue For
                                ReDim Preserve vTargetComponents(ComponentsCounter)
                                vTargetComponents(ComponentsCounter) = SelectedEntity.GetComponent
                                ComponentsCounter += 1

                            Case SolidWorks.Interop.swconst.swSelectType_e.swSelCOMPONENTS
                                ReDim Preserve vTargetComponents(ComponentsCounter)
                                vTargetComponents(ComponentsCounter) = swSelMgr.GetSelectedObject6(i + 1, -1)
                                ComponentsCounter += 1

                        End Select

                    Next

                    ' For each collected component the order matters: select it, add the
                    ' configuration to the selected component, open it for in-context editing with
                    ' EditPart2, suppress its features, then return to the assembly with
                    ' EditAssembly. Components whose GetModelDoc2 gives Nothing or a non-part
                    ' document are passed over.
                    For i = 0 To ComponentsCounter - 1
                        ActiveDocument = vTargetComponents(i).GetModelDoc2
                        If Not ActiveDocument Is Nothing Then
                            If ActiveDocument.GetType = SolidWorks.Interop.swconst.swDocumentTypes_e.swDocPART Then
                                CurrentPart = ActiveDocument
                                boolstatus = vTargetComponents(i).Select4(True, SelectData, False)
                                ' The two option flags are distinct bits, so adding them gives the
                                ' same value as combining them with Or.
                                CurrentAssy.AddComponentConfiguration(myLangStrSuppressHoles.NoHolesConfigurationName.ts(), "", "", SolidWorks.Interop.swconst.swConfigurationOptions2_e.swConfigOption_SuppressByDefault + SolidWorks.Interop.swconst.swConfigurationOptions2_e.swConfigOption_InheritProperties)
                                errorCode = CurrentAssy.EditPart2(True, True, errorCode)
                                SuppressFeatures(CurrentPart)
                                CurrentAssy.EditAssembly()
                            End If
                        End If
                    Next

                Else

                    ' With nothing selected, every part component is processed; passing False asks
                    ' for components at all levels, not only the top level.
                    vAllComponents = CurrentAssy.GetComponents(False)

                    ' A Nothing result turns the upper bound into -1, so an empty assembly runs
                    ' zero iterations.
                    For i = 0 To If(vAllComponents Is Nothing, -1, UBound(vAllComponents))

                        ActiveDocument = vAllComponents(i).GetModelDoc2

                        If Not ActiveDocument Is Nothing Then
                            If ActiveDocument.GetType = SolidWorks.Interop.swconst.swDocumentTypes_e.swDocPART Then
                                CurrentPart = ActiveDocument
                                boolstatus = vAllComponents(i).Select4(True, SelectData, False)
                                CurrentAssy.AddComponentConfiguration(myLangStrSuppressHoles.NoHolesConfigurationName.ts(), "", "", SolidWorks.Interop.swconst.swConfigurationOptions2_e.swConfigOption_SuppressByDefault + SolidWorks.Interop.swconst.swConfigurationOptions2_e.swConfigOption_InheritProperties)
                                errorCode = CurrentAssy.EditPart2(True, True, errorCode)
                                SuppressFeatures(CurrentPart)
                                CurrentAssy.EditAssembly()
                            End If
                        End If

                    Next

                End If

            ElseIf ActiveDocument.GetType = SolidWorks.Interop.swconst.swDocumentTypes_e.swDocPART Then
                ' A part is already open in context. Editing switches back to the assembly so the
                ' component can be selected and given the configuration, then the part is reopened
                ' with EditPart2 before its features are suppressed, which leaves it in context
                ' editing as it was on entry.
                CurrentPart = ActiveDocument
                vComponent = CurrentAssy.GetEditTargetComponent
                CurrentAssy.EditAssembly()
                boolstatus = vComponent.Select4(True, SelectData, False)
                CurrentAssy.AddComponentConfiguration(myLangStrSuppressHoles.NoHolesConfigurationName.ts(), "", "", SolidWorks.Interop.swconst.swConfigurationOptions2_e.swConfigOption_SuppressByDefault + SolidWorks.Interop.swconst.swConfigurationOptions2_e.swConfigOption_InheritProperties)
                boolstatus = vComponent.Select4(True, SelectData, False)
                errorCode = CurrentAssy.EditPart2(True, True, errorCode)
                SuppressFeatures(CurrentPart)
            End If

        ElseIf CurrentDocument.GetType = SolidWorks.Interop.swconst.swDocumentTypes_e.swDocPART Then
            ' A standalone part gets the configuration directly, with an options value of 0, and
            ' then has its features suppressed.
            CurrentPart = CurrentDocument
            CurrentDocument.IAddConfiguration3(myLangStrSuppressHoles.NoHolesConfigurationName.ts(), "", "", 0)
            SuppressFeatures(CurrentPart)
        End If

        ' Rebuilds the top-level document after all suppression is done.
        CurrentDocument.EditRebuild3()

    End Sub
    ''' <summary>
    ''' Walks the top-level features from FirstFeature through GetNextFeature and suppresses each
    ''' hole-wizard or sketch-hole feature, and each cut feature that IsFeatureSuitable accepts. The
    ''' parameter shadows the class field of the same name. The redraw uses CurrentDocument's active
    ''' view, so DetectSuppressPart must set that field first; a Nothing part still gets the redraw.
    ''' </summary>
    Public Sub SuppressFeatures(ByRef ActiveDocument As SolidWorks.Interop.sldworks.IPartDoc)

        Dim swFeature As SolidWorks.Interop.sldworks.IFeature
        Dim CurrentModelView As SolidWorks.Interop.sldworks.IModelView = CurrentDocument.ActiveView

        If Not ActiveDocument Is Nothing Then
            swFeature = ActiveDocument.FirstFeature
            Do While Not swFeature Is Nothing
                If swFeature.GetTypeName2 = "HoleWzd" Or swFeature.GetTypeName2 = "SketchHole" Then
                    ' swThisConfiguration limits suppression to the active configuration, so other
                    ' configurations keep the feature.
                    boolstatus = swFeature.ISetSuppression2(SolidWorks.Interop.swconst.swFeatureSuppressionAction_e.swSuppressFeature, SolidWorks.Interop.swconst.swInConfigurationOpts_e.swThisConfiguration, 0, vbNullString)
                End If
                If swFeature.GetTypeName2 = "ICE" Or swFeature.GetTypeName2 = "Cut" Then

                    If IsFeatureSuitable(swFeature) Then
                        boolstatus = swFeature.ISetSuppression2(SolidWorks.Interop.swconst.swFeatureSuppressionAction_e.swSuppressFeature, SolidWorks.Interop.swconst.swInConfigurationOpts_e.swThisConfiguration, 0, vbNullString)
                    End If
                End If
                swFeature = swFeature.GetNextFeature
            Loop
        End If
        CurrentModelView.GraphicsRedraw(vbNullString)
    End Sub
    ''' <summary>
    ''' Accepts a cut only when its first profile sketch has nothing but full circles among its
    ''' non-construction segments. Example: two circles plus a construction centerline give True,
    ''' while one circle plus a line gives False when the line is reached. A profile with only
    ''' construction geometry also gives True, and a feature with no ProfileFeature sub-feature
    ''' gives False.
    ''' </summary>
    Public Function IsFeatureSuitable(ByRef Feature As SolidWorks.Interop.sldworks.IFeature) As Boolean

        Dim SubFeature As SolidWorks.Interop.sldworks.IFeature
        Dim Sketch As SolidWorks.Interop.sldworks.ISketch
        Dim vSketchSegments_collection As Object
        Dim SketchSegment As SolidWorks.Interop.sldworks.SketchSegment

        SubFeature = Feature.GetFirstSubFeature
        Do Until SubFeature Is Nothing
            If SubFeature.GetTypeName2 = "ProfileFeature" Then
                Sketch = SubFeature.GetSpecificFeature2
                If Not Sketch Is Nothing Then
                    vSketchSegments_collection = Sketch.GetSketchSegments()
                    For i = 0 To UBound(vSketchSegments_collection)
                        SketchSegment = vSketchSegments_collection(i)
                        If Not SketchSegment.ConstructionGeometry Then

                            ' Only arcs are cast to SketchArc; every other type falls through to
                            ' the rejection below.
                            If SketchSegment.GetType = SolidWorks.Interop.swconst.swSketchSegments_e.swSketchARC Then
                                Dim SketchArc As SolidWorks.Interop.sldworks.SketchArc = SketchSegment
                                ' IsCircle is nonzero for a full circle and zero for a partial
                                ' arc, which then falls through to the rejection.
                                If SketchArc.IsCircle <> 0 Then
                                    Continue For
                                End If
                            End If

                            Return False


                        End If
                    Next

                    ' Reached only when every segment was either construction geometry or a full
                    ' circle.
                    Return True
                End If

            End If

            SubFeature = SubFeature.GetNextSubFeature
        Loop

        Return False

    End Function

End Class
