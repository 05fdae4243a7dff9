' A list of page items drives a companion document form. Selecting an item, by click or by typed
' page number, copies the item's Tag into the form's NomeFile, calls ApriImmagine, and then
' refreshes the page-navigation controls on the form's command bar. The document form must be
' assigned through the frmDocumento property first, because the navigation methods use it without
' a Nothing check. FileArray reads the same Tags to build the list of page files for printing.
Imports System.Drawing.Printing
Imports XtremeSuiteControls
Imports XtremeCommandBars

Public Class frmMiniature
    ''' <summary>
    ''' Document form that shows the selected page and owns the command bar xcbMain that these
    ''' methods update.
    ''' </summary>
    Private mfrmDocumento As frmDocumento
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata InitializeComponent().

    End Sub
    Public Property frmDocumento() As frmDocumento
        Get
            Return mfrmDocumento
        End Get
        Set(ByVal Value As frmDocumento)
            mfrmDocumento = Value
        End Set
    End Property
    Public Sub NuovaPagina(ByVal NomeFilePagina As String, ByVal DirectoryDocumento As String)

    End Sub
    Public Sub MostraPagina()
        If lvwPagine.SelectedItem IsNot Nothing Then
            mfrmDocumento.NomeFile = lvwPagine.SelectedItem.Tag.ToString
            mfrmDocumento.ApriImmagine()
            AggiornaPaginaCorrente()
        End If
    End Sub
    Public Sub AggiornaPaginaCorrente()
        Dim strTesto As String
        Dim cb As CommandBarControl
        Dim lDim As Integer
        If lvwPagine.SelectedItem IsNot Nothing Then
            With lvwPagine
                ' List item indexes start at 1, so for the third of twelve items the localized
                ' text gets the arguments "3" and "12".
                strTesto = modGenerale.pDsLocalize.GetDescription("str_PaginaDi", New String() {.SelectedItem.Index.ToString, .ListItems.Count.ToString})
            End With
            lDim = strTesto.Length
            With mfrmDocumento.xcbMain
                cb = .FindControl(XTPControlType.xtpControlEdit, modCommandBar.enmToolsID.tid_Pagina_Corrente, False, True)
                ' The edit box is sized at 7 units per character with a floor of 10 characters. A
                ' 14-character text gives a width of 98, and a 6-character text still gives 70.
                If lDim < 10 Then lDim = 10
                cb.Text = strTesto
                cb.Width = 7 * lDim
                cb = Nothing

                ' First and Previous are enabled only past the first item, and Next and Last only
                ' before the final item. With a single page only the edit box stays enabled.
                .FindControl(XTPControlType.xtpControlButton, modCommandBar.enmToolsID.tid_Pagina_Prima, False, True).Enabled = lvwPagine.SelectedItem.Index > 1
                .FindControl(XTPControlType.xtpControlButton, modCommandBar.enmToolsID.tid_Pagina_Precedente, False, True).Enabled = lvwPagine.SelectedItem.Index > 1

                .FindControl(XTPControlType.xtpControlEdit, modCommandBar.enmToolsID.tid_Pagina_Corrente, False, True).Enabled = True

                .FindControl(XTPControlType.xtpControlButton, modCommandBar.enmToolsID.tid_Pagina_Successiva, False, True).Enabled = lvwPagine.SelectedItem.Index < lvwPagine.ListItems.Count
                .FindControl(XTPControlType.xtpControlButton, modCommandBar.enmToolsID.tid_Pagina_Ultima, False, True).Enabled = lvwPagine.SelectedItem.Index < lvwPagine.ListItems.Count
            End With
        Else
            ' With no selection, all navigation controls are disabled, including the page edit
            ' box.
            With mfrmDocumento.xcbMain
                .FindControl(XTPControlType.xtpControlButton, modCommandBar.enmToolsID.tid_Pagina_Prima, False, True).Enabled = False
                .FindControl(XTPControlType.xtpControlButton, modCommandBar.enmToolsID.tid_Pagina_Precedente, False, True).Enabled = False

                .FindControl(XTPControlType.xtpControlEdit, modCommandBar.enmToolsID.tid_Pagina_Corrente, False, True).Enabled = False

                .FindControl(XTPControlType.xtpControlButton, modCommandBar.enmToolsID.tid_Pagina_Successiva, False, True).Enabled = False
                .FindControl(XTPControlType.xtpControlButton, modCommandBar.enmToolsID.tid_Pagina_Ultima, False, True).Enabled = False
            End With
        End If
    End Sub
    Public Sub RecuperaPaginaDaTesto(ByVal strTesto As String)
        Dim intPagina As Integer
        ' There is no Catch, so non-numeric text makes CInt throw. intPagina stays 0, the Finally
        ' block still refreshes the bar, and the exception then reaches the caller.
        Try
            intPagina = CInt(strTesto)
        Finally
            If intPagina > 0 Then
                With lvwPagine
                    ' A number outside 1 to Count leaves the selection unchanged. The refresh
                    ' below then puts the current page's text back into the edit box.
                    If intPagina <= .ListItems.Count Then
                        .ListItems(intPagina).Selected = True
                        MostraPagina()
                    End If
                End With
            End If
            AggiornaPaginaCorrente()
        End Try
    End Sub
    Private Sub lvwPagine_ItemClick(ByVal sender As Object, ByVal e As AxXtremeSuiteControls._DListViewEvents_ItemClickEvent) Handles lvwPagine.ItemClick
        MostraPagina()
    End Sub
    ''' <summary>
    ''' Nothing or AllPages returns every Tag in item order, and CurrentPage returns the document
    ''' form's NomeFile. Any other range takes FromPage to ToPage inclusive: for 2 to 4,
    ''' lngDimension is 2, so three slots hold items 2, 3 and 4.
    ''' </summary>
    Public Function FileArray(ByVal PrinterSettings As System.Drawing.Printing.PrinterSettings) As String()
        If PrinterSettings Is Nothing OrElse PrinterSettings.PrintRange = Printing.PrintRange.AllPages Then
            Dim strResult(lvwPagine.ListItems.Count - 1) As String
            For Each lvi As XtremeSuiteControls.ListViewItem In lvwPagine.ListItems
                ' Index minus one maps the 1-based item index to its 0-based array slot.
                strResult(lvi.Index - 1) = lvi.Tag.ToString
            Next
            Return strResult
        ElseIf PrinterSettings.PrintRange = Printing.PrintRange.CurrentPage Then
            Dim strResult(0) As String
            strResult(0) = mfrmDocumento.NomeFile
            Return strResult
        Else
            Dim lngStart As Integer
            Dim lngDimension As Integer
            With PrinterSettings
                lngDimension = .ToPage - .FromPage
                Dim strResult(lngDimension) As String
                For lngStart = .FromPage To .ToPage
                    strResult(lngStart - .FromPage) = lvwPagine.ListItems.Item(lngStart).Tag.ToString
                Next
                Return strResult
            End With 'PrinterSettings
        End If 'PrinterSettings Is Nothing OrElse PrinterSettings.PrintRange = Printing.PrintRange.AllPages
    End Function
End Class
