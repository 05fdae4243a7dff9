' Shows a document's script file in a web browser control. Setting Proprieta restarts tmrAggiorna,
' and its next tick either loads the file once for each new document Id or blanks the browser when
' no properties are set.
Option Explicit On
Option Strict Off

Imports VB = Microsoft.VisualBasic
Imports FenroDor.Log
Imports FenroDor.Localize

Imports System.Drawing.Imaging
Imports System.IO

Public Class frmScript
    Inherits System.Windows.Forms.Form

    Private mProprieta As DsNetDocumenti.DsDocProprieta
    Private mstrUltimoIdDocumento As String

    Public Property Proprieta() As DsNetDocumenti.DsDocProprieta
        Get
            Return mProprieta
        End Get
        Set(ByVal Value As DsNetDocumenti.DsDocProprieta)
            ' Turning the timer off and on again restarts its interval, so only the last value set
            ' before a tick is shown.
            tmrAggiorna.Enabled = False
            mProprieta = Value
            tmrAggiorna.Enabled = True
        End Set
    End Property

    Private Sub CaricaScript(ByRef objDocProprieta As DsNetDocumenti.DsDocProprieta)
        If File.Exists(objDocProprieta.FileScript.File) Then
            wbScript.Navigate(objDocProprieta.FileScript.File)
        Else
            PulisciScript()
        End If
    End Sub

    Public Sub PulisciScript()
        wbScript.DocumentText = "<html></html>"
        ' Clearing the stored Id lets the same document load again after the browser has been
        ' blanked.
        mstrUltimoIdDocumento = String.Empty
    End Sub

    Private Sub tmrAggiorna_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrAggiorna.Tick
        ' Each tick runs only once per assignment, because only the Proprieta setter turns the
        ' timer back on.
        tmrAggiorna.Enabled = False

        If mProprieta IsNot Nothing Then
            If mstrUltimoIdDocumento <> mProprieta.Id Then
                mstrUltimoIdDocumento = mProprieta.Id
                Me.CaricaScript(mProprieta)
                mProprieta = Nothing
            End If
        Else
            PulisciScript()
        End If
    End Sub
End Class
