Namespace My

    ''' <summary>
    ''' The add-in's own part of My.Application.
    ''' </summary>
    Partial Friend Class MyApplication

        Private private_Info As ApplicationServices.AssemblyInfo

        ''' <summary>
        ''' Product name, version and copyright of this add-in. The runtime's Info describes the program
        ''' that started the process and falls back to the add-in only when that program is not managed
        ''' (SolidWorks itself); a managed host would otherwise give its own name and version here.
        ''' </summary>
        Public Shadows ReadOnly Property Info As ApplicationServices.AssemblyInfo
            Get
                If private_Info Is Nothing Then private_Info = New ApplicationServices.AssemblyInfo(GetType(MyApplication).Assembly)
                Return private_Info
            End Get
        End Property

    End Class

End Namespace
