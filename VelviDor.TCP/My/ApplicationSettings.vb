' Builds the working folder paths from the PercorsoLavoro setting: Documenti directly under it,
' with Corpi and Ricezione nested inside Documenti.
Namespace My
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module ApplicationSettings

        Friend ReadOnly Property DcSettings() As Global.VelviDor.My.MySettings
            Get
                Return Global.VelviDor.My.MySettings.Default
            End Get
        End Property

        Public Function DirectoryDocumenti() As String
            ' Joined with a plain backslash and no check, so a setting that already ends in a
            ' backslash yields a doubled separator.
            Return DcSettings.PercorsoLavoro & "\Documenti"
        End Function

        Public Function DirectoryCorpi() As String
            Return DirectoryDocumenti() & "\Corpi"
        End Function

        Public Function DirectoryRicezione() As String
            Return DirectoryDocumenti() & "\Ricezione"
        End Function
    End Module
End Namespace
