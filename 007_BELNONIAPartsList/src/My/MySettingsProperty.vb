Namespace My

    ''' <summary>
    ''' The My.Settings property that the settings designer (MySettings.Designer.vb) saves through
    ''' and that its generator normally writes beside the class.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.BELNONIA.PartsList.My.MySettings
            Get
                Return Global.BELNONIA.PartsList.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
