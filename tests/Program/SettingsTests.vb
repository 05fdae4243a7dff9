' 002: the settings file (SettingsManager.ExportXmlSettings / ImportXmlSettings) through a round trip.
Public Class SettingsTests

   <Fact>
   Public Sub EsportaImporta_ValoriTornano()
      Dim s = Global.VelviDor.My.MySettings.Default
      Dim strFile = Global.VelviDor.My.SettingsManager.FileSettings
      ' Keeps the settings file's bytes, or Nothing if it does not exist, so the Finally block can
      ' restore the disk as it was: it rewrites the file or deletes the one the export created.
      Dim bytOriginale = If(File.Exists(strFile), File.ReadAllBytes(strFile), Nothing)
      ' Captured before the Try so that the shared Default instance gets its values back even when
      ' an assertion fails.
      Dim valori = {s.Utente, s.IndirizzoRemoto, s.PortaRemota, s.AvvioIconizzato, s.Licenza, s.UI_VisualTheme}
      Try
         Dim guid = System.Guid.NewGuid()
         s.Utente = "prova utente" : s.IndirizzoRemoto = "" : s.PortaRemota = 9161 : s.AvvioIconizzato = True : s.Licenza = guid : s.UI_VisualTheme = 3
         Global.VelviDor.My.SettingsManager.ExportXmlSettings(s)
         ' Every property gets a different value, so only the import can bring the exported values
         ' back.
         s.Utente = "altro" : s.IndirizzoRemoto = "127.0.0.1" : s.PortaRemota = 1 : s.AvvioIconizzato = False : s.Licenza = System.Guid.Empty : s.UI_VisualTheme = 0
         Global.VelviDor.My.SettingsManager.ImportXmlSettings(s)
         ' Compared as strings so that values of different types fit in one array.
         Assert.Equal({"prova utente", "", "9161", "True", guid.ToString(), "3"},
                      {s.Utente, s.IndirizzoRemoto, s.PortaRemota.ToString(), s.AvvioIconizzato.ToString(), s.Licenza.ToString(), s.UI_VisualTheme.ToString()})
      Finally
         s.Utente = valori(0) : s.IndirizzoRemoto = valori(1) : s.PortaRemota = valori(2) : s.AvvioIconizzato = valori(3) : s.Licenza = valori(4) : s.UI_VisualTheme = valori(5)
         If bytOriginale Is Nothing Then File.Delete(strFile) Else File.WriteAllBytes(strFile, bytOriginale)
      End Try
   End Sub
End Class
