Namespace My

    ''' <summary>
    ''' HideModuleName lets callers write My.DcSettings without naming this module.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module ApplicationSettings

        Friend ReadOnly Property DcSettings As Global.VelviDor.My.MySettings
            Get
                ' Each call returns MySettings.Default rather than creating a new settings object.
                Return Global.VelviDor.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
