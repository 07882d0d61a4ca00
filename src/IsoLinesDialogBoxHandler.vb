' Collects the inputs of a PropertyManager page that builds iso lines between two sections, and
' hands them to IsoLinesClass once the page is closed with OK. Most page events defer to the
' parent IsoLinesDialogBox, which refreshes its inclination controls and OK button as groups are
' toggled and selections change. On an OK close, OnClose parses the selection into edge and
' sketch-segment arrays for each section, picks a start point for each section and copies the
' dialog values into fields. AfterClose then passes those fields to IsoLinesLoader. Init must run
' before the page opens, because the events use the application, parent dialog and IsoLinesClass
' it stores.
Imports System.Diagnostics.Debug
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished

''' <summary>
''' Its fields carry the parsed selection and dialog values from OnClose to AfterClose, so they are
''' filled only by an OK close.
''' </summary>
Public Class IsoLinesDialogBoxHandler
    Implements IPropertyManagerPage2Handler6

    Private GeomToolKit As New GeometryToolkit
    ''' <summary>
    ''' Set True only by an OK close in OnClose; AfterClose builds iso lines only when it is True.
    ''' </summary>
    Private ConfirmStatus As Boolean
    Private iSwApp As SldWorks
    Private swModeler As IModeler
    Private userAddin As SwAddin
    Private IsoLines As IsoLinesClass
    Private ParentDlg As IsoLinesDialogBox

    Private Part As IModelDoc2
    Private SelMgr As ISelectionMgr
    Private Selected_Objects_count As Integer
    Private Selected_object As IFeature

    ''' <summary>
    ''' Per-section selection lists, split by kind and kept in selection order from index 0.
    ''' SelectionParser grows them one slot at a time. A section with no item of one kind leaves
    ''' that array as it was.
    ''' </summary>
    Private vFirstSectionSelectedItemsEnt() As IEntity
    Private vSecondSectionSelectedItemsEnt() As IEntity
    Private vFirstSectionSelectedItemsSeg() As SketchSegment
    Private vSecondSectionSelectedItemsSeg() As SketchSegment
    ''' <summary>
    ''' The first edge or sketch segment met in each section; DetermineStartPoint measures from its
    ''' ends.
    ''' </summary>
    Private FirstSectionStartElementSeg As SketchSegment
    Private SecondSectionStartElementSeg As SketchSegment
    Private FirstSectionStartElementEnt As IEntity
    Private SecondSectionStartElementEnt As IEntity
    ''' <summary>
    ''' Three-element coordinate arrays from DetermineStartPoint: the end of each section's first
    ''' element that lies nearest to where it was picked.
    ''' </summary>
    Private FirstSectionStartPoint As Object
    Private SecondSectionStartPoint As Object
    ''' <summary>
    ''' Read from the dialog in OnClose. When the inclination group is off, InclinationAngle is
    ''' forced to 0 and RemoveInitialLines to False.
    ''' </summary>
    Private NumberOfIsoLines As Integer
    Private InclinationAngle As Double
    Private RemoveInitialLines As Boolean
    Private HideRefGeomStatus As Boolean


    ' BOOLEAN VARIABLE THAT INDICATES IF THE PROCESS SHOULD CONTINUE
    Private boolstatus As Boolean
    Private SelectedSketch As Object

#Region "Constructor: Initiate parameters"
    ''' <summary>
    ''' Stores the application, add-in and parent page, and creates the IsoLinesClass that
    ''' AfterClose uses; it always returns True.
    ''' </summary>
    Public Function Init(ByVal sw As SldWorks, ByVal addin As SwAddin, ByRef Parent As IsoLinesDialogBox) As Boolean
        Me.iSwApp = sw
        Me.userAddin = addin
        IsoLines = New IsoLinesClass
        ParentDlg = Parent
        Return True
    End Function
#End Region

#Region "After the dialog box closes..."
    'Occurs after the dialog box closes.
    'WARNING: Make sure you do NOT manipulate any data in this method!!!
    Public Sub AfterClose() Implements IPropertyManagerPage2Handler6.AfterClose
        With Debug.IndentSize
            If ConfirmStatus Then
                ' Works only from fields filled in OnClose, so the arrays, start points and values
                ' passed here are those captured when OK was pressed.
                IsoLines.IsoLinesLoader(Me.iSwApp, _
                Me.Part, _
                Me.vFirstSectionSelectedItemsEnt, _
                Me.vSecondSectionSelectedItemsEnt, _
                Me.vFirstSectionSelectedItemsSeg, _
                Me.vSecondSectionSelectedItemsSeg, _
                Me.FirstSectionStartPoint, _
                Me.SecondSectionStartPoint, _
                Me.NumberOfIsoLines, _
                Me.InclinationAngle, _
                Me.RemoveInitialLines, Me.HideRefGeomStatus)
            End If

        End With
    End Sub
#End Region

    Public Sub OnCheckboxCheck(ByVal id As Integer, _
        ByVal status As Boolean) Implements IPropertyManagerPage2Handler6.OnCheckboxCheck
    End Sub
    Public Sub OnClose(ByVal reason As Integer) Implements IPropertyManagerPage2Handler6.OnClose
        With Debug.IndentSize

            ' Any other close reason, such as cancel, leaves ConfirmStatus unchanged and parses
            ' nothing.
            If reason = swPropertyManagerPageCloseReasons_e.swPropertyManagerPageClose_Okay Then
                ConfirmStatus = True
                ' Runs before the dialog values are read, and clears the model selection once it
                ' has been parsed.
                SelectionParser()
                Me.NumberOfIsoLines = Me.ParentDlg.GetLinesNumberBoxValue()
                Me.HideRefGeomStatus = Me.ParentDlg.GetHideReferenceGeometryCheckBoxStatus()
                ' With the inclination group unchecked, its settings are ignored: the angle
                ' becomes 0 and the initial lines are kept.
                If Me.ParentDlg.GetInclinationGroupStatus() Then
                    Me.InclinationAngle = Me.ParentDlg.GetInclinationAngleValue()
                    Me.RemoveInitialLines = Me.ParentDlg.GetRemoveInitialLinesStatus()
                Else
                    Me.InclinationAngle = 0
                    Me.RemoveInitialLines = False
                End If

            End If

        End With
    End Sub
    Public Sub OnComboboxEditChanged(ByVal id As Integer, _
        ByVal text As String) Implements IPropertyManagerPage2Handler6.OnComboboxEditChanged
    End Sub
    Function OnActiveXControlCreated(ByVal id As Integer, _
        ByVal status As Boolean) As Integer Implements IPropertyManagerPage2Handler6.OnActiveXControlCreated
        Return -1

    End Function
    Public Sub OnButtonPress(ByVal id As Integer) Implements IPropertyManagerPage2Handler6.OnButtonPress
    End Sub

    Public Sub OnComboboxSelectionChanged(ByVal id As Integer, ByVal item As Integer) Implements IPropertyManagerPage2Handler6.OnComboboxSelectionChanged
    End Sub
    Public Sub OnGroupCheck(ByVal id As Integer, _
        ByVal status As Boolean) Implements IPropertyManagerPage2Handler6.OnGroupCheck
        ' Only the inclination group's checkbox is handled; the parent then updates its
        ' inclination parameters to match the new state.
        If (id = Me.ParentDlg.GetInclinationGroupID()) Then
            Me.ParentDlg.InclinationParameterUpdate()
        End If

    End Sub
    Public Sub OnGroupExpand(ByVal id As Integer, _
        ByVal status As Boolean) Implements IPropertyManagerPage2Handler6.OnGroupExpand
    End Sub
    Function OnHelp() As Boolean Implements IPropertyManagerPage2Handler6.OnHelp
        Return True

    End Function
    Public Sub OnListboxSelectionChanged(ByVal id As Integer, _
        ByVal item As Integer) Implements IPropertyManagerPage2Handler6.OnListboxSelectionChanged

    End Sub
    Function OnNextPage() As Boolean Implements IPropertyManagerPage2Handler6.OnNextPage
        Return True

    End Function
    Public Sub OnNumberboxChanged(ByVal id As Integer, _
         ByVal val As Double) Implements IPropertyManagerPage2Handler6.OnNumberboxChanged

    End Sub
    Public Sub OnOptionCheck(ByVal id As Integer) Implements IPropertyManagerPage2Handler6.OnOptionCheck

    End Sub

    Function OnPreviousPage() As Boolean Implements IPropertyManagerPage2Handler6.OnPreviousPage
        Return True

    End Function

    Public Sub OnSelectionboxCalloutCreated(ByVal id As Integer) Implements IPropertyManagerPage2Handler6.OnSelectionboxCalloutCreated
    End Sub
    Public Sub OnSelectionboxCalloutDestroyed(ByVal id As Integer) Implements IPropertyManagerPage2Handler6.OnSelectionboxCalloutDestroyed
    End Sub
    Public Sub OnSelectionboxFocusChanged(ByVal Id As Integer) Implements IPropertyManagerPage2Handler6.OnSelectionboxFocusChanged

    End Sub
    Public Sub OnSelectionboxListChanged(ByVal id As Integer, _
        ByVal item As Integer) Implements IPropertyManagerPage2Handler6.OnSelectionboxListChanged
        ' Any change in a selection box makes the parent re-evaluate its OK button against the
        ' current selections.
        Me.ParentDlg.UpdateOkButton()
    End Sub
    Public Sub OnTextboxChanged(ByVal id As Integer, _
      ByVal text As String) Implements IPropertyManagerPage2Handler6.OnTextboxChanged
    End Sub

#Region "Handle redraw..."
    'This event occurs when the PropertyManager page is activated and immediately after OnGroupExpand()
    'when a group is expanded. This occurs after the controls are populated.
    'Allows you to regenerate the view graphics, change colors, and add or remove
    'temporary geometry.
    Public Sub AfterActivation() Implements IPropertyManagerPage2Handler6.AfterActivation
        ' Brings the inclination controls and the OK button in line with the page's state as it
        ' opens, before the user acts.
        Me.ParentDlg.InclinationParameterUpdate()
        Me.ParentDlg.UpdateOkButton()
    End Sub
#End Region

    Function OnKeystroke(ByVal Wparam As Integer, _
        ByVal Message As Integer, _
        ByVal Lparam As Integer, _
        ByVal Id As Integer) As Boolean Implements IPropertyManagerPage2Handler6.OnKeystroke
        Return True
    End Function
    Public Sub OnPopupMenuItem(ByVal Id As Integer) Implements IPropertyManagerPage2Handler6.OnPopupMenuItem
    End Sub
    Public Sub OnPopupMenuItemUpdate(ByVal Id As Integer, _
        ByRef retval As Integer) Implements IPropertyManagerPage2Handler6.OnPopupMenuItemUpdate
    End Sub
    Function OnPreview() As Boolean Implements IPropertyManagerPage2Handler6.OnPreview
        Return True
    End Function
    Public Sub OnSliderPositionChanged(ByVal Id As Integer, _
        ByVal Value As Double) Implements IPropertyManagerPage2Handler6.OnSliderPositionChanged
    End Sub
    Public Sub OnSliderTrackingCompleted(ByVal Id As Integer, _
     ByVal Value As Double) Implements IPropertyManagerPage2Handler6.OnSliderTrackingCompleted
    End Sub
    Function OnSubmitSelection(ByVal Id As Integer, _
        ByVal Selection As Object, _
        ByVal SelType As Integer, _
        ByRef ItemText As String) As Boolean Implements IPropertyManagerPage2Handler6.OnSubmitSelection
        ' Returning True accepts every submitted selection; items of other types are skipped later
        ' by SelectionParser.
        Return True

    End Function

    Function OnTabClicked(ByVal Id As Integer) As Boolean Implements IPropertyManagerPage2Handler6.OnTabClicked
        Return True
    End Function
    Public Sub OnUndo() Implements IPropertyManagerPage2Handler6.OnUndo
    End Sub


    Public Sub OnRedo() Implements IPropertyManagerPage2Handler6.OnRedo

    End Sub
    Public Sub OnWhatsNew() Implements IPropertyManagerPage2Handler6.OnWhatsNew

    End Sub


    ''' <summary>
    ''' Walks the active document's selection once and sorts each item by its mark: mark 1 goes to
    ''' the first section and mark 2 to the second. Any other mark, and any item that is neither an
    ''' edge nor a sketch segment, is skipped. The first item met in a section becomes its start
    ''' element, and its pick point is kept for DetermineStartPoint.
    ''' </summary>
    Public Sub SelectionParser()
        'Find out what is selected
        Part = Me.iSwApp.ActiveDoc   'Assign currently active document
        SelMgr = Part.SelectionManager
        ' A mark of -1 counts selections of every mark; the loop below reads them with the same
        ' 1-based indices.
        Selected_Objects_count = SelMgr.GetSelectedObjectCount2(-1)  'Amount of objects currently selected
        Dim NumberOfItemsFromFirstSectionEnt As Integer
        Dim NumberOfItemsFromSecondSectionEnt As Integer
        Dim NumberOfItemsFromFirstSectionSeg As Integer
        Dim NumberOfItemsFromSecondSectionSeg As Integer
        Dim FirstSectionStartElementIsDefined As Boolean
        Dim SecondSectionStartElementIsDefined As Boolean
        Dim FirstSectionStartElementPickPosition As Object = Nothing
        Dim SecondSectionStartElementPickPosition As Object = Nothing

        NumberOfItemsFromFirstSectionEnt = 0
        NumberOfItemsFromSecondSectionEnt = 0
        NumberOfItemsFromFirstSectionSeg = 0
        NumberOfItemsFromSecondSectionSeg = 0
        FirstSectionStartElementIsDefined = False
        SecondSectionStartElementIsDefined = False

        If Selected_Objects_count > 0 Then   'Necessary to avoid errors, program stopping in case nothing is selected
            Dim CurrentObjectType As Integer
            Dim CurrentObjectMark As Integer

            For i = 1 To Selected_Objects_count

                ' Marks sort items into sections. Other marks match no Case, so control goes
                ' straight on to the next item.
                CurrentObjectMark = SelMgr.GetSelectedObjectMark(i)
                Select Case CurrentObjectMark
                    Case Is = 1      'First Section
                        CurrentObjectType = SelMgr.GetSelectedObjectType3(i, -1)
                        Select Case CurrentObjectType
                            ' Model and reference edges are stored as entities; sketch segments,
                            ' including external ones, go to the segment list. The GoTo jumps stay
                            ' within this Case block.
                            Case swSelectType_e.swSelEDGES, swSelectType_e.swSelREFEDGES
                                GoTo SelectionIsEdge
                            Case swSelectType_e.swSelSKETCHSEGS, swSelectType_e.swSelEXTSKETCHSEGS
                                GoTo SelectionSketchSegment
                            Case Else
                                GoTo SelectionEND
                        End Select
SelectionIsEdge:
                        '
                        'THE SELECTION IS AN EDGE
                        '
                        ReDim Preserve Me.vFirstSectionSelectedItemsEnt(NumberOfItemsFromFirstSectionEnt)
                        Me.vFirstSectionSelectedItemsEnt(NumberOfItemsFromFirstSectionEnt) = SelMgr.GetSelectedObject6(i, -1)
                        NumberOfItemsFromFirstSectionEnt = NumberOfItemsFromFirstSectionEnt + 1
                        ' Only the section's first element, whether edge or segment, becomes its
                        ' start element; later items are just added to the lists.
                        If Not FirstSectionStartElementIsDefined Then
                            Me.FirstSectionStartElementEnt = SelMgr.GetSelectedObject6(i, -1)
                            FirstSectionStartElementPickPosition = SelMgr.GetSelectionPoint2(i, -1)
                            FirstSectionStartElementIsDefined = True
                        End If
                        GoTo SelectionEND

SelectionSketchSegment:
                        '
                        'THE SELECTION IS A SKETCH SEGMENT
                        '
                        ReDim Preserve Me.vFirstSectionSelectedItemsSeg(NumberOfItemsFromFirstSectionSeg)
                        Me.vFirstSectionSelectedItemsSeg(NumberOfItemsFromFirstSectionSeg) = SelMgr.GetSelectedObject6(i, -1)
                        NumberOfItemsFromFirstSectionSeg = NumberOfItemsFromFirstSectionSeg + 1
                        If Not FirstSectionStartElementIsDefined Then
                            Me.FirstSectionStartElementSeg = SelMgr.GetSelectedObject6(i, -1)
                            FirstSectionStartElementPickPosition = SelMgr.GetSelectionPoint2(i, -1)
                            ' Only a segment's pick point is converted. This puts it in the same
                            ' part coordinates that DetermineStartPoint gives the segment's ends
                            ' through MathPointInPartCoordinates.
                            FirstSectionStartElementPickPosition = GeomToolKit.ConvertToPartCoordinates(iSwApp, FirstSectionStartElementPickPosition, Me.FirstSectionStartElementSeg)
                            FirstSectionStartElementIsDefined = True
                        End If


                    ' Mirrors the mark 1 handling for the second section, with its own counters,
                    ' start element and pick point.
                    Case Is = 2       'Second Section
                        CurrentObjectType = SelMgr.GetSelectedObjectType3(i, -1)
                        Select Case CurrentObjectType
                            Case swSelectType_e.swSelEDGES, swSelectType_e.swSelREFEDGES
                                GoTo SelectionIsEdgeSecondSection
                            Case swSelectType_e.swSelSKETCHSEGS, swSelectType_e.swSelEXTSKETCHSEGS
                                GoTo SelectionSketchSegmentSecondSection
                            Case Else
                                GoTo SelectionEND
                        End Select
SelectionIsEdgeSecondSection:
                        '
                        'THE SELECTION IS AN EDGE
                        '
                        ReDim Preserve Me.vSecondSectionSelectedItemsEnt(NumberOfItemsFromSecondSectionEnt)
                        vSecondSectionSelectedItemsEnt(NumberOfItemsFromSecondSectionEnt) = SelMgr.GetSelectedObject6(i, -1)
                        NumberOfItemsFromSecondSectionEnt = NumberOfItemsFromSecondSectionEnt + 1
                        If Not SecondSectionStartElementIsDefined Then
                            Me.SecondSectionStartElementEnt = SelMgr.GetSelectedObject6(i, -1)
                            SecondSectionStartElementPickPosition = SelMgr.GetSelectionPoint2(i, -1)
                            SecondSectionStartElementIsDefined = True
                        End If
                        GoTo SelectionEND

SelectionSketchSegmentSecondSection:
                        '
                        'THE SELECTION IS A SKETCH SEGMENT
                        '
                        ReDim Preserve Me.vSecondSectionSelectedItemsSeg(NumberOfItemsFromSecondSectionSeg)
                        Me.vSecondSectionSelectedItemsSeg(NumberOfItemsFromSecondSectionSeg) = SelMgr.GetSelectedObject6(i, -1)
                        NumberOfItemsFromSecondSectionSeg = NumberOfItemsFromSecondSectionSeg + 1
                        If Not SecondSectionStartElementIsDefined Then
                            Me.SecondSectionStartElementSeg = SelMgr.GetSelectedObject6(i, -1)
                            SecondSectionStartElementPickPosition = SelMgr.GetSelectionPoint2(i, -1)
                            SecondSectionStartElementPickPosition = GeomToolKit.ConvertToPartCoordinates(iSwApp, SecondSectionStartElementPickPosition, Me.SecondSectionStartElementSeg)
                            SecondSectionStartElementIsDefined = True
                        End If
                End Select
SelectionEND:
            Next

        End If

        ' Each section needs a start element and a pick point here; its start point is whichever
        ' end of that element is nearer the pick.
        Me.FirstSectionStartPoint = Me.DetermineStartPoint(Me.FirstSectionStartElementEnt, _
                                                           Me.FirstSectionStartElementSeg, _
                                                           FirstSectionStartElementPickPosition)
        Me.SecondSectionStartPoint = Me.DetermineStartPoint(Me.SecondSectionStartElementEnt, _
                                                           Me.SecondSectionStartElementSeg, _
                                                           SecondSectionStartElementPickPosition)

        ' The selection is cleared only after every item and pick point has been read, because the
        ' indices above refer to it.
        Part.ClearSelection2(True)
        swModeler = iSwApp.GetModeler()

    End Sub

    Public Function DistanceBetweenPoints(ByRef FirstPoint As Object, ByRef SecondPoint As Object) As Double
        ' Euclidean distance between two three-element arrays. For example, (0,0,0) and (3,4,0)
        ' give 5.
        DistanceBetweenPoints = _
        Math.Sqrt((SecondPoint(0) - FirstPoint(0)) ^ 2 + _
                  (SecondPoint(1) - FirstPoint(1)) ^ 2 + _
                  (SecondPoint(2) - FirstPoint(2)) ^ 2)
    End Function

    ''' <summary>
    ''' Returns a new three-element array holding whichever end of the start element lies closer to
    ''' the pick position. An edge's ends come from its vertices, or from its curve start when the
    ''' edge is closed. A sketch segment's ends come from its start and end points, or from the
    ''' first and last points of a spline, mapped into part coordinates. If both an edge and a
    ''' segment are passed, the segment's ends replace the edge's.
    ''' </summary>
    Public Function DetermineStartPoint(ByRef StartElementEnt As IEntity, _
                                        ByRef StartElementSeg As SketchSegment, _
                                        ByRef ElementPickPosition As Object) As Object

        Dim FirstEdgeVertex As IVertex
        Dim SecondEdgeVertex As IVertex
        Dim FirstPoint As Object = Nothing
        Dim SecondPoint As Object = Nothing

        Dim DistanceFromPickPointToFirstVertex As Double
        ''''''''''''''''''''''''''''''''
        ' DEFINE STARTPOINT ARRAY
        ''''''''''''''''''''''''''''''''
        Dim StartPoint(2) As Double
        '
        ' VARIABLES FOR DEFINING THE FIRST AND THE SECOND POINT (VERTEX) INCASE OF A SKETCH SEGMENT IS SELECTED
        '
        Dim SketchSegmentElement As SketchSegment
        Dim swSketchLine As SketchLine
        Dim swSketchArc As SketchArc
        Dim swSketchSpline As SketchSpline
        Dim swSketchEllipse As SketchEllipse
        Dim swSketchParabola As SketchParabola
        ''''''''''''''''''''''''''
        ' THE COORDINATES OF THE SKETCH POINTS .Y & Z WILL BE ZERO IF SELECTED SEGMENT IS NOT A PART OF A SKETCH
        Dim FirstSketchPoint As ISketchPoint = Nothing
        Dim SecondSketchPoint As ISketchPoint = Nothing

        Dim FirstMathPoint As MathPoint = Nothing
        Dim SecondMathPoint As MathPoint = Nothing


        '*******************************************
        ' DEFINE THE START POINT
        '*******************************************
        If Not StartElementEnt Is Nothing Then
            Dim SwEdge As IEdge
            SwEdge = StartElementEnt
            FirstEdgeVertex = SwEdge.GetStartVertex()
            SecondEdgeVertex = SwEdge.GetEndVertex()
            If FirstEdgeVertex Is Nothing Then
                ' A closed edge, such as a full circle, has no vertices: both ends are the start
                ' of its curve.
                FirstPoint = GeomToolKit.EdgeCurveStartPoint(SwEdge)
                SecondPoint = FirstPoint
            Else
                FirstPoint = FirstEdgeVertex.GetPoint()
                SecondPoint = SecondEdgeVertex.GetPoint()
            End If

        End If

        If Not StartElementSeg Is Nothing Then

            SketchSegmentElement = StartElementSeg
            ' Segment types not listed leave both sketch points Nothing, so FirstPoint and
            ' SecondPoint keep whatever the edge branch set.
            Select Case SketchSegmentElement.GetType
                Case swSketchSEGMENTS_e.swSketchLINE
                    swSketchLine = SketchSegmentElement
                    FirstSketchPoint = swSketchLine.GetStartPoint2
                    SecondSketchPoint = swSketchLine.GetEndPoint2
                Case swSketchSEGMENTS_e.swSketchARC
                    swSketchArc = SketchSegmentElement
                    FirstSketchPoint = swSketchArc.GetStartPoint2
                    SecondSketchPoint = swSketchArc.GetEndPoint2
                Case swSketchSEGMENTS_e.swSketchELLIPSE
                    swSketchEllipse = SketchSegmentElement
                    FirstSketchPoint = swSketchEllipse.GetStartPoint2
                    SecondSketchPoint = swSketchEllipse.GetEndPoint2
                Case swSketchSEGMENTS_e.swSketchSPLINE
                    Dim SketchPointArray As Object
                    swSketchSpline = SketchSegmentElement
                    SketchPointArray = swSketchSpline.GetPoints2
                    ' A spline's first and last defining points serve as its two ends.
                    FirstSketchPoint = SketchPointArray(LBound(SketchPointArray))
                    SecondSketchPoint = SketchPointArray(UBound(SketchPointArray))
                Case swSketchSEGMENTS_e.swSketchPARABOLA
                    swSketchParabola = SketchSegmentElement
                    FirstSketchPoint = swSketchParabola.GetStartPoint2
                    SecondSketchPoint = swSketchParabola.GetEndPoint2

            End Select

            If Not FirstSketchPoint Is Nothing Then
                ' Sketch point coordinates are local to their sketch; mapping them into part
                ' coordinates lets them be compared with the pick position.
                FirstMathPoint = GeomToolKit.MathPointInPartCoordinates(iSwApp, FirstSketchPoint)
            End If
            If Not SecondSketchPoint Is Nothing Then
                SecondMathPoint = GeomToolKit.MathPointInPartCoordinates(iSwApp, SecondSketchPoint)
            End If


            If Not FirstMathPoint Is Nothing Then
                FirstPoint = FirstMathPoint.ArrayData
            End If
            If Not SecondMathPoint Is Nothing Then
                SecondPoint = SecondMathPoint.ArrayData
            End If

        End If

        DistanceFromPickPointToFirstVertex = DistanceBetweenPoints(FirstPoint, ElementPickPosition)

        Dim DistanceFromPickPointToSecondVertex As Double
        DistanceFromPickPointToSecondVertex = DistanceBetweenPoints(SecondPoint, ElementPickPosition)

        ' A tie picks the first end. For example, with ends (0,0,0) and (0.1,0,0) and a pick at
        ' (0.08,0,0), the distances are 0.08 and 0.02, so the second end is returned.
        If DistanceFromPickPointToFirstVertex > DistanceFromPickPointToSecondVertex Then
            ' The coordinates are copied into StartPoint instead of returning the endpoint array
            ' itself.
            StartPoint(0) = SecondPoint(0)
            StartPoint(1) = SecondPoint(1)
            StartPoint(2) = SecondPoint(2)
        Else
            StartPoint(0) = FirstPoint(0)
            StartPoint(1) = FirstPoint(1)
            StartPoint(2) = FirstPoint(2)
        End If

        Return StartPoint

    End Function


End Class
