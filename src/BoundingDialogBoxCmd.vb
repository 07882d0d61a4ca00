Imports System.Runtime.InteropServices
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst


''' <summary>
''' Drives the bounding macro feature dialog. It holds the selections with their marks and writes
''' the dialog settings into a new or edited feature. m_cmdState picks which path OnOk takes.
''' </summary>
Public Class BoundingDialogBoxCmd

    ''' --------------  Dialog Box Data Members -------------
    Public _DlgSettings As MyBoundingDlgSettings
    ''' ---------- Selections -------------
    Private m_swApp As SldWorks
    Private m_Part As ModelDoc2
    Private m_feature As Feature
    ''' <summary>
    ''' Parallel to m_componentSelMarks: index i of one list belongs to index i of the other, so add
    ''' or clear both together.
    ''' </summary>
    Private m_componentSel As New List(Of Object)
    Private m_componentSelMarks As New List(Of Long)

    Private m_coordsysSel As Object
    Private m_coordsysSelMark As Long

    Private m_3dSketchBoxSel As Feature
    Private m_3dSketchBoxSelMark As Long

    Private m_3dSketchCylSel As Feature
    Private m_3dSketchCylSelMark As Long

    Private m_3dSketchPointsSel As Feature
    Private m_3dSketchPointsSelMark As Long

    Private m_featData As MacroFeatureData
    Private m_modelComp As Component2
    Private m_cmdState As MyConst.swMyPageCmdState


    ''' ---------- Initialization -------------
    Sub Init(ByVal swApp As SldWorks, ByVal part As ModelDoc2)
        ' Call Init first, because _DlgSettings only exists after this runs and every other member
        ' uses it.
        m_swApp = swApp
        m_Part = part
        _DlgSettings = New MyBoundingDlgSettings()
    End Sub
    Sub LoadDefaultDlgSettings(ByVal DocTypeIn As swDocumentTypes_e)
        ' The create state makes OnOk insert a new feature, and makes OnCancel skip releasing
        ' selection access.
        m_cmdState = MyConst.swMyPageCmdState.swCmdCreate

        ' ---- Update to default for all other --------------
        _DlgSettings.Init(DocTypeIn)

    End Sub
    ''' <summary>
    ''' Read feature definition and load settings to dialog box
    ''' </summary>
    ''' <param name="feature"></param> Feature to be edited.
    ''' <remarks></remarks>
    Sub ReadFeatureDlgSettings(ByVal feature As Feature, ByVal DocTypeIn As swDocumentTypes_e)
        Dim valueText As String
        Dim i As Integer

        _DlgSettings.Init(DocTypeIn)

        ''' --------------- Get Feature Data ----------------------------- 
        m_feature = feature
        ' m_featData comes from the edited feature. Its selections can only be read after
        ' AccessSelections.
        m_featData = m_feature.GetDefinition()

        m_modelComp = m_feature.GetComponent()

        ' The edit state makes OnOk and OnCancel call ReleaseSelectionAccess, pairing with the
        ' AccessSelections call below.
        m_cmdState = MyConst.swMyPageCmdState.swCmdEdit
        m_featData.AccessSelections(m_Part, m_modelComp)
        ' Read selections
        Dim Selections As Object = Nothing
        Dim selectionMarks As Object = Nothing
        Dim selectionData As Object = Nothing
        Dim mergedAxisInfo As String = ""
        ' Selections and selectionMarks are parallel arrays. The mark, not the position, tells
        ' which slot an entry fills.
        m_featData.GetSelections(Selections, selectionData, selectionMarks)
        If (Not Selections Is Nothing) Then
            For i = 0 To UBound(Selections)
                If Not Selections(i) Is Nothing Then
                    Dim mark As Object = selectionMarks(i)
                    ' The mark decides the slot. An entry whose mark matches none of the known
                    ' marks is skipped.
                    If mark = _DlgSettings._SelectionMark_CoordSys Then
                        ''' ----- Coordinate System ------
                        m_coordsysSel = Selections(i)
                        m_coordsysSelMark = selectionMarks(i)
                        ' Append is True, so each re-selection adds to the earlier ones. Keeping
                        ' the stored mark lets the select handlers find the object by mark again.
                        m_coordsysSel.Select2(True, selectionMarks(i))
                    ElseIf mark = _DlgSettings._SelectionMark_Components Then
                        ''' ----- Components ------
                        m_componentSel.Add(Selections(i))
                        m_componentSelMarks.Add(selectionMarks(i))
                        m_componentSel.Last.Select2(True, selectionMarks(i))
                    ElseIf mark = _DlgSettings._SelectionMark_3DsketchBox Then
                        m_3dSketchBoxSel = Selections(i)
                        m_3dSketchBoxSelMark = selectionMarks(i)
                        m_3dSketchBoxSel.Select2(True, selectionMarks(i))
                    ElseIf mark = _DlgSettings._SelectionMark_3DsketchCyl Then
                        m_3dSketchCylSel = Selections(i)
                        m_3dSketchCylSelMark = selectionMarks(i)
                        m_3dSketchCylSel.Select2(True, selectionMarks(i))
                    ElseIf mark = _DlgSettings._SelectionMark_3DsketchPoints Then
                        m_3dSketchPointsSel = Selections(i)
                        m_3dSketchPointsSelMark = selectionMarks(i)
                        m_3dSketchPointsSel.Select2(True, selectionMarks(i))
                    End If
                End If
            Next i
        End If

        ''' ----- Read all other data -----------
        m_featData.GetIntegerByName("BoundingShape", _DlgSettings.BoundingShape)
        ' Booleans are stored as "1"/"0" on create and as -1 on edit (SetIntegerByName of a Boolean);
        ' any non-zero value reads back as True.
        m_featData.GetIntegerByName("AllParts", _DlgSettings.AllParts)
        m_featData.GetIntegerByName("InputGeometry", _DlgSettings.InputGeometry)
        m_featData.GetIntegerByName("WhereToCreateFeature", _DlgSettings.WhereToCreateFeature)
        m_featData.GetIntegerByName("BoundingOrientation", _DlgSettings.BoundingOrientation)
        m_featData.GetStringByName("ViewMatrix", mergedAxisInfo)
        _DlgSettings.ViewMatrix.SetString = mergedAxisInfo
        m_featData.GetIntegerByName("GeneratedGeometry", _DlgSettings.GeneratedGeometry)
        m_featData.GetIntegerByName("HideGeometry", _DlgSettings.HideGeometry)
        m_featData.GetIntegerByName("UseExtensions", _DlgSettings.UseExtensions)

        ' The numbers are stored as strings written with the current culture. Val only accepts "."
        ' as the decimal separator: "12,5" becomes "12.5" and reads as 12.5, while Val("12,5")
        ' alone would give 12.
        m_featData.GetStringByName("Xplus", valueText)
        _DlgSettings.Xplus = Val(Replace(valueText, ",", "."))
        m_featData.GetStringByName("Xminus", valueText)
        _DlgSettings.Xminus = Val(Replace(valueText, ",", "."))
        m_featData.GetStringByName("Yplus", valueText)
        _DlgSettings.Yplus = Val(Replace(valueText, ",", "."))
        m_featData.GetStringByName("Yminus", valueText)
        _DlgSettings.Yminus = Val(Replace(valueText, ",", "."))
        m_featData.GetStringByName("Zplus", valueText)
        _DlgSettings.Zplus = Val(Replace(valueText, ",", "."))
        m_featData.GetStringByName("Zminus", valueText)
        _DlgSettings.Zminus = Val(Replace(valueText, ",", "."))
        m_featData.GetStringByName("Radius", valueText)
        _DlgSettings.Radius = Val(Replace(valueText, ",", "."))

        m_featData.GetIntegerByName("RoundDimensionsUp", _DlgSettings.RoundDimensionsUp)
        m_featData.GetStringByName("RoundStepValue", valueText)
        _DlgSettings.RoundStepValue = Val(Replace(valueText, ",", "."))
        ' '' ----- Bounding data settings ------
        m_featData.GetIntegerByName("AlwaysAtEnd", _DlgSettings.AlwaysAtEnd)

    End Sub
    Sub SetBodyTransparent(ByVal swModelDocIn As SolidWorks.Interop.sldworks.ModelDoc2, ByRef swBodyIn As SolidWorks.Interop.sldworks.Body2)
        Dim colorref As Long
        Dim swFace As SolidWorks.Interop.sldworks.Face2
        Dim matProps(9) As Double

        ' The colour comes back as an integer with red in bits 0-7, green in bits 8-15 and blue in
        ' bits 16-23.
        colorref = swModelDocIn.GetUserPreferenceIntegerValue(185)
        'swBodySelectionColor

        matProps(0) = GeneralUtil.GetRValue(colorref) / 255
        ' Each channel is scaled to 0..1. For example, &H00FF8040 gives red 64/255 = 0.251, green
        ' 128/255 = 0.502 and blue 255/255 = 1.0.
        matProps(1) = ((colorref >> 8) And &HFF) / 255
        matProps(2) = ((colorref >> 16) And &HFF) / 255
        matProps(3) = 1 'AMBIENT
        matProps(4) = 1 'DIFFUSE
        matProps(5) = 1 'SPECULAR
        matProps(6) = 0.31 'SHININESS
        matProps(7) = 0.95 'TRANSPARENCY
        matProps(8) = 0 'EMISSION
        ' Passed as Object so interop hands the array over as a variant array.
        Dim var As Object = matProps

        ' Every face gets the same properties. A body with no faces is left unchanged.
        swFace = swBodyIn.GetFirstFace
        While Not swFace Is Nothing
            swFace.MaterialPropertyValues = var
            swFace = swFace.GetNextFace
        End While
    End Sub
    Sub OnOk()
        If m_cmdState = MyConst.swMyPageCmdState.swCmdEdit Then
            ''' ----------- Feature  Edit -------------
            m_Part.ClearSelection2(True)


            Dim ListRedefFeat As New List(Of Object)
            Dim Listmark As New List(Of Integer)

            ' Selection access is reopened here. It must come before SetSelections and be released
            ' before ModifyDefinition.
            m_modelComp = m_feature.GetComponent()
            m_featData.AccessSelections(m_Part, m_modelComp)
            ''' ----------- Re-select objects and Redefine selections -------------


            If Not m_coordsysSel Is Nothing Then
                ListRedefFeat.Add(m_coordsysSel)
                ' The marks are Long in the fields but go in as Integer, and Listmark stays
                ' parallel to ListRedefFeat.
                Listmark.Add(CInt(m_coordsysSelMark))
            End If


            If m_componentSel.Count > 0 Then
                ListRedefFeat.AddRange(m_componentSel)
                Listmark.AddRange(m_componentSelMarks.Select(Function(mark) CInt(mark)))
            End If


            ' Redefinition of all feature selections
            If ListRedefFeat.Count > 0 Then
                m_featData.SetSelections(ListRedefFeat.ToArray, Listmark.ToArray)
            Else
                ' With nothing selected, one-element arrays holding Nothing are passed instead of
                ' empty arrays.
                m_featData.SetSelections(New Object(0) {}, New Object(0) {})
            End If

            ''' ------------ Set all other data --------------------
            m_featData.SetIntegerByName("BoundingShape", _DlgSettings.BoundingShape)
            m_featData.SetIntegerByName("AllParts", _DlgSettings.AllParts)
            m_featData.SetIntegerByName("InputGeometry", _DlgSettings.InputGeometry)
            m_featData.SetIntegerByName("WhereToCreateFeature", _DlgSettings.WhereToCreateFeature)
            m_featData.SetIntegerByName("BoundingOrientation", _DlgSettings.BoundingOrientation)
            m_featData.SetStringByName("ViewMatrix", _DlgSettings.ViewMatrix.GetString)
            m_featData.SetIntegerByName("GeneratedGeometry", _DlgSettings.GeneratedGeometry)
            m_featData.SetIntegerByName("HideGeometry", _DlgSettings.HideGeometry)
            m_featData.SetIntegerByName("UseExtensions", _DlgSettings.UseExtensions)

            ' Written with the current culture's ToString. ReadFeatureDlgSettings swaps "," for
            ' "." so the value survives a comma locale.
            m_featData.SetStringByName("Xplus", _DlgSettings.Xplus.ToString)
            m_featData.SetStringByName("Xminus", _DlgSettings.Xminus.ToString)
            m_featData.SetStringByName("Yplus", _DlgSettings.Yplus.ToString)
            m_featData.SetStringByName("Yminus", _DlgSettings.Yminus.ToString)
            m_featData.SetStringByName("Zplus", _DlgSettings.Zplus.ToString)
            m_featData.SetStringByName("Zminus", _DlgSettings.Zminus.ToString)
            m_featData.SetStringByName("Radius", _DlgSettings.Radius.ToString)

            m_featData.SetIntegerByName("RoundDimensionsUp", _DlgSettings.RoundDimensionsUp)
            m_featData.SetStringByName("RoundStepValue", _DlgSettings.RoundStepValue.ToString)
            ' '----- Bounding data settings ------
            m_featData.SetIntegerByName("AlwaysAtEnd", _DlgSettings.AlwaysAtEnd)

            ' Finally, execute the feature definition modification.
            ' ---------------- Release Access ---------------
            m_featData.ReleaseSelectionAccess()
            ' A failed modification is only reported to the user. The feature keeps its previous
            ' definition data.
            If Not m_feature.ModifyDefinition(m_featData, m_Part, m_modelComp) Then
                m_swApp.SendMsgToUser2("Unable to modify feature.", swMessageBoxIcon_e.swMbWarning, swMessageBoxBtn_e.swMbOk)
            End If
        Else
            ''' ----------- Create new feature -------------
            Dim Names As New List(Of String)
            Dim ParamTypes As New List(Of Integer)
            Dim Values As New List(Of String)
            Dim optionsBitmask As Long
            Dim icons(2) As String

            Dim myDirectory As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)

            Dim myBounding As New BoundingClass
            Dim swSketchMgr As SolidWorks.Interop.sldworks.SketchManager = m_Part.SketchManager
            Dim OutBox As SolidWorks.Interop.sldworks.Sketch
            Dim OutCyl As SolidWorks.Interop.sldworks.Sketch
            Dim OutPoints As SolidWorks.Interop.sldworks.Sketch
            ' Three 3D sketches are created in order: box, points, then cylinder. The cylinder
            ' call takes OutPoints, so the points sketch must exist first.
            If _DlgSettings.GeneratedGeometry = MyConst.myGeneratedGeometry.Sketch Then

                ' -------------- Not Focus to the sketch  ------------- 
                m_Part.ClearSelection2(True)
                swSketchMgr.Insert3DSketch(False)

                ' ActiveSketch is read straight after Insert3DSketch so it returns the sketch just
                ' opened.
                OutBox = swSketchMgr.ActiveSketch
                myBounding.UpdateOrCreate3DSketchBox(m_swApp, m_Part, False, OutBox, 0.001, 0.001, 0.001, 0, 0, 0, Nothing)
                '' Save the sub-feature Instances
                m_3dSketchBoxSel = OutBox
                m_Part.ClearSelection2(True)

                m_3dSketchBoxSelMark = _DlgSettings._SelectionMark_3DsketchBox

                m_Part.ClearSelection2(True)
                swSketchMgr.Insert3DSketch(False)
                OutPoints = swSketchMgr.ActiveSketch

                myBounding.UpdateOrCreate3DSketchPointsForCylinder(m_swApp, m_Part, False, OutPoints, 0, 0, 0, 0.001, 0.0005, 0, 0, 1)

                '' Save the sub-feature Instances
                m_3dSketchPointsSel = OutPoints
                m_Part.ClearSelection2(True)
                m_3dSketchPointsSelMark = _DlgSettings._SelectionMark_3DsketchPoints

                m_Part.ClearSelection2(True)
                swSketchMgr.Insert3DSketch(False)
                OutCyl = swSketchMgr.ActiveSketch
                myBounding.UpdateOrCreate3DSketchCylinder(m_swApp, m_Part, False, OutCyl, OutPoints, 0, 0, 0, 0.001, 0.0005, 0, 0, 1)

                '' Save the sub-feature Instances
                m_3dSketchCylSel = OutCyl
                m_Part.ClearSelection2(True)
                m_3dSketchCylSelMark = _DlgSettings._SelectionMark_3DsketchCyl

            End If

            ' ------------- Selections ------------
            m_Part.ClearSelection2(True)
            If Not m_coordsysSel Is Nothing Then
                m_coordsysSel.Select2(True, m_coordsysSelMark)
            End If
            If Not m_3dSketchBoxSel Is Nothing Then
                m_3dSketchBoxSel.Select2(True, m_3dSketchBoxSelMark)
            End If
            If Not m_3dSketchPointsSel Is Nothing Then
                m_3dSketchPointsSel.Select2(True, m_3dSketchPointsSelMark)
            End If
            If Not m_3dSketchCylSel Is Nothing Then
                m_3dSketchCylSel.Select2(True, m_3dSketchCylSelMark)
            End If
            If m_componentSel.Count > 0 Then
                Dim i As Integer
                For i = 0 To m_componentSel.Count - 1
                    If Not m_componentSel(i) Is Nothing Then
                        ' m_componentSelMarks(i) must exist for every m_componentSel(i). The
                        ' select handlers always fill both lists together.
                        m_componentSel(i).Select2(True, m_componentSelMarks(i))
                    End If
                Next
            End If

            ' ------------- Set icons ------------
            icons(0) = System.IO.Path.Combine(myDirectory, "Images\Bounding.bmp")
            icons(1) = System.IO.Path.Combine(myDirectory, "Images\Bounding_suppressed.bmp")
            icons(2) = System.IO.Path.Combine(myDirectory, "Images\Bounding_highlight.bmp")
            ' ------------- Create Bounding (macro feature)  ------------

            ' ' Add option variable
            Names.Add("BoundingShape") ' option variable name
            ' Mark 2 is used for values read back with GetIntegerByName. Mark 0 is used for those
            ' read with GetStringByName.
            ParamTypes.Add(2)   'How the variable is used in the dialog box
            Values.Add(_DlgSettings.BoundingShape)         ' option value (in string format)   

            ' ----- Bounding Geometry Settings -----
            Names.Add("AllParts") ' option variable name
            ParamTypes.Add(2)
            ' Stored as "1"/"0" so GetIntegerByName returns 1 or 0.
            If _DlgSettings.AllParts Then
                Values.Add("1")
            Else
                Values.Add("0")
            End If

            Names.Add("InputGeometry") ' option variable name
            ParamTypes.Add(2)   'How the variable is used in the dialog box
            Values.Add(_DlgSettings.InputGeometry)         ' option value (in string format)   

            Names.Add("WhereToCreateFeature") ' option variable name
            ParamTypes.Add(2)   'How the variable is used in the dialog box
            Values.Add(_DlgSettings.WhereToCreateFeature)         ' option value (in string format)   

            ' ----- Orientation Axes -----
            Names.Add("BoundingOrientation") ' option variable name
            ParamTypes.Add(2)   'How the variable is used in the dialog box
            Values.Add(_DlgSettings.BoundingOrientation)         ' option value (in string format)   

            Names.Add("ViewMatrix") ' option variable name
            ParamTypes.Add(0)   'How the variable is used in the dialog box
            Values.Add(_DlgSettings.ViewMatrix.GetString)         ' option value (in string format)   


            ' ----- Bounding Data Settings -----
            Names.Add("GeneratedGeometry") ' option variable name
            ParamTypes.Add(2)  'How the variable is used in the dialog box
            Values.Add(_DlgSettings.GeneratedGeometry)         ' option value (in string format)   
            Names.Add("HideGeometry") ' option variable name
            ParamTypes.Add(2)   'How the variable is used in the dialog box
            If _DlgSettings.HideGeometry Then
                Values.Add("1")
            Else
                Values.Add("0")
            End If
            Names.Add("UseExtensions") ' option variable name
            ParamTypes.Add(2)   'How the variable is used in the dialog box
            If _DlgSettings.UseExtensions Then
                Values.Add("1")
            Else
                Values.Add("0")
            End If

            ' ----- Dimension Offsets -----
            Names.Add("Xplus") ' option variable name
            ParamTypes.Add(0)   'How the variable is used in the dialog box
            Values.Add(_DlgSettings.Xplus.ToString)         ' option value (in string format)   
            Names.Add("Xminus") ' option variable name
            ParamTypes.Add(0)   'How the variable is used in the dialog box
            Values.Add(_DlgSettings.Xminus.ToString)         ' option value (in string format)   

            Names.Add("Yplus") ' option variable name
            ParamTypes.Add(0)   'How the variable is used in the dialog box
            Values.Add(_DlgSettings.Yplus.ToString)         ' option value (in string format)   
            Names.Add("Yminus") ' option variable name
            ParamTypes.Add(0)   'How the variable is used in the dialog box
            Values.Add(_DlgSettings.Yminus.ToString)         ' option value (in string format)   

            Names.Add("Zplus") ' option variable name
            ParamTypes.Add(0)   'How the variable is used in the dialog box
            Values.Add(_DlgSettings.Zplus.ToString)         ' option value (in string format)   
            Names.Add("Zminus") ' option variable name
            ParamTypes.Add(0)   'How the variable is used in the dialog box
            Values.Add(_DlgSettings.Zminus.ToString)         ' option value (in string format)   

            Names.Add("Radius") ' option variable name
            ParamTypes.Add(0)   'How the variable is used in the dialog box
            Values.Add(_DlgSettings.Radius.ToString)         ' option value (in string format)   


            ' ----- Rounding -----
            Names.Add("RoundDimensionsUp") ' option variable name
            ParamTypes.Add(2)  'How the variable is used in the dialog box
            If _DlgSettings.RoundDimensionsUp Then
                Values.Add("1")
            Else
                Values.Add("0")
            End If

            Names.Add("RoundStepValue") ' option variable name
            ParamTypes.Add(0)   'How the variable is used in the dialog box
            Values.Add(_DlgSettings.RoundStepValue.ToString)         ' option value (in string format)   

            ' ' ----- Bounding data settings ------
            Names.Add("AlwaysAtEnd") ' option variable name
            ParamTypes.Add(2)   'How the variable is used in the dialog box
            If _DlgSettings.AlwaysAtEnd Then
                Values.Add("1")
            Else
                Values.Add("0")
            End If

            ' Finally, insert the macro feature into the FeatureManager tree
            Dim varNames As Object
            Dim varParamTypes As Object
            Dim varValues As Object
            varNames = Names.ToArray()
            varParamTypes = ParamTypes.ToArray()
            varValues = Values.ToArray()


            ' If Geometry should be generated and I am inside a part file, we want to hide this body after  we 
            ' generate the feature.
            Dim tmpBody As Body2 = Nothing
            ' For example, AlwaysAtEnd with Sketch gives 1 + 8 = 9. Not at end with SolidBody
            ' gives 2 + 4 = 6. AlwaysAtEnd with SolidBody gives 1, because the body bits are only
            ' added in the Else branch.
            optionsBitmask = 0
            If _DlgSettings.AlwaysAtEnd Then
                optionsBitmask = optionsBitmask + 1
            Else
                If (_DlgSettings.GeneratedGeometry = MyConst.myGeneratedGeometry.SolidBody) Or (_DlgSettings.GeneratedGeometry = MyConst.myGeneratedGeometry.SurfaceBody) Then
                    optionsBitmask = optionsBitmask + 2 _
                                                    + 4
                End If
            End If

            If (_DlgSettings.GeneratedGeometry = MyConst.myGeneratedGeometry.None) Or (_DlgSettings.GeneratedGeometry = MyConst.myGeneratedGeometry.Sketch) Then
                optionsBitmask = optionsBitmask + 8
            End If


            ' Set before the insert call so it holds the current shape while the feature is being
            ' inserted.
            DataContainer.public_BoundaryShape = _DlgSettings.BoundingShape
            ' The second argument must match the add-in's class name. A Nothing result skips all
            ' the visibility work below.
            m_feature = m_Part.FeatureManager.InsertMacroFeature3("Bounding", "SolidWorks.IxraRix.Utilities.SwAddin", Nothing, varNames, varParamTypes, varValues, Nothing, Nothing, tmpBody, icons, optionsBitmask)

            If _DlgSettings.GeneratedGeometry = MyConst.myGeneratedGeometry.Sketch Then
                If Not m_feature Is Nothing Then
                    If Not m_3dSketchBoxSel Is Nothing Then
                        ' The sub-features are added in the order box, points, cylinder. The code
                        ' after EditRollback reads them back in this same order.
                        m_feature.MakeSubFeature(m_3dSketchBoxSel)
                    End If
                    If Not m_3dSketchPointsSel Is Nothing Then
                        m_feature.MakeSubFeature(m_3dSketchPointsSel)
                        m_3dSketchPointsSel.SetUIState(1, True) '1 - visible
                        m_3dSketchPointsSel.Select2(False, 0)
                        m_Part.BlankSketch()
                        m_Part.ClearSelection2(True)
                    End If
                    If Not m_3dSketchCylSel Is Nothing Then
                        m_feature.MakeSubFeature(m_3dSketchCylSel)
                    End If
                End If
                myBounding.Update3Dsketch(m_swApp, m_Part, m_3dSketchBoxSel, m_3dSketchPointsSel, m_3dSketchCylSel, _DlgSettings)
            End If

        End If

        m_Part.FeatureManager.EditRollback(1, "")

        If Not m_feature Is Nothing Then
            Dim swBodyEnum As Object
            Dim swBody As SolidWorks.Interop.sldworks.Body2
            Dim currFeature As SolidWorks.Interop.sldworks.Feature
            If _DlgSettings.GeneratedGeometry = MyConst.myGeneratedGeometry.Sketch Then

                Dim subFeat As SolidWorks.Interop.sldworks.Feature
                ' This needs three sub-features in the order box, points, cylinder. If one is
                ' missing, the next call on subFeat fails.
                subFeat = m_feature.GetFirstSubFeature
                m_3dSketchBoxSel = subFeat.GetSpecificFeature2
                subFeat = subFeat.GetNextSubFeature
                m_3dSketchPointsSel = subFeat.GetSpecificFeature2
                subFeat = subFeat.GetNextSubFeature
                m_3dSketchCylSel = subFeat.GetSpecificFeature2

                If _DlgSettings.GeneratedGeometry = MyConst.myGeneratedGeometry.Sketch Then
                    If _DlgSettings.BoundingShape = MyConst.myBoundaryShapeType.Box Then
                        ' Make Box Visible and Cylinder Invisible
                        m_3dSketchBoxSel.SetUIState(1, False) '1 - visible        
                        m_3dSketchCylSel.SetUIState(1, True) '1 - visible        
                        m_3dSketchBoxSel.Select2(False, 0)
                        If _DlgSettings.HideGeometry Then
                            m_Part.BlankSketch()
                        Else
                            m_Part.UnblankSketch()
                        End If
                        m_3dSketchBoxSel.DeSelect()
                        m_3dSketchCylSel.Select2(False, 0)
                        m_Part.BlankSketch()
                        m_3dSketchCylSel.DeSelect()
                    Else
                        ' Make Cylinder Visible and Box Invisible
                        m_3dSketchCylSel.SetUIState(1, False) '1 - visible        
                        m_3dSketchBoxSel.SetUIState(1, True) '1 - visible        
                        m_3dSketchCylSel.Select2(False, 0)
                        If _DlgSettings.HideGeometry Then
                            m_Part.BlankSketch()
                        Else
                            m_Part.UnblankSketch()
                        End If
                        m_3dSketchCylSel.DeSelect()
                        m_3dSketchBoxSel.Select2(False, 0)
                        m_Part.BlankSketch()
                        m_3dSketchBoxSel.DeSelect()
                    End If
                End If

            End If


            m_feature.ExcludeFromCutList = True
            ' GetBodies2 is a part member, not a ModelDoc2 one, so the call is late-bound through
            ' CObj and made in a part only. A part without bodies returns Nothing.
            If m_Part.GetType = swDocumentTypes_e.swDocPART Then swBodyEnum = CObj(m_Part).GetBodies2(swBodyType_e.swAllBodies, False)
            If Not swBodyEnum Is Nothing Then
                For Each swBody In swBodyEnum
                    If Not swBody Is Nothing Then
                        ' A body belongs to this feature when its first face's feature has the same
                        ' name. Only the first match is changed, because of Exit For.
                        currFeature = CType(swBody.GetFirstFace, Face2).GetFeature
                        If Not currFeature Is Nothing Then
                            If currFeature.Name = m_feature.Name Then
                                SetBodyTransparent(m_Part, swBody)
                                swBody.HideBody(_DlgSettings.HideGeometry)
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If
        End If
        m_Part.GraphicsRedraw2()

    End Sub
    Sub test()
        Dim swSketchMgr As SolidWorks.Interop.sldworks.SketchManager = m_Part.SketchManager
        swSketchMgr.Insert3DSketch(True)
        swSketchMgr.CreatePoint(0.010, 0.010, 0.010)
        swSketchMgr.Insert3DSketch(True)

    End Sub
    Sub OnCancel()
        ' Only the edit path opened selection access, so only it releases it.
        If m_cmdState = MyConst.swMyPageCmdState.swCmdEdit Then
            ' ---------------- Release Access ---------------
            m_featData.ReleaseSelectionAccess()
        End If
    End Sub

    ''' <summary>
    ''' m_coordsysSel is kept only when the orientation uses a user reference coordinate system.
    ''' Every other branch ends with it set to Nothing.
    ''' </summary>
    Sub OnCoordSysSelect()
        Dim swSelMgr As SelectionMgr = m_Part.SelectionManager

        m_coordsysSelMark = _DlgSettings._SelectionMark_CoordSys


        If _DlgSettings.BoundingOrientation = MyConst.myBoundingOrientation.SldRefCoordSys Then
            ' --------- Save Selections for User Ref Coordinate System ---------
            m_coordsysSel = Nothing
            ' The count check leaves m_coordsysSel as Nothing when nothing carries the mark.
            ' SelectionMgr indices start at 1.
            If swSelMgr.GetSelectedObjectCount2(CInt(m_coordsysSelMark)) > 0 Then
                m_coordsysSel = swSelMgr.GetSelectedObject6(1, CInt(m_coordsysSelMark))
            End If
        ElseIf _DlgSettings.AssemblyCase Then
            ' --------- All Parts ---------
            If _DlgSettings.AllParts Then
                ' --------- De-select  ---------
                ' Discard selection
                m_Part.ClearSelection2(True)

                ' nullify reference and selection ID
                m_coordsysSel = Nothing
            Else
                ' --------- De-select  ---------
                ' Discard selection
                m_coordsysSel = swSelMgr.GetSelectedObject6(1, CInt(m_coordsysSelMark))
                ' De-select
                Try
                    ' Note : Calling DeSelect using the IComponent2 interface will DeSelect
                    '  Whole Feature Tree of that component

                    m_coordsysSel.DeSelect()

                    ' nullify reference and selection ID
                    m_coordsysSel = Nothing

                Catch ex As Exception
                    ' The reference is cleared even when DeSelect throws, so this branch never
                    ' keeps a stale object.
                    m_coordsysSel = Nothing
                End Try
            End If
        Else
            ' -- Part is not "Axes from User Ref Cplane" and is not assembly case --
            swSelMgr.DeSelect2(1, CInt(m_coordsysSelMark))
            ' nullify reference and selection ID
            m_coordsysSel = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the component list from the current selection each time. Nothing from the earlier
    ''' list survives.
    ''' </summary>
    Sub OnComponentSelect()
        Dim swSelMgr As SelectionMgr = m_Part.SelectionManager
        Dim nSelections As Integer



        ' --------- All Parts ---------
        If _DlgSettings.AllParts Then
            ' --------- De-select Components ---------
            ' Discard selection
            m_componentSel.Clear()
            m_componentSelMarks.Clear()
            ' ClearSelection2 also drops the coordinate system selection, which is why it is
            ' selected again just below.
            m_Part.ClearSelection2(True)

            ' --------- Select User Ref Coordinate System ---------
            If _DlgSettings.BoundingOrientation = MyConst.myBoundingOrientation.SldRefCoordSys Then
                If Not m_coordsysSel Is Nothing Then
                    ' Restore previous selection
                    m_coordsysSel.Select2(True, _DlgSettings._SelectionMark_CoordSys)
                End If
            Else
                ' nullify reference
                m_coordsysSel = Nothing
            End If
            ' In the AllParts case the lists are left empty, so OnOk passes no components.
            Exit Sub
        Else
            ' --------- De-select User Ref Coordinate System ---------
            ' Discard selection
            m_componentSel.Clear()
            m_componentSelMarks.Clear()

            ' Only objects selected with the components mark are counted, so the coordinate system
            ' selection is not picked up here.
            nSelections = swSelMgr.GetSelectedObjectCount2(CInt(_DlgSettings._SelectionMark_Components))
            Dim swSelObject As Object
            Dim i As Integer
            ' SelectionMgr indices run from 1 to the count inclusive.
            For i = 1 To nSelections
                swSelObject = swSelMgr.GetSelectedObject6(i, CInt(_DlgSettings._SelectionMark_Components))
                m_componentSel.Add(swSelObject)
                ' Restore previous selection
                m_componentSelMarks.Add(_DlgSettings._SelectionMark_Components)
            Next
        End If
    End Sub

End Class
