''' <summary>
''' Category editor over Categorie: the top categories (id_rif 0) on the left, the sub-categories
''' of the chosen category beside them, and the fields of the row being edited (descriptions in
''' the five languages, Posizione, Visibile, printer id_rep, Centro_Costo, Gestione_Magazzino).
''' Below, the variants of the chosen sub-category (Categorie_Varianti by id_cat), added and
''' changed through frmVarianti. frmVarianti reaches this form through its default instance
''' (frmCategorie.CompilaVarianti) after saving, which is the instance the dashboard shows.
''' </summary>
Public Class frmCategorie

    Private m_id_categoria As Long = 0          ' row being edited, 0 = new
    Private m_id_rif As Long = 0                ' parent of the row being edited, 0 = top category
    Private m_id_sottocategoria As Long = 0     ' sub-category whose variants are listed
    Private bolCompila As Boolean = False       ' lists being filled: selection events ignored

#Region "form events"
    Private Sub frm_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Formatting runs on the first activation only, not each time the form regains focus.
        Static blnfrmActivated As Boolean = False

        If Not blnfrmActivated Then
            uiFormatForm(Me, True)
            uiFormatGrid(dgVarianti)
            ' The title bar buttons are text only, so they take the title colour set above.
            btnTastiera.ForeColor = lblTitolo.ForeColor
            btnChiudi.ForeColor = lblTitolo.ForeColor
            blnfrmActivated = True
        End If
    End Sub

    Private Sub frmCategorie_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' clsSqlDB and recordDelete work on connDB, so it must be open.
        OpenConnection()

        ' Printers, with "Non Stampare" as id 0.
        CompilaComboCategorie(cmbStampante)

        CompilaCategorie()
        PulisciDettaglio()
        CompilaVarianti()
    End Sub

    Private Sub frmCategorie_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub btnChiudi_Click(sender As Object, e As EventArgs) Handles btnChiudi.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnTastiera_Click(sender As Object, e As EventArgs) Handles btnTastiera.Click
        ' The description gets focus first so that on-screen typing lands there.
        txtDescrizione.Focus()
        ApriTastieraWindows(Me, True, False)
    End Sub
#End Region

#Region "dati"
    ''' <summary>
    ''' Runs a SELECT with one parameter on its own connection.
    ''' </summary>
    Private Function getDatiParametro(ByVal sSQL As String, ByVal sParametro As String, ByVal oValore As Object) As DataTable
        Dim dtDati As New DataTable
        Dim sqlConn As New SqlClient.SqlConnection

        If Not getConnection(sqlConn) Then Return dtDati
        Try
            Using sqlComm As New SqlClient.SqlCommand(sSQL, sqlConn)
                sqlComm.Parameters.AddWithValue(sParametro, oValore)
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

    ''' <summary>
    ''' Chooses the list row with this id_sys (which fires SelectedIndexChanged).
    ''' </summary>
    Private Sub SelezionaId(ByVal lst As ListBox, ByVal id_sys As Long)
        For i As Integer = 0 To lst.Items.Count - 1
            If CLng(CType(lst.Items(i), DataRowView)("id_sys")) = id_sys Then
                lst.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' 1/True/-1 count as set; NULL, 0 and False as not set.
    ''' </summary>
    Private Function getBool(ByVal oValore As Object) As Boolean
        If oValore Is Nothing OrElse IsDBNull(oValore) Then Return False
        If oValore.ToString.ToUpper = "TRUE" Then Return True
        Return Val(oValore.ToString) <> 0
    End Function
#End Region

#Region "categorie"
    Private Sub CompilaCategorie(Optional ByVal id_select As Long = 0)
        bolCompila = True
        lstCategorie.DataSource = getDatiParametro("SELECT id_sys AS id_sys, Descrizione AS Descrizione FROM Categorie WHERE id_rif=@id_rif ORDER BY Posizione, Descrizione", "@id_rif", 0)
        lstCategorie.DisplayMember = "Descrizione"
        lstCategorie.ValueMember = "id_sys"
        lstCategorie.SelectedIndex = -1
        lstSottocategorie.DataSource = Nothing
        bolCompila = False

        If id_select > 0 Then SelezionaId(lstCategorie, id_select)
    End Sub

    Private Sub CompilaSottocategorie(ByVal id_categoria As Long, Optional ByVal id_select As Long = 0)
        bolCompila = True
        lstSottocategorie.DataSource = getDatiParametro("SELECT id_sys AS id_sys, Descrizione AS Descrizione FROM Categorie WHERE id_rif=@id_rif ORDER BY Posizione, Descrizione", "@id_rif", id_categoria)
        lstSottocategorie.DisplayMember = "Descrizione"
        lstSottocategorie.ValueMember = "id_sys"
        lstSottocategorie.SelectedIndex = -1
        bolCompila = False

        If id_select > 0 Then SelezionaId(lstSottocategorie, id_select)
    End Sub

    ''' <summary>
    ''' Choosing a category edits it, lists its sub-categories and empties the variant list.
    ''' Click is handled too, so touching the category already chosen edits it again.
    ''' </summary>
    Private Sub lstCategorie_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstCategorie.SelectedIndexChanged, lstCategorie.Click
        If bolCompila Or lstCategorie.SelectedIndex < 0 Then Exit Sub
        Dim id_categoria As Long = CLng(lstCategorie.SelectedValue)

        CaricaDettaglio(id_categoria)
        CompilaSottocategorie(id_categoria)
        m_id_sottocategoria = 0
        CompilaVarianti()
    End Sub

    Private Sub lstSottocategorie_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSottocategorie.SelectedIndexChanged, lstSottocategorie.Click
        If bolCompila Or lstSottocategorie.SelectedIndex < 0 Then Exit Sub
        Dim id_sottocategoria As Long = CLng(lstSottocategorie.SelectedValue)

        CaricaDettaglio(id_sottocategoria)
        m_id_sottocategoria = id_sottocategoria
        CompilaVarianti()
    End Sub

    Private Sub PulisciDettaglio()
        m_id_categoria = 0
        txtDescrizione.Clear()
        txtDescrizioneEn.Clear()
        txtDescrizioneDe.Clear()
        txtDescrizioneFr.Clear()
        txtDescrizioneEs.Clear()
        txtPosizione.Text = "0"
        chkVisibile.Checked = True
        chkGestioneMagazzino.Checked = False
        cmbStampante.SelectedValue = "0"
        txtCentroCosto.Clear()
    End Sub

    Private Sub CaricaDettaglio(ByVal id_categoria As Long)
        Dim dtCat As DataTable = getDatiParametro("SELECT * FROM Categorie WHERE id_sys=@id_sys", "@id_sys", id_categoria)

        PulisciDettaglio()
        If dtCat.Rows.Count = 0 Then Exit Sub

        Dim dr As DataRow = dtCat.Rows(0)
        m_id_categoria = id_categoria
        m_id_rif = CLng(Val(dr("id_rif").ToString))
        txtDescrizione.Text = dr("descrizione").ToString
        txtDescrizioneEn.Text = dr("descrizione_en").ToString
        txtDescrizioneDe.Text = dr("descrizione_de").ToString
        txtDescrizioneFr.Text = dr("descrizione_fr").ToString
        txtDescrizioneEs.Text = dr("descrizione_es").ToString
        txtPosizione.Text = Val(dr("Posizione").ToString).ToString
        chkVisibile.Checked = getBool(dr("Visibile"))
        chkGestioneMagazzino.Checked = getBool(dr("Gestione_Magazzino"))
        ' The combo values are text; a printer that is not in the list shows "Non Stampare".
        cmbStampante.SelectedValue = Val(dr("id_rep").ToString).ToString
        If cmbStampante.SelectedIndex < 0 Then cmbStampante.SelectedValue = "0"
        txtCentroCosto.Text = dr("Centro_Costo").ToString
        dtCat.Dispose()

        If m_id_rif = 0 Then
            grpDettaglio.Text = "Categoria: " & txtDescrizione.Text
        Else
            grpDettaglio.Text = "Sottocategoria: " & txtDescrizione.Text
        End If
    End Sub

    Private Sub btnNuovaCategoria_Click(sender As Object, e As EventArgs) Handles btnNuovaCategoria.Click
        PulisciDettaglio()
        m_id_rif = 0
        grpDettaglio.Text = "Nuova categoria"
        txtDescrizione.Focus()
    End Sub

    Private Sub btnNuovaSottocategoria_Click(sender As Object, e As EventArgs) Handles btnNuovaSottocategoria.Click
        If lstCategorie.SelectedIndex < 0 Then
            MsgBoxExt("Attenzione, selezionare la categoria.", True, True, False, Nothing, False, False)
            Exit Sub
        End If
        PulisciDettaglio()
        m_id_rif = CLng(lstCategorie.SelectedValue)
        grpDettaglio.Text = "Nuova sottocategoria di " & lstCategorie.Text
        txtDescrizione.Focus()
    End Sub

    ''' <summary>
    ''' Inserts (m_id_categoria 0) or updates the row under m_id_rif. A new row gets
    ''' Monitor_Comande 0, since the kiosk lists only rows where it is not -1 (a NULL would hide it).
    ''' </summary>
    Private Sub btnSalva_Click(sender As Object, e As EventArgs) Handles btnSalva.Click
        If txtDescrizione.Text.Trim = String.Empty Then
            MsgBoxExt("Attenzione, inserire una descrizione.", True, True, False, Nothing, False, False)
            txtDescrizione.Focus()
            Exit Sub
        End If

        Dim oDB As New clsSqlDB
        oDB.sqlConnection = connDB
        oDB.sqlTable = "Categorie"
        oDB.sqlSetField("id_rif", m_id_rif, clsSqlDB.sqlTipoDati.Numerico)
        oDB.sqlSetField("descrizione", txtDescrizione.Text.Trim, clsSqlDB.sqlTipoDati.Testo)
        oDB.sqlSetField("descrizione_en", txtDescrizioneEn.Text.Trim, clsSqlDB.sqlTipoDati.Testo)
        oDB.sqlSetField("descrizione_de", txtDescrizioneDe.Text.Trim, clsSqlDB.sqlTipoDati.Testo)
        oDB.sqlSetField("descrizione_fr", txtDescrizioneFr.Text.Trim, clsSqlDB.sqlTipoDati.Testo)
        oDB.sqlSetField("descrizione_es", txtDescrizioneEs.Text.Trim, clsSqlDB.sqlTipoDati.Testo)
        oDB.sqlSetField("Posizione", Val(txtPosizione.Text).ToString, clsSqlDB.sqlTipoDati.Numerico)
        oDB.sqlSetField("Visibile", chkVisibile.Checked, clsSqlDB.sqlTipoDati.Booleano)
        oDB.sqlSetField("id_rep", If(cmbStampante.SelectedValue Is Nothing, "0", cmbStampante.SelectedValue.ToString), clsSqlDB.sqlTipoDati.Numerico)
        oDB.sqlSetField("Centro_Costo", txtCentroCosto.Text.Trim, clsSqlDB.sqlTipoDati.Testo)
        oDB.sqlSetField("Gestione_Magazzino", chkGestioneMagazzino.Checked, clsSqlDB.sqlTipoDati.Booleano)

        If m_id_categoria = 0 Then
            oDB.sqlSetField("Monitor_Comande", 0, clsSqlDB.sqlTipoDati.Numerico)
            oDB.sqlInsert()
        Else
            oDB.sqlSetWhere("id_sys", m_id_categoria, clsSqlDB.sqlTipoDati.Numerico)
            oDB.sqlUpdate()
        End If

        ' clsSqlDB has already shown the SQL error; the entry stays on screen.
        If oDB.sqlErrorNumber <> 0 Then Exit Sub
        If m_id_categoria = 0 Then m_id_categoria = oDB.sqlID
        oDB = Nothing

        ' The lists are read again and the saved row chosen, which loads it back.
        Dim id_salvato As Long = m_id_categoria
        If m_id_rif = 0 Then
            CompilaCategorie(id_salvato)
        Else
            Dim id_padre As Long = m_id_rif
            CompilaCategorie(id_padre)
            SelezionaId(lstSottocategorie, id_salvato)
        End If
    End Sub

    ''' <summary>
    ''' A category still in use is not deleted: a top category with sub-categories or articles
    ''' (Articoli.id_cat), a sub-category with articles (Articoli.id_sca) or variants. recordDelete
    ''' asks twice before deleting.
    ''' </summary>
    Private Sub btnElimina_Click(sender As Object, e As EventArgs) Handles btnElimina.Click
        If m_id_categoria = 0 Then
            MsgBoxExt("Attenzione, selezionare la categoria da eliminare.", True, True, False, Nothing, False, False)
            Exit Sub
        End If

        If m_id_rif = 0 Then
            If getDatiParametro("SELECT id_sys FROM Categorie WHERE id_rif=@id_rif", "@id_rif", m_id_categoria).Rows.Count > 0 Then
                MsgBoxExt("Attenzione, eliminare prima le sottocategorie.", True, False, False, Nothing, False, False)
                Exit Sub
            End If
            If getCountCategoriaArticoli(m_id_categoria) > 0 Then
                MsgBoxExt("Attenzione, la categoria è usata da alcuni articoli.", True, False, False, Nothing, False, False)
                Exit Sub
            End If
        Else
            If getCountSottoCategoriaArticoli(m_id_categoria) > 0 Then
                MsgBoxExt("Attenzione, la sottocategoria è usata da alcuni articoli.", True, False, False, Nothing, False, False)
                Exit Sub
            End If
            If getDatiParametro("SELECT id_sys FROM Categorie_Varianti WHERE id_cat=@id_cat", "@id_cat", m_id_categoria).Rows.Count > 0 Then
                MsgBoxExt("Attenzione, eliminare prima le varianti della sottocategoria.", True, False, False, Nothing, False, False)
                Exit Sub
            End If
        End If

        If recordDelete(connDB, "Categorie", "id_sys", m_id_categoria.ToString) Then
            If m_id_rif = 0 Then
                CompilaCategorie()
                PulisciDettaglio()
                grpDettaglio.Text = "Dettaglio"
                m_id_sottocategoria = 0
                CompilaVarianti()
            Else
                ' Choosing the parent again edits it and empties the variant list.
                CompilaCategorie(m_id_rif)
            End If
        End If
    End Sub
#End Region

#Region "varianti"
    ''' <summary>
    ''' Fills the variant list of the chosen sub-category and selects id_variante_select if it is
    ''' there. Called by frmVarianti after it saves a variant.
    ''' </summary>
    Public Sub CompilaVarianti(Optional ByVal id_variante_select As Long = 0)
        Dim bolSottocategoria As Boolean = m_id_sottocategoria > 0

        btnAddVariante.Enabled = bolSottocategoria
        btnModificaVariante.Enabled = bolSottocategoria
        btnEliminaVariante.Enabled = bolSottocategoria

        If Not bolSottocategoria Then
            dgVarianti.DataSource = Nothing
            lblVarianti.Text = "Varianti (selezionare una sottocategoria)"
            Exit Sub
        End If

        lblVarianti.Text = "Varianti di " & lstSottocategorie.Text
        dgVarianti.DataSource = getDatiParametro("SELECT id_sys, gruppo AS Gruppo, descrizione AS Descrizione, tipo AS Tipo," &
                                                 " prezzo AS Prezzo, prezzo_meno AS PrezzoMeno, posizione AS Posizione," &
                                                 " CASE WHEN stato=0 THEN 'Disattivo' ELSE 'Attivo' END AS Stato" &
                                                 " FROM Categorie_Varianti WHERE id_cat=@id_cat" &
                                                 " ORDER BY gruppo, posizione, descrizione", "@id_cat", m_id_sottocategoria)
        If dgVarianti.Columns.Contains("id_sys") Then dgVarianti.Columns("id_sys").Visible = False
        If dgVarianti.Columns.Contains("Prezzo") Then dgVarianti.Columns("Prezzo").DefaultCellStyle.Format = "N2"
        If dgVarianti.Columns.Contains("PrezzoMeno") Then dgVarianti.Columns("PrezzoMeno").DefaultCellStyle.Format = "N2"

        dgVarianti.ClearSelection()
        For Each dgRow As DataGridViewRow In dgVarianti.Rows
            If Val(dgRow.Cells("id_sys").Value.ToString) = id_variante_select And id_variante_select > 0 Then
                dgRow.Selected = True
                dgVarianti.CurrentCell = dgRow.Cells("Descrizione")
                Exit For
            End If
        Next
    End Sub

    Private Function getIdVarianteSelezionata() As Long
        If dgVarianti.CurrentRow Is Nothing Then Return 0
        Return CLng(Val(dgVarianti.CurrentRow.Cells("id_sys").Value.ToString))
    End Function

    ''' <summary>
    ''' frmVarianti saves the variant under this sub-category and refreshes the list itself.
    ''' </summary>
    Private Sub ApriVariante(ByVal id_variante As Long)
        If m_id_sottocategoria = 0 Then Exit Sub
        Dim frm As New frmVarianti
        frm.m_id_variante = id_variante
        frm.m_id_sottocategoria = m_id_sottocategoria
        frm.m_sottocategoria = lstSottocategorie.Text
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Private Sub btnAddVariante_Click(sender As Object, e As EventArgs) Handles btnAddVariante.Click
        ApriVariante(0)
    End Sub

    Private Sub btnModificaVariante_Click(sender As Object, e As EventArgs) Handles btnModificaVariante.Click
        Dim id_variante As Long = getIdVarianteSelezionata()
        If id_variante = 0 Then
            MsgBoxExt("Attenzione, selezionare la variante.", True, True, False, Nothing, False, False)
            Exit Sub
        End If
        ApriVariante(id_variante)
    End Sub

    Private Sub dgVarianti_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgVarianti.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        ApriVariante(getIdVarianteSelezionata())
    End Sub

    Private Sub btnEliminaVariante_Click(sender As Object, e As EventArgs) Handles btnEliminaVariante.Click
        Dim id_variante As Long = getIdVarianteSelezionata()
        If id_variante = 0 Then
            MsgBoxExt("Attenzione, selezionare la variante.", True, True, False, Nothing, False, False)
            Exit Sub
        End If
        If MsgBoxExt("Attenzione, eliminare la variante selezionata?") <> DialogResult.OK Then Exit Sub

        Dim sqlConn As New SqlClient.SqlConnection
        If Not getConnection(sqlConn) Then Exit Sub
        Try
            Using sqlComm As New SqlClient.SqlCommand("DELETE FROM Categorie_Varianti WHERE id_sys=@id_sys", sqlConn)
                sqlComm.Parameters.AddWithValue("@id_sys", id_variante)
                sqlComm.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
        sqlConn.Close()
        sqlConn.Dispose()

        CompilaVarianti()
    End Sub
#End Region

End Class
