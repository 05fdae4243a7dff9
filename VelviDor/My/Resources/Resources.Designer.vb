Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  Classe di risorse fortemente tipizzata per la ricerca di stringhe localizzate e così via.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Restituisce l'istanza di ResourceManager nella cache utilizzata da questa classe.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("VelviDor.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  L'impostazione della proprietà CurrentUICulture del thread corrente viene eseguita
        '''  dall'override della proprietà CurrentUICulture eseguita da questa classe di risorse,
        '''  fortemente tipizzata, mediante la ricerca di risorse.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property Autunno_VelviDor_Sfondo_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Autunno_VelviDor_Sfondo_256", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Compleannoi_VelviDor_Sfondo_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Compleannoi_VelviDor_Sfondo_256", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property VelviDor() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("VelviDor", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property VelviDor_Gray() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("VelviDor_Gray", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Estate_VelviDor_Sfondo_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Estate_VelviDor_Sfondo_256", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Festa_Della_Donna_VelviDor_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Festa_Della_Donna_VelviDor_256", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Halloween_VelviDor_Sfondo_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Halloween_VelviDor_Sfondo_256", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Inverno_VelviDor_Sfondo_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Inverno_VelviDor_Sfondo_256", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Linea_2px_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Linea_2px_256", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Natale_VelviDor_Sfondo_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Natale_VelviDor_Sfondo_256", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Nuovo_Anno_VelviDor_Sfondo_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Nuovo_Anno_VelviDor_Sfondo_256", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Primavera_VelviDor_Sfondo_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Primavera_VelviDor_Sfondo_256", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property S_Valentino_di_VelviDor_Sfondo_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("S_Valentino_di_VelviDor_Sfondo_256", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
