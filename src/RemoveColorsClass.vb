' Strips face colour overrides from part geometry, either in the active part or in part components
' of the active assembly. DetectRemoveColorsPart picks which parts to process: the components
' behind the selected faces, edges, vertices or components, every part component when nothing is
' selected, or the part being edited in context. Each assembly component is selected and opened
' for in-context editing before RemoveColors runs on it, and editing returns to the assembly
' afterwards. RemoveColors asks for confirmation, clears the colour of every face of each visible
' body, then clears the selection and redraws the view that DetectRemoveColorsPart stored in
' ModelView.
Imports System
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished
Public Class RemoveColorsClass
    Dim swSelMgr As SelectionMgr

    Dim CurrentDocument As IModelDoc2
    Dim CurrentAssy As IAssemblyDoc
    Dim ActiveDocument As IModelDoc2
    Dim CurrentPart As IPartDoc
    Dim boolstatus As Boolean
    Dim ModelView As IModelView

    Dim Selected_Objects_count As Integer
    Dim vSelectedObjects As Object 'array of 3D model objects (entities)
    ''' <summary>
    ''' Grows by one slot per collected component through ReDim Preserve, while ComponentsCounter
    ''' counts the filled slots and bounds the processing loop.
    ''' </summary>
    Dim vTargetComponents() As IComponent2 'array of selected components (array elements should be defined)
    Dim vAllComponents As Object 'array of components (their data types should be defined, Type IComponent2)
    Dim vComponent As IComponent2
    Dim ComponentsCounter As Integer = 0
    Dim SelectedEdge As IEdge
    Dim SelectedFace As IFace2
    Dim SelectedVertex As IVertex
    Dim SelectedEntity As IEntity

    Sub New()
    End Sub
    Public Sub DetectRemoveColorsPart(ByVal SwApp As SldWorks)

        Dim lErrors As Long
        Dim lWarnings As Long

        CurrentDocument = SwApp.ActiveDoc

        ModelView = CurrentDocument.ActiveView
        swSelMgr = CurrentDocument.SelectionManager
        Dim swSelData As ISelectData = swSelMgr.CreateSelectData


        If CurrentDocument.GetType = swDocumentTypes_e.swDocASSEMBLY Then
            CurrentAssy = CurrentDocument
            ' GetEditTarget gives the document being edited. While a component is edited in
            ' context, that is a part rather than the assembly, and the ElseIf further down
            ' handles that case.
            ActiveDocument = CurrentAssy.GetEditTarget
            If ActiveDocument.GetType = swDocumentTypes_e.swDocASSEMBLY Then
                Dim SelectedObjectCounter As Integer
                Dim SelectedObjectData As Object
                Dim SelectedObjectTypeValue As Integer
                Dim positionCounter As Integer


                ' Find out which components are affected
                Selected_Objects_count = swSelMgr.GetSelectedObjectCount2(-1)


                If Selected_Objects_count > 0 Then
                    For SelectedObjectCounter = 0 To Selected_Objects_count - 1
                        ' Selection indices are 1-based, hence the +1, and the -1 mark argument
                        ' matches selections of any mark.
                        SelectedObjectTypeValue = swSelMgr.GetSelectedObjectType3(SelectedObjectCounter + 1, -1)
                        ' In most cases, it will be that the FIRST selected component is the "owner" of the feature IF the component is at the bottom of the "visibility control tree" 
                        ' BUT - it is not necesarily the only one, of course
                        Select Case SelectedObjectTypeValue
                            Case swSelectType_e.swSelEDGES, swSelectType_e.swSelFACES, swSelectType_e.swSelVERTICES
                                SelectedEntity = swSelMgr.GetSelectedObject6(SelectedObjectCounter + 1, -1)
                                If SelectedEntity Is Nothing Then
                                    Continue For
                                Else
                                    ' Two picked faces on one component add that component twice,
                                    ' so it is processed and confirmed twice.
                                    ReDim Preserve vTargetComponents(ComponentsCounter)
                                    vTargetComponents(ComponentsCounter) = SelectedEntity.GetComponent
                                    ComponentsCounter += 1
                                End If
                            Case swSelectType_e.swSelCOMPONENTS
                                ReDim Preserve vTargetComponents(ComponentsCounter)
                                vTargetComponents(ComponentsCounter) = swSelMgr.GetSelectedObject6(SelectedObjectCounter + 1, -1)
                                ComponentsCounter += 1
                        End Select
                    Next
                    For positionCounter = 0 To ComponentsCounter - 1
                        ' Only components whose model resolves to a part document are processed.
                        ' Subassemblies and components with no model document are skipped.
                        ActiveDocument = vTargetComponents(positionCounter).GetModelDoc2
                        If Not ActiveDocument Is Nothing Then
                            If ActiveDocument.GetType = swDocumentTypes_e.swDocPART Then
                                CurrentPart = ActiveDocument


                                Dim outError As Long
                                ' EditPart2 opens the selected component for in-context editing,
                                ' so the component is selected first. EditAssembly then returns
                                ' editing to the assembly before the next component.
                                boolstatus = vTargetComponents(positionCounter).Select4(True, swSelData, False)
                                outError = CurrentAssy.EditPart2(True, True, lErrors)
                                ' RemoveColors asks for confirmation once per part, so declining
                                ' skips only this component and the loop goes on.
                                RemoveColors(CurrentPart)
                                CurrentAssy.EditAssembly()

                            End If
                        End If
                    Next positionCounter
                Else 'Deal with all the components

                    Dim vAllComponents_counter As Integer

                    ' False asks for components at every level, not only the top level, so parts
                    ' inside subassemblies are reached too.
                    vAllComponents = CurrentAssy.GetComponents(False)

                    ' For a three-element array UBound is 2 and the loop runs 0 to 2. With no
                    ' components the bound is -1 and the loop body never runs.
                    vAllComponents_counter = If(vAllComponents Is Nothing, -1, UBound(vAllComponents))

                    For positionCounter = 0 To vAllComponents_counter

                        ActiveDocument = vAllComponents(positionCounter).GetModelDoc2

                        If Not ActiveDocument Is Nothing Then

                            If ActiveDocument.GetType = swDocumentTypes_e.swDocPART Then

                                CurrentPart = ActiveDocument


                                Dim outError As Long
                                boolstatus = vAllComponents(positionCounter).Select4(True, swSelData, False)
                                outError = CurrentAssy.EditPart2(True, True, lErrors)
                                RemoveColors(CurrentPart)
                                CurrentAssy.EditAssembly()

                            End If
                        End If

                    Next positionCounter

                End If

            ElseIf ActiveDocument.GetType = swDocumentTypes_e.swDocPART Then
                CurrentPart = ActiveDocument
                ' A part is already open for in-context editing here, so colours are removed from
                ' it directly, without selecting a component or switching edit targets.
                RemoveColors(CurrentPart)
            End If

            '#### If user selects a part and vice-versa
        ElseIf CurrentDocument.GetType = swDocumentTypes_e.swDocPART Then

            CurrentPart = CurrentDocument

            RemoveColors(CurrentPart)
        End If
        ' A single rebuild of the top document after every part has been processed.
        CurrentDocument.EditRebuild3()

    End Sub
    Public Sub RemoveColors(ByRef ActiveDocument As IPartDoc)
        Dim Bodies As Object
        Dim swBody As IBody2
        Dim swFace As IFace2
        Dim vRes As Object
        Dim i As Integer
        Dim strColor As String
        Dim Color() As Double
        Dim RGBint As Integer
        Dim X As Double

        Dim lRemoveColors As myRemoveColors_Strings
        lRemoveColors = DataContainer._LangStr.RemoveColors_utility

        Dim vSelectedObjects As Object
        Dim SelectedObjectCounter As Integer

        If Not ActiveDocument Is Nothing Then
            ' Any answer other than Yes, including Cancel or closing the box, leaves the part
            ' untouched and also skips the selection clearing and redraw below.
            If MsgBox(lRemoveColors.MsgBox_DoYouWantToContinue.ts, vbYesNoCancel + vbInformation, My.Application.Info.ProductName) <> vbYes Then
                Exit Sub
            End If
            ' True keeps only visible bodies, so hidden bodies keep their face colours.
            Bodies = ActiveDocument.GetBodies2(swBodyType_e.swAllBodies, True)
            If Not Bodies Is Nothing Then
                ' Faces are walked as a chain: GetFirstFace, then GetNextFace until it returns
                ' Nothing.
                For Each swBody In Bodies
                    swFace = swBody.GetFirstFace
                    Do Until swFace Is Nothing
                        swFace.RemoveMaterialProperty2(swInConfigurationOpts_e.swAllConfiguration, Nothing)
                        swFace = swFace.GetNextFace
                    Loop
                Next
            End If
        End If

        ' The call is late-bound through Object, so ClearSelection2 is resolved by name at run
        ' time on the document object.
        CType(ActiveDocument, Object).ClearSelection2(True)

        ' ModelView is set only by DetectRemoveColorsPart, so if RemoveColors runs before that has
        ' ever been called, the redraw is skipped.
        If Not ModelView Is Nothing Then
            ModelView.GraphicsRedraw(Nothing)
        End If


    End Sub

End Class
