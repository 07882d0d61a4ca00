' Stand-in for SolidWorks: the interfaces (swpublished) that an add-in implements.
Namespace SolidWorks.Interop.swpublished

    ''' <summary>Events of a PropertyManager page, called by the page on its handler.</summary>
    Public Interface IPropertyManagerPage2Handler6
        Sub AfterClose()
        Sub OnClose(reason As Integer)
        Sub OnCheckboxCheck(id As Integer, status As Boolean)
        Sub OnComboboxEditChanged(id As Integer, text As String)
        Function OnActiveXControlCreated(id As Integer, status As Boolean) As Integer
        Sub OnButtonPress(id As Integer)
        Sub OnComboboxSelectionChanged(id As Integer, item As Integer)
        Sub OnGroupCheck(id As Integer, status As Boolean)
        Sub OnGroupExpand(id As Integer, status As Boolean)
        Function OnHelp() As Boolean
        Sub OnListboxSelectionChanged(id As Integer, item As Integer)
        Function OnNextPage() As Boolean
        Sub OnNumberboxChanged(id As Integer, val As Double)
        Sub OnOptionCheck(id As Integer)
        Function OnPreviousPage() As Boolean
        Sub OnSelectionboxCalloutCreated(id As Integer)
        Sub OnSelectionboxCalloutDestroyed(id As Integer)
        Sub OnSelectionboxFocusChanged(Id As Integer)
        Sub OnSelectionboxListChanged(id As Integer, item As Integer)
        Sub OnTextboxChanged(id As Integer, text As String)
        Sub AfterActivation()
        Function OnKeystroke(Wparam As Integer, Message As Integer, Lparam As Integer, Id As Integer) As Boolean
        Sub OnPopupMenuItem(Id As Integer)
        Sub OnPopupMenuItemUpdate(Id As Integer, ByRef retval As Integer)
        Function OnPreview() As Boolean
        Sub OnSliderPositionChanged(Id As Integer, Value As Double)
        Sub OnSliderTrackingCompleted(Id As Integer, Value As Double)
        Function OnSubmitSelection(Id As Integer, Selection As Object, SelType As Integer, ByRef ItemText As String) As Boolean
        Function OnTabClicked(Id As Integer) As Boolean
        Sub OnUndo()
        Sub OnRedo()
        Sub OnWhatsNew()
    End Interface

    Public Interface PropertyManagerPage2Handler6
        Inherits IPropertyManagerPage2Handler6
    End Interface

    ''' <summary>What SolidWorks calls on a loaded add-in.</summary>
    Public Interface ISwAddin
        Function ConnectToSW(ThisSW As Object, Cookie As Integer) As Boolean
        Function DisconnectFromSW() As Boolean
    End Interface

    ''' <summary>What SolidWorks calls on the class behind a macro feature.</summary>
    Public Interface SwComFeature
        Function Edit(app As Object, modelDoc As Object, feature As Object) As Object
        Function Regenerate(app As Object, modelDoc As Object, feature As Object) As Object
        Function Security(app As Object, modelDoc As Object, feature As Object) As Object
    End Interface

End Namespace
