' Shows the properties of a preview document in a two-category property grid whose items are all
' read-only. Assigning Oggetto stores the object and restarts a timer. When the timer ticks, a
' DsDocAnteprima whose Id differs from the last one shown has its XML parsed into the grid. If the
' grid is not already laid out for this kind of document, loading first builds the layout.
' PulisciLayout empties the grid and resets the state, so the next document rebuilds the layout
' and reloads. The fill routine addresses grid items by position, so the layout routine and the
' fill routine must list the items in the same order.
Option Explicit On

Imports System.Xml
Imports DsNetDocumenti


Public Class frmProprieta
  ''' <summary>
  ''' Captions for the two top categories and for the group items. Members take the implicit values
  ''' 0, 1, 2… in declaration order. Inserting a member in the middle shifts the value of every
  ''' later member passed to pDsLocalize.GetString.
  ''' </summary>
  Public Enum enmLayoutCategorie
    lc_Antreprima
    lc_VelviDor
    lc_Intestatario
    lc_Specifiche
    lc_Lingua
    lc_Intestazione
    lc_Tipo
    lc_Errore
    lc_Bloccato
    lc_FileIntestazione
    lc_FileCorpo
    lc_FileScript
    lc_CatalogoOrigine
    lc_CatalogoDestinazione
    lc_Attivazione
    lc_Disattivazione
    lc_Coda
    lc_StampaProprieta
    lc_Dimensione
    lc_Orientamento
    lc_Alimentazione
    lc_Fascicolazione
    lc_FronteRetro
  End Enum
  ''' <summary>
  ''' Labels for the leaf items. Some labels, such as lp_Codice, lp_Descrizione, lp_IP,
  ''' lp_FilePercorso and lp_FileNome, are used in several groups. As with the categories, members
  ''' take implicit values in declaration order, so inserting one shifts every later value.
  ''' </summary>
  Public Enum enmLayoutProprieta
    lp_Identificativo
    lp_Funzione
    lp_Descrizione
    lp_Licenza
    lp_MAC
    lp_IP
    lp_Codice
    lp_Sigla
    lp_DittaOrigine
    lp_DittaDestinazione
    lp_Suddivisione
    lp_FormatoPagina
    lp_Utente
    lp_DataOriginale
    lp_DataBradaren
    lp_RighePagina
    lp_OttimizzaAreaPagina
    lp_LetturaFacilitata
    lp_FilePercorso
    lp_FileNome
    lp_Grassetto
    lp_Compresso
    lp_DoppiaAltezza
    lp_Ripassa
    lp_Dodicesimi
    lp_LetterQuality
    lp_Sottolineato
    lp_CustomA
    lp_CustomB
    lp_CustomC
    lp_DataInserimento
    lp_DataDaGenerare
    lp_DataInGenerazione
    lp_DataElaborazione
    lp_Versione
    lp_Stampante
    lp_Numero
    lp_Copie
  End Enum
  ''' <summary>
  ''' Records which layout the grid currently holds, so a layout is built only when it changes.
  ''' </summary>
  Public Enum enmLayoutProprietaVisualizzato
    Nessuno
    DocAnteprima
  End Enum

  ''' <summary>
  ''' Starts as Nessuno because that member has value 0, the field's default. It becomes
  ''' DocAnteprima only at the end of CaricaLayoutDocAnteprima, and returns to Nessuno in
  ''' PulisciLayout.
  ''' </summary>
  Private menmLayoutVisualizzato As enmLayoutProprietaVisualizzato
  ''' <summary>
  ''' The Id of the document last loaded into the grid. The tick handler skips any document whose
  ''' Proprieta.Id equals it. PulisciLayout resets it, so a document with the same Id as before is
  ''' shown again.
  ''' </summary>
  Private mstrUltimoIdDocumento As String

  ''' <summary>
  ''' Holds the object waiting to be shown. It is typed Object, so any value can be assigned, but
  ''' only a DsDocAnteprima is ever displayed. After a successful load it is set to Nothing. An
  ''' object that is not loaded stays here until it is replaced.
  ''' </summary>
  Private mDocumento As Object

  ''' <summary>
  ''' Assigning a value does not update the grid at once; the timer defers the update. Each
  ''' assignment switches the timer off and on, which restarts its interval. Several assignments in
  ''' quick succession therefore cause a single load, and only the last object is loaded. The getter
  ''' returns Nothing once the object has been loaded.
  ''' </summary>
  Public Property Oggetto() As Object
    Get
      Oggetto = mDocumento
    End Get
    Set(ByVal NewValue As Object)
      tmrAggiorna.Enabled = False

      mDocumento = NewValue

      tmrAggiorna.Enabled = True
    End Set
  End Property
  ''' <summary>
  ''' Parses DocAnteprima.Xml and copies its values into the grid items created by
  ''' CaricaLayoutDocAnteprima, matching them by position. Every SelectSingleNode result is
  ''' dereferenced directly. Any element that is read but absent returns Nothing, and the .InnerText
  ''' access then throws. The method therefore requires the full element set.
  ''' </summary>
  Private Sub CaricaProprietaDocAnteprima(ByRef DocAnteprima As DsDocAnteprima)
    Dim xmlDocProprieta As XmlDocument = New XmlDocument
    Dim xmlElementRadice As XmlElement
    Dim xmlElementStampa As XmlElement
    Dim xmlElementProprieta As XmlElement
    Dim xmlElementCoda As XmlElement

    ' This check makes the layout a precondition of the fill. When the layout is already present,
    ' it is not cleared and recreated, and only the values are overwritten.
    If menmLayoutVisualizzato <> enmLayoutProprietaVisualizzato.DocAnteprima Then CaricaLayoutDocAnteprima()

    ' Keeps whitespace-only text inside elements. An element holding only spaces then yields those
    ' spaces through InnerText rather than an empty string.
    xmlDocProprieta.PreserveWhitespace = True
    xmlDocProprieta.LoadXml(DocAnteprima.Xml)

    ' The root is taken as the first child node of the document. An XML declaration, a comment or,
    ' with PreserveWhitespace on, leading whitespace would become ChildNodes(0). Such a node is
    ' not an XmlElement, so the assignment fails.
    xmlElementRadice = xmlDocProprieta.ChildNodes(0)

    ' Most values come from the Proprieta element under Stampa. The print-settings category reads
    ' directly from Stampa, and the queue group reads from the root.
    xmlElementStampa = xmlElementRadice.SelectSingleNode("Stampa")
    xmlElementProprieta = xmlElementStampa.SelectSingleNode("Proprieta")

    With xpgProprieta
      Dim xpgiProprietaGenerali, xpgiVelviDor, xpgiIntestatario As XtremePropertyGrid.PropertyGridItem
      Dim xpgiSpecifiche, xpgiLingua, xpgiIntestazione, xpgiTipo, xpgiErrore, xpgiBloccato, xpgiFileIntestazione As XtremePropertyGrid.PropertyGridItem
      Dim xpgiFileCorpo, xpgiFileScript As XtremePropertyGrid.PropertyGridItem
      Dim xpgiCatalogoOrigine, xpgiAttivazione, xpgiDisattivazione As XtremePropertyGrid.PropertyGridItem
      Dim xpgiCoda, xpgiStampaProprieta, xpgiDimensione, xpgiOrientamento, xpgiAlimentazione, xpgiFascicolazione, xpgiFronteRetro As XtremePropertyGrid.PropertyGridItem
      Dim lngChildProprieta As Integer

      ' Suspends repainting while the values are assigned one by one. The setting is cleared at
      ' the end of the block. An exception raised before that point leaves it set.
      .LockRedraw = True


      ' Categories is 1-based, so index 1 is the first category added by the layout routine.
      xpgiProprietaGenerali = .Categories(1)

      ' Children of the first category, in order: 1 Id, 2 Funzione, 3 Descrizione, 4 VelviDor group, 5
      ' owner group, 6 Specifiche group, 7 Coda group, 8 Versione. The counter tracks that
      ' position.
      lngChildProprieta = 0

      With xpgiProprietaGenerali.Childs
        lngChildProprieta = lngChildProprieta + 1
        .Item(lngChildProprieta).Value = xmlElementProprieta.SelectSingleNode("Id").InnerText

        lngChildProprieta = lngChildProprieta + 1
        .Item(lngChildProprieta).Value = xmlElementProprieta.SelectSingleNode("Funzione").InnerText

        lngChildProprieta = lngChildProprieta + 1
        .Item(lngChildProprieta).Value = xmlElementProprieta.SelectSingleNode("Descrizione").InnerText

        lngChildProprieta = lngChildProprieta + 1
        ' The fourth child is a group. Its three children, Licenza, MacAddress and Ip, appear in
        ' the same order as the lp_Licenza, lp_MAC and lp_IP items in the layout.
        xpgiVelviDor = .Item(lngChildProprieta)

        With xpgiVelviDor
          With .Childs
            .Item(1).Value = xmlElementProprieta.SelectSingleNode("Licenza").InnerText
            .Item(2).Value = xmlElementProprieta.SelectSingleNode("MacAddress").InnerText
            .Item(3).Value = xmlElementProprieta.SelectSingleNode("Ip").InnerText
          End With
        End With

        lngChildProprieta = lngChildProprieta + 1
        ' Fifth child. The Intestatario element fills the Codice item and IntestatarioDescrizione
        ' fills the Descrizione item.
        xpgiIntestatario = .Item(lngChildProprieta)

        With xpgiIntestatario
          With .Childs
            .Item(1).Value = xmlElementProprieta.SelectSingleNode("Intestatario").InnerText
            .Item(2).Value = xmlElementProprieta.SelectSingleNode("IntestatarioDescrizione").InnerText
          End With
        End With

        lngChildProprieta = lngChildProprieta + 1
        ' Sixth child. Its 21 children use literal indices, not the counter, so they must match
        ' the layout order exactly. The order is: 1 Sigla, 2 DittaOrigine, 3 DittaDestinazione, 4
        ' Suddivisione, 5 Lingua, 6 FormatoPagina, 7 Utente, 8 IP, 9 DataOriginale, 10
        ' DataBradaren, 11 RighePagina, 12 Intestazione, 13 OttimizzaAreaPagina, 14
        ' LetturaFacilitata, 15 Tipo, 16 Errore, 17 Bloccato, 18 FileIntestazione, 19 FileCorpo,
        ' 20 FileScript, 21 CatalogoOrigine.
        xpgiSpecifiche = .Item(lngChildProprieta)

        With xpgiSpecifiche
          With .Childs
            .Item(1).Value = xmlElementProprieta.SelectSingleNode("Sigla").InnerText
            .Item(2).Value = xmlElementProprieta.SelectSingleNode("DittaOrigine").InnerText
            ' The Ditta element fills the item labelled lp_DittaDestinazione.
            .Item(3).Value = xmlElementProprieta.SelectSingleNode("Ditta").InnerText
            .Item(4).Value = xmlElementProprieta.SelectSingleNode("Suddivisione").InnerText

            ' Position 5 is a nested group. Its Codice and Descrizione items are filled from the
            ' same-named children of the Lingua element.
            xpgiLingua = .Item(5)

            With xpgiLingua
              With .Childs
                .Item(1).Value = xmlElementProprieta.SelectSingleNode("Lingua").SelectSingleNode("Codice").InnerText
                .Item(2).Value = xmlElementProprieta.SelectSingleNode("Lingua").SelectSingleNode("Descrizione").InnerText
              End With
            End With

            .Item(6).Value = xmlElementProprieta.SelectSingleNode("FormatoPagina").InnerText
            ' The item labelled lp_Utente shows UtenteDescrizione, not a code.
            .Item(7).Value = xmlElementProprieta.SelectSingleNode("UtenteDescrizione").InnerText
            ' The IP is shown twice, here and in the VelviDor group, both times from the same Ip
            ' element.
            .Item(8).Value = xmlElementProprieta.SelectSingleNode("Ip").InnerText
            ' DataOriginale fills position 9. The Data element fills position 10, which is
            ' labelled lp_DataBradaren. Both pass through DataUI with the same second argument as
            ' the four queue dates below.
            .Item(9).Value = DataUI(xmlElementProprieta.SelectSingleNode("DataOriginale").InnerText, 121)
            .Item(10).Value = DataUI(xmlElementProprieta.SelectSingleNode("Data").InnerText, 121)
            .Item(11).Value = xmlElementProprieta.SelectSingleNode("RighePagina").InnerText

            ' Intestazione, Tipo, Errore and Bloccato all follow one pattern. A group at a fixed
            ' position gets its Codice and Descrizione children from the same-named sub-elements.
            xpgiIntestazione = .Item(12)

            With xpgiIntestazione
              With .Childs
                .Item(1).Value = xmlElementProprieta.SelectSingleNode("Intestazione").SelectSingleNode("Codice").InnerText
                .Item(2).Value = xmlElementProprieta.SelectSingleNode("Intestazione").SelectSingleNode("Descrizione").InnerText
              End With
            End With

            ' Both flags are converted by SiNoUI with the same pair of arguments, not shown as raw
            ' text.
            .Item(13).Value = SiNoUI(xmlElementProprieta.SelectSingleNode("OttimizzaAreaPagina").InnerText, 100, 101)
            .Item(14).Value = SiNoUI(xmlElementProprieta.SelectSingleNode("LetturaFacilitata").InnerText, 100, 101)

            xpgiTipo = .Item(15)

            With xpgiTipo
              With .Childs
                .Item(1).Value = xmlElementProprieta.SelectSingleNode("Tipo").SelectSingleNode("Codice").InnerText
                .Item(2).Value = xmlElementProprieta.SelectSingleNode("Tipo").SelectSingleNode("Descrizione").InnerText
              End With
            End With

            xpgiErrore = .Item(16)

            With xpgiErrore
              With .Childs
                .Item(1).Value = xmlElementProprieta.SelectSingleNode("Errore").SelectSingleNode("Codice").InnerText
                .Item(2).Value = xmlElementProprieta.SelectSingleNode("Errore").SelectSingleNode("Descrizione").InnerText
              End With
            End With

            xpgiBloccato = .Item(17)

            With xpgiBloccato
              With .Childs
                .Item(1).Value = xmlElementProprieta.SelectSingleNode("Bloccato").SelectSingleNode("Codice").InnerText
                .Item(2).Value = xmlElementProprieta.SelectSingleNode("Bloccato").SelectSingleNode("Descrizione").InnerText
              End With
            End With

            ' The three file groups read the Percorso and Nome sub-elements into the items
            ' labelled lp_FilePercorso and lp_FileNome.
            xpgiFileIntestazione = .Item(18)

            With xpgiFileIntestazione
              With .Childs
                .Item(1).Value = xmlElementProprieta.SelectSingleNode("FileIntestazione").SelectSingleNode("Percorso").InnerText
                .Item(2).Value = xmlElementProprieta.SelectSingleNode("FileIntestazione").SelectSingleNode("Nome").InnerText
              End With
            End With

            xpgiFileCorpo = .Item(19)

            With xpgiFileCorpo
              With .Childs
                .Item(1).Value = xmlElementProprieta.SelectSingleNode("FileCorpo").SelectSingleNode("Percorso").InnerText
                .Item(2).Value = xmlElementProprieta.SelectSingleNode("FileCorpo").SelectSingleNode("Nome").InnerText
              End With
            End With

            xpgiFileScript = .Item(20)

            With xpgiFileScript
              With .Childs
                .Item(1).Value = xmlElementProprieta.SelectSingleNode("FileScript").SelectSingleNode("Percorso").InnerText
                .Item(2).Value = xmlElementProprieta.SelectSingleNode("FileScript").SelectSingleNode("Nome").InnerText
              End With
            End With

            ' Position 21 nests two levels deep. Its first child group receives the …On strings of
            ' the CatalogoSorgente element, and its second receives the …Off strings.
            xpgiCatalogoOrigine = .Item(21)

                With xpgiCatalogoOrigine
                  With .Childs
                    xpgiAttivazione = .Item(1)

                    With xpgiAttivazione.Childs
                      ' The ten strings are shown as raw InnerText with no conversion. Both
                      ' sub-groups use the same order: Grassetto, Compresso, DoppiaAltezza,
                      ' Ripassa, Dodicesimi, LetterQuality, Sottolineato, CustomA, CustomB,
                      ' CustomC.
                      .Item(1).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscGrassettoOn").InnerText
                      .Item(2).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscCompressoOn").InnerText
                      .Item(3).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscDoppiaAltezzaOn").InnerText
                      .Item(4).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscRipassaOn").InnerText
                      .Item(5).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscDodicesimiOn").InnerText
                      .Item(6).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscLetterQualityOn").InnerText
                      .Item(7).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscSottolineatoOn").InnerText
                      .Item(8).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscCustomAOn").InnerText
                      .Item(9).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscCustomBOn").InnerText
                      .Item(10).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscCustomCOn").InnerText
                    End With

                    xpgiDisattivazione = .Item(2)

                    With xpgiDisattivazione.Childs
                      ' The same ten keys as the activation group, with the Off suffix. The index
                      ' of each item must stay aligned with its label in the layout.
                      .Item(1).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscGrassettoOff").InnerText
                      .Item(2).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscCompressoOff").InnerText
                      .Item(3).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscDoppiaAltezzaOff").InnerText
                      .Item(4).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscRipassaOff").InnerText
                      .Item(5).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscDodicesimiOff").InnerText
                      .Item(6).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscLetterQualityOff").InnerText
                      .Item(7).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscSottolineatoOff").InnerText
                      .Item(8).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscCustomAOff").InnerText
                      .Item(9).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscCustomBOff").InnerText
                      .Item(10).Value = xmlElementProprieta.SelectSingleNode("CatalogoSorgente").SelectSingleNode("StrAscCustomCOff").InnerText
                    End With
                  End With
                End With
          End With

        End With

        lngChildProprieta = lngChildProprieta + 1
        ' Seventh child of the first category. It comes after the Specifiche group has closed, so
        ' the counter is now 7.
        xpgiCoda = .Item(lngChildProprieta)

        ' Coda is read from the root element, the same node as xmlElementRadice, not from Stampa
        ' or Proprieta.
        xmlElementCoda = xmlDocProprieta.ChildNodes(0).SelectSingleNode("Coda")

        With xpgiCoda
          With .Childs
            .Item(1).Value = xmlElementCoda.SelectSingleNode("Codice").InnerText
            .Item(2).Value = xmlElementCoda.SelectSingleNode("Descrizione").InnerText
            ' The four queue dates go through DataUI with the same second argument as the dates in
            ' the Specifiche group.
            .Item(3).Value = DataUI(xmlElementCoda.SelectSingleNode("DataInserimento").InnerText, 121)
            .Item(4).Value = DataUI(xmlElementCoda.SelectSingleNode("DataDaGenerare").InnerText, 121)
            .Item(5).Value = DataUI(xmlElementCoda.SelectSingleNode("DataInGenerazione").InnerText, 121)
            .Item(6).Value = DataUI(xmlElementCoda.SelectSingleNode("DataElaborazione").InnerText, 121)
          End With
        End With

        lngChildProprieta = lngChildProprieta + 1
        ' Eighth and last child of the first category, filled from Proprieta.
        .Item(lngChildProprieta).Value = xmlElementProprieta.SelectSingleNode("Versione").InnerText

      End With


      ' The second category holds the print settings. Every value here is read from the Stampa
      ' element itself.
      xpgiStampaProprieta = .Categories(2)

      ' The first three items use literal indices, but the counter is still incremented. This
      ' makes the counter correct from the fourth item on. After three increments it is 3, so the
      ' next step gives 4, the Dimensione group.
      lngChildProprieta = 0

      With xpgiStampaProprieta.Childs
        lngChildProprieta = lngChildProprieta + 1
        .Item(1).Value = xmlElementStampa.SelectSingleNode("Numero").InnerText

        lngChildProprieta = lngChildProprieta + 1
        .Item(2).Value = xmlElementStampa.SelectSingleNode("Stampante").InnerText

        lngChildProprieta = lngChildProprieta + 1
        ' Copie is nested under Collegati rather than sitting directly in Stampa.
        .Item(3).Value = xmlElementStampa.SelectSingleNode("Collegati").SelectSingleNode("Copie").InnerText

        lngChildProprieta = lngChildProprieta + 1
        ' Positions 4 to 8 are the Dimensione, Orientamento, Alimentazione, Fascicolazione and
        ' FronteRetro groups. Each group takes Codice and Descrizione from the same-named
        ' sub-element.
        xpgiDimensione = .Item(lngChildProprieta)

        With xpgiDimensione
          With .Childs
            .Item(1).Value = xmlElementStampa.SelectSingleNode("Dimensione").SelectSingleNode("Codice").InnerText
            .Item(2).Value = xmlElementStampa.SelectSingleNode("Dimensione").SelectSingleNode("Descrizione").InnerText
          End With
        End With

        lngChildProprieta = lngChildProprieta + 1
        xpgiOrientamento = .Item(lngChildProprieta)

        With xpgiOrientamento
          With .Childs
            .Item(1).Value = xmlElementStampa.SelectSingleNode("Orientamento").SelectSingleNode("Codice").InnerText
            .Item(2).Value = xmlElementStampa.SelectSingleNode("Orientamento").SelectSingleNode("Descrizione").InnerText
          End With
        End With

        lngChildProprieta = lngChildProprieta + 1
        xpgiAlimentazione = .Item(lngChildProprieta)

        With xpgiAlimentazione
          With .Childs
            .Item(1).Value = xmlElementStampa.SelectSingleNode("Alimentazione").SelectSingleNode("Codice").InnerText
            .Item(2).Value = xmlElementStampa.SelectSingleNode("Alimentazione").SelectSingleNode("Descrizione").InnerText
          End With
        End With

        lngChildProprieta = lngChildProprieta + 1
        xpgiFascicolazione = .Item(lngChildProprieta)

        With xpgiFascicolazione
          With .Childs
            .Item(1).Value = xmlElementStampa.SelectSingleNode("Fascicolazione").SelectSingleNode("Codice").InnerText
            .Item(2).Value = xmlElementStampa.SelectSingleNode("Fascicolazione").SelectSingleNode("Descrizione").InnerText
          End With
        End With

        lngChildProprieta = lngChildProprieta + 1
        xpgiFronteRetro = .Item(lngChildProprieta)

        With xpgiFronteRetro
          With .Childs
            .Item(1).Value = xmlElementStampa.SelectSingleNode("FronteRetro").SelectSingleNode("Codice").InnerText
            .Item(2).Value = xmlElementStampa.SelectSingleNode("FronteRetro").SelectSingleNode("Descrizione").InnerText
          End With
        End With
      End With

      ' Restores repainting so that all the new values appear at once.
      .LockRedraw = False
    End With
  End Sub
  ''' <summary>
  ''' Empties the grid and forgets both the layout and the last Id. The next document shown
  ''' therefore rebuilds the layout and reloads, even if its Id matches the previous one. It does
  ''' not stop the timer or clear mDocumento, so a pending document is still loaded on the next
  ''' tick.
  ''' </summary>
  Public Sub PulisciLayout()
    Dim pgc As XtremePropertyGrid.PropertyGridUpdateContext

    With xpgProprieta
      ' The context returned by BeginUpdate must be passed back to EndUpdate to close the batched
      ' update.
      pgc = .BeginUpdate

      .Categories.Clear()

      .EndUpdate(pgc)
    End With

    ' Resetting the Id means the tick handler no longer finds a match for the previous document,
    ' so that document is loaded again when it next arrives.
    mstrUltimoIdDocumento = String.Empty
    menmLayoutVisualizzato = enmLayoutProprietaVisualizzato.Nessuno
  End Sub
  ''' <summary>
  ''' Builds the empty structure that CaricaProprietaDocAnteprima fills. Every item is read-only and
  ''' has a label localised through pDsLocalize. The order in which items are added defines the
  ''' 1-based indices used by the fill routine. Adding, removing or moving an item here requires the
  ''' same change to the indices there.
  ''' </summary>
  Private Sub CaricaLayoutDocAnteprima()
    Dim pgc As XtremePropertyGrid.PropertyGridUpdateContext

    With xpgProprieta
      pgc = .BeginUpdate

      ' Clearing first means that calling the routine again replaces the categories rather than
      ' appending a second copy.
      .Categories.Clear()
      ' Only this category is set expanded. The print-settings category keeps the control's
      ' default state.
      With .AddCategory(pDsLocalize.GetString(enmLayoutCategorie.lc_Antreprima))
        .Expanded = True

        ' AddChildItem returns the new item, so ReadOnly is set on it directly. These are children
        ' 1 to 3 of the category.
        .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Identificativo)).ReadOnly = True
        .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Funzione)).ReadOnly = True
        .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Descrizione)).ReadOnly = True

        ' A PropertyItemCategory item acts as a group. Because the With block targets the returned
        ' group, the AddChildItem calls inside it add nested children rather than siblings.
        With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_VelviDor))
          .ReadOnly = True

          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Licenza)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_MAC)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_IP)).ReadOnly = True
        End With

        With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_Intestatario))
          .ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Codice)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Descrizione)).ReadOnly = True
        End With

        ' The Specifiche group. The 21 direct children added below are the positions that the fill
        ' routine addresses by literal index.
        With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_Specifiche))
          .ReadOnly = True

          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Sigla)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_DittaOrigine)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_DittaDestinazione)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Suddivisione)).ReadOnly = True

          With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_Lingua))
            .ReadOnly = True
            .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Codice)).ReadOnly = True
            .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Descrizione)).ReadOnly = True
          End With

          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_FormatoPagina)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Utente)).ReadOnly = True
          ' The IP label is added a second time here, as position 8 of the Specifiche group.
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_IP)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_DataOriginale)).ReadOnly = True
          ' Position 10. It is filled from the Data element, not from an element named after this
          ' label.
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_DataBradaren)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_RighePagina)).ReadOnly = True

          With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_Intestazione))
            .ReadOnly = True
            .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Codice)).ReadOnly = True
            .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Descrizione)).ReadOnly = True
          End With

          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_OttimizzaAreaPagina)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_LetturaFacilitata)).ReadOnly = True

          With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_Tipo))
            .ReadOnly = True
            .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Codice)).ReadOnly = True
            .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Descrizione)).ReadOnly = True
          End With

          With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_Errore))
            .ReadOnly = True
            .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Codice)).ReadOnly = True
            .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Descrizione)).ReadOnly = True
          End With

          With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_Bloccato))
            .ReadOnly = True
            .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Codice)).ReadOnly = True
            .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Descrizione)).ReadOnly = True
          End With

          With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_FileIntestazione))
            .ReadOnly = True
            .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_FilePercorso)).ReadOnly = True
            .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_FileNome)).ReadOnly = True
          End With

          With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_FileCorpo))
            .ReadOnly = True
            .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_FilePercorso)).ReadOnly = True
            .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_FileNome)).ReadOnly = True
          End With

          With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_FileScript))
            .ReadOnly = True
            .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_FilePercorso)).ReadOnly = True
            .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_FileNome)).ReadOnly = True
          End With

          ' Position 21, the last child of Specifiche. It contains two ten-item sub-groups,
          ' activation and deactivation, which use identical labels in identical order.
          With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_CatalogoOrigine))
            .ReadOnly = True
            With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_Attivazione))
              .ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Grassetto)).ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Compresso)).ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_DoppiaAltezza)).ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Ripassa)).ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Dodicesimi)).ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_LetterQuality)).ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Sottolineato)).ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_CustomA)).ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_CustomB)).ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_CustomC)).ReadOnly = True
            End With
            With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_Disattivazione))
              .ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Grassetto)).ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Compresso)).ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_DoppiaAltezza)).ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Ripassa)).ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Dodicesimi)).ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_LetterQuality)).ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Sottolineato)).ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_CustomA)).ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_CustomB)).ReadOnly = True
              .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_CustomC)).ReadOnly = True
            End With
          End With

        End With

        ' Added after the Specifiche block closes, so it becomes the seventh child of the first
        ' category. Versione, added after it, is the eighth.
        With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_Coda))
          .ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Codice)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Descrizione)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_DataInserimento)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_DataDaGenerare)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_DataInGenerazione)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_DataElaborazione)).ReadOnly = True
        End With

        .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Versione)).ReadOnly = True
      End With

      ' The second category, reached in the fill routine as Categories(2). It holds three plain
      ' items followed by five groups of two items each.
      With .AddCategory(pDsLocalize.GetString(enmLayoutCategorie.lc_StampaProprieta))
        .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Numero)).ReadOnly = True
        .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Stampante)).ReadOnly = True
        .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Copie)).ReadOnly = True

        With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_Dimensione))
          .ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Codice)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Descrizione)).ReadOnly = True
        End With

        With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_Orientamento))
          .ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Codice)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Descrizione)).ReadOnly = True
        End With

        With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_Alimentazione))
          .ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Codice)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Descrizione)).ReadOnly = True
        End With

        With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_Fascicolazione))
          .ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Codice)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Descrizione)).ReadOnly = True
        End With

        With .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemCategory, pDsLocalize.GetString(enmLayoutCategorie.lc_FronteRetro))
          .ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Codice)).ReadOnly = True
          .AddChildItem(XtremePropertyGrid.PropertyItemType.PropertyItemString, pDsLocalize.GetString(enmLayoutProprieta.lp_Descrizione)).ReadOnly = True
        End With
      End With

      .EndUpdate(pgc)
    End With

    ' The flag is set only after the layout is complete. The fill routine reads it to decide
    ' whether the layout must be rebuilt.
    menmLayoutVisualizzato = enmLayoutProprietaVisualizzato.DocAnteprima
  End Sub
  ''' <summary>
  ''' Acts as a one-shot, deferred load of the object last assigned to Oggetto. The Id is compared
  ''' on the object's Proprieta.Id, not on the Id element in its XML. An object that is not a
  ''' DsDocAnteprima, or whose Id matches the last one, is left in mDocumento and the grid is
  ''' unchanged.
  ''' </summary>
  Private Sub tmrAggiorna_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrAggiorna.Tick
    Dim DocAnteprima As DsDocAnteprima


    ' Disabling the timer first makes each assignment produce at most one load. The timer runs
    ' again only when Oggetto is set.
    tmrAggiorna.Enabled = False

    If TypeOf mDocumento Is DsDocAnteprima Then
      DocAnteprima = mDocumento
      ' Suppose a document with Id A is loaded and then another instance with Id A is assigned.
      ' The check fails, so the grid keeps the earlier values even if other fields differ.
      If mstrUltimoIdDocumento <> DocAnteprima.Proprieta.Id Then
        ' The Id is stored before loading. If loading throws, the same Id is still recorded, so an
        ' identical document is skipped on later ticks.
        mstrUltimoIdDocumento = DocAnteprima.Proprieta.Id
        Call CaricaProprietaDocAnteprima(DocAnteprima)
        ' The object is released only after a successful load. After this, the Oggetto getter
        ' returns Nothing.
        mDocumento = Nothing
      End If
    End If
  End Sub
End Class
