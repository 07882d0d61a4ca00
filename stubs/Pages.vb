' Stand-in for SolidWorks: PropertyManager pages. A page keeps its handler and its controls' state; the
' host's actions (fill a control, pick in a selection box, press OK or Cancel) call the handler as
' SolidWorks does.
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished

Namespace SolidWorks.Interop.sldworks

    Partial Public Class IPropertyManagerPage2
        Public ReadOnly App As SldWorks
        Public ReadOnly Title As String
        Public ReadOnly Options As Integer
        Public ReadOnly Handler As IPropertyManagerPage2Handler6
        Public ReadOnly Groups As New List(Of PropertyManagerPageGroup)
        Public ReadOnly Controls As New Dictionary(Of Integer, PropertyManagerPageControl)
        Public ReadOnly DisabledButtons As New HashSet(Of Integer)
        Public Message As String
        Public IsOpen As Boolean

        Public Sub New()
        End Sub

        Public Sub New(AppIn As SldWorks, TitleIn As String, OptionsIn As Integer, HandlerIn As Object)
            App = AppIn
            Title = TitleIn
            Options = OptionsIn
            Handler = CType(HandlerIn, IPropertyManagerPage2Handler6)
        End Sub

        Public Function AddGroupBox(Id As Integer, Caption As String, Options As Integer) As PropertyManagerPageGroup
            Dim Group As New PropertyManagerPageGroup With {.Page = Me, .Id = Id, .Caption = Caption, .Options = Options}
            ' Group.Checked always starts False here, whatever Options holds; SolidWorks instead
            ' starts the box ticked when Options includes swGroupBoxOptions_Checked.
            Group.Checked = False
            Group.Expanded = (Options And swAddGroupBoxOptions_e.swGroupBoxOptions_Expanded) <> 0
            Groups.Add(Group)
            Return Group
        End Function

        ''' <summary>
        ''' Only the text is kept here, and Visibility, Expanded and Caption are ignored; SolidWorks
        ''' uses them to show, expand and caption the message box.
        ''' </summary>
        Public Function SetMessage3(Message As String, Visibility As Integer, Expanded As Integer, Caption As String) As Boolean
            Me.Message = Message
            Return True
        End Function

        Public Function EnableButton(ButtonId As Integer, Enable As Boolean) As Boolean
            If Enable Then DisabledButtons.Remove(ButtonId) Else DisabledButtons.Add(ButtonId)
            Return True
        End Function

        ''' <summary>Shows the page: it becomes the host's active page and the handler's AfterActivation runs.</summary>
        Public Function Show() As Integer
            IsOpen = True
            App.ActivePage = Me
            Handler.AfterActivation()
            Return 0
        End Function

#Region "Host"
        Public ReadOnly Property IsOkEnabled As Boolean
            Get
                Return Not DisabledButtons.Contains(swPropertyManagerPageButtons_e.swPropertyManagerPageButton_Ok)
            End Get
        End Property

        Public Function Control(Id As Integer) As PropertyManagerPageControl
            Return Controls(Id)
        End Function

        Public Sub SetNumber(Id As Integer, Value As Double)
            CType(Controls(Id), PropertyManagerPageNumberbox).Value = Value
            Handler.OnNumberboxChanged(Id, Value)
        End Sub

        Public Sub SetCheck(Id As Integer, Checked As Boolean)
            CType(Controls(Id), PropertyManagerPageCheckbox).Checked = Checked
            Handler.OnCheckboxCheck(Id, Checked)
        End Sub

        Public Sub SetOption(Id As Integer)
            Dim Chosen As PropertyManagerPageOption = CType(Controls(Id), PropertyManagerPageOption)
            For Each Other As PropertyManagerPageControl In Chosen.Group.Controls
                If TypeOf Other Is PropertyManagerPageOption Then CType(Other, PropertyManagerPageOption).Checked = False
            Next
            Chosen.Checked = True
            Handler.OnOptionCheck(Id)
        End Sub

        ''' <summary>The user ticks a group's check box; a group added without the Visible option is not shown.</summary>
        Public Sub SetGroupCheck(Id As Integer, Checked As Boolean)
            Dim Group As PropertyManagerPageGroup = Groups.Find(Function(g) g.Id = Id)
            If (Group.Options And swAddGroupBoxOptions_e.swGroupBoxOptions_Visible) = 0 Then Throw New InvalidOperationException("Group " & Group.Caption & " is not visible")
            Group.Checked = Checked
            Handler.OnGroupCheck(Id, Checked)
        End Sub

        Public Sub SelectComboItem(Id As Integer, Item As Integer)
            CType(Controls(Id), PropertyManagerPageCombobox).CurrentSelection = CShort(Item)
            Handler.OnComboboxSelectionChanged(Id, Item)
        End Sub

        Public Sub PressButton(Id As Integer)
            Handler.OnButtonPress(Id)
        End Sub

        ''' <summary>
        ''' The user picks an entity while this selection box has the focus: the box's filter and the
        ''' handler's OnSubmitSelection decide; an accepted pick is selected with the box's mark, at the
        ''' point At where the user clicked it (Nothing: a point on the entity).
        ''' </summary>
        Public Function Pick(Id As Integer, Entity As Object, Optional At As Double() = Nothing) As Boolean
            Dim Box As PropertyManagerPageSelectionbox = CType(Controls(Id), PropertyManagerPageSelectionbox)
            Dim SelType As Integer = SelectionMgr.SelectTypeOf(Entity)
            If Box.Filters IsNot Nothing AndAlso Array.IndexOf(Box.Filters, SelType) < 0 Then Return False
            Dim ItemText As String = ""
            If Not Handler.OnSubmitSelection(Id, Entity, SelType, ItemText) Then Return False
            Dim Doc As ModelDoc2 = App.ActiveDoc
            If Box.SingleEntityOnly Then Doc.SelectionManager.RemoveMark(Box.Mark)
            Doc.SelectionManager.Add(Entity, Box.Mark, At)
            Handler.OnSelectionboxListChanged(Id, Box.ItemCount)
            Return True
        End Function

        Public Sub PressOk()
            Close(swPropertyManagerPageCloseReasons_e.swPropertyManagerPageClose_Okay)
        End Sub

        Public Sub PressCancel()
            Close(swPropertyManagerPageCloseReasons_e.swPropertyManagerPageClose_Cancel)
        End Sub

        Private Sub Close(Reason As Integer)
            If Reason = swPropertyManagerPageCloseReasons_e.swPropertyManagerPageClose_Okay AndAlso Not IsOkEnabled Then
                Throw New InvalidOperationException("OK is disabled on " & Title)
            End If
            IsOpen = False
            Handler.OnClose(Reason)
            Handler.AfterClose()
        End Sub
#End Region
    End Class

    Partial Public Class PropertyManagerPage2
        Public Sub New(AppIn As SldWorks, TitleIn As String, OptionsIn As Integer, HandlerIn As Object)
            MyBase.New(AppIn, TitleIn, OptionsIn, HandlerIn)
        End Sub
    End Class

    Partial Public Class IPropertyManagerPageGroup
        Public Page As PropertyManagerPage2
        Public Id As Integer
        Public Caption As String
        Public Options As Integer
        Public Property Checked As Boolean
        Public Property Expanded As Boolean
        Public ReadOnly Controls As New List(Of PropertyManagerPageControl)

        Public Function AddControl(Id As Integer, ControlType As Short, Caption As String, LeftAlign As Short, Options As Integer, Tip As String) As PropertyManagerPageControl
            Dim Control As PropertyManagerPageControl
            Select Case CInt(ControlType)
                Case swPropertyManagerPageControlType_e.swControlType_Button : Control = New PropertyManagerPageButton
                Case swPropertyManagerPageControlType_e.swControlType_Checkbox : Control = New PropertyManagerPageCheckbox
                Case swPropertyManagerPageControlType_e.swControlType_Combobox : Control = New PropertyManagerPageCombobox
                Case swPropertyManagerPageControlType_e.swControlType_Label : Control = New PropertyManagerPageLabel
                Case swPropertyManagerPageControlType_e.swControlType_Numberbox : Control = New PropertyManagerPageNumberbox
                Case swPropertyManagerPageControlType_e.swControlType_Option : Control = New PropertyManagerPageOption
                Case swPropertyManagerPageControlType_e.swControlType_Selectionbox : Control = New PropertyManagerPageSelectionbox
                Case swPropertyManagerPageControlType_e.swControlType_Textbox : Control = New PropertyManagerPageTextbox
                Case Else : Throw New ArgumentException("Control type " & ControlType)
            End Select
            Control.Id = Id
            Control.Group = Me
            Control.Caption = Caption
            Control.Tip = Tip
            ' Only the Enabled and Visible bits of Options are read, and LeftAlign is ignored;
            ' SolidWorks also applies the alignment and the other option bits.
            Control.Enabled = (Options And swAddControlOptions_e.swControlOptions_Enabled) <> 0
            Control.Visible = (Options And swAddControlOptions_e.swControlOptions_Visible) <> 0
            Controls.Add(Control)
            Page.Controls(Id) = Control
            Return Control
        End Function
    End Class

    Partial Public Class IPropertyManagerPageControl
        Public Id As Integer
        Public Group As PropertyManagerPageGroup
        Public Caption As String
        Public Tip As String
        Public Property Enabled As Boolean
        Public Property Visible As Boolean
        Public Property Left As Short
        Public Property Top As Short
        Public Property Width As Short
        Public Property OptionsForResize As Integer
        Public Property Style As Integer
        Public PictureLabel As Integer

        Public Function SetStandardPictureLabel(Bitmap As Integer) As Boolean
            PictureLabel = Bitmap
            Return True
        End Function
    End Class

    Partial Public Class IPropertyManagerPageNumberbox
        Public Property Value As Double
        Public Units As Integer
        Public Minimum As Double
        Public Maximum As Double

        ''' <summary>
        ''' Inclusive and the three increments are ignored here; SolidWorks uses them to decide
        ''' whether the limits are allowed values and to set the spin steps.
        ''' </summary>
        Public Function SetRange2(Units As Integer, Minimum As Double, Maximum As Double, Inclusive As Boolean, Increment As Double, FastIncrement As Double, SlowIncrement As Double) As Boolean
            Me.Units = Units
            Me.Minimum = Minimum
            Me.Maximum = Maximum
            Return True
        End Function

        Public Sub SetRange(Units As Integer, Minimum As Double, Maximum As Double, Increment As Double, Inclusive As Boolean)
            SetRange2(Units, Minimum, Maximum, Inclusive, Increment, Increment, Increment)
        End Sub

        ''' <summary>
        ''' Does nothing here and returns True; SolidWorks sets the slider's position count and page
        ''' size.
        ''' </summary>
        Public Function SetSliderParameters(PositionCount As Integer, PageSize As Integer) As Boolean
            Return True
        End Function
    End Class

    Partial Public Class IPropertyManagerPageCheckbox
        Public Property Checked As Boolean
    End Class

    Partial Public Class IPropertyManagerPageOption
        Public Property Checked As Boolean
    End Class

    Partial Public Class IPropertyManagerPageTextbox
        Public Property Text As String = ""
        Public Property Height As Short
    End Class

    Partial Public Class IPropertyManagerPageCombobox
        Public ReadOnly Items As New List(Of String)
        Public Property CurrentSelection As Short = -1

        Public Sub AddItems(Texts As Object)
            For Each Text As String In CType(Texts, IEnumerable)
                Items.Add(Text)
            Next
        End Sub

        Public Sub Clear()
            Items.Clear()
            CurrentSelection = -1
        End Sub
    End Class

    Partial Public Class IPropertyManagerPageSelectionbox
        Public Property Mark As Integer
        Public Property SingleEntityOnly As Boolean
        Public Property AllowMultipleSelectOfSameEntity As Boolean
        Public Property AllowSelectInMultipleBoxes As Boolean
        Public Property Height As Short
        Public Filters As Integer()
        Public HasFocus As Boolean

        Public Function SetSelectionFilters(Filters As Object) As Boolean
            Me.Filters = Array.ConvertAll(CType(Filters, Array).Cast(Of Object)().ToArray(), Function(f) CInt(f))
            Return True
        End Function

        ''' <summary>Picks in the active document that carry this box's mark.</summary>
        Public ReadOnly Property ItemCount As Integer
            Get
                Return Group.Page.App.ActiveDoc.SelectionManager.GetSelectedObjectCount2(Mark)
            End Get
        End Property

        Public Sub SetSelectionFocus()
            ' Only this box is marked as focused, and other boxes keep HasFocus; in SolidWorks
            ' giving one selection box the focus takes it from the others.
            HasFocus = True
        End Sub

        Public Function SetCalloutLabel(Label As String) As Boolean
            ' Does nothing here and returns True; SolidWorks sets the callout text shown for the
            ' box's picks.
            Return True
        End Function

        Public Function SetSelectionColor(Dflt As Boolean, Color As Integer) As Boolean
            ' Does nothing here and returns True; SolidWorks sets the colour used for the box's
            ' picks.
            Return True
        End Function
    End Class

End Namespace
