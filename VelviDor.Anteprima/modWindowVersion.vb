' Works out the running Windows edition from the registry's CurrentVersion key under LocalMachine.
' It reads ProductName, upper-cased so matching ignores case, and CurrentBuildNumber, then closes
' the key. It then tests the name for fixed phrases in turn and returns the first match. Server
' phrases are tested before desktop ones, and a name matching none of them gives wv_Unknow.
Imports Microsoft.Win32

Module modWindowVersion

#Region "Enumerazione"
    'Versione di windows
    Public Enum enumWindowsVersion
        wv_Unknow
        wv_32s
        wv_95
        wv_95B
        wv_95C
        wv_98
        wv_98SE
        wv_ME
        wv_NT4
        wv_2000
        wv_2000Server
        wv_2000AdvancedServer
        wv_XP
        wv_2003Server
        wv_Vista
        wv_Seven
        wv_2008Server
        wv_Eight
        wv_2012Server
        wv_Ten
        wv_2016Server
        wv_2019Server
        wv_2022Server
        wv_Eleven
    End Enum

#End Region

#Region "Funzioni"

    'Funzione che ritorna la versione di windows
    Public Function GetWindowsVersion() As enumWindowsVersion

        Dim Key As RegistryKey
        Dim VersioneWindowsInstallato As String

        Key = My.Computer.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", False)
        ' A missing ProductName becomes an empty string, which matches no phrase below and so ends
        ' at wv_Unknow.
        VersioneWindowsInstallato = UCase(Key.GetValue("ProductName", String.Empty).ToString)
        ' Windows 11 still names itself "Windows 10" in ProductName: its builds start at 22000.
        Dim Build As Integer = CInt(Val(Key.GetValue("CurrentBuildNumber", "0").ToString))
        Key.Close()
        ' Confronto is always True, so each test below reduces to whether the name contains the
        ' phrase.
        Dim Confronto As Boolean = True


        If Confronto = (InStr(VersioneWindowsInstallato, "SERVER 2022") > 0) Then Return enumWindowsVersion.wv_2022Server
        If Confronto = (InStr(VersioneWindowsInstallato, "SERVER 2019") > 0) Then Return enumWindowsVersion.wv_2019Server
        If Confronto = (InStr(VersioneWindowsInstallato, "SERVER 2016") > 0) Then Return enumWindowsVersion.wv_2016Server
        If Confronto = (InStr(VersioneWindowsInstallato, "SERVER 2012") > 0) Then Return enumWindowsVersion.wv_2012Server
        If Confronto = (InStr(VersioneWindowsInstallato, "SERVER 2008") > 0) Then Return enumWindowsVersion.wv_2008Server
        If Confronto = (InStr(VersioneWindowsInstallato, "SERVER 2003") > 0) Then Return enumWindowsVersion.wv_2003Server

        If Confronto = (InStr(VersioneWindowsInstallato, "WINDOWS 11") > 0) Then Return enumWindowsVersion.wv_Eleven
        ' For example, "WINDOWS 10 PRO" with build 22631 returns wv_Eleven, and with build 19045
        ' it returns wv_Ten.
        If Confronto = (InStr(VersioneWindowsInstallato, "WINDOWS 10") > 0) Then Return If(Build >= 22000, enumWindowsVersion.wv_Eleven, enumWindowsVersion.wv_Ten)
        If Confronto = (InStr(VersioneWindowsInstallato, "WINDOWS 8") > 0) Then Return enumWindowsVersion.wv_Eight
        If Confronto = (InStr(VersioneWindowsInstallato, "WINDOWS 7") > 0) Then Return enumWindowsVersion.wv_Seven
        If Confronto = (InStr(VersioneWindowsInstallato, "WINDOWS XP") > 0) Then Return enumWindowsVersion.wv_XP

        Return enumWindowsVersion.wv_Unknow

    End Function

#End Region

End Module
