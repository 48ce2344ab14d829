Namespace My
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("http://www.w3.org/TR/2001/REC-xml-c14n-20010315")> _
        Public ReadOnly Property C_Algorithm() As String
            Get
                Return CType(Me("C_Algorithm"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("http://www.w3.org/2000/09/xmldsig#rsa-sha1")> _
        Public ReadOnly Property S_Algorithm() As String
            Get
                Return CType(Me("S_Algorithm"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("http://www.w3.org/2000/09/xmldsig#sha1")> _
        Public ReadOnly Property D_Algorithm() As String
            Get
                Return CType(Me("D_Algorithm"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("http://www.w3.org/2001/04/xmldsig-more#sha256")> _
        Public ReadOnly Property D_Algorithm_256() As String
            Get
                Return CType(Me("D_Algorithm_256"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("http://www.w3.org/2001/04/xmldsig-more#rsa-sha256")> _
        Public ReadOnly Property S_Algorithm_256() As String
            Get
                Return CType(Me("S_Algorithm_256"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.fileEnveloped.My.MySettings
            Get
                Return Global.fileEnveloped.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
