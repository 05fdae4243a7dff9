''' <summary>
''' The values of a document read from its header.
''' </summary>
Public Class DsDocProprieta

    Public Property Id As String
    Public Property Descrizione As String
    Public Property Data As Date
    Public Property FileIntestazione As New DsDocFile("", "")
    Public Property FileCorpo As New DsDocFile("", "")
    Public Property FileScript As New DsDocFile("", "")
    Public ReadOnly Property CatalogoSorgente As New DsDocCatalogo

End Class

''' <summary>
''' A file of a document: its full name (empty when the document has none) and its folder.
''' </summary>
Public Class DsDocFile

    Public ReadOnly Property Percorso As String
    Public ReadOnly Property File As String

    Public Sub New(ByVal Percorso As String, ByVal File As String)
        Me.Percorso = Percorso
        Me.File = File
    End Sub

    ''' <summary>
    ''' The first Massimo characters of the file, one character per byte (Latin-1), so the printer
    ''' codes keep their values.
    ''' </summary>
    Public Function ReadStream(ByVal Massimo As Integer) As String
        Using sr As New StreamReader(File, Text.Encoding.GetEncoding("iso-8859-1"))
            Dim buffer(Massimo - 1) As Char
            Return New String(buffer, 0, sr.ReadBlock(buffer, 0, Massimo))
        End Using
    End Function

End Class

''' <summary>
''' The printer codes of the document's source that switch each print style on and off.
''' </summary>
Public Class DsDocCatalogo

    Friend Shared ReadOnly Codici As String() = {"Grassetto", "Compresso", "DoppiaAltezza", "Ripassa", "Dodicesimi",
                                                 "LetterQuality", "Sottolineato", "CustomA", "CustomB", "CustomC"}

    Public Property StrChrGrassettoOn As String = ""
    Public Property StrChrGrassettoOff As String = ""
    Public Property StrChrCompressoOn As String = ""
    Public Property StrChrCompressoOff As String = ""
    Public Property StrChrDoppiaAltezzaOn As String = ""
    Public Property StrChrDoppiaAltezzaOff As String = ""
    Public Property StrChrRipassaOn As String = ""
    Public Property StrChrRipassaOff As String = ""
    Public Property StrChrDodicesimiOn As String = ""
    Public Property StrChrDodicesimiOff As String = ""
    Public Property StrChrLetterQualityOn As String = ""
    Public Property StrChrLetterQualityOff As String = ""
    Public Property StrChrSottolineatoOn As String = ""
    Public Property StrChrSottolineatoOff As String = ""
    Public Property StrChrCustomAOn As String = ""
    Public Property StrChrCustomAOff As String = ""
    Public Property StrChrCustomBOn As String = ""
    Public Property StrChrCustomBOff As String = ""
    Public Property StrChrCustomCOn As String = ""
    Public Property StrChrCustomCOff As String = ""

End Class
