''' <summary>
''' A small borderless notice shown above the bottom-right corner of the screen's working area, with
''' a text and up to two link buttons. A click on a button raises ButtonLeftClick (first button) or
''' ButtonRightClick (second) and closes the notice.
''' </summary>
Public Class AlertPopup
    Inherits Form

    Public Event ButtonLeftClick(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ButtonRightClick(ByVal sender As Object, ByVal e As EventArgs)

    Private ReadOnly mlblTesto As New Label With {.Location = New Point(12, 12), .Size = New Size(276, 70)}
    Private WithEvents mlnkSinistro As New LinkLabel With {.AutoSize = True, .Visible = False}
    Private WithEvents mlnkDestro As New LinkLabel With {.AutoSize = True, .Visible = False}

    Public Shared Function NewDcPopup() As AlertPopup
        Return New AlertPopup
    End Function

    Private Sub New()
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.Manual
        ShowInTaskbar = False
        TopMost = True
        BackColor = SystemColors.Info
        ClientSize = New Size(300, 120)
        Controls.AddRange(New Control() {mlblTesto, mlnkSinistro, mlnkDestro})
    End Sub

    Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Shows the text with the first two captions as buttons; the buttons stand at the bottom right,
    ''' the first to the left of the second.
    ''' </summary>
    Public Sub ShowDcPopup(ByVal Testo As String, ByVal ParamArray Pulsanti() As String)
        mlblTesto.Text = Testo
        Dim intX = ClientSize.Width - 12
        For intI = Math.Min(Pulsanti.Length, 2) - 1 To 0 Step -1
            Dim lnk = If(intI = 0, mlnkSinistro, mlnkDestro)
            lnk.Text = Pulsanti(intI)
            lnk.Visible = True
            intX -= lnk.PreferredWidth
            lnk.Location = New Point(intX, ClientSize.Height - 12 - lnk.PreferredHeight)
            intX -= 12
        Next
        Dim rctArea = Screen.PrimaryScreen.WorkingArea
        Location = New Point(rctArea.Right - Width - 8, rctArea.Bottom - Height - 8)
        Show()
    End Sub

    Private Sub mlnkSinistro_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles mlnkSinistro.LinkClicked
        Hide()
        RaiseEvent ButtonLeftClick(Me, EventArgs.Empty)
        Close()
    End Sub

    Private Sub mlnkDestro_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles mlnkDestro.LinkClicked
        Hide()
        RaiseEvent ButtonRightClick(Me, EventArgs.Empty)
        Close()
    End Sub

End Class
