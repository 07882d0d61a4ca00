' Adds a configuration named for the chosen mode, then rewrites the tolerances of the part's
' dimensions so each nominal value sits at the lower limit, the middle or the upper limit of its
' tolerance band. SetToTolerance walks the features and their display dimensions and filters them.
' For each kept dimension it stores it in the swDim field and calls ConvertCaller, which picks the
' conversion by the Mode field. Each Convert method reads the current tolerance, computes a new
' nominal and band, and writes both back in the current configuration. At the end the part is
' handed to the dialog handler for rebuilding.
Option Strict Off
Option Explicit On

Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished

Public Class SetToToleranceClass

    Public ActiveConfiguration As IConfiguration
    Public swDim As IDimension
    Public DiameterControlValue As Double
    Public Mode As Integer
    Public TolConfiguration As IConfiguration
    Private ConfigManager As IConfigurationManager
    Private Part As IModelDoc2
    Private SetToToleranceDlgHandler As SetToToleranceDialogHandler
    Private sStr As mySetToTolerance_Strings = DataContainer._LangStr.SetToTolerance_utility

    ''' <summary>
    ''' Mode is 0, 1 or 2 for min, mid or max. Any other value adds no configuration and makes
    ''' ConvertCaller do nothing. ExcludeDiametersValue is compared against a diameter in the units
    ''' GetSystemValue3 returns.
    ''' </summary>
    Public Sub SetToTolerance(ByVal SwApp As SldWorks, ByVal PassedMode As Integer, ByVal ExcludeDiametersStatus As Boolean, ByVal ExcludeDiametersValue As Double, _
                              ByRef SetToToleranceDlgHandler As SetToToleranceDialogHandler)
        Mode = PassedMode
        Part = SwApp.ActiveDoc
        ConfigManager = Part.ConfigurationManager


        Select Case Mode
            Case 0
                TolConfiguration = Part.IAddConfiguration3(sStr.MinToleranceConfigName.ts, "", "", 0)
            Case 1
                TolConfiguration = Part.IAddConfiguration3(sStr.MidToleranceConfigName.ts, "", "", 0)
            Case 2
                TolConfiguration = Part.IAddConfiguration3(sStr.MaxToleranceConfigName.ts, "", "", 0)
        End Select

        Dim swFeature As IFeature
        swFeature = Part.FirstFeature
        Dim DimensionPassed As Boolean
        Dim swDispDim As IDisplayDimension

        Do While (Not swFeature Is Nothing)
            If (SuitableFeature(swFeature) = True) Then
                swDispDim = swFeature.GetFirstDisplayDimension
                Do While (Not swDispDim Is Nothing)
                    swDim = swDispDim.GetDimension()
                    ' GetSystemValue3 returns an array, and its first element is taken as the
                    ' dimension's value in the current configuration.
                    Dim Temp As Object = swDim.GetSystemValue3(swInConfigurationOpts_e.swThisConfiguration, vbNullString)
                    DiameterControlValue = Temp(0)
                    If swDispDim.Type2 = swDimensionType_e.swRadial Or swDispDim.Type2 = swDimensionType_e.swDiameter Then
                        If ExcludeDiametersStatus = True Then
                            ' Radial dimensions hold a radius, so it is doubled before comparing.
                            ' With a threshold of 0.01, a radius of 0.004 gives 0.008 and is left
                            ' unchanged, while a diameter of 0.012 is converted. Dimensions that
                            ' are neither radial nor diametral are always converted.
                            If (swDispDim.Type2 = swDimensionType_e.swRadial And DiameterControlValue * 2 > ExcludeDiametersValue) Or
                               (swDispDim.Type2 = swDimensionType_e.swDiameter And DiameterControlValue > ExcludeDiametersValue) Then
                                ConvertCaller()
                            End If
                        Else
                            ConvertCaller()
                        End If
                    Else
                        ConvertCaller()
                    End If
                    swDispDim = swFeature.GetNextDisplayDimension(swDispDim)
                Loop
            End If

            swFeature = swFeature.GetNextFeature()
        Loop

        Part.ClearSelection2(True)
        ' Passing the part back lets the handler's AfterClose rebuild it.
        SetToToleranceDlgHandler.PartPasser(Part)
    End Sub
    ''' <summary>
    ''' The dimension is carried by the swDim field, not by a parameter, so the caller must set
    ''' swDim just before calling.
    ''' </summary>
    Private Sub ConvertCaller()

        Select Case Mode
            Case 0
                ConvertToMinTolerance(swDim)
            Case 1
                ConvertToMidTolerance(swDim)
            Case 2
                ConvertToMaxTolerance(swDim)
        End Select

    End Sub

    ''' <summary>
    ''' Centres the nominal in the band and switches to a symmetric tolerance. For example, nominal
    ''' 0.010 with +0.0002/-0.0001 gives Entered 0.01005 and a half band of 0.00015, so the limits
    ''' 0.0099 to 0.0102 are kept. Symmetric and other types are left as they are.
    ''' </summary>
    Sub ConvertToMidTolerance(ByVal FeatureDim As Dimension)

        Dim swDimTol As DimensionTolerance
        Dim dblTemp As Double
        Dim swTolType As Integer
        Dim dblMax As Double
        Dim dblMin As Double
        Dim Entered As Double
        swDimTol = FeatureDim.Tolerance
        swTolType = swDimTol.Type

        Select Case swTolType
            Case swTolType_e.swTolBILAT, swTolType_e.swTolLIMIT, swTolType_e.swTolMETRIC, swTolType_e.swTolFIT, swTolType_e.swTolFITWITHTOL
                ' The deviations are ordered so that dblMax is the larger one. When they are
                ' equal, both branches give the same pair.
                If swDimTol.GetMaxValue > swDimTol.GetMinValue Then
                    dblMax = swDimTol.GetMaxValue
                    dblMin = swDimTol.GetMinValue
                Else
                    dblMin = swDimTol.GetMaxValue
                    dblMax = swDimTol.GetMinValue
                End If
                ActiveConfiguration = ConfigManager.ActiveConfiguration
                ' Reads the value through the swDim field. On the ConvertCaller path this is the
                ' same dimension as FeatureDim.
                Dim Temp As Object = swDim.GetSystemValue3(swInConfigurationOpts_e.swThisConfiguration, vbNullString)
                ' Averages the two limit values, which equals the nominal plus the mean of the two
                ' deviations.
                Entered = (Temp(0) + dblMax + (Temp(0) + dblMin)) / 2
                dblTemp = (dblMax - dblMin) / 2

            Case swTolType_e.swTolNONE, swTolType_e.swTolBASIC, swTolType_e.swTolSYMMETRIC, swTolType_e.swTolMIN, swTolType_e.swTolMAX
                Exit Sub
            Case Else
                Exit Sub
        End Select

        swDimTol.Type = swTolType_e.swTolSYMMETRIC
        FeatureDim.SetSystemValue3(Entered, swInConfigurationOpts_e.swThisConfiguration, vbNullString)
        swDimTol.SetValues(0, dblTemp)
    End Sub
    ''' <summary>
    ''' Moves the nominal down to the lower limit and gives a bilateral tolerance of zero below and
    ''' the full band above. For example, 0.010 +0.0002/-0.0001 becomes 0.0099 +0.0003/0, and
    ''' symmetric ±0.0001 on 0.010 becomes 0.0099 +0.0002/0. The limits stay where they were.
    ''' </summary>
    Sub ConvertToMinTolerance(ByVal FeatureDim As Dimension)
        Dim swDimTol As DimensionTolerance
        Dim dblTemp As Double
        Dim swTolType As Integer
        Dim dblMax As Double
        Dim dblMin As Double
        Dim Entered As Double

        swDimTol = FeatureDim.Tolerance
        swTolType = swDimTol.Type

        Select Case swTolType
            Case swTolType_e.swTolBILAT, swTolType_e.swTolLIMIT, swTolType_e.swTolMETRIC, swTolType_e.swTolFIT, swTolType_e.swTolFITWITHTOL
                If swDimTol.GetMaxValue > swDimTol.GetMinValue Then
                    dblMax = swDimTol.GetMaxValue
                    dblMin = swDimTol.GetMinValue
                Else
                    dblMin = swDimTol.GetMaxValue
                    dblMax = swDimTol.GetMinValue
                End If
                ActiveConfiguration = Part.GetActiveConfiguration
                Dim Temp As Object = swDim.GetSystemValue3(swInConfigurationOpts_e.swThisConfiguration, vbNullString)
                Entered = Temp(0) + dblMin
                dblTemp = dblMax - dblMin

            Case swTolType_e.swTolSYMMETRIC
                dblMax = swDimTol.GetMaxValue
                Dim Temp As Object = swDim.GetSystemValue3(swInConfigurationOpts_e.swThisConfiguration, vbNullString)
                Entered = Temp(0) - dblMax
                dblTemp = 2 * dblMax

            Case swTolType_e.swTolNONE, swTolType_e.swTolBASIC, swTolType_e.swTolMIN, swTolType_e.swTolMAX
                Exit Sub
            Case Else
                Exit Sub
        End Select

        swDimTol.Type = swTolType_e.swTolBILAT
        FeatureDim.SetSystemValue3(Entered, swInConfigurationOpts_e.swThisConfiguration, vbNullString)
        ' SetValues takes the lower deviation first and then the upper one, so the whole band lies
        ' above the new nominal.
        swDimTol.SetValues(0, dblTemp)
    End Sub
    ''' <summary>
    ''' Mirrors ConvertToMinTolerance: the nominal moves to the upper limit and the band is placed
    ''' below it. For example, 0.010 +0.0002/-0.0001 becomes 0.0102 with 0/-0.0003.
    ''' </summary>
    Sub ConvertToMaxTolerance(ByVal FeatureDim As Dimension)

        Dim swDimTol As DimensionTolerance
        Dim dblTemp As Double
        Dim swTolType As Integer
        Dim dblMax As Double
        Dim dblMin As Double
        Dim Entered As Double
        swDimTol = FeatureDim.Tolerance
        swTolType = swDimTol.Type

        Select Case swTolType
            Case swTolType_e.swTolBILAT, swTolType_e.swTolLIMIT, swTolType_e.swTolMETRIC, swTolType_e.swTolFIT, swTolType_e.swTolFITWITHTOL
                If swDimTol.GetMaxValue > swDimTol.GetMinValue Then
                    dblMax = swDimTol.GetMaxValue
                    dblMin = swDimTol.GetMinValue
                Else
                    dblMin = swDimTol.GetMaxValue
                    dblMax = swDimTol.GetMinValue
                End If
                ActiveConfiguration = Part.GetActiveConfiguration
                Dim Temp As Object = swDim.GetSystemValue3(swInConfigurationOpts_e.swThisConfiguration, vbNullString)
                Entered = Temp(0) + dblMax
                dblTemp = dblMax - dblMin

            Case swTolType_e.swTolSYMMETRIC
                dblMax = swDimTol.GetMaxValue
                Dim Temp As Object = swDim.GetSystemValue3(swInConfigurationOpts_e.swThisConfiguration, vbNullString)
                Entered = Temp(0) + dblMax
                dblTemp = 2 * dblMax

            Case swTolType_e.swTolNONE, swTolType_e.swTolBASIC, swTolType_e.swTolMIN, swTolType_e.swTolMAX
                Exit Sub
            Case Else
                Exit Sub
        End Select
        swDimTol.Type = swTolType_e.swTolBILAT
        FeatureDim.SetSystemValue3(Entered, swInConfigurationOpts_e.swThisConfiguration, vbNullString)
        ' The negative lower deviation puts the full band under the nominal.
        swDimTol.SetValues(-dblTemp, 0)
    End Sub
    ''' <summary>
    ''' Any feature whose type name is not ProfileFeature passes. A sketch feature passes only when
    ''' it has no owner feature, so sketches consumed by another feature are skipped.
    ''' </summary>
    Function SuitableFeature(ByVal swFeature As IFeature) As Boolean
        Dim FeatureTypeName As String
        Dim IsSuitable As Boolean = False

        FeatureTypeName = swFeature.GetTypeName2
        If Not FeatureTypeName = "ProfileFeature" Then
            IsSuitable = True
        ElseIf swFeature.GetOwnerFeature Is Nothing Then
            IsSuitable = True
        End If

        SuitableFeature = IsSuitable
    End Function
End Class
