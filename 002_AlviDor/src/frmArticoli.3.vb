' Manages the item form: on load it registers the input controls with clsControllaCampi (Listino5
' as numeric, the rest as text), formats the form once on first activation, flags every key press
' in m_modified, and on close disposes the validator and closes the barcode serial port.
' CompilaComboStampanti fills three printer combos from the Stampanti table, each with its own set
' of extra entries.
Partial Public Class frmArticoli
    Inherits System.Windows.Forms.Form

    Private Sub frmArticoli_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'Chiude la connessione e distrugge l'oggetto
        clsControllaCampi.Dispose()
        clsControllaCampi = Nothing

        cSerialPortBarcode.Close()

    End Sub

    Private Sub frmArticoli_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Set on every KeyDown, whatever the key.
        m_modified = True
    End Sub

    Private Sub frm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' A Static local keeps its value between Activated events, so uiFormatForm runs only on
        ' the first one.
        Static first As Boolean = False
        If first = False Then uiFormatForm(Me, True, False)
        first = True
    End Sub

    Private Sub frmArticoli_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        setLanguage()

        clsControllaCampi.addControl(txtArticolo, "Articolo", clsValidateDati.tipoControlli.testo)
        clsControllaCampi.addControl(cmbUM, "Unità di Misura", clsValidateDati.tipoControlli.testo)
        clsControllaCampi.addControl(cmbIvaV, "Iva Vendita", clsValidateDati.tipoControlli.testo)
        clsControllaCampi.addControl(cmbRepartoFiscale, "Reparto Fiscale", clsValidateDati.tipoControlli.testo)
        clsControllaCampi.addControl(cmbVisibileCassa, "Visibile Cassa", clsValidateDati.tipoControlli.testo)
        clsControllaCampi.addControl(cmbSincroMenuKiosk, "Visibile Cliente", clsValidateDati.tipoControlli.testo)
        clsControllaCampi.addControl(cmbCategoria, "Categoria", clsValidateDati.tipoControlli.testo)
        clsControllaCampi.addControl(cmbSottocategoria, "Sottocategoria", clsValidateDati.tipoControlli.testo)
        clsControllaCampi.addControl(txtListino5, "Listino5", clsValidateDati.tipoControlli.numerico)

    End Sub

    Private Sub setLanguage()

    End Sub

    Private Sub CompilaComboStampanti()

        Dim dt As New DataTable
        Dim dtProduzione As New DataTable
        Dim dtPrinter As New DataTable

        dt = getDataTable("SELECT id_sys, reparto FROM Stampanti ORDER BY Reparto", "Table", Nothing, True)
        ' The copies are taken before any row is added, so all three tables start with the same
        ' printer rows.
        dtProduzione = dt.Copy
        dtPrinter = dt.Copy

        For Each r As DataRow In dt.Rows
            ' Notification entries get id 9000 + id_sys: id_sys 3 becomes 9003, shown as "NOTIFICA
            ' " plus the department. They go only into the copies, so the first combo never lists
            ' them.
            dtProduzione.Rows.Add(9000 + r("id_sys"), "NOTIFICA " & r("Reparto").ToString)
            dtPrinter.Rows.Add(9000 + r("id_sys"), "NOTIFICA " & r("Reparto").ToString)
        Next
        ' The blank row with value 0 lets SelectedValue = 0 below start these combos empty.
        dtProduzione.Rows.Add(0, "")
        dtPrinter.Rows.Add(0, "")

        ' Added after the loop, so these two choices appear only in the first combo.
        dt.Rows.Add(0, "Come da categoria")
        dt.Rows.Add(999, "Non stampare")
        cmbStampanteReparto1.DataSource = dt
        cmbStampanteReparto1.DisplayMember = "reparto"
        cmbStampanteReparto1.ValueMember = "id_sys"
        cmbStampanteReparto1.SelectedValue = 0

        cmbStampanteReparto2.DataSource = dtProduzione
        cmbStampanteReparto2.DisplayMember = "reparto"
        cmbStampanteReparto2.ValueMember = "id_sys"
        cmbStampanteReparto2.SelectedValue = 0

        cmbStampanteReparto3.DataSource = dtPrinter
        cmbStampanteReparto3.DisplayMember = "reparto"
        cmbStampanteReparto3.ValueMember = "id_sys"
        cmbStampanteReparto3.SelectedValue = 0

    End Sub

End Class
