' 002: the Options, HDS options, web update and HDS sheet dialogs through their own code (forms shown, not modal).
Imports System.Reflection
Imports System.Windows.Forms
Imports AxXtremePropertyGrid
Imports FenroDor.Localize

''' <summary>
''' Each test opens a real dialog and drives it through its property grid, its OK button, or private
''' methods reached by reflection. It then reads back what the dialog wrote: the settings file, the
''' Windows Run key or the sheet files. Tests that change settings run inside ConImpostazioni, so
''' the next test starts from the same settings.
''' </summary>
Public Class DialogsTests

   ''' <summary>
   ''' loc gives the localized Yes/No, size and language names, so grid items are set to the same
   ''' display text a user would pick.
   ''' </summary>
   Private ReadOnly loc As New DsLocalize()
   ''' <summary>
   ''' The shared default settings: tests write to it directly to prepare a dialog, and
   ''' ConImpostazioni puts its values back afterwards.
   ''' </summary>
   Private ReadOnly s As Global.VelviDor.My.MySettings = Global.VelviDor.My.MySettings.Default

   ''' <summary>
   ''' Searches the whole control tree (the True argument) and takes the first match. A form without
   ''' a control of that name makes the (0) index throw IndexOutOfRangeException.
   ''' </summary>
   Private Shared Function Griglia(ByVal f As Form) As AxPropertyGrid
      Return CType(f.Controls.Find("AxPropertyGrid", True)(0), AxPropertyGrid)
   End Function

   ''' <summary>
   ''' PerformClick raises Click only when the button can be selected, that is visible and enabled,
   ''' so each test shows its form before calling this.
   ''' </summary>
   Private Shared Sub Ok(ByVal f As Form)
      CType(f.Controls.Find("btnOk", True)(0), Button).PerformClick()
   End Sub

   ''' <summary>
   ''' GetMethod looks for a non-public instance method by name. An unknown name gives Nothing and
   ''' fails on Invoke with NullReferenceException. Overloads of that name throw
   ''' AmbiguousMatchException. An exception inside the method reaches the test wrapped in
   ''' TargetInvocationException.
   ''' </summary>
   Private Shared Function Chiama(ByVal o As Object, ByVal Metodo As String, ParamArray args() As Object) As Object
      Return o.GetType().GetMethod(Metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(o, args)
   End Function

   ''' <summary>Runs Azione, closing the message boxes it shows; returns how many it showed.</summary>
   Private Shared Function ChiudiMessaggi(ByVal Azione As Action) As Integer
      Dim n As Integer = 0
      ' A Windows Forms timer ticks on the UI thread only while messages are pumped. A modal box
      ' runs its own message loop, so the tick fires while Azione is blocked on the box, closes
      ' it, and lets Azione go on.
      Dim t As New Timer() With {.Interval = 50}
      AddHandler t.Tick, Sub()
                            ' The list is copied first because closing a form removes it from
                            ' OpenForms, and changing that collection while enumerating it would
                            ' throw.
                            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                               If f.GetType().Name.Contains("MessageBox") Then n += 1 : f.Close()
                            Next
                         End Sub
      t.Start()
      Try
         Azione()
      Finally
         ' Disposing in Finally stops the timer even when Azione throws, so it cannot go on
         ' closing boxes after this call returns.
         t.Dispose()
      End Try
      ' n counts closes, not boxes shown. A box is closed on the first tick after it appears, so
      ' each box counts once.
      Return n
   End Function

   ''' <summary>The settings file and the shared settings, put back after each test.</summary>
   Private Sub ConImpostazioni(ByVal Azione As Action)
      ' The file's bytes are kept, or Nothing when it does not exist yet, so the Finally can
      ' either write them back or delete a file the test created.
      Dim strFile = Global.VelviDor.My.SettingsManager.FileSettings
      Dim bytOriginale = If(File.Exists(strFile), File.ReadAllBytes(strFile), Nothing)
      ' Each setting's value is kept by name. The Finally writes them back into the shared object
      ' before restoring the file, so both the in-memory settings and the file end as they were.
      Dim valori = s.PropertyValues.Cast(Of System.Configuration.SettingsPropertyValue)().ToDictionary(Function(v) v.Name, Function(v) v.PropertyValue)
      Try
         Azione()
      Finally
         For Each v In valori
            s(v.Key) = v.Value
         Next
         ' File.Delete does nothing when the file is absent, so a test that never saved causes no
         ' error here.
         If bytOriginale Is Nothing Then File.Delete(strFile) Else File.WriteAllBytes(strFile, bytOriginale)
      End Try
   End Sub

   ''' <summary>
   ''' The expected list, case by case: the temp folder exists and passes; a missing folder and an
   ''' unreachable share are refused. 30 and 95 are the accepted bounds of the width; 29 and 96 fall
   ''' outside. Only the https address passes; ftp and a bare word are refused. Six refusals and six
   ''' message boxes means each refusal shows exactly one box.
   ''' </summary>
   <Fact>
   Public Sub Opzioni_ValidazioneCartellaFinestraUrl()
      Using f As New Global.VelviDor.frmOpzioni()
         f.Show()
         Dim g = Griglia(f)
         Dim cartella = g.FindItem(106), larghezza = g.FindItem(114), url = g.FindItem(120)
         Dim accettati As New List(Of Boolean)
         Dim messaggi = ChiudiMessaggi(Sub()
                                          accettati.Add(Chiama(f, "ValidateValue", cartella, Path.GetTempPath()))
                                          accettati.Add(Chiama(f, "ValidateValue", cartella, Path.Combine(Path.GetTempPath(), "manca-" & Guid.NewGuid().ToString())))
                                          accettati.Add(Chiama(f, "ValidateValue", cartella, "\\server\condivisa"))
                                          accettati.Add(Chiama(f, "ValidateValue", larghezza, "30"))
                                          accettati.Add(Chiama(f, "ValidateValue", larghezza, "95"))
                                          accettati.Add(Chiama(f, "ValidateValue", larghezza, "96"))
                                          accettati.Add(Chiama(f, "ValidateValue", larghezza, "29"))
                                          accettati.Add(Chiama(f, "ValidateValue", url, "https://anteprima.locale"))
                                          accettati.Add(Chiama(f, "ValidateValue", url, "ftp://anteprima.locale"))
                                          accettati.Add(Chiama(f, "ValidateValue", url, "anteprima"))
                                       End Sub)
         Assert.Equal({True, False, False, True, True, False, False, True, False, False}, accettati)
         Assert.Equal(6, messaggi)
      End Using
   End Sub

   ''' <summary>
   ''' Two passes run: first with start with Windows on and height 60, then off and height 70. After
   ''' each OK the settings file is read into a fresh MySettings, so the values come from what the
   ''' dialog saved, not from the shared object. The second pass checks that the Run entry added by
   ''' the first is removed again.
   ''' </summary>
   <Fact>
   Public Sub Opzioni_OkSalvaEAggiungeToglieRun()
      ConImpostazioni(
         Sub()
            ' CreateSubKey opens the Run key, or creates it if missing, so GetValue never runs on
            ' Nothing. Only whether the value exists is checked.
            Dim run = Function() Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run").GetValue("Document Client .NET") IsNot Nothing
            s.AttivaWebUpdate = False
            For Each blnAvvio In {True, False}
               Using f As New Global.VelviDor.frmOpzioni()
                  f.Show()
                  Dim g = Griglia(f)
                  ' Item 101 holds the localized Yes or No text, not a Boolean.
                  g.FindItem(101).Value = loc.GetString(If(blnAvvio, DsLocalize.DsLocalizeCommonSiNo.dslcyn_Si, DsLocalize.DsLocalizeCommonSiNo.dslcyn_No))
                  g.FindItem(115).Value = If(blnAvvio, 60, 70)
                  g.FindItem(107).Value = "host-" & blnAvvio.ToString()
                  Ok(f)
               End Using
               Dim letto As New Global.VelviDor.My.MySettings()
               Global.VelviDor.My.SettingsManager.ImportXmlSettings(letto)
               ' Values are compared as strings, so the height and the Boolean become "60" or "70"
               ' and "True" or "False".
               Assert.Equal({blnAvvio.ToString(), If(blnAvvio, "60", "70"), "host-" & blnAvvio.ToString()},
                            {letto.EseguiConAvvioWindows.ToString(), letto.FinestraDocumentoAltezza.ToString(), letto.IndirizzoRemoto})
               Assert.Equal(blnAvvio, run())
            Next
         End Sub)
   End Sub

   ''' <summary>
   ''' The user name and sheet folder typed into the grid are read back from the saved file into a
   ''' fresh MySettings, not from the shared object.
   ''' </summary>
   <Fact>
   Public Sub OpzioniHds_OkSalvaIPercorsi()
      ConImpostazioni(
         Sub()
            Using f As New Global.VelviDor.frmOpzioniHds()
               f.Show()
               Griglia(f).FindItem(101).Value = Path.Combine(Path.GetTempPath(), "fogli")
               Griglia(f).FindItem(100).Value = "rossi"
               Ok(f)
            End Using
            Dim letto As New Global.VelviDor.My.MySettings()
            Global.VelviDor.My.SettingsManager.ImportXmlSettings(letto)
            Assert.Equal({"rossi", Path.Combine(Path.GetTempPath(), "fogli")}, {letto.RHdsUtente, letto.RHdsPercorso0})
         End Sub)
   End Sub

   ''' <summary>
   ''' A fresh work folder holds an installed server list at version 0002. Each pass rewrites
   ''' dcnetupdate.txt with a package version and a server-list version, then calls the private
   ''' check on the same form instance. For the four results to differ, the check must reread the
   ''' file on every call.
   ''' </summary>
   <Fact>
   Public Sub WebUpdate_AggiornamentoDisponibile()
      ConImpostazioni(
         Sub()
            Dim strLavoro = Path.Combine(Path.GetTempPath(), "dialogs-" & Guid.NewGuid().ToString())
            s.PercorsoLavoro = strLavoro
            Directory.CreateDirectory(s.DirectoryDownload) : Directory.CreateDirectory(s.DirectorySetup)
            File.WriteAllText(Path.Combine(s.DirectorySetup, "dsnetservers.xml"), "<?xml version=""1.0""?><DsNetServers Version=""0002""/>")
            Dim v = GetType(Global.VelviDor.frmWebUpdate).Assembly.GetName().Version
            Dim strInUso = String.Join(".", {v.Major, v.Minor, v.Build, v.Revision}.Select(Function(n) n.ToString("0000")))
            Dim risultati As New List(Of Integer)
            Try
               Using f As New Global.VelviDor.frmWebUpdate()
                  ' Four rows in order: the running version with list 0002 (same as installed),
                  ' package 0001.0000.0000.0009 with list 0002, the running version with list
                  ' 0003, and package 0000.0009.0000.0000 with list 0003.
                  For Each righe In {({strInUso, "0002"}), ({"0001.0000.0000.0009", "0002"}), ({strInUso, "0003"}), ({"0000.0009.0000.0000", "0003"})}
                     File.WriteAllLines(Path.Combine(s.DirectoryDownload, "dcnetupdate.txt"), {"[Versione]", "dcnetupdate.zip=" & righe(0), "dsnetservers.xml=" & righe(1)})
                     risultati.Add(CInt(Chiama(f, "AggiornamentoDisponibile")))
                  Next
               End Using
            Finally
               ' The work folder is deleted in Finally so it is removed even when the check
               ' throws. The Assert runs after the cleanup.
               Directory.Delete(strLavoro, True)
            End Try
            ' Nessuno, DcNet, XmlDsNetServers, XmlDsNetServers only (an older package is no update).
            Assert.Equal({0, 1, 2, 2}, risultati)
         End Sub)
   End Sub

   <Fact>
   Public Sub WebUpdate_CartellaDownloadMancante_ErroreEPulsanteDiNuovo()
      ConImpostazioni(
         Sub()
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            ' Binding to port 0 lets the system pick a free port. The listener is stopped at once
            ' and its port number is reused for HttpListener.
            l.Start() : Dim porta = CType(l.LocalEndpoint, Net.IPEndPoint).Port : l.Stop()
            Using http As New Net.HttpListener()
               http.Prefixes.Add($"http://127.0.0.1:{porta}/")
               http.Start()
               ' The background task answers every request with the body [Versione] and its exact
               ' length. When the Using disposes the HttpListener, GetContext throws and the empty
               ' Catch ends the loop.
               Threading.Tasks.Task.Run(Sub()
                                           Try
                                              Do
                                                 Dim c = http.GetContext()
                                                 Dim b = Text.Encoding.ASCII.GetBytes("[Versione]")
                                                 c.Response.ContentLength64 = b.Length
                                                 c.Response.OutputStream.Write(b, 0, b.Length)
                                                 c.Response.Close()
                                              Loop
                                           Catch
                                           End Try
                                        End Sub)
               ' The size is read from the site, then the file cannot be written: no Download folder.
               s.PercorsoLavoro = Path.Combine(Path.GetTempPath(), "dialogs-" & Guid.NewGuid().ToString())
               s.URLAggiornamenti = $"http://127.0.0.1:{porta}"
               s.AttivaWebUpdate = True
               Using f As New Global.VelviDor.frmWebUpdate()
                  f.DownloadUpdate()
                  ' After the failed write, the dialog must show an error text and re-enable
                  ' btnDownload so the download can be tried again.
                  Assert.NotEqual("", f.Controls.Find("lblError", True)(0).Text)
                  Assert.True(f.Controls.Find("btnDownload", True)(0).Enabled)
               End Using
            End Using
         End Sub)
   End Sub

   ''' <summary>
   ''' Stampanti.ini lists Laser as number 1 and Magazzino as number 7, with a Manuale tray on bin
   ''' 4. The two sheets match except for Ditta (01, 02) and Copie (1, 2).
   ''' </summary>
   <Fact>
   Public Sub StampaHds_OkScriveNeiFogli()
      ConImpostazioni(
         Sub()
            Dim strDir = Path.Combine(Path.GetTempPath(), "fogli-" & Guid.NewGuid().ToString())
            Directory.CreateDirectory(strDir)
            File.WriteAllLines(Path.Combine(strDir, "Stampanti.ini"), {"[Stampanti]", "Stampante1=Laser", "Numero1=1", "Stampante2=Magazzino", "Numero2=7", "[Magazzino]", "Vassoio1=Manuale", "Vassoio1_Bin=4"})
            Dim fogli = {Path.Combine(strDir, "a.hds"), Path.Combine(strDir, "b.hds")}
            File.WriteAllLines(fogli(0), {"[Proprieta]", "Sigla=AB", "Ditta=01", "Lingua=0", "[Stampa]", "Stampante=Laser", "Dimensione=1", "Copie=1"})
            File.WriteAllLines(fogli(1), {"[Proprieta]", "Sigla=AB", "Ditta=02", "Lingua=0", "[Stampa]", "Stampante=Laser", "Dimensione=1", "Copie=2"})
            s.RHdsPercorsoFileStampantiBradaren = strDir
            Dim ini As New DsNetFileIni.DsFileIni()
            Try
               Using f As New Global.VelviDor.frmStampaHds()
                  f.FilesHds = fogli
                  f.Show()
                  Dim g = Griglia(f)
                  g.FindItem(100).Value = 2 ' Magazzino
                  g.FindItem(101).Value = "4"
                  g.FindItem(102).Value = loc.GetString("enmDcPrintHdsDimensione_dcphd_A3")
                  g.FindItem(113).Value = loc.GetString("enmDcPrintHdsLingua_dcphl_Francese")
                  g.FindItem(109).Value = "3"
                  Ok(f)
               End Using
               ' Per sheet, the expected values are: printer Magazzino; its number 7 written with
               ' three digits as 007; feed 4; size 2 for A3; copies 3 on both, though they held 1
               ' and 2; language 2 for French; and Sigla AB, which was never edited.
               For Each foglio In fogli
                  Assert.Equal({"Magazzino", "007", "4", "2", "3", "2", "AB"},
                               {ini.ReadIniString(foglio, "Stampa", "Stampante"), ini.ReadIniString(foglio, "Stampa", "Numero"), ini.ReadIniString(foglio, "Stampa", "Alimentazione"),
                                ini.ReadIniString(foglio, "Stampa", "Dimensione"), ini.ReadIniString(foglio, "Stampa", "Copie"), ini.ReadIniString(foglio, "Proprieta", "Lingua"),
                                ini.ReadIniString(foglio, "Proprieta", "Sigla")})
               Next
               ' Ditta differed and was left at the placeholder: each sheet keeps its own.
               Assert.Equal({"01", "02"}, fogli.Select(Function(x) ini.ReadIniString(x, "Proprieta", "Ditta")))
            Finally
               Directory.Delete(strDir, True)
            End Try
         End Sub)
   End Sub

   ''' <summary>
   ''' The two sheets name different printers. Opening the dialog must show no message box. After
   ''' only the copies are set and OK is pressed, each sheet keeps its own printer and both get 3
   ''' copies.
   ''' </summary>
   <Fact>
   Public Sub StampaHds_StampantiDiverseRestanoAiFogli()
      ConImpostazioni(
         Sub()
            Dim strDir = Path.Combine(Path.GetTempPath(), "fogli-" & Guid.NewGuid().ToString())
            Directory.CreateDirectory(strDir)
            File.WriteAllLines(Path.Combine(strDir, "Stampanti.ini"), {"[Stampanti]", "Stampante1=Laser1", "Numero1=1", "Stampante2=Laser2", "Numero2=2"})
            Dim fogli = {Path.Combine(strDir, "a.hds"), Path.Combine(strDir, "b.hds")}
            File.WriteAllLines(fogli(0), {"[Stampa]", "Stampante=Laser1", "Copie=1"})
            File.WriteAllLines(fogli(1), {"[Stampa]", "Stampante=Laser2", "Copie=1"})
            s.RHdsPercorsoFileStampantiBradaren = strDir
            Dim ini As New DsNetFileIni.DsFileIni()
            Try
               Using f As New Global.VelviDor.frmStampaHds()
                  f.FilesHds = fogli
                  ' Show is not modal, but any box it raised would be modal and pump messages, so
                  ' the timer in ChiudiMessaggi would close and count it.
                  Assert.Equal(0, ChiudiMessaggi(AddressOf f.Show))
                  Griglia(f).FindItem(109).Value = "3"
                  Ok(f)
               End Using
               Assert.Equal({"Laser1", "Laser2"}, fogli.Select(Function(x) ini.ReadIniString(x, "Stampa", "Stampante")))
               Assert.Equal({"3", "3"}, fogli.Select(Function(x) ini.ReadIniString(x, "Stampa", "Copie")))
            Finally
               Directory.Delete(strDir, True)
            End Try
         End Sub)
   End Sub
End Class
