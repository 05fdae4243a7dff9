' Stand-in for DcNetUpdate.exe, the updater of Document Client .NET (a program of its own, not in this project) that
' 002 My/MyApplication.vb starts when a newer package is waiting, with the arguments: the setup folder, the version in
' use, the new version, the next version and the program's path. It waits for the program to end, installs
' "Document Client .NET.msi" from the setup folder through the Windows Installer object (here the stand-in in
' stubs/WindowsInstaller, whose DLL goes beside this program) and starts the program again.
' Under Mono every managed program is named "mono-sgen", so the program is found as the process that started this
' one (its parent, read from Linux's /proc).

Module Aggiornamento

    Sub Main(Argomenti As String())
        Dim CartellaSetup As String = Argomenti(0)
        Dim Programma As String = Argomenti(4).Replace("\"c, Path.DirectorySeparatorChar)
        Console.WriteLine($"DcNetUpdate: {Argomenti(1)} -> {Argomenti(2)}")

        ' Avviato con un percorso unito da "\", sotto Mono cerca le sue librerie nella cartella superiore: le si carica dalla sua.
        Dim Cartella As String = Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, Path.DirectorySeparatorChar))
        AddHandler AppDomain.CurrentDomain.AssemblyResolve,
            Function(s, e)
                Dim Libreria As String = Path.Combine(Cartella, New Reflection.AssemblyName(e.Name).Name & ".dll")
                Return If(File.Exists(Libreria), Reflection.Assembly.LoadFrom(Libreria), Nothing)
            End Function

        ' Attende la fine del programma: il processo padre, se la sua riga di comando lo nomina (altrimenti è già terminato).
        Try
            Dim Padre As Integer = CInt(File.ReadAllText("/proc/self/stat").Split(")"c)(1).Split(" "c)(2))
            If File.ReadAllText($"/proc/{Padre}/cmdline").Contains(Path.GetFileName(Programma)) Then
                Dim Processo As Process = Process.GetProcessById(Padre)
                Do Until Processo.HasExited
                    Threading.Thread.Sleep(200)
                Loop
            End If
        Catch ex As IOException
        Catch ex As ArgumentException
        End Try

        Installa(CartellaSetup & "\Document Client .NET.msi")
        Process.Start(Programma)
    End Sub

    ' A parte: i tipi dello stand-in si caricano quando il metodo è compilato, dopo che Main ha aggiunto il gestore.
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Sub Installa(Pacchetto As String)
        Dim MWI As New WindowsInstaller.Installer
        MWI.UILevel = WindowsInstaller.MsiUILevel.msiUILevelBasic Or WindowsInstaller.MsiUILevel.msiUILevelProgressOnly
        MWI.InstallProduct(Pacchetto, String.Empty)
    End Sub

End Module
