Imports System.Configuration

''' <summary>
''' Facts about the running program for reports: its version and the edition named by the
''' appSettings key "Edition" in its .config file.
''' </summary>
Public Module CylaTiaEnvironment

    Public ReadOnly Property VersionDisplay() As String
        Get
            Return Application.ProductVersion
        End Get
    End Property

    ''' <summary>
    ''' Empty where the setting is missing.
    ''' </summary>
    Public ReadOnly Property Edition() As String
        Get
            Return If(ConfigurationManager.AppSettings("Edition"), String.Empty)
        End Get
    End Property

End Module
