Imports System.Text

Module modGenerale

    ''' <summary>
    ''' The TypeConverter attribute sends component-model conversions of each enum below, such as
    ''' property grid display, through LocalizedEnumConverter.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(FenroDor.Localize.LocalizedEnumConverter))>
    Public Enum enmDcPdfTipoConversione
        dcptc_Vettoriale
        dcptc_Raster
    End Enum

    <System.ComponentModel.TypeConverter(GetType(FenroDor.Localize.LocalizedEnumConverter))>
    Public Enum enmDcPdfCompressione
        dcpc_None
        dcpc_Flate
    End Enum

    <System.ComponentModel.TypeConverter(GetType(FenroDor.Localize.LocalizedEnumConverter))>
    Public Enum enmDcPdfPosizioneVerticale
        dcppv_Alto
        dcppv_Centro
        dcppv_Basso
    End Enum

    <System.ComponentModel.TypeConverter(GetType(FenroDor.Localize.LocalizedEnumConverter))>
    Public Enum enmDcPdfPosizioneOrizzontale
        dcppo_Sinistra
        dcppo_Centro
        dcppo_Destra
    End Enum

    <System.ComponentModel.TypeConverter(GetType(FenroDor.Localize.LocalizedEnumConverter))>
    Public Enum DsLocalizePageSize
        dslps_UserDefined = 0
        dslps_A4 = 2
        dslps_A3 = 3
        dslps_B5 = 5
        dslps_B4 = 8
        dslps_A5 = 9
    End Enum

    ''' <summary>
    ''' Shared instance, created when the module is first used; NormalizzaNomeDocumento reads its
    ''' untitled fallback name from it.
    ''' </summary>
    Public pDsLocalize As FenroDor.Localize.DsLocalize = New FenroDor.Localize.DsLocalize()
    Public Const pcstEstensioneFilePdf As String = ".pdf"

    ''' <summary>
    ''' Passing Nothing throws on the first Replace; the result never keeps a path separator, so it
    ''' is a bare name.
    ''' </summary>
    Public Function NormalizzaNomeDocumento(ByVal NomeDocumento As String) As String
        Dim strNome As String

        ' Separators and plus become "-" and the characters below are removed, so "A/B+C:D?"
        ' becomes "A-B-CD".
        strNome = NomeDocumento.Replace("\", "-")
        strNome = strNome.Replace("/", "-")
        strNome = strNome.Replace("+", "-")
        ' Replace with Nothing deletes the character, so "a:b" becomes "ab".
        strNome = strNome.Replace(":", Nothing)
        strNome = strNome.Replace("*", Nothing)
        strNome = strNome.Replace("?", Nothing)
        strNome = strNome.Replace("""", Nothing)
        strNome = strNome.Replace("<", Nothing)
        strNome = strNome.Replace(">", Nothing)
        strNome = strNome.Replace("|", Nothing)

        ' An empty or all-space result falls back to the localized untitled name; other names keep
        ' their spaces.
        If (strNome.Trim = String.Empty) Then
            strNome = pDsLocalize.GetString("str_SenzaNome")
        End If

        Return strNome

    End Function

End Module
