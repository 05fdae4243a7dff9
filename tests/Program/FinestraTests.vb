' 002: the main window's own jobs through its command bars and event handlers: server list, preview window, look, tray, close question.
Imports System.Drawing
Imports System.Windows.Forms
Imports XtremeCommandBars

Public Class FinestraTests
   Inherits FinestraProva

   ''' <summary>The server list file in the work folder's Setup, then the toolbar and list built as at start.</summary>
   Public Sub New()
      Dim strSetup As String = Global.VelviDor.My.MySettings.Default.DirectorySetup
      Directory.CreateDirectory(strSetup)
      File.WriteAllText(Path.Combine(strSetup, "dsnetservers.xml"), "<DsNetServers Version=""0001""><Prova Ip=""127.0.0.1"" Port=""9100"" /></DsNetServers>")
      Chiama("InizializzaToolBar")
      Chiama("InizializzaReportDocumenti")
   End Sub

   Private Function Barre() As AxXtremeCommandBars.AxCommandBars
      Return CType(Membro("xcbMain"), AxXtremeCommandBars.AxCommandBars)
   End Function

   ''' <summary>The first control of the bars with the command id named in the program's enmToolsID.</summary>
   Private Function Controllo(ByVal Nome As String, Optional ByVal Tipo As XTPControlType = XTPControlType.xtpControlButton) As CommandBarControl
      Dim enmToolsID As Type = GetType(Global.VelviDor.DocumentClient).Assembly.GetType("VelviDor.modCommandBar+enmToolsID")
      Return Barre().FindControl(Tipo, CInt([Enum].Parse(enmToolsID, Nome)), False, True)
   End Function

   <Fact>
   Public Sub ListaServer_Scelto_ConnessioneAIndirizzoEPorta()
      Dim cmb = CType(Controllo("tid_VelviDor_Combo_DcNetServers", XTPControlType.xtpControlComboBox), CommandBarComboBox)
      Assert.Equal(1, cmb.ListCount)
      cmb.ListIndex = 0
      cmb.Execute()
      Assert.Equal("127.0.0.1", Global.VelviDor.My.MySettings.Default.IndirizzoRemoto)
      Assert.Equal(9100, Global.VelviDor.My.MySettings.Default.PortaRemota)
      ' The first connection attempt comes 3 s later (the timer's own interval is 5 s).
      Assert.Equal(3000, CType(Membro("tmrConnection"), Timer).Interval)
   End Sub

   <Fact>
   Public Sub ListaServer_IndirizzoDigitato_TestoDaiTasti()
      Dim cmb = CType(Controllo("tid_VelviDor_Combo_DcNetServers", XTPControlType.xtpControlComboBox), CommandBarComboBox)
      cmb.Text = ""
      ' The keys as the combo box hands them on: digits, the dot and a digit of the numeric pad.
      For Each k In {Keys.D1, Keys.D2, Keys.D7, Keys.OemPeriod, Keys.NumPad0}
         GetType(AxXtremeCommandBars.AxCommandBars).GetMethod("TastoPremuto", mcstFlags).Invoke(Barre(), {cmb, New KeyEventArgs(k)})
      Next
      Assert.Equal("127.0", cmb.Text)
   End Sub

   <Fact>
   Public Sub Visualizza_DueVolte_UnaFinestraColDocumento()
      Intestazione("a", "ID1", "2026-12-10 10:30:00")
      Directory.CreateDirectory(Path.Combine(Documenti(), "ID1"))
      Using bmp As New Bitmap(62, 88), ms As New MemoryStream
         bmp.Save(ms, Imaging.ImageFormat.Png)
         File.WriteAllBytes(Path.Combine(Documenti(), "ID1", "000001.vds"), ms.ToArray())
      End Using
      Chiama("CaricaListaDocumenti")
      ' The row chosen in the list: the program loads its document.
      Dim lista = Report().Controls.OfType(Of ListView)().Single()
      Assert.NotEqual(IntPtr.Zero, lista.Handle)
      lista.FocusedItem = lista.Items(0)
      lista.Items(0).Selected = True
      Application.DoEvents()
      Dim finestre As New List(Of Global.VelviDor.Anteprima.frmDocumento)
      Try
         Controllo("tid_Strumenti_FenroDor_Documento_Visualizza").Execute()
         Controllo("tid_Strumenti_FenroDor_Documento_Visualizza").Execute()
         finestre = Application.OpenForms.OfType(Of Global.VelviDor.Anteprima.frmDocumento)().ToList()
         Assert.Equal("ID1", Assert.Single(finestre).Documento.Proprieta.Id)
      Finally
         finestre.ForEach(Sub(f) f.Close())
      End Try
   End Sub

   <Fact>
   Public Sub IconeGrandiETema_ImpostazioneEBarre()
      With Global.VelviDor.My.MySettings.Default
         .UI_IconSize = 16
         .UI_VisualTheme = XTPVisualTheme.xtpThemeOfficeXP
         Controllo("tid_ToolBar_Icone_Grandi").Execute()
         Assert.Equal(32, .UI_IconSize)
         Assert.True(Controllo("tid_ToolBar_Icone_Grandi").Checked)
         Controllo("tid_ToolBar_Theme_Office2003").Execute()
         Assert.Equal(XTPVisualTheme.xtpThemeOffice2003, CType(.UI_VisualTheme, XTPVisualTheme))
      End With
      Assert.Equal(XTPVisualTheme.xtpThemeOffice2003, Barre().VisualTheme)
      Assert.True(Controllo("tid_ToolBar_Theme_Office2003").Checked)
   End Sub

   <Fact>
   Public Sub Tray_NascondeEDoppioClicMostra()
      Global.VelviDor.My.MySettings.Default.AvvioIconizzato = False
      ' Shown without its Load (log, connection, timers), which the tray does not use.
      GetType(Form).GetEvent("Load").RemoveEventHandler(mForm, [Delegate].CreateDelegate(GetType(EventHandler), mForm, "DocumentClient_Load"))
      mForm.Show()
      Try
         Controllo("tid_Strumenti_VelviDor_MinimizzaInTray").Execute()
         Assert.False(mForm.Visible)
         GetType(NotifyIcon).GetMethod("OnMouseDoubleClick", mcstFlags).Invoke(Membro("ntfIcon"), {New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
         Assert.True(mForm.Visible)
      Finally
         mForm.Hide()
      End Try
   End Sub

   <Fact>
   Public Sub Chiusura_AnnullaTieneLaFinestra_OkLaLascia()
      Dim annulla As New FormClosingEventArgs(CloseReason.UserClosing, False)
      Dim ok As New FormClosingEventArgs(CloseReason.UserClosing, False)
      Rispondi(DialogResult.Cancel)
      GetType(Form).GetMethod("OnFormClosing", mcstFlags).Invoke(mForm, {annulla})
      Rispondi(DialogResult.OK)
      GetType(Form).GetMethod("OnFormClosing", mcstFlags).Invoke(mForm, {ok})
      Assert.Equal(2, mMessaggi.Count)
      Assert.True(annulla.Cancel)
      Assert.False(ok.Cancel)
   End Sub
End Class
