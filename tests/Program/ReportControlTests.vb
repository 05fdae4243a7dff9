' 002: modGenerale's report-control helpers (xrcFindRecord, xrcRefresh, xrcSelectAll, xrcInvertSelection) on a report control.
Imports System.Reflection

Public Class ReportControlTests
   Implements IDisposable

   Private ReadOnly mReport As New AxXtremeReportControl.AxReportControl()

   ''' <summary>
   ''' The module is Friend, so it is reached by its name through the program's assembly.
   ''' </summary>
   Private Shared ReadOnly mtModulo As Type = GetType(Global.VelviDor.DocumentClient).Assembly.GetType("VelviDor.modReportControl")

   ''' <summary>Calls a helper of modReportControl (a Friend module) with the report control first.</summary>
   Private Shared Function Xrc(ByVal Nome As String, ByVal ParamArray Argomenti() As Object) As Object
      ' Among the methods of this name, the first one chosen is the one whose first parameter's
      ' element type accepts Argomenti(0), so helpers that take a report and helpers that take a
      ' records collection are told apart.
      Dim m = mtModulo.GetMethods().First(Function(x) x.Name = Nome AndAlso x.GetParameters()(0).ParameterType.GetElementType().IsInstanceOfType(Argomenti(0)))
      ' Trailing parameters that are not given are passed as Type.Missing, so their optional
      ' defaults apply: one argument to a three-parameter helper adds two Type.Missing.
      Return m.Invoke(Nothing, Argomenti.Concat(Enumerable.Repeat(Type.Missing, m.GetParameters().Length - Argomenti.Length)).ToArray())
   End Function

   Private Sub Aggiungi(ByVal Chiave As String)
      ' The key is passed both as the text and as the last argument; Trova_PerChiave reads item
      ' 0's Value and Scelti reads its Tag, and both expect the key.
      Xrc("xrcAddItemText", Xrc("xrcAddRecord", mReport.Records), Chiave, 0, Chiave)
   End Sub

   Public Sub New()
      mReport.Columns.Add(0, "Nome", 80, True)
      For Each strChiave In {"A", "B", "C"}
         Aggiungi(strChiave)
      Next
      ' Rows exist only after Populate, and the tests select through mReport.Rows.
      mReport.Populate()
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      mReport.Dispose()
   End Sub

   Private Function Scelti() As String()
      Return mReport.Rows.Where(Function(r) r.Selected).Select(Function(r) r.Record(0).Tag.ToString).ToArray()
   End Function

   <Fact>
   Public Sub Trova_PerChiave()
      Assert.Equal("B", CType(Xrc("xrcFindRecord", mReport, "B"), XtremeReportControl.ReportRecord)(0).Value)
      Assert.Null(Xrc("xrcFindRecord", mReport, "Z"))
   End Sub

   <Fact>
   Public Sub Aggiorna_TieneLaSelezione()
      mReport.Rows(1).Selected = True
      Aggiungi("D")
      Xrc("xrcRefresh", mReport)
      Assert.Equal(4, mReport.Rows.Count)
      ' Row 1 holds "B"; after adding "D" and refreshing, there are four rows and "B" is still the
      ' only selection.
      Assert.Equal({"B"}, Scelti())
   End Sub

   <Fact>
   Public Sub SelezionaTutto_PoiInverti()
      mReport.Rows(0).Selected = True
      Xrc("xrcInvertSelection", mReport)
      ' With only "A" selected, inverting the selection leaves "B" and "C".
      Assert.Equal({"B", "C"}, Scelti())
      Xrc("xrcSelectAll", mReport)
      Assert.Equal({"A", "B", "C"}, Scelti())
   End Sub
End Class
