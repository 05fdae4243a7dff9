Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  The resources of the print library, read from Resources.resx.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("VelviDor.MetaDrawPrint.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property GenerazionePdf() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("GenerazionePdf"), System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
