' Stand-in for SolidWorks: configurations of a document. A document starts with "Default"; a new
' configuration is made from the active one and becomes active. Values kept per configuration (such
' as dimension values) are read from the configuration a configuration was made from until it has
' its own.
Namespace SolidWorks.Interop.sldworks

    Partial Public Class IConfiguration
        Public Name As String
        ''' <summary>The configuration that was active when this one was made, or Nothing.</summary>
        Public MadeFrom As Configuration
    End Class

    Partial Public Class IConfigurationManager
        Public Doc As ModelDoc2
        Public ReadOnly Configurations As New List(Of Configuration) From {New Configuration With {.Name = "Default"}}
        Private private_Active As Configuration

        Public ReadOnly Property ActiveConfiguration As Configuration
            Get
                Return If(private_Active, Configurations(0))
            End Get
        End Property

        ''' <summary>Adds a configuration made from the active one and activates it; Nothing when the name is taken.</summary>
        Public Function Add(Name As String) As Configuration
            If Configurations.Exists(Function(c) c.Name = Name) Then Return Nothing
            Dim Config As New Configuration With {.Name = Name, .MadeFrom = ActiveConfiguration}
            Configurations.Add(Config)
            private_Active = Config
            Return Config
        End Function
    End Class

    Partial Public Class IModelDoc2
        Private private_ConfigurationManager As ConfigurationManager

        Public ReadOnly Property ConfigurationManager As ConfigurationManager
            Get
                If private_ConfigurationManager Is Nothing Then private_ConfigurationManager = New ConfigurationManager With {.Doc = Me}
                Return private_ConfigurationManager
            End Get
        End Property

        Public Function IAddConfiguration3(Name As String, Comment As String, AlternateName As String, Options As Integer) As Configuration
            Return ConfigurationManager.Add(Name)
        End Function

        Public Function GetActiveConfiguration() As Object
            Return ConfigurationManager.ActiveConfiguration
        End Function
    End Class

End Namespace
