Option Explicit On
Option Strict On

Imports System.Globalization

Imports VB = Microsoft.VisualBasic
Imports FenroDor.Log
Imports FenroDor.Localize

Imports System.Drawing

Public Class frmSplashScreen

    Private Sub frmSplashScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ciInvariante As CultureInfo = CultureInfo.InvariantCulture
        Dim dtmOra As DateTime = Now
        Dim dtmInizioPrimavera, dtmInizioEstate, dtmInizioAutunno, dtmInizioInverno As DateTime
        Dim imgSfondo As Bitmap

        ' Each boundary is built as month/day/year of the current year and parsed with the
        ' invariant culture, so the result does not depend on the user's locale; it is midnight of
        ' that day.
        dtmInizioPrimavera = DateTime.Parse("03/21/" & Format(dtmOra.Year, "####"), ciInvariante)
        dtmInizioEstate = DateTime.Parse("06/21/" & Format(dtmOra.Year, "####"), ciInvariante)
        dtmInizioAutunno = DateTime.Parse("09/23/" & Format(dtmOra.Year, "####"), ciInvariante)
        dtmInizioInverno = DateTime.Parse("12/22/" & Format(dtmOra.Year, "####"), ciInvariante)
        imgSfondo = My.Resources.Inverno_VelviDor_Sfondo_256

        ' The season checks run in calendar order and each later match overrides the earlier one,
        ' so the last boundary passed wins. The comparison is strict, so 21 June at 10:00 gives
        ' summer, and any date before 21 March keeps the default winter image.
        If dtmOra > dtmInizioPrimavera Then imgSfondo = My.Resources.Primavera_VelviDor_Sfondo_256
        If dtmOra > dtmInizioEstate Then imgSfondo = My.Resources.Estate_VelviDor_Sfondo_256
        If dtmOra > dtmInizioAutunno Then imgSfondo = My.Resources.Autunno_VelviDor_Sfondo_256
        If dtmOra > dtmInizioInverno Then imgSfondo = My.Resources.Inverno_VelviDor_Sfondo_256
        ' The holiday checks come after the seasons and override them. For example, 24 December
        ' falls in the 19–26 Christmas range, while 27–31 December and 1 January get the New Year
        ' image.
        If dtmOra.Month = 12 And dtmOra.Day >= 27 Then imgSfondo = My.Resources.Nuovo_Anno_VelviDor_Sfondo_256
        If dtmOra.Month = 1 And dtmOra.Day = 1 Then imgSfondo = My.Resources.Nuovo_Anno_VelviDor_Sfondo_256
        If dtmOra.Month = 2 And (dtmOra.Day >= 8 And dtmOra.Day <= 14) Then imgSfondo = My.Resources.S_Valentino_di_VelviDor_Sfondo_256
        If dtmOra.Month = 3 And (dtmOra.Day >= 2 And dtmOra.Day <= 8) Then imgSfondo = My.Resources.Festa_Della_Donna_VelviDor_256
        If dtmOra.Month = 10 And (dtmOra.Day >= 24 And dtmOra.Day <= 31) Then imgSfondo = My.Resources.Halloween_VelviDor_Sfondo_256
        If dtmOra.Month = 11 And (dtmOra.Day >= 6 And dtmOra.Day <= 11) Then imgSfondo = My.Resources.Compleannoi_VelviDor_Sfondo_256
        If dtmOra.Month = 12 And (dtmOra.Day >= 19 And dtmOra.Day <= 26) Then imgSfondo = My.Resources.Natale_VelviDor_Sfondo_256

        Me.BackgroundImage = imgSfondo

        ' The icon resource is requested at 48x48 and converted to a bitmap for the picture box
        ' background.
        Dim iIcona As New Icon(My.Resources.VelviDor, New Size(48, 48))

        picIcona.BackgroundImage = iIcona.ToBitmap

        Dim objApp As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = My.Application.Info
        Dim objLocalize As New DsLocalize
        Dim arrParam(0) As String

        ' The version string is the only parameter passed to the localized str_Versione text.
        arrParam(0) = objApp.Version.ToString
        lblSocieta.Text = objApp.CompanyName
        lblTitolo.Text = objApp.Title
        lblVersione.Text = objLocalize.GetDescription("str_Versione", arrParam)
        lblCopyright.Text = objApp.Copyright
        objApp = Nothing

        ' The form size and the label positions are set in code during Load.
        Me.Size = New Size(485, 327)
        lblVersione.Location = New System.Drawing.Point(28, 259)
        picLine1.Location = New System.Drawing.Point(34, 297)
        lblCopyright.Location = New System.Drawing.Point(31, 302)

    End Sub

End Class
