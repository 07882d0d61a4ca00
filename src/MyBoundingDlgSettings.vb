''' <summary>
''' Holds every option of the bounding dialog for one run. Init fills the options from the saved
''' application settings according to the document type, the page handler overwrites them as
''' controls change, and the command reads them back. Alongside the values it keeps row tables that
''' tie each combobox row to an enum value. GetListBoundingOrientation fills the orientation table
''' together with the row texts, and the GetItemIndex properties and BoundingOrientationParser
''' translate between rows and values through those tables. Assembly and part mode are two views of
''' one stored document type, and that mode decides which defaults and which orientation rows apply.
''' </summary>
Public Class MyBoundingDlgSettings
#Region "    Public Variables"
    ''' <summary>
    ''' Row tables: element i holds the enum value that row i of the matching combobox stands for.
    ''' The bounds are upper indexes, so the tables hold 3, 3, 2 and 4 entries.
    ''' </summary>
    Public _BoundingOrientationItems(2) As MyConst.myBoundingOrientation
    Public _InputGeometryItems(2) As MyConst.myInputGeometry
    Public _WhereToCreateFeatureItems(1) As MyConst.myWhereToCreateFeature
    Public _GeneratedGeometryItems(3) As MyConst.myGeneratedGeometry

    ''' <summary>
    ''' Selection marks taken from entries 1 to 5 of MyConst.ID_SELECTION_MARK, one for each kind of
    ''' selection named in the field.
    ''' </summary>
    Public _SelectionMark_CoordSys As Long = MyConst.ID_SELECTION_MARK(1)
    Public _SelectionMark_Components As Long = MyConst.ID_SELECTION_MARK(2)
    Public _SelectionMark_3DsketchBox As Long = MyConst.ID_SELECTION_MARK(3)
    Public _SelectionMark_3DsketchCyl As Long = MyConst.ID_SELECTION_MARK(4)
    Public _SelectionMark_3DsketchPoints As Long = MyConst.ID_SELECTION_MARK(5)
#End Region
    ''' <summary>
    ''' Localised text set whose members supply the orientation row labels.
    ''' </summary>
    Private sStr As myBounding_Strings = _LangStr.Bounding_utility

    ''' <summary>
    ''' Any document type other than an assembly, a drawing included, takes the part branch. Both
    ''' branches copy the same saved values. They differ in document mode, feature location and
    ''' default orientation, and for assemblies also in the generated geometry.
    ''' </summary>
    Public Sub Init(ByVal DocTypeIn As SolidWorks.Interop.swconst.swDocumentTypes_e)
        If DocTypeIn = SolidWorks.Interop.swconst.swDocumentTypes_e.swDocASSEMBLY Then
            ' Sets the stored document type to assembly, which makes PartCase report False.
            AssemblyCase = True

            BoundingShape = _AppSettings.Bounding.BoundingShape
            private_AllParts = True 'Always
            InputGeometry = _AppSettings.Bounding.InputGeometry
            WhereToCreateFeature = MyConst.myWhereToCreateFeature.AssemblyLevel
            ' Orientation starts on the assembly coordinate system in assemblies and on the part
            ' coordinate system in parts.
            BoundingOrientation = MyConst.myBoundingOrientation.AssemCoordSys

            ' A fresh matrix is the identity until the user captures a view.
            ViewMatrix = New myViewMatrix
            ' WhereToCreateFeature was set to AssemblyLevel just above, so as written this always
            ' picks Sketch and the saved generated geometry is not used for assemblies.
            If WhereToCreateFeature = MyConst.myWhereToCreateFeature.AssemblyLevel Then
                GeneratedGeometry = MyConst.myGeneratedGeometry.Sketch
            Else
                GeneratedGeometry = _AppSettings.Bounding.GeneratedGeometry
            End If
            HideGeometry = _AppSettings.Bounding.HideGeometry
            UseExtensions = _AppSettings.Bounding.UseExtensions
            ' Every length is scaled by 0.001, so a saved Xplus of 5 becomes 0.005 here, in line
            ' with the metre values the SolidWorks API works in; flags are copied unchanged.
            Xplus = _AppSettings.Bounding.Xplus * 0.001
            Xminus = _AppSettings.Bounding.Xminus * 0.001
            Yplus = _AppSettings.Bounding.Yplus * 0.001
            Yminus = _AppSettings.Bounding.Yminus * 0.001
            Zplus = _AppSettings.Bounding.Zplus * 0.001
            Zminus = _AppSettings.Bounding.Zminus * 0.001
            Radius = _AppSettings.Bounding.Radius * 0.001
            RoundDimensionsUp = _AppSettings.Bounding.RoundDimensionsUp
            ' The rounding step is scaled the same way, so a saved 10 becomes 0.01.
            RoundStepValue = _AppSettings.Bounding.RoundStepValue * 0.001
            AlwaysAtEnd = _AppSettings.Bounding.AlwaysAtEnd
        Else
            PartCase = True

            BoundingShape = _AppSettings.Bounding.BoundingShape
            private_AllParts = True 'Always
            InputGeometry = _AppSettings.Bounding.InputGeometry
            WhereToCreateFeature = MyConst.myWhereToCreateFeature.PartLevel
            BoundingOrientation = MyConst.myBoundingOrientation.PartCoordSys

            ViewMatrix = New myViewMatrix
            GeneratedGeometry = _AppSettings.Bounding.GeneratedGeometry
            HideGeometry = _AppSettings.Bounding.HideGeometry
            UseExtensions = _AppSettings.Bounding.UseExtensions
            Xplus = _AppSettings.Bounding.Xplus * 0.001
            Xminus = _AppSettings.Bounding.Xminus * 0.001
            Yplus = _AppSettings.Bounding.Yplus * 0.001
            Yminus = _AppSettings.Bounding.Yminus * 0.001
            Zplus = _AppSettings.Bounding.Zplus * 0.001
            Zminus = _AppSettings.Bounding.Zminus * 0.001
            Radius = _AppSettings.Bounding.Radius * 0.001
            RoundDimensionsUp = _AppSettings.Bounding.RoundDimensionsUp
            RoundStepValue = _AppSettings.Bounding.RoundStepValue * 0.001
            AlwaysAtEnd = _AppSettings.Bounding.AlwaysAtEnd
        End If
    End Sub

    ''' <summary>
    ''' Writes the three row texts for the orientation combobox and, at the same positions, the enum
    ''' each row means, so texts and table must change together. A part gets model view, part
    ''' coordinate system and reference coordinate system. An assembly at assembly level gets model
    ''' view, assembly and reference coordinate systems, and any other assembly gets model view,
    ''' part and assembly coordinate systems.
    ''' </summary>
    Public Sub GetListBoundingOrientation(ByRef itemsIn() As String)
        If PartCase Then
            itemsIn = {sStr.BoundingOrientation_ComboboxBoundingOrientation_ItemModelView.ts,
                       sStr.BoundingOrientation_ComboboxBoundingOrientation_ItemPartCoordSys.ts,
                       sStr.BoundingOrientation_ComboboxBoundingOrientation_ItemRefCoordSys.ts}
            _BoundingOrientationItems(0) = MyConst.myBoundingOrientation.Matrix
            _BoundingOrientationItems(1) = MyConst.myBoundingOrientation.PartCoordSys
            _BoundingOrientationItems(2) = MyConst.myBoundingOrientation.SldRefCoordSys
        Else
            ' Assembly rows depend on WhereToCreateFeature, so the table only matches the current
            ' setting if this is called again after that setting changes.
            If WhereToCreateFeature = MyConst.myWhereToCreateFeature.AssemblyLevel Then
                itemsIn = {sStr.BoundingOrientation_ComboboxBoundingOrientation_ItemModelView.ts,
                           sStr.BoundingOrientation_ComboboxBoundingOrientation_ItemAsmCoordSys.ts,
                           sStr.BoundingOrientation_ComboboxBoundingOrientation_ItemRefCoordSys.ts}
                _BoundingOrientationItems(0) = MyConst.myBoundingOrientation.Matrix
                _BoundingOrientationItems(1) = MyConst.myBoundingOrientation.AssemCoordSys
                _BoundingOrientationItems(2) = MyConst.myBoundingOrientation.SldRefCoordSys
            Else
                itemsIn = {sStr.BoundingOrientation_ComboboxBoundingOrientation_ItemModelView.ts,
                           sStr.BoundingOrientation_ComboboxBoundingOrientation_ItemPartCoordSys.ts,
                           sStr.BoundingOrientation_ComboboxBoundingOrientation_ItemAsmCoordSys.ts}
                _BoundingOrientationItems(0) = MyConst.myBoundingOrientation.Matrix
                _BoundingOrientationItems(1) = MyConst.myBoundingOrientation.PartCoordSys
                _BoundingOrientationItems(2) = MyConst.myBoundingOrientation.AssemCoordSys
            End If
        End If
    End Sub

    ''' <summary>
    ''' Default indexed property, so settings(value) calls it. A linear search returns the first row
    ''' holding the value, and a value not in the table yields 0, the first row, without any error.
    ''' </summary>
    Default Public ReadOnly Property InputGeometry_GetItemIndex(ByVal InputGeometryIn As MyConst.myInputGeometry) As Short
        Get
            Dim Result As Short = 0
            For i As Integer = 0 To _InputGeometryItems.Length - 1
                If _InputGeometryItems(i) = InputGeometryIn Then
                    Result = CShort(i)
                    Exit For
                End If
            Next
            Return Result
        End Get
    End Property
    Public ReadOnly Property WhereToCreateFeature_GetItemIndex(ByVal WhereToCreateFeatureIn As MyConst.myWhereToCreateFeature) As Short
        Get
            Dim Result As Short = 0
            For i As Integer = 0 To _WhereToCreateFeatureItems.Length - 1
                If _WhereToCreateFeatureItems(i) = WhereToCreateFeatureIn Then
                    Result = CShort(i)
                    Exit For
                End If
            Next
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Example: in a part, once GetListBoundingOrientation has filled the table, PartCoordSys is
    ''' found at row 1 and yields 1, while a value absent from the table yields 0, the Matrix row.
    ''' </summary>
    Public ReadOnly Property BoundingOrientation_GetItemIndex(ByVal BoundingOrientationIn As MyConst.myBoundingOrientation) As Short
        Get
            Dim Result As Short = 0
            For i As Integer = 0 To _BoundingOrientationItems.Length - 1
                If _BoundingOrientationItems(i) = BoundingOrientationIn Then
                    Result = CShort(i)
                    Exit For
                End If
            Next
            Return Result
        End Get
    End Property

    Public ReadOnly Property GeneratedGeometry_GetItemIndex(ByVal GeneratedGeometryIn As MyConst.myGeneratedGeometry) As Short
        Get
            Dim Result As Short = 0
            For i As Integer = 0 To _GeneratedGeometryItems.Length - 1
                If _GeneratedGeometryItems(i) = GeneratedGeometryIn Then
                    Result = CShort(i)
                    Exit For
                End If
            Next
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Reverse of BoundingOrientation_GetItemIndex: a row number picked in the combobox gives back
    ''' its enum. It reads the table as last filled by GetListBoundingOrientation, and a row outside
    ''' 0 to 2 raises IndexOutOfRangeException.
    ''' </summary>
    Public ReadOnly Property BoundingOrientationParser(ByVal itemIn As Short) As MyConst.myBoundingOrientation
        Get
            Return _BoundingOrientationItems(itemIn)
        End Get
    End Property

#Region "    Public Properties"
    Public Property ViewMatrix As myViewMatrix
        Get
            Return private_ViewMatrix
        End Get
        Set(value As myViewMatrix)
            private_ViewMatrix = value
        End Set
    End Property

    Public Property DocType As MyConst.swMyDocType
        Get
            Return private_DocType
        End Get
        Set(value As MyConst.swMyDocType)
            private_DocType = value
        End Set
    End Property
    ''' <summary>
    ''' AssemblyCase and PartCase both read and write private_DocType, so they are never true
    ''' together, and setting either to False switches to the other type.
    ''' </summary>
    Public Property AssemblyCase As Boolean
        Get
            If private_DocType = MyConst.swMyDocType.swAssembly Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value Then private_DocType = MyConst.swMyDocType.swAssembly Else private_DocType = MyConst.swMyDocType.swPart
        End Set
    End Property
    Public Property PartCase As Boolean
        Get
            If private_DocType = MyConst.swMyDocType.swPart Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' Setting PartCase to False stores swAssembly, mirroring the AssemblyCase setter.
            If value Then private_DocType = MyConst.swMyDocType.swPart Else private_DocType = MyConst.swMyDocType.swAssembly
        End Set
    End Property

    ''' <summary>
    ''' Box or Cylinder, as chosen by the shape options on the page.
    ''' </summary>
    Public Property BoundingShape As MyConst.myBoundaryShapeType
        Get
            Return private_BoundingShape
        End Get
        Set(value As MyConst.myBoundaryShapeType)
            private_BoundingShape = value
        End Set
    End Property

    ''' <summary>
    ''' Init always sets this to True through the field, and the AllParts checkbox can clear it.
    ''' </summary>
    Public Property AllParts As Boolean
        Get
            Return private_AllParts
        End Get
        Set(value As Boolean)
            private_AllParts = value
        End Set
    End Property

    Public Property InputGeometry As MyConst.myInputGeometry
        Get
            Return private_InputGeometry
        End Get
        Set(value As MyConst.myInputGeometry)
            private_InputGeometry = value
        End Set
    End Property
    Public Property WhereToCreateFeature As MyConst.myWhereToCreateFeature
        Get
            Return private_WhereToCreateFeature
        End Get
        Set(value As MyConst.myWhereToCreateFeature)
            private_WhereToCreateFeature = value
        End Set
    End Property
    Public Property BoundingOrientation As MyConst.myBoundingOrientation
        Get
            Return private_BoundingOrientation
        End Get
        Set(value As MyConst.myBoundingOrientation)
            private_BoundingOrientation = value
        End Set
    End Property
    Public Property GeneratedGeometry As MyConst.myGeneratedGeometry
        Get
            Return private_GeneratedGeometry
        End Get
        Set(value As MyConst.myGeneratedGeometry)
            private_GeneratedGeometry = value
        End Set
    End Property
    Public Property HideGeometry As Boolean
        Get
            Return private_HideGeometry
        End Get
        Set(value As Boolean)
            private_HideGeometry = value
        End Set
    End Property
    Public Property UseExtensions As Boolean
        Get
            Return private_UseExtensions
        End Get
        Set(value As Boolean)
            private_UseExtensions = value
        End Set
    End Property
    ''' <summary>
    ''' Extension lengths per axis direction, written scaled by Init and unscaled by the number
    ''' boxes.
    ''' </summary>
    Public Property Xplus As Double
        Get
            Return private_Xplus
        End Get
        Set(value As Double)
            private_Xplus = value
        End Set
    End Property
    Public Property Xminus As Double
        Get
            Return private_Xminus
        End Get
        Set(value As Double)
            private_Xminus = value
        End Set
    End Property
    Public Property Yplus As Double
        Get
            Return private_Yplus
        End Get
        Set(value As Double)
            private_Yplus = value
        End Set
    End Property
    Public Property Yminus As Double
        Get
            Return private_Yminus
        End Get
        Set(value As Double)
            private_Yminus = value
        End Set
    End Property
    Public Property Zplus As Double
        Get
            Return private_Zplus
        End Get
        Set(value As Double)
            private_Zplus = value
        End Set
    End Property
    Public Property Zminus As Double
        Get
            Return private_Zminus
        End Get
        Set(value As Double)
            private_Zminus = value
        End Set
    End Property
    Public Property Radius As Double
        Get
            Return private_Radius
        End Get
        Set(value As Double)
            private_Radius = value
        End Set
    End Property
    ''' <summary>
    ''' Rounding flag and its step. The group check sets the flag, and the step box is enabled only
    ''' while the flag is True.
    ''' </summary>
    Public Property RoundDimensionsUp As Boolean
        Get
            Return private_RoundDimensionsUp
        End Get
        Set(value As Boolean)
            private_RoundDimensionsUp = value
        End Set
    End Property
    Public Property RoundStepValue As Double
        Get
            Return private_RoundStepValue
        End Get
        Set(value As Double)
            private_RoundStepValue = value
        End Set
    End Property
    ''' <summary>
    ''' Copied from the saved settings in Init and changed by the AlwaysAtEnd checkbox in the page
    ''' handler.
    ''' </summary>
    Public Property AlwaysAtEnd As Boolean
        Get
            Return private_AlwaysAtEnd
        End Get
        Set(value As Boolean)
            private_AlwaysAtEnd = value
        End Set
    End Property

    ''' <summary>
    ''' Backing fields; the public properties above store and return them without checks.
    ''' </summary>
    Private private_ViewMatrix As myViewMatrix
    Private private_DocType As MyConst.swMyDocType
    Private private_BoundingShape As MyConst.myBoundaryShapeType
    Private private_AllParts As Boolean
    Private private_InputGeometry As MyConst.myInputGeometry
    Private private_WhereToCreateFeature As MyConst.myWhereToCreateFeature
    Private private_BoundingOrientation As MyConst.myBoundingOrientation
    Private private_GeneratedGeometry As MyConst.myGeneratedGeometry
    Private private_HideGeometry As Boolean
    Private private_UseExtensions As Boolean
    Private private_Xplus As Double
    Private private_Xminus As Double
    Private private_Yplus As Double
    Private private_Yminus As Double
    Private private_Zplus As Double
    Private private_Zminus As Double
    Private private_Radius As Double
    Private private_RoundDimensionsUp As Boolean
    Private private_RoundStepValue As Double
    Private private_AlwaysAtEnd As Boolean
#End Region
End Class
