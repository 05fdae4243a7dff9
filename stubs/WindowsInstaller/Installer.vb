' Stand-in for the Windows Installer automation object (ProgId "WindowsInstaller.Installer") that 005
' WindowsInstallerNet creates with CreateObject; under Mono, CreateObject finds this class by its ProgId in the
' assemblies beside the caller. A package or a patch is a text file of Name=Value lines (ProductCode,
' ProductName, ProductVersion, UpgradeCode); installing one records the product where Windows lists installed
' programs, in the registry (Mono's, kept in files): HKLM Software\Microsoft\Windows\CurrentVersion\Uninstall\{ProductCode},
' one value per property, so that it stays installed for later processes.

<Flags>
Public Enum MsiUILevel
    msiUILevelNone = 1
    msiUILevelBasic = 2
    msiUILevelHideCancel = 4
    msiUILevelProgressOnly = 8
End Enum

Public Enum MsiInstallType
    msiInstallTypeDefault = 0
End Enum

<ProgId("WindowsInstaller.Installer")>
Public Class Installer

    ' Prodotti installati, una chiave per ProductCode: le proprietà del pacchetto, più InstallSource e PackageName.
    Private Const Disinstalla As String = "Software\Microsoft\Windows\CurrentVersion\Uninstall"

    ' Nessuna interfaccia viene mostrata: il livello è solo conservato.
    Public Property UILevel As MsiUILevel

    Public ReadOnly Property Products As StringList
        Get
            ' Solo le chiavi scritte da un'installazione; Mono scrive i nomi in minuscolo: il ProductCode si legge dal valore.
            Using chiave As RegistryKey = Registry.LocalMachine.OpenSubKey(Disinstalla)
                If chiave Is Nothing Then Return New StringList(New List(Of String))
                Return New StringList((From n In chiave.GetSubKeyNames() Let p = Prodotti(n) Where p.ContainsKey("ProductCode") Select p("ProductCode")).ToList())
            End Using
        End Get
    End Property

    Public ReadOnly Property ProductInfo(Product As String, Attribute As String) As String
        Get
            Dim nome As String = If(Attribute = "InstalledProductName", "ProductName", If(Attribute = "VersionString", "ProductVersion", Attribute))
            Dim valore As String = Nothing
            Return If(Prodotti(Product).TryGetValue(nome, valore), valore, "")
        End Get
    End Property

    Public Function OpenProduct(ProductCode As String) As Session
        Return New Session(Prodotti(ProductCode))
    End Function

    Public Sub InstallProduct(PackagePath As String, PropertyValues As String)
        Dim pacchetto As String = PackagePath.Replace("\"c, Path.DirectorySeparatorChar)
        Dim proprieta As Dictionary(Of String, String) = LeggiProprieta(pacchetto)
        proprieta("InstallSource") = Path.GetDirectoryName(Path.GetFullPath(pacchetto)) & "\"
        proprieta("PackageName") = Path.GetFileName(pacchetto)
        Registra(proprieta)
    End Sub

    ' La patch indica con ProductCode il prodotto a cui si applica; le sue altre proprietà (es. ProductVersion) lo aggiornano.
    Public Sub ApplyPatch(PatchPackage As String, InstallPackage As String, InstallType As MsiInstallType, CommandLine As String)
        Dim patch As Dictionary(Of String, String) = LeggiProprieta(PatchPackage.Replace("\"c, Path.DirectorySeparatorChar))
        Dim proprieta As Dictionary(Of String, String) = Prodotti(patch("ProductCode"))
        For Each voce In patch
            proprieta(voce.Key) = voce.Value
        Next
        Registra(proprieta)
    End Sub

    Private Shared Function Prodotti(ProductCode As String) As Dictionary(Of String, String)
        Using chiave As RegistryKey = Registry.LocalMachine.OpenSubKey(Disinstalla & "\" & ProductCode)
            Return chiave.GetValueNames().ToDictionary(Function(n) n, Function(n) CStr(chiave.GetValue(n)))
        End Using
    End Function

    Private Shared Sub Registra(proprieta As Dictionary(Of String, String))
        Using chiave As RegistryKey = Registry.LocalMachine.CreateSubKey(Disinstalla & "\" & proprieta("ProductCode"))
            For Each voce In proprieta
                chiave.SetValue(voce.Key, voce.Value)
            Next
        End Using
    End Sub

    Private Shared Function LeggiProprieta(percorso As String) As Dictionary(Of String, String)
        Dim ret As New Dictionary(Of String, String)
        For Each riga As String In File.ReadAllLines(percorso)
            Dim pos As Integer = riga.IndexOf("="c)
            If pos > 0 Then ret(riga.Substring(0, pos).Trim()) = riga.Substring(pos + 1).Trim()
        Next
        Return ret
    End Function

End Class

Public Class StringList
    Private ReadOnly Elementi As List(Of String)

    Friend Sub New(elementi As List(Of String))
        Me.Elementi = elementi
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return Elementi.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(Index As Integer) As String
        Get
            Return Elementi(Index)
        End Get
    End Property
End Class

Public Class Session
    Private ReadOnly Proprieta As Dictionary(Of String, String)

    Friend Sub New(proprieta As Dictionary(Of String, String))
        Me.Proprieta = proprieta
    End Sub

    Public ReadOnly Property ProductProperty(Name As String) As String
        Get
            Dim valore As String = Nothing
            Return If(Proprieta.TryGetValue(Name, valore), valore, "")
        End Get
    End Property
End Class
