Namespace My

    Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("False")> _
        Public Property radioButton() As Boolean
            Get
                Return Me("radioButton")
            End Get
            Set(ByVal value As Boolean)
                Me("radioButton") = value
            End Set
        End Property
    End Class

    Friend Module MySettingsProperty
        Friend ReadOnly Settings As New MySettings
    End Module

End Namespace
