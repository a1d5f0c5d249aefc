' Builds and runs parameterised INSERT and UPDATE statements against one SQL Server table over a
' connection the caller supplies, and can store a file's bytes into an image column. Callers set
' sqlConnection and sqlTable, queue column/value pairs with sqlSetField and conditions with
' sqlSetWhere, then call sqlInsert or sqlUpdate. sql_id links the steps: sqlInsert fills it with
' the new identity, sqlSetWhere fills it with the last condition value, and sqlSetImage uses it to
' pick the row by id_sys. Errors are caught, recorded in the error properties and shown in a
' message box.
Imports System.Data.SqlClient

Public Class clsSqlDB
    ' Proprieta' private
    Private sql_connection As SqlClient.SqlConnection
    Private sql_table As String
    Private sql_where As String
    ''' <summary>
    ''' Holds the row key as text: the value returned by SCOPE_IDENTITY after sqlInsert, or the
    ''' value of the latest sqlSetWhere call. sqlSetImage matches it against id_sys.
    ''' </summary>
    Private sql_id As String
    Private sql_ErrorNumber As Long
    Private sql_ErrorDescription As String

    Private colField As New Collection, colFieldValue As New Collection, colWhereValue As New Collection

    Enum sqlTipoDati
        Testo = 1
        Numerico = 2
        DataOra = 3
        Booleano = 4
    End Enum

#Region "Funzioni private"

    ''' <summary>
    ''' Returns the highest id_sys in the table.
    ''' </summary>
    Private Function getIdMax() As Long
        Dim sql_sel As New SqlClient.SqlCommand
        Dim dbRead As SqlClient.SqlDataReader
        Dim lngMax As Long

        sql_sel.Connection = sql_connection
        sql_sel.CommandText = "SELECT max(id_sys) as IdMax FROM " & sql_table
        ' ExecuteReader needs the shared connection to be open already. The reader and command are
        ' released on both branches before returning.
        dbRead = sql_sel.ExecuteReader

        If dbRead.Read Then
            lngMax = dbRead("IdMax")
            dbRead.Close()

            sql_sel.Dispose()

            Return lngMax
        Else
            dbRead.Close()

            sql_sel.Dispose()

            Return 0
        End If
    End Function

#End Region

#Region "Proprieta'"

    Public Property sqlConnection() As SqlClient.SqlConnection
        Get
            Return sql_connection
        End Get
        Set(ByVal value As SqlClient.SqlConnection)
            sql_connection = value
        End Set
    End Property

    Public Property sqlTable() As String
        Get
            Return sql_table
        End Get
        Set(ByVal value As String)
            sql_table = value
        End Set
    End Property

    Public ReadOnly Property sqlID() As Long
        Get
            ' sql_id is stored as a string, so reading this property converts the stored text to
            ' Long.
            Return sql_id
        End Get
    End Property

    Public ReadOnly Property sqlErrorNumber() As String
        Get
            Return sql_ErrorNumber
        End Get
    End Property

    Public ReadOnly Property sqlErrorDescription() As String
        Get
            Return sql_ErrorDescription
        End Get
    End Property

    Public Sub sqlSetField(ByVal strNomeCampo As String, ByVal strValueCampo As String, _
                    Optional ByVal IsStringa As sqlTipoDati = sqlTipoDati.Testo)
        ' Nothing is treated as an empty string, so each type below falls back to a defined value
        ' instead of a null.
        If strValueCampo Is Nothing Then strValueCampo = String.Empty

        ' Aggiunge il campo alla collection
        colField.Add(strNomeCampo)

        ' The enum is matched by its number: 1 is text, 2 numeric, 3 date and 4 boolean.
        Select Case Val(IsStringa)
            ' Testo
            Case 1
                ' The typographic apostrophe becomes a plain one. No escaping is needed because
                ' the value is later bound as a parameter.
                strValueCampo = strValueCampo.Replace("’", "'")

                colFieldValue.Add(strValueCampo)

                ' Numeric
            Case 2
                ' Numeric input is stored as Decimal, so "42" is added as 42, while "abc" or an
                ' empty string is added as 0.
                If IsNumeric(strValueCampo) Then
                    colFieldValue.Add(CDec(strValueCampo))
                Else
                    colFieldValue.Add(0)
                End If

                ' Date
            Case 3
                ' Only the date part is kept and the time is dropped. Text that is not a date
                ' stores a database NULL instead.
                If IsDate(strValueCampo) Then
                    colFieldValue.Add(CDate(strValueCampo).Date)
                Else
                    colFieldValue.Add(DBNull.Value)
                End If

                ' Boolean
            Case 4
                ' Empty input becomes "False", so "" stores 0 and "True" stores 1. Text that CBool
                ' cannot convert raises an error to the caller.
                If strValueCampo = String.Empty Then strValueCampo = CStr(False)

                If CBool(strValueCampo) Then
                    colFieldValue.Add(1)
                Else
                    colFieldValue.Add(0)
                End If
        End Select
    End Sub

    Public Sub sqlSetImage(ByVal strNomeCampoImage As String, ByVal strFileImage As String)
        'Imposta il file immagine
        On Error GoTo L0
        ' The whole file is read into memory. Any failure here or in the update jumps to L0.
        Dim IFS As New System.IO.FileStream(strFileImage, IO.FileMode.Open, IO.FileAccess.Read)
        Dim IBR As New System.IO.BinaryReader(IFS)
        Dim b() As Byte = IBR.ReadBytes(IFS.Length)

        IBR.Close()
        IFS.Close()

        ' The row is chosen by sql_id, so sqlInsert or sqlSetWhere must have run first on this
        ' instance.
        Dim Com As New SqlCommand("UPDATE " & sql_table & " SET " & strNomeCampoImage & "=@Logo WHERE id_sys=@id", sql_connection)
        Com.Parameters.Add("@Logo", SqlDbType.Image, b.Length).Value = b
        Com.Parameters.AddWithValue("@id", sql_id)

        Com.ExecuteNonQuery()
        Exit Sub
L0:
        ' Records the error for sqlErrorNumber and sqlErrorDescription, then shows it to the user.
        ' The caller gets no other signal.
        sql_ErrorNumber = Err.Number
        sql_ErrorDescription = Err.Description

        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        Exit Sub
    End Sub

    Public Sub sqlSetWhere(ByVal strNomeCampo As String, ByVal strValueCampo As String, ByVal IsStringa As sqlTipoDati)
        ' Turns ’ into ', the same mapping as in sqlSetField.
        strValueCampo = Replace(strValueCampo, "’", "'")

        ' The first condition opens the clause and later ones are joined with AND. For example,
        ' two calls on cod and anno give "WHERE cod=@w1 AND anno=@w2".
        If sql_where = String.Empty Then
            sql_where = "WHERE " & strNomeCampo & "="
        Else
            sql_where &= " AND " & strNomeCampo & "="
        End If

        Select Case IsStringa
            Case sqlTipoDati.Testo
                colWhereValue.Add(strValueCampo)
                sql_where &= "@w" & colWhereValue.Count
                ' Each branch also overwrites sql_id, so after several calls it holds the value of
                ' the last one.
                sql_id = strValueCampo
            Case sqlTipoDati.Numerico
                colWhereValue.Add(CDbl(strValueCampo))
                sql_where &= "@w" & colWhereValue.Count
                sql_id = CDbl(strValueCampo)
            Case sqlTipoDati.DataOra
                colWhereValue.Add(CDate(strValueCampo))
                sql_where &= "@w" & colWhereValue.Count
                sql_id = CDate(strValueCampo)
            Case sqlTipoDati.Booleano
                colWhereValue.Add(CBool(strValueCampo))
                sql_where &= "@w" & colWhereValue.Count
                sql_id = CBool(strValueCampo)
        End Select
    End Sub

    Public Function sqlInsert() As Boolean
        Dim sql_insert As New SqlClient.SqlCommand
        Dim sql As String, i As Integer
        Dim sFields As String = "", sFieldValues As String = ""

        On Error GoTo L0

        ' The function value stays False on every early exit and on the error path. Only a
        ' completed insert sets it to True.
        sqlInsert = False

        ' An unset table or an empty field list exits quietly without touching the database.
        If sql_table = Nothing Then
            Exit Function
        End If

        If colField.Count = 0 Then
            Exit Function
        End If

        sql = "INSERT INTO " & sql_table & " "

        ' Two fields nome and eta produce "(nome,eta)" and "(@f1,@f2)" once the trailing commas
        ' are cut below. Table and column names go into the text as given; only values are bound
        ' as parameters.
        For i = 1 To colFieldValue.Count
            sFields &= colField(i) & ","
            sFieldValues &= "@f" & i & ","
            sql_insert.Parameters.AddWithValue("@f" & i, colFieldValue(i))
        Next

        sFields = Left(sFields, Len(sFields) - 1)
        sFieldValues = Left(sFieldValues, Len(sFieldValues) - 1)

        sql &= " (" & sFields & ")"
        sql &= " VALUES "
        sql &= " (" & sFieldValues & ")"
        ' The second statement returns the identity created by this insert in the same scope,
        ' which ExecuteScalar reads back.
        sql &= "; SELECT SCOPE_IDENTITY()"

        sql_insert.Connection = sql_connection
        sql_insert.CommandText = sql

        sql_id = CStr(sql_insert.ExecuteScalar())
        sql_insert.Dispose()

        ' The field lists are released after a successful insert, so the instance serves a single
        ' insert.
        colField = Nothing
        colFieldValue = Nothing

        sqlInsert = True
        Exit Function
L0:
        ' On failure the message box also shows the SQL text built so far, which helps locate the
        ' failing column.
        sql_ErrorNumber = Err.Number
        sql_ErrorDescription = Err.Description

        MsgBox(Err.Description & vbCrLf & vbCrLf & sql, MsgBoxStyle.Exclamation)
        Exit Function
    End Function

    Public Function sqlUpdate() As Boolean
        Dim sql_update As New SqlClient.SqlCommand
        Dim sql As String, i As Integer
        Dim sFields As String = "", sFieldValues As String = ""

        On Error GoTo L0

        sqlUpdate = False

        If sql_table = Nothing Then
            Exit Function
        End If

        If colField.Count = 0 Then
            Exit Function
        End If

        sql = "UPDATE " & sql_table & " SET "

        For i = 1 To colFieldValue.Count
            ' Builds "column=@fi" pairs, for example "nome=@f1,eta=@f2", from the same parallel
            ' lists as sqlInsert.
            sFieldValues &= colField(i) & "=@f" & i & ","
            sql_update.Parameters.AddWithValue("@f" & i, colFieldValue(i))
        Next

        sFieldValues = Left(sFieldValues, Len(sFieldValues) - 1)

        sql = sql & " " & sFieldValues

        ' An update with no condition is refused with a message and returns False, so it never
        ' runs against every row.
        If sql_where = Nothing Then
            MsgBox("Manca Condizione WHERE", MsgBoxStyle.Exclamation)

            Exit Function
        End If

        sql = sql & " " & sql_where

        ' The names @w1 to @wn match the placeholders written by sqlSetWhere, because both count
        ' colWhereValue from 1.
        For i = 1 To colWhereValue.Count
            sql_update.Parameters.AddWithValue("@w" & i, colWhereValue(i))
        Next

        sql_update.Connection = sql_connection
        sql_update.CommandText = sql

        sql_update.ExecuteNonQuery()
        sql_update.Dispose()

        sqlUpdate = True
        Exit Function
L0:
        sql_ErrorNumber = Err.Number
        sql_ErrorDescription = Err.Description

        MsgBox(Err.Description & vbCrLf & vbCrLf & sql, MsgBoxStyle.Exclamation)
        Exit Function
    End Function

#End Region
End Class
