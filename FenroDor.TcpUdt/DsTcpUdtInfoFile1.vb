''' <summary>
''' Describes a single file by size, name, directory and extension, and converts it to and from a
''' four-field "|"-separated line whose order is size, name, directory, extension.
''' ImpostaDaOggettoFile fills it from a FileInfo, and File rebuilds the full path.
''' </summary>
Public Class DsTcpUdtInfoFile1
   Private mstrNome As String
   Private mstrPercorso As String
   Private mlngDimensione As Long
   Private mstrEstensione As String

   Public Sub New()
      MyBase.New()
   End Sub

   ''' <summary>
   ''' Returns False when there are fewer than four fields or the size is not numeric. For example,
   ''' "2048|a.pdf|C:\in|pdf" parses, while "x|a.pdf|C:\in|pdf" fails at the first assignment.
   ''' Fields after the fourth are ignored.
   ''' </summary>
   Public Function ConvertiDaStringa(ByVal StringaInfoFile1 As String) As Boolean
      Dim arrCampi() As String
      Try
         arrCampi = Split(StringaInfoFile1, "|")
         mlngDimensione = arrCampi(0)
         mstrNome = arrCampi(1)
         mstrPercorso = arrCampi(2)
         mstrEstensione = arrCampi(3)
         ConvertiDaStringa = True
      Catch
         ConvertiDaStringa = False
      End Try
   End Function

   Public Function ConvertiInStringa() As String
      ConvertiInStringa = _
         mlngDimensione.ToString & "|" & _
         mstrNome & "|" & _
         mstrPercorso & "|" & _
         mstrEstensione
   End Function

   Public Property Dimensione() As Long
      Get
         Dimensione = mlngDimensione
      End Get
      Set(ByVal Value As Long)
         mlngDimensione = Value
      End Set
   End Property

   Public Property Estensione() As String
      Get
         Estensione = mstrEstensione
      End Get
      Set(ByVal Value As String)
         mstrEstensione = Value
      End Set
   End Property

   Public Property Percorso() As String
      Get
         Percorso = mstrPercorso
      End Get
      Set(ByVal Value As String)
         mstrPercorso = Value
      End Set
   End Property

   Public Property Nome() As String
      Get
         Nome = mstrNome
      End Get
      Set(ByVal Value As String)
         mstrNome = Value
      End Set
   End Property

   ''' <summary>
   ''' Joins directory and name with "\". A directory "C:\in" and name "a.pdf" give "C:\in\a.pdf".
   ''' </summary>
   Public Function File() As String
      File = mstrPercorso & "\" & mstrNome
   End Function

   Public Sub ImpostaDaOggettoFile(ByVal objFileInfo As IO.FileInfo)
      With objFileInfo
         mstrNome = objFileInfo.Name
         mstrPercorso = NormalizzaPercorso(.DirectoryName)
         ' Throws if the file has no extension, because Substring(1) is applied to an empty
         ' string.
         mstrEstensione = .Extension.Substring(1)
         mlngDimensione = .Length
      End With
   End Sub

End Class
