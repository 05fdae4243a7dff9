' 007: the "|"-separated strings that carry documents, files and front sheets over TCP.
Imports FenroDor.TcpUdt

Public Class InfoStringsTests

   <Fact>
   Public Sub InfoDocumento1_RoundTrip()
      Dim letto As New DsTcpUdtInfoDocumento1()
      ' The header, the body and the script each take four fields (size, name, folder, extension),
      ' followed by three more. The empty script keeps a size of 0 and three empty fields, and
      ' "-1" reads as True for Collegato.
      Assert.True(letto.ConvertiDaStringa("312|D1.dsa|C:\srv|dsa|90|D1.txt|C:\srv|txt|0||||2|2|-1"))
      Assert.Equal(312, letto.DimensioneIntestazione)
      Assert.Equal("D1.txt", letto.NomeCorpo)
      Assert.Equal("", letto.NomeScript)
      Assert.Equal(2, letto.Pagine)
      Assert.Equal(DsTcpUdtInfoDocumento1.enmDsTcpUdtDestinazioneDocumento.dtudd_Stampa, letto.Destinazione)
      Assert.True(letto.Collegato)
      ' Joins the header's folder and name with a backslash.
      Assert.Equal("C:\srv\D1.dsa", letto.FileIntestazione())
      ' Converting back gives exactly the same text, empty fields included.
      Assert.Equal("312|D1.dsa|C:\srv|dsa|90|D1.txt|C:\srv|txt|0||||2|2|-1", letto.ConvertiInStringa())
   End Sub

   <Fact>
   Public Sub InfoDocumento1_RejectsShortOrNonNumeric()
      Dim letto As New DsTcpUdtInfoDocumento1()
      Assert.False(letto.ConvertiDaStringa(""))
      ' Too few fields are rejected, and so is a non-numeric size even when all fifteen fields are
      ' present.
      Assert.False(letto.ConvertiDaStringa("312|D1.dsa|C:\srv|dsa"))
      Assert.False(letto.ConvertiDaStringa("x|D1.dsa|C:\srv|dsa|0||||0||||2|0|0"))
   End Sub

   <Fact>
   Public Sub InfoFile1_RoundTripAndErrors()
      Dim file As New DsTcpUdtInfoFile1()
      ' Four fields: size, name, folder, extension.
      Assert.True(file.ConvertiDaStringa("2048|p1.vds|C:\in|vds"))
      Assert.Equal(2048, file.Dimensione)
      Assert.Equal("C:\in\p1.vds", file.File())
      Assert.Equal("2048|p1.vds|C:\in|vds", file.ConvertiInStringa())
      Assert.False(file.ConvertiDaStringa("2048|p1.vds"))
      Assert.False(file.ConvertiDaStringa("grande|p1.vds|C:\in|vds"))
   End Sub

   <Fact>
   Public Sub InfoFile1_FromFileInfo()
      Dim percorso = Path.Combine(Path.GetTempPath(), "vdtest_" & Guid.NewGuid().ToString("N"))
      Directory.CreateDirectory(percorso)
      Dim pagina = Path.Combine(percorso, "p1.vds")
      ' New Byte(9) makes ten bytes, because a VB array bound is its upper index; that gives the
      ' "10|" below.
      System.IO.File.WriteAllBytes(pagina, New Byte(9) {})
      Dim file As New DsTcpUdtInfoFile1()
      file.ImpostaDaOggettoFile(New FileInfo(pagina))
      ' The folder is written as the directory's path, with no trailing separator.
      Assert.Equal("10|p1.vds|" & percorso & "|vds", file.ConvertiInStringa())
      Directory.Delete(percorso, True)
   End Sub

   <Fact>
   Public Sub InfoFronte1_FieldsByNameAndBack()
      ' After eight file fields come the field count 2, then the field names, then their types,
      ' then their values. ValoreDaNomeCampo pairs "Copie" with "3" by position.
      Dim testo = "10|l.vds|C:\l|vds|0||||2|Sigla|Copie|2|1|AB|3"
      Dim fronte As New DsTcpUdtInfoFronte1()
      Assert.True(fronte.ConvertiDaStringa(testo))
      Assert.Equal(2, fronte.NumeroCampi)
      Assert.Equal(DsTcpUdtInfoFronte1.enmDsTcpUdtTipoCampo.dtutc_Numerico, fronte.TipoCampo(1))
      Assert.Equal("3", fronte.ValoreDaNomeCampo("Copie"))
      Assert.Equal(testo, fronte.ConvertiInStringa())
      ' An unknown field name throws; it does not return an empty value.
      Assert.ThrowsAny(Of Exception)(Sub() fronte.ValoreDaNomeCampo("Assente"))
   End Sub

   <Fact>
   Public Sub InfoFronte1_RejectsMissingFields()
      Dim fronte As New DsTcpUdtInfoFronte1()
      ' Rejected when there are fewer types and values than the count says, or when the count is
      ' not a number.
      Assert.False(fronte.ConvertiDaStringa("10|l.vds|C:\l|vds|0||||2|Sigla|Copie|2"))
      Assert.False(fronte.ConvertiDaStringa("10|l.vds|C:\l|vds|0||||n"))
   End Sub

End Class
