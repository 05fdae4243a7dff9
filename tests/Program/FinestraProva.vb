' 002: what the tests of the main window share: the DocumentClient form made (not shown) on a work folder of its own,
' every setting given back afterwards, private members reached by name, message boxes answered by a timer.
Imports System.Configuration
Imports System.Reflection
Imports System.Windows.Forms

Public MustInherit Class FinestraProva
   Implements IDisposable

   Protected Const mcstFlags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
   Private ReadOnly mstrLavoro As String = Path.Combine(Path.GetTempPath(), "FinestraProva" & Guid.NewGuid().ToString("N"))
   Private ReadOnly mSalvate As New Dictionary(Of String, Object)
   Private Shared ReadOnly mfiLog As FieldInfo = GetType(Global.VelviDor.DocumentClient).Assembly.GetType("VelviDor.modGenerale").GetField("pDsLog")
   Private ReadOnly mLog As Object = mfiLog.GetValue(Nothing)
   Protected ReadOnly mForm As Global.VelviDor.DocumentClient
   Protected ReadOnly mMessaggi As New List(Of Form)
   Private mRisposta As New Timer

   Protected Sub New()
      With Global.VelviDor.My.MySettings.Default
         For Each p As SettingsProperty In .Properties
            mSalvate(p.Name) = .Item(p.Name)
         Next
         .PercorsoLavoro = mstrLavoro
         ' The server list of the toolbar is asked of a closed port.
         .DsNetDiscoveryServerUrl = "http://127.0.0.1:1"
         Directory.CreateDirectory(.DirectoryCorpi)
         mfiLog.SetValue(Nothing, New FenroDor.Log.DsLog(mstrLavoro, "test"))
      End With
      mForm = New Global.VelviDor.DocumentClient()
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      mRisposta.Dispose()
      mForm.Dispose()
      mfiLog.SetValue(Nothing, mLog)
      For Each s In mSalvate
         Global.VelviDor.My.MySettings.Default.Item(s.Key) = s.Value
      Next
      Directory.Delete(mstrLavoro, True)
   End Sub

   Protected Sub Chiama(ByVal Metodo As String)
      GetType(Global.VelviDor.DocumentClient).GetMethod(Metodo, mcstFlags, Nothing, Type.EmptyTypes, Nothing).Invoke(mForm, Nothing)
   End Sub

   ''' <summary>A control of the form (its Friend WithEvents members are properties).</summary>
   Protected Function Membro(ByVal Nome As String) As Object
      Return GetType(Global.VelviDor.DocumentClient).GetProperty(Nome, mcstFlags).GetValue(mForm)
   End Function

   Protected Function Documenti() As String
      Return Global.VelviDor.My.MySettings.Default.DirectoryDocumenti
   End Function

   Protected Sub Intestazione(ByVal Nome As String, ByVal Id As String, ByVal Data As String)
      File.WriteAllLines(Path.Combine(Documenti(), Nome & ".dsa"), {"[Proprieta]", "Id=" & Id, "Descrizione=Doc " & Id, "Data=" & Data})
   End Sub

   ''' <summary>Answers every message box shown from now on with Risposta and records each one.</summary>
   Protected Sub Rispondi(ByVal Risposta As DialogResult)
      mRisposta.Dispose()
      mRisposta = New Timer With {.Interval = 100}
      AddHandler mRisposta.Tick, Sub()
                            For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name.Contains("MessageBox")).ToList()
                               If Not mMessaggi.Contains(f) Then mMessaggi.Add(f)
                               f.DialogResult = Risposta
                            Next
                         End Sub
      mRisposta.Start()
   End Sub

   Protected Function Report() As AxXtremeReportControl.AxReportControl
      Return CType(Membro("xrpDocumenti"), AxXtremeReportControl.AxReportControl)
   End Function

   Protected Function Records() As List(Of XtremeReportControl.ReportRecord)
      Return Report().Records.Cast(Of XtremeReportControl.ReportRecord)().ToList()
   End Function
End Class
