' Stand-in for the maker's Geral library and for SQL Server: runs the program's SQL on SQLite
' through Mono.Data.Sqlite, turning into SQLite's own form only the T-SQL that Cl_Dados uses.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Public Class AcessoDados

    Public Property ConectionString As String

    Public Function DataTable_Get(ByVal sSql As String) As DataTable
        DataTable_Get = New DataTable
        Using oLigacao = Abrir(), oAdaptador As New SqliteDataAdapter(ParaSqlite(sSql), oLigacao)
            oAdaptador.Fill(DataTable_Get)
        End Using
    End Function

    Public Function ExecutaSql(ByVal sSql As String) As Boolean
        Return ExecutaSqlEmTransacao(New List(Of String) From {sSql})
    End Function

    ''' <summary>
    ''' Runs every statement in one transaction. A failing statement rolls the others back and
    ''' reaches the caller as an exception.
    ''' </summary>
    Public Function ExecutaSqlEmTransacao(ByVal colSql As List(Of String)) As Boolean
        Using oLigacao = Abrir(), oTransacao = oLigacao.BeginTransaction()
            Try
                For Each sSql In colSql
                    Using oComando As New SqliteCommand(ParaSqlite(sSql), oLigacao, oTransacao)
                        oComando.ExecuteNonQuery()
                    End Using
                Next
                oTransacao.Commit()
            Catch
                oTransacao.Rollback()
                Throw
            End Try
        End Using
        Return True
    End Function

    Private Function Abrir() As SqliteConnection
        Abrir = New SqliteConnection(ConectionString)
        Abrir.Open()
    End Function

    ''' <summary>
    ''' CONVERT(DATETIME, 'x', 102) becomes datetime('x'), SELECT TOP n ... becomes SELECT ...
    ''' LIMIT n, and DELETE table WHERE becomes DELETE FROM table WHERE.
    ''' </summary>
    Private Shared Function ParaSqlite(ByVal sSql As String) As String
        sSql = Regex.Replace(sSql, "CONVERT\s*\(\s*DATETIME\s*,\s*('(?:[^']|'')*')\s*,\s*102\s*\)", "datetime($1)", RegexOptions.IgnoreCase)
        sSql = Regex.Replace(sSql, "^\s*DELETE\s+(?!FROM\s)", "DELETE FROM ", RegexOptions.IgnoreCase)
        Dim oTop = Regex.Match(sSql, "^\s*SELECT\s+TOP\s+(\d+)\s+(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If oTop.Success Then sSql = "SELECT " & oTop.Groups(2).Value & " LIMIT " & oTop.Groups(1).Value
        Return sSql
    End Function

End Class
