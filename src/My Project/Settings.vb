Imports System.Configuration

Namespace My
    ''' <summary>
    ''' Typed access to the application's settings, backed by the exe's config file.
    ''' </summary>
    Friend NotInheritable Class MySettings
        Inherits ApplicationSettingsBase

        ' Base address of the download server: loader.php and the folder Download.
        <ApplicationScopedSetting(), DefaultSettingValue("https://files.example/loader/")>
        Public ReadOnly Property Server As String
            Get
                ' Reads the value from the config file, and falls back to the DefaultSettingValue
                ' above when the file has no entry; the tests rewrite this value to point at a
                ' local server.
                Return CStr(Me("Server"))
            End Get
        End Property
    End Class

    <HideModuleName()>
    Friend Module MySettingsProperty
        ''' <summary>
        ''' A single shared instance, reachable as My.Settings because HideModuleName hides the
        ''' module's name.
        ''' </summary>
        Friend ReadOnly Property Settings As New MySettings
    End Module
End Namespace
