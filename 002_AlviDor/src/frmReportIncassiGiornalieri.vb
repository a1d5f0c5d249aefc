''' <summary>
''' Takings of one day (dtData, today on opening). The grid lists the day's documents by type
''' (named by getDescrizionePagamenti), the payments by payment type (Documenti_Pagamenti joined to
''' Tipo_Pagamenti, training documents TIC left out), and the non-fiscal and surcharge totals of
''' getTotaleNonFiscale / getTotaleMaggiorazione. The total at the bottom is the sum of the
''' payments. The day is taken on Documenti.Data.
''' </summary>
Public Class frmReportIncassiGiornalieri

    Private bolCaricato As Boolean = False

#Region "form events"
    Private Sub frm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Formatting runs on the first activation only, not each time the form regains focus.
        Static bFlag As Boolean = False

        If bFlag = False Then
            Call uiFormatForm(Me, True, False)
            Call uiFormatGrid(Me.dgIncassi)
            ' uiFormatForm gives every label and the title bar the form colours; the total keeps the
            ' grid total colours and the close button takes the title colour.
            lblTotale.Font = New Font("Segoe UI", 18, FontStyle.Bold)
            lblTotale.BackColor = m_grid_total_backcolor
            lblTotale.ForeColor = m_grid_total_forecolor
            btnChiudi.ForeColor = lblTitolo.ForeColor
            bFlag = True
        End If
    End Sub

    Private Sub frmReportIncassiGiornalieri_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' getTotaleNonFiscale and getTotaleMaggiorazione read through connDB.
        OpenConnection()

        dtData.Value = Today
        Compila()
        bolCaricato = True
    End Sub

    Private Sub frmReportIncassiGiornalieri_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub btnChiudi_Click(sender As Object, e As EventArgs) Handles btnChiudi.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub dtData_ValueChanged(sender As Object, e As EventArgs) Handles dtData.ValueChanged
        If bolCaricato Then Compila()
    End Sub
#End Region

#Region "report"
    ''' <summary>
    ''' Runs a SELECT over the day [@dal, @al) on its own connection.
    ''' </summary>
    Private Function getDatiGiorno(ByVal sSQL As String, ByVal dDal As Date, ByVal dAl As Date) As DataTable
        Dim dtDati As New DataTable
        Dim sqlConn As New SqlClient.SqlConnection

        If Not getConnection(sqlConn) Then Return dtDati
        Try
            Using sqlComm As New SqlClient.SqlCommand(sSQL, sqlConn)
                sqlComm.Parameters.AddWithValue("@dal", dDal)
                sqlComm.Parameters.AddWithValue("@al", dAl)
                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlComm)
                    sqlAdapter.Fill(dtDati)
                End Using
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
        sqlConn.Close()
        sqlConn.Dispose()
        Return dtDati
    End Function

    Private Sub AggiungiGruppo(ByVal sTitolo As String)
        Dim nRiga As Integer = dgIncassi.Rows.Add(sTitolo, String.Empty, String.Empty)
        dgIncassi.Rows(nRiga).DefaultCellStyle.BackColor = m_grid_group_backcolor
        dgIncassi.Rows(nRiga).DefaultCellStyle.ForeColor = m_grid_group_forecolor
        dgIncassi.Rows(nRiga).DefaultCellStyle.Font = New Font("Segoe UI", 10, FontStyle.Bold)
    End Sub

    Private Function AggiungiRiga(ByVal sDescrizione As String, ByVal oNumero As Object, ByVal nImporto As Decimal) As Integer
        Return dgIncassi.Rows.Add("   " & sDescrizione, If(oNumero Is Nothing, String.Empty, oNumero.ToString), FormatCurrency(nImporto, 2))
    End Function

    Private Function getDecimale(ByVal oValore As Object) As Decimal
        If oValore Is Nothing OrElse IsDBNull(oValore) Then Return 0
        Return CDec(oValore)
    End Function

    Private Sub Compila()
        Dim dDal As Date = dtData.Value.Date
        Dim dAl As Date = dDal.AddDays(1)
        Dim nTotale As Decimal = 0
        Dim dtDocumenti As DataTable, dtPagamenti As DataTable

        Me.Cursor = Cursors.WaitCursor
        dgIncassi.Rows.Clear()

        ' Documents of the day by type. Training (TIC) is listed in its colour but is not takings.
        dtDocumenti = getDatiGiorno("SELECT Documenti.tipoDocumento, COUNT(*) AS Numero, SUM(Documenti.Totale) AS Totale" &
                                    " FROM Documenti" &
                                    " WHERE Documenti.Data >= @dal AND Documenti.Data < @al" &
                                    " GROUP BY Documenti.tipoDocumento" &
                                    " ORDER BY Documenti.tipoDocumento", dDal, dAl)
        AggiungiGruppo("DOCUMENTI")
        For Each dr As DataRow In dtDocumenti.Rows
            Dim sTipo As String = dr("tipoDocumento").ToString
            Dim nRiga As Integer = AggiungiRiga(getDescrizionePagamenti(sTipo), dr("Numero"), getDecimale(dr("Totale")))
            If sTipo.ToUpper = "TIC" Then dgIncassi.Rows(nRiga).DefaultCellStyle.BackColor = m_grid_traning_backcolor
        Next
        dtDocumenti.Dispose()

        ' Payments of the day by payment type. A code missing from Tipo_Pagamenti is named by
        ' getPagamento.
        dtPagamenti = getDatiGiorno("SELECT Documenti_Pagamenti.CodicePagamento, Tipo_Pagamenti.Descrizione," &
                                    " COUNT(DISTINCT Documenti_Pagamenti.id_doc) AS Numero, SUM(Documenti_Pagamenti.Importo) AS Totale" &
                                    " FROM Documenti_Pagamenti" &
                                    " INNER JOIN Documenti ON Documenti_Pagamenti.id_doc=Documenti.id_sys" &
                                    " LEFT OUTER JOIN Tipo_Pagamenti ON Documenti_Pagamenti.CodicePagamento=Tipo_Pagamenti.Codice AND Tipo_Pagamenti.Tipo='P'" &
                                    " WHERE Documenti.Data >= @dal AND Documenti.Data < @al AND Documenti.tipoDocumento<>'TIC'" &
                                    " GROUP BY Documenti_Pagamenti.CodicePagamento, Tipo_Pagamenti.Descrizione" &
                                    " ORDER BY Documenti_Pagamenti.CodicePagamento", dDal, dAl)
        AggiungiGruppo("PAGAMENTI")
        For Each dr As DataRow In dtPagamenti.Rows
            Dim sDescrizione As String = dr("Descrizione").ToString
            If sDescrizione = String.Empty Then sDescrizione = getPagamento(dr("CodicePagamento").ToString)
            AggiungiRiga(sDescrizione.ToUpper, dr("Numero"), getDecimale(dr("Totale")))
            nTotale += getDecimale(dr("Totale"))
        Next
        dtPagamenti.Dispose()

        ' The mdlMain totals need the shared connection open; a failure leaves them out.
        AggiungiGruppo("ALTRI TOTALI")
        Try
            If OpenConnection() Then
                AggiungiRiga("DI CUI NON FISCALE", Nothing, getTotaleNonFiscale(connDB, dDal, dDal))
                AggiungiRiga("MAGGIORAZIONI", Nothing, getTotaleMaggiorazione(connDB, dDal, dDal))
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

        lblTotale.Text = "TOTALE INCASSATO " & FormatCurrency(nTotale, 2)
        dgIncassi.ClearSelection()
        Me.Cursor = Cursors.Default
    End Sub
#End Region

End Class
