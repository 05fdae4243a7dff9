' Edits the print settings of one or more sheet ini files at once, through a single property grid.
' The caller passes the paths through FilesHds before the form loads. On load, LoadLayout reads
' the "Proprieta" and "Stampa" sections of every sheet and compares each one with the first sheet.
' It then builds the grid, showing the common value where all sheets agree and the Default entry
' where they do not. The printer list, the trays and the printer capabilities come from
' Stampanti.ini under a path in the application settings, and choosing another printer reloads the
' trays and capabilities. OK writes only the settings not left at Default back to every sheet, and
' Ripristina rebuilds the grid from the files.
Imports System.Drawing.Printing

Public Class frmStampaHds

    ''' <summary>
    ''' Paths of the sheet ini files, in the order given to FilesHds. Entry 0 is the reference that
    ''' LoadLayout compares the others with. An empty or unset array makes LoadLayout fail at its
    ''' first read, and its Catch reports the error in a message box.
    ''' </summary>
    Private mstrFilesHds() As String

    ''' <summary>
    ''' Disposes the form together with its controls, including the property grid, as soon as it has
    ''' closed.
    ''' </summary>
    Private Sub frmStampaHds_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Captions are set before LoadLayout builds the grid. The grid height is derived from the form
    ''' height only here, once.
    ''' </summary>
    Private Sub frmStampaHds_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Localize()
        LoadLayout()
        AxPropertyGrid.Height = Me.Height - 85
    End Sub
    ''' <summary>
    ''' The form title is looked up with the form's own Name as the key, so renaming the form
    ''' changes which string is shown.
    ''' </summary>
    Private Sub Localize()
        Me.Text = pDsLocalize.GetString(Me.Name)
        pDsLocalize.SetButton(btnRipristina, FenroDor.Localize.DsLocalize.DsLocalizeCommonButton.dslcb_Ripristina)
        pDsLocalize.SetButton(btnOk, FenroDor.Localize.DsLocalize.DsLocalizeCommonButton.dslcb_Ok)
        pDsLocalize.SetButton(btnAnnulla, FenroDor.Localize.DsLocalize.DsLocalizeCommonButton.dslcb_Annulla)
    End Sub
    ''' <summary>
    ''' The only category; LoadLayout places every property item under it.
    ''' </summary>
    Private Enum enmDcPrintHdsPropertyCategories
        dcphpc_ProprietaDiStampa
    End Enum
	Private Enum enmDcPrintHdsPropertiesError
		[dcphpe_] = 0
	End Enum
	''' <summary>
	''' Ids of the grid items, starting at 100. btnOk drops the first seven characters ("dcphpp_")
	''' of Sigla, Ditta and Suddivisione and uses the rest as ini key names, so those three member
	''' names must keep matching the keys.
	''' </summary>
	Private Enum enmDcPrintHdsPropertyProperties
        'PROPRIETA' DI STAMPA
        dcphpp_Stampante = 100
        dcphpp_Vassoio
        dcphpp_Dimensione
        dcphpp_Orientamento
        dcphpp_Intestazione
        dcphpp_FronteRetro
        dcphpp_Pinzatura
        dcphpp_OttimizzaPagina
        dcphpp_LetturaFacilitata
        dcphpp_Copie
        dcphpp_Sigla
        dcphpp_Ditta
        dcphpp_Suddivisione
        dcphpp_Lingua

    End Enum
    ''' <summary>
    ''' The ini stores the member minus one. For example, ini 0 is dcphd_Automatico, ini 1 is
    ''' dcphd_A4 and ini 5 is dcphd_B5. dcphd_Default (0) is never written; it only marks sheets
    ''' that disagree.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(FenroDor.Localize.LocalizedEnumConverter))> _
    Public Enum enmDcPrintHdsDimensione
        <FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizeBaseMessages.Default))> dcphd_Default = 0
		<FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizeBaseMessages.Auto))> dcphd_Automatico
		<FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizePageSize.dslps_A4))> dcphd_A4
		<FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizePageSize.dslps_A3))> dcphd_A3
		<FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizePageSize.dslps_A5))> dcphd_A5
		<FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizePageSize.dslps_B4))> dcphd_B4
		<FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizePageSize.dslps_B5))> dcphd_B5
    End Enum
	''' <summary>
	''' Stored like Dimensione, shifted by one: ini 0 is Portrait and ini 1 is Landscape.
	''' </summary>
	<System.ComponentModel.TypeConverter(GetType(FenroDor.Localize.LocalizedEnumConverter))> _
	Public Enum enmDcPrintHdsOrientamento
		<FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizeBaseMessages.Default))> dcpho_Default = 0
		<FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizeBaseMessages.Portrait))> dcpho_Portrait
		<FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizeBaseMessages.Landscape))> dcpho_Landscape
	End Enum


	''' <summary>
	''' Stored shifted by one as "TipoIntestazione": ini 0 is Nessuna, 1 is Stampare and 2 is
	''' Prestampata.
	''' </summary>
	<System.ComponentModel.TypeConverter(GetType(FenroDor.Localize.LocalizedEnumConverter))> _
    Public Enum enmDcPrintHdsIntestazione
        <FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizeBaseMessages.Default))> dcphi_Default = 0
		<FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizeBaseMessages.None))> dcphi_Nessuna
		<FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizeBaseMessages.ToPrint))> dcphi_Stampare
		<FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizeBaseMessages.Prestampata))> dcphi_Prestampata
	End Enum

    ''' <summary>
    ''' Unlike the other enums, the ini holds the member value itself with no shift. For example,
    ''' ini 2 is dcphfr_Verticale, and a missing key reads as dcphfr_Singolo. This enum has no
    ''' localized converter attribute.
    ''' </summary>
    Public Enum enmDcPrintHdsFronteRetro
        dcphfr_Default = 0
		dcphfr_Singolo 'fronte singolo
		dcphfr_Verticale 'fronte retro bordo lungo
		dcphfr_Orizzontale 'fronte retro bordo corto
	End Enum

	''' <summary>
	''' Maps an ini flag: 0 reads as No and any other number reads as Si. btnOk writes Si as "1" and
	''' No as "0", and never writes dcphcyn_Default.
	''' </summary>
	<System.ComponentModel.TypeConverter(GetType(FenroDor.Localize.LocalizedEnumConverter))> _
    Public Enum enmDcPrintHdsComboYesNo
        dcphcyn_Default = 0
		<FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizeBaseMessages.Yes))> dcphcyn_Si
		<FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizeBaseMessages.No))> dcphcyn_No
	End Enum
	<System.ComponentModel.TypeConverter(GetType(FenroDor.Localize.LocalizedEnumConverter))> _
	Public Enum enmDcPrintHdsLingua
        dcphl_Default = 0
		<FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizeLinguaBradaren.dsllp_Italano))> dcphl_Italano
		<FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizeLinguaBradaren.dsllp_Inglese))> dcphl_Inglese
		<FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizeLinguaBradaren.dsllp_Francese))> dcphl_Francese
		<FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizeLinguaBradaren.dsllp_Tedesco))> dcphl_Tedesco
		<FenroDor.Localize.LocalizedDescriptionAttribute(CInt(FenroDor.Localize.DsLocalize.DsLocalizeLinguaBradaren.dsllp_Rumeno))> dcphl_Rumeno
	End Enum

	''' <summary>
	''' Rebuilds the whole grid from the files. It can run more than once, at load and from
	''' Ripristina, because it clears the categories and recreates every item. For each setting it
	''' keeps the first sheet's value and a flag saying whether any sheet differs. A flagged setting
	''' is shown as Default, or as the "strPredefinito" entry, so that OK leaves it untouched.
	''' </summary>
	Private Sub LoadLayout()
        Try
            Dim blnStampanteDiversa As Boolean = False
            Dim blnSiglaDiversa As Boolean = False
            Dim blnDittaDiversa As Boolean = False
            Dim blnSuddivisioneDiversa As Boolean = False
            Dim blnLinguaDiversa As Boolean = False

            Dim blnOrientamentoDiverso As Boolean = False

            Dim blnDimensioneDiversa As Boolean = False

            Dim blnAlimentazioneDiversa As Boolean = False

            Dim blnIntestazioneDiversa As Boolean = False

            Dim blnFronteRetroDiverso As Boolean = False

            Dim blnPinzaturaDiversa As Boolean = False

            Dim blnCopieDiverse As Boolean = False

            Dim blnOttimizzaPaginaDiversa As Boolean = False

            Dim strSigla As String
            Dim strDitta As String
            Dim strSuddivisione As String
            Dim strLingua As String
            Dim intTipoIntestazione As enmDcPrintHdsIntestazione
            Dim intOttimizzaFoglio As enmDcPrintHdsComboYesNo
            Dim strStampante As String
            Dim intAlimentazione As Integer
            Dim intOrientamento As enmDcPrintHdsOrientamento
            Dim intDimensione As enmDcPrintHdsDimensione
            Dim intFronteRetro As enmDcPrintHdsFronteRetro
            Dim intPinzatura As enmDcPrintHdsComboYesNo
            Dim intCopie As Integer
            Dim intLanguage As enmDcPrintHdsLingua

            Dim m_DsFileIni As New DsNetFileIni.DsFileIniClass

            Dim intI As Integer
            Dim intLingua As Integer
            Dim strFileIni As String
            Dim strSezione As String

            Dim strLocalSigla As String
            Dim strLocalDitta As String
            Dim strLocalSuddivisione As String
            Dim strLocalLingua As String
            Dim intLocalTipoIntestazione As enmDcPrintHdsIntestazione
            Dim intLocalOttimizzaFoglio As enmDcPrintHdsComboYesNo
            Dim strLocalStampante As String
            Dim intLocalAlimentazione As Integer
            Dim intLocalOrientamento As enmDcPrintHdsOrientamento
            Dim intLocalDimensione As enmDcPrintHdsDimensione
            Dim intLocalFronteRetro As enmDcPrintHdsFronteRetro
            Dim intLocalPinzatura As enmDcPrintHdsComboYesNo
            Dim intLocalCopie As Integer
            Dim intLocalLingua As enmDcPrintHdsLingua


            ' The first sheet gives the reference values. They are read with the same keys and
            ' defaults as in the loop below, so two sheets that both lack a key compare as equal.
            strFileIni = mstrFilesHds(0)
            strSezione = "Proprieta"
            strSigla = m_DsFileIni.ReadIniString(strFileIni, strSezione, "Sigla", String.Empty)
            strDitta = m_DsFileIni.ReadIniString(strFileIni, strSezione, "Ditta", String.Empty)
            strSuddivisione = m_DsFileIni.ReadIniString(strFileIni, strSezione, "Suddivisione", String.Empty)
            strLingua = m_DsFileIni.ReadIniString(strFileIni, strSezione, "Lingua", "IT")
            ' The stored number is shifted up by one to leave 0 for Default. For example,
            ' TipoIntestazione=2 becomes 3, dcphi_Prestampata; a missing key gives 1,
            ' dcphi_Nessuna.
            intTipoIntestazione = m_DsFileIni.ReadIniNumber(strFileIni, strSezione, "TipoIntestazione", 0) + 1
            ' Any nonzero value counts as Si, so 1 and 5 compare as equal in the loop below.
            intOttimizzaFoglio = IIf(m_DsFileIni.ReadIniNumber(strFileIni, strSezione, "OttimizzaFoglio", 0) = 0, enmDcPrintHdsComboYesNo.dcphcyn_No, enmDcPrintHdsComboYesNo.dcphcyn_Si)
            strSezione = "Stampa"
            strStampante = m_DsFileIni.ReadIniString(strFileIni, strSezione, "Stampante", String.Empty)
            intAlimentazione = m_DsFileIni.ReadIniNumber(strFileIni, strSezione, "Alimentazione", 0)
			intOrientamento = m_DsFileIni.ReadIniNumber(strFileIni, strSezione, "Orientamento", 0) + 1
			intDimensione = m_DsFileIni.ReadIniNumber(strFileIni, strSezione, "Dimensione", 0) + 1
            ' No shift here; the stored number is already the enum value, and Singolo is the
            ' fallback when the key is missing.
            intFronteRetro = m_DsFileIni.ReadIniNumber(strFileIni, strSezione, "FronteRetro", enmDcPrintHdsFronteRetro.dcphfr_Singolo)
            intPinzatura = IIf(m_DsFileIni.ReadIniNumber(strFileIni, strSezione, "Pinzatura", 0) = 0, enmDcPrintHdsComboYesNo.dcphcyn_No, enmDcPrintHdsComboYesNo.dcphcyn_Si)
            ' A missing Copie key counts as one copy.
            intCopie = m_DsFileIni.ReadIniNumber(strFileIni, strSezione, "Copie", 1)
            ' The language code is turned into its position in DsLocalizeLinguaBradarenShort plus
            ' one, so that 0 stays free for dcphl_Default.
            intLanguage = CInt(pDsLocalize.GetEnumValue(strLingua, GetType(FenroDor.Localize.DsLocalize.DsLocalizeLinguaBradarenShort))) + 1
            ' The first sheet is the reference. The loop starts at 0, so it compares that sheet
            ' with itself too, and each flag turns True as soon as any sheet differs from the
            ' first. A True flag means the sheets disagree.
            For intI = 0 To mstrFilesHds.Length - 1
                strFileIni = mstrFilesHds(intI)
                strSezione = "Proprieta"
                strLocalSigla = m_DsFileIni.ReadIniString(strFileIni, strSezione, "Sigla", String.Empty)
                strLocalDitta = m_DsFileIni.ReadIniString(strFileIni, strSezione, "Ditta", String.Empty)
                strLocalSuddivisione = m_DsFileIni.ReadIniString(strFileIni, strSezione, "Suddivisione", String.Empty)
                strLocalLingua = m_DsFileIni.ReadIniString(strFileIni, strSezione, "Lingua", "IT")
                intLocalTipoIntestazione = m_DsFileIni.ReadIniNumber(strFileIni, strSezione, "TipoIntestazione", 0) + 1
                intLocalOttimizzaFoglio = IIf(m_DsFileIni.ReadIniNumber(strFileIni, strSezione, "OttimizzaFoglio", 0) = 0, enmDcPrintHdsComboYesNo.dcphcyn_No, enmDcPrintHdsComboYesNo.dcphcyn_Si)
                strSezione = "Stampa"
                strLocalStampante = m_DsFileIni.ReadIniString(strFileIni, strSezione, "Stampante", String.Empty)
                intLocalAlimentazione = m_DsFileIni.ReadIniNumber(strFileIni, strSezione, "Alimentazione", 0)
				intLocalOrientamento = m_DsFileIni.ReadIniNumber(strFileIni, strSezione, "Orientamento", 0) + 1
				intLocalDimensione = m_DsFileIni.ReadIniNumber(strFileIni, strSezione, "Dimensione", 0) + 1
                intLocalFronteRetro = m_DsFileIni.ReadIniNumber(strFileIni, strSezione, "FronteRetro", enmDcPrintHdsFronteRetro.dcphfr_Singolo)
                intLocalPinzatura = IIf(m_DsFileIni.ReadIniNumber(strFileIni, strSezione, "Pinzatura", 0) = 0, enmDcPrintHdsComboYesNo.dcphcyn_No, enmDcPrintHdsComboYesNo.dcphcyn_Si)
                intLocalCopie = m_DsFileIni.ReadIniNumber(strFileIni, strSezione, "Copie", 1)
                intLocalLingua = CInt(pDsLocalize.GetEnumValue(strLocalLingua, GetType(FenroDor.Localize.DsLocalize.DsLocalizeLinguaBradarenShort))) + 1

                ' Flags are only ever set to True, so once one sheet differs the flag stays True
                ' whatever the later sheets hold.
                If strSigla <> strLocalSigla Then blnSiglaDiversa = True
                If strDitta <> strLocalDitta Then blnDittaDiversa = True
                If strSuddivisione <> strLocalSuddivisione Then blnSuddivisioneDiversa = True
                If intLanguage <> intLocalLingua Then blnLinguaDiversa = True
                If intTipoIntestazione <> intLocalTipoIntestazione Then blnIntestazioneDiversa = True
                If intOttimizzaFoglio <> intLocalOttimizzaFoglio Then blnOttimizzaPaginaDiversa = True
                ' Tray bins are defined per printer, so a printer mismatch also flags the tray as
                ' different even if the Alimentazione numbers happen to match.
                If strStampante <> strLocalStampante Then
                    blnStampanteDiversa = True
                    blnAlimentazioneDiversa = True
                End If
                If intAlimentazione <> intLocalAlimentazione Then blnAlimentazioneDiversa = True
                If intOrientamento <> intLocalOrientamento Then blnOrientamentoDiverso = True
                If intDimensione <> intLocalDimensione Then blnDimensioneDiversa = True
                If intFronteRetro <> intLocalFronteRetro Then blnFronteRetroDiverso = True
                If intPinzatura <> intLocalPinzatura Then blnPinzaturaDiversa = True
                If intCopie <> intLocalCopie Then blnCopieDiverse = True
            Next
            If Integer.TryParse(strLingua, intLingua) Then
                Select Case intLingua
				    Case 0
					    strLingua = "IT"
				    Case 1
					    strLingua = "IN"
				    Case 2
					    strLingua = "FR"
				    Case 3
					    strLingua = "TE"
				    Case 4
					    strLingua = "RO"
                    Case Else
                        strLingua = "IT"
                End Select
            End If
            With AxPropertyGrid
                Dim puc As XtremePropertyGrid.PropertyGridUpdateContext
                ' The update context is held until the Finally block, so the grid redraws once
                ' after all the items are added.
                puc = .BeginUpdate()
                Try
                .VisualTheme = CType(8, XtremePropertyGrid.XTPPropertyGridVisualTheme)
                ' Clearing first keeps a reload from stacking a second copy of every item.
                .Categories.Clear()
                .VariableItemsHeight = True
                Dim blnStampanteScelta As Boolean
                Dim prpCat As XtremePropertyGrid.PropertyGridItem = AddCategory(AxPropertyGrid, enmDcPrintHdsPropertyCategories.dcphpc_ProprietaDiStampa)
                ' The single category cannot be collapsed.
                prpCat.Expandable = False


                ' The document printer is taken from the first sheet only when all sheets agree.
                ' Otherwise it is left empty, which matches no list entry, so no printer is
                ' preselected.
                If Not blnStampanteDiversa Then
                    mstrStampanteDocumento = m_DsFileIni.ReadIniString(mstrFilesHds(0), "Stampa", "Stampante", "")
                Else
                    mstrStampanteDocumento = String.Empty
                End If
                ' Val then "000" formatting turns a stored number such as "12" into "012", the
                ' same three-digit form the printer list uses.
                AggiungiListaStampanti(mstrStampanteDocumento, Val(m_DsFileIni.ReadIniString(mstrFilesHds(0), "Stampa", "Numero", "")).ToString("000"))
                ' The printer item's Value is the list position plus one, so blnStampanteScelta is True when an
                ' entry of the list is selected.
                blnStampanteScelta = (Integer.Parse(GetProperty(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Stampante).Value.ToString()) - 1) >= 0
                'Aggiungo il vassoio di stampa
                If blnAlimentazioneDiversa = False AndAlso blnStampanteScelta <> False Then
                    ' This branch runs only when all sheets share the printer and the tray and an
                    ' entry is selected. The first sheet's bin is kept in the tray item's Tag, and
                    ' CaricaListaVassoi selects the entry whose bin matches it. The Tag must be
                    ' set before that call, because CaricaListaVassoi reads it.
                    Dim strAlimentazione As String = m_DsFileIni.ReadIniString(mstrFilesHds(0), "Stampa", "Alimentazione", "")

                    Dim prpItem As XtremePropertyGrid.PropertyGridItem = AddPropertyEnum(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Vassoio, String.Empty)
                    prpItem.Tag = strAlimentazione
                    CaricaListaVassoi(mstrStampanteDocumento)
                Else
                    ' Here the tray item gets an empty Tag and an empty list, since with mixed
                    ' printers no single tray list applies.
                    Dim prpItem As XtremePropertyGrid.PropertyGridItem = AddPropertyEnum(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Vassoio, String.Empty)
                    prpItem.Tag = String.Empty
                    CaricaListaVassoi(String.Empty)
                End If
                ' Each flagged setting falls back to member 0, which btnOk skips when writing. For
                ' example, with two sheets holding Dimensione 0 and 1, the grid shows Default, and
                ' each sheet keeps its own size unless the user picks one.
                If blnDimensioneDiversa Then
					intDimensione = enmDcPrintHdsDimensione.dcphd_Default
                End If

                If blnOrientamentoDiverso Then
                    intOrientamento = enmDcPrintHdsOrientamento.dcpho_Default
                End If

                If blnIntestazioneDiversa Then
                    intTipoIntestazione = enmDcPrintHdsIntestazione.dcphi_Default
                End If

                If blnFronteRetroDiverso Then
                    intFronteRetro = enmDcPrintHdsFronteRetro.dcphfr_Default
                End If

                If blnPinzaturaDiversa Then
                    intPinzatura = enmDcPrintHdsComboYesNo.dcphcyn_Default
                End If
                If blnOttimizzaPaginaDiversa Then
                    intOttimizzaFoglio = enmDcPrintHdsComboYesNo.dcphcyn_Default
                End If

                ' Each list item is loaded with the shifted enum value worked out above.
                AddPropertyList(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Dimensione, intDimensione)
                AddPropertyList(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Orientamento, intOrientamento)
                AddPropertyList(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Intestazione, intTipoIntestazione)
                AddPropertyList(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_FronteRetro, intFronteRetro)
                AddPropertyList(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Pinzatura, intPinzatura)
                AddPropertyList(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_OttimizzaPagina, intOttimizzaFoglio)
                ' A common copy count is shown as a plain number. Mixed counts get a list whose
                ' first entry, "strPredefinito", fails to parse in btnOk, so Copie is then left
                ' unwritten.
                If Not blnCopieDiverse Then
                    AddPropertyNumber(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Copie, intCopie)
                Else
                    ' Only 1 to 9 are offered when the sheets disagree.
                    Dim strarr() As String = {"strPredefinito", "1", "2", "3", "4", "5", "6", "7", "8", "9"}
                    AddPropertyCombo(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Copie, strarr(0), strarr)
                End If

                ' When all sheets agree, the list holds "strPredefinito" plus the common value,
                ' and the common value is selected. Otherwise only "strPredefinito" is offered.
                ' Ditta and Suddivisione below follow the same pattern.
                If Not blnSiglaDiversa Then
                    Dim strarr() As String = {"strPredefinito", m_DsFileIni.ReadIniString(mstrFilesHds(0), "Proprieta", "Sigla", "")}
                    AddPropertyCombo(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Sigla, strarr(1), strarr)
                Else
                    Dim strarr() As String = {"strPredefinito"}
                    AddPropertyCombo(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Sigla, strarr(0), strarr)
                End If
                If Not blnDittaDiversa Then
                    Dim strarr() As String = {"strPredefinito", m_DsFileIni.ReadIniString(mstrFilesHds(0), "Proprieta", "Ditta", "")}
                    AddPropertyCombo(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Ditta, strarr(1), strarr)
                Else
                    Dim strarr() As String = {"strPredefinito"}
                    AddPropertyCombo(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Ditta, strarr(0), strarr)

                End If
                If Not blnSuddivisioneDiversa Then
                    Dim strarr() As String = {"strPredefinito", m_DsFileIni.ReadIniString(mstrFilesHds(0), "Proprieta", "Suddivisione", "")}
                    AddPropertyCombo(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Suddivisione, strarr(1), strarr)
                Else
                    Dim strarr() As String = {"strPredefinito"}
                    AddPropertyCombo(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Suddivisione, strarr(0), strarr)
                End If
                ' A language mismatch shows Default, which btnOk turns into -1 and does not write.
                If blnLinguaDiversa Then
					intLanguage = enmDcPrintHdsLingua.dcphl_Default
                End If
                AddPropertyList(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Lingua, intLanguage)
                ' Printer capabilities are read from the document's printer only when blnStampanteScelta holds.
                ' Otherwise they are read with an empty printer name.
                If blnStampanteScelta Then
                    ConfiguraProprietaStampante(mstrStampanteDocumento)
                Else
                    ConfiguraProprietaStampante(String.Empty)
                End If

                Finally
                ' This closes the update opened by BeginUpdate above, also when building the grid fails.
                .EndUpdate(puc)
                End Try
            End With


        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub AxPropertyGrid_AfterEdit(ByVal sender As Object, ByVal e As AxXtremePropertyGrid._DPropertyGridEvents_AfterEditEvent) Handles AxPropertyGrid.AfterEdit
        ' Setting e.cancel to True would reject the edit; it follows whatever ValidateValue
        ' returns.
        e.cancel = Not ValidateValue(e.item, e.newValue)
    End Sub

    Private Function ValidateValue(ByVal PropertyItem As XtremePropertyGrid.PropertyGridItem, ByVal newValue As String) As Boolean
        ' Returns True for every item and value, so AfterEdit never cancels an edit.
        Return True

    End Function

    ''' <summary>
    ''' Reads every chosen value from the grid once, then writes them into each sheet. Each key is
    ''' written only when its value is a real choice, so sheets keep their own values for anything
    ''' left at Default.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim intLingua As Integer
        Dim intI As Integer
        ' The Default member (0) and the "strPredefinito" entry leave each sheet its own value; the
        ' others are written the way LoadLayout reads them (enum members shifted back by one).
        intLingua = ValoreScelto(enmDcPrintHdsPropertyProperties.dcphpp_Lingua, GetType(enmDcPrintHdsLingua)) - 1
        Dim intDimensione As Integer = ValoreScelto(enmDcPrintHdsPropertyProperties.dcphpp_Dimensione, GetType(enmDcPrintHdsDimensione))
        Dim intOrientamento As Integer = ValoreScelto(enmDcPrintHdsPropertyProperties.dcphpp_Orientamento, GetType(enmDcPrintHdsOrientamento))
        Dim intIntestazione As Integer = ValoreScelto(enmDcPrintHdsPropertyProperties.dcphpp_Intestazione, GetType(enmDcPrintHdsIntestazione))
        Dim intFronteRetro As Integer = ValoreScelto(enmDcPrintHdsPropertyProperties.dcphpp_FronteRetro, GetType(enmDcPrintHdsFronteRetro))
        Dim intPinzatura As Integer = ValoreScelto(enmDcPrintHdsPropertyProperties.dcphpp_Pinzatura, GetType(enmDcPrintHdsComboYesNo))
        Dim intOttimizza As Integer = ValoreScelto(enmDcPrintHdsPropertyProperties.dcphpp_OttimizzaPagina, GetType(enmDcPrintHdsComboYesNo))
        Dim intStampante, intCopie As Integer
        ' The printer value is the list position plus one. When TryParse fails, the variable is
        ' left at 0, so nothing printer-related is written.
        Integer.TryParse(Convert.ToString(GetProperty(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Stampante).Value), intStampante)
        Integer.TryParse(Convert.ToString(GetProperty(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Copie).Value), intCopie)
        ' The tray value is the bin string from CaricaListaVassoi, "0" for the automatic entry.
        Dim strVassoio As String = Convert.ToString(GetProperty(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Vassoio).Value)
        Dim m_DsFileIni As New DsNetFileIni.DsFileIniClass

        For intI = 0 To mstrFilesHds.Length - 1
            Dim strFileIni As String = mstrFilesHds(intI)
            ' Group rows leave no sheet.
            If strFileIni Is Nothing Then Continue For
            With m_DsFileIni
                ' Only a position inside the loaded list is accepted. For example, with three
                ' printers, values 1 to 3 write column 0 to 2 of mstrStampanti: the name as
                ' Stampante and the three-digit code as Numero.
                If intStampante > 0 AndAlso intStampante <= mstrStampanti.GetUpperBound(1) + 1 Then
                    .WriteIniString(strFileIni, "Stampa", "Stampante", mstrStampanti(1, intStampante - 1))
                    .WriteIniString(strFileIni, "Stampa", "Numero", mstrStampanti(0, intStampante - 1))
                    ' The tray is written only together with a printer, because bins belong to
                    ' that printer's section in Stampanti.ini.
                    If strVassoio <> String.Empty Then .WriteIniString(strFileIni, "Stampa", "Alimentazione", strVassoio)
                End If
                If intDimensione > 0 Then .WriteIniString(strFileIni, "Stampa", "Dimensione", (intDimensione - 1).ToString)
                If intOrientamento > 0 Then .WriteIniString(strFileIni, "Stampa", "Orientamento", (intOrientamento - 1).ToString)
                ' FronteRetro is written unshifted, matching how LoadLayout reads it.
                If intFronteRetro > 0 Then .WriteIniString(strFileIni, "Stampa", "FronteRetro", intFronteRetro.ToString)
                ' Written as the 1/0 flag LoadLayout expects; any value other than dcphcyn_Si
                ' writes "0".
                If intPinzatura > 0 Then .WriteIniString(strFileIni, "Stampa", "Pinzatura", If(intPinzatura = enmDcPrintHdsComboYesNo.dcphcyn_Si, "1", "0"))
                If intCopie > 0 Then .WriteIniString(strFileIni, "Stampa", "Copie", intCopie.ToString)
                If intIntestazione > 0 Then .WriteIniString(strFileIni, "Proprieta", "TipoIntestazione", (intIntestazione - 1).ToString)
                If intOttimizza > 0 Then .WriteIniString(strFileIni, "Proprieta", "OttimizzaFoglio", If(intOttimizza = enmDcPrintHdsComboYesNo.dcphcyn_Si, "1", "0"))
                ' Writes the language as its number (0 to 4). A value of -1, which comes from
                ' Default or an unmatched caption, is skipped.
                If intLingua >= 0 Then .WriteIniString(strFileIni, "Proprieta", "Lingua", intLingua.ToString)
                ' The grid is read again for each sheet; the three values are the same on every
                ' pass.
                For Each voce As enmDcPrintHdsPropertyProperties In {enmDcPrintHdsPropertyProperties.dcphpp_Sigla, enmDcPrintHdsPropertyProperties.dcphpp_Ditta, enmDcPrintHdsPropertyProperties.dcphpp_Suddivisione}
                    Dim strValore As String = Convert.ToString(GetProperty(AxPropertyGrid, voce).Value)
                    ' A value equal to the localized "strPredefinito" text counts as "leave
                    ' unchanged". Anything else, including an empty string, is written under the
                    ' key taken from the member name.
                    If strValore <> pDsLocalize.GetString("strPredefinito") Then .WriteIniString(strFileIni, "Proprieta", voce.ToString.Substring(7), strValore)
                Next
            End With
        Next
    End Sub

    ''' <summary>
    ''' The member whose entry the user picked in a list item, read back through the captions
    ''' AddPropertyList gives the list; 0 (Default) when the item still shows the value it was loaded
    ''' with.
    ''' </summary>
    Private Function ValoreScelto(ByVal Id As enmDcPrintHdsPropertyProperties, ByVal Tipo As Type) As Integer
        ' Each member is matched through the key type name, underscore and member name, such as
        ' "enmDcPrintHdsDimensione_dcphd_A4". Renaming an enum or a member therefore changes which
        ' caption it matches.
        Dim strValore As String = Convert.ToString(GetProperty(AxPropertyGrid, Id).Value)
        For Each membro As Object In [Enum].GetValues(Tipo)
            If strValore = pDsLocalize.GetString(Tipo.Name & "_" & membro.ToString) Then Return CInt(membro)
        Next
        ' No caption matched, which btnOk treats the same as Default.
        Return 0
    End Function

    ''' <summary>
    ''' Write-only; it must be set before the form loads, because the Load handler reads the array
    ''' immediately.
    ''' </summary>
    Public WriteOnly Property FilesHds() As String()
        Set(ByVal value As String())
            mstrFilesHds = value
        End Set
    End Property


    ''' <summary>
    ''' Rebuilds the grid from the files on disk, discarding edits not yet saved with OK.
    ''' </summary>
    Private Sub btnRipristina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRipristina.Click
        LoadLayout()
    End Sub
    ''' <summary>
    ''' Printer table with two rows: row 0 holds the three-digit numbers and row 1 the names, one
    ''' column per printer. The printers are columns because ReDim Preserve can only grow the last
    ''' dimension. It starts with 0 columns, so GetUpperBound(1) is -1.
    ''' </summary>
    Private mstrStampanti(,) As String = New String(1, -1) {}
    ''' <summary>
    ''' Printer name shared by all sheets, or empty when they differ. CaricaListaVassoi compares
    ''' against it to decide whether to preselect the stored tray.
    ''' </summary>
    Private mstrStampanteDocumento As String

    ''' <summary>
    ''' Creates the printer item and fills it from the "Stampanti" section. It reloads
    ''' mstrStampanti, which btnOk and ValueChanged later index by list position.
    ''' </summary>
    Private Sub AggiungiListaStampanti(ByVal strStampantePredefinita As String, ByVal strNumeroStampantePredefinita As String)
        Dim prpStampante As XtremePropertyGrid.PropertyGridItem = AddPropertyEnum(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Stampante, String.Empty)
        ' Without a configured path the printer item keeps no entries, and CaricaListaVassoi and
        ' ConfiguraProprietaStampante also do nothing.
        If My.ApplicationSettings.DcSettings.RHdsPercorsoFileStampantiBradaren <> Nothing Then
            Dim strSezione As String = "Stampanti"
            Dim strFileIni As String
            Dim dimVettore As Integer
            Dim strStampante As String
            Dim strNumero As String
            Dim m_DsFileIni As New DsNetFileIni.DsFileIniClass
            Dim lngNumero As Double
            Dim intI As Integer


            strFileIni = My.ApplicationSettings.DcSettings.RHdsPercorsoFileStampantiBradaren & "\Stampanti" & ".ini"
            ' The table is emptied on each call, so reloading through Ripristina does not append
            ' printers twice.
            ReDim mstrStampanti(1, -1)

            ' Keys Stampante1 to Stampante255 are probed one by one. Missing or empty keys are
            ' skipped, so the numbering may have gaps, while the table stays packed.
            For intI = 1 To 255
                strStampante = m_DsFileIni.ReadIniString(strFileIni, strSezione, "Stampante" & intI.ToString, "")
                If strStampante <> String.Empty Then
                    dimVettore = mstrStampanti.GetUpperBound(1) + 1
                    ' Adds one column, keeping the printers already stored.
                    ReDim Preserve mstrStampanti(1, dimVettore)
                    ' A missing NumeroN reads as "000" and is kept as "000". A value such as "7"
                    ' becomes "007".
                    lngNumero = Val(m_DsFileIni.ReadIniString(strFileIni, strSezione, "Numero" & intI.ToString, "000"))
                    strNumero = lngNumero.ToString("000")
                    mstrStampanti(0, dimVettore) = strNumero
                    mstrStampanti(1, dimVettore) = strStampante
                End If
            Next

            With prpStampante.Constraints
                .Clear()
                For intI = 0 To mstrStampanti.GetUpperBound(1)
                    ' The caption is number and name, such as "007) Name". The item value is the
                    ' column index plus one, so 0 never stands for a real printer.
                    .Add(mstrStampanti(0, intI) & ") " & mstrStampanti(1, intI), intI + 1)
                    ' Selects the document printer by exact name match. If several entries share
                    ' that name, the last one wins.
                    If mstrStampanti(1, intI) = strStampantePredefinita Then
                        prpStampante.Value = intI + 1
                        prpStampante.DefaultValue = mstrStampanti(0, intI) & ") " & mstrStampanti(1, intI)
                    End If
                Next
            End With
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the tray list of the printer item for the given printer name, or clears it when the
    ''' name is empty. It reads the Tag on the tray item, so that Tag has to be set first.
    ''' </summary>
    Private Sub CaricaListaVassoi(ByVal strStampante As String)
        Dim prpVassoio As XtremePropertyGrid.PropertyGridItem
        Dim strFileIni As String
        Dim m_DsFileIni As New DsNetFileIni.DsFileIniClass

        If My.ApplicationSettings.DcSettings.RHdsPercorsoFileStampantiBradaren <> Nothing Then


            If strStampante <> String.Empty Then
                strFileIni = My.ApplicationSettings.DcSettings.RHdsPercorsoFileStampantiBradaren & "\Stampanti" & ".ini"

                prpVassoio = GetProperty(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Vassoio)
                Dim prp As XtremePropertyGrid.PropertyGridItem = GetProperty(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Stampante)
                With prpVassoio.Constraints
                    .Clear()
                    ' The automatic entry always comes first, with value "0".
                    .Add("0) " & pDsLocalize.GetString("strAutomatico"), "0")
                    ' At most five trays are read from the printer's own section. A tray with an
                    ' empty name is skipped. Each entry's value is its VassoioN_Bin string.
                    For lngVassoio As Integer = 1 To 5
                        Dim strVassoioIndex As String
                        Dim strValue As String
                        strVassoioIndex = m_DsFileIni.ReadIniString(strFileIni, strStampante, "Vassoio" & lngVassoio.ToString, "")
                        If strVassoioIndex <> String.Empty Then
                            strValue = m_DsFileIni.ReadIniString(strFileIni, strStampante, "Vassoio" & lngVassoio.ToString & "_Bin", "")
                            .Add(lngVassoio.ToString & ") " & strVassoioIndex, strValue)
                            ' The tray stored in the sheets is preselected only for the document
                            ' printer, by comparing bins with the Tag.
                            If strStampante = mstrStampanteDocumento Then
                                If strValue = prpVassoio.Tag.ToString Then
                                    prpVassoio.Value = strValue
                                    prpVassoio.DefaultValue = lngVassoio.ToString & ") " & strVassoioIndex
                                End If
                            End If
                        End If
                    Next

                End With
                ' For any other printer, the tray goes back to 0, the automatic entry.
                If strStampante <> mstrStampanteDocumento Then
                    prpVassoio.Value = 0
                End If
            Else
                ' With no printer, the tray item keeps no entries.
                prpVassoio = GetProperty(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Vassoio)
                prpVassoio.Constraints.Clear()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Locks or unlocks items from the flags in the printer's section; keys that are missing count
    ''' as False. Copie, Sigla, Ditta, Suddivisione, Lingua and the printer item itself are never
    ''' changed here.
    ''' </summary>
    Private Sub ConfiguraProprietaStampante(ByVal strStampante As String)
        Dim m_DsFileIni As New DsNetFileIni.DsFileIniClass

        If My.ApplicationSettings.DcSettings.RHdsPercorsoFileStampantiBradaren <> Nothing Then
            Dim strFileIni As String

            strFileIni = My.ApplicationSettings.DcSettings.RHdsPercorsoFileStampantiBradaren & "\Stampanti" & ".ini"

            Dim bltFronteRetro As Boolean = m_DsFileIni.ReadIniBoolean(strFileIni, strStampante, "FronteRetro", False)
            Dim bltPinzatura As Boolean = m_DsFileIni.ReadIniBoolean(strFileIni, strStampante, "Pinzatura", False)
            Dim bltDos As Boolean = m_DsFileIni.ReadIniBoolean(strFileIni, strStampante, "Dos", False)
            ' Duplex stays editable only if the printer declares FronteRetro and is not flagged
            ' Dos. For example, FronteRetro=True with Dos=True still locks it.
            GetProperty(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_FronteRetro).ReadOnly = (Not bltFronteRetro) Or bltDos
            GetProperty(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Pinzatura).ReadOnly = (Not bltPinzatura) Or bltDos
            ' A Dos printer locks these five items as well as duplex and stapling.
            GetProperty(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Vassoio).ReadOnly = bltDos
            GetProperty(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Dimensione).ReadOnly = bltDos
            GetProperty(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Orientamento).ReadOnly = bltDos
            GetProperty(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_Intestazione).ReadOnly = bltDos
            GetProperty(AxPropertyGrid, enmDcPrintHdsPropertyProperties.dcphpp_OttimizzaPagina).ReadOnly = bltDos

        End If

    End Sub
    ''' <summary>
    ''' Only a change of printer is handled; edits to other items do not reload anything.
    ''' </summary>
    Private Sub AxPropertyGrid_ValueChanged(sender As Object, e As AxXtremePropertyGrid._DPropertyGridEvents_ValueChangedEvent) Handles AxPropertyGrid.ValueChanged
        If e.item.Id = enmDcPrintHdsPropertyProperties.dcphpp_Stampante Then
            ' The item value is the list position plus one. For example, value 3 selects column 2,
            ' and that printer's name drives both the tray list and the capability flags.
            CaricaListaVassoi(mstrStampanti(1, Integer.Parse(e.item.Value.ToString()) - 1))
            ConfiguraProprietaStampante(mstrStampanti(1, Integer.Parse(e.item.Value.ToString()) - 1))
            ' Redraws the grid after the items have been changed.
            AxPropertyGrid.Refresh()
        End If
    End Sub


End Class
