' Recolours parts with a colour chosen in a standard colour dialog, which is seeded with the
' stored RGB and custom colours from DataContainer's settings. In a part, or in a part being
' edited in context, the part is recoloured directly. In an assembly at top level, each selected
' component, and each component owning a selected edge, face or vertex, is opened for in-context
' editing if it is a part, recoloured, and left again. ChangeColors replaces only the RGB entries
' of the part's material property values. The active document is rebuilt at the end.
Imports System
Imports System.Linq
Imports System.Text
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports System.Drawing
Imports System.Windows.Forms

Public Class ChangeColorsClass

    Private swSelMgr As SelectionMgr
    Private CurrentDocument As IModelDoc2
    Private CurrentAssy As IAssemblyDoc
    Private ActiveDocument As IModelDoc2

    Private CurrentPart As IPartDoc

    Dim boolstatus As Boolean
    Private ModelView As IModelView
    Dim Selected_Objects_count As Integer

    Private vSelectedObjects As Object
    ''' <summary>
    ''' Grows by one slot for each accepted selection through ReDim Preserve, and ComponentsCounter
    ''' always holds the next free index.
    ''' </summary>
    Dim vTargetComponents() As IComponent2
    Private vAllComponents As Object

    Private vComponent As IComponent2
    Dim ComponentsCounter As Integer = 0

    'Change Colors
    Dim SelectedEdge As IEdge
    Dim SelectedFace As IFace2
    Dim SelectedVertex As IVertex
    Dim SelectedEntity As IEntity

    Public Sub DetectChangeColorsPart(SwApp As SldWorks)

        Dim editInfo As Long
        Dim SelData As ISelectData
        Dim retCode As Long

        ' The stored colour is the dialog's starting value, and GetColor overwrites these
        ' variables through ByRef when the user confirms.
        Dim Red As Integer = DataContainer._AppSettings.ChangeColor.ColorR
        Dim Green As Integer = DataContainer._AppSettings.ChangeColor.ColorG
        Dim Blue As Integer = DataContainer._AppSettings.ChangeColor.ColorB

        CurrentDocument = SwApp.ActiveDoc
        ModelView = CurrentDocument.ActiveView

        swSelMgr = CurrentDocument.SelectionManager
        SelData = swSelMgr.CreateSelectData

        If CurrentDocument.GetType() = swDocumentTypes_e.swDocASSEMBLY Then 'Assembly
            CurrentAssy = CurrentDocument
            ' GetEditTarget returns the document being edited, which is the assembly itself or a
            ' part being edited in context.
            ActiveDocument = CurrentAssy.GetEditTarget

            If ActiveDocument.GetType = swDocumentTypes_e.swDocASSEMBLY Then
                ' Passing -1 counts every selection, whatever its mark.
                Selected_Objects_count = swSelMgr.GetSelectedObjectCount2(-1)

                If Selected_Objects_count > 0 Then
                    ' The colour is asked once, before the loop, so every target gets the same
                    ' colour, and cancelling recolours nothing.
                    If GetColor(Red, Green, Blue) = True Then

                        For i = 0 To Selected_Objects_count - 1

                            Dim swSelType As Integer
                            ' Selection indices start at 1, so the 0-based loop adds 1.
                            swSelType = swSelMgr.GetSelectedObjectType3(i + 1, -1)

                            Select Case swSelType
                                Case swSelectType_e.swSelEDGES, swSelectType_e.swSelFACES, swSelectType_e.swSelVERTICES

                                    ' For an edge, face or vertex, the owning component is
                                    ' recorded. Two faces picked on one component record it twice,
                                    ' and it is then recoloured twice with the same value.
                                    SelectedEntity = swSelMgr.GetSelectedObject6(i + 1, -1)
                                    If Not SelectedEntity Is Nothing Then
                                        ReDim Preserve vTargetComponents(ComponentsCounter)
                                        vTargetComponents(ComponentsCounter) = SelectedEntity.GetComponent
                                        ComponentsCounter = ComponentsCounter + 1
                                    End If

                                Case swSelectType_e.swSelCOMPONENTS
                                    ReDim Preserve vTargetComponents(ComponentsCounter)
                                    vTargetComponents(ComponentsCounter) = swSelMgr.GetSelectedObject6(i + 1, -1)
                                    ComponentsCounter = ComponentsCounter + 1
                            End Select
                        Next

                        If Not vTargetComponents Is Nothing Then
                            For i = 0 To UBound(vTargetComponents)
                                ' Components whose model is Nothing, and components that are not
                                ' parts, are skipped.
                                ActiveDocument = vTargetComponents(i).GetModelDoc2
                                If (Not (ActiveDocument) Is Nothing) Then

                                    If ActiveDocument.GetType() = swDocumentTypes_e.swDocPART Then
                                        ' cast to partDoc
                                        CurrentPart = ActiveDocument

                                        ' Selecting the component tells EditPart2 which part to
                                        ' open in context, and EditAssembly returns to the
                                        ' assembly before the next target.
                                        boolstatus = vTargetComponents(i).Select4(True, SelData, False)
                                        retCode = CurrentAssy.EditPart2(True, True, editInfo)
                                        ChangeColors(CurrentPart, Red, Green, Blue)
                                        CurrentAssy.EditAssembly()
                                    End If
                                End If
                            Next
                        End If

                    End If
                End If

            ElseIf ActiveDocument.GetType = swDocumentTypes_e.swDocPART Then
                ' cast to partDoc
                If GetColor(Red, Green, Blue) = True Then
                    ' While a part is being edited in context, that part is the edit target and is
                    ' recoloured directly.
                    CurrentPart = ActiveDocument
                    ChangeColors(CurrentPart, Red, Green, Blue)
                End If

            End If

        ElseIf CurrentDocument.GetType() = swDocumentTypes_e.swDocPART Then
            ' cast to partDoc
            CurrentPart = CurrentDocument
            If GetColor(Red, Green, Blue) = True Then
                ChangeColors(CurrentPart, Red, Green, Blue)
            End If
        End If



        ' The rebuild runs in every branch, including when the dialog was cancelled.
        CurrentDocument.EditRebuild3()
    End Sub

    ''' <summary>
    ''' Returns True only when the user clicks OK, and the ByRef arguments then hold the chosen 0 to
    ''' 255 components. On cancel they keep their incoming values.
    ''' </summary>
    Public Function GetColor(ByRef RColor As Integer, ByRef GColor As Integer, ByRef BColor As Integer) As Boolean

        Dim ac As New ColorDialog
        ac.AllowFullOpen = True
        ac.FullOpen = True
        ac.ShowHelp = False

        ' Color.FromArgb throws if any incoming component lies outside 0 to 255.
        ac.Color = Color.FromArgb(RColor, GColor, BColor)
        ' The saved custom colours fill the dialog's custom swatches.
        ac.CustomColors = DataContainer._AppSettings.ChangeColor.CustomColors

        If ac.ShowDialog() = Windows.Forms.DialogResult.OK Then

            RColor = ac.Color.R
            GColor = ac.Color.G
            BColor = ac.Color.B

            ac.Dispose()
            Return True
        Else
            ac.Dispose()
            Return False
        End If

    End Function

    ''' <summary>
    ''' Replaces the colour entries of the part's material property values and redraws the view
    ''' captured by DetectChangeColorsPart.
    ''' </summary>
    Sub ChangeColors(ByRef ActivePart As IPartDoc, RColorIn As Integer, GColorIn As Integer, BColorIn As Integer)


        Dim swModelDoc As IModelDoc2
        Dim vMatPropValues As Object
        Dim propertyArr(8) As Double

        swModelDoc = ActivePart

        ' get information about Material Property values

        If Not swModelDoc Is Nothing Then
            ' The current values are read so that only the three colour entries change. The
            ' dialog's 0 to 255 values are scaled to 0 to 1, so 128 becomes 128 / 255 ≈ 0.502.
            vMatPropValues = swModelDoc.MaterialPropertyValues

            ' change part's color

            propertyArr(0) = RColorIn / 255  'Red (value from 0 - 1.0, where 1.0 indicates maximum saturation)
            propertyArr(1) = GColorIn / 255 'Green (value from 0 - 1.0, where 1.0 indicates maximum saturation)
            propertyArr(2) = BColorIn / 255 'Blue (value from 0 - 1.0, where 1.0 indicates maximum saturation)

            propertyArr(3) = vMatPropValues(3)        ' Ambient intensity (value from 0 - 1.0, where 1.0 indicates maximum ambient intensity)
            propertyArr(4) = vMatPropValues(4)        ' Specular intensity (value from 0 - 1.0, where 1.0 indicates maximum specular intensity)
            propertyArr(5) = vMatPropValues(5)        ' Shininess (value from 0 - 1.0, where 1.0 indicates maximum shininess)
            propertyArr(6) = vMatPropValues(6)        ' Transparency (value from 0 - 1.0, where 1.0 indicates maximum opaqueness)
            propertyArr(7) = vMatPropValues(7)         ' Emission (value from 0 - 1.0, where 1.0 indicates maximum emission)
            propertyArr(8) = vMatPropValues(8)        ' reserved for future use

            ' Writing the whole nine-entry array back applies the new colour together with the
            ' copied lighting and transparency values.
            swModelDoc.MaterialPropertyValues = propertyArr


        End If
        swModelDoc.ClearSelection2(True)

        If (Not ModelView Is Nothing) Then
            ' ModelView is the view captured in DetectChangeColorsPart, so this redraw depends on
            ' that method having run first.
            ModelView.GraphicsRedraw(Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Reinterprets the eight bytes of dValue and returns the 32-bit integer starting at byte
    ''' index; ToInt32 throws unless index is between 0 and 4. On a little-endian machine, 1.0 with
    ''' index 4 gives 1072693248.
    ''' </summary>
    Function ExtractFields(dValue As Double, index As Integer) As Integer

        Dim b As Byte()
        b = BitConverter.GetBytes(dValue)

        Return BitConverter.ToInt32(b, index)

    End Function


End Class
