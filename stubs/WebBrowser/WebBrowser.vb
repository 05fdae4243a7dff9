' Stand-in for the page renderer behind the Windows Forms WebBrowser (MSHTML), which Mono lacks (its
' WebBrowser needs Gecko and shows nothing without it). It shows the text of the page: tags dropped,
' line-breaking tags as new lines, entities decoded; no layout, images or scripts.
Imports System.Text.RegularExpressions

''' <summary>
''' A read-only text box that shows the text of the page it is given.
''' </summary>
Public Class WebBrowser
    Inherits TextBox

    Private mstrDocumento As String = String.Empty

    Public Sub New()
        Multiline = True
        [ReadOnly] = True
        ScrollBars = ScrollBars.Both
        WordWrap = False
    End Sub

    ''' <summary>Shows the page in the file Percorso.</summary>
    Public Sub Navigate(ByVal Percorso As String)
        DocumentText = IO.File.ReadAllText(Percorso)
    End Sub

    ''' <summary>The HTML of the page; setting it shows its text.</summary>
    Public Property DocumentText As String
        Get
            Return mstrDocumento
        End Get
        Set(ByVal value As String)
            mstrDocumento = If(value, String.Empty)
            Dim strTesto = Regex.Replace(mstrDocumento, "<(script|style)\b.*?</\1\s*>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            strTesto = Regex.Replace(strTesto, "<(br|/p|/div|/tr|/li|/h[1-6]|/title)\b[^>]*>", vbCrLf, RegexOptions.IgnoreCase)
            Text = Net.WebUtility.HtmlDecode(Regex.Replace(strTesto, "<[^>]*>", "")).Trim()
        End Set
    End Property

End Class
