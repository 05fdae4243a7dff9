' 004: texts read by key from the Localize resources, their fallbacks and the localized enum converter.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports FenroDor.Localize

Public Class LocalizeTests

   Private Enum enmProva
      <Description("Testo descritto")> ep_Descritto
      ep_Nudo
   End Enum

   Private ReadOnly loc As New DsLocalize()

   <Fact>
   Public Sub GetString_ResourceThenDescriptionThenKey()
      ' The expected results set the lookup order: a resource text first, then the enum's
      ' Description attribute, then a text built from the key.
      Assert.Equal("Download annullato", loc.GetString("str_DownloadAnnullato"))
      Assert.Equal("Vero", loc.GetString(DsLocalize.DsLocalizeCommonBoolean.dslcb_Vero))
      Assert.Equal("Testo descritto", loc.GetString(enmProva.ep_Descritto))
      ' An enum value with neither a resource nor a Description comes back as its type name and
      ' member name joined by an underscore.
      Assert.Equal("enmProva_ep_Nudo", loc.GetString(enmProva.ep_Nudo))
      ' A key missing from the resources is returned as it is, but its placeholders are still
      ' filled: "str_Manca {0}" with "7" gives "str_Manca 7".
      Assert.Equal("str_Manca 7", loc.GetString("str_Manca {0}", "7"))
   End Sub

   <Fact>
   Public Sub ReplaceParam_FillsPlaceholdersInOrder()
      Assert.Equal("Pagina 3 di 9", loc.GetString("str_PaginaDi", "3", "9"))
      ' Fewer parameters than placeholders is not an error: the unfilled "{1}" stays in the text
      ' as it is.
      Assert.Equal("Pagina 3 di {1}", loc.GetString("str_PaginaDi", "3"))
   End Sub

   <Fact>
   Public Sub GetDescription_ButtonKeyOrDescriptionAttribute()
      Assert.Equal("Accetto", loc.GetDescription(DsLocalize.DsLocalizeCommonButton.dslcb_AccettoTermini))
      Assert.Equal("Testo descritto", loc.GetDescription(enmProva.ep_Descritto))
      ' GetDescription also takes a plain key with parameters, filled as in GetString:
      ' "str_Versione" with "1.2" gives "Versione 1.2".
      Assert.Equal("Versione 1.2", loc.GetDescription("str_Versione", "1.2"))
   End Sub

   <Fact>
   Public Sub GetToolTip_ToolTipKeyOrPlainText()
      Assert.Equal("Aggiorna la lista dei documenti disponibili in memoria.", loc.GetToolTip("enmToolsID_tid_Elenco_Aggiorna"))
      Assert.Equal("Nessuno", loc.GetToolTip("enmToolsID_tid_None"))
   End Sub

   <Fact>
   Public Sub GetUI_SetUI_KeyAfterLastUnderscore()
      ' GetUI looks up the part after the last underscore, so "lbl_DimensionePagina" looks up
      ' "DimensionePagina"; a name with no underscore, such as "Titolo", is used whole.
      Assert.Equal("Dimensione pagina", loc.GetUI("lbl_DimensionePagina"))
      Assert.Equal("Titolo", loc.GetUI("Titolo"))
      Dim etichetta As New Label With {.Name = "frm_lbl_Orientamento"}
      loc.SetUI(etichetta)
      Assert.Equal("Orientamento", etichetta.Text)
      etichetta.Name = "lbl_Manca"
      loc.SetUI(etichetta)
      ' A control whose key has no text gets "ui_" before the key, here "ui_Manca".
      Assert.Equal("ui_Manca", etichetta.Text)
   End Sub

   <Fact>
   Public Sub GetEnumValue_RoundTripThroughConverter()
      ' The type converter of the enum gives its localized text, which GetEnumValue must map back
      ' to the same member.
      Dim testo As String = TypeDescriptor.GetConverter(GetType(DsLocalize.DsLocalizeCommonSiNo)).ConvertToString(DsLocalize.DsLocalizeCommonSiNo.dslcyn_No)
      Assert.Equal("No", testo)
      Assert.Equal(DsLocalize.DsLocalizeCommonSiNo.dslcyn_No, loc.GetEnumValue(testo, GetType(DsLocalize.DsLocalizeCommonSiNo)))
      ' A text that matches no member gives Nothing, not an exception.
      Assert.Null(loc.GetEnumValue("Forse", GetType(DsLocalize.DsLocalizeCommonSiNo)))
      Assert.Equal(DsLocalize.DsLocalizeLinguaBradarenShort.dsllps_Francese, loc.GetEnumValue("FR", GetType(DsLocalize.DsLocalizeLinguaBradarenShort)))
   End Sub

End Class
