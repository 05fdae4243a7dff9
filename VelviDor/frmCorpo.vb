''' <summary>
''' Shows a document's body file in a rich text box, with its printer control codes turned into
''' magenta tags, and shows the caret's line and column in the status bar. Assigning Proprieta only
''' stores the value and restarts tmrAggiorna. On the tick, the body is loaded if its Id differs
''' from the one last loaded, or the view is cleared when Nothing was assigned. Loading reads the
''' file and replaces each code from the source catalogue with a readable tag. It then colours the
''' tags by editing the control's RTF.
''' </summary>
Public Class frmCorpo

    Private mProprieta As DsNetDocumenti.DsDocProprieta
    ''' <summary>
    ''' Id of the body last loaded, checked on each tick so the same document is not reloaded.
    ''' PulisciCorpo empties it.
    ''' </summary>
    Private mstrUltimoIdDocumento As String

    Public Property Proprieta() As DsNetDocumenti.DsDocProprieta
        Get
            Proprieta = mProprieta
        End Get
        Set(ByVal value As DsNetDocumenti.DsDocProprieta)
            ' Turning the timer off and on restarts its interval, so a burst of quick assignments
            ' loads only the last one.
            tmrAggiorna.Enabled = False
            mProprieta = value
            tmrAggiorna.Enabled = True
        End Set
    End Property

    Private Sub CaricaCorpo(ByRef Proprieta As DsNetDocumenti.DsDocProprieta)
        If System.IO.File.Exists(Proprieta.FileCorpo.File) Then
            Try
                With rtbCorpo
                    ' Seeds the box with Courier New at 9 pt (fs18 counts half-points), which the
                    ' plain text set below takes on.
                    .Rtf = "{\rtf1\ansi\deff0{\fonttbl{\f0\fnil\fcharset0 Courier New;}}" & vbLf & "\viewkind4\uc1\pard\f0\fs18\par } "
                    Dim strTmp As String
                    strTmp = Proprieta.FileCorpo.ReadStream(1048576)
                    With Proprieta.CatalogoSorgente
                        ' Each code becomes a tag wrapped in On/Off sentinels. The sentinels
                        ' contain no backslash or brace, so they survive the Text-to-Rtf
                        ' conversion unescaped and can then be swapped for colour codes. For
                        ' example, a bold-on code shows as [%$GR1] in magenta.
                        strTmp = Sostituisci(strTmp, .StrChrGrassettoOn, "[%$#!On][%$GR1][%$#!Off]")
                        strTmp = Sostituisci(strTmp, .StrChrGrassettoOff, "[%$#!On][%$GR0][%$#!Off]")
                        strTmp = Sostituisci(strTmp, .StrChrCompressoOn, "[%$#!On][%$CM1][%$#!Off]")
                        strTmp = Sostituisci(strTmp, .StrChrCompressoOff, "[%$#!On][%$CM0][%$#!Off]")
                        strTmp = Sostituisci(strTmp, .StrChrDoppiaAltezzaOn, "[%$#!On][%$DA1][%$#!Off]")
                        strTmp = Sostituisci(strTmp, .StrChrDoppiaAltezzaOff, "[%$#!On][%$DA0][%$#!Off]")
                        strTmp = Sostituisci(strTmp, .StrChrRipassaOn, "[%$#!On][%$DP1][%$#!Off]")
                        strTmp = Sostituisci(strTmp, .StrChrRipassaOff, "[%$#!On][%$DP0][%$#!Off]")
                        strTmp = Sostituisci(strTmp, .StrChrDodicesimiOn, "[%$#!On][%$DO1][%$#!Off]")
                        strTmp = Sostituisci(strTmp, .StrChrDodicesimiOff, "[%$#!On][%$DO0][%$#!Off]")
                        strTmp = Sostituisci(strTmp, .StrChrLetterQualityOn, "[%$#!On][%$LQ1][%$#!Off]")
                        strTmp = Sostituisci(strTmp, .StrChrLetterQualityOff, "[%$#!On][%$LQ0][%$#!Off]")
                        strTmp = Sostituisci(strTmp, .StrChrSottolineatoOn, "[%$#!On][%$ST1][%$#!Off]")
                        strTmp = Sostituisci(strTmp, .StrChrSottolineatoOff, "[%$#!On][%$ST0][%$#!Off]")
                        strTmp = Sostituisci(strTmp, .StrChrCustomAOn, "[%$#!On][%$IT1][%$#!Off]")
                        strTmp = Sostituisci(strTmp, .StrChrCustomAOff, "[%$#!On][%$IT0][%$#!Off]")
                        strTmp = Sostituisci(strTmp, .StrChrCustomBOn, "[%$#!On][%$BR1][%$#!Off]")
                        strTmp = Sostituisci(strTmp, .StrChrCustomBOff, "[%$#!On][%$BR0][%$#!Off]")
                        strTmp = Sostituisci(strTmp, .StrChrCustomCOn, "[%$#!On][%$QU1][%$#!Off]")
                        strTmp = Sostituisci(strTmp, .StrChrCustomCOff, "[%$#!On][%$QU0][%$#!Off]")
                        strTmp = strTmp.Replace("[%#FENRODOR", "[%$#!On][%#FENRODOR")
                        ' Every %] closes a coloured span, so a [%#FENRODOR ... %] field is
                        ' magenta from its opening bracket to its closing one.
                        strTmp = strTmp.Replace("%]", "%][%$#!Off]")
                    End With
                    strTmp = strTmp.Replace(vbNullChar, Chr(248))
                    ' Folding CRLF to LF and then LF to CRLF turns bare LFs into CRLF without
                    ' doubling existing pairs.
                    strTmp = strTmp.Replace(vbCrLf, vbLf)
                    strTmp = strTmp.Replace(vbLf, vbCrLf)
                    .Text = strTmp
                    strTmp = .Rtf
                    ' Adds colour 1 as magenta so that \cf1 paints tags and \cf0 restores the
                    ' default. This happens only if the control's RTF keeps this exact font-table
                    ' header.
                    strTmp = strTmp.Replace("{\rtf1\ansi\deff0{\fonttbl{\f0\fnil\fcharset0 Courier New;}}", "{\rtf1\ansi\deff0{\fonttbl{\f0\fnil\fcharset0 Courier New;}} {\colortbl ;\red255\green0\blue255;}")
                    strTmp = strTmp.Replace("[%$#!On]", "\cf1 ")
                    strTmp = strTmp.Replace("[%$#!Off]", "\cf0 ")
                    .Rtf = strTmp
                End With
            Catch
                ' Any failure while reading or converting leaves an empty box rather than a
                ' partial body.
                rtbCorpo.Clear()
            End Try
        Else
            rtbCorpo.Clear()
        End If
    End Sub

    ' A printer code the source catalogue leaves empty has nothing to mark.
    Private Shared Function Sostituisci(ByVal strTesto As String, ByVal strCodice As String, ByVal strMarcatore As String) As String
        ' String.Replace throws on an empty or Nothing search string, so such codes return the
        ' text unchanged.
        Return If(String.IsNullOrEmpty(strCodice), strTesto, strTesto.Replace(strCodice, strMarcatore))
    End Function

    Public Sub PulisciCorpo()
        rtbCorpo.Clear()
        ' With the last Id emptied, the next document loads even if it has the Id of the one just
        ' cleared.
        mstrUltimoIdDocumento = String.Empty
        AggiornaStatusBar()
    End Sub

    Private Sub rtbCorpo_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbCorpo.SelectionChanged
        AggiornaStatusBar()
    End Sub

    Private Sub AggiornaStatusBar()
        Dim lngSel As Integer, strRiga() As String, strColonna() As String

        lngSel = rtbCorpo.SelectionStart
        strRiga = {(rtbCorpo.GetLineFromCharIndex(lngSel) + 1).ToString} 'displayed Line
        strColonna = {(lngSel - rtbCorpo.GetFirstCharIndexOfCurrentLine).ToString} 'displayed Column
        modGenerale.pDsLocalize.SetUI(ssl_Colonna0, strColonna)
        modGenerale.pDsLocalize.SetUI(ssl_Riga0, strRiga)
    End Sub

    Private Sub tmrAggiorna_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrAggiorna.Tick
        ' One-shot: only the Proprieta setter turns the timer back on.
        tmrAggiorna.Enabled = False
        If Not mProprieta Is Nothing Then
            If mstrUltimoIdDocumento <> mProprieta.Id Then
                mstrUltimoIdDocumento = mProprieta.Id
                CaricaCorpo(mProprieta)
                ' The value is dropped after loading, so the getter returns Nothing until the next
                ' assignment.
                mProprieta = Nothing
            End If
        Else
            Me.PulisciCorpo()
        End If
    End Sub

    ''' <summary>
    ''' PulisciCorpo must run after InitializeComponent, because it uses rtbCorpo and the status
    ''' labels created there.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
        PulisciCorpo()
    End Sub
End Class
