' Stand-in for SolidWorks: configurations. A document starts with one configuration, "Default"; a new
' configuration starts from the active one and becomes active. Features are suppressed per
' configuration; values kept per configuration (such as dimension values) are read from the configuration
' a configuration was made from until it has its own. Components reference one configuration of their part.
Imports SolidWorks.Interop.swconst

Namespace SolidWorks.Interop.sldworks

    Partial Public Class IConfiguration
        Public Property Name As String
        Public Property Comment As String
        Public Property AlternateName As String
        ''' <summary>The document that holds the configuration.</summary>
        Public Doc As ModelDoc2
        ''' <summary>The configuration that was active when this one was made, or Nothing.</summary>
        Public MadeFrom As Configuration
    End Class

    Partial Public Class IConfigurationManager
        Public Doc As ModelDoc2

        Public ReadOnly Property ActiveConfiguration As Configuration
            Get
                Return CType(Doc.GetActiveConfiguration(), Configuration)
            End Get
        End Property

        ''' <summary>The document's configurations, in the order they were added.</summary>
        Public ReadOnly Property Configurations As List(Of Configuration)
            Get
                Return Doc.Configurations
            End Get
        End Property
    End Class

    Partial Public Class IModelDoc2
        Private private_Configurations As List(Of Configuration)
        Private private_ActiveConfiguration As Configuration
        Private private_ConfigurationManager As ConfigurationManager

        ''' <summary>The document's configurations, in the order they were added.</summary>
        Public ReadOnly Property Configurations As List(Of Configuration)
            Get
                If private_Configurations Is Nothing Then
                    private_ActiveConfiguration = New Configuration With {.Name = "Default", .Doc = Me}
                    private_Configurations = New List(Of Configuration) From {private_ActiveConfiguration}
                End If
                Return private_Configurations
            End Get
        End Property

        Public ReadOnly Property ConfigurationManager As ConfigurationManager
            Get
                If private_ConfigurationManager Is Nothing Then private_ConfigurationManager = New ConfigurationManager With {.Doc = Me}
                Return private_ConfigurationManager
            End Get
        End Property

        Public Function GetActiveConfiguration() As Object
            Return Configurations.Find(Function(c) c Is private_ActiveConfiguration)
        End Function

        ''' <summary>
        ''' Adds a configuration that starts with the active one's suppression states, and activates it.
        ''' A name already in use gives Nothing.
        ''' </summary>
        Public Function IAddConfiguration3(Name As String, Comment As String, AlternateName As String, Options As Integer) As Configuration
            If Configurations.Exists(Function(x) x.Name = Name) Then Return Nothing
            Dim Parent As String = private_ActiveConfiguration.Name
            For Each F As Feature In AllFeatures()
                If F.SuppressedIn.Contains(Parent) Then F.SuppressedIn.Add(Name)
            Next
            Dim C As New Configuration With {.Name = Name, .Comment = Comment, .AlternateName = AlternateName, .Doc = Me, .MadeFrom = private_ActiveConfiguration}
            Configurations.Add(C)
            private_ActiveConfiguration = C
            Return C
        End Function

        ''' <summary>Makes the named configuration the active one.</summary>
        Public Function ShowConfiguration2(Name As String) As Boolean
            Dim C As Configuration = Configurations.Find(Function(x) x.Name = Name)
            If C Is Nothing Then Return False
            private_ActiveConfiguration = C
            Return True
        End Function

        ''' <summary>Every feature of the tree, with the sub-features under their owners.</summary>
        Public Function AllFeatures() As List(Of Feature)
            Dim Result As New List(Of Feature)
            For Each F As Feature In Features
                Result.Add(F)
                Result.AddRange(F.SubFeatures)
            Next
            Return Result
        End Function
    End Class

    Partial Public Class IFeature
        ''' <summary>The names of the configurations in which the feature is suppressed.</summary>
        Public ReadOnly SuppressedIn As New HashSet(Of String)

        ''' <summary>
        ''' Suppresses (swSuppressFeature) or unsuppresses the feature in the active configuration
        ''' (swThisConfiguration), in all of them (swAllConfiguration), or in the named ones.
        ''' </summary>
        Public Function ISetSuppression2(SuppressionState As Integer, Config_opt As Integer, Config_count As Integer, Config_names As Object) As Boolean
            Dim Names As New List(Of String)
            If Config_opt = swInConfigurationOpts_e.swThisConfiguration Then
                Names.Add(CType(Doc.GetActiveConfiguration(), Configuration).Name)
            ElseIf Config_opt = swInConfigurationOpts_e.swAllConfiguration Then
                Names.AddRange(Doc.Configurations.ConvertAll(Function(c) c.Name))
            ElseIf Config_names IsNot Nothing Then
                For Each N As Object In CType(Config_names, IEnumerable)
                    Names.Add(CStr(N))
                Next
            End If
            For Each N As String In Names
                If SuppressionState = swFeatureSuppressionAction_e.swSuppressFeature Then SuppressedIn.Add(N) Else SuppressedIn.Remove(N)
            Next
            Return Names.Count > 0
        End Function

        ''' <summary>Whether the feature is suppressed in the named configuration (host).</summary>
        Public Function IsSuppressedIn(ConfigName As String) As Boolean
            Return SuppressedIn.Contains(ConfigName)
        End Function
    End Class

    Partial Public Class IComponent2
        ''' <summary>The configuration of its part that the component shows.</summary>
        Public ReferencedConfiguration As String = "Default"
    End Class

    Partial Public Class IAssemblyDoc
        ''' <summary>
        ''' Adds the configuration to the part of each selected component (it starts from the part's
        ''' active configuration and becomes active), and makes the component show it.
        ''' </summary>
        Public Function AddComponentConfiguration(ConfigName As String, Comment As String, AlternateName As String, Options As Integer) As Configuration
            Dim Result As Configuration = Nothing
            For Each Item As SelectedItem In SelectionManager.Items
                Dim C As Component2 = TryCast(Item.Obj, Component2)
                If C Is Nothing OrElse C.Model Is Nothing Then Continue For
                Result = C.Model.IAddConfiguration3(ConfigName, Comment, AlternateName, 0)
                If Result Is Nothing Then C.Model.ShowConfiguration2(ConfigName)
                C.ReferencedConfiguration = ConfigName
            Next
            Return Result
        End Function
    End Class

End Namespace
