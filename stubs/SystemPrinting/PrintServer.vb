' Stand-in for the print queue list of System.Printing (PrintServer.GetPrintQueues, PrintQueue.Name,
' PrintQueue.QueuePort.Name), which Mono lacks. It answers from this machine's print system: the
' printers System.Drawing knows (CUPS under Mono) and the device URI "lpstat -v" gives for each.

''' <summary>
''' The print server of this machine.
''' </summary>
Public Class PrintServer

    ''' <summary>
    ''' One queue per installed printer; its port is the printer's device from "lpstat -v", or the
    ''' printer name when lpstat does not name one.
    ''' </summary>
    Public Function GetPrintQueues() As PrintQueueCollection
        Dim porte = PorteCups()
        Dim code As New PrintQueueCollection
        For Each strStampante As String In Drawing.Printing.PrinterSettings.InstalledPrinters
            Dim strPorta As String = Nothing
            If Not porte.TryGetValue(strStampante, strPorta) Then strPorta = strStampante
            code.Add(New PrintQueue(strStampante, strPorta))
        Next
        Return code
    End Function

    ''' <summary>
    ''' "device for NAME: URI" lines of "lpstat -v"; none when lpstat is missing or the scheduler is
    ''' down.
    ''' </summary>
    Private Shared Function PorteCups() As Dictionary(Of String, String)
        Dim porte As New Dictionary(Of String, String)
        Try
            Dim psi As New Diagnostics.ProcessStartInfo("lpstat", "-v") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
            Using p = Diagnostics.Process.Start(psi)
                Dim strTesto = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                For Each strRiga In strTesto.Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                    Dim m = Text.RegularExpressions.Regex.Match(strRiga, "^device for (.+?): (.+)$")
                    If m.Success Then porte(m.Groups(1).Value) = m.Groups(2).Value.Trim()
                Next
            End Using
        Catch ex As ComponentModel.Win32Exception
        End Try
        Return porte
    End Function

End Class

Public Class PrintQueueCollection
    Inherits List(Of PrintQueue)
End Class

Public Class PrintQueue

    Public ReadOnly Property Name As String
    Public ReadOnly Property QueuePort As PrintPort

    Public Sub New(ByVal Name As String, ByVal Porta As String)
        Me.Name = Name
        QueuePort = New PrintPort(Porta)
    End Sub

End Class

Public Class PrintPort

    Public ReadOnly Property Name As String

    Public Sub New(ByVal Name As String)
        Me.Name = Name
    End Sub

End Class
