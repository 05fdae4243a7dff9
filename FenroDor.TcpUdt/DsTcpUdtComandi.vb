''' <summary>
''' Groups the command sets for both directions into one object: the constructor creates one
''' ServerToClient instance and one ClientToServer instance, and the read-only properties return
''' those same two instances every time.
''' </summary>
Public Class DsTcpUdtComandi
   Private mobjServerToClient As DsTcpUdtServerToClient
   Private mobjClientToServer As DsTcpUdtClientToServer

   Public ReadOnly Property ServerToClient() As DsTcpUdtServerToClient
      Get
         ServerToClient = mobjServerToClient
      End Get
   End Property

   Public ReadOnly Property ClientToServer() As DsTcpUdtClientToServer
      Get
         ClientToServer = mobjClientToServer
      End Get
   End Property

   Public Sub New()
      MyBase.New()
      mobjServerToClient = New DsTcpUdtServerToClient
      mobjClientToServer = New DsTcpUdtClientToServer
   End Sub
End Class
