''' <summary>
''' Kind of a log entry; it is written in front of the message.
''' </summary>
Public Enum enmTipoEvento
    Info
    Warning
    tev_SoloLog
End Enum

''' <summary>
''' The program parts that write a log; the name is the component given to DsLog.
''' </summary>
Public Enum enmTipoComponente
    cptCDcNx
End Enum

''' <summary>
''' Appends timestamped entries to "&lt;componente&gt;_yyyyMMdd.log" in the log folder, creating the
''' folder when missing. A failed write is dropped, so logging never stops the caller.
''' </summary>
Public Class DsLog

    Private ReadOnly mstrDirectory As String
    Private ReadOnly mstrComponente As String
    Private Shared ReadOnly mobjLock As New Object

    Public Sub New(ByVal DirectoryLog As String, ByVal Componente As String)
        mstrDirectory = DirectoryLog
        mstrComponente = Componente
    End Sub

    Public Sub EventoLog(ByVal Messaggio As String)
        EventoLog(Messaggio, enmTipoEvento.Info)
    End Sub

    Public Sub EventoLog(ByVal Messaggio As String, ByVal Eccezione As Exception)
        Scrivi("Error", Messaggio & Environment.NewLine & Eccezione.ToString())
    End Sub

    Public Sub EventoLog(ByVal Messaggio As String, ByVal TipoEvento As enmTipoEvento)
        Scrivi(TipoEvento.ToString(), Messaggio)
    End Sub

    Private Sub Scrivi(ByVal Tipo As String, ByVal Messaggio As String)
        Try
            SyncLock mobjLock
                Directory.CreateDirectory(mstrDirectory)
                File.AppendAllText(Path.Combine(mstrDirectory, String.Format("{0}_{1:yyyyMMdd}.log", mstrComponente, Date.Now)),
                                   String.Format("{0:yyyy-MM-dd HH:mm:ss.fff} [{1}] {2}{3}", Date.Now, Tipo, Messaggio, Environment.NewLine))
            End SyncLock
        Catch
        End Try
    End Sub

End Class
