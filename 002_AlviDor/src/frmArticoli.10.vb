' Handles three events on the item form, each acting only after a MsgBoxExt confirmation where one
' is asked. Double-clicking a bill-of-materials row header deletes that row and recomputes
' production cost. The menu button loads a chosen item. Double-clicking the photo deletes the
' item's stored image and resets its colours.
Partial Public Class frmArticoli
    Inherits System.Windows.Forms.Form

    Private Sub dgDistintaBase_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDistintaBase.CellDoubleClick
        If e.RowIndex = -1 Then Exit Sub
        ' Only the row header (column -1) triggers deletion; header-row clicks were already
        ' skipped above.
        If e.ColumnIndex = -1 Then

            On Error Resume Next

            If MsgBoxExt("Attenzione, vuoi eliminare la riga selezionata?", False, False, False, Nothing, False, False) <> DialogResult.OK Then Exit Sub
            Dim idRiga As String = Val(dgDistintaBase.Item(dgDistintaBase.Columns("id_sys").Index, e.RowIndex).Value)
            dgDistintaBase.Rows.RemoveAt(e.RowIndex)
            ' Rows never saved have id 0, so they leave only the grid, with no query and no cost
            ' recalculation.
            If idRiga = 0 Then Exit Sub
            ExecuteQuery("DELETE FROM Articoli_Legami_Scarico WHERE id_sys ='" & idRiga & "'", True, Nothing)

            CalcolaCostoProduzione(True)

        End If
    End Sub

    Private Sub btnStampaMenu_Click(sender As Object, e As EventArgs) Handles btnStampaMenu.Click
        ' The form is refilled only when a selection is actually made.
        If SceltaArticolo(Me, txtID, txtArticolo, "", False, False, False) Then CompilaArticolo()
    End Sub

    Private Sub picFotoArticolo_DoubleClick(sender As Object, e As EventArgs) Handles picFotoArticolo.DoubleClick
        Dim lMsg As String
        On Error Resume Next
        ' Without a loaded item (id 0) there is nothing to clear.
        If Val(txtID.Text) = 0 Then Exit Sub

        lMsg = "Attenzione, annullare la grafica dell'Articolo selezionato?"

        If MsgBoxExt(lMsg, False, False, False, Nothing, False, False) <> DialogResult.OK Then
            txtBarcode.Focus()
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        ExecuteQuery("DELETE FROM Articoli_Foto WHERE id_art ='" & Val(txtID.Text) & "'", True, Nothing)
        ExecuteQuery("UPDATE Articoli SET CellBackColor=0, CellForeColor=0 WHERE id_sys ='" & Val(txtID.Text) & "'", True, Nothing)

        picFotoArticolo.BackgroundImage = Nothing

        Cursor = Cursors.Default

    End Sub

End Class
