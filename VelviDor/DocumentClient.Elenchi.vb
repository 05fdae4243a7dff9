' Drives the form's two report lists, one of documents and one of remote HDS files, along with the
' connection timer, the tray icon and the status-bar animation. Mouse-up, key, selection and
' double-click events on each list lead into a selection-changed routine that fills or clears the
' property, body and script panes and turns command-bar buttons on or off. A document is
' identified by the Tag of its record's first item. Its data is read from mDocumenti, and when it
' is not there it is loaded through CaricaDocumentoHds. Deleting documents removes their files on
' disk, the cache entry, the mHdsRecords entry and the list record, then repopulates the list. The
' connection timer uses the SignalR path when a preview server URL is set, and otherwise starts a
' TCP connection on a background task.
Option Strict On
Option Explicit On

Imports System.IO
Imports XtremeReportControl


Partial Public Class DocumentClient
    Inherits Form

#Region "'Variabili"

#Region "'    Private"

#End Region

#Region "'    Friend"

#End Region

#End Region

#Region "'xrpFileHDSRemoti"

    ''' <summary>
    ''' The delete and print buttons on command bar 3 are enabled only while the list has a valid
    ''' focused row. Otherwise the three panes are cleared so they stop showing data for a row that
    ''' is no longer selected.
    ''' </summary>
    Private Sub SelectionChangedFileHds()
        If xrcIsValidFocusedRow(xrpFileHdsRemoti) Then
            VisualizzaDatiFileHds()

            With xcbMain(3)
                .FindControl(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolsID.tid_Elenco_Elimina).Enabled = True
                .FindControl(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolsID.tid_Strumenti_FenroDor_Documento_StampaHds).Enabled = True
            End With
        Else
            frmProprieta.PulisciLayout()
            frmCorpo.PulisciCorpo()
            frmScript.PulisciScript()

            With xcbMain(3)
                .FindControl(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolsID.tid_Elenco_Elimina).Enabled = False
                .FindControl(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolsID.tid_Strumenti_FenroDor_Documento_StampaHds).Enabled = False
            End With
        End If
    End Sub

    Private Sub xrpFileHdsRemoti_MouseUpEvent(ByVal sender As System.Object, ByVal e As AxXtremeReportControl._DReportControlEvents_MouseUpEvent) Handles xrpFileHdsRemoti.MouseUpEvent
        ' A left click on blank report area, with no item under the cursor, drops the
        ' multi-selection and reselects only the focused row, so the focused row does not end up
        ' unselected.
        With xrpFileHdsRemoti.HitTest(e.x, e.y)
            If .ht = XTPReportHitTestInfoCode.xtpHitTestReportArea AndAlso e.button = MouseButtons.Left Then
                Dim rItem = .Item
                If rItem Is Nothing Then
                    xrpFileHdsRemoti.SelectedRows.DeleteAll()
                    If xrcIsValidFocusedRow(xrpFileHdsRemoti) Then xrpFileHdsRemoti.FocusedRow.Selected = True
                End If
            End If
        End With

        ' Runs whether or not the hit test matched, so buttons and panes are refreshed after every
        ' mouse-up.
        SelectionChangedFileHds()
    End Sub

    Private Sub xrpFileHdsRemoti_RowDblClick(ByVal sender As System.Object, ByVal e As AxXtremeReportControl._DReportControlEvents_RowDblClickEvent) Handles xrpFileHdsRemoti.RowDblClick
        ' A double-click goes straight to printing, and printing works on the whole current
        ' selection, not just the clicked row.
        StampaFileHds()
    End Sub

    Private Sub xrpFileHdsRemoti_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles xrpFileHdsRemoti.SelectionChanged
        SelectionChangedFileHds()
    End Sub
#End Region

#Region "'xrpDocumenti"

    ''' <summary>
    ''' Same blank-area handling as the HDS list, followed by a refresh through
    ''' SelectionChangedDocumenti.
    ''' </summary>
    Private Sub xrpDocumenti_MouseUpEvent(ByVal sender As System.Object, ByVal e As AxXtremeReportControl._DReportControlEvents_MouseUpEvent) Handles xrpDocumenti.MouseUpEvent
        With xrpDocumenti.HitTest(e.x, e.y)
            If .ht = XTPReportHitTestInfoCode.xtpHitTestReportArea AndAlso e.button = MouseButtons.Left Then
                Dim rItem = .Item
                If rItem Is Nothing Then
                    xrpDocumenti.SelectedRows.DeleteAll()
                    If xrcIsValidFocusedRow(xrpDocumenti) Then xrpDocumenti.FocusedRow.Selected = True
                End If
            End If
        End With

        SelectionChangedDocumenti()
    End Sub

    Private Sub xrpDocumenti_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles xrpDocumenti.PreviewKeyDown
        ' Enter opens the focused document the same way a double-click does. F2 starts in-place
        ' editing of column 1, and the edit arrives in xrpDocumenti_ValueChanged, which stores it
        ' as the description.
        Select Case e.KeyCode
            Case Keys.Enter
                If xrcIsValidFocusedRow(xrpDocumenti) Then VisualizzaDocumento(xrpDocumenti.FocusedRow.Record(0).Tag.ToString)
            Case Keys.F2
                If xrcIsValidFocusedRow(xrpDocumenti) Then
                    xrcEditColumn(xrpDocumenti, xrpDocumenti.Columns.Column(1))
                End If
        End Select
    End Sub

    Private Sub xrpDocumenti_RowDblClick(ByVal sender As System.Object, ByVal e As AxXtremeReportControl._DReportControlEvents_RowDblClickEvent) Handles xrpDocumenti.RowDblClick
        ' The document key is the Tag of the record's first item, the same key used to index
        ' mDocumenti.
        VisualizzaDocumento(e.row.Record(0).Tag.ToString)
    End Sub

    Private Sub xrpDocumenti_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles xrpDocumenti.SelectionChanged
        SelectionChangedDocumenti()
    End Sub

    Private Sub xrpDocumenti_ValueChanged(ByVal sender As Object, ByVal e As AxXtremeReportControl._DReportControlEvents_ValueChangedEvent) Handles xrpDocumenti.ValueChanged
        If xrcIsValidFocusedRow(xrpDocumenti) Then
            ' Writes the edited cell text back into the description of the document found in
            ' mDocumenti under the row's key.
            CType(mDocumenti.Item(e.row.Record(0).Tag.ToString), DsNetDocumenti.DsDocAnteprima).Proprieta.Descrizione = e.item.Value.ToString
        Else
            frmProprieta.PulisciLayout()
            frmCorpo.PulisciCorpo()
            frmScript.PulisciScript()

            ' This branch works on command bar 2 and disables its delete and view buttons.
            With xcbMain(2)
                .FindControl(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolsID.tid_Elenco_Elimina).Enabled = False
                .FindControl(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolsID.tid_Strumenti_FenroDor_Documento_Visualizza).Enabled = False
            End With
        End If
    End Sub

    Private Sub VisualizzaDocumento(ByVal IdDocumento As String)
        Try
            ' If the document being received already has this id, its form is just shown.
            ' Otherwise the open forms are searched for a frmDocumento with the same id before a
            ' new one is created, so reopening a document brings its window forward instead of
            ' opening a second one.
            If mFrmDocumentoInRicezione Is Nothing OrElse mFrmDocumentoInRicezione.Documento.Proprieta.Id <> IdDocumento Then
                Dim frmDoc As Anteprima.frmDocumento

                ' Walks OpenForms from last to first, and Exit Sub stops at the first match.
                For i = My.Application.OpenForms.Count - 1 To 0 Step -1
                    frmDoc = TryCast(My.Application.OpenForms(i), Anteprima.frmDocumento)
                    If frmDoc IsNot Nothing Then
                        If frmDoc.Documento.Proprieta.Id = IdDocumento Then
                            frmDoc.Show()
                            frmDoc.Activate()
                            Exit Sub
                        End If
                    End If
                Next

                ' The new preview form takes the document straight from mDocumenti. Unlike
                ' VisualizzaDatiDocumento, this path has no fallback to CaricaDocumentoHds.
                frmDoc = New Anteprima.frmDocumento(True) With {
                    .Documento = CType(mDocumenti.Item(IdDocumento), DsNetDocumenti.DsDocAnteprima)
                }
                frmDoc.Show()
            Else
                mFrmDocumentoInRicezione.Show()
            End If
        Catch ex As Exception
            ' Any exception is logged and swallowed, and the user gets no message.
            pDsLog.EventoLog("VisualizzaDocumento> Exception", ex)
        End Try
    End Sub

    Private Sub SelezionaTutto()
        ' The selection-changed routine runs right after, so buttons and panes match the new
        ' selection.
        xrcSelectAll(xrpDocumenti)
        SelectionChangedDocumenti()
    End Sub

    Private Sub SelezionaTuttoHds()
        xrcSelectAll(xrpFileHdsRemoti)
        SelectionChangedFileHds()
    End Sub

    ''' <summary>
    ''' FocusedRow is read without a check, so a caller must make sure a focused row exists. A
    ''' Nothing result from CaricaDocumentoHds removes that record from the list, and nothing is
    ''' shown in the panes.
    ''' </summary>
    Private Sub VisualizzaDatiDocumento()
        Dim Documento As DsNetDocumenti.DsDocAnteprima

        If mDocumenti.Contains(xrpDocumenti.FocusedRow.Record(0).Tag.ToString) Then
            Documento = CType(mDocumenti.Item(xrpDocumenti.FocusedRow.Record(0).Tag.ToString), DsNetDocumenti.DsDocAnteprima)
        Else
            Documento = CaricaDocumentoHds(xrpDocumenti.FocusedRow.Record.Tag.ToString)
            If Documento Is Nothing Then
                xrpDocumenti.Records.RemoveAt(xrpDocumenti.FocusedRow.Record.Index)
                Exit Sub
            End If
        End If

        ' The property pane gets the whole document, while the body and script panes get only its
        ' Proprieta.
        frmProprieta.Oggetto = Documento
        frmCorpo.Proprieta = Documento.Proprieta
        frmScript.Proprieta = Documento.Proprieta
    End Sub

    Private Sub VisualizzaDatiFileHds()
    End Sub

    ''' <summary>
    ''' Confirmation is asked once for the whole selection. Then each selected non-group row is
    ''' visited, and its file path is read from the first item's Tag.
    ''' </summary>
    Private Sub EliminaFileHdsRemoti()
        If xrcIsValidFocusedRow(xrpFileHdsRemoti) Then
            If MessageBox.Show(pDsLocalize.GetString("str_EliminareFileHdsRemoti"), My.Application.Info.Title, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                With xrpFileHdsRemoti.SelectedRows
                    For i As Integer = 0 To .Count - 1
                        If Not .Row(i).GroupRow Then
                            Dim Documento As String = .Row(i).Record.Item(0).Tag.ToString

                            Try
                                If File.Exists(Documento) Then System.Diagnostics.Debugger.Break()
                            Catch ex As Exception
                                ' An exception for one file is shown in a message box, and the
                                ' loop goes on with the next row.
                                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                        End If
                    Next
                End With

                ' Repopulates once after the loop, then refreshes the buttons and panes.
                xrpFileHdsRemoti.Populate()

                SelectionChangedFileHds()
            End If
        End If
    End Sub

    Private Sub EliminaDocumenti()
        If xrcIsValidFocusedRow(xrpDocumenti) Then
            ' The selected-row count is passed as both format arguments of the localized prompt.
            If MessageBox.Show(pDsLocalize.GetString("str_EliminareDocumenti", xrpDocumenti.SelectedRows.Count.ToString, xrpDocumenti.SelectedRows.Count.ToString), My.Application.Info.Title, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                With xrpDocumenti.SelectedRows
                    ' Goes from the last selected row to the first, so records removed inside the
                    ' loop come only from rows already handled.
                    For i As Integer = .Count - 1 To 0 Step -1
                        Dim rec = xrpDocumenti.SelectedRows.Row(i).Record
                        ' A group row has no record: there is nothing of it to delete.
                        If .Row(i).GroupRow Then Continue For
                        Dim Documento As String = rec.Item(0).Tag.ToString

                        If Not .Row(i).GroupRow Then
                            Dim Doc As DsNetDocumenti.DsDocAnteprima

                            If mDocumenti.Contains(Documento) Then
                                Doc = CType(mDocumenti.Item(Documento), DsNetDocumenti.DsDocAnteprima)
                            Else
                                ' A document that is not cached is loaded by the record's own Tag.
                                ' If loading fails, only its list record and mHdsRecords entry are
                                ' removed, and nothing is deleted on disk.
                                Doc = CaricaDocumentoHds(rec.Tag.ToString)
                                If Doc Is Nothing Then
                                    mHdsRecords.Remove(Documento)
                                    xrpDocumenti.Records.RemoveAt(rec.Index)
                                    Continue For
                                End If
                            End If

                            ' Closes an open preview of the document before its files are deleted;
                            ' only the first matching form is closed.
                            For j = My.Application.OpenForms.Count - 1 To 0 Step -1
                                Dim fDoc = TryCast(My.Application.OpenForms(j), Anteprima.frmDocumento)
                                If fDoc IsNot Nothing AndAlso fDoc.Documento.Proprieta.Id = Doc.Proprieta.Id Then
                                    fDoc.Close()
                                    Exit For
                                End If
                            Next

                            Try
                                ' Deletes, in order, the document folder named by its id under
                                ' DirectoryDocumenti with its contents, then the script, body and
                                ' header files, then the cache entry. A failure at any step is
                                ' shown and skips the remaining steps for that document, but its
                                ' record is still removed below.
                                With Doc.Proprieta
                                    ''Elimino la versione originale
                                    If Directory.Exists(My.ApplicationSettings.DcSettings.DirectoryDocumenti & "\" & .Id) Then Directory.Delete(My.ApplicationSettings.DcSettings.DirectoryDocumenti & "\" & .Id, True)
                                    If File.Exists(.FileScript.File) Then File.Delete(.FileScript.File)
                                    If File.Exists(.FileCorpo.File) Then File.Delete(.FileCorpo.File)
                                    If File.Exists(.FileIntestazione.File) Then File.Delete(.FileIntestazione.File)
                                    If mDocumenti.Contains(.Id) Then mDocumenti.Remove(.Id)
                                End With
                            Catch ex As Exception
                                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                        End If

                        ' Runs whether or not the disk deletion succeeded.
                        mHdsRecords.Remove(Documento)
                        xrpDocumenti.Records.RemoveAt(rec.Index)
                    Next
                End With

                ' Repopulates once after every removal so the report redraws its remaining
                ' records.
                xrpDocumenti.Populate()

                SelectionChangedDocumenti()
            End If
        End If
    End Sub

#End Region

#Region "'Connessione DSNet"

    Private Sub tmrConnection_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrConnection.Tick
        ' With a preview server URL set, the SignalR path is used. The timer retries ConnettiFenroDor
        ' on each tick and stops once connected.
        If Not String.IsNullOrWhiteSpace(My.ApplicationSettings.DcSettings.DsNetPreviewServerUrl) Then
            If mSignalRManager.Connected Then
                tmrConnection.Enabled = False
            Else
                ConnettiFenroDor()
            End If
        Else
            ' A 3000 ms interval is raised to 35000 ms, so later retries come less often.
            If tmrConnection.Interval = 3000 Then tmrConnection.Interval = 35000

            With My.ApplicationSettings.DcSettings
                If .IndirizzoRemoto <> String.Empty AndAlso .PortaRemota <> 0 Then
                    ' The timer is stopped and mblnConnecting is set before the attempt begins, so
                    ' ticks do not start a second attempt while this one runs.
                    tmrConnection.Enabled = False

                    mblnConnecting = True

                    AggiornaMessaggio(enmStatusBarMessagesID.sbmid_InConnessione)
                    AggiornaIconaConnessione(enmStatusBarToolsID.sbtid_Rete_Attivita_Connessione)

                    ' Any previous TCP client is disposed before a new one is created, so mDcTcp
                    ' holds a single instance.
                    If mDcTcp IsNot Nothing Then
                        mDcTcp.Dispose()
                        mDcTcp = Nothing
                    End If

                    mDcTcp = New TCP.DcTcp()
                    ' Connetti runs on a thread-pool task so the UI thread is not blocked, and its
                    ' result is not awaited here.
                    Task.Run(Sub()
                                 mDcTcp.Connetti()
                             End Sub)
                Else
                    ' If the remote address or port is missing, the error is shown, retries stop,
                    ' and only ConnettiFenroDor is attempted.
                    AggiornaIconaConnessione(enmStatusBarToolsID.sbtid_Rete_Attivita_Errore)
                    AggiornaMessaggio(enmStatusBarMessagesID.sbmid_ErroreParametriConnessione, My.Application.Info.Title)
                    tmrConnection.Enabled = False

                    ConnettiFenroDor()
                End If
            End With
        End If
    End Sub

    Private Sub AggiornaIconaConnessione(Icona As modCommandBar.enmStatusBarToolsID)
        ' The enum value is used directly as the icon index of the reception status-bar pane.
        msbpRicezione.IconIndex = CInt(Icona)
    End Sub

    ''' <summary>
    ''' A left double-click on the tray icon restores a minimized window, shows it if hidden and
    ''' brings it to the front.
    ''' </summary>
    Private Sub ntfIcon_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ntfIcon.MouseDoubleClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Normal
            End If

            If Not Visible Then Show()

            Activate()
        End If
    End Sub

    Private Sub DocumentClient_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' With AvvioIconizzato set, the form hides as soon as it is first shown and can then be
        ' reached through ntfIcon.
        If My.ApplicationSettings.DcSettings.AvvioIconizzato Then Me.Hide()

        Opacity = 100
    End Sub

    Private Sub tmrAniRete_Tick(sender As Object, e As EventArgs) Handles tmrAniRete.Tick
        ' Static keeps the frame between ticks. Each tick adds 1, and once the value passes the _3
        ' frame it goes back to _0 and the timer stops, so one run plays the animation once and
        ' ends on the _0 icon.
        Static iFrame As Integer = enmStatusBarToolsID.sbtid_Rete_Ani_Connesso_0

        iFrame += 1
        If iFrame > enmStatusBarToolsID.sbtid_Rete_Ani_Connesso_3 Then
            iFrame = enmStatusBarToolsID.sbtid_Rete_Ani_Connesso_0
            tmrAniRete.Enabled = False
        End If

        AggiornaIconaConnessione(CType(iFrame, modCommandBar.enmStatusBarToolsID))
    End Sub

#End Region

    Private Sub CaricaPercorsiHds()
        With xcbMain(3)

            ' The user combo is visible only when RHdsUtente is empty.
            With CType(.FindControl(XtremeCommandBars.XTPControlType.xtpControlComboBox, enmToolsID.tid_VelviDor_Combo_Utente), XtremeCommandBars.CommandBarComboBox)
                .Visible = (My.ApplicationSettings.DcSettings.RHdsUtente = String.Empty)
            End With

            ' The HDS combo is refilled from the two configured paths, skipping empty ones. It
            ' selects the first entry only when at least one path was added.
            With DirectCast(.FindControl(XtremeCommandBars.XTPControlType.xtpControlComboBox, enmToolsID.tid_VelviDor_Combo_Hds), XtremeCommandBars.CommandBarComboBox)
                .Clear()
                If My.ApplicationSettings.DcSettings.RHdsPercorso0 <> String.Empty Then .AddItem(My.ApplicationSettings.DcSettings.RHdsPercorso0)
                If My.ApplicationSettings.DcSettings.RHdsPercorso1 <> String.Empty Then .AddItem(My.ApplicationSettings.DcSettings.RHdsPercorso1)

                If .ListCount > 0 Then .ListIndex = 0
            End With
        End With
    End Sub

    Private Sub StampaFileHds()
        If xrcIsValidFocusedRow(xrpFileHdsRemoti) Then
            With xrpFileHdsRemoti.SelectedRows
                ' The array is sized by the selection count, and slots for group rows are left
                ' Nothing. The paths are handed to frmStampaHds before it opens as a modal dialog.
                Dim sFiles(.Count - 1) As String

                For i = 0 To .Count - 1
                    If Not .Row(i).GroupRow Then sFiles(i) = .Row(i).Record.Item(0).Tag.ToString
                Next

                frmStampaHds.FilesHds = sFiles
            End With
            frmStampaHds.ShowDialog()
        Else
            ' Without a valid focused row, a localized select-a-record error is shown instead of
            ' the dialog.
            MessageBox.Show(pDsLocalize.GetString(FenroDor.Localize.DsLocalize.DsLocalizeCommonError.strLocalize_Common_Error_SelectRecord), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

End Class
