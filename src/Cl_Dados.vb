' Reads and changes rows in the SQL Server tables MovManua, Mensagens, Func1, SegSoc and Mov by
' building SQL text through string concatenation. Text values are passed through SqlTexto before
' being placed inside quotes. Each public method creates its own AcessoDados, gives it
' mySession.ConnectionString, runs one statement or a list of statements, and then drops the
' reference, so calls share no state beyond the session. Read methods return a DataTable, and
' write methods return the Boolean from ExecutaSql or ExecutaSqlEmTransacao. Multi-row writes
' first collect one statement per DataRow and then submit the whole list in a single transactional
' call.
Imports Geral

Public Class Cl_Dados

    ''' <summary>
    ''' Doubles each single quote so a value stays inside its SQL literal, for example O'Brien
    ''' becomes O''Brien. Concatenating with "" turns Nothing into an empty string before the
    ''' replace.
    ''' </summary>
    Private Function SqlTexto(ByVal oValor As Object) As String

        SqlTexto = Replace(oValor & "", "'", "''")

    End Function

    ''' <summary>
    ''' Returns one row per distinct NFunc that has a cdAlt '037' movement in the range. Both bounds
    ''' are inclusive, and style 102 in CONVERT expects the strings in yyyy.mm.dd form. A date-only
    ''' final bound converts to midnight, so later times on that day fall outside the range.
    ''' </summary>
    Public Function LerFuncfromMov(ByVal sDataInicial As String, ByVal sDataFinal As String) As DataTable

        Dim sSql As String = String.Empty

        'Mov Sem Apagar Mov
        sSql = "Select NFunc  "
        sSql &= " from MovManua "
        sSql &= " where  (DTALT >= CONVERT(DATETIME, '" & SqlTexto(sDataInicial) & "', 102)  and DTALT <= CONVERT(DATETIME, '" & SqlTexto(sDataFinal) & "', 102)) and cdAlt='037' group by NFunc"

        Dim oAcesso As New AcessoDados

        oAcesso.ConectionString = mySession.ConnectionString
        LerFuncfromMov = oAcesso.DataTable_Get(sSql)

        oAcesso = Nothing

    End Function

    ''' <summary>
    ''' Because the query uses an aggregate with no GROUP BY, it always yields exactly one row.
    ''' coalesce makes Quant 0 rather than NULL when no rows match.
    ''' </summary>
    Public Function LerQuantMov(ByVal sNFunc As String, ByVal sDataInicial As String, ByVal sDataFinal As String) As DataTable

        Dim sSql As String = String.Empty

        'Mov Sem Apagar Mov

        sSql = "Select coalesce(sum(Qtd),0) As Quant  "
        sSql &= " from MovManua "
        sSql &= " where NFunc='" & SqlTexto(sNFunc) & "' and (DTALT >= CONVERT(DATETIME, '" & SqlTexto(sDataInicial) & "', 102)  and DTALT <= CONVERT(DATETIME, '" & SqlTexto(sDataFinal) & "', 102)) and cdAlt='037' "

        Dim oAcesso As New AcessoDados

        oAcesso.ConectionString = mySession.ConnectionString
        LerQuantMov = oAcesso.DataTable_Get(sSql)

        oAcesso = Nothing

    End Function

    ''' <summary>
    ''' Selects the same NFunc, cdAlt '037' and DTALT range that Apaga deletes, so the two methods
    ''' act on one row set.
    ''' </summary>
    Public Function LerMovimentos(ByVal sNFunc As String, ByVal sDataInicial As String, ByVal sDataFinal As String) As DataTable

        Dim sSql As String = String.Empty

        'Mov Sem Apagar Mov
        sSql = " Select * "
        sSql &= " from MovManua "
        sSql &= " where NFunc='" & SqlTexto(sNFunc) & "' and (DTALT >= CONVERT(DATETIME, '" & SqlTexto(sDataInicial) & "', 102)  and DTALT <= CONVERT(DATETIME, '" & SqlTexto(sDataFinal) & "', 102)) and cdAlt='037' "

        Dim oAcesso As New AcessoDados

        oAcesso.ConectionString = mySession.ConnectionString
        LerMovimentos = oAcesso.DataTable_Get(sSql)

        oAcesso = Nothing

    End Function

    ''' <summary>
    ''' Same filter as LerMovimentos, but TOP 1 limits the result to at most one row, and the table
    ''' is empty when nothing matches. With no ORDER BY, the query does not fix which row is
    ''' returned when several match.
    ''' </summary>
    Public Function LerUmMovimento(ByVal sNFunc As String, ByVal sDataInicial As String, ByVal sDataFinal As String) As DataTable

        Dim sSql As String = String.Empty

        'Mov Sem Apagar Mov
        sSql = "Select Top 1 * "
        sSql &= " from MovManua "
        sSql &= " where NFunc='" & SqlTexto(sNFunc) & "' and cdAlt='037' and (DTALT >= CONVERT(DATETIME, '" & SqlTexto(sDataInicial) & "', 102)  and DTALT <= CONVERT(DATETIME, '" & SqlTexto(sDataFinal) & "', 102))"

        Dim oAcesso As New AcessoDados

        oAcesso.ConectionString = mySession.ConnectionString
        LerUmMovimento = oAcesso.DataTable_Get(sSql)

        oAcesso = Nothing

    End Function

    ''' <summary>
    ''' Rows are located by NFunc, CdAlt and DtRef. DtRef is set to the same formatted value it is
    ''' matched on, so in practice only Qtd and DtAlt change.
    ''' </summary>
    Public Function Atualiza(ByVal dtin As DataTable) As Boolean

        'Com SQLServer

        Dim sSql As String = String.Empty
        Dim bRes As Boolean = False
        Dim colSql As New List(Of String)

        For Each oRow As DataRow In dtin.Rows

            sSql = " UPDATE MovManua "
            ' A decimal comma is turned into a point before quoting, so a Qtd of "2,5" is written
            ' as '2.5'.
            sSql &= " Set  Qtd='" & SqlTexto(Replace(oRow.Item("Qtd"), ",", ".")) & "' , "
            ' Dates are written as yyyy-MM-dd HH:mm:ss text, which drops any fraction of a second
            ' from the DataRow values.
            sSql &= " DtAlt = '" & Format(oRow.Item("DtAlt"), "yyyy-MM-dd HH:mm:ss") & "', DtRef = '" & Format(oRow.Item("DtRef"), "yyyy-MM-dd HH:mm:ss") & "' "
            sSql = sSql & " WHERE NFunc='" & SqlTexto(oRow.Item("NFunc")) & "' and CDAlt='" & SqlTexto(oRow.Item("CdAlt")) & "' and DtRef='" & Format(oRow.Item("DtRef"), "yyyy-MM-dd HH:mm:ss") & "' "

            colSql.Add(sSql)

        Next

        Dim oAcesso As New AcessoDados
        oAcesso.ConectionString = mySession.ConnectionString
        bRes = oAcesso.ExecutaSqlEmTransacao(colSql)

        oAcesso = Nothing

        Atualiza = bRes


    End Function

    ''' <summary>
    ''' Identical to Atualiza, except that rows are located by their stored DtAlt, which must equal
    ''' sDataAlt. This lets DtRef be changed as well. sDataAlt has to name the stored DtAlt exactly
    ''' as SQL Server reads the string.
    ''' </summary>
    Public Function AtualizaEspecial(ByVal dtin As DataTable, ByVal sDataAlt As String) As Boolean

        'Com SQLServer

        Dim sSql As String = String.Empty
        Dim bRes As Boolean = False
        Dim colSql As New List(Of String)

        For Each oRow As DataRow In dtin.Rows

            sSql = " UPDATE MovManua "
            sSql &= " Set  Qtd='" & SqlTexto(Replace(oRow.Item("Qtd"), ",", ".")) & "' , "
            sSql &= " DtAlt = '" & Format(oRow.Item("DtAlt"), "yyyy-MM-dd HH:mm:ss") & "', DtRef = '" & Format(oRow.Item("DtRef"), "yyyy-MM-dd HH:mm:ss") & "' "
            sSql = sSql & " WHERE NFunc='" & SqlTexto(oRow.Item("NFunc")) & "' and CDAlt='" & SqlTexto(oRow.Item("CdAlt")) & "' and DtAlt='" & SqlTexto(sDataAlt) & "' "

            colSql.Add(sSql)

        Next

        Dim oAcesso As New AcessoDados
        oAcesso.ConectionString = mySession.ConnectionString
        bRes = oAcesso.ExecutaSqlEmTransacao(colSql)

        oAcesso = Nothing

        AtualizaEspecial = bRes


    End Function

    ''' <summary>
    ''' Removes every cdAlt '037' row for the employee in the inclusive DTALT range in a single
    ''' statement, outside any transaction.
    ''' </summary>
    Public Function Apaga(ByVal sNFunc As String, ByVal sDataInicial As String, ByVal sDataFinal As String) As Boolean

        'Com SQLServer

        Dim sSql As String = String.Empty
        Dim bRes As Boolean = False

        sSql = " Delete  movmanua where NFunc='" & SqlTexto(sNFunc) & "' and (DTALT >= CONVERT(DATETIME, '" & SqlTexto(sDataInicial) & "', 102)  and DTALT <= CONVERT(DATETIME, '" & SqlTexto(sDataFinal) & "', 102)) and cdAlt='037' "

        Dim oAcesso As New AcessoDados
        oAcesso.ConectionString = mySession.ConnectionString
        bRes = oAcesso.ExecutaSql(sSql)

        oAcesso = Nothing

        Apaga = bRes


    End Function

    ''' <summary>
    ''' Acts on all employees. The parentheses make the rule "DTREF is NULL and (code is 037, 043 or
    ''' 045, or QTD is above 1)", and each matching row gets DTREF copied from DTALT.
    ''' </summary>
    Public Function UpdateMovDT() As Boolean

        Dim sSql = String.Empty

        sSql = " Update movmanua"
        sSql &= " Set DTREF = DTALT"
        sSql &= " WHERE  (DTREF IS NULL) and (cdalt in ( '037', '043', '045') OR QTD>1) "

        Dim oAcesso = New AcessoDados

        oAcesso.ConectionString = mySession.ConnectionString
        UpdateMovDT = oAcesso.ExecutaSql(sSql)

        oAcesso = Nothing


    End Function

    ''' <summary>
    ''' Only rows whose valunit is exactly 0 get 1. Rows with a NULL valunit do not match valunit=0,
    ''' so they stay unchanged.
    ''' </summary>
    Public Function UpdateMovVal() As Boolean

        Dim sSql = String.Empty

        sSql = " Update movmanua"
        sSql &= " Set valunit = 1"
        sSql &= " where cdalt in ('037', '043', '045') and valunit=0 "

        Dim oAcesso = New AcessoDados

        oAcesso.ConectionString = mySession.ConnectionString
        UpdateMovVal = oAcesso.ExecutaSql(sSql)

        oAcesso = Nothing

    End Function

    ''' <summary>
    ''' Ano and Mes go in as bare numbers. The NFunc bounds are inclusive and compared as text under
    ''' the column's collation, so with bounds '1' and '2' a value of '10' falls inside the range.
    ''' </summary>
    Public Function ApagaMensagens(ByVal iAno As Int16, ByVal iMes As Int16, ByVal sNFuncI As String, ByVal sNFuncF As String) As Boolean

        'Com SQLServer

        Dim sSql As String = String.Empty
        Dim bRes As Boolean = False

        sSql = " Delete from Mensagens where"
        sSql = sSql & "  Ano= " & iAno & "  and Mes=" & iMes & " and NFunc>='" & SqlTexto(sNFuncI) & "'   and NFunc<='" & SqlTexto(sNFuncF) & "'"

        Dim oAcesso As New AcessoDados
        oAcesso.ConectionString = mySession.ConnectionString
        bRes = oAcesso.ExecutaSql(sSql)

        oAcesso = Nothing

        ApagaMensagens = bRes


    End Function

    ''' <summary>
    ''' Looks up employee rows in Func1 by exact NFunc, and the table is empty when none match.
    ''' </summary>
    Public Function LerFuncionario(ByVal sNFunc As String) As DataTable

        Dim sSql As String = String.Empty

        sSql = "Select * from Func1 where NFunc='" & SqlTexto(sNFunc) & "'"

        Dim oAcesso As New AcessoDados

        oAcesso.ConectionString = mySession.ConnectionString
        LerFuncionario = oAcesso.DataTable_Get(sSql)

        oAcesso = Nothing


    End Function

    ''' <summary>
    ''' Fetches the Mensagens rows for one employee in one year and month.
    ''' </summary>
    Public Function LerUmaMensagem(ByVal iAno As Int16, ByVal iMes As Int16, ByVal sNFunc As String) As DataTable

        Dim sSql As String = String.Empty

        sSql = " Select * from Mensagens where"
        sSql = sSql & "  Ano= " & iAno & "  and Mes=" & iMes & " and NFunc='" & SqlTexto(sNFunc) & "' "

        Dim oAcesso As New AcessoDados

        oAcesso.ConectionString = mySession.ConnectionString
        LerUmaMensagem = oAcesso.DataTable_Get(sSql)

        oAcesso = Nothing


    End Function

    ''' <summary>
    ''' When iModo is 0, every row yields an UPDATE aimed at the same message chosen by sNFunc, iAno
    ''' and iMes, so with several rows each one rewrites that message's Texto. Any other iModo
    ''' inserts each row using the row's own Ano, Mes and NFunc and ignores the parameters. All
    ''' statements go through one transactional call.
    ''' </summary>
    Public Function GravaMensagem(ByVal iModo As Int16, ByVal dtin As DataTable, ByVal iAno As Int16, ByVal iMes As Int16, ByVal sNFunc As String) As Boolean

        'Com SQLServer

        Dim sSql As String = String.Empty
        Dim bRes As Boolean = False
        Dim colSql As New List(Of String)

        For Each oRow As DataRow In dtin.Rows
            If iModo = 0 Then
                'Update
                sSql = " UPDATE Mensagens "
                sSql &= " Set  Texto='" & SqlTexto(oRow.Item("Texto")) & "'  "
                sSql = sSql & " WHERE NFunc='" & SqlTexto(sNFunc) & "' and Ano=" & iAno & " and Mes=" & iMes & " "
            Else
                sSql = "Insert INTO Mensagens (Ano,Mes,NFunc,Texto) Values( "
                ' CShort throws if the row's Ano or Mes cannot be converted to Int16, which stops
                ' the method before anything is executed.
                sSql &= CShort(oRow.Item("Ano")) & " ,"
                sSql &= CShort(oRow.Item("Mes")) & " ,"
                sSql &= "'" & SqlTexto(oRow.Item("NFunc")) & "' ,"
                sSql &= "'" & SqlTexto(oRow.Item("Texto")) & "' "
                sSql &= ") "
            End If
            colSql.Add(sSql)
        Next

        Dim oAcesso As New AcessoDados
        oAcesso.ConectionString = mySession.ConnectionString
        bRes = oAcesso.ExecutaSqlEmTransacao(colSql)

        oAcesso = Nothing

        GravaMensagem = bRes


    End Function

    ''' <summary>
    ''' Finds employees in Func1 by the NSEGSOC column instead of NFunc.
    ''' </summary>
    Public Function LerFuncSS(ByVal sNiSS As String) As DataTable

        Dim sSql As String = String.Empty

        sSql = "Select * from FUNC1 where NSEGSOC='" & SqlTexto(sNiSS) & "'"

        Dim oAcesso As New AcessoDados

        oAcesso.ConectionString = mySession.ConnectionString
        LerFuncSS = oAcesso.DataTable_Get(sSql)

        oAcesso = Nothing


    End Function

    ''' <summary>
    ''' Reads SegSoc rows whose Cod equals the given code.
    ''' </summary>
    Public Function LerSegSoc(ByVal sSS As String) As DataTable

        Dim sSql As String = String.Empty

        sSql = "Select * from SegSoc where Cod='" & SqlTexto(sSS) & "'"

        Dim oAcesso As New AcessoDados

        oAcesso.ConectionString = mySession.ConnectionString
        LerSegSoc = oAcesso.DataTable_Get(sSql)

        oAcesso = Nothing


    End Function

    ''' <summary>
    ''' Reads from the Mov table, not MovManua, restricted to CDAlt '002' for the given year, month
    ''' and employee.
    ''' </summary>
    Public Function LerMovSA(ByVal iAno As Int16, ByVal iMes As Int16, ByVal NoFunc As String) As DataTable

        Dim sSql As String = String.Empty

        sSql = "Select * from Mov where Ano=" & iAno & " and Mes=" & iMes & " and NFunc='" & SqlTexto(NoFunc) & "' and CDAlt='002'"

        Dim oAcesso As New AcessoDados

        oAcesso.ConectionString = mySession.ConnectionString
        LerMovSA = oAcesso.DataTable_Get(sSql)

        oAcesso = Nothing


    End Function

End Class
