' Holds the add-in's global state in public module fields: the settings and language objects,
' language and culture identifiers, folder paths taken from the running assembly, and the last
' bounding box or cylinder results. Its two methods write a myLocalization to an XML file named
' after the language inside _LangDir, or read it back from that file, so _LangDir must be set
' before either method runs. When the language file is missing, reading first writes the passed-in
' strings to that file and then reads the file back.
Imports System.Xml.Serialization
Imports SolidWorks.Interop.sldworks

Public Module DataContainer

    ''' <summary>
    ''' Directory with Language related files
    ''' </summary>
    Public _LangDir As String
    Public _AppSettingsFilePath As String

    Public _AppSettings As New myAppSettings
    Public _LangStr As New myLocalization

    Public Const _CurrentLanguage_BySWx As String = "BySWx"
    Public Const _CurrentLanguage_English As String = "english"
    Public Const _CurrentLanguage_German As String = "german"
    Public Const _CurrentLanguage_French As String = "french"
    Public Const _CurrentLanguage_Czech As String = "czech"

    ''' <summary>
    ''' _English and _BySWx have the same values as _CurrentLanguage_English and
    ''' _CurrentLanguage_BySWx, so comparing against either constant gives the same result.
    ''' </summary>
    Public Const _English As String = "english"
    Public Const _BySWx As String = "BySWx"

    ''' <summary>
    ''' Language name which is in use
    ''' </summary>
    Public _LangSWx As String

    Public _Languages As New List(Of String)

    Public _CurrentCulture As String
    Public _DevelopmentVersionIndex As Integer = 0
    Public _YearOfRelease As Integer = 2021

    Public Const _InitOffset As Double = 99

    Public _AppSettingsFileName As String = "Settings.xml"

    ''' <summary>
    ''' Define whether to use SWx' events handling (to hide PropertyManager Pages when other Document window is activated, opening of other Documents and so on) 
    ''' or not.
    ''' </summary>
    Public _UseSWxEventsHandling As Boolean = False

#Region "Bounding shape results"

    Public public_BoundaryShape As MyConst.myBoundaryShapeType

    Public public_Box_Xmax As Double
    Public public_Box_Ymax As Double
    Public public_Box_Zmax As Double
    Public public_Box_Xmin As Double
    Public public_Box_Ymin As Double
    Public public_Box_Zmin As Double
    Public public_Box_swXform As MathTransform

    Public public_Cyl_CentX As Double
    Public public_Cyl_CentY As Double
    Public public_Cyl_CentZ As Double
    Public public_CylHeight As Double
    Public public_Cyl_Radius As Double
    Public public_Cyl_VecX As Double
    Public public_Cyl_VecY As Double
    Public public_Cyl_VecZ As Double

#End Region

#Region "_Folder paths"

    ''' <summary>
    ''' Full path to the Temp Folder
    ''' </summary>
    Public _TempFolderPath As String = IO.Path.GetTempPath()

    ''' <summary>
    ''' Folder and file name of the add-in dll and its resources folder
    ''' </summary>
    Public _DllPath As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
    ''' <summary>
    ''' GetExecutingAssembly returns this add-in's own assembly, so _DllPath and _ResourcesPath
    ''' point to the folder that holds the add-in DLL, not to the host application's folder.
    ''' </summary>
    Public _DllFileName As String = Reflection.Assembly.GetExecutingAssembly().GetName().Name & ".dll"
    Public _ResourcesPath As String = IO.Path.Combine(_DllPath, "Resources")

#End Region

#Region "_Cultures"

    Public _CulturesGerman As String = "de-DE"
    Public _CulturesEnglish As String = "en-CA"
    Public _CulturesCzech As String = "cs-CZ"
    Public _CulturesFrench As String = "fr-FR"

#End Region

    ''' <summary>
    ''' Takes language strings and saves them to XML file
    ''' </summary>
    Public Sub SaveLanguage_ToXML(ByVal LangName As String, ByRef LangStr As myLocalization)
        Dim XmlFilePath As String = IO.Path.Combine(_LangDir, String.Format("{0}.xml", LangName))
        ' The writer is opened outside the Try, so an exception from creating the file reaches the
        ' caller. Only serialization errors are caught and logged here.
        Dim swFileWriter As New IO.StreamWriter(XmlFilePath)
        Try
            Dim mySerializer As New XmlSerializer(GetType(myLocalization))

            mySerializer.Serialize(swFileWriter, LangStr)
            swFileWriter.Close()
            LogOut(String.Format("File with Lang definition saved: {0}", XmlFilePath))

        Catch e As Exception
            LogOut("App language settings writing error: " & Chr(13) & Chr(10) & e.ToString())
            swFileWriter.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Reads language XML file and fills language strings
    ''' </summary>
    Public Sub ReadLanguage_FromXML(ByVal LangName As String, ByRef LangStr As myLocalization)
        Dim XmlFilePath As String = IO.Path.Combine(_LangDir, String.Format("{0}.xml", LangName))
        ' When the file is absent, the strings passed in are written out first. On a first run
        ' this produces a language file that holds the current strings, and that file is then read
        ' back below.
        If CheckIfFileExists(XmlFilePath, True) = False Then
            LogOut(String.Format("File with Lang definition doesn't exist: {0}", XmlFilePath))
            SaveLanguage_ToXML(LangName, LangStr)
        End If
        Dim swFileReader As New IO.StreamReader(XmlFilePath)
        Try
            Dim mySerializer As New XmlSerializer(GetType(myLocalization))
            ' LangStr is passed ByRef, so the deserialized object replaces the caller's instance.
            ' If Deserialize throws, the caller keeps the fresh myLocalization created here, and
            ' the Catch runs IntegrityCheck on that instance.
            LangStr = New myLocalization
            LangStr = CType(mySerializer.Deserialize(swFileReader), myLocalization)
            swFileReader.Close()
            LangStr.IntegrityCheck()
            LogOut(String.Format("Language strings were readed: {0}", LangName))
        Catch e As Exception
            LogOut("App language settings reading error: " & Chr(13) & Chr(10) & e.ToString())
            swFileReader.Close()
            LangStr.IntegrityCheck()
        End Try
    End Sub
End Module
