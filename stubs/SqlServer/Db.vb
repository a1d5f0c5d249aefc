' Stand-in for Microsoft SQL Server's storage engine: one SQLite file through Microsoft.Data.Sqlite.
' Keeps the declared T-SQL column types, converts values written to typed columns as SQL Server
' does (Italian dd/MM/yyyy dates, '5' into int, 'True' into bit, refusing what does not convert),
' and gives every result column the type the app reads back (Integer, Decimal, Date, Boolean, ...).
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

''' <summary>Declared type of every column, read from SQLite (table -> column -> type).</summary>
Public Class Schema
    Public Tabelle As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)

    ''' <summary>Type of a column reference (a.b or b); Nothing when unknown.</summary>
    Public Function Tipo(parti As List(Of String)) As String
        If parti Is Nothing Then Return Nothing
        Dim col = parti(parti.Count - 1)
        If parti.Count > 1 AndAlso Tabelle.ContainsKey(parti(parti.Count - 2)) Then
            Return Tipo(parti(parti.Count - 2), col)
        End If
        For Each cols In Tabelle.Values
            If cols.ContainsKey(col) Then Return cols(col)
        Next
        Return Nothing
    End Function

    Public Function Tipo(tabella As String, colonna As String) As String
        Dim cols As Dictionary(Of String, String) = Nothing
        Dim t As String = Nothing
        If tabella IsNot Nothing AndAlso Tabelle.TryGetValue(tabella, cols) AndAlso cols.TryGetValue(colonna, t) Then Return t
        Return Nothing
    End Function
End Class

''' <summary>Conversions between stored values, .NET values and declared T-SQL types.</summary>
Public Module Tipi
    ReadOnly ReDmy As New Regex("^(\d{1,2})[/.-](\d{1,2})[/.-](\d{4})(?:[ T]+(\d{1,2})[:.](\d{2})(?:[:.](\d{2})(?:[.,](\d{1,3}))?)?)?$")
    ReadOnly ReIso As New Regex("^(\d{4})-(\d{1,2})-(\d{1,2})(?:[ T]+(\d{1,2}):(\d{2})(?::(\d{2})(?:\.(\d{1,7}))?)?)?$")
    ReadOnly ReOra As New Regex("^(\d{1,2})[:.](\d{2})(?:[:.](\d{2})(?:\.(\d{1,3}))?)?$")
    Public ReadOnly Base1900 As New DateTime(1900, 1, 1)
    ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    ''' <summary>int, bit, dec, money, float, data, testo, bin or altro.</summary>
    Public Function Categoria(decl As String) As String
        If String.IsNullOrEmpty(decl) Then Return "altro"
        Dim n = decl.ToLowerInvariant()
        Dim p = n.IndexOf("("c)
        If p >= 0 Then n = n.Substring(0, p)
        Select Case n.Trim()
            Case "int", "integer", "bigint", "smallint", "tinyint" : Return "int"
            Case "bit" : Return "bit"
            Case "decimal", "numeric" : Return "dec"
            Case "money", "smallmoney" : Return "money"
            Case "float", "real" : Return "float"
            Case "datetime", "datetime2", "smalldatetime", "date" : Return "data"
            Case "nvarchar", "varchar", "nchar", "char", "ntext", "text", "sysname", "xml" : Return "testo"
            Case "image", "varbinary", "binary" : Return "bin"
            Case Else : Return "altro"
        End Select
    End Function

    ''' <summary>The numbers between parentheses of a type, e.g. decimal(18,4) -> {18, 4}.</summary>
    Public Function Argomenti(decl As String) As Integer()
        Dim p = decl.IndexOf("("c)
        If p < 0 Then Return New Integer() {}
        Return decl.Substring(p + 1).TrimEnd(")"c).Split(","c).Select(Function(x) Integer.Parse(x.Trim(), Inv)).ToArray()
    End Function

    Public Function Scala(decl As String) As Integer
        Dim a = Argomenti(decl)
        If Categoria(decl) = "money" Then Return 4
        Return If(a.Length > 1, a(1), 0)
    End Function

    Public Function ParseData(s As String, ByRef d As DateTime) As Boolean
        s = s.Trim()
        If s = "" Then d = Base1900 : Return True
        Dim y = 1900, mo = 1, g = 1, h = 0, mi = 0, se = 0, ms = 0
        Dim m = ReDmy.Match(s), primo = 4
        If m.Success Then
            g = CInt(m.Groups(1).Value) : mo = CInt(m.Groups(2).Value) : y = CInt(m.Groups(3).Value)
        Else
            ' A dash-separated yyyy-MM-dd is always read as year-month-day here. SQL Server reads
            ' that form without the T separator for datetime and smalldatetime by the session date
            ' format, so under the Italian dmy setting it takes it as year-day-month.
            m = ReIso.Match(s)
            If m.Success Then
                y = CInt(m.Groups(1).Value) : mo = CInt(m.Groups(2).Value) : g = CInt(m.Groups(3).Value)
            Else
                m = ReOra.Match(s)
                If Not m.Success Then Return False
                primo = 1
            End If
        End If
        If m.Groups(primo).Success Then h = CInt(m.Groups(primo).Value) : mi = CInt(m.Groups(primo + 1).Value)
        If m.Groups(primo + 2).Success Then se = CInt(m.Groups(primo + 2).Value)
        ' Fractions are cut to whole milliseconds and kept exactly. SQL Server rounds datetime to
        ' steps of 1/300 second (.000, .003, .007) and keeps up to seven fraction digits in
        ' datetime2.
        If m.Groups(primo + 3).Success Then ms = CInt(m.Groups(primo + 3).Value.PadRight(3, "0"c).Substring(0, 3))
        ' Years 1 to 1752 are refused for every date type here, while SQL Server accepts them in
        ' date and datetime2. The narrower smalldatetime range (1900 to 2079) is not enforced.
        If mo < 1 OrElse mo > 12 OrElse g < 1 OrElse g > DateTime.DaysInMonth(Math.Max(1, Math.Min(9999, y)), mo) OrElse y < 1753 OrElse h > 23 OrElse mi > 59 OrElse se > 59 Then Return False
        d = New DateTime(y, mo, g, h, mi, se, ms)
        Return True
    End Function

    ''' <summary>Sortable text kept in SQLite: yyyy-MM-dd HH:mm:ss (.fff only when not zero).</summary>
    Public Function FormattaData(d As DateTime) As String
        Dim s = d.ToString("yyyy-MM-dd HH:mm:ss", Inv)
        If d.Millisecond <> 0 Then s &= d.ToString(".fff", Inv)
        Return s
    End Function

    Function NomeTipo(decl As String) As String
        Dim n = decl.ToLowerInvariant()
        Return If(n.StartsWith("integer"), "int", n.Replace("(-1)", "(max)"))
    End Function

    Function Rifiuta(v As Object, decl As String) As Exception
        Dim cat = Categoria(decl)
        Dim tipoV = If(TypeOf v Is String, "nvarchar", If(TypeOf v Is Byte(), "varbinary", "float"))
        Select Case cat
            Case "data" : Return New ErroreSql(241, "Conversion failed when converting date and/or time from character string.")
            Case "dec", "money", "float" : Return New ErroreSql(8114, "Error converting data type " & tipoV & " to " & If(cat = "dec", "numeric", NomeTipo(decl)) & ".")
            Case Else : Return New ErroreSql(245, "Conversion failed when converting the " & tipoV & " value '" & Convert.ToString(v, Inv) & "' to data type " & NomeTipo(decl) & ".")
        End Select
    End Function

    ''' <summary>A value as SQL Server holds it in a column of the declared type (Nothing = NULL).</summary>
    Public Function ValoreNet(v As Object, decl As String) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        Dim cat = Categoria(decl)
        Dim s = TryCast(v, String)
        Select Case cat
            ' No range check follows for any of the int types, so 300 into a tinyint or 3000000000
            ' into an int is kept as a Long; SQL Server raises an arithmetic overflow error for
            ' both.
            Case "int"
                If TypeOf v Is Long Then Return v
                If TypeOf v Is Double Then Return CLng(Math.Truncate(CDbl(v)))
                If s IsNot Nothing Then
                    If s.Trim() = "" Then Return 0L
                    Dim n As Long
                    If Long.TryParse(s.Trim(), NumberStyles.AllowLeadingSign, Inv, n) Then Return n
                End If
            Case "bit"
                If TypeOf v Is Long Then Return CLng(v) <> 0
                If TypeOf v Is Double Then Return CDbl(v) <> 0
                If s IsNot Nothing Then
                    Select Case s.Trim().ToLowerInvariant()
                        Case "true", "1" : Return True
                        Case "false", "0", "" : Return False
                    End Select
                    Dim n As Long
                    If Long.TryParse(s.Trim(), NumberStyles.AllowLeadingSign, Inv, n) Then Return n <> 0
                End If
            Case "dec", "money"
                Dim d As Decimal
                If TypeOf v Is Long Then
                    d = CLng(v)
                ElseIf TypeOf v Is Double Then
                    d = CDec(CDbl(v))
                ElseIf s Is Nothing OrElse Not Decimal.TryParse(s.Trim(), NumberStyles.Float, Inv, d) Then
                    Throw Rifiuta(v, decl)
                End If
                d = Math.Round(d, Scala(decl), MidpointRounding.AwayFromZero)
                Dim a = Argomenti(decl)
                ' A decimal declared without parentheses gives no arguments and skips this check.
                ' SQL Server gives such a column precision 18, so there a value of 10^18 or more
                ' overflows.
                If cat = "dec" AndAlso a.Length > 0 AndAlso a(0) - Scala(decl) < 29 AndAlso Math.Abs(d) >= CDec(Math.Pow(10, a(0) - Scala(decl))) Then
                    Throw New ErroreSql(8115, "Arithmetic overflow error converting " & If(s Is Nothing, "numeric", "nvarchar") & " to data type numeric.")
                End If
                Return d
            Case "float"
                If TypeOf v Is Long OrElse TypeOf v Is Double Then Return CDbl(v)
                If s IsNot Nothing Then
                    If s.Trim() = "" Then Return 0.0
                    Dim f As Double
                    If Double.TryParse(s.Trim(), NumberStyles.Float, Inv, f) Then Return f
                End If
            Case "data"
                If s IsNot Nothing Then
                    Dim d As DateTime
                    If ParseData(s, d) Then Return d
                ElseIf TypeOf v Is Long OrElse TypeOf v Is Double Then
                    ' Numbers count days from 1900-01-01, as SQL Server does for datetime; SQL
                    ' Server refuses an int into a date column, which is accepted here.
                    Return Base1900.AddDays(CDbl(v))
                End If
            Case "bin"
                If TypeOf v Is Byte() Then Return v
                ' Text becomes UTF-8 bytes here, while SQL Server converts nvarchar to varbinary
                ' as UTF-16 bytes.
                Return Encoding.UTF8.GetBytes(Convert.ToString(v, Inv))
            ' No length is checked anywhere for text, so a string longer than an nvarchar(n) or
            ' char(n) column is kept whole, where SQL Server fails the write with a truncation
            ' error.
            Case Else
                If s IsNot Nothing Then Return s
                If TypeOf v Is Byte() Then Return Encoding.UTF8.GetString(CType(v, Byte()))
                If TypeOf v Is Double Then Return CDbl(v).ToString("R", Inv)
                Return Convert.ToString(v, Inv)
        End Select
        Throw Rifiuta(v, decl)
    End Function

    ''' <summary>What SQLite keeps for a value written to a column of the declared type (tds_conv).</summary>
    Public Function Converti(v As Object, decl As String) As Object
        Dim n = ValoreNet(v, decl)
        If n Is Nothing Then Return DBNull.Value
        Select Case Categoria(decl)
            Case "int" : Return n
            Case "bit" : Return If(CBool(n), 1L, 0L)
            Case "dec", "money" : Return CDbl(CDec(n))
            Case "float" : Return n
            Case "data"
                Dim d = CDate(n)
                If decl.ToLowerInvariant() = "date" Then d = d.Date
                Return FormattaData(d)
            Case Else : Return v
        End Select
    End Function

    ''' <summary>A parameter value from the client as SQLite binds it.</summary>
    Public Function PerSqlite(v As Object) As Object
        If v Is Nothing Then Return DBNull.Value
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        If TypeOf v Is Decimal Then Return CDec(v).ToString(Inv)
        If TypeOf v Is DateTime Then Return FormattaData(CDate(v))
        Return v
    End Function

    Public Function DatePart(parte As String, v As Object) As Object
        Dim x = ValoreNet(v, "datetime")
        If x Is Nothing Then Return DBNull.Value
        Dim d = CDate(x)
        Select Case parte.ToLowerInvariant()
            Case "hh", "hour" : Return CLng(d.Hour)
            Case "mi", "n", "minute" : Return CLng(d.Minute)
            Case "ss", "s", "second" : Return CLng(d.Second)
            Case "dd", "d", "day" : Return CLng(d.Day)
            Case "mm", "m", "month" : Return CLng(d.Month)
            Case "yy", "yyyy", "year" : Return CLng(d.Year)
            Case "dw", "weekday" : Return CLng((CInt(d.DayOfWeek) + 6) Mod 7 + 1)  ' DATEFIRST 1 (italiano)
            ' Quarter, dayofyear, week, millisecond and the w abbreviation of weekday all end here
            ' with error 155, though SQL Server's DATEPART accepts them.
            Case Else : Throw New ErroreSql(155, "'" & parte & "' is not a recognized datepart option.")
        End Select
    End Function
End Module

''' <summary>Result of one statement: columns and rows, or the number of rows changed.</summary>
Public Class Esito
    Public Nomi As List(Of String)
    Public Tipi As List(Of String)
    Public Righe As New List(Of Object())
    Public Conteggio As Integer
    Public UltimoId As Long
End Class

Public Class Database
    ReadOnly conn As SqliteConnection
    Public Sch As New Schema
    ReadOnly blocco As New Object

    Public Sub New(fileDb As String, fileSchema As String)
        conn = New SqliteConnection("Data Source=" & fileDb)
        conn.Open()
        conn.CreateFunction(Of Object, String, Object)("tds_conv", Function(v, decl) Converti(v, decl), True)
        conn.CreateFunction(Of String, Object, Object)("tds_datepart", Function(p, v) DatePart(p, v), True)
        CaricaSchema()
        Dim nuovo = Sch.Tabelle.Count = 0
        If fileSchema <> "" Then CreaSchema(File.ReadAllText(fileSchema), nuovo)
        CaricaSchema()
    End Sub

    Sub Comando(sql As String)
        Using c = conn.CreateCommand()
            c.CommandText = sql
            c.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Creates the tables (and indexes) of the T-SQL schema that the file does not have yet;
    ''' the INSERTs in the schema run only on a new file.</summary>
    Sub CreaSchema(testo As String, nuovo As Boolean)
        Dim dati As New List(Of List(Of Tok))
        For Each parte In Regex.Split(testo, "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            For Each st In TSql.Dividi(TSql.Tokenizza(parte))
                Dim i0 = TSql.Succ(st, -1)
                Dim i1 = TSql.Succ(st, i0)
                Try
                    If st(i0).E("CREATE") AndAlso st(i1).E("TABLE") Then
                        Comando(TSql.TraduciCreateTable(st))
                    ElseIf st(i0).E("CREATE") AndAlso st.Any(Function(x) x.E("INDEX")) Then
                        Comando(TSql.TraduciCreateIndex(st))
                    ElseIf st(i0).E("INSERT") OrElse st(i0).E("UPDATE") OrElse st(i0).E("DELETE") Then
                        If nuovo Then dati.Add(st)
                    ElseIf st(i0).E("ALTER") AndAlso st.Any(Function(x) x.E("ADD")) AndAlso Not st.Any(Function(x) x.E("CONSTRAINT")) Then
                        Dim tr = TSql.Traduci(st, False, 0, Sch)
                        Try
                            Comando(tr.Sql)
                        Catch ex As SqliteException When ex.Message.Contains("duplicate column")
                        End Try
                    Else
                        Console.Error.WriteLine("schema: skipped: " & TSql.Testo(st, 0, st.Count - 1).Trim())
                    End If
                Catch ex As Exception
                    Throw New Exception("schema: " & ex.Message & " in: " & TSql.Testo(st, 0, st.Count - 1).Trim(), ex)
                End Try
            Next
        Next
        CaricaSchema()
        For Each st In dati
            Esegui(TSql.Traduci(st, False, 0, Sch), New Dictionary(Of String, Object))
        Next
    End Sub

    ''' <summary>Reads the declared types and (re)creates the TEMP triggers that convert written values.</summary>
    Sub CaricaSchema()
        Sch.Tabelle.Clear()
        Dim nomi As New List(Of String)
        Using c = conn.CreateCommand()
            c.CommandText = "SELECT name FROM sqlite_master WHERE type='table' AND name NOT LIKE 'sqlite_%'"
            Using r = c.ExecuteReader()
                While r.Read() : nomi.Add(r.GetString(0)) : End While
            End Using
            c.CommandText = "SELECT name FROM sqlite_temp_master WHERE type='trigger'"
            Dim vecchi As New List(Of String)
            Using r = c.ExecuteReader()
                While r.Read() : vecchi.Add(r.GetString(0)) : End While
            End Using
            For Each tr In vecchi
                Comando("DROP TRIGGER temp.""" & tr & """")
            Next
        End Using
        For Each n In nomi
            Dim cols As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Using c = conn.CreateCommand()
                c.CommandText = "SELECT name, type FROM pragma_table_info(@t)"
                c.Parameters.AddWithValue("@t", n)
                Using r = c.ExecuteReader()
                    While r.Read() : cols(r.GetString(0)) = r.GetString(1) : End While
                End Using
            End Using
            Sch.Tabelle(n) = cols
            Dim ddl As String
            Using c = conn.CreateCommand()
                c.CommandText = "SELECT sql FROM sqlite_master WHERE type='table' AND name=@t"
                c.Parameters.AddWithValue("@t", n)
                ddl = CStr(c.ExecuteScalar())
            End Using
            Dim conv = cols.Where(Function(x) Array.IndexOf({"int", "bit", "dec", "money", "float", "data"}, Categoria(x.Value)) >= 0 AndAlso
                                              Not x.Value.Equals("INTEGER", StringComparison.OrdinalIgnoreCase)).
                            Select(Function(x) """" & x.Key & """=tds_conv(""" & x.Key & """,'" & x.Value & "')").ToList()
            For Each m As Match In Regex.Matches(ddl, """([^""]+)"" INTEGER PRIMARY KEY AUTOINCREMENT /\*identity (\w+)\*/")
                cols(m.Groups(1).Value) = m.Groups(2).Value
            Next
            If conv.Count = 0 Then Continue For
            Dim tq = """" & n.Replace("""", """""") & """"
            Dim corpo = " BEGIN UPDATE " & tq & " SET " & String.Join(", ", conv) & " WHERE rowid=NEW.rowid; END"
            Comando("CREATE TEMP TRIGGER ""tds_i_" & n & """ AFTER INSERT ON main." & tq & corpo)
            Comando("CREATE TEMP TRIGGER ""tds_u_" & n & """ AFTER UPDATE ON main." & tq & corpo)
        Next
    End Sub

    ''' <summary>Runs one translated statement; a result set comes back with T-SQL column types.</summary>
    Public Function Esegui(tr As Traduzione, parametri As Dictionary(Of String, Object)) As Esito
        SyncLock blocco
            Dim es As New Esito
            Using c = conn.CreateCommand()
                c.CommandText = tr.Sql
                For Each p In parametri
                    If tr.Sql.IndexOf(p.Key, StringComparison.OrdinalIgnoreCase) >= 0 Then c.Parameters.AddWithValue(p.Key, PerSqlite(p.Value))
                Next
                Try
                    Using r = c.ExecuteReader()
                        If r.FieldCount > 0 Then
                            es.Nomi = New List(Of String)
                            es.Tipi = New List(Of String)
                            Dim schema = r.GetSchemaTable()
                            For i = 0 To r.FieldCount - 1
                                es.Nomi.Add(r.GetName(i))
                                es.Tipi.Add(Sch.Tipo(schema.Rows(i)("BaseTableName").ToString(), schema.Rows(i)("BaseColumnName").ToString()))
                            Next
                            While r.Read()
                                Dim riga(r.FieldCount - 1) As Object
                                r.GetValues(riga)
                                es.Righe.Add(riga)
                            End While
                            For i = 0 To es.Tipi.Count - 1
                                If es.Tipi(i) Is Nothing Then es.Tipi(i) = TipoEspressione(es, i, tr)
                                Dim decl = es.Tipi(i)
                                For Each riga In es.Righe
                                    riga(i) = ValoreNet(riga(i), decl)
                                Next
                            Next
                        Else
                            es.Conteggio = Math.Max(0, r.RecordsAffected)
                        End If
                    End Using
                Finally
                    If tr.Ddl Then CaricaSchema()
                End Try
                If tr.Insert Then
                    c.CommandText = "SELECT last_insert_rowid()"
                    c.Parameters.Clear()
                    es.UltimoId = CLng(c.ExecuteScalar())
                End If
            End Using
            Return es
        End SyncLock
    End Function

    ''' <summary>Type of a column that is not a table column: the aggregated column's type for
    ''' SUM/MAX/MIN/AVG(col) AS alias, else from the values.</summary>
    Function TipoEspressione(es As Esito, i As Integer, tr As Traduzione) As String
        Dim ag As String() = Nothing
        If tr.Aggregati.TryGetValue(es.Nomi(i), ag) Then
            Dim decl = If(ag(1) = "", Sch.Tipo(New List(Of String) From {ag(2)}), Sch.Tipo(ag(1), ag(2)))
            If decl Is Nothing AndAlso ag(1) <> "" Then decl = Sch.Tipo(New List(Of String) From {ag(2)})
            If decl IsNot Nothing Then
                Dim cat = Categoria(decl)
                If decl.Equals("INTEGER", StringComparison.OrdinalIgnoreCase) Then decl = "int"
                If (ag(0) = "SUM" OrElse ag(0) = "AVG") AndAlso cat = "dec" Then
                    Return "decimal(38," & If(ag(0) = "AVG", Math.Max(6, Scala(decl)), Scala(decl)) & ")"
                End If
                ' SUM or AVG over a bit column is typed int here, where SQL Server refuses the
                ' query because bit is not a valid operand for those aggregates.
                If (ag(0) = "SUM" OrElse ag(0) = "AVG") AndAlso cat = "bit" Then Return "int"
                ' SUM and AVG of a tinyint or smallint column keep the declared type here, while
                ' SQL Server returns int for them.
                Return decl
            End If
        End If
        Dim tipo = "int"
        For Each riga In es.Righe
            Dim v = riga(i)
            If TypeOf v Is Long Then
                If tipo = "int" AndAlso (CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue) Then tipo = "bigint"
            ElseIf TypeOf v Is Double Then
                If tipo = "int" OrElse tipo = "bigint" Then tipo = "decimal(38,4)"
            ElseIf TypeOf v Is String Then
                Return "nvarchar(-1)"
            ElseIf TypeOf v Is Byte() Then
                Return "varbinary(-1)"
            End If
        Next
        Return tipo
    End Function
End Class
