Imports System.Reflection
Imports System.Net
Imports System.IO
Imports VelviDor.My.ApplicationSettings
Imports System.Xml
Imports System.IO.Compression

''' <summary>
''' Form that checks for and installs program updates from DcSettings.URLAggiornamenti. A plain
''' check fetches dcnetupdate.txt and offers a popup. A full download walks the Attivita states: the
''' config file, then dsnetservers.xml and/or dcnetupdate.zip as AggiornamentoDisponibile flags
''' them, then dcnetupd.zip, then extraction into DirectoryAggiornamento. Transfers are chained
''' BeginRead callbacks on worker threads that share the stream, file and buffer fields, so only one
''' transfer may run at a time. UI changes from those threads go through Invoke.
''' </summary>
Public Class frmWebUpdate
    ''' <summary>
    ''' Steps of the update sequence. AsynDownload picks its next download from the current value,
    ''' and DownloadCompleted picks its final message from it.
    ''' </summary>
    Private Enum enmAttivita
        Idle = 0
        CfgDownloading = 1
        XmlDsNetServersDownloading = 2
        VelviDorDownloading = 3
        VelviDorDecompressing = 4
        DcNetUpdateDownloading = 5
        DcNetUpdateDecompressing = 6
        Completed = 7
    End Enum
    ''' <summary>
    ''' Bit flags returned by AggiornamentoDisponibile. DcNet (1) and XmlDsNetServers (2) can be
    ''' combined with Or (value 3), and callers test each bit with And.
    ''' </summary>
    Private Enum enmAggiornamento
        Nessuno = 0
        DcNet = 1
        XmlDsNetServers = 2
    End Enum
    ''' <summary>
    ''' Delegates used with Invoke so worker-thread callbacks can update labels, the progress bar
    ''' and the buttons on the UI thread.
    ''' </summary>
    Private Delegate Sub LabelInvoker(ByVal Text As String)
    Private Delegate Sub BarInvoker(ByVal KbCount As Integer)
    Private Delegate Sub DownloadFinishedInvoker(ByVal Aborted As Boolean)
    Private Delegate Sub CheckUpdateFinishedInvoker(ByVal NewVersionAvaible As Boolean)
    Private Delegate Sub ExtractProgressInvoker(ByVal current As Integer, ByVal total As Integer)

    ''' <summary>
    ''' Current step. It is reset to Idle only by DownloadCompleted.
    ''' </summary>
    Private Attivita As enmAttivita = enmAttivita.Idle
    Private mobjWebClient As WebClient
    Private mobjStream As Stream
    Private mobjFile As FileStream
    ''' <summary>
    ''' 8192-byte read buffer shared by every BeginRead in both the check chain and the download
    ''' chain. A second transfer started while one runs would overwrite it and the stream fields.
    ''' </summary>
    Private mbytDataBuffer(8191) As Byte
    Private mintReadBytes As Integer
    ''' <summary>
    ''' Expected size of the current file in KB, rounded up by one. It is used as the progress bar
    ''' maximum.
    ''' </summary>
    Private mintContentLength As Integer
#Region "Download"
    ''' <summary>
    ''' Starts the full update sequence with the config file. It is entered from the download button
    ''' and from the popup's left button.
    ''' </summary>
    Public Sub DownloadUpdate()
        ' An enabled download button doubles as the "not busy" flag. Disabling it here keeps a
        ' second click from starting another chain while this one runs.
        If btnDownload.Enabled = True Then
            btnDownload.Enabled = False
            btnAnnulla.Enabled = True
            Attivita = enmAttivita.CfgDownloading
            lblInfo.Text = pDsLocalize.GetDescription(Attivita)
            lblError.Text = String.Empty

            ' A HEAD-like probe. A size of 0 or -1 (error or no Content-Length) means nothing can
            ' be fetched.
            Dim lngSize As Long = GetDownloadFileSize(DcSettings.URLAggiornamenti & "/dcnetupdate.txt")
            If lngSize > 0 Then
                ' Converts bytes to KB for the bar. For example, 5000 bytes gives 5000/1024 =
                ' 4.88, CInt rounds that to 5, and adding 1 gives a maximum of 6.
                mintContentLength = CInt(lngSize / 1024) + 1
                DisplayBar(0)
                Try
                    ' The TickCount query value makes each request URL different. The local copy
                    ' is always saved as dcnetupdate.txt in DirectoryDownload.
                    Download(DcSettings.URLAggiornamenti & "/dcnetupdate.txt?dc=" & Environment.TickCount.ToString, DcSettings.DirectoryDownload & "\dcnetupdate.txt")
                Catch ex As Exception
                    ' As when the transfer itself fails: the error shown, the buttons back.
                    lblError.Text = ex.Message
                    DownloadCompleted(False)
                End Try
            Else
                ' With no config file available, the check path's completion is used, which
                ' restores the buttons and shows the "no update" text.
                Attivita = enmAttivita.Completed
                CheckUpdateCompleted(False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the server's ContentLength for the URL, or -1 on any request error after showing the
    ''' message. The response is only opened and closed; no body is read.
    ''' </summary>
    Private Function GetDownloadFileSize(ByVal FileUrl As String) As Long
        Try
            Dim req As HttpWebRequest = HttpWebRequest.Create(FileUrl)
            Dim resp As HttpWebResponse = req.GetResponse()
            resp.Close()
            ' ContentLength is still readable after Close. It is -1 when the server sends no
            ' length header.
            GetDownloadFileSize = resp.ContentLength
        Catch ex As Exception
            ' Also called from the download callback, on a worker thread.
            If lblError.InvokeRequired Then Me.Invoke(New LabelInvoker(AddressOf LabelErrorUpdate), ex.Message) Else lblError.Text = ex.Message
            GetDownloadFileSize = -1
        End Try
    End Function
    ''' <summary>
    ''' Background check that only compares versions and, if NotificaAggiornamenti is set, offers
    ''' the download through a popup. It downloads nothing else.
    ''' </summary>
    Public Sub CheckUpdate()
        If DcSettings.AttivaWebUpdate Then
            lblInfo.Text = pDsLocalize.GetDescription(enmAttivita.CfgDownloading)
            Dim lngSize As Long = GetDownloadFileSize(DcSettings.URLAggiornamenti & "/dcnetupdate.txt")
            If lngSize > 0 Then
                mintContentLength = CInt(lngSize / 1024) + 1
                DisplayBar(0)
                Try
                    ' Calls the private overload, which starts the asynchronous read and returns
                    ' at once. Completion arrives in CheckUpdateCompleted through AsynCheckUpdate.
                    CheckUpdate(DcSettings.URLAggiornamenti & "/dcnetupdate.txt", DcSettings.DirectoryDownload & "\dcnetupdate.txt")
                Catch ex As Exception
                    lblError.Text = ex.Message
                    CheckUpdateCompleted(False)
                End Try
            Else
                ' With no config file, Completed makes DownloadCompleted show the text for that
                ' state before resetting to Idle.
                Attivita = enmAttivita.Completed
                DownloadCompleted(False)
            End If
        Else
            ' With web update disabled, DownloadCompleted disables the download button and shows
            ' the disabled message.
            DownloadCompleted(False)
        End If
    End Sub
    ''' <summary>
    ''' Opens the URL and the target file, then issues the first 8 KB read. Each later read is
    ''' issued from AsynCheckUpdate.
    ''' </summary>
    Private Sub CheckUpdate(ByVal sUrl As String, ByVal sFilePath As String)
        mintReadBytes = 0
        mobjWebClient = New WebClient()
        mobjStream = mobjWebClient.OpenRead(sUrl)
        mobjFile = New FileStream(sFilePath, FileMode.Create)
        ' The callback runs on a worker thread. The fields set above must stay untouched until the
        ' chain ends.
        mobjStream.BeginRead(mbytDataBuffer, 0, 8192, AddressOf AsynCheckUpdate, Nothing)
    End Sub
    ''' <summary>
    ''' Copies each chunk to the file and re-arms the read. A zero-length read means end of stream:
    ''' the file is closed before AggiornamentoDisponibile parses it.
    ''' </summary>
    Private Sub AsynCheckUpdate(ByVal ar As IAsyncResult)
        Try
            Dim bytRead As Integer = mobjStream.EndRead(ar)
            If bytRead < 1 Then
                mobjStream.Close()
                mobjFile.Close()
                mobjWebClient.Dispose()
                ' The flags value converts to Boolean, so either flag (1, 2 or 3) counts as a new
                ' version and 0 counts as none.
                Dim NewVersionAvaible As Boolean = (AggiornamentoDisponibile())
                Me.Invoke(New CheckUpdateFinishedInvoker(AddressOf CheckUpdateCompleted), NewVersionAvaible)
            Else
                mobjFile.Write(mbytDataBuffer, 0, bytRead)
                mobjStream.BeginRead(mbytDataBuffer, 0, 8192, AddressOf AsynCheckUpdate, Nothing)
            End If
        Catch ex As Exception
            mobjStream.Close()
            mobjFile.Close()
            mobjWebClient.Dispose()
            ' Any read or write error ends the check quietly as "no update", with no error text.
            Me.Invoke(New CheckUpdateFinishedInvoker(AddressOf CheckUpdateCompleted), False)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the UI thread. It re-enables downloading and, when notifications are on and an
    ''' update exists, shows a Yes/No popup whose buttons are handled in the Notifica Aggiornamenti
    ''' region.
    ''' </summary>
    Private Sub CheckUpdateCompleted(ByVal NewVersionAvaible As Boolean)
        With pDsLocalize
            btnDownload.Enabled = True
            btnAnnulla.Enabled = False
            If DcSettings.NotificaAggiornamenti AndAlso NewVersionAvaible Then
                lblInfo.Text = .GetString("str_AggiornamentoDisponibile")
                mapAggiornamentoDisponibile = FenroDor.AlertPopup.AlertPopup.NewDcPopup
                mapAggiornamentoDisponibile.ShowDcPopup(.GetString("str_ScaricareAggiornamento"), .GetUI("Si"), .GetUI("No"))
            Else
                lblInfo.Text = .GetString("str_NessunAggiornamento")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same start as the check overload, but it routes chunks to AsynDownload, which also drives
    ''' the progress bar and the next step.
    ''' </summary>
    Private Sub Download(ByVal sUrl As String, ByVal sFilePath As String)
        mintReadBytes = 0
        mobjWebClient = New WebClient()
        mobjStream = mobjWebClient.OpenRead(sUrl)
        mobjFile = New FileStream(sFilePath, FileMode.Create)
        mobjStream.BeginRead(mbytDataBuffer, 0, 8192, AddressOf AsynDownload, Nothing)
    End Sub
    ''' <summary>
    ''' One callback per chunk. At end of stream it selects the next download from Attivita, so the
    ''' states chain as config → server list → main package → dcnetupd.zip → extraction, with steps
    ''' skipped when not flagged.
    ''' </summary>
    Private Sub AsynDownload(ByVal ar As IAsyncResult)
        Try
            Dim bytRead As Integer = mobjStream.EndRead(ar)
            ' Cancel clears btnAnnulla.Enabled, so the next completed read closes everything even
            ' if data remains.
            If Not btnAnnulla.Enabled OrElse bytRead < 1 Then
                mobjStream.Close()
                mobjFile.Close()
                mobjWebClient.Dispose()
                ' Still enabled here means a normal end of stream. Disabled means the user
                ' cancelled, and the Else reports Aborted = True.
                If btnAnnulla.Enabled Then
                    Select Case Attivita
                        Case enmAttivita.CfgDownloading
                            ' The downloaded config is also copied to DirectoryAggiornamento,
                            ' while the version comparison below still reads the DirectoryDownload
                            ' copy.
                            File.Copy(DcSettings.DirectoryDownload & "\dcnetupdate.txt", DcSettings.DirectoryAggiornamento & "\dcnetupdate.txt", True)
                            Dim Aggiornamento As enmAggiornamento = AggiornamentoDisponibile()
                            ' The server list takes priority. The main package, if flagged, is
                            ' fetched only after the server list finishes, through the next case.
                            If (Aggiornamento And enmAggiornamento.XmlDsNetServers) = enmAggiornamento.XmlDsNetServers Then
                                Attivita = enmAttivita.XmlDsNetServersDownloading
                                Download(DcSettings.URLAggiornamenti & "/dsnetservers.xml?dc=" & Environment.TickCount.ToString, DcSettings.DirectoryDownload & "\dsnetservers.xml")
                            ElseIf (Aggiornamento And enmAggiornamento.DcNet) = enmAggiornamento.DcNet Then
                                Dim DownloadSize As Long = GetDownloadFileSize(DcSettings.URLAggiornamenti & "/dcnetupdate.zip")
                                ' If the size probe fails, the value is -1, and CInt(-1/1024)+1
                                ' gives a bar maximum of 1.
                                mintContentLength = CInt(DownloadSize / 1024) + 1
                                Invoke(New BarInvoker(AddressOf DisplayBar), 0)
                                Attivita = enmAttivita.VelviDorDownloading
                                Download(DcSettings.URLAggiornamenti & "/dcnetupdate.zip?dc=" & Environment.TickCount.ToString, DcSettings.DirectoryDownload & "\dcnetupdate.zip")
                            Else
                                ' Attivita is still CfgDownloading here, so DownloadCompleted
                                ' shows the "no update" text.
                                Me.Invoke(New DownloadFinishedInvoker(AddressOf DownloadCompleted), False)
                            End If
                        Case enmAttivita.XmlDsNetServersDownloading
                            File.Copy(DcSettings.DirectoryDownload & "\dsnetservers.xml", DcSettings.DirectoryAggiornamento & "\dsnetservers.xml", True)
                            File.Delete(DcSettings.DirectoryDownload & "\dsnetservers.xml")
                            ' Re-reads the flags to decide whether the main package still has to
                            ' be fetched after the server list.
                            If (AggiornamentoDisponibile() And enmAggiornamento.DcNet) = enmAggiornamento.DcNet Then
                                Dim DownloadSize As Long = GetDownloadFileSize(DcSettings.URLAggiornamenti & "/dcnetupdate.zip")
                                mintContentLength = CInt(DownloadSize / 1024) + 1
                                Invoke(New BarInvoker(AddressOf DisplayBar), 0)
                                Attivita = enmAttivita.VelviDorDownloading
                                Download(DcSettings.URLAggiornamenti & "/dcnetupdate.zip?dc=" & Environment.TickCount.ToString, DcSettings.DirectoryDownload & "\dcnetupdate.zip")
                            Else
                                Attivita = enmAttivita.Completed
                                Me.Invoke(New DownloadFinishedInvoker(AddressOf DownloadCompleted), False)
                            End If
                        ' After the main package, the secondary dcnetupd.zip is always attempted
                        ' next.
                        Case enmAttivita.VelviDorDownloading
                            Attivita = enmAttivita.DcNetUpdateDownloading
                            ' Removing any old copy first means that if opening the new download
                            ' fails, ExtractZips finds no stale dcnetupd.zip to extract.
                            File.Delete(DcSettings.DirectoryDownload & "\dcnetupd.zip")
                            Download(DcSettings.URLAggiornamenti & "/dcnetupd.zip?dc=" & Environment.TickCount.ToString, DcSettings.DirectoryDownload & "\dcnetupd.zip")
                        ' Both archives are downloaded, so extraction runs on this worker thread,
                        ' and ExtractZips reports through Invoke.
                        Case enmAttivita.DcNetUpdateDownloading
                            Attivita = enmAttivita.VelviDorDecompressing
                            ExtractZips()
                    End Select
                Else
                    Me.Invoke(New DownloadFinishedInvoker(AddressOf DownloadCompleted), True)
                End If
            Else
                mintReadBytes += bytRead
                ' Progress is sent in KB. For example, three full 8192-byte chunks give 24576 /
                ' 1024 = 24.
                Dim p() As Object = {CInt(mintReadBytes / 1024)}
                Me.Invoke(New BarInvoker(AddressOf DisplayBar), p)
                mobjFile.Write(mbytDataBuffer, 0, bytRead)
                mobjStream.BeginRead(mbytDataBuffer, 0, 8192, AddressOf AsynDownload, Nothing)
            End If
        Catch ex As Exception
            mobjStream.Close()
            mobjFile.Close()
            mobjWebClient.Dispose()
            ' Errors are reported only outside the optional dcnetupd.zip step. A failure in that
            ' step still extracts the main package.
            If Attivita = enmAttivita.DcNetUpdateDownloading Then
                ' dcnetupd.zip is optional (ExtractZips looks for it): without it the main package is extracted all the same.
                Attivita = enmAttivita.VelviDorDecompressing
                ExtractZips()
            Else
                Me.Invoke(New LabelInvoker(AddressOf LabelErrorUpdate), ex.Message)
                Me.Invoke(New DownloadFinishedInvoker(AddressOf DownloadCompleted), False)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets the bar and the status text for a value in KB. Values above the maximum are clamped to
    ''' it.
    ''' </summary>
    Private Sub DisplayBar(ByVal Value As Integer)
        prgBar.Maximum = mintContentLength
        If prgBar.Maximum > Value Then
            prgBar.Value = Value
        Else
            prgBar.Value = mintContentLength
        End If
        ' Arguments for the progress text: the package URL, KB done, KB total and percent. For
        ' example, Value 3 with a maximum of 6 gives CInt(0.5 * 100) = 50.
        Dim p() As String = {DcSettings.URLAggiornamenti & "/dcnetupdate.zip", Value.ToString, mintContentLength.ToString, CInt((Value / mintContentLength) * 100).ToString}
        lblInfo.Text = pDsLocalize.GetString(enmAttivita.VelviDorDownloading, p)
    End Sub
    Private Sub LabelInfoUpdate(ByVal Text As String)
        lblInfo.Text = Text
    End Sub
    Private Sub LabelErrorUpdate(ByVal Text As String)
        lblError.Text = Text
    End Sub
    Private Sub btnDownload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        DownloadUpdate()
    End Sub
    ''' <summary>
    ''' Cancelling only clears this button's enabled state. The running AsynDownload notices it on
    ''' its next chunk.
    ''' </summary>
    Private Sub btnAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        btnAnnulla.Enabled = False
    End Sub
    ''' <summary>
    ''' Final UI reset for every download outcome. Message precedence is disabled, then aborted,
    ''' then Completed, then still at CfgDownloading (no update), and anything else counts as
    ''' failed.
    ''' </summary>
    Private Sub DownloadCompleted(ByVal Aborted As Boolean)
        btnAnnulla.Enabled = False
        btnDownload.Enabled = DcSettings.AttivaWebUpdate
        If Not DcSettings.AttivaWebUpdate Then
            lblInfo.Text = pDsLocalize.GetString("Aggiornamenti disabilitati")
        ElseIf Aborted Then
            lblInfo.Text = pDsLocalize.GetString("str_DownloadAnnullato")
        ElseIf Attivita = enmAttivita.Completed Then
            lblInfo.Text = pDsLocalize.GetString(Attivita)
        ElseIf Attivita = enmAttivita.CfgDownloading Then
            lblInfo.Text = pDsLocalize.GetString("str_NessunAggiornamento")
        Else
            lblInfo.Text = pDsLocalize.GetString("str_DownloadFallito")
        End If
        ' Returning to Idle happens after the message, because the message depends on the state
        ' value.
        Attivita = enmAttivita.Idle
    End Sub
#End Region
#Region "Extract"
    ''' <summary>
    ''' Safe to call from either thread: it re-invokes itself on the UI thread when needed. A
    ''' current value above total is clamped so Value never exceeds Maximum.
    ''' </summary>
    Private Sub ExtractProgress(ByVal current As Integer, ByVal total As Integer)
        If prgBar.InvokeRequired Then
            Me.Invoke(New ExtractProgressInvoker(AddressOf ExtractProgress), current, total)
        Else
            If current > total Then
                current = total
            End If
            prgBar.Maximum = total
            prgBar.Value = current
            prgBar.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Extracts dcnetupdate.zip, then dcnetupd.zip if it exists, into DirectoryAggiornamento.
    ''' Completed is set only when both succeed; any exception leaves Attivita at a decompressing
    ''' state, so DownloadCompleted shows the failure text.
    ''' </summary>
    Private Sub ExtractZips()
        Try
            'dcnetupdate.zip
            Dim BasePath As String = Path.Combine(DcSettings.DirectoryDownload, "dcnetupdate.zip")
            Dim Files() As String = {"dcnetupdate.zip"}
            Me.Invoke(New LabelInvoker(AddressOf LabelInfoUpdate), pDsLocalize.GetString(Attivita, Files))
            ExtractZipNative(BasePath, DcSettings.DirectoryAggiornamento)

            'dcnetupd.zip
            BasePath = Path.Combine(DcSettings.DirectoryDownload, "dcnetupd.zip")
            If File.Exists(BasePath) Then
                Attivita = enmAttivita.DcNetUpdateDecompressing
                Dim currentFiles() As String = {"dcnetupd.zip"}
                Me.Invoke(New LabelInvoker(AddressOf LabelInfoUpdate), pDsLocalize.GetString(Attivita, currentFiles))
                ExtractZipNative(BasePath, DcSettings.DirectoryAggiornamento)
            End If
            Attivita = enmAttivita.Completed
        Catch ex As Exception
            ' In caso di errore, scrive nella statusbar
            Me.Invoke(New LabelInvoker(AddressOf LabelErrorUpdate), ex.Message)
        Finally
            ' Runs after success and after errors alike, so the buttons are always restored.
            Me.Invoke(New DownloadFinishedInvoker(AddressOf DownloadCompleted), False)
        End Try
    End Sub

    ''' <summary>
    ''' Writes every file entry straight into extractDir using only its file name, so folder
    ''' structure inside the archive is flattened. Progress is reported in uncompressed bytes.
    ''' </summary>
    Private Sub ExtractZipNative(ByVal zipPath As String, ByVal extractDir As String)
        Using archive As ZipArchive = ZipFile.OpenRead(zipPath)
            Dim totalBytes As Long = 0
            Dim bytesExtracted As Long = 0
            ' Entries with an empty Name are directory entries. They are left out of the total
            ' here and skipped in the loop below, so the two stay consistent.
            totalBytes = (From e In archive.Entries
                          Where Not String.IsNullOrEmpty(e.Name)
                          Select e.Length).Sum()
            ExtractProgress(0, Math.Min(totalBytes, Integer.MaxValue))
            ' Files with the same name in different archive folders end up at the same output
            ' path, and the later entry replaces the earlier one.
            For Each entry As ZipArchiveEntry In archive.Entries
                If Not String.IsNullOrEmpty(entry.Name) Then
                    Dim outputPath As String = Path.Combine(extractDir, entry.Name)
                    If File.Exists(outputPath) Then
                        File.Delete(outputPath)
                    End If
                    Console.WriteLine($"Extracting {entry.Name}")
                    Using entryStream As Stream = entry.Open()
                        Using fileStream As New FileStream(outputPath, FileMode.Create, FileAccess.Write, FileShare.None)
                            Dim buffer(8191) As Byte
                            Dim bytesRead As Integer
                            Do
                                bytesRead = entryStream.Read(buffer, 0, buffer.Length)
                                If bytesRead <= 0 Then Exit Do
                                fileStream.Write(buffer, 0, bytesRead)
                                bytesExtracted += bytesRead
                                ' The bar takes Integer values, so both counts are capped at
                                ' Integer.MaxValue.
                                ExtractProgress(Math.Min(bytesExtracted, Integer.MaxValue), Math.Min(totalBytes, Integer.MaxValue))
                            Loop
                        End Using
                    End Using
                End If
            Next
            ' Forces a full bar even when the archive holds only empty files, where the total
            ' would be 0.
            ExtractProgress(1, 1)
        End Using
    End Sub
#End Region
    ''' <summary>
    ''' Compares the versions listed in the downloaded dcnetupdate.txt (section Versione, keys
    ''' dcnetupdate.zip and dsnetservers.xml) with the running assembly and the installed server
    ''' list. It returns the combined flags, or Nessuno when neither is newer.
    ''' </summary>
    Private Function AggiornamentoDisponibile() As enmAggiornamento
        Dim objFileIni As New DsNetFileIni.DsFileIni()
        Dim DcNetVersioneCorrente As String = objFileIni.ReadIniString(DcSettings.DirectoryDownload & "\dcnetupdate.txt", "Versione", "dcnetupdate.zip", "", 255)
        Dim DcNetAppVersion = Assembly.GetExecutingAssembly().GetName().Version
        Dim DcNetVersion = DcNetAppVersion.Major.ToString("0000") & "." & DcNetAppVersion.Minor.ToString("0000") & "." & DcNetAppVersion.Build.ToString("0000") & "." & DcNetAppVersion.Revision.ToString("0000")
        DcNetAppVersion = Nothing
        ' This is a string comparison, so the version in the file must use the same padded format
        ' to compare correctly.
        If DcNetVersioneCorrente > DcNetVersion Then
            AggiornamentoDisponibile = enmAggiornamento.DcNet
        End If
        Dim DsNetServersVersioneCorrente As String = objFileIni.ReadIniString(DcSettings.DirectoryDownload & "\dcnetupdate.txt", "Versione", "dsnetservers.xml", "", 255)
        Dim DsNetServersVersion As String = VersioneDsNetServers()
        If DsNetServersVersioneCorrente > DsNetServersVersion Then
            ' Or keeps the DcNet bit if it was set above.
            AggiornamentoDisponibile = AggiornamentoDisponibile Or enmAggiornamento.XmlDsNetServers
        End If
    End Function
    ''' <summary>
    ''' Applies localized captions to both buttons and clears both labels.
    ''' </summary>
    Public Sub Localize()
        With pDsLocalize
            lblInfo.Text = ""
            .SetButton(btnDownload, FenroDor.Localize.DsLocalize.DsLocalizeCommonButton.dslcb_Download)
            .SetButton(btnAnnulla, FenroDor.Localize.DsLocalize.DsLocalizeCommonButton.dslcb_Annulla)
            lblError.Text = String.Empty
        End With
    End Sub

#Region "Notifica Aggiornamenti"
    ''' <summary>
    ''' Created anew by CheckUpdateCompleted for each notification. WithEvents wires the two button
    ''' handlers below to whichever instance is current.
    ''' </summary>
    Private WithEvents mapAggiornamentoDisponibile As FenroDor.AlertPopup.AlertPopup
    Private Sub mapAggiornamentoDisponibile_ButtonLeftClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mapAggiornamentoDisponibile.ButtonLeftClick
        mapAggiornamentoDisponibile.Hide()
        DownloadUpdate()
    End Sub
    Private Sub mapAggiornamentoDisponibile_ButtonRightClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mapAggiornamentoDisponibile.ButtonRightClick
        mapAggiornamentoDisponibile.Hide()
    End Sub
#End Region

    ''' <summary>
    ''' Returns the Version attribute of the last top-level node of dsnetservers.xml in
    ''' DirectorySetup. A missing file, a missing attribute or any load error yields String.Empty.
    ''' </summary>
    Private Function VersioneDsNetServers() As String
        'prerequisiti: file DsNetServers.xml
        Try
            Dim Path As String = DcSettings.DirectorySetup & "\dsnetservers.xml"
            If IO.File.Exists(Path) Then
                Dim objXml As New Xml.XmlDocument
                Dim objXmlNode As Xml.XmlNode
                objXml.Load(Path)
                ' The last child of the document is taken as the root element, because any
                ' declaration or comments come before it.
                objXmlNode = objXml.ChildNodes(objXml.ChildNodes.Count - 1)
                VersioneDsNetServers = objXmlNode.Attributes("Version").Value
            Else
                VersioneDsNetServers = String.Empty
            End If
        Catch
            VersioneDsNetServers = String.Empty
        End Try
    End Function
End Class
