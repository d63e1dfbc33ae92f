Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Public Shared ReadOnly Property [Default] As MySettings = CType(Synchronized(New MySettings()), MySettings)

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("False")> _
        Public Property radioButton() As Boolean
            Get
                Return CType(Me("radioButton"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("radioButton") = value
            End Set
        End Property
    End Class

    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.WaterBalance.My.MySettings
            Get
                Return Global.WaterBalance.My.MySettings.Default
            End Get
        End Property
    End Module

End Namespace
