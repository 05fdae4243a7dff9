''' <summary>
''' Holds a front-page description: a layer file and a logo file, plus a variable list of fields,
''' each with a name, a type and a string value kept in three parallel arrays. The arrays are sized
''' by NumeroCampi, which must be set before any indexed property is used. ConvertiInStringa writes
''' the fixed file fields, the count, then all names, all types and all values. ConvertiDaStringa
''' reads back that exact layout. ValoreDaNomeCampo looks up a value by field name, and
''' PulisciLayer/PulisciLogo reset one file's fields.
''' </summary>
Public Class DsTcpUdtInfoFronte1
   Private mstrNomeCampo() As String
   Private menmTipoCampo() As enmDsTcpUdtTipoCampo
   Private mstrValoreCampo() As String
   Private mintNumeroCampi As Integer
   Private mstrBuffer As String
   Private mstrNomeLayer As String
   Private mstrPercorsoLayer As String
   Private mlngDimensioneLayer As Long
   Private mstrEstensioneLayer As String
   Private mstrNomeLogo As String
   Private mstrPercorsoLogo As String
   Private mlngDimensioneLogo As Long
   Private mstrEstensioneLogo As String

   Public Sub New()
      MyBase.New()
   End Sub

   Public Property Buffer() As String
      Get
         Buffer = mstrBuffer
      End Get
      Set (ByVal Value As String)
         mstrBuffer = Value
      End Set
   End Property

   Public Property NumeroCampi() As Integer
      Get
         NumeroCampi = mintNumeroCampi
      End Get
      Set(ByVal Value As Integer)
         ' ReDim without Preserve discards all existing names, types and values. For zero or a
         ' negative count the arrays keep their old size and contents, but every loop in the class
         ' uses the new count.
         mintNumeroCampi = Value
         If mintNumeroCampi > 0 Then
            ReDim mstrNomeCampo(mintNumeroCampi - 1)
            ReDim menmTipoCampo(mintNumeroCampi - 1)
            ReDim mstrValoreCampo(mintNumeroCampi - 1)
         End If
      End Set
   End Property

   ''' <summary>
   ''' Default property, so obj(i) returns the name of field i. Before NumeroCampi has been set
   ''' above zero the array is Nothing and any access throws.
   ''' </summary>
   Default Public Property NomeCampo(ByVal Index As Short) As String
      Get
         NomeCampo = mstrNomeCampo(Index)
      End Get
      Set(ByVal Value As String)
         mstrNomeCampo(Index) = Value
      End Set
   End Property

   Public Enum enmDsTcpUdtTipoCampo
      dtutc_Booleano
      dtutc_Numerico
      dtutc_Alfabetico
      dtutc_Data
   End Enum

   Public Property TipoCampo(ByVal Index As Short) As enmDsTcpUdtTipoCampo
      Get
         TipoCampo = menmTipoCampo(Index)
      End Get
      Set(ByVal Value As enmDsTcpUdtTipoCampo)
         menmTipoCampo(Index) = Value
      End Set
   End Property

   Public Property ValoreCampo(ByVal Index As Integer) As String
      Get
         ValoreCampo = mstrValoreCampo(Index)
      End Get
      Set(ByVal Value As String)
         mstrValoreCampo(Index) = Value
      End Set
   End Property

   Public Property PercorsoLayer() As String
      Get
         PercorsoLayer = mstrPercorsoLayer
      End Get
      Set(ByVal Value As String)
         mstrPercorsoLayer = Value
      End Set
   End Property

   Public Property EstensioneLayer() As String
      Get
         EstensioneLayer = mstrEstensioneLayer
      End Get
      Set(ByVal Value As String)
         mstrEstensioneLayer = Value
      End Set
   End Property

   Public Property NomeLayer() As String
      Get
         NomeLayer = mstrNomeLayer
      End Get
      Set(ByVal Value As String)
         mstrNomeLayer = Value
      End Set
   End Property

   Public Property DimensioneLayer() As Long
      Get
         DimensioneLayer = mlngDimensioneLayer
      End Get
      Set(ByVal Value As Long)
         mlngDimensioneLayer = Value
      End Set
   End Property

   Public Property PercorsoLogo() As String
      Get
         PercorsoLogo = mstrPercorsoLogo
      End Get
      Set(ByVal Value As String)
         mstrPercorsoLogo = Value
      End Set
   End Property

   Public Property EstensioneLogo() As String
      Get
         EstensioneLogo = mstrEstensioneLogo
      End Get
      Set(ByVal Value As String)
         mstrEstensioneLogo = Value
      End Set
   End Property

   Public Property NomeLogo() As String
      Get
         NomeLogo = mstrNomeLogo
      End Get
      Set(ByVal Value As String)
         mstrNomeLogo = Value
      End Set
   End Property

   Public Property DimensioneLogo() As Long
      Get
         DimensioneLogo = mlngDimensioneLogo
      End Get
      Set(ByVal Value As Long)
         mlngDimensioneLogo = Value
      End Set
   End Property

   Public Sub ImpostaLayerDaOggettoFile(ByVal objFileInfo As IO.FileInfo)
      With objFileInfo
         mstrNomeLayer = objFileInfo.Name
         mstrPercorsoLayer = NormalizzaPercorso(.DirectoryName)
         mstrEstensioneLayer = .Extension.Substring(1)
         mlngDimensioneLayer = .Length
      End With
   End Sub

   Public Sub ImpostaLogoDaOggettoFile(ByVal objFileInfo As IO.FileInfo)
      With objFileInfo
         mstrNomeLogo = objFileInfo.Name
         mstrPercorsoLogo = NormalizzaPercorso(.DirectoryName)
         mstrEstensioneLogo = .Extension.Substring(1)
         mlngDimensioneLogo = .Length
      End With
   End Sub

   ''' <summary>
   ''' Layout: indexes 0 to 7 are the layer and logo fields, 8 is the count n, then names at 9 to
   ''' 8+n, types at 9+n to 8+2n and values at 9+2n to 8+3n. With n=2, names are at 9 and 10, types
   ''' at 11 and 12, values at 13 and 14, so 15 fields are needed. A shorter line throws and returns
   ''' False.
   ''' </summary>
   Public Function ConvertiDaStringa(ByVal StringaInfoFronte1 As String) As Boolean
      Dim arrCampi() As String
      Dim intIndice As Integer

      Try
         arrCampi = Split(StringaInfoFronte1, "|")
         mlngDimensioneLayer = arrCampi(0)
         mstrNomeLayer = arrCampi(1)
         mstrPercorsoLayer = arrCampi(2)
         mstrEstensioneLayer = arrCampi(3)
         mlngDimensioneLogo = arrCampi(4)
         mstrNomeLogo = arrCampi(5)
         mstrPercorsoLogo = arrCampi(6)
         mstrEstensioneLogo = arrCampi(7)
         ' Goes through the property setter so the three arrays are resized to n before the loops
         ' fill them.
         NumeroCampi = CInt(arrCampi(8))
         For intIndice = 0 To mintNumeroCampi - 1
            mstrNomeCampo(intIndice) = arrCampi(intIndice + 9)
         Next
         For intIndice = NumeroCampi To (mintNumeroCampi * 2) - 1
            ' The type text is converted implicitly to the enum's integer value, so "2" becomes
            ' dtutc_Alfabetico. Non-numeric text throws and the method returns False.
            menmTipoCampo(intIndice - mintNumeroCampi) = arrCampi(intIndice + 9)
         Next
         For intIndice = (mintNumeroCampi * 2) To (mintNumeroCampi * 3) - 1
            mstrValoreCampo(intIndice - (mintNumeroCampi * 2)) = arrCampi(intIndice + 9)
         Next
         ConvertiDaStringa = True
      Catch
         ConvertiDaStringa = False
      End Try
   End Function

   ''' <summary>
   ''' Builds the string in the same order ConvertiDaStringa reads. With no fields the result ends
   ''' after the count, giving nine fields. Types are written as their integers 0 to 3.
   ''' </summary>
   Public Function ConvertiInStringa() As String
      Dim strInfoFronte1 As String
      Dim intIndice As Integer

      strInfoFronte1 = mlngDimensioneLayer.ToString
      strInfoFronte1 = strInfoFronte1 & "|" & mstrNomeLayer
      strInfoFronte1 = strInfoFronte1 & "|" & mstrPercorsoLayer
      strInfoFronte1 = strInfoFronte1 & "|" & mstrEstensioneLayer
      strInfoFronte1 = strInfoFronte1 & "|" & mlngDimensioneLogo.ToString
      strInfoFronte1 = strInfoFronte1 & "|" & mstrNomeLogo
      strInfoFronte1 = strInfoFronte1 & "|" & mstrPercorsoLogo
      strInfoFronte1 = strInfoFronte1 & "|" & mstrEstensioneLogo
      strInfoFronte1 = strInfoFronte1 & "|" & mintNumeroCampi.ToString
      For intIndice = 0 To mintNumeroCampi - 1
         strInfoFronte1 = strInfoFronte1 & "|" & mstrNomeCampo(intIndice)
      Next
      For intIndice = 0 To mintNumeroCampi - 1
         strInfoFronte1 = strInfoFronte1 & "|" & CInt(menmTipoCampo(intIndice)).ToString
      Next
      For intIndice = 0 To mintNumeroCampi - 1
         strInfoFronte1 = strInfoFronte1 & "|" & mstrValoreCampo(intIndice)
      Next

      ConvertiInStringa = strInfoFronte1

   End Function

   ''' <summary>
   ''' Scans the names in order and returns the value of the first match, so with duplicate names
   ''' later entries are never reached.
   ''' </summary>
   Public Function ValoreDaNomeCampo(ByVal Campo As String) As String
      Dim i As Integer

      For i = 0 To mintNumeroCampi - 1
         If mstrNomeCampo(i) = Campo Then
            ValoreDaNomeCampo = mstrValoreCampo(i)
            Exit Function
         End If
      Next

      ' No name matched. Raises VB error 5 with the application title as the source, so callers
      ' must handle the error rather than expect an empty result.
      Err.Raise(5, My.Application.Info.Title)

   End Function

   ''' <summary>
   ''' Sets the strings to Nothing and the size to 0, so a following ConvertiInStringa writes this
   ''' section as "0|||".
   ''' </summary>
   Public Sub PulisciLayer()
      mstrNomeLayer = Nothing
      mstrPercorsoLayer = Nothing
      mlngDimensioneLayer = 0
      mstrEstensioneLayer = Nothing
   End Sub

   Public Sub PulisciLogo()
      mstrNomeLogo = Nothing
      mstrPercorsoLogo = Nothing
      mlngDimensioneLogo = 0
      mstrEstensioneLogo = Nothing
   End Sub

End Class
