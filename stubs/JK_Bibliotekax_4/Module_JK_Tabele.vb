' Stand-in for the maker's library JK_Bibliotekax_4: the database. Microsoft SQL Server cannot be
' had; PostgreSQL stands in for it (stubs/baza.sql), reached through Npgsql. The little T-SQL that
' src/ sends is turned into PostgreSQL here; the rest is answered by objects of the database.
Imports System.Text.RegularExpressions
Imports Npgsql

Public Module Module_JK_Tabele

    ''' <summary>Connection strings of the company database and of the configuration database.</summary>
    Public _Connection_Firma As String = ""
    Public _Connection_Konfiguracja As String = ""

    Public Function Tabela_Select(_Kolumny As String, _From As String, _Where As String, Optional _OrderBy As String = "", Optional _Konfiguracja As Boolean = False, Optional _Timeout As Integer = 0) As DataTable
        Return Tabela_WykonajPolecenie_ExecuteReader("SELECT " & _Kolumny & " FROM " & _From & IIf(_Where.Trim <> "", " WHERE " & _Where, "") & IIf(_OrderBy.Trim <> "", " ORDER BY " & _OrderBy, ""), _Konfiguracja, _Timeout)
    End Function

    Public Sub Tabela_WykonajPolecenie(_Sql As String, Optional _Konfiguracja As Boolean = False, Optional _Timeout As Integer = 0)
        Tabela_WykonajPolecenie_ExecuteReader(_Sql, _Konfiguracja, _Timeout)
    End Sub

    ''' <summary>
    ''' Runs the command and gives its rows. An SQL error is shown and gives an empty table.
    ''' Values of _Parametry are passed as @p0, @p1 ….
    ''' </summary>
    Public Function Tabela_WykonajPolecenie_ExecuteReader(_Sql As String, Optional _Konfiguracja As Boolean = False, Optional _Timeout As Integer = 0, Optional _Parametry As Object() = Nothing) As DataTable
        Dim Tabela As New DataTable
        Dim pom_sql As String = Zamien_TSQL(_Sql)
        Try
            Using Polaczenie As New NpgsqlConnection(IIf(_Konfiguracja, _Connection_Konfiguracja, _Connection_Firma))
                Polaczenie.Open()
                Dim Polecenie As New NpgsqlCommand(pom_sql, Polaczenie) With {.CommandTimeout = _Timeout}
                For i = 0 To If(_Parametry, New Object() {}).Length - 1
                    Polecenie.Parameters.AddWithValue("p" & i, _Parametry(i))
                Next
                Tabela.Load(Polecenie.ExecuteReader())
            End Using
        Catch ex As Exception
            JK_Komunikat(_Tlo.Czerwone, _Ikona.Blad, "Błąd SQL", ex.Message & "||" & _Sql)
            Return New DataTable
        End Try
        ' PostgreSQL gives the names in lower case: they get back the case that the SQL wrote, as a
        ' select-list item first.
        For Each Kolumna As DataColumn In Tabela.Columns
            Dim pom_nazwa As Match = Regex.Match(_Sql, "(?<!\w)" & Regex.Escape(Kolumna.ColumnName) & "(?=\s*(,|FROM\b|$))", RegexOptions.IgnoreCase)
            If Not pom_nazwa.Success Then pom_nazwa = Regex.Match(_Sql, "(?<!\w)" & Regex.Escape(Kolumna.ColumnName) & "(?!\w)", RegexOptions.IgnoreCase)
            If pom_nazwa.Success Then Kolumna.ColumnName = pom_nazwa.Value
        Next
        Return Tabela
    End Function

    ''' <summary>
    ''' T-SQL to PostgreSQL, no more than src/ sends: TOP (n) becomes LIMIT n at the end of its own
    ''' (sub-)select; nvarchar becomes varchar; CONVERT(nvarchar(n), x, 120) becomes to_char;
    ''' DateAdd(day, …) names its part as a text.
    ''' </summary>
    Private Function Zamien_TSQL(_Sql As String) As String
        _Sql = Regex.Replace(_Sql, "\bCONVERT\(\s*nvarchar\(\d+\)\s*,\s*([^,()]+?)\s*,\s*120\s*\)", "to_char($1, 'YYYY-MM-DD HH24:MI:SS')", RegexOptions.IgnoreCase)
        _Sql = Regex.Replace(_Sql, "\bnvarchar\b", "varchar", RegexOptions.IgnoreCase)
        _Sql = Regex.Replace(_Sql, "\bDateAdd\(\s*day\s*,", "DateAdd('day',", RegexOptions.IgnoreCase)
        Dim Top As Match = Regex.Match(_Sql, "\btop\s*\(\s*(\d+)\s*\)", RegexOptions.IgnoreCase)
        Do While Top.Success
            _Sql = _Sql.Remove(Top.Index, Top.Length)
            Dim pom_koniec As Integer = _Sql.Length
            Dim pom_glebokosc As Integer = 0
            For i = Top.Index To _Sql.Length - 1
                If _Sql(i) = "(" Then pom_glebokosc += 1
                If _Sql(i) = ")" Then pom_glebokosc -= 1
                If pom_glebokosc < 0 Then pom_koniec = i : Exit For
            Next
            _Sql = _Sql.Insert(pom_koniec, " LIMIT " & Top.Groups(1).Value & " ")
            Top = Regex.Match(_Sql, "\btop\s*\(\s*(\d+)\s*\)", RegexOptions.IgnoreCase)
        Loop
        Return _Sql
    End Function

End Module
