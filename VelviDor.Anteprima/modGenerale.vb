''' <summary>
''' Shares program-wide values: grid and extension constants, the single pDsLocalize that the [Enum]
''' Add overloads read texts from, the Windows version read once at module initialization, and an
''' event-log writer whose source is the application title.
''' </summary>
Friend Module modGenerale

    Public Const pcstGrigliaLarghezza As Long = 29              'Rappresenta la griglia 
    Public Const pcstGrigliaAltezza As Long = 50                '(0,25) * (1/2,54) = 0,0984 [cm]

    Public Const pcstEstensioneVettoriale As String = ".vds"
    Public Const pcstEstensioneFilePagina As String = ".dpg"

    Public pDsLocalize As New FenroDor.Localize.DsLocalize
    Public pWindowsVersion As modWindowVersion.enumWindowsVersion = modWindowVersion.GetWindowsVersion()

    Public Sub WriteEventLog(ByVal Message As String, ByVal type As System.Diagnostics.EventLogEntryType)
        System.Diagnostics.EventLog.WriteEntry(My.Application.Info.Title, Message, type)
    End Sub

End Module
