' 005: the WI helpers, through the Windows Installer stand-in (stubs/WindowsInstaller); a package there is a
' text file of Name=Value properties, installed products are kept in HKLM ...\Uninstall\{ProductCode}. Paths joined
' with "\" need MONO_IOMAP=all (set by test.sh).
Imports Microsoft.Win32
Imports WindowsInstallerNet

Public Class WITests
   Implements IDisposable

   ''' <summary>
   ''' xUnit builds a new instance for each test, so every test gets its own folder and GUIDs, and
   ''' products never collide with other tests.
   ''' </summary>
   Private ReadOnly Cartella As String = Path.Combine(Path.GetTempPath(), "WITests-" & Guid.NewGuid().ToString("N"))
   ''' <summary>
   ''' The braced form in upper case, which is the form compared against ProductCode when the
   ''' installed products are listed.
   ''' </summary>
   Private ReadOnly Codice As String = Guid.NewGuid().ToString("B").ToUpper()
   Private ReadOnly Aggiornamento As String = Guid.NewGuid().ToString("B").ToUpper()
   Private ReadOnly Nome As String = "Prodotto " & Codice

   ' Scrive un pacchetto (o una patch) in una sottocartella e ne restituisce il percorso.
   Private Function Pacchetto(sottocartella As String, versione As String, Optional nomeFile As String = "Prodotto.msi") As String
      Directory.CreateDirectory(Path.Combine(Cartella, sottocartella))
      Dim percorso As String = Path.Combine(Cartella, sottocartella, nomeFile)
      ' Every package from this helper carries the same product and upgrade codes, so a later
      ' package acts as an upgrade or patch of the first.
      File.WriteAllLines(percorso, {"ProductCode=" & Codice, "ProductName=" & Nome, "ProductVersion=" & versione, "UpgradeCode=" & Aggiornamento})
      Return percorso
   End Function

   Public Sub Dispose() Implements IDisposable.Dispose
      ' Passing False means a missing key is not an error.
      If Directory.Exists(Cartella) Then Directory.Delete(Cartella, True)
      ' Il prodotto resta installato tra un processo e l'altro: lo si toglie.
      Registry.LocalMachine.DeleteSubKeyTree("Software\Microsoft\Windows\CurrentVersion\Uninstall\" & Codice, False)
   End Sub

   <Fact>
   Public Sub Version_ExtendedPlainAndUpgradeCodeMismatch()
      Assert.True(WI.InstallaAggiornamento(Nome, Aggiornamento, Pacchetto("A", "5.2.17")))
      ' The default form pads each part to four digits. Here 5.2.17 becomes 0005.0002.0000.0017:
      ' 0000 goes in third place and 17 moves to the fourth.
      Assert.Equal("0005.0002.0000.0017", WI.GetMWIInstalledProductVersion(Nome, Aggiornamento))
      Assert.Equal("5.2.17", WI.GetMWIInstalledProductVersion(Nome, Aggiornamento, False))
      ' An upgrade code that does not match gives an empty string, not an error.
      Assert.Equal("", WI.GetMWIInstalledProductVersion(Nome, Guid.NewGuid().ToString("B")))
   End Sub

   <Fact>
   Public Sub InstallSource_IsPackageFolderWithoutTrailingBackslash()
      WI.InstallaAggiornamento(Nome, Aggiornamento, Pacchetto("A", "1.0.0"))
      ' The install source is the folder the package was first installed from.
      Assert.Equal(Path.Combine(Cartella, "A"), WI.GetMWIInstalledProductInstallSource(Nome, Aggiornamento))
   End Sub

   <Fact>
   Public Sub InstallaAggiornamento_WhenInstalled_CopiesIntoSourceAndInstallsFromThere()
      WI.InstallaAggiornamento(Nome, Aggiornamento, Pacchetto("A", "1.0.0"))
      ' Installing again while the product is installed copies package B over the package in
      ' source folder A, so the source stays A and the version becomes B's.
      Assert.True(WI.InstallaAggiornamento(Nome, Aggiornamento, Pacchetto("B", "2.0.0")))
      Assert.Contains("ProductVersion=2.0.0", File.ReadAllLines(Path.Combine(Cartella, "A", "Prodotto.msi")))
      Assert.Equal("2.0.0", WI.GetMWIInstalledProductVersion(Nome, Aggiornamento, False))
      Assert.Equal(Path.Combine(Cartella, "A"), WI.GetMWIInstalledProductInstallSource(Nome, Aggiornamento))
   End Sub

   <Fact>
   Public Sub InstallaPatch_CopiesPatchIntoSourceAndApplies()
      WI.InstallaAggiornamento(Nome, Aggiornamento, Pacchetto("A", "1.0.0"))
      ' The patch is copied into the source folder beside the package, and the installed version
      ' becomes the patch's version.
      Assert.True(WI.InstallaPatch(Nome, Aggiornamento, Pacchetto("C", "1.0.5", "Patch.msp")))
      Assert.True(File.Exists(Path.Combine(Cartella, "A", "Patch.msp")))
      Assert.Equal("1.0.5", WI.GetMWIInstalledProductVersion(Nome, Aggiornamento, False))
   End Sub

   <Fact>
   Public Sub PackagePresent_FollowsTheFileInTheSource()
      Dim percorso As String = Pacchetto("A", "1.0.0")
      WI.InstallaAggiornamento(Nome, Aggiornamento, percorso)
      Assert.True(WI.IsMWIProductPackagePresent(Nome, Aggiornamento))
      ' Presence follows the package file in the install source, so deleting that file makes the
      ' check false.
      File.Delete(percorso)
      Assert.False(WI.IsMWIProductPackagePresent(Nome, Aggiornamento))
   End Sub

   <Fact>
   Public Sub InstalledProducts_ListsTheInstalledProduct()
      WI.InstallaAggiornamento(Nome, Aggiornamento, Pacchetto("A", "3.1.4"))
      Dim info As WIProductInfo = WI.GetMWIInstalledProducts().Single(Function(p) p.ProductCode = Codice)
      Assert.Equal(Aggiornamento, info.ProductUpdateCode)
      Assert.Equal(Nome, info.InstalledProductName)
      ' Listed in the same padded form: 3.1.4 becomes 0003.0001.0000.0004.
      Assert.Equal("0003.0001.0000.0004", info.InstalledVersion)
   End Sub

   <Fact>
   Public Sub InstalledProducts_AVersionOfTwoPartsIsListedAsItIs()
      Dim altro As String = Guid.NewGuid().ToString("B").ToUpper()
      Dim percorso As String = Path.Combine(Cartella, "Altro.msi")
      Directory.CreateDirectory(Cartella)
      File.WriteAllLines(percorso, {"ProductCode=" & altro, "ProductName=Altro", "ProductVersion=2.1", "UpgradeCode=" & Aggiornamento})
      Try
         WI.InstallaAggiornamento("Altro", Aggiornamento, percorso)
         WI.InstallaAggiornamento(Nome, Aggiornamento, Pacchetto("A", "3.1.4"))
         Dim lista As List(Of WIProductInfo) = WI.GetMWIInstalledProducts()
         ' A two-part version is listed exactly as written, while the three-part one is padded.
         Assert.Equal("2.1", lista.Single(Function(p) p.ProductCode = altro).InstalledVersion)
         Assert.Equal("0003.0001.0000.0004", lista.Single(Function(p) p.ProductCode = Codice).InstalledVersion)
      Finally
         ' Dispose removes only the key for Codice, so this product's key is removed here.
         Registry.LocalMachine.DeleteSubKeyTree("Software\Microsoft\Windows\CurrentVersion\Uninstall\" & altro, False)
      End Try
   End Sub

End Class
