Namespace My.Resources
    
    '''<summary>
    '''  Classe di risorse fortemente tipizzata per la ricerca di stringhe localizzate e così via.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")> _
    Friend Class Graphic

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Restituisce l'istanza di ResourceManager nella cache utilizzata da questa classe.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("FenroDor.Localize.Graphic", GetType(Graphic).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Esegue l'override della proprietà CurrentUICulture del thread corrente per tutte le
        '''  ricerche di risorse eseguite utilizzando questa classe di risorse fortemente tipizzata.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property DsLocalizeCommonButton_dslcb_AccettoTermini() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("DsLocalizeCommonButton_dslcb_AccettoTermini", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend Shared ReadOnly Property DsLocalizeCommonButton_dslcb_Annulla() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("DsLocalizeCommonButton_dslcb_Annulla", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend Shared ReadOnly Property DsLocalizeCommonButton_dslcb_Download() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("DsLocalizeCommonButton_dslcb_Download", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend Shared ReadOnly Property DsLocalizeCommonButton_dslcb_Ok() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("DsLocalizeCommonButton_dslcb_Ok", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend Shared ReadOnly Property DsLocalizeCommonButton_dslcb_Ripristina() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("DsLocalizeCommonButton_dslcb_Ripristina", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend Shared ReadOnly Property LIC_CommandBars() As String
            Get
                Return ResourceManager.GetString("LIC_CommandBars", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LIC_DockingPane() As String
            Get
                Return ResourceManager.GetString("LIC_DockingPane", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LIC_PropertyGrid() As String
            Get
                Return ResourceManager.GetString("LIC_PropertyGrid", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LIC_ReportControl() As String
            Get
                Return ResourceManager.GetString("LIC_ReportControl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LIC_SuiteControls() As String
            Get
                Return ResourceManager.GetString("LIC_SuiteControls", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
