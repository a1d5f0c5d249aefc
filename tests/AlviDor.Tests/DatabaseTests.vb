Imports AlviDor

''' <summary>mdlMain and clsSqlDB against the SQL Server stand-in, connected from Config\app_config.xml.</summary>
Public Class DatabaseTests

    <Fact>
    Public Sub InserisceLeggeAggiornaEdEliminaConClsSqlDB()
        Ambiente.Inizializza()
        UI.Esegui(Sub()
                      Assert.True(OpenConnection())
                      ' The name value contains an apostrophe, so sqlInsert can only return True
                      ' if clsSqlDB escapes text values or passes them as parameters.
                      Dim c As New clsSqlDB With {.sqlConnection = connDB, .sqlTable = "Clienti"}
                      c.sqlSetField("Nome", "Mario O'Rossi", clsSqlDB.sqlTipoDati.Testo)
                      c.sqlSetField("NTessera", "T-DB-1", clsSqlDB.sqlTipoDati.Testo)
                      Assert.True(c.sqlInsert())
                      ' sqlID after the insert must equal the largest id_sys in Clienti. This
                      ' holds only if no other row was added to the table between the insert and
                      ' this query.
                      Dim t = getDataTable("SELECT max(id_sys) AS m FROM Clienti")
                      Assert.Equal(CLng(t.Rows(0)("m")), c.sqlID)

                      Dim u As New clsSqlDB With {.sqlConnection = connDB, .sqlTable = "Clienti"}
                      u.sqlSetField("Nome", "Luigi", clsSqlDB.sqlTipoDati.Testo)
                      ' The where clause is on the new row's id_sys with the numeric type, so the
                      ' update touches that row alone. The second object shares connDB with the
                      ' first.
                      u.sqlSetWhere("id_sys", c.sqlID, clsSqlDB.sqlTipoDati.Numerico)
                      Assert.True(u.sqlUpdate())
                      Assert.Equal("Luigi", getDataTable("SELECT Nome FROM Clienti WHERE id_sys=" & c.sqlID).Rows(0)(0).ToString)
                      ' a parameterised command finds its row
                      Assert.Equal(c.sqlID, getIdClienteByFidelityCard("T-DB-1"))

                      ' After the delete, both a plain SELECT and the card lookup must find
                      ' nothing. The lookup reports "no client" as 0, not as an error.
                      Assert.True(recordDelete(connDB, "Clienti", "id_sys", c.sqlID))
                      Assert.Equal(0, getDataTable("SELECT * FROM Clienti WHERE id_sys=" & c.sqlID).Rows.Count)
                      Assert.Equal(0L, getIdClienteByFidelityCard("T-DB-1"))
                  End Sub)
    End Sub

    <Fact>
    Public Sub TopConJoinTrovaIlPrimoTavoloLiberoESqlErratoArrivaAlCatch()
        Ambiente.Inizializza()
        ' Both tables take max(id_sys) from Sale, so they belong to the room just inserted. ZZZZZ
        ' is inserted first with state 'O', so it has the smaller id_sys. ZZZZ9 comes second with
        ' state 'L'.
        Ambiente.Sql("INSERT INTO Sale (nome) VALUES ('ASPORTO DB')",
                     "INSERT INTO Tavoli (id_sal, Codice, Stato, Asporto) SELECT max(id_sys), 'ZZZZZ', 'O', 1 FROM Sale",
                     "INSERT INTO Tavoli (id_sal, Codice, Stato, Asporto) SELECT max(id_sys), 'ZZZZ9', 'L', 1 FROM Sale")
        UI.Esegui(Sub()
                      Dim atteso = getDataTable("SELECT id_sys FROM Tavoli WHERE Codice='ZZZZ9'").Rows(0)(0)
                      ' The result must be ZZZZ9's id even though ZZZZZ comes earlier by id. The
                      ' function therefore has to filter on the state, not just take the first
                      ' row.
                      Assert.Equal(CLng(atteso), getPrimoTavoloAsportoLibero())

                      ' Inserting into a table that does not exist must not throw. sqlInsert
                      ' returns False and fills sqlErrorNumber and sqlErrorDescription. The same
                      ' text also reaches UI.UltimoMessaggio.
                      Dim c As New clsSqlDB With {.sqlConnection = connDB, .sqlTable = "TabellaCheNonEsiste"}
                      c.sqlSetField("x", "1", clsSqlDB.sqlTipoDati.Testo)
                      Assert.False(c.sqlInsert())
                      Assert.NotEqual("0", c.sqlErrorNumber)
                      Assert.Contains("TabellaCheNonEsiste", c.sqlErrorDescription, StringComparison.OrdinalIgnoreCase)
                      Assert.Contains("TabellaCheNonEsiste", UI.UltimoMessaggio, StringComparison.OrdinalIgnoreCase)
                  End Sub)
    End Sub
End Class
