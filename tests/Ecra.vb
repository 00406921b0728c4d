Imports System.Reflection
Imports Geral

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a fresh database made from src/Seguros.sql, the files under data/, and
''' a user who answers the MsgBoxes that a click opens.
''' </summary>
Module Ecra

    Public Function Dados(ByVal sNome As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", sNome)
    End Function

    ''' <summary>
    ''' Points the program's session at a new database made from Seguros.sql and runs colSql on it.
    ''' </summary>
    Public Sub NovaBase(ParamArray colSql() As String)
        mySession.ConnectionString = "Data Source=" & Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".db")
        Dim oAcesso As New AcessoDados With {.ConectionString = mySession.ConnectionString}
        oAcesso.ExecutaSql(File.ReadAllText(Dados("Seguros.sql")))
        If colSql.Length > 0 Then oAcesso.ExecutaSqlEmTransacao(colSql.ToList())
    End Sub

    ''' <summary>
    ''' The first column of each row that sSql reads, as text.
    ''' </summary>
    Public Function Linhas(ByVal sSql As String) As String()
        Dim oAcesso As New AcessoDados With {.ConectionString = mySession.ConnectionString}
        Return (From oLinha As DataRow In oAcesso.DataTable_Get(sSql).Rows Select CStr(oLinha(0))).ToArray()
    End Function

    ''' <summary>
    ''' Runs acao while a timer answers each MsgBox that opens with the next of colRespostas
    ''' ("Yes", "No" or "OK"), and returns the texts of the MsgBoxes. A MsgBox beyond the
    ''' answers is closed, so that the test fails on its text instead of hanging.
    ''' </summary>
    Public Function Responder(ByVal acao As Action, ParamArray colRespostas() As String) As List(Of String)
        Dim colTextos As New List(Of String)
        Dim colVistas As New List(Of Form)
        Using oRelogio As New Timer With {.Interval = 50}
            AddHandler oRelogio.Tick,
                Sub()
                    For Each oCaixa In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm" And Not colVistas.Contains(f)).ToList()
                        colVistas.Add(oCaixa)
                        colTextos.Add(oCaixa.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oCaixa))
                        If colTextos.Count > colRespostas.Length Then
                            oCaixa.Close()
                        Else
                            oCaixa.Controls.OfType(Of Button).First(Function(b) b.Text = colRespostas(colTextos.Count - 1)).PerformClick()
                        End If
                    Next
                End Sub
            oRelogio.Start()
            acao()
        End Using
        Return colTextos
    End Function

End Module
