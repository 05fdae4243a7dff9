''' <summary>
''' A preview document: its INI header (.dsa) in the documents folder, its body and script in the
''' "Corpi" folder under it, its pages in the folder named after its Id.
''' </summary>
Public Class DsDocAnteprima

    Private ReadOnly mobjIni As DsNetFileIni.DsFileIni = New DsNetFileIni.DsFileIniClass

    Public ReadOnly Property Proprieta As New DsDocProprieta
    Public ReadOnly Property Pagine As New DsDocPagine

    ''' <summary>
    ''' Reads the header. [Proprieta] Id, Descrizione and Data (a date: a header whose Data is missing
    ''' or not a date throws InvalidCastException); the body and the script are the Corpi files named
    ''' by [Proprieta] FileCorpo / FileScript, or else the Corpi files with the header's base name
    ''' (the script is the .htm/.html one); [CatalogoSorgente] StrAsc&lt;Codice&gt;On/Off hold the
    ''' printer codes as character numbers, e.g. "27,69".
    ''' </summary>
    Public Sub Carica(ByVal Directory As String, ByVal NomeFile As String)
        Dim strFile = Path.Combine(Directory, NomeFile)
        Dim strCorpi = Path.Combine(Directory, "Corpi")
        With Proprieta
            .Id = mobjIni.ReadIniString(strFile, "Proprieta", "Id")
            .Descrizione = mobjIni.ReadIniString(strFile, "Proprieta", "Descrizione")
            .Data = mobjIni.ReadIniDate(strFile, "Proprieta", "Data")
            .FileIntestazione = New DsDocFile(Directory, strFile)
            Dim strBase = Path.GetFileNameWithoutExtension(NomeFile)
            Dim arrFiles = If(IO.Directory.Exists(strCorpi), IO.Directory.GetFiles(strCorpi, strBase & ".*"), New String() {})
            Dim strScript = mobjIni.ReadIniString(strFile, "Proprieta", "FileScript")
            Dim strCorpo = mobjIni.ReadIniString(strFile, "Proprieta", "FileCorpo")
            .FileScript = New DsDocFile(strCorpi, If(strScript <> "", Path.Combine(strCorpi, Path.GetFileName(strScript)),
                                                     If(arrFiles.FirstOrDefault(Function(f) Path.GetExtension(f).ToLower().StartsWith(".htm")), "")))
            .FileCorpo = New DsDocFile(strCorpi, If(strCorpo <> "", Path.Combine(strCorpi, Path.GetFileName(strCorpo)),
                                                    If(arrFiles.FirstOrDefault(Function(f) Not Path.GetExtension(f).ToLower().StartsWith(".htm")), "")))
            For Each strCodice In DsDocCatalogo.Codici
                For Each strStato In {"On", "Off"}
                    CallByName(.CatalogoSorgente, "StrChr" & strCodice & strStato, CallType.Let,
                               String.Concat(Numeri(Valore("CatalogoSorgente", "StrAsc" & strCodice & strStato)).Select(Function(n) ChrW(n))))
                Next
            Next
        End With
    End Sub

    ''' <summary>
    ''' The header as XML: Documento/Stampa/Proprieta (the [Proprieta] values), Documento/Stampa
    ''' (the [Stampa] values) and Documento/Coda (the [Coda] values). A group with Codice and
    ''' Descrizione takes them from the keys &lt;Nome&gt; and &lt;Nome&gt;Descrizione; dates are OLE
    ''' Automation day numbers, empty when the key is missing or not a date; a missing key gives an
    ''' empty element.
    ''' </summary>
    Public ReadOnly Property Xml As String
        Get
            With Proprieta
                Dim xelProprieta = New XElement("Proprieta",
                    New XElement("Id", .Id), New XElement("Descrizione", .Descrizione), New XElement("Data", .Data.ToOADate().ToString()),
                    Elementi("Proprieta", "Funzione", "Licenza", "MacAddress", "Ip", "Intestatario", "IntestatarioDescrizione", "Sigla",
                             "DittaOrigine", "Ditta", "Suddivisione", "FormatoPagina", "UtenteDescrizione", "RighePagina",
                             "OttimizzaAreaPagina", "LetturaFacilitata", "Versione"),
                    Data("Proprieta", "DataOriginale"),
                    Coppie("Proprieta", "Lingua", "Intestazione", "Tipo", "Errore", "Bloccato"),
                    File("FileIntestazione", .FileIntestazione), File("FileCorpo", .FileCorpo), File("FileScript", .FileScript),
                    New XElement("CatalogoSorgente", From c In DsDocCatalogo.Codici From s In {"On", "Off"}
                                                     Select New XElement("StrAsc" & c & s, Valore("CatalogoSorgente", "StrAsc" & c & s))))
                Return New XElement("Documento",
                    New XElement("Stampa", xelProprieta, Elementi("Stampa", "Numero", "Stampante"),
                                 New XElement("Collegati", New XElement("Copie", Valore("Stampa", "Copie"))),
                                 Coppie("Stampa", "Dimensione", "Orientamento", "Alimentazione", "Fascicolazione", "FronteRetro")),
                    New XElement("Coda", Elementi("Coda", "Codice", "Descrizione"),
                                 Data("Coda", "DataInserimento"), Data("Coda", "DataDaGenerare"), Data("Coda", "DataInGenerazione"), Data("Coda", "DataElaborazione"))).ToString(SaveOptions.DisableFormatting)
            End With
        End Get
    End Property

    Private Function Valore(ByVal Sezione As String, ByVal Chiave As String) As String
        Return mobjIni.ReadIniString(Proprieta.FileIntestazione.File, Sezione, Chiave)
    End Function

    Private Function Elementi(ByVal Sezione As String, ByVal ParamArray Chiavi() As String) As IEnumerable(Of XElement)
        Return Chiavi.Select(Function(k) New XElement(k, Valore(Sezione, k)))
    End Function

    Private Function Coppie(ByVal Sezione As String, ByVal ParamArray Chiavi() As String) As IEnumerable(Of XElement)
        Return Chiavi.Select(Function(k) New XElement(k, New XElement("Codice", Valore(Sezione, k)),
                                                         New XElement("Descrizione", Valore(Sezione, k & "Descrizione"))))
    End Function

    Private Function Data(ByVal Sezione As String, ByVal Chiave As String) As XElement
        Dim strValore = Valore(Sezione, Chiave)
        Return New XElement(Chiave, If(IsDate(strValore), CDate(strValore).ToOADate().ToString(), ""))
    End Function

    Private Shared Function File(ByVal Nome As String, ByVal objFile As DsDocFile) As XElement
        Return New XElement(Nome, New XElement("Percorso", objFile.Percorso), New XElement("Nome", Path.GetFileName(objFile.File)))
    End Function

    Private Shared Function Numeri(ByVal Testo As String) As IEnumerable(Of Integer)
        Return Testo.Split(New Char() {","c, ";"c, " "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) CInt(s))
    End Function

End Class
