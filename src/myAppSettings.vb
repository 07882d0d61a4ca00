' Holds application settings as a tree of plain objects for XML serialization. myAppSettings is
' the root and owns one instance each of myCubeBuilder, myBounding and myChangeColor, which appear
' as child elements. Each property reads and writes a private field whose initializer, where
' present, is its default. An object built by the parameterless constructor therefore carries
' usable defaults and, when loaded from XML, keeps them for any element the file lacks. XmlElement
' attributes set the element name where it differs from the property name, and properties without
' one are written under their own name.
Imports System.Xml.Serialization

Public Class myAppSettings

    ''' <summary>
    ''' Each nested section is created along with the root, so its getter returns a usable object
    ''' before any file is loaded; a setter can replace it with another instance or with Nothing.
    ''' </summary>
    Private private_Bounding As New myBounding
    Private private_CubeBuilder As New myCubeBuilder
    Private private_ChangeColor As New myChangeColor

    ''' <summary>
    ''' Defaults to True. The next-start flag below has no initializer and so starts as False.
    ''' </summary>
    Private private_RecreatCommandmanagerTabOnEachStart As Boolean = True
    Private private_RecreatCommandmanagerTabOnNextStart As Boolean

    ''' <summary>
    ''' Both logging switches start off.
    ''' </summary>
    Private private_DoLoging As Boolean = False
    Private private_AppendNewLog As Boolean = False

    ''' <summary>
    ''' Stored as a String rather than a Char, so any length is accepted; it defaults to a period.
    ''' </summary>
    Private private_DecimalPointChar As String = "."

    Private private_CurrentLanguage As String = "BySWx"

    ''' <summary>
    ''' The element name matches the property name here, so the attribute leaves the XML the same as
    ''' it would be without it.
    ''' </summary>
    <XmlElement(ElementName:="CubeBuilder")> _
    Public Property CubeBuilder() As myCubeBuilder
        Get
            Return private_CubeBuilder
        End Get
        Set(ByVal value As myCubeBuilder)
            private_CubeBuilder = value
        End Set
    End Property

    ''' <summary>
    ''' Written to XML as BoundingBoxOrCylinder rather than Bounding, so a settings file must use
    ''' that element name for this section.
    ''' </summary>
    <XmlElement(ElementName:="BoundingBoxOrCylinder")> _
    Public Property Bounding() As myBounding
        Get
            Return private_Bounding
        End Get
        Set(ByVal value As myBounding)
            private_Bounding = value
        End Set
    End Property

    <XmlElement(ElementName:="ChangeColor")> _
    Public Property ChangeColor() As myChangeColor
        Get
            Return private_ChangeColor
        End Get
        Set(ByVal value As myChangeColor)
            private_ChangeColor = value
        End Set
    End Property


    ''' <summary>
    ''' Has no XmlElement attribute, so it is serialized under its own property name.
    ''' </summary>
    Public Property RecreatCommandmanagerTabOnEachStart() As Boolean
        Get
            Return private_RecreatCommandmanagerTabOnEachStart
        End Get
        Set(ByVal value As Boolean)
            private_RecreatCommandmanagerTabOnEachStart = value
        End Set
    End Property

    Public Property RecreatCommandmanagerTabOnNextStart() As Boolean
        Get
            Return private_RecreatCommandmanagerTabOnNextStart
        End Get
        Set(ByVal value As Boolean)
            private_RecreatCommandmanagerTabOnNextStart = value
        End Set
    End Property


    Public Property DoLoging() As Boolean
        Get
            Return private_DoLoging
        End Get
        Set(ByVal value As Boolean)
            private_DoLoging = value
        End Set
    End Property

    Public Property AppendNewLog() As Boolean
        Get
            Return private_AppendNewLog
        End Get
        Set(ByVal value As Boolean)
            private_AppendNewLog = value
        End Set
    End Property

    Public Property DecimalPointChar() As String
        Get
            Return private_DecimalPointChar
        End Get
        Set(ByVal value As String)
            private_DecimalPointChar = value
        End Set
    End Property

    Public Property CurrentLanguage() As String
        Get
            Return private_CurrentLanguage
        End Get
        Set(ByVal value As String)
            private_CurrentLanguage = value
        End Set
    End Property

End Class

''' <summary>
''' Colour settings: one default RGB colour with every channel starting at 192, plus an array of
''' custom colours that the constructor fills.
''' </summary>
Public Class myChangeColor
    Private private_Red As Integer = 192
    Private private_Green As Integer = 192
    Private private_Blue As Integer = 192

    ''' <summary>
    ''' Holds sixteen entries after construction. A loaded file replaces the whole array through the
    ''' setter, so its length then follows the file.
    ''' </summary>
    Private private_CustomColors() As Integer

    ' Note: we can use the name of the parameeter which stored in XML file
    <XmlElement(ElementName:="DefaultColorRed")> _
        Public Property ColorR() As Integer
        Get
            Return private_Red
        End Get
        Set(ByVal value As Integer)
            private_Red = value
        End Set
    End Property

    <XmlElement(ElementName:="DefaultColorGreen")> _
    Public Property ColorG() As Integer
        Get
            Return private_Green
        End Get
        Set(ByVal value As Integer)
            private_Green = value
        End Set
    End Property

    <XmlElement(ElementName:="DefaultColorBlue")> _
    Public Property ColorB() As Integer
        Get
            Return private_Blue
        End Get
        Set(ByVal value As Integer)
            private_Blue = value
        End Set
    End Property

    ''' <summary>
    ''' With XmlElement on an array, each value becomes its own CustomColors element instead of
    ''' being wrapped in one container element.
    ''' </summary>
    <XmlElement(ElementName:="CustomColors")> _
    Public Property CustomColors() As Integer()
        Get
            Return private_CustomColors
        End Get
        Set(ByVal value As Integer())
            private_CustomColors = value
        End Set
    End Property


    ''' <summary>
    ''' The serializer also runs this constructor, so every slot starts with the same white value
    ''' from Tools.ConvertColorToInteger, obtained once, unless the file supplies its own array.
    ''' </summary>
    Public Sub New()
        Dim myWhite As Integer = Tools.ConvertColorToInteger(Color.White)
        private_CustomColors = {myWhite, myWhite, myWhite, myWhite, myWhite, myWhite, myWhite, myWhite, myWhite, myWhite, myWhite, myWhite, myWhite, myWhite, myWhite, myWhite}
    End Sub

End Class

''' <summary>
''' Cube builder defaults: WithParameters on and each side 100.0. The setters store any value,
''' including zero or negative ones.
''' </summary>
Public Class myCubeBuilder
    Private private_WithParameters As Boolean = True
    Private private_SizeX As Double = 100.0
    Private private_SizeY As Double = 100.0
    Private private_SizeZ As Double = 100.0

    Public Property WithParameters() As Boolean
        Get
            Return private_WithParameters
        End Get
        Set(ByVal value As Boolean)
            private_WithParameters = value
        End Set
    End Property

    Public Property SizeX() As Double
        Get
            Return private_SizeX
        End Get
        Set(ByVal value As Double)
            private_SizeX = value
        End Set
    End Property
    Public Property SizeY() As Double
        Get
            Return private_SizeY
        End Get
        Set(ByVal value As Double)
            private_SizeY = value
        End Set
    End Property
    Public Property SizeZ() As Double
        Get
            Return private_SizeZ
        End Get
        Set(ByVal value As Double)
            private_SizeZ = value
        End Set
    End Property
End Class

''' <summary>
''' Bounding settings: the shape and the input and generated geometry choices, per-direction
''' extensions, a radius, dimension rounding, the cylinder axis, and the PrpMngr names and format
''' strings.
''' </summary>
Public Class myBounding
    Private private_BoundingShape As MyConst.myBoundaryShapeType = MyConst.myBoundaryShapeType.Box
    Private private_InputGeometry As MyConst.myInputGeometry = MyConst.myInputGeometry.SolidFacesBody
    Private private_GeneratedGeometry As MyConst.myGeneratedGeometry = MyConst.myGeneratedGeometry.SolidBody

    Private private_HideGeometry As Boolean = False

    Private private_UseExtensions As Boolean = False

    ''' <summary>
    ''' Six extension distances, one for each direction along each axis, all starting at zero, with
    ''' UseExtensions off.
    ''' </summary>
    Private private_Xplus As Double = 0.0
    Private private_Xminus As Double = 0.0
    Private private_Yplus As Double = 0.0
    Private private_Yminus As Double = 0.0
    Private private_Zplus As Double = 0.0
    Private private_Zminus As Double = 0.0

    Private private_Radius As Double = 0.0

    ''' <summary>
    ''' Rounding starts off, with a step value of 1.0.
    ''' </summary>
    Private private_RoundDimensionsUp As Boolean = False
    Private private_RoundStepValue As Double = 1.0

    Private private_AlwaysAtEnd As Boolean = True

    Private private_DimensionStepInterpretation As MyConst.myDimensionStepInterpretationType = MyConst.myDimensionStepInterpretationType.Symetric

    ''' <summary>
    ''' The axis defaults to the unit Z vector (0, 0, 1). The setters store components as given, so
    ''' a caller that needs a unit vector calls NormalizeCylinderAxisVector after setting them.
    ''' </summary>
    Private private_CylinderAxis_Vx As Double = 0.0
    Private private_CylinderAxis_Vy As Double = 0.0
    Private private_CylinderAxis_Vz As Double = 1.0

    ''' <summary>
    ''' Declared as Byte, so the digit count can only range from 0 to 255.
    ''' </summary>
    Private private_PrpMngrDigitsNumber As Byte = 3 'Default value
    Private private_PrpMngrXName_Box As String = "BBox X"
    Private private_PrpMngrYName_Box As String = "BBox Y"
    Private private_PrpMngrZName_Box As String = "BBox Z"
    Private private_PrpMngrDiameterName_Cylinder As String = "BCylinder D"
    Private private_PrpMngrHighName_Cylinder As String = "BCylinder H"
    Private private_PrpMngrBoundingStringName_Box As String = "Bounding string"
    ''' <summary>
    ''' Composite format string with placeholders {0} to {2}; formatting it with 10, 20 and 5 gives
    ''' "H 10 x W 20 x T 5". The cylinder template below takes only {0} and {1}.
    ''' </summary>
    Private private_PrpMngrBoundingStringValue_Box As String = "H {0} x W {1} x T {2}"
    ''' <summary>
    ''' Box and cylinder start with the same name text but are stored and serialized as separate
    ''' values.
    ''' </summary>
    Private private_PrpMngrBoundingStringName_Cylinder As String = "Bounding string"
    Private private_PrpMngrBoundingStringValue_Cylinder As String = "D {0} x H {1}"

    Public Property BoundingShape() As MyConst.myBoundaryShapeType
        Get
            Return private_BoundingShape
        End Get
        Set(ByVal value As MyConst.myBoundaryShapeType)
            private_BoundingShape = value
        End Set
    End Property

    Public Property InputGeometry() As MyConst.myInputGeometry
        Get
            Return private_InputGeometry
        End Get
        Set(ByVal value As MyConst.myInputGeometry)
            private_InputGeometry = value
        End Set
    End Property


    Public Property GeneratedGeometry() As MyConst.myGeneratedGeometry
        Get
            Return private_GeneratedGeometry
        End Get
        Set(ByVal value As MyConst.myGeneratedGeometry)
            private_GeneratedGeometry = value
        End Set
    End Property

    Public Property HideGeometry() As Boolean
        Get
            Return private_HideGeometry
        End Get
        Set(ByVal value As Boolean)
            private_HideGeometry = value
        End Set
    End Property

    Public Property UseExtensions() As Boolean
        Get
            Return private_UseExtensions
        End Get
        Set(ByVal value As Boolean)
            private_UseExtensions = value
        End Set
    End Property
    Public Property Xplus() As Double
        Get
            Return private_Xplus
        End Get
        Set(ByVal value As Double)
            private_Xplus = value
        End Set
    End Property
    Public Property Xminus() As Double
        Get
            Return private_Xminus
        End Get
        Set(ByVal value As Double)
            private_Xminus = value
        End Set
    End Property
    Public Property Yplus() As Double
        Get
            Return private_Yplus
        End Get
        Set(ByVal value As Double)
            private_Yplus = value
        End Set
    End Property
    Public Property Yminus() As Double
        Get
            Return private_Yminus
        End Get
        Set(ByVal value As Double)
            private_Yminus = value
        End Set
    End Property
    Public Property Zplus() As Double
        Get
            Return private_Zplus
        End Get
        Set(ByVal value As Double)
            private_Zplus = value
        End Set
    End Property
    Public Property Zminus() As Double
        Get
            Return private_Zminus
        End Get
        Set(ByVal value As Double)
            private_Zminus = value
        End Set
    End Property

    Public Property Radius() As Double
        Get
            Return private_Radius
        End Get
        Set(ByVal value As Double)
            private_Radius = value
        End Set
    End Property


    Public Property RoundDimensionsUp() As Boolean
        Get
            Return private_RoundDimensionsUp
        End Get
        Set(ByVal value As Boolean)
            private_RoundDimensionsUp = value
        End Set
    End Property

    Public Property RoundStepValue() As Double
        Get
            Return private_RoundStepValue
        End Get
        Set(ByVal value As Double)
            private_RoundStepValue = value
        End Set
    End Property

    Public Property AlwaysAtEnd() As Boolean
        Get
            Return private_AlwaysAtEnd
        End Get
        Set(ByVal value As Boolean)
            private_AlwaysAtEnd = value
        End Set
    End Property


    Public Property DimensionStepInterpretation() As MyConst.myDimensionStepInterpretationType
        Get
            Return private_DimensionStepInterpretation
        End Get
        Set(ByVal value As MyConst.myDimensionStepInterpretationType)
            private_DimensionStepInterpretation = value
        End Set
    End Property


    Public Property CylinderAxis_Vx() As Double
        Get
            Return private_CylinderAxis_Vx
        End Get
        Set(ByVal value As Double)
            private_CylinderAxis_Vx = value
        End Set
    End Property
    Public Property CylinderAxis_Vy() As Double
        Get
            Return private_CylinderAxis_Vy
        End Get
        Set(ByVal value As Double)
            private_CylinderAxis_Vy = value
        End Set
    End Property
    Public Property CylinderAxis_Vz() As Double
        Get
            Return private_CylinderAxis_Vz
        End Get
        Set(ByVal value As Double)
            private_CylinderAxis_Vz = value
        End Set
    End Property

    ''' <summary>
    ''' Scales the axis to length 1 in place. Example: (3, 0, 4) has length 5 and becomes (0.6, 0,
    ''' 0.8). A zero vector has no direction, so it is reset to the default (0, 0, 1) instead of
    ''' being divided by zero.
    ''' </summary>
    Public Sub NormalizeCylinderAxisVector()

        Dim hypotenuse As Double = Math.Sqrt(Math.Pow(private_CylinderAxis_Vx, 2) + Math.Pow(private_CylinderAxis_Vy, 2) + Math.Pow(private_CylinderAxis_Vz, 2))
        ' The comparison is exact, so only an all-zero vector takes this branch; any nonzero
        ' length, however small, is divided through.
        If hypotenuse = 0.0 Then
            private_CylinderAxis_Vx = 0.0
            private_CylinderAxis_Vy = 0.0
            private_CylinderAxis_Vz = 1.0
            Exit Sub
        End If

        private_CylinderAxis_Vx /= hypotenuse
        private_CylinderAxis_Vy /= hypotenuse
        private_CylinderAxis_Vz /= hypotenuse

    End Sub

    Public Property PrpMngrDigitsNumber() As Byte
        Get
            Return private_PrpMngrDigitsNumber
        End Get
        Set(ByVal value As Byte)
            private_PrpMngrDigitsNumber = value
        End Set
    End Property

    Public Property PrpMngrXName_Box() As String
        Get
            Return private_PrpMngrXName_Box
        End Get
        Set(ByVal value As String)
            private_PrpMngrXName_Box = value
        End Set
    End Property
    Public Property PrpMngrYName_Box() As String
        Get
            Return private_PrpMngrYName_Box
        End Get
        Set(ByVal value As String)
            private_PrpMngrYName_Box = value
        End Set
    End Property
    Public Property PrpMngrZName_Box() As String
        Get
            Return private_PrpMngrZName_Box
        End Get
        Set(ByVal value As String)
            private_PrpMngrZName_Box = value
        End Set
    End Property

    Public Property PrpMngrDiameterName_Cylinder() As String
        Get
            Return private_PrpMngrDiameterName_Cylinder
        End Get
        Set(ByVal value As String)
            private_PrpMngrDiameterName_Cylinder = value
        End Set
    End Property

    Public Property PrpMngrHighName_Cylinder() As String
        Get
            Return private_PrpMngrHighName_Cylinder
        End Get
        Set(ByVal value As String)
            private_PrpMngrHighName_Cylinder = value
        End Set
    End Property

    Public Property PrpMngrBoundingStringName_Box() As String
        Get
            Return private_PrpMngrBoundingStringName_Box
        End Get
        Set(ByVal value As String)
            private_PrpMngrBoundingStringName_Box = value
        End Set
    End Property
    Public Property PrpMngrBoundingStringValue_Box() As String
        Get
            Return private_PrpMngrBoundingStringValue_Box
        End Get
        Set(ByVal value As String)
            private_PrpMngrBoundingStringValue_Box = value
        End Set
    End Property

    Public Property PrpMngrBoundingStringName_Cylinder() As String
        Get
            Return private_PrpMngrBoundingStringName_Cylinder
        End Get
        Set(ByVal value As String)
            private_PrpMngrBoundingStringName_Cylinder = value
        End Set
    End Property
    Public Property PrpMngrBoundingStringValue_Cylinder() As String
        Get
            Return private_PrpMngrBoundingStringValue_Cylinder
        End Get
        Set(ByVal value As String)
            private_PrpMngrBoundingStringValue_Cylinder = value
        End Set
    End Property

End Class
