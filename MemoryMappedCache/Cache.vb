''' <summary>
''' A small store of handles shared by every process that opens it under the same name, so a second
''' copy of the program can find the first one's main window. Mono does not share named memory maps
''' between processes, so the entries live in "&lt;name&gt;.cache" in the temporary folder, one
''' "key=value" line each; every call reads or writes the file at once.
''' </summary>
Public Class Cache
    Implements IDisposable

    Private ReadOnly mstrFile As String

    Public Sub New(ByVal Nome As String)
        mstrFile = Path.Combine(Path.GetTempPath(), Nome & ".cache")
    End Sub

    Public Sub Assign(ByVal Chiave As String, ByVal Valore As IntPtr)
        Dim voci = Leggi()
        voci(Chiave) = Valore.ToInt64()
        Scrivi(voci)
    End Sub

    Public Sub Remove(ByVal Chiave As String)
        Dim voci = Leggi()
        If voci.Remove(Chiave) Then Scrivi(voci)
    End Sub

    ''' <summary>
    ''' IntPtr.Zero when nothing is stored under the key.
    ''' </summary>
    Public Function Contents(ByVal Chiave As String) As IntPtr
        Dim lngValore As Long
        If Leggi().TryGetValue(Chiave, lngValore) Then Return New IntPtr(lngValore)
        Return IntPtr.Zero
    End Function

    Private Function Leggi() As Dictionary(Of String, Long)
        Dim voci As New Dictionary(Of String, Long)
        If File.Exists(mstrFile) Then
            For Each strRiga In File.ReadAllLines(mstrFile)
                Dim intUguale = strRiga.LastIndexOf("="c)
                If intUguale > 0 Then voci(strRiga.Substring(0, intUguale)) = CLng(strRiga.Substring(intUguale + 1))
            Next
        End If
        Return voci
    End Function

    Private Sub Scrivi(ByVal voci As Dictionary(Of String, Long))
        Dim righe As New List(Of String)
        For Each voce In voci
            righe.Add(voce.Key & "=" & voce.Value.ToString())
        Next
        File.WriteAllLines(mstrFile, righe)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
