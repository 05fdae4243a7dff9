''' <summary>
''' Reads and writes INI files ([Sezione] / Chiave=Valore) the way the Windows profile functions do:
''' sections and keys match without regard to case, values are trimmed and lose enclosing quotes, a
''' missing file, section or key gives the default, and a write creates what is missing.
''' </summary>
Public Class DsFileIni

   Public Function ReadIniString(ByVal FileIni As String, ByVal Sezione As String, ByVal Chiave As String,
                                 Optional ByVal Predefinito As String = "", Optional ByVal Dimensione As Integer = 255) As String
      Dim strValore As String = Predefinito
      Dim righe = LeggiRighe(FileIni)
      Dim intRiga = TrovaChiave(righe, Sezione, Chiave)
      If intRiga >= 0 Then
         strValore = righe(intRiga).Substring(righe(intRiga).IndexOf("="c) + 1).Trim()
         If strValore.Length > 1 AndAlso (strValore.StartsWith("""") AndAlso strValore.EndsWith("""") OrElse
                                          strValore.StartsWith("'") AndAlso strValore.EndsWith("'")) Then
            strValore = strValore.Substring(1, strValore.Length - 2)
         End If
      End If
      If strValore Is Nothing Then strValore = String.Empty
      ' Like the profile functions, the value fits a buffer of Dimensione characters with its terminator.
      If Dimensione > 0 AndAlso strValore.Length > Dimensione - 1 Then strValore = strValore.Substring(0, Dimensione - 1)
      Return strValore
   End Function

   ''' <summary>
   ''' The leading digits of the value, as GetPrivateProfileInt reads them; the default when the key
   ''' is absent.
   ''' </summary>
   Public Function ReadIniNumber(ByVal FileIni As String, ByVal Sezione As String, ByVal Chiave As String,
                                 Optional ByVal Predefinito As Integer = 0) As Integer
      Dim strValore = ReadIniString(FileIni, Sezione, Chiave, Nothing)
      If strValore = String.Empty Then Return Predefinito
      Return CInt(Val(strValore))
   End Function

   ''' <summary>
   ''' A value that is not a date throws InvalidCastException, so callers can tell a damaged file.
   ''' </summary>
   Public Function ReadIniDate(ByVal FileIni As String, ByVal Sezione As String, ByVal Chiave As String) As Date
      Return CDate(ReadIniString(FileIni, Sezione, Chiave))
   End Function

   ''' <summary>
   ''' "1", "-1", "True", "Vero", "Si" and "Yes" are true; any other number or word is false.
   ''' </summary>
   Public Function ReadIniBoolean(ByVal FileIni As String, ByVal Sezione As String, ByVal Chiave As String,
                                  Optional ByVal Predefinito As Boolean = False) As Boolean
      Dim strValore = ReadIniString(FileIni, Sezione, Chiave, Nothing)
      If strValore = String.Empty Then Return Predefinito
      Select Case strValore.ToLowerInvariant()
         Case "true", "vero", "si", "sì", "yes" : Return True
         Case Else : Return Val(strValore) <> 0
      End Select
   End Function

   Public Sub WriteIniString(ByVal FileIni As String, ByVal Sezione As String, ByVal Chiave As String, ByVal Valore As String)
      Dim righe = LeggiRighe(FileIni)
      Dim intRiga = TrovaChiave(righe, Sezione, Chiave)
      If intRiga >= 0 Then
         righe(intRiga) = Chiave & "=" & Valore
      Else
         Dim intSezione = TrovaSezione(righe, Sezione)
         If intSezione < 0 Then
            righe.Add("[" & Sezione & "]")
            righe.Add(Chiave & "=" & Valore)
         Else
            ' After the last key of the section, before the blank lines that close it.
            Dim intFine = intSezione + 1
            For intI = intSezione + 1 To righe.Count - 1
               If righe(intI).TrimStart().StartsWith("[") Then Exit For
               If righe(intI).Trim() <> String.Empty Then intFine = intI + 1
            Next
            righe.Insert(intFine, Chiave & "=" & Valore)
         End If
      End If
      File.WriteAllLines(FileIni, righe, System.Text.Encoding.Default)
   End Sub

   Private Shared Function LeggiRighe(ByVal FileIni As String) As List(Of String)
      If String.IsNullOrEmpty(FileIni) OrElse Not File.Exists(FileIni) Then Return New List(Of String)
      Return New List(Of String)(File.ReadAllLines(FileIni, System.Text.Encoding.Default))
   End Function

   Private Shared Function TrovaSezione(ByVal righe As List(Of String), ByVal Sezione As String) As Integer
      For intI = 0 To righe.Count - 1
         Dim strRiga = righe(intI).Trim()
         If strRiga.StartsWith("[") AndAlso strRiga.EndsWith("]") AndAlso
            String.Equals(strRiga.Substring(1, strRiga.Length - 2).Trim(), Sezione, StringComparison.OrdinalIgnoreCase) Then Return intI
      Next
      Return -1
   End Function

   Private Shared Function TrovaChiave(ByVal righe As List(Of String), ByVal Sezione As String, ByVal Chiave As String) As Integer
      Dim intSezione = TrovaSezione(righe, Sezione)
      If intSezione < 0 Then Return -1
      For intI = intSezione + 1 To righe.Count - 1
         Dim strRiga = righe(intI).Trim()
         If strRiga.StartsWith("[") Then Exit For
         Dim intUguale = strRiga.IndexOf("="c)
         If intUguale > 0 AndAlso Not strRiga.StartsWith(";") AndAlso
            String.Equals(strRiga.Substring(0, intUguale).Trim(), Chiave, StringComparison.OrdinalIgnoreCase) Then Return intI
      Next
      Return -1
   End Function

End Class

''' <summary>
''' The creatable class of the INI reader; callers hold it as DsFileIni.
''' </summary>
Public Class DsFileIniClass
   Inherits DsFileIni
End Class
