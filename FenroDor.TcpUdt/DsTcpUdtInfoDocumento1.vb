''' <summary>
''' Describes a document made of three files: header (Intestazione), body (Corpo) and script. It
''' also records a page count, a destination and a linked flag. ConvertiInStringa packs these into a
''' "|"-separated line, and ConvertiDaStringa unpacks the same line, so the field order in both
''' methods must stay identical. The ImpostaXDaOggettoFile methods fill one file's name, directory,
''' extension and size from a FileInfo. FileIntestazione, FileCorpo and FileScript join directory
''' and name back into a full path.
''' </summary>
Public Class DsTcpUdtInfoDocumento1
   Private mstrIdDocumento As String
   Private mstrDirectoryDocumento As String
   Private mstrNomeIntestazione As String
   Private mstrPercorsoIntestazione As String
   Private mlngDimensioneIntestazione As Long
   Private mstrEstensioneIntestazione As String
   Private mstrNomeCorpo As String
   Private mstrPercorsoCorpo As String
   Private mlngDimensioneCorpo As Long
   Private mstrEstensioneCorpo As String
   Private mstrNomeScript As String
   Private mstrPercorsoScript As String
   Private mlngDimensioneScript As Long
   Private mstrEstensioneScript As String
   ''' <summary>
   ''' Buffer, IdDocumento and DirectoryDocumento are not part of the serialized line, so they never
   ''' travel through ConvertiInStringa/ConvertiDaStringa.
   ''' </summary>
   Private mstrBuffer As String
   ''' <summary>
   ''' Defaults to dtudd_Anteprima (value 0) until set or parsed.
   ''' </summary>
   Private menmDestinazioneDocumento As enmDsTcpUdtDestinazioneDocumento
   Private mintPagine As Integer
   Private mblnCollegato As Boolean

   Public Sub New()
      MyBase.New()
   End Sub

   Public Property IdDocumento() As String
      Get
         IdDocumento = mstrIdDocumento
      End Get
      Set(ByVal Value As String)
         mstrIdDocumento = Value
      End Set
   End Property

   Public Property DirectoryDocumento() As String
      Get
         DirectoryDocumento = mstrDirectoryDocumento
      End Get
      Set(ByVal Value As String)
         mstrDirectoryDocumento = Value
      End Set
   End Property

   Public Property Buffer() As String
      Get
         Buffer = mstrBuffer
      End Get
      Set(ByVal Value As String)
         mstrBuffer = Value
      End Set
   End Property

   Public Property DimensioneIntestazione() As Long
      Get
         DimensioneIntestazione = mlngDimensioneIntestazione
      End Get
      Set(ByVal Value As Long)
         mlngDimensioneIntestazione = Value
      End Set
   End Property

   Public Property DimensioneCorpo() As Long
      Get
         DimensioneCorpo = mlngDimensioneCorpo
      End Get
      Set(ByVal Value As Long)
         mlngDimensioneCorpo = Value
      End Set
   End Property

   Public Property DimensioneScript() As Long
      Get
         DimensioneScript = mlngDimensioneScript
      End Get
      Set(ByVal Value As Long)
         mlngDimensioneScript = Value
      End Set
   End Property

   Public Property EstensioneIntestazione() As String
      Get
         EstensioneIntestazione = mstrEstensioneIntestazione
      End Get
      Set(ByVal Value As String)
         mstrEstensioneIntestazione = Value
      End Set
   End Property

   Public Property EstensioneCorpo() As String
      Get
         EstensioneCorpo = mstrEstensioneCorpo
      End Get
      Set(ByVal Value As String)
         mstrEstensioneCorpo = Value
      End Set
   End Property

   Public Property EstensioneScript() As String
      Get
         EstensioneScript = mstrEstensioneScript
      End Get
      Set(ByVal Value As String)
         mstrEstensioneScript = Value
      End Set
   End Property

   Public Property PercorsoIntestazione() As String
      Get
         PercorsoIntestazione = mstrPercorsoIntestazione
      End Get
      Set(ByVal Value As String)
         mstrPercorsoIntestazione = Value
      End Set
   End Property

   Public Property NomeIntestazione() As String
      Get
         NomeIntestazione = mstrNomeIntestazione
      End Get
      Set(ByVal Value As String)
         mstrNomeIntestazione = Value
      End Set
   End Property

   Public Property PercorsoCorpo() As String
      Get
         PercorsoCorpo = mstrPercorsoCorpo
      End Get
      Set(ByVal Value As String)
         mstrPercorsoCorpo = Value
      End Set
   End Property

   Public Property NomeCorpo() As String
      Get
         NomeCorpo = mstrNomeCorpo
      End Get
      Set(ByVal Value As String)
         mstrNomeCorpo = Value
      End Set
   End Property

   Public Property PercorsoScript() As String
      Get
         PercorsoScript = mstrPercorsoScript
      End Get
      Set(ByVal Value As String)
         mstrPercorsoScript = Value
      End Set
   End Property

   Public Property NomeScript() As String
      Get
         NomeScript = mstrNomeScript
      End Get
      Set(ByVal Value As String)
         mstrNomeScript = Value
      End Set
   End Property

   Public Property Pagine() As Integer
      Get
         Pagine = mintPagine
      End Get
      Set(ByVal Value As Integer)
         mintPagine = Value
      End Set
   End Property

   Public Property Collegato() As Boolean
      Get
         Collegato = mblnCollegato
      End Get
      Set(ByVal Value As Boolean)
         mblnCollegato = Value
      End Set
   End Property

   ''' <summary>
   ''' Serialized by numeric value, so the members map to 0 to 3 in declaration order. Reordering or
   ''' inserting members changes how lines already written are read back.
   ''' </summary>
   Public Enum enmDsTcpUdtDestinazioneDocumento
      dtudd_Anteprima
      dtudd_Fax
      dtudd_Stampa
      dtudd_Email
   End Enum

   Public Property Destinazione() As enmDsTcpUdtDestinazioneDocumento
      Get
         Destinazione = menmDestinazioneDocumento
      End Get
      Set(ByVal Value As enmDsTcpUdtDestinazioneDocumento)
         menmDestinazioneDocumento = Value
      End Set
   End Property

   ''' <summary>
   ''' Returns False if any step throws, such as fewer than 15 fields or a non-numeric size. Fields
   ''' assigned before the failure keep their new values, so the object can be left partly updated.
   ''' Extra fields after index 14 are ignored. A "|" inside a name or path shifts every later
   ''' field.
   ''' </summary>
   Public Function ConvertiDaStringa(ByVal StringaInfoDocumento1 As String) As Boolean
      Dim arrCampi() As String
      
      Try
         arrCampi = Split(StringaInfoDocumento1, "|")
         ' Relies on implicit String-to-Long conversion. For example, "1024" becomes 1024, while
         ' "" or "abc" throws and sends control to the Catch.
         mlngDimensioneIntestazione = arrCampi(0)
         mstrNomeIntestazione = arrCampi(1)
         mstrPercorsoIntestazione = arrCampi(2)
         mstrEstensioneIntestazione = arrCampi(3)
         mlngDimensioneCorpo = arrCampi(4)
         mstrNomeCorpo = arrCampi(5)
         mstrPercorsoCorpo = arrCampi(6)
         mstrEstensioneCorpo = arrCampi(7)
         mlngDimensioneScript = arrCampi(8)
         mstrNomeScript = arrCampi(9)
         mstrPercorsoScript = arrCampi(10)
         mstrEstensioneScript = arrCampi(11)
         mintPagine = arrCampi(12)
         menmDestinazioneDocumento = arrCampi(13)
         ' ConvertiInStringa writes CInt(True) as "-1" and False as "0". The implicit conversion
         ' reads any non-zero numeric text back as True.
         mblnCollegato = arrCampi(14)
         ' The directory is not in the line, so it is cleared here; any value from a previous
         ' document is dropped.
         mstrDirectoryDocumento = String.Empty
         ConvertiDaStringa = True
      Catch
         ConvertiDaStringa = False
      End Try
   End Function

   ''' <summary>
   ''' Writes 15 fields in the order ConvertiDaStringa expects. Strings that are Nothing concatenate
   ''' as empty, so a fresh object gives "0||||0||||0||||0|0|0".
   ''' </summary>
   Public Function ConvertiInStringa() As String
      ConvertiInStringa = _
         mlngDimensioneIntestazione.ToString & "|" & _
         mstrNomeIntestazione & "|" & _
         mstrPercorsoIntestazione & "|" & _
         mstrEstensioneIntestazione & "|" & _
         mlngDimensioneCorpo.ToString & "|" & _
         mstrNomeCorpo & "|" & _
         mstrPercorsoCorpo & "|" & _
         mstrEstensioneCorpo & "|" & _
         mlngDimensioneScript.ToString & "|" & _
         mstrNomeScript & "|" & _
         mstrPercorsoScript & "|" & _
         mstrEstensioneScript & "|" & _
         mintPagine.ToString & "|" & _
         CInt(menmDestinazioneDocumento).ToString & "|" & _
         CInt(mblnCollegato).ToString
   End Function

   ''' <summary>
   ''' Joins with a single "\". The directory comes from NormalizzaPercorso when set through
   ''' ImpostaIntestazioneDaOggettoFile, but it is taken as-is when set through the property or
   ''' parsed.
   ''' </summary>
   Public Function FileIntestazione() As String
      FileIntestazione = mstrPercorsoIntestazione & "\" & mstrNomeIntestazione
   End Function

   Public Function FileCorpo() As String
      FileCorpo = mstrPercorsoCorpo & "\" & mstrNomeCorpo
   End Function

   Public Function FileScript() As String
      FileScript = mstrPercorsoScript & "\" & mstrNomeScript
   End Function

   Public Sub ImpostaIntestazioneDaOggettoFile(ByVal objFileInfo As IO.FileInfo)
      With objFileInfo
         mstrNomeIntestazione = .Name
         mstrPercorsoIntestazione = NormalizzaPercorso(.DirectoryName)
         ' Substring(1) drops the leading dot, so ".rtf" becomes "rtf". A file with no extension
         ' has an empty Extension, and Substring(1) then throws ArgumentOutOfRangeException.
         ' Reading Length on a file that does not exist throws FileNotFoundException.
         mstrEstensioneIntestazione = .Extension.Substring(1)
         mlngDimensioneIntestazione = .Length
      End With
   End Sub

   Public Sub ImpostaCorpoDaOggettoFile(ByVal objFileInfo As IO.FileInfo)
      With objFileInfo
         mstrNomeCorpo = .Name
         mstrPercorsoCorpo = NormalizzaPercorso(.DirectoryName)
         mstrEstensioneCorpo = .Extension.Substring(1)
         mlngDimensioneCorpo = .Length
      End With
   End Sub

   Public Sub ImpostaScriptDaOggettoFile(ByVal objFileInfo As IO.FileInfo)
      With objFileInfo
         mstrNomeScript = objFileInfo.Name
         mstrPercorsoScript = NormalizzaPercorso(.DirectoryName)
         mstrEstensioneScript = .Extension.Substring(1)
         mlngDimensioneScript = .Length
      End With
   End Sub
End Class
