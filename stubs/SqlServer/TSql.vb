' Stand-in for Microsoft SQL Server's T-SQL parser: turns the T-SQL that AlviDor sends (and the
' T-SQL schema file) into SQLite SQL. Only what the project's SQL uses: [names], N'..', TOP n,
' ISNULL, GETDATE(), CAST(.. AS type), DATEPART(hh, ..), + between strings (with
' SET CONCAT_NULL_YIELDS_NULL OFF), @@IDENTITY/SCOPE_IDENTITY(), Italian date literals compared
' with datetime columns, ALTER TABLE .. ADD, CREATE TABLE/INDEX.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

Public Enum TipoTok
    Spazio
    Parola
    Nome      ' [x] o "x"
    Stringa   ' Testo = valore senza apici
    Numero
    Param     ' @x, @@x
    Simbolo
    Grezzo    ' testo SQLite già tradotto
End Enum

Public Class Tok
    Public Tipo As TipoTok
    Public Testo As String

    Public Sub New(t As TipoTok, s As String)
        Tipo = t
        Testo = s
    End Sub

    Public Function E(parola As String) As Boolean
        Return Tipo = TipoTok.Parola AndAlso String.Equals(Testo, parola, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Function S(simbolo As String) As Boolean
        Return Tipo = TipoTok.Simbolo AndAlso Testo = simbolo
    End Function

    Public Function Sql() As String
        Select Case Tipo
            Case TipoTok.Nome : Return """" & Testo.Replace("""", """""") & """"
            Case TipoTok.Stringa : Return "'" & Testo.Replace("'", "''") & "'"
            Case Else : Return Testo
        End Select
    End Function
End Class

''' <summary>An error reported to the client as an ERROR token (number as SQL Server uses it).</summary>
Public Class ErroreSql
    Inherits Exception
    Public Numero As Integer

    Public Sub New(numero As Integer, messaggio As String)
        MyBase.New(messaggio)
        Me.Numero = numero
    End Sub
End Class

''' <summary>One T-SQL statement after translation.</summary>
Public Class Traduzione
    Public Sql As String = ""
    Public Opzione As String          ' SET <opzione> ON|OFF
    Public Attiva As Boolean
    Public Ddl As Boolean
    Public Insert As Boolean
    ' alias di SUM/MAX/MIN/AVG(colonna) -> {funzione, tabella o "", colonna}
    Public Aggregati As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase)
End Class

Public Module TSql

    ReadOnly ReDataIt As New Regex("^\s*\d{1,2}[/.-]\d{1,2}[/.-]\d{4}(\s+\d{1,2}[:.]\d{2}([:.]\d{2}([.,]\d{1,3})?)?)?\s*$")
    ReadOnly Confronti As String() = {"=", "<>", "!=", "<", ">", "<=", ">="}
    ReadOnly NonFunzioni As String() = {"SELECT", "WHERE", "AND", "OR", "NOT", "ON", "IN", "AS", "THEN", "ELSE", "WHEN",
                                        "BY", "SET", "VALUES", "EXISTS", "CASE", "DISTINCT", "FROM", "JOIN", "HAVING"}
    ReadOnly FunzioniTesto As String() = {"UPPER", "LOWER", "LTRIM", "RTRIM", "REPLACE", "SUBSTRING", "LEFT", "RIGHT"}

#Region "Token"

    Public Function Tokenizza(sql As String) As List(Of Tok)
        Dim t As New List(Of Tok)
        Dim i = 0
        While i < sql.Length
            Dim c = sql(i)
            Dim c2 = If(i + 1 < sql.Length, sql(i + 1), ControlChars.NullChar)
            If Char.IsWhiteSpace(c) Then
                Dim j = i
                While j < sql.Length AndAlso Char.IsWhiteSpace(sql(j)) : j += 1 : End While
                t.Add(New Tok(TipoTok.Spazio, sql.Substring(i, j - i))) : i = j
            ElseIf c = "-"c AndAlso c2 = "-"c Then
                Dim j = sql.IndexOf(ControlChars.Lf, i)
                If j < 0 Then j = sql.Length
                t.Add(New Tok(TipoTok.Spazio, " ")) : i = j
            ElseIf c = "/"c AndAlso c2 = "*"c Then
                Dim j = sql.IndexOf("*/", i + 2, StringComparison.Ordinal)
                If j < 0 Then Throw New ErroreSql(113, "Missing end comment mark '*/'.")
                t.Add(New Tok(TipoTok.Spazio, " ")) : i = j + 2
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso c2 = "'"c) Then
                If c <> "'"c Then i += 1
                Dim sb As New StringBuilder
                Dim j = i + 1
                Do
                    If j >= sql.Length Then Throw New ErroreSql(105, "Unclosed quotation mark after the character string '" & sb.ToString() & "'.")
                    If sql(j) = "'"c Then
                        If j + 1 < sql.Length AndAlso sql(j + 1) = "'"c Then
                            sb.Append("'"c) : j += 2
                        Else
                            Exit Do
                        End If
                    Else
                        sb.Append(sql(j)) : j += 1
                    End If
                Loop
                t.Add(New Tok(TipoTok.Stringa, sb.ToString())) : i = j + 1
            ElseIf c = "["c OrElse c = """"c Then
                Dim fine = If(c = "["c, "]"c, """"c)
                Dim sb As New StringBuilder
                Dim j = i + 1
                Do
                    If j >= sql.Length Then Throw New ErroreSql(105, "Unclosed quotation mark after the character string '" & sb.ToString() & "'.")
                    If sql(j) = fine Then
                        If j + 1 < sql.Length AndAlso sql(j + 1) = fine Then
                            sb.Append(fine) : j += 2
                        Else
                            Exit Do
                        End If
                    Else
                        sb.Append(sql(j)) : j += 1
                    End If
                Loop
                t.Add(New Tok(TipoTok.Nome, sb.ToString())) : i = j + 1
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(c2)) Then
                Dim j = i
                While j < sql.Length AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c) : j += 1 : End While
                If j < sql.Length AndAlso (sql(j) = "e"c OrElse sql(j) = "E"c) AndAlso j + 1 < sql.Length AndAlso
                   (Char.IsDigit(sql(j + 1)) OrElse ((sql(j + 1) = "+"c OrElse sql(j + 1) = "-"c) AndAlso j + 2 < sql.Length AndAlso Char.IsDigit(sql(j + 2)))) Then
                    j += 2
                    While j < sql.Length AndAlso Char.IsDigit(sql(j)) : j += 1 : End While
                End If
                t.Add(New Tok(TipoTok.Numero, sql.Substring(i, j - i))) : i = j
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "@"c Then
                Dim j = i + 1
                If c = "@"c AndAlso c2 = "@"c Then j += 1
                While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c OrElse sql(j) = "$"c OrElse sql(j) = "#"c) : j += 1 : End While
                t.Add(New Tok(If(c = "@"c, TipoTok.Param, TipoTok.Parola), sql.Substring(i, j - i))) : i = j
            Else
                Dim due = If(i + 1 < sql.Length, sql.Substring(i, 2), "")
                If due = "<=" OrElse due = ">=" OrElse due = "<>" OrElse due = "!=" OrElse due = "||" Then
                    t.Add(New Tok(TipoTok.Simbolo, due)) : i += 2
                Else
                    t.Add(New Tok(TipoTok.Simbolo, c.ToString())) : i += 1
                End If
            End If
        End While
        Return t
    End Function

    ''' <summary>Splits at ';' outside parentheses; statements made only of spaces are dropped.</summary>
    Public Function Dividi(t As List(Of Tok)) As List(Of List(Of Tok))
        Dim res As New List(Of List(Of Tok))
        Dim cur As New List(Of Tok)
        Dim liv = 0
        For Each k In t
            If k.S("(") Then liv += 1
            If k.S(")") Then liv -= 1
            If k.S(";") AndAlso liv = 0 Then
                If Succ(cur, -1) >= 0 Then res.Add(cur)
                cur = New List(Of Tok)
            Else
                cur.Add(k)
            End If
        Next
        If Succ(cur, -1) >= 0 Then res.Add(cur)
        Return res
    End Function

    Function Succ(t As List(Of Tok), i As Integer) As Integer
        For j = i + 1 To t.Count - 1
            If t(j).Tipo <> TipoTok.Spazio Then Return j
        Next
        Return -1
    End Function

    Function Prec(t As List(Of Tok), i As Integer) As Integer
        For j = i - 1 To 0 Step -1
            If t(j).Tipo <> TipoTok.Spazio Then Return j
        Next
        Return -1
    End Function

    Function Chiusa(t As List(Of Tok), aperta As Integer) As Integer
        Dim liv = 0
        For j = aperta To t.Count - 1
            If t(j).S("(") Then liv += 1
            If t(j).S(")") Then
                liv -= 1
                If liv = 0 Then Return j
            End If
        Next
        Throw New ErroreSql(102, "Incorrect syntax near '('.")
    End Function

    Function Aperta(t As List(Of Tok), chiusa As Integer) As Integer
        Dim liv = 0
        For j = chiusa To 0 Step -1
            If t(j).S(")") Then liv += 1
            If t(j).S("(") Then
                liv -= 1
                If liv = 0 Then Return j
            End If
        Next
        Throw New ErroreSql(102, "Incorrect syntax near ')'.")
    End Function

    Function EIdent(k As Tok) As Boolean
        Return k.Tipo = TipoTok.Parola OrElse k.Tipo = TipoTok.Nome
    End Function

    Function Testo(t As List(Of Tok), da As Integer, a As Integer) As String
        Dim sb As New StringBuilder
        For j = da To a
            sb.Append(t(j).Sql())
        Next
        Return sb.ToString()
    End Function

#End Region

#Region "Operandi"

    ''' <summary>Start and end index of the operand that ends just before position k.</summary>
    Function OperandoSinistro(t As List(Of Tok), k As Integer, ByRef da As Integer, ByRef a As Integer) As Boolean
        a = Prec(t, k)
        If a < 0 Then Return False
        da = a
        If t(a).S(")") Then
            da = Aperta(t, a)
            Dim p = Prec(t, da)
            If p >= 0 AndAlso t(p).Tipo = TipoTok.Parola AndAlso Array.IndexOf(NonFunzioni, t(p).Testo.ToUpperInvariant()) < 0 Then da = p
        ElseIf EIdent(t(a)) Then
            Do
                Dim p = Prec(t, da)
                If p < 0 OrElse Not t(p).S(".") Then Exit Do
                Dim q = Prec(t, p)
                If q < 0 OrElse Not EIdent(t(q)) Then Exit Do
                da = q
            Loop
        End If
        Return True
    End Function

    ''' <summary>Start and end index of the operand that starts just after position k.</summary>
    Function OperandoDestro(t As List(Of Tok), k As Integer, ByRef da As Integer, ByRef a As Integer) As Boolean
        da = Succ(t, k)
        If da < 0 Then Return False
        a = da
        If t(da).S("(") Then
            a = Chiusa(t, da)
        ElseIf t(da).Tipo = TipoTok.Parola AndAlso Succ(t, da) >= 0 AndAlso t(Succ(t, da)).S("(") Then
            a = Chiusa(t, Succ(t, da))
        ElseIf EIdent(t(da)) Then
            Do
                Dim p = Succ(t, a)
                If p < 0 OrElse Not t(p).S(".") Then Exit Do
                Dim q = Succ(t, p)
                If q < 0 OrElse Not EIdent(t(q)) Then Exit Do
                a = q
            Loop
        End If
        Return True
    End Function

    ''' <summary>Parts of a column reference (a.b) when the span is one, else Nothing.</summary>
    Function Catena(t As List(Of Tok), da As Integer, a As Integer) As List(Of String)
        Dim parti As New List(Of String)
        For j = da To a
            If t(j).Tipo = TipoTok.Spazio OrElse t(j).S(".") Then Continue For
            If Not EIdent(t(j)) Then Return Nothing
            parti.Add(t(j).Testo)
        Next
        Return If(parti.Count = 0, Nothing, parti)
    End Function

    ''' <summary>True when the operand is a string: a literal, a text column, a string function.</summary>
    Function ETesto(t As List(Of Tok), da As Integer, a As Integer, sch As Schema) As Boolean
        If da = a AndAlso t(da).Tipo = TipoTok.Stringa Then Return True
        Dim parti = Catena(t, da, a)
        If parti IsNot Nothing Then Return Tipi.Categoria(sch.Tipo(parti)) = "testo"
        If t(a).S(")") Then
            If t(da).S("(") Then
                For j = da To a
                    If t(j).S("||") Then Return True
                Next
                Return False
            End If
            Dim nome = t(da).Testo.ToUpperInvariant()
            If Array.IndexOf(FunzioniTesto, nome) >= 0 Then Return True
            If nome = "IFNULL" OrElse nome = "ISNULL" OrElse nome = "COALESCE" Then
                Dim ap = Succ(t, da), liv = 0, fine = a - 1
                For j = ap + 1 To a - 1
                    If t(j).S("(") Then liv += 1
                    If t(j).S(")") Then liv -= 1
                    If t(j).S(",") AndAlso liv = 0 Then fine = j - 1 : Exit For
                Next
                Dim s1 = Succ(t, ap), e1 = Prec(t, fine + 1)
                Return s1 >= 0 AndAlso e1 >= s1 AndAlso ETesto(t, s1, e1, sch)
            End If
        End If
        Return False
    End Function

#End Region

#Region "Istruzioni"

    ''' <summary>Translates one T-SQL statement for the session's CONCAT_NULL_YIELDS_NULL and last identity.</summary>
    Public Function Traduci(st As List(Of Tok), concatNullOff As Boolean, ultimoId As Long, sch As Schema) As Traduzione
        Dim tr As New Traduzione
        Dim t As New List(Of Tok)(st)
        Dim i0 = Succ(t, -1)
        If i0 < 0 Then Return tr
        Dim primo = t(i0)

        ' Only SET <option> ON|OFF is accepted, and the option is passed back to the caller
        ' without being checked; other SQL Server forms such as SET @x = 1 or SET DATEFORMAT dmy
        ' give error 102 here.
        If primo.E("SET") Then
            Dim o = Succ(t, i0), v = Succ(t, o)
            If o < 0 OrElse v < 0 OrElse Not (t(v).E("ON") OrElse t(v).E("OFF")) OrElse Succ(t, v) >= 0 Then
                Throw New ErroreSql(102, "Incorrect syntax near 'SET'.")
            End If
            tr.Opzione = t(o).Testo.ToUpperInvariant()
            tr.Attiva = t(v).E("ON")
            Return tr
        End If
        If primo.E("ALTER") Then
            tr.Ddl = True
            tr.Sql = TraduciAlter(t, i0)
            Return tr
        End If
        If primo.E("CREATE") OrElse primo.E("DROP") Then tr.Ddl = True
        If primo.E("INSERT") Then tr.Insert = True

        ' alias degli aggregati, per dare al risultato il tipo della colonna
        For k = 0 To t.Count - 1
            If Not (t(k).E("SUM") OrElse t(k).E("MAX") OrElse t(k).E("MIN") OrElse t(k).E("AVG")) Then Continue For
            Dim ap = Succ(t, k)
            If ap < 0 OrElse Not t(ap).S("(") Then Continue For
            Dim ch = Chiusa(t, ap)
            Dim da = Succ(t, ap)
            If t(da).E("DISTINCT") Then da = Succ(t, da)
            Dim parti = Catena(t, da, Prec(t, ch))
            Dim al = Succ(t, ch)
            If al >= 0 AndAlso t(al).E("AS") Then al = Succ(t, al)
            If parti Is Nothing OrElse al < 0 OrElse Not (EIdent(t(al)) OrElse t(al).Tipo = TipoTok.Stringa) Then Continue For
            If t(al).Tipo = TipoTok.Parola AndAlso Array.IndexOf(NonFunzioni, t(al).Testo.ToUpperInvariant()) >= 0 Then Continue For
            tr.Aggregati(t(al).Testo) = {t(k).Testo.ToUpperInvariant(), If(parti.Count > 1, parti(parti.Count - 2), ""), parti(parti.Count - 1)}
        Next

        ' TOP n / TOP (n) -> LIMIT n
        Dim limite As String = Nothing
        ' Only the first SELECT's TOP is handled, its count must be a number literal, and LIMIT is
        ' appended at the very end of the statement; SQL Server also takes TOP (@n), TOP n PERCENT
        ' and WITH TIES, and a TOP in a subquery applies to that subquery only.
        Dim sel = -1
        For k = 0 To t.Count - 1
            If t(k).E("SELECT") Then sel = k : Exit For
        Next
        If sel >= 0 Then
            Dim j = Succ(t, sel)
            If j >= 0 AndAlso (t(j).E("DISTINCT") OrElse t(j).E("ALL")) Then j = Succ(t, j)
            If j >= 0 AndAlso t(j).E("TOP") Then
                Dim n = Succ(t, j), fine = n
                If n >= 0 AndAlso t(n).S("(") Then
                    fine = Chiusa(t, n)
                    n = Succ(t, n)
                End If
                If n < 0 OrElse t(n).Tipo <> TipoTok.Numero Then Throw New ErroreSql(102, "Incorrect syntax near 'TOP'.")
                limite = t(n).Testo
                t.RemoveRange(j, fine - j + 1)
            End If
        End If

        Dim betweenData = -1    ' indice della prima data di un BETWEEN su colonna datetime
        Dim k2 = 0
        While k2 < t.Count
            Dim tk = t(k2)
            Dim nx = Succ(t, k2)
            If tk.E("ISNULL") AndAlso nx >= 0 AndAlso t(nx).S("(") Then
                tk.Testo = "IFNULL"
            ElseIf tk.E("GETDATE") AndAlso nx >= 0 AndAlso t(nx).S("(") Then
                t.RemoveRange(k2, Chiusa(t, nx) - k2 + 1)
                t.Insert(k2, New Tok(TipoTok.Grezzo, "datetime('now','localtime')"))
            ElseIf tk.E("SCOPE_IDENTITY") AndAlso nx >= 0 AndAlso t(nx).S("(") Then
                t.RemoveRange(k2, Chiusa(t, nx) - k2 + 1)
                t.Insert(k2, New Tok(TipoTok.Grezzo, If(ultimoId = 0, "NULL", ultimoId.ToString(CultureInfo.InvariantCulture))))
            ElseIf tk.Tipo = TipoTok.Param AndAlso tk.Testo.Equals("@@IDENTITY", StringComparison.OrdinalIgnoreCase) Then
                tk.Tipo = TipoTok.Grezzo
                tk.Testo = If(ultimoId = 0, "NULL", ultimoId.ToString(CultureInfo.InvariantCulture))
            ElseIf tk.E("CAST") AndAlso nx >= 0 AndAlso t(nx).S("(") Then
                Dim ch = Chiusa(t, nx), asIdx = -1, liv = 0
                For j = nx To ch
                    If t(j).S("(") Then liv += 1
                    If t(j).S(")") Then liv -= 1
                    If liv = 1 AndAlso t(j).E("AS") Then asIdx = j
                Next
                If asIdx < 0 Then Throw New ErroreSql(102, "Incorrect syntax near 'CAST'.")
                Dim tipo = Testo(t, asIdx + 1, ch - 1).Trim().Replace(" ", "").ToLowerInvariant()
                t.RemoveRange(asIdx, ch - asIdx)
                Select Case Tipi.Categoria(tipo)
                    Case "testo", "altro"
                        t.Insert(asIdx, New Tok(TipoTok.Grezzo, " AS TEXT"))
                    Case "bin"
                        t.Insert(asIdx, New Tok(TipoTok.Grezzo, " AS BLOB"))
                    Case Else
                        tk.Tipo = TipoTok.Grezzo
                        tk.Testo = "tds_conv"
                        t.Insert(asIdx, New Tok(TipoTok.Grezzo, ", '" & tipo & "'"))
                End Select
            ElseIf tk.E("DATEPART") AndAlso nx >= 0 AndAlso t(nx).S("(") Then
                Dim p = Succ(t, nx)
                tk.Tipo = TipoTok.Grezzo
                tk.Testo = "tds_datepart"
                t(p) = New Tok(TipoTok.Stringa, t(p).Testo.ToLowerInvariant())
            ElseIf tk.S("+") Then
                Dim s1, e1, s2, e2 As Integer
                If OperandoSinistro(t, k2, s1, e1) AndAlso OperandoDestro(t, k2, s2, e2) AndAlso
                   (ETesto(t, s1, e1, sch) OrElse ETesto(t, s2, e2, sch)) Then
                    tk.Testo = "||"
                    If concatNullOff Then
                        If Not (s2 = e2 AndAlso t(s2).Tipo = TipoTok.Stringa) Then Avvolgi(t, s2, e2)
                        If Not (s1 = e1 AndAlso t(s1).Tipo = TipoTok.Stringa) Then
                            Avvolgi(t, s1, e1)
                            k2 += 2
                        End If
                    End If
                End If
            ElseIf tk.Tipo = TipoTok.Stringa AndAlso ReDataIt.IsMatch(tk.Testo) Then
                Dim p = Prec(t, k2), conv = False, s1, e1 As Integer
                If p >= 0 AndAlso t(p).Tipo = TipoTok.Simbolo AndAlso Array.IndexOf(Confronti, t(p).Testo) >= 0 Then
                    conv = OperandoSinistro(t, p, s1, e1) AndAlso Tipi.Categoria(sch.Tipo(Catena(t, s1, e1))) = "data"
                ElseIf p >= 0 AndAlso t(p).E("BETWEEN") Then
                    Dim q = p
                    If Prec(t, q) >= 0 AndAlso t(Prec(t, q)).E("NOT") Then q = Prec(t, q)
                    conv = OperandoSinistro(t, q, s1, e1) AndAlso Tipi.Categoria(sch.Tipo(Catena(t, s1, e1))) = "data"
                    If conv Then betweenData = k2
                ElseIf p >= 0 AndAlso t(p).E("AND") AndAlso Prec(t, p) = betweenData AndAlso betweenData >= 0 Then
                    conv = True
                ElseIf nx >= 0 AndAlso t(nx).Tipo = TipoTok.Simbolo AndAlso Array.IndexOf(Confronti, t(nx).Testo) >= 0 Then
                    conv = OperandoDestro(t, nx, s1, e1) AndAlso Tipi.Categoria(sch.Tipo(Catena(t, s1, e1))) = "data"
                End If
                If conv Then tk.Testo = Tipi.Converti(tk.Testo, "datetime")
            End If
            k2 += 1
        End While

        Dim sb As New StringBuilder
        For Each k In t
            sb.Append(k.Sql())
        Next
        If limite IsNot Nothing Then sb.Append(" LIMIT ").Append(limite)
        tr.Sql = sb.ToString()
        Return tr
    End Function

    ''' <summary>x -> IFNULL(x,'') (CONCAT_NULL_YIELDS_NULL OFF).</summary>
    Sub Avvolgi(t As List(Of Tok), da As Integer, a As Integer)
        t.InsertRange(a + 1, {New Tok(TipoTok.Simbolo, ","), New Tok(TipoTok.Stringa, ""), New Tok(TipoTok.Simbolo, ")")})
        t.InsertRange(da, {New Tok(TipoTok.Parola, "IFNULL"), New Tok(TipoTok.Simbolo, "(")})
    End Sub

    ''' <summary>ALTER TABLE t ADD col type [...] {, ...} and ALTER TABLE t DROP COLUMN c.</summary>
    Function TraduciAlter(t As List(Of Tok), i0 As Integer) As String
        Dim tab = Succ(t, i0)
        If tab < 0 OrElse Not t(tab).E("TABLE") Then Throw New ErroreSql(102, "Incorrect syntax near 'ALTER'.")
        Dim n1 = Succ(t, tab), nFine = n1
        While Succ(t, nFine) >= 0 AndAlso t(Succ(t, nFine)).S(".") : nFine = Succ(t, Succ(t, nFine)) : End While
        Dim nome = New Tok(TipoTok.Nome, t(nFine).Testo).Sql()
        Dim az = Succ(t, nFine)
        If az >= 0 AndAlso t(az).E("DROP") Then
            Dim c = Succ(t, az)
            If c >= 0 AndAlso t(c).E("COLUMN") Then c = Succ(t, c)
            Return "ALTER TABLE " & nome & " DROP COLUMN " & New Tok(TipoTok.Nome, t(c).Testo).Sql()
        End If
        If az < 0 OrElse Not t(az).E("ADD") OrElse t(Succ(t, az)).E("CONSTRAINT") Then
            Throw New ErroreSql(50000, "ALTER TABLE: only ADD column and DROP COLUMN are supported by the SQL Server stand-in.")
        End If
        Dim parti As New List(Of String)
        For Each voce In DividiVirgole(t, az + 1, t.Count - 1)
            Dim identity = False, pk = False
            parti.Add("ALTER TABLE " & nome & " ADD COLUMN " & Colonna(voce, True, identity, pk))
        Next
        Return String.Join("; ", parti)
    End Function

    Function DividiVirgole(t As List(Of Tok), da As Integer, a As Integer) As List(Of List(Of Tok))
        Dim res As New List(Of List(Of Tok))
        Dim cur As New List(Of Tok)
        Dim liv = 0
        For j = da To a
            If t(j).S("(") Then liv += 1
            If t(j).S(")") Then liv -= 1
            If t(j).S(",") AndAlso liv = 0 Then
                res.Add(cur) : cur = New List(Of Tok)
            Else
                cur.Add(t(j))
            End If
        Next
        If Succ(cur, -1) >= 0 Then res.Add(cur)
        Return res
    End Function

    ''' <summary>One column definition in SQLite form; the T-SQL type name is kept (max -> -1).</summary>
    Function Colonna(v As List(Of Tok), perAlter As Boolean, ByRef identity As Boolean, ByRef pk As Boolean) As String
        Dim t = v.Where(Function(x) x.Tipo <> TipoTok.Spazio).ToList()
        Dim nome = New Tok(TipoTok.Nome, t(0).Testo).Sql()
        Dim k = 1
        Dim tipo = t(k).Testo.ToLowerInvariant() : k += 1
        If k < t.Count AndAlso t(k).S("(") Then
            Dim ch = Chiusa(t, k)
            tipo &= "(" & String.Join(",", t.Skip(k + 1).Take(ch - k - 1).Where(Function(x) Not x.S(",")).
                Select(Function(x) If(x.E("max"), "-1", x.Testo))) & ")"
            k = ch + 1
        End If
        Dim resto As New List(Of String)
        While k < t.Count
            Dim x = t(k)
            If x.E("IDENTITY") Then
                identity = True
                If k + 1 < t.Count AndAlso t(k + 1).S("(") Then k = Chiusa(t, k + 1)
            ElseIf x.E("PRIMARY") Then
                pk = True : k += 1
            ElseIf x.E("CLUSTERED") OrElse x.E("NONCLUSTERED") OrElse x.E("ROWGUIDCOL") OrElse x.E("SPARSE") Then
            ElseIf x.E("CONSTRAINT") OrElse x.E("COLLATE") Then
                k += 1
            ElseIf x.E("REFERENCES") OrElse x.E("CHECK") Then
                Dim j = k + 1
                While j < t.Count AndAlso Not t(j).S("(") : j += 1 : End While
                k = If(j < t.Count, Chiusa(t, j), t.Count)
                While k + 1 < t.Count AndAlso (t(k + 1).E("ON") OrElse t(k + 1).E("DELETE") OrElse t(k + 1).E("UPDATE") OrElse
                                             t(k + 1).E("CASCADE") OrElse t(k + 1).E("NO") OrElse t(k + 1).E("ACTION") OrElse t(k + 1).E("SET") OrElse t(k + 1).E("NULL"))
                    k += 1
                End While
            ElseIf x.E("DEFAULT") Then
                Dim j = k + 1, fine = j
                If t(j).S("(") Then
                    fine = Chiusa(t, j)
                ElseIf t(j).S("-") Then
                    fine = j + 1
                ElseIf j + 1 < t.Count AndAlso t(j + 1).S("(") Then
                    fine = Chiusa(t, j + 1)
                End If
                Dim espr = t.GetRange(j, fine - j + 1)
                If perAlter Then
                    While espr.Count >= 3 AndAlso espr(0).S("(") AndAlso Chiusa(espr, 0) = espr.Count - 1
                        espr = espr.GetRange(1, espr.Count - 2)
                    End While
                End If
                Dim sb As New StringBuilder
                Dim g = 0
                While g < espr.Count
                    If espr(g).E("GETDATE") AndAlso g + 2 < espr.Count AndAlso espr(g + 1).S("(") AndAlso espr(g + 2).S(")") Then
                        sb.Append("datetime('now','localtime')") : g += 3
                    Else
                        sb.Append(espr(g).Sql()) : g += 1
                    End If
                End While
                resto.Add("DEFAULT " & sb.ToString())
                k = fine
            Else
                resto.Add(x.Sql())
            End If
            k += 1
        End While
        ' il tipo T-SQL dell'identity resta in un commento, letto da Database.CaricaSchema
        If identity Then Return nome & " INTEGER PRIMARY KEY AUTOINCREMENT /*identity " & tipo & "*/"
        Dim s = nome & " " & tipo
        ' A COLLATE clause is skipped and every text column gets NOCASE, which folds only ASCII
        ' letters, whatever collation SQL Server would use.
        If Tipi.Categoria(tipo) = "testo" Then s &= " COLLATE NOCASE"
        If pk Then s &= " PRIMARY KEY"
        If resto.Count > 0 Then s &= " " & String.Join(" ", resto)
        Return s
    End Function

    ''' <summary>CREATE TABLE [dbo].[t] (...) [ON ...] in SQLite form, created only if missing.</summary>
    Public Function TraduciCreateTable(t0 As List(Of Tok)) As String
        Dim t = t0.Where(Function(x) x.Tipo <> TipoTok.Spazio).ToList()
        Dim k = 2
        While k + 1 < t.Count AndAlso t(k + 1).S(".") : k += 2 : End While
        Dim nome = New Tok(TipoTok.Nome, t(k).Testo).Sql()
        Dim ap = k + 1
        Dim ch = Chiusa(t, ap)
        Dim colonne As New List(Of String), vincoli As New List(Of String)
        Dim colId As String = Nothing
        For Each voce In DividiVirgole(t, ap + 1, ch - 1)
            Dim v = voce.Where(Function(x) x.Tipo <> TipoTok.Spazio).ToList()
            Dim j = 0
            If v(0).E("CONSTRAINT") Then j = 2
            If v(j).E("PRIMARY") OrElse v(j).E("UNIQUE") Then
                Dim a = v.FindIndex(Function(x) x.S("("))
                Dim cols = v.Skip(a + 1).Take(Chiusa(v, a) - a - 1).Where(Function(x) EIdent(x) AndAlso Not x.E("ASC") AndAlso Not x.E("DESC")).
                    Select(Function(x) New Tok(TipoTok.Nome, x.Testo).Sql()).ToList()
                vincoli.Add(If(v(j).E("PRIMARY"), "PRIMARY KEY", "UNIQUE") & " (" & String.Join(", ", cols) & ")")
            ElseIf v(j).E("FOREIGN") OrElse v(j).E("CHECK") OrElse v(j).E("INDEX") Then
                Console.Error.WriteLine("schema: ignored in " & nome & ": " & Testo(v, 0, v.Count - 1))
            Else
                Dim identity = False, pk = False
                colonne.Add(Colonna(voce, False, identity, pk))
                If identity Then colId = New Tok(TipoTok.Nome, v(0).Testo).Sql()
            End If
        Next
        ' The IDENTITY column becomes SQLite's INTEGER PRIMARY KEY, so a separate primary key on
        ' it is removed and any other primary key is kept only as UNIQUE, while SQL Server allows
        ' the identity and primary key on different columns.
        If colId IsNot Nothing Then
            vincoli.RemoveAll(Function(x) x.Equals("PRIMARY KEY (" & colId & ")", StringComparison.OrdinalIgnoreCase))
            For i = 0 To vincoli.Count - 1
                If vincoli(i).StartsWith("PRIMARY KEY") Then vincoli(i) = "UNIQUE" & vincoli(i).Substring(11)
            Next
        End If
        Return "CREATE TABLE IF NOT EXISTS " & nome & " (" & String.Join(", ", colonne.Concat(vincoli)) & ")"
    End Function

    ''' <summary>CREATE [UNIQUE] [NON]CLUSTERED INDEX i ON t (cols) [WITH (...)] [ON ...].</summary>
    Public Function TraduciCreateIndex(t0 As List(Of Tok)) As String
        Dim t = t0.Where(Function(x) x.Tipo <> TipoTok.Spazio AndAlso Not x.E("CLUSTERED") AndAlso Not x.E("NONCLUSTERED")).ToList()
        Dim idx = t.FindIndex(Function(x) x.E("INDEX"))
        Dim su = t.FindIndex(Function(x) x.E("ON"))
        Dim tab = su + 1
        While tab + 1 < t.Count AndAlso t(tab + 1).S(".") : tab += 2 : End While
        Dim ap = tab + 1
        Dim ch = Chiusa(t, ap)
        ' The index is named table_index because SQLite index names are shared across the database
        ' while SQL Server's are per table; WITH options are dropped, and IF NOT EXISTS skips a
        ' repeat that SQL Server would reject.
        Return "CREATE " & If(t(1).E("UNIQUE"), "UNIQUE ", "") & "INDEX IF NOT EXISTS " &
            New Tok(TipoTok.Nome, t(tab).Testo & "_" & t(idx + 1).Testo).Sql() & " ON " & New Tok(TipoTok.Nome, t(tab).Testo).Sql() &
            " (" & String.Join(" ", t.Skip(ap + 1).Take(ch - ap - 1).Select(Function(x) If(x.Tipo = TipoTok.Parola AndAlso Not x.E("ASC") AndAlso Not x.E("DESC"), New Tok(TipoTok.Nome, x.Testo).Sql(), x.Sql()))) & ")"
    End Function

#End Region

End Module
