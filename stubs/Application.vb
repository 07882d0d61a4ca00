' Stand-in for SolidWorks: the application, its command manager and the host's own actions (loading the
' add-in, clicking a command). It is not SolidWorks; it holds only what the add-in calls.
Imports System.Reflection
Imports System.Runtime.InteropServices

Namespace SolidWorks.Interop.sldworks

    Partial Public Class ISldWorks
        ''' <summary>Open documents, in the order they were opened.</summary>
        Public ReadOnly Documents As New List(Of ModelDoc2)
        ''' <summary>Messages shown to the user through SendMsgToUser2.</summary>
        Public ReadOnly Messages As New List(Of String)
        ''' <summary>Language SolidWorks runs in.</summary>
        Public Property CurrentLanguage As String = "english"
        ''' <summary>The PropertyManager page shown last.</summary>
        Public Property ActivePage As PropertyManagerPage2
        ''' <summary>Default templates, by swUserPreferenceStringValue_e.</summary>
        Public ReadOnly UserPreferenceStrings As New Dictionary(Of Integer, String)
        Public Property UserControl As Boolean

        Private private_ActiveDoc As ModelDoc2
        Private private_CommandManager As New CommandManager
        Private private_Addin As Object
        Private private_MathUtility As New MathUtility
        Private private_Modeler As New Modeler

        Public Property ActiveDoc As Object
            Get
                Return private_ActiveDoc
            End Get
            Set(value As Object)
                private_ActiveDoc = value
            End Set
        End Property

        Public Function GetCurrentLanguage() As String
            Return CurrentLanguage
        End Function

        ''' <summary>
        ''' Cookie is ignored here: every call returns the same CommandManager, whereas SolidWorks
        ''' uses the cookie to identify the add-in.
        ''' </summary>
        Public Function GetCommandManager(Cookie As Integer) As CommandManager
            Return private_CommandManager
        End Function

        Public Function SetAddinCallbackInfo(ModuleHandle As Long, AddinCallbacks As Object, Cookie As Integer) As Boolean
            private_Addin = AddinCallbacks
            Return True
        End Function

        Public Function GetDocuments() As Object
            Return Documents.ToArray()
        End Function

        Public Function GetMathUtility() As MathUtility
            Return private_MathUtility
        End Function

        Public Function GetModeler() As Modeler
            Return private_Modeler
        End Function

        Public Function CreatePropertyManagerPage(Title As String, Options As Integer, Handler As Object, ByRef Errors As Integer) As PropertyManagerPage2
            ' Errors is always 0 and a page is always made, whatever the arguments hold;
            ' SolidWorks reports failures through Errors and can then return Nothing.
            Errors = 0
            Return New PropertyManagerPage2(Me, Title, Options, Handler)
        End Function

        ''' <summary>
        ''' Only records the message and always returns 1, ignoring Icon and Buttons; SolidWorks
        ''' shows a message box and returns the button the user picked.
        ''' </summary>
        Public Function SendMsgToUser2(Message As String, Icon As Integer, Buttons As Integer) As Integer
            Messages.Add(Message)
            Return 1
        End Function

        Public Function GetUserPreferenceStringValue(UserPreference As Integer) As String
            Dim Value As String = Nothing
            UserPreferenceStrings.TryGetValue(UserPreference, Value)
            Return Value
        End Function

        ''' <summary>Adds a document to the open ones and makes it active (the host opens a file).</summary>
        Public Function OpenDocument(Doc As ModelDoc2) As ModelDoc2
            Doc.App = Me
            Documents.Add(Doc)
            private_ActiveDoc = Doc
            Return Doc
        End Function

        Public Function CloseDoc(Name As String) As Boolean
            Dim Doc As ModelDoc2 = Documents.Find(Function(d) d.GetTitle() = Name OrElse d.GetPathName() = Name)
            If Doc Is Nothing Then Return False
            If TypeOf Doc Is PartDoc Then CType(Doc, PartDoc).NotifyDestroy()
            Documents.Remove(Doc)
            If private_ActiveDoc Is Doc Then private_ActiveDoc = If(Documents.Count > 0, Documents(Documents.Count - 1), Nothing)
            Return True
        End Function

#Region "Host"
        ''' <summary>
        ''' Creates the class whose ProgId attribute, or full name, is ProgId (there is no COM here).
        ''' </summary>
        Public Shared Function CreateObject(ProgId As String) As Object
            ' Like the registry, the program's folder is searched: its assemblies are loaded first.
            For Each Dll As String In IO.Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll")
                Try
                    Assembly.LoadFrom(Dll)
                Catch ex As BadImageFormatException
                End Try
            Next
            For Each Asm As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                Dim Types As Type()
                Try
                    Types = Asm.GetTypes()
                Catch ex As ReflectionTypeLoadException
                    Continue For
                End Try
                For Each T As Type In Types
                    Dim Attr As ProgIdAttribute = CType(Attribute.GetCustomAttribute(T, GetType(ProgIdAttribute)), ProgIdAttribute)
                    If (Attr IsNot Nothing AndAlso Attr.Value = ProgId) OrElse T.FullName = ProgId Then Return Activator.CreateInstance(T)
                Next
            Next
            Throw New ArgumentException("No class has the ProgId " & ProgId)
        End Function

        ''' <summary>Clicks the command item with this menu name: its callback runs on the add-in.</summary>
        Public Sub ClickCommand(MenuName As String)
            For Each Group As CommandGroup In private_CommandManager.CommandGroups.Values
                For Each Item As CommandItem In Group.Items
                    If Item.Name = MenuName Then
                        Microsoft.VisualBasic.CallByName(private_Addin, Item.Callback, CallType.Method)
                        Exit Sub
                    End If
                Next
            Next
            Throw New ArgumentException("No command named " & MenuName)
        End Sub
#End Region
    End Class

    ''' <summary>One command item as the add-in registered it.</summary>
    Public Class CommandItem
        Public Name As String
        Public Position As Integer
        Public Hint As String
        Public Tooltip As String
        Public ImageListIndex As Integer
        Public Callback As String
        Public EnableMethod As String
        Public UserID As Integer
        Public MenuTBOption As Integer
    End Class

    Partial Public Class ICommandManager
        Public ReadOnly CommandGroups As New Dictionary(Of Integer, CommandGroup)

        Public Function CreateCommandGroup2(UserID As Integer, Title As String, ToolTip As String, Hint As String, Position As Integer, IgnorePreviousVersion As Boolean, ByRef Errors As Integer) As CommandGroup
            ' Errors is always 0 in this stub; SolidWorks sets it to a swCreateCommandGroupErrors
            ' value describing the outcome.
            Errors = 0
            If IgnorePreviousVersion OrElse Not CommandGroups.ContainsKey(UserID) Then
                CommandGroups(UserID) = New CommandGroup With {.UserID = UserID, .Title = Title, .ToolTip = ToolTip, .Hint = Hint}
            End If
            Return CommandGroups(UserID)
        End Function

        Public Function RemoveCommandGroup(UserID As Integer) As Boolean
            Return CommandGroups.Remove(UserID)
        End Function
    End Class

    Partial Public Class ICommandGroup
        Public UserID As Integer
        Public Title As String
        Public ToolTip As String
        Public Hint As String
        Public Property HasToolbar As Boolean
        Public Property HasMenu As Boolean
        Public Property Activated As Boolean
        Public ReadOnly Items As New List(Of CommandItem)

        Public Function AddCommandItem2(Name As String, Position As Integer, HintString As String, ToolTip As String, ImageListIndex As Integer, CallbackFunction As String, EnableMethod As String, UserID As Integer, MenuTBOption As Integer) As Integer
            ' A rebuilt group starts empty; an item added again replaces the earlier one.
            Items.RemoveAll(Function(i) i.UserID = UserID)
            Items.Add(New CommandItem With {.Name = Name, .Position = Position, .Hint = HintString, .Tooltip = ToolTip, .ImageListIndex = ImageListIndex, .Callback = CallbackFunction, .EnableMethod = EnableMethod, .UserID = UserID, .MenuTBOption = MenuTBOption})
            Return Items.Count - 1
        End Function

        Public Function Activate() As Boolean
            Activated = True
            Return True
        End Function
    End Class

End Namespace
