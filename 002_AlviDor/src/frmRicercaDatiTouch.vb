''' <summary>
''' Touch lookup over the query the caller gives in m_SQL (see mdlMain.SceltaArticolo). The rows
''' are shown in a grid and narrowed, while typing, by the text box on the m_FieldSearch column
''' (anywhere in the text with m_FieldLike, otherwise from its start).
''' Single choice: CONFERMA (or a double touch, or Enter) writes the m_ControlFieldId and
''' m_ControlFieldText values of the chosen row into ctr_ID.Text and ctr_Text.Text.
''' Multiple choice (m_MultiSelect): each touch ticks or unticks a row, and CONFERMA writes the
''' ticked ids into ctr_ID.Text and their texts into ctr_Text.Text, each followed by CRLF
''' ("12" CRLF "7" CRLF), which is how frmArticoli splits them.
''' ANNULLA leaves the target controls as they were.
''' </summary>
Public Class frmRicercaDatiTouch

#Region "DECLARATIONS"
    Public m_Key As String = String.Empty           ' name of the search as set by the caller
    Public m_Conn As SqlClient.SqlConnection = Nothing
    Public m_SQL As String = String.Empty
    Public m_TitleForm As String = String.Empty
    Public m_FieldSearch As String = String.Empty
    Public m_ControlFieldId As String = String.Empty
    Public m_ControlFieldText As String = String.Empty
    Public m_ColFill As Integer = -1
    Public m_ColFill2 As Integer = -1
    Public m_FieldLike As Boolean = True
    Public m_MultiSelect As Boolean = False
    Public m_FieldDefaultValue As String = String.Empty
    Public ctr_ID As Object = Nothing
    Public ctr_Text As Object = Nothing

    Private Const COL_SCELTA As String = "Scelta"
    Private dtDati As New DataTable
#End Region

#Region "ROUTINE GESTIONE FORM"
    Private Sub frmRicercaDatiTouch_Load(sender As Object, e As EventArgs) Handles Me.Load
        pnlTop.BackColor = m_config_app_backcolor
        lblTitolo.ForeColor = m_config_app_forecolor
        btnTastiera.ForeColor = m_config_app_forecolor
        btnChiudi.ForeColor = m_config_app_forecolor

        If m_TitleForm <> String.Empty Then lblTitolo.Text = m_TitleForm.ToUpper
        If m_MultiSelect Then btnConferma.Text = "CONFERMA SCELTI"

        CaricaDati()

        txtFiltro.Text = m_FieldDefaultValue
        Filtra()
    End Sub

    Private Sub frmRicercaDatiTouch_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        txtFiltro.Focus()
        txtFiltro.SelectionStart = txtFiltro.TextLength
    End Sub

    Private Sub frmRicercaDatiTouch_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = DialogResult.Cancel
        ElseIf e.KeyCode = Keys.Enter Then
            e.Handled = True
            e.SuppressKeyPress = True
            Conferma()
        End If
    End Sub

    ''' <summary>
    ''' The caller's connection is used when it has a connection string, otherwise getDataTable
    ''' opens its own. With multiple choice a Boolean "Scelta" column goes in front, so the ticks
    ''' stay with their rows while the filter changes.
    ''' </summary>
    Private Sub CaricaDati()
        Dim oConn As SqlClient.SqlConnection = Nothing
        Dim sColFill As String = String.Empty, sColFill2 As String = String.Empty

        If m_Conn IsNot Nothing AndAlso m_Conn.ConnectionString <> String.Empty Then oConn = m_Conn

        Me.Cursor = Cursors.WaitCursor
        dtDati = getDataTable(m_SQL, "Table", oConn, True)
        Me.Cursor = Cursors.Default

        ' m_ColFill / m_ColFill2 count the query's columns from 0.
        If m_ColFill >= 0 And m_ColFill < dtDati.Columns.Count Then sColFill = dtDati.Columns(m_ColFill).ColumnName
        If m_ColFill2 >= 0 And m_ColFill2 < dtDati.Columns.Count Then sColFill2 = dtDati.Columns(m_ColFill2).ColumnName

        If m_MultiSelect And Not dtDati.Columns.Contains(COL_SCELTA) Then
            dtDati.Columns.Add(COL_SCELTA, GetType(Boolean)).DefaultValue = False
            For Each dr As DataRow In dtDati.Rows
                dr(COL_SCELTA) = False
            Next
            dtDati.Columns(COL_SCELTA).SetOrdinal(0)
        End If

        dgDati.AutoGenerateColumns = True
        dgDati.DataSource = dtDati.DefaultView

        For Each col As DataGridViewColumn In dgDati.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
            col.HeaderText = col.HeaderText.ToUpper
            col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            Dim tipo As Type = dtDati.Columns(col.DataPropertyName).DataType
            If tipo Is GetType(Decimal) Or tipo Is GetType(Double) Or tipo Is GetType(Single) Then
                col.DefaultCellStyle.Format = "N2"
                col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If col.DataPropertyName = sColFill Then
                col.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                col.FillWeight = 300
            ElseIf col.DataPropertyName = sColFill2 Then
                col.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                col.FillWeight = 100
            End If
        Next
    End Sub

    ''' <summary>
    ''' Characters that mean something in a LIKE pattern are put in brackets, and quotes are
    ''' doubled, so the typed text is matched as it is.
    ''' </summary>
    Private Function getTestoLike(ByVal sTesto As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each ch As Char In sTesto
            Select Case ch
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(ch).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString
    End Function

    Private Sub Filtra()
        Dim sCampo As String = m_FieldSearch
        If Not dtDati.Columns.Contains(sCampo) Then sCampo = m_ControlFieldText
        If Not dtDati.Columns.Contains(sCampo) Then Exit Sub

        Dim sTesto As String = txtFiltro.Text.Trim
        If sTesto = String.Empty Then
            dtDati.DefaultView.RowFilter = String.Empty
        ElseIf m_FieldLike Then
            dtDati.DefaultView.RowFilter = "CONVERT([" & sCampo & "], 'System.String') LIKE '%" & getTestoLike(sTesto) & "%'"
        Else
            dtDati.DefaultView.RowFilter = "CONVERT([" & sCampo & "], 'System.String') LIKE '" & getTestoLike(sTesto) & "%'"
        End If
    End Sub

    Private Sub txtFiltro_TextChanged(sender As Object, e As EventArgs) Handles txtFiltro.TextChanged
        Filtra()
    End Sub

    ''' <summary>
    ''' With multiple choice a touch on a row ticks or unticks it.
    ''' </summary>
    Private Sub dgDati_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgDati.CellClick
        If Not m_MultiSelect Or e.RowIndex < 0 Then Exit Sub
        Dim drv As DataRowView = CType(dgDati.Rows(e.RowIndex).DataBoundItem, DataRowView)
        drv(COL_SCELTA) = Not CBool(drv(COL_SCELTA))
        drv.EndEdit()
    End Sub

    Private Sub dgDati_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgDati.CellDoubleClick
        If m_MultiSelect Or e.RowIndex < 0 Then Exit Sub
        Conferma()
    End Sub

    ''' <summary>
    ''' Writes the choice back to the caller's controls and closes with OK. With multiple choice
    ''' and nothing ticked, the current row is taken, as with a single choice.
    ''' </summary>
    Private Sub Conferma()
        Dim sIds As String = String.Empty, sTesti As String = String.Empty

        If m_MultiSelect Then
            For Each dr As DataRow In dtDati.Rows
                If CBool(dr(COL_SCELTA)) Then
                    sIds &= dr(m_ControlFieldId).ToString & vbCrLf
                    sTesti &= dr(m_ControlFieldText).ToString & vbCrLf
                End If
            Next
        End If

        If sIds = String.Empty Then
            If dgDati.CurrentRow Is Nothing Then
                MsgBoxExt("Attenzione, selezionare una riga.", True, True, False, Nothing, False, False)
                Exit Sub
            End If
            Dim drv As DataRowView = CType(dgDati.CurrentRow.DataBoundItem, DataRowView)
            sIds = drv(m_ControlFieldId).ToString
            sTesti = drv(m_ControlFieldText).ToString
        End If

        If ctr_ID IsNot Nothing Then ctr_ID.Text = sIds
        If ctr_Text IsNot Nothing Then ctr_Text.Text = sTesti
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnConferma_Click(sender As Object, e As EventArgs) Handles btnConferma.Click
        Conferma()
    End Sub

    Private Sub btnAnnulla_Click(sender As Object, e As EventArgs) Handles btnAnnulla.Click, btnChiudi.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnTastiera_Click(sender As Object, e As EventArgs) Handles btnTastiera.Click
        ' The filter gets focus first so that on-screen typing lands there.
        txtFiltro.Focus()
        ApriTastieraWindows(Me, True)
    End Sub

#End Region

End Class
