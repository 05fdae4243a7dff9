Imports VelviDor.My
Imports Microsoft.Win32
Imports WindowsInstallerNet

Namespace My
    ' The following events are available for MyApplication:
    ' Startup: Raised when the application starts, before the startup form is created.
    ' Shutdown: Raised after all application forms are closed.  This event is not raised if the application terminates abnormally.
    ' UnhandledException: Raised if the application encounters an unhandled exception.
    ' StartupNextInstance: Raised when launching a single-instance application and the application is already active.
    ' NetworkAvailabilityChanged: Raised when the network connection is connected or disconnected.
    Partial Friend Class MyApplication
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Global.Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

            '' Abilitiamo il protocollo di Sicurezza aggiuntivo che i principali
            '' siti WEB richiedono dall'Aprile del 2020
            System.Net.ServicePointManager.SecurityProtocol =
                Net.SecurityProtocolType.Tls Or
                Net.SecurityProtocolType.Tls11 Or
                Net.SecurityProtocolType.Tls12

            ' Importa la configurazione
            SettingsManager.ImportXmlSettings(ApplicationSettings.DcSettings)

            ' Creazione dell'identificatore unico della macchina
            With ApplicationSettings.DcSettings

                If String.IsNullOrEmpty(.URLAggiornamenti) OrElse .URLAggiornamenti.Contains(".vendor.example") Then _
                    .URLAggiornamenti = .DefaultURLAggiornamenti

                If .Licenza.ToString = "00000000-0000-0000-0000-000000000000" Then
                    Dim regKey As RegistryKey =
                        My.Computer.Registry.CurrentUser.OpenSubKey("Software\Contoso Labs\Document Client .NET", True)
                    If (regKey Is Nothing) Then regKey = My.Computer.Registry.CurrentUser.CreateSubKey("Software\Contoso Labs\Document Client .NET")
                    Try
                        .Licenza = New Guid(regKey.GetValue("Licenza", String.Empty).ToString)
                    Catch ex As Exception
                        .Licenza = Guid.NewGuid
                        regKey.SetValue("Licenza", .Licenza.ToString)
                    End Try
                Else
                    Dim regKey As RegistryKey =
                        My.Computer.Registry.CurrentUser.OpenSubKey("Software\Contoso Labs\Document Client .NET", True)
                    If (regKey Is Nothing) Then regKey = My.Computer.Registry.CurrentUser.CreateSubKey("Software\Contoso Labs\Document Client .NET")
                    If .Licenza.ToString <> regKey.GetValue("Licenza", String.Empty).ToString Then
                        Try
                            .Licenza = New Guid(regKey.GetValue("Licenza", String.Empty).ToString)
                        Catch ex As Exception
                            .Licenza = Guid.NewGuid
                            regKey.SetValue("Licenza", .Licenza.ToString)
                        End Try
                    End If
                End If
                If String.IsNullOrWhiteSpace(.PercorsoLavoro) Then _
                .PercorsoLavoro = GetWorkingFolder()

            End With

            ' Memorizza la configurazione prima di aprire il
            ' Pannello Principale del Document Client .NET
            SettingsManager.ExportXmlSettings(ApplicationSettings.DcSettings)

            ' Assegnamento delle licenze per le librerie grafiche semiCommercial
            pSuiteControlsGlobalSettings.License = FenroDor.Localize.LIC.SuiteControls
            pCommandBarsGlobalSettings.License = FenroDor.Localize.LIC.CommandBars
            pDockingPaneGlobalSettings.License = FenroDor.Localize.LIC.DockingPane
            pPropertyGridGlobalSettings.License = FenroDor.Localize.LIC.PropertyGrid
            pReportControlGlobalSettings.License = FenroDor.Localize.LIC.ReportControl

            ' Inizializzazione dei parametri delle librerie grafiche in base al Titolo del Prodotto
            Dim info As Global.Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = My.Application.Info
            pSuiteControlsGlobalSettings.ResourceFile = $"{info.DirectoryPath}\Resources\VelviDorXspLngIt.dll"
            pCommandBarsGlobalSettings.ResourceFile = $"{info.DirectoryPath}\Resources\VelviDorXspLngIt.dll"
            pDockingPaneGlobalSettings.ResourceFile = $"{info.DirectoryPath}\Resources\VelviDorXspLngIt.dll"
            pPropertyGridGlobalSettings.ResourceFile = $"{info.DirectoryPath}\Resources\VelviDorXspLngIt.dll"
            pReportControlGlobalSettings.ResourceFile = $"{info.DirectoryPath}\Resources\VelviDorXspLngIt.dll"
            pSuiteControlsGlobalSettings.Title = info.Title
            pCommandBarsGlobalSettings.Title = info.Title
            pDockingPaneGlobalSettings.Title = info.Title
            pPropertyGridGlobalSettings.Title = info.Title
            pReportControlGlobalSettings.Title = info.Title

            ' Creiamo la directory dei file di LOG, se non esiste
            If Not IO.Directory.Exists(ApplicationSettings.DcSettings.DirectoryLog) Then
                IO.Directory.CreateDirectory(ApplicationSettings.DcSettings.DirectoryLog)
            End If

            ' Creiamo la directory dei documenti, se non esiste
            If Not IO.Directory.Exists(ApplicationSettings.DcSettings.DirectoryDocumenti) Then _
            IO.Directory.CreateDirectory(ApplicationSettings.DcSettings.DirectoryDocumenti)

            ' Creiamo la directory di Download Documenti, se non esiste
            If Not IO.Directory.Exists(ApplicationSettings.DcSettings.DirectoryDownload) Then _
            IO.Directory.CreateDirectory(ApplicationSettings.DcSettings.DirectoryDownload)

            ' Creiamo la directory per il Downdload dei programmi di aggiornamento
            If Not IO.Directory.Exists(ApplicationSettings.DcSettings.DirectoryAggiornamento) Then _
            IO.Directory.CreateDirectory(ApplicationSettings.DcSettings.DirectoryAggiornamento)

            ' Creiamo la directory di impostazione
            If Not IO.Directory.Exists(ApplicationSettings.DcSettings.DirectorySetup) Then _
            IO.Directory.CreateDirectory(ApplicationSettings.DcSettings.DirectorySetup)

            ' Creiamo la cartella di ricezione 

            If Not IO.Directory.Exists(ApplicationSettings.DcSettings.DirectoryRicezione) Then _
            IO.Directory.CreateDirectory(ApplicationSettings.DcSettings.DirectoryRicezione)

            ' Creiamo la cartella dei corpi temporanei .MSG (File Messaggi di Outlook)
            If Not IO.Directory.Exists(ApplicationSettings.DcSettings.DirectoryCorpi) Then _
            IO.Directory.CreateDirectory(ApplicationSettings.DcSettings.DirectoryCorpi)

            ' Trattamento della sostituzione della configurazione

            ' Trattamento dell'Hot-Installation di Document Client .NET
            Dim fileDsnetServersXML As String = ApplicationSettings.DcSettings.DirectoryAggiornamento & "\dsnetservers.xml"
            If IO.File.Exists(fileDsnetServersXML) Then
                IO.File.Copy(fileDsnetServersXML, ApplicationSettings.DcSettings.DirectorySetup & "\dsnetservers.xml", True)
                IO.File.Delete(fileDsnetServersXML)
            End If
            ' Trattamento dell'Auto-Update di Document Client .NET
            Dim FileAggiornamento As String = ApplicationSettings.DcSettings.DirectoryAggiornamento & "\dcnetupdate.txt"
            Dim FilePacchettoAggiornamento As String = ApplicationSettings.DcSettings.DirectoryAggiornamento & "\Document Client .NET.msi"
            Dim FileProgrammaAggiornamento As String = ApplicationSettings.DcSettings.DirectoryAggiornamento & "\DcNetUpdate.exe"
            If IO.File.Exists(FilePacchettoAggiornamento) AndAlso _
                IO.File.Exists(FileProgrammaAggiornamento) AndAlso _
                IO.File.Exists(FileAggiornamento) Then

                ' Leggiamo la versione in uso 
                Dim VersioneInUso As String = WI.GetMWIInstalledProductVersion(
                    "Document Client .NET",
                    "{E7C19C82-8A81-4263-B5BE-9DA00355EB38}",
                    True)

                ' Leggiamo il file ini per leggere la versione
                Dim oFileIni As New DsNetFileIni.DsFileIniClass
                Dim VersioneAggiornamento As String = oFileIni.ReadIniString(FileAggiornamento, "Versione", "dcnetupdate.zip", "", 255)
                Dim VersioneSuccessiva As String = "0000.0000.0000.0000"

                ' Verifichiamo se la versione prevista è a un valore superiore
                ' no = la versione è uguale e si cancella il comando di aggiornamento
                ' si = la versione è a valore superiore e si entra nella procedura di aggiornamento

                ' Compared as versions, part by part; no version installed yet counts as older.
                Dim vAggiornamento, vInUso As Version
                If Version.TryParse(VersioneAggiornamento, vAggiornamento) AndAlso (Not Version.TryParse(VersioneInUso, vInUso) OrElse vAggiornamento > vInUso) Then

                    ' Copiamo i file di aggiornamento nella cartella di impostazione e lanciamo il programma di aggiornamento
                    IO.File.Copy(FilePacchettoAggiornamento, ApplicationSettings.DcSettings.DirectorySetup & "\Document Client .NET.msi", True)
                    IO.File.Delete(FilePacchettoAggiornamento)
                    IO.File.Copy(FileAggiornamento, ApplicationSettings.DcSettings.DirectorySetup & "\dcnetupdate.txt", True)
                    IO.File.Delete(FileAggiornamento)

                    ' Lanciamo l'eseguibile di aggiornamento
                    Process.Start(
                        FileProgrammaAggiornamento,
                        """" & ApplicationSettings.DcSettings.DirectorySetup & """ """ & VersioneInUso & """ """ & VersioneAggiornamento & """ """ & VersioneSuccessiva & """ """ & My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".exe""")
                    End
                Else

                    ' Cancelliamo il comando di aggiornamento in quanto la versione è la medesima
                    IO.File.Delete(FilePacchettoAggiornamento)
                    IO.File.Delete(FileAggiornamento)

                End If

            End If

            If Not IsStandalone() Then _
                ApplicationSettings.DcSettings.AttivaWebUpdate = False

        End Sub

        Private Function GetWorkingFolder() As String

            Dim RtnPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), My.Application.Info.ProductName)
            If Not My.Computer.FileSystem.DirectoryExists(RtnPath) Then
                My.Computer.FileSystem.CreateDirectory(RtnPath)
            End If

            Return RtnPath

        End Function

        Private Sub MyApplication_StartupNextInstance(sender As Object, e As ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            Call RestoreMainInstance()
        End Sub
    End Class
End Namespace
