' Turns PropertyManager page callbacks for the bounding dialog into changes on its command's
' settings and on the dialog's own controls. Init must run first. It stores the dialog, the
' add-in, the application and the document active at that moment. Every later callback reaches the
' dialog through that one stored field. Control handlers mostly copy the new value into
' GetCmd._DlgSettings, then show, hide or enable dependent controls, and call UpdateOkButton where
' the change can alter whether the page may finish. Closing is split in two: OnClose records an OK
' or runs OnCancel, and AfterClose runs OnOk before dropping the dialog reference.
Imports SolidWorks.Interop.swconst

''' <summary>
''' Receives PropertyManager page events and writes them into GetCmd._DlgSettings, keeping the page's
''' enabled, visible and OK states in step.
''' </summary>
Public Class BoundingDialogBoxHandler
    Implements SolidWorks.Interop.swpublished.IPropertyManagerPage2Handler6
    Private private_SwApp As SolidWorks.Interop.sldworks.SldWorks
    Private private_SwAddin As SwAddin
    ''' <summary>
    ''' Document that was active when Init ran; the capture-matrix button reads the view of this
    ''' document, not of whichever one is active later.
    ''' </summary>
    Private private_Part As SolidWorks.Interop.sldworks.IModelDoc2
    Private private_BoundingDialogBox As BoundingDialogBox
    Private private_cmdState As MyConst.swMyPageCmdState
    ''' <summary>
    ''' Set only by OnClose on an OK close and read by AfterClose, so the OK work runs after the
    ''' page has closed rather than during OnClose.
    ''' </summary>
    Private private_ReasonOfClosingIsOK As Boolean = False

    ''' <summary>
    ''' Stores the collaborators and always returns True; it must be called before the page raises
    ''' any event, since the handlers below dereference private_BoundingDialogBox.
    ''' </summary>
    Public Function Init(ByVal SwAppIn As SolidWorks.Interop.sldworks.SldWorks, ByVal swAddinIn As SwAddin, ByRef BoundingDialogBoxIn As BoundingDialogBox, ByVal cmdStateIn As MyConst.swMyPageCmdState) As Boolean
        private_SwApp = SwAppIn
        private_SwAddin = swAddinIn
        private_BoundingDialogBox = BoundingDialogBoxIn
        ' ActiveDoc is read once here, so the page stays bound to this document for its whole
        ' life.
        private_Part = private_SwApp.ActiveDoc
        Return True
    End Function

#Region "    IPropertyManagerPage2Handler6 Methods"
    Public Sub AfterClose() Implements Interop.swpublished.IPropertyManagerPage2Handler6.AfterClose
        ' OnOk runs only when OnClose saw an OK reason; a cancel was already passed on in OnClose,
        ' and any other close reason runs neither.
        If private_ReasonOfClosingIsOK Then
            private_BoundingDialogBox.GetCmd.OnOk()
        End If
        ' Releases the dialog; from here on no handler of this page may be invoked, as each one
        ' reads this field.
        private_BoundingDialogBox = Nothing
    End Sub

    Public Sub OnClose(reason As Integer) Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnClose
        If Debug.IndentSize = 1 Then
        End If

        ' Only OK and Cancel are acted on: OK is just flagged for AfterClose, while Cancel reaches
        ' the command at once.
        If reason = swPropertyManagerPageCloseReasons_e.swPropertyManagerPageClose_Okay Then
            private_ReasonOfClosingIsOK = True

        ElseIf reason = swPropertyManagerPageCloseReasons_e.swPropertyManagerPageClose_Cancel Then
            private_BoundingDialogBox.GetCmd.OnCancel()
        End If
    End Sub

    Public Sub OnCheckboxCheck(id As Integer, status As Boolean) Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnCheckboxCheck
        With private_BoundingDialogBox
            ' While the dialog reports InDesignTime the event is ignored, so control changes made
            ' then never reach the settings; the combobox, group, number box and option handlers
            ' use the same guard.
            If .InDesignTime Then Exit Sub
            Select Case id
                Case .m_IDCheckbox_AllParts
                    .GetCmd._DlgSettings.AllParts = status
                    ' Checking AllParts hides the parts selection box and unchecking shows it
                    ' again; the OK button is re-evaluated because the set of visible inputs has
                    ' changed.
                    If status = True Then
                        .Visible_Selectionbox_Parts = False
                    Else
                        .Visible_Selectionbox_Parts = True
                    End If
                    .UpdateOkButton()
                Case .m_IDCheckbox_HideGeometry
                    .GetCmd._DlgSettings.HideGeometry = status
                Case .m_IDCheckbox_AlwaysAtEnd
                    .GetCmd._DlgSettings.AlwaysAtEnd = status
            End Select
        End With
    End Sub

    Public Sub OnComboboxEditChanged(id As Integer, text As String) Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnComboboxEditChanged
    End Sub

    Public Function OnActiveXControlCreated(id As Integer, status As Boolean) As Integer Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnActiveXControlCreated
        Return -1
    End Function

    Public Sub OnButtonPress(id As Integer) Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnButtonPress
        ' There is no InDesignTime check here, so a press always captures.
        With private_BoundingDialogBox
            Select Case id
                Case .m_IDButton_CaptureMatrix
                    ' Reads the orientation of the active view of the document stored at Init into
                    ' the settings' matrix, then shows its text form, three rows of three numbers,
                    ' in the dialog.
                    .GetCmd._DlgSettings.ViewMatrix.CaptureFromCurrentView(private_Part)
                    .ViewMatrix = .GetCmd._DlgSettings.ViewMatrix.GetString
            End Select
        End With
    End Sub

    Public Sub OnComboboxSelectionChanged(id As Integer, item As Integer) Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnComboboxSelectionChanged
        With private_BoundingDialogBox
            If .InDesignTime Then Exit Sub
            Select Case id
                Case .m_IDCombobox_WhereToCreateFeature
                    ' item is the zero-based row picked in the combobox, narrowed to Short for the
                    ' dialog's ItemChanged methods.
                    .Combobox_WhereToCreateFeature_ItemChanged(CShort(item))
                Case .m_IDCombobox_InputGeometry
                    .Combobox_InputGeometry_ItemChanged(CShort(item))
                Case .m_IDCombobox_GeneratedGeometry
                    .Combobox_GeneratedGeometry_ItemChanged(CShort(item))
                Case .m_IDCombobox_BoundingOrientation
                    .Combobox_BoundingOrientation_ItemChanged(CShort(item))
                    ' A new orientation also goes through the command's coordinate-system handling
                    ' before the OK state is refreshed, the same path the coordinate-system
                    ' selection box takes.
                    .GetCmd.OnCoordSysSelect()
                    .UpdateOkButton()
            End Select
        End With
    End Sub

    Public Sub OnGroupCheck(id As Integer, status As Boolean) Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnGroupCheck
        With private_BoundingDialogBox
            If .InDesignTime Then Exit Sub
            Select Case id
                ' For checkable groups the check state is stored and mirrored into whether the
                ' group's inputs are enabled, so unchecking rounding greys out the step value box.
                Case .m_IDGroup_RoundDimensionsUp
                    .GetCmd._DlgSettings.RoundDimensionsUp = status
                    If status = True Then
                        .Enabled_Numberbox_RoundStepValue = True
                    Else
                        .Enabled_Numberbox_RoundStepValue = False
                    End If
                Case .m_IDGroup_Extensions
                    .GetCmd._DlgSettings.UseExtensions = status
                    If status = True Then
                        .Enabled_ExtensionValues = True
                    Else
                        .Enabled_ExtensionValues = False
                    End If
            End Select
        End With
    End Sub

    Public Sub OnGroupExpand(id As Integer, status As Boolean) Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnGroupExpand
    End Sub

    Public Function OnHelp() As Boolean Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnHelp
        Return True
    End Function

    Public Sub OnListboxSelectionChanged(id As Integer, item As Integer) Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnListboxSelectionChanged
    End Sub

    Public Function OnNextPage() As Boolean Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnNextPage
        Return True
    End Function

    Public Sub OnNumberboxChanged(id As Integer, val As Double) Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnNumberboxChanged
        With private_BoundingDialogBox
            If .InDesignTime Then Exit Sub
            Select Case id
                ' Values are stored exactly as the number box reports them, without the 0.001
                ' scaling Init applies to values from the saved application settings.
                Case .m_IDNumberbox_Xminus
                    .GetCmd._DlgSettings.Xminus = val
                Case .m_IDNumberbox_Xplus
                    .GetCmd._DlgSettings.Xplus = val
                Case .m_IDNumberbox_Yminus
                    .GetCmd._DlgSettings.Yminus = val
                Case .m_IDNumberbox_Yplus
                    .GetCmd._DlgSettings.Yplus = val
                Case .m_IDNumberbox_Zminus
                    .GetCmd._DlgSettings.Zminus = val
                Case .m_IDNumberbox_Zplus
                    .GetCmd._DlgSettings.Zplus = val
                Case .m_IDNumberbox_Radius
                    .GetCmd._DlgSettings.Radius = val
                Case .m_IDNumberbox_RoundStepValue
                    .GetCmd._DlgSettings.RoundStepValue = val
            End Select
        End With
    End Sub

    Public Sub OnOptionCheck(id As Integer) Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnOptionCheck
        With private_BoundingDialogBox
            If .InDesignTime Then Exit Sub
            Select Case id
                Case .m_IDOption_Box
                    ' Either shape option re-applies the extension inputs' enabled state from
                    ' UseExtensions, keeping them in step with the Extensions group check after
                    ' the shape changes.
                    .GetCmd._DlgSettings.BoundingShape = MyConst.myBoundaryShapeType.Box
                    .Enabled_ExtensionValues = .GetCmd._DlgSettings.UseExtensions
                Case .m_IDOption_Cylinder
                    .GetCmd._DlgSettings.BoundingShape = MyConst.myBoundaryShapeType.Cylinder
                    .Enabled_ExtensionValues = .GetCmd._DlgSettings.UseExtensions
            End Select
        End With
    End Sub

    Public Function OnPreviousPage() As Boolean Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnPreviousPage
        Return True
    End Function

    Public Sub OnSelectionboxCalloutCreated(id As Integer) Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnSelectionboxCalloutCreated
    End Sub

    Public Sub OnSelectionboxCalloutDestroyed(id As Integer) Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnSelectionboxCalloutDestroyed
    End Sub

    Public Sub OnSelectionboxFocusChanged(Id As Integer) Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnSelectionboxFocusChanged
    End Sub

    Public Sub OnSelectionboxListChanged(id As Integer, item As Integer) Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnSelectionboxListChanged
        With private_BoundingDialogBox
            Select Case id
                ' Both selection boxes hand off to the command, which works out the current
                ' selection itself.
                Case .m_IDSelectionbox_CoordinateSystem
                    private_BoundingDialogBox.GetCmd.OnCoordSysSelect()
                Case .m_IDSelectionbox_Parts
                    private_BoundingDialogBox.GetCmd.OnComponentSelect()
            End Select
        End With
        ' Runs for every selection box id, including ones not matched above, and with no
        ' InDesignTime check.
        private_BoundingDialogBox.UpdateOkButton()
    End Sub

    Public Sub OnTextboxChanged(id As Integer, text As String) Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnTextboxChanged
    End Sub

    Public Sub AfterActivation() Implements Interop.swpublished.IPropertyManagerPage2Handler6.AfterActivation
        ' Sets the OK button's state as soon as the page is shown, before the user changes
        ' anything.
        private_BoundingDialogBox.UpdateOkButton()
    End Sub

    Public Function OnKeystroke(Wparam As Integer, Message As Integer, Lparam As Integer, Id As Integer) As Boolean Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnKeystroke
        Return True
    End Function

    Public Sub OnPopupMenuItem(Id As Integer) Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnPopupMenuItem
    End Sub

    Public Sub OnPopupMenuItemUpdate(Id As Integer, ByRef retval As Integer) Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnPopupMenuItemUpdate
    End Sub

    Public Function OnPreview() As Boolean Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnPreview
        Return True
    End Function

    Public Sub OnSliderPositionChanged(Id As Integer, Value As Double) Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnSliderPositionChanged
    End Sub

    Public Sub OnSliderTrackingCompleted(Id As Integer, Value As Double) Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnSliderTrackingCompleted
    End Sub

    ''' <summary>
    ''' Returning True accepts every selection offered to any selection box, whatever its type.
    ''' </summary>
    Public Function OnSubmitSelection(Id As Integer, Selection As Object, SelType As Integer, ByRef ItemText As String) As Boolean Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnSubmitSelection
        Return True
    End Function

    Public Function OnTabClicked(Id As Integer) As Boolean Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnTabClicked
        Return True
    End Function

    Public Sub OnUndo() Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnUndo
    End Sub

    Public Sub OnRedo() Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnRedo
    End Sub

    Public Sub OnWhatsNew() Implements Interop.swpublished.IPropertyManagerPage2Handler6.OnWhatsNew
    End Sub
#End Region

End Class
