' Stand-in for the document server: its web side on a loopback port. The preview server's SignalR hub (documents
' made from folders, notices, refusal), the discovery and route-confirmation endpoints, the site list and the update files.
Imports System.Collections.Concurrent
Imports System.Net
Imports System.Text.Json
Imports Microsoft.AspNetCore.Builder
Imports Microsoft.AspNetCore.Hosting
Imports Microsoft.AspNetCore.Http
Imports Microsoft.AspNetCore.SignalR
Imports Microsoft.Extensions.DependencyInjection
Imports Microsoft.Extensions.FileProviders
Imports Microsoft.Extensions.Hosting
Imports Microsoft.Extensions.Logging

''' <summary>
''' Hub at /hub/dcnet (a Basic Authorization header names the user; no user or a refused one gets
''' 401); GET /api/dcnet/get-sites (this server's URL); POST /api/dcnet/discovery (the route set by
''' "rotta"); POST /api/dcnet/conferma-rotta (logged).
''' </summary>
Public Class ServerWeb
    ''' <summary>
    ''' Between pages, so that a cancel can arrive while a document is being sent.
    ''' </summary>
    Private Const mintPausaPagina As Integer = 300
    Private mintPorta As Integer
    Private mintPortaTcp As Integer
    Private mstrDocumenti As String
    Private mApp As WebApplication
    Private mHub As IHubContext(Of HubDcNet)
    Private mUtentiRifiutati As New ConcurrentDictionary(Of String, Boolean)
    Friend ReadOnly Property Client As New ConcurrentDictionary(Of String, ClientHub)
    Public ReadOnly Property NomeServer As String
    ''' <summary>
    ''' http://127.0.0.1:PORT once started.
    ''' </summary>
    Public Property Url As String
    ''' <summary>
    ''' The route discovery gives: the TCP endpoint (True) or this server's URL.
    ''' </summary>
    Public Property RottaTcp As Boolean
    ''' <summary>
    ''' A folder whose files (dcnetupdate.txt, dsnetservers.xml, dcnetupdate.zip, dcnetupd.zip) are served as they
    ''' are under /aggiornamenti, the program's URLAggiornamenti; Nothing serves none.
    ''' </summary>
    Public Property Aggiornamenti As String

    Public Sub New(ByVal Porta As Integer, ByVal Documenti As String, ByVal Nome As String, ByVal PortaTcp As Integer)
        mintPorta = Porta
        mstrDocumenti = Documenti
        NomeServer = Nome
        mintPortaTcp = PortaTcp
    End Sub

    Public Sub Avvia()
        Dim builder As WebApplicationBuilder = WebApplication.CreateBuilder()
        builder.Logging.ClearProviders()
        builder.WebHost.UseKestrel(Sub(o) o.Listen(IPAddress.Loopback, mintPorta))
        builder.Services.AddSignalR()
        builder.Services.AddSingleton(Me)
        builder.Services.AddSingleton(Of IHostLifetime)(New SenzaSegnali())
        mApp = builder.Build()
        mApp.Use(Function(ctx As HttpContext, successivo As RequestDelegate) Autorizza(ctx, successivo))
        If Aggiornamenti IsNot Nothing Then mApp.UseStaticFiles(New StaticFileOptions With {.FileProvider = New PhysicalFileProvider(Path.GetFullPath(Aggiornamenti)), .RequestPath = "/aggiornamenti"})
        mApp.MapHub(Of HubDcNet)("/hub/dcnet")
        mApp.MapGet("/api/dcnet/get-sites", CType(Function() New String() {Url}, Func(Of String())))
        mApp.MapPost("/api/dcnet/discovery", CType(AddressOf Discovery, Func(Of JsonElement, Object)))
        mApp.MapPost("/api/dcnet/conferma-rotta", CType(AddressOf ConfermaRotta, Func(Of JsonElement, IResult)))
        mApp.Start()
        mHub = mApp.Services.GetRequiredService(Of IHubContext(Of HubDcNet))()
        Url = mApp.Urls.First()
        Log("http " & Url.Substring(Url.IndexOf("//") + 2))
    End Sub

    Private Function Autorizza(ByVal ctx As HttpContext, ByVal Successivo As RequestDelegate) As Task
        If ctx.Request.Path.StartsWithSegments("/hub") Then
            Dim strUtente As String = Utente(ctx)
            If String.IsNullOrEmpty(strUtente) OrElse Rifiutato(strUtente) Then
                Log("hub: rifiutato " & strUtente)
                ctx.Response.StatusCode = StatusCodes.Status401Unauthorized
                Return Task.CompletedTask
            End If
        End If
        Return Successivo(ctx)
    End Function

    ''' <summary>
    ''' The user of "Authorization: Basic base64(user:password)"; the stand-in keeps no passwords.
    ''' </summary>
    Friend Shared Function Utente(ByVal ctx As HttpContext) As String
        Dim strAuth As String = ctx.Request.Headers.Authorization.ToString()
        If Not strAuth.StartsWith("Basic ") Then Return Nothing
        Try
            Return Text.Encoding.UTF8.GetString(Convert.FromBase64String(strAuth.Substring(6))).Split(":"c)(0)
        Catch ex As FormatException
            Return Nothing
        End Try
    End Function

    Private Function Rifiutato(ByVal strUtente As String) As Boolean
        Return mUtentiRifiutati.ContainsKey("*") OrElse mUtentiRifiutati.ContainsKey(strUtente)
    End Function

    Private Function Discovery(ByVal Richiesta As JsonElement) As Object
        Log("discovery: " & Richiesta.GetRawText())
        If RottaTcp Then Return New With {.Strategia = "TCP", .AnteprimaIP = "127.0.0.1", .AnteprimaPorta = mintPortaTcp}
        Return New With {.Strategia = "ANTEPRIMA", .PreviewServerUrl = Url}
    End Function

    Private Function ConfermaRotta(ByVal Conferma As JsonElement) As IResult
        Log("rotta confermata: " & Conferma.GetRawText())
        Return Results.Ok()
    End Function

    ''' <summary>
    ''' invia FOLDER | messaggio TEXT: also sent to the TCP clients. selezionato TEXT | rifiuta USER |
    ''' rotta tcp|anteprima: hub or discovery only (returns True: the TCP part is not told). A bare
    ''' "rifiuta" refuses every user, on both sides.
    ''' </summary>
    Public Function Comando(ByVal strComando As String, ByVal strArgomento As String) As Boolean
        With New FenroDor.TcpUdt.DsTcpUdtComandi().ServerToClient.Informa
            Select Case strComando
                Case "invia"
                    Dim strCartella As String = Path.Combine(mstrDocumenti, strArgomento)
                    For Each c As ClientHub In Registrati()
                        Task.Run(Function() InviaDocumento(c, strCartella))
                    Next
                Case "messaggio"
                    Notifica(.MessaggioIstantaneo, strArgomento)
                Case "selezionato"
                    Notifica(.DocumentoSelezionato, strArgomento)
                    Return True
                Case "rifiuta"
                    mUtentiRifiutati(If(strArgomento = String.Empty, "*", strArgomento)) = True
                    Log("rifiutato: " & If(strArgomento = String.Empty, "*", strArgomento))
                    For Each c As ClientHub In Client.Values.Where(Function(x) Rifiutato(x.Utente))
                        c.Contesto.Abort()
                    Next
                    Return strArgomento <> String.Empty
                Case "rotta"
                    RottaTcp = (strArgomento.ToLowerInvariant() = "tcp")
                    Log("rotta " & If(RottaTcp, "tcp", "anteprima"))
                    Return True
            End Select
        End With
        Return False
    End Function

    Private Function Registrati() As List(Of ClientHub)
        Dim lst As List(Of ClientHub) = Client.Values.Where(Function(c) c.Registrato).ToList()
        If lst.Count = 0 Then Log("hub: nessun client registrato")
        Return lst
    End Function

    Private Sub Notifica(ByVal strCommand As String, ByVal strData As String)
        Dim strJson As String = JsonSerializer.Serialize(New With {.Command = strCommand, .Data = strData})
        For Each c As ClientHub In Registrati()
            mHub.Clients.Client(c.Id).SendAsync("NotificaMessaggio", strJson)
        Next
    End Sub

    ''' <summary>
    ''' The folder as the TCP part reads it: one header *.dsa ([Proprieta] Id, Descrizione) and the
    ''' pages *.vds / *.dpg in name order. Each file's bytes travel in its message.
    ''' </summary>
    Private Async Function InviaDocumento(ByVal c As ClientHub, ByVal strCartella As String) As Task
        Try
            Dim files As FileInfo() = New DirectoryInfo(strCartella).GetFiles().OrderBy(Function(f) f.Name, StringComparer.Ordinal).ToArray()
            Dim fIntestazione As FileInfo = files.Single(Function(f) f.Extension.ToLowerInvariant() = ".dsa")
            Dim pagine As FileInfo() = files.Where(Function(f) f.Extension.ToLowerInvariant() = ".vds" OrElse f.Extension.ToLowerInvariant() = ".dpg").ToArray()
            Dim strId As String = ValoreProprieta(fIntestazione, "Id")
            Dim proxy As IClientProxy = mHub.Clients.Client(c.Id)
            c.Annullato = False
            Await proxy.SendAsync("InizioRicezioneDocumento", New With {.DocId = strId, .NomeIntestazione = fIntestazione.Name}, File.ReadAllBytes(fIntestazione.FullName))
            For Each fPagina As FileInfo In pagine
                Await Task.Delay(mintPausaPagina)
                If c.Annullato Then
                    Log("hub: annullato")
                    Exit For
                End If
                Await proxy.SendAsync("PaginaRicevuta", New With {.DocId = strId, .NomeFile = fPagina.Name}, File.ReadAllBytes(fPagina.FullName))
            Next
            Await proxy.SendAsync("FineRicezioneDocumento", New With {.DocId = strId, .DocumentoVuoto = pagine.Length = 0, .DocDescrizione = ValoreProprieta(fIntestazione, "Descrizione")})
            Log("hub: documento inviato: " & fIntestazione.Name)
        Catch ex As Exception
            Log("hub: errore: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Leaves Ctrl+C and SIGTERM to end the process, as they do without the web side.
    ''' </summary>
    Private Class SenzaSegnali
        Implements IHostLifetime

        Public Function WaitForStartAsync(ByVal cancellationToken As Threading.CancellationToken) As Task Implements IHostLifetime.WaitForStartAsync
            Return Task.CompletedTask
        End Function

        Public Function StopAsync(ByVal cancellationToken As Threading.CancellationToken) As Task Implements IHostLifetime.StopAsync
            Return Task.CompletedTask
        End Function
    End Class

    Private Shared Function ValoreProprieta(ByVal fIntestazione As FileInfo, ByVal strChiave As String) As String
        Dim blnProprieta As Boolean = False
        For Each strRiga As String In File.ReadAllLines(fIntestazione.FullName)
            strRiga = strRiga.Trim()
            If strRiga.StartsWith("[") Then
                blnProprieta = String.Equals(strRiga, "[Proprieta]", StringComparison.OrdinalIgnoreCase)
            ElseIf blnProprieta AndAlso strRiga.StartsWith(strChiave & "=", StringComparison.OrdinalIgnoreCase) Then
                Return strRiga.Substring(strChiave.Length + 1)
            End If
        Next
        Return String.Empty
    End Function
End Class
