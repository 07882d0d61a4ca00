' Builds the PropertyManager page where the user picks a master and a slave coordinate system.
' CoordSysMatrixIDs holds the control IDs and selection marks, and the dialog copies the IDs in
' its constructor. Init must run before Show: it creates the page, with a handler that gets a
' reference to the dialog, and only then adds the groups, selection boxes and result text box.
' Show opens the page and moves up to two coordinate systems already selected in the active
' document into the boxes by reselecting them with each box's mark. UpdateOkButton enables OK only
' when both boxes hold an item.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

''' <summary>
''' Default IDs for the page controls. Group, selection-box and text-box IDs all differ, so each
''' control can be told apart. The two marks tie a selection made with Select2 to the box whose Mark
''' has the same value.
''' </summary>
Public Class CoordSysMatrixIDs

    Public Property m_IDGroup_MasterCoordSys As Integer = 1
    Public Property m_IDGroup_SlaveCoordSys As Integer = 2
    Public Property m_IDGroup_Result As Integer = 3
    Public Property m_IDSelectionBox_MasterCoordSys As Integer = 11
    Public Property m_IDSelectionBox_SlaveCoordSys As Integer = 21
    Public Property m_IDTextbox_Matrix As Integer = 31
    Public Property m_SelectionBox_MasterCoordSys_Mark As Integer = 1
    Public Property m_SelectionBox_SlaveCoordSys_Mark As Integer = 2
End Class

Public Class CoordSysMatrixDialogBox
    Private iSwApp As SldWorks
    Private userAddin As SwAddin
    Private handler As CoordSysMatrixDialogBoxHandler
    Private CoordSysMatrix As New CoordSysMatrixClass

    Private private_PPage As PropertyManagerPage2
    Private Part As IModelDoc2
    Private boolstatus As Boolean

    Public Property IDs As New CoordSysMatrixIDs
    ''' <summary>
    ''' Localised captions and prompts, each read through ts() when the page and controls are built.
    ''' </summary>
    Public Property sStr As myCoordSysMatrix_Strings = DataContainer._LangStr.CoordSysMatrix_utility
    'Groups
    Private m_Group_MasterCoordSys As PropertyManagerPageGroup
    Private m_Group_SlaveCoordSys As PropertyManagerPageGroup
    Private m_Group_Result As PropertyManagerPageGroup

    Public Property m_SelectionBox_MasterCoordSys As PropertyManagerPageSelectionbox
    Public Property m_SelectionBox_SlaveCoordSys As PropertyManagerPageSelectionbox

    Public Property m_Textbox_Matrix As IPropertyManagerPageTextbox

    Private m_IDGroup_MasterCoordSys As Integer
    Private m_IDGroup_SlaveCoordSys As Integer
    Private m_IDGroup_Result As Integer

    Private m_IDSelectionBox_MasterCoordSys As Integer
    Private m_IDSelectionBox_SlaveCoordSys As Integer

    Private m_IDTextbox_Matrix As Integer


    ''' <summary>
    ''' The IDs are copied into private fields at construction, so changing the IDs property later
    ''' does not reach the controls that AddControls builds.
    ''' </summary>
    Public Sub New()
        m_IDGroup_MasterCoordSys = IDs.m_IDGroup_MasterCoordSys
        m_IDGroup_SlaveCoordSys = IDs.m_IDGroup_SlaveCoordSys
        m_IDGroup_Result = IDs.m_IDGroup_Result

        m_IDSelectionBox_MasterCoordSys = IDs.m_IDSelectionBox_MasterCoordSys
        m_IDSelectionBox_SlaveCoordSys = IDs.m_IDSelectionBox_SlaveCoordSys

        m_IDTextbox_Matrix = IDs.m_IDTextbox_Matrix
    End Sub

    ''' <summary>
    ''' Order matters here: CreatePage must set private_PPage before AddControls adds anything to
    ''' it.
    ''' </summary>
    Public Sub Init(ByVal sw As SldWorks, ByVal addin As SwAddin)
        iSwApp = sw
        userAddin = addin

        Call CreatePage()
        Call AddControls()
    End Sub

    Public Sub Show()
        ' The page is shown before the selection is read and replaced. The reselection at the end
        ' is what places the items in the boxes.
        private_PPage.Show()

        Dim swModel As ModelDoc2
        Dim swSelMgr As SelectionMgr
        Dim swObject As Object
        Dim TargetEntity As Entity
        Dim swMasterCoordSys As Feature = Nothing
        Dim swSlaveCoordSys As Feature = Nothing
        Dim swExtension As ModelDocExtension

        swModel = iSwApp.ActiveDoc
        swSelMgr = swModel.SelectionManager
        ' Mark -1 counts selections with any mark.
        Dim selCnt As Integer = swSelMgr.GetSelectedObjectCount2(-1)
        swExtension = swModel.Extension
        ' Walks the selection from newest to oldest. The last coordinate system picked becomes the
        ' slave and the one before it the master, so picking A then B gives master A and slave B.
        ' A third coordinate system ends the walk, and any older ones are ignored.
        For i = selCnt To 1 Step -1
            swObject = swSelMgr.GetSelectedObject6(i, -1)
            ' An object that cannot be assigned to an Entity throws here and is passed over as
            ' Nothing.
            Try
                TargetEntity = swObject
            Catch ex As Exception
                TargetEntity = Nothing
            End Try
            If Not TargetEntity Is Nothing Then
                ' Only coordinate-system selections are kept; every other selected item is passed
                ' over and then cleared below.
                If TargetEntity.GetType = swSelectType_e.swSelCOORDSYS Then

                    If (swSlaveCoordSys Is Nothing) Then
                        swSlaveCoordSys = swObject
                    Else
                        If Not (swMasterCoordSys Is Nothing) Then
                            GoTo ExitSelectingData
                        Else
                            swMasterCoordSys = swObject
                        End If
                    End If
                End If
            End If
        Next
ExitSelectingData:
        ' Clearing means the reselection below starts from just these two items; all other
        ' selections are lost.
        swModel.ClearSelection2(True)

        ' Select2 with append True keeps both items selected, and the mark tells the page which
        ' box each one belongs to.
        If (swMasterCoordSys IsNot Nothing) Then
            'Add First selection
            swMasterCoordSys.Select2(True, IDs.m_SelectionBox_MasterCoordSys_Mark)
        End If
        If (swSlaveCoordSys IsNot Nothing) Then
            'Add Second selection
            swSlaveCoordSys.Select2(True, IDs.m_SelectionBox_SlaveCoordSys_Mark)
        End If
    End Sub

    Public Sub CreatePage()
        handler = New CoordSysMatrixDialogBoxHandler
        Call handler.Init(iSwApp, userAddin, Me)
        ' Only OK and Cancel are requested; the two flag values are added into one options
        ' integer.
        Dim Options As Integer = swPropertyManagerPageOptions_e.swPropertyManagerOptions_OkayButton + swPropertyManagerPageOptions_e.swPropertyManagerOptions_CancelButton
        ' The handler passed here receives the page's callbacks. It was given this dialog in its
        ' Init, so it can reach the controls.
        private_PPage = iSwApp.CreatePropertyManagerPage(sStr.DialogName.ts(), Options, handler, Nothing)
    End Sub

    Public Sub AddControls()
        Dim nControlStyle As Integer
        Dim loc As Integer
        Dim nControlType As Integer
        ' This fresh IDs instance supplies the marks. It holds the same defaults as the IDs
        ' property, but ignores any later change to that property.
        Dim customIds As New CoordSysMatrixIDs

        boolstatus = private_PPage.SetMessage3(sStr.MessageText.ts(), 4, 1, sStr.MessageName.ts())

        ' Groups are added visible and expanded. The style integer is then reused and reset before
        ' each kind of control.
        nControlStyle = swAddGroupBoxOptions_e.swGroupBoxOptions_Visible + swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded

        ' Master CoordSys:
        m_Group_MasterCoordSys = private_PPage.AddGroupBox(m_IDGroup_MasterCoordSys, sStr.MasterCoordSysGroupName.ts(), nControlStyle)
        m_Group_SlaveCoordSys = private_PPage.AddGroupBox(m_IDGroup_SlaveCoordSys, sStr.SlaveCoordSysGroupName.ts(), nControlStyle)
        m_Group_Result = private_PPage.AddGroupBox(m_IDGroup_Result, sStr.ResultGroupName.ts(), nControlStyle)

        'add the selectioin box
        nControlType = swPropertyManagerPageControlType_e.swControlType_Selectionbox
        loc = 1
        nControlStyle = swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled

        m_SelectionBox_MasterCoordSys = m_Group_MasterCoordSys.AddControl(m_IDSelectionBox_MasterCoordSys, _
                                    nControlType, sStr.MasterCoordSysSelectionBoxName.ts(), _
                                    loc, nControlStyle, sStr.MasterCoordSysSelectionBoxPrompt.ts())
        If (Not m_SelectionBox_MasterCoordSys Is Nothing) Then
            Dim nForFilter(0) As Integer
            nForFilter(0) = swSelectType_e.swSelCOORDSYS

            m_SelectionBox_MasterCoordSys.Height = 13
            m_SelectionBox_MasterCoordSys.SetSelectionFilters(nForFilter)
            ' Each box takes one entity, and a pick cannot go into both boxes, so master and slave
            ' hold separate items.
            m_SelectionBox_MasterCoordSys.SingleEntityOnly = True
            m_SelectionBox_MasterCoordSys.AllowMultipleSelectOfSameEntity = False
            m_SelectionBox_MasterCoordSys.AllowSelectInMultipleBoxes = False
            ' This value must match the mark that Show passes to Select2 for the master.
            m_SelectionBox_MasterCoordSys.Mark = customIds.m_SelectionBox_MasterCoordSys_Mark

            m_SelectionBox_MasterCoordSys.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectVertex)
            m_SelectionBox_MasterCoordSys.SetCalloutLabel(sStr.MasterCoordSysSelectionBoxCallout.ts())
            m_SelectionBox_MasterCoordSys.SetSelectionColor(True, 104)
        End If
        'add the selectioin box
        nControlType = swPropertyManagerPageControlType_e.swControlType_Selectionbox
        loc = 1
        nControlStyle = swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled

        m_SelectionBox_SlaveCoordSys = m_Group_SlaveCoordSys.AddControl(m_IDSelectionBox_SlaveCoordSys, _
                                    nControlType, sStr.SlaveCoordSysSelectionBoxName.ts(), _
                                    loc, nControlStyle, sStr.SlaveCoordSysSelectionBoxPrompt.ts())
        If (Not m_SelectionBox_SlaveCoordSys Is Nothing) Then
            Dim nForFilter(0) As Integer
            nForFilter(0) = swSelectType_e.swSelCOORDSYS

            m_SelectionBox_SlaveCoordSys.Height = 13
            m_SelectionBox_SlaveCoordSys.SetSelectionFilters(nForFilter)
            m_SelectionBox_SlaveCoordSys.SingleEntityOnly = True
            m_SelectionBox_SlaveCoordSys.AllowMultipleSelectOfSameEntity = False
            m_SelectionBox_SlaveCoordSys.AllowSelectInMultipleBoxes = False
            ' This value must match the mark that Show passes to Select2 for the slave.
            m_SelectionBox_SlaveCoordSys.Mark = customIds.m_SelectionBox_SlaveCoordSys_Mark

            m_SelectionBox_SlaveCoordSys.SetStandardPictureLabel(swControlBitmapLabelType_e.swBitmapLabel_SelectVertex)
            m_SelectionBox_SlaveCoordSys.SetCalloutLabel(sStr.SlaveCoordSysSelectionBoxCallout.ts())
            m_SelectionBox_SlaveCoordSys.SetSelectionColor(True, 105)
        End If

        'Define the Matrix group
        nControlType = swPropertyManagerPageControlType_e.swControlType_Textbox
        loc = 2
        nControlStyle = swAddControlOptions_e.swControlOptions_Visible + swAddControlOptions_e.swControlOptions_Enabled

        m_Textbox_Matrix = m_Group_Result.AddControl(m_IDTextbox_Matrix, _
                                                        nControlType, _
                                                        sStr.ResultGroupName.ts(), _
                                                        loc, nControlStyle, sStr.SlaveCoordSysSelectionBoxPrompt.ts())
        If (Not m_Textbox_Matrix Is Nothing) Then
            m_Textbox_Matrix.Height = 140
            ' Read-only and multi-line, so multi-line result text shows in full but cannot be
            ' edited. Until a result arrives, the box shows the prompt.
            m_Textbox_Matrix.Style = swPropertyManagerPageTextBoxStyle_e.swPropertyManagerPageTextbox_ReadOnly + swPropertyManagerPageTextBoxStyle_e.swPropertyManagerPageTextbox_MultiLine
            m_Textbox_Matrix.Text = sStr.ResultPrompt.ts()
            m_Textbox_Matrix.Visible = True

        End If

    End Sub

    Public Sub UpdateOkButton()
        ' Both selection boxes need at least one item; if either is empty, OK is disabled.
        If ((m_SelectionBox_MasterCoordSys.ItemCount > 0) And (m_SelectionBox_SlaveCoordSys.ItemCount > 0)) Then
            private_PPage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, True)
        Else
            private_PPage.EnableButton(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok, False)
        End If
    End Sub

End Class
