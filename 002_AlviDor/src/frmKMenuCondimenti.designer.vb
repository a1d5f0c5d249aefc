<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKMenuCondimenti
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKMenuCondimenti))
        Me.txtIdArt = New System.Windows.Forms.TextBox()
        Me.dgGruppi = New System.Windows.Forms.DataGridView()
        Me.GruppoId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Gruppo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnElimina = New System.Windows.Forms.Button()
        Me.dgVarianti = New System.Windows.Forms.DataGridView()
        Me.VarinateID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VarGruppo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Variante = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Prezzo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.flPanelVarianti = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblxxxxxxxxxxx = New System.Windows.Forms.Label()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.btnClose = New Guna.UI2.WinForms.Guna2Button()
        Me.btnConferma = New Guna.UI2.WinForms.Guna2Button()
        Me.lblPrezzo = New Guna.UI2.WinForms.Guna2Chip()
        Me.lblDescrizione = New System.Windows.Forms.Label()
        Me.picImage = New System.Windows.Forms.PictureBox()
        Me.lblMenuScelta = New System.Windows.Forms.Label()
        Me.lblIngredienti = New System.Windows.Forms.Label()
        Me.flPanelIngredienti = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblArticolo = New System.Windows.Forms.Label()
        CType(Me.dgGruppi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgVarianti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtIdArt
        '
        Me.txtIdArt.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtIdArt.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIdArt.Location = New System.Drawing.Point(247, 713)
        Me.txtIdArt.Name = "txtIdArt"
        Me.txtIdArt.ReadOnly = True
        Me.txtIdArt.Size = New System.Drawing.Size(12, 26)
        Me.txtIdArt.TabIndex = 2
        Me.txtIdArt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIdArt.Visible = False
        '
        'dgGruppi
        '
        Me.dgGruppi.AllowUserToAddRows = False
        Me.dgGruppi.AllowUserToDeleteRows = False
        Me.dgGruppi.AllowUserToResizeColumns = False
        Me.dgGruppi.AllowUserToResizeRows = False
        Me.dgGruppi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgGruppi.BackgroundColor = System.Drawing.Color.White
        Me.dgGruppi.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgGruppi.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgGruppi.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgGruppi.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgGruppi.ColumnHeadersHeight = 40
        Me.dgGruppi.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgGruppi.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GruppoId, Me.Gruppo})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgGruppi.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgGruppi.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgGruppi.EnableHeadersVisualStyles = False
        Me.dgGruppi.GridColor = System.Drawing.Color.Gainsboro
        Me.dgGruppi.Location = New System.Drawing.Point(726, 612)
        Me.dgGruppi.MultiSelect = False
        Me.dgGruppi.Name = "dgGruppi"
        Me.dgGruppi.ReadOnly = True
        Me.dgGruppi.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgGruppi.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgGruppi.RowHeadersVisible = False
        Me.dgGruppi.RowHeadersWidth = 25
        Me.dgGruppi.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgGruppi.RowTemplate.Height = 40
        Me.dgGruppi.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgGruppi.ShowCellErrors = False
        Me.dgGruppi.ShowCellToolTips = False
        Me.dgGruppi.ShowEditingIcon = False
        Me.dgGruppi.ShowRowErrors = False
        Me.dgGruppi.Size = New System.Drawing.Size(340, 1132)
        Me.dgGruppi.TabIndex = 5
        '
        'GruppoId
        '
        Me.GruppoId.HeaderText = "id_sys"
        Me.GruppoId.Name = "GruppoId"
        Me.GruppoId.ReadOnly = True
        Me.GruppoId.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GruppoId.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.GruppoId.Visible = False
        '
        'Gruppo
        '
        Me.Gruppo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Segoe UI", 11.75!, System.Drawing.FontStyle.Bold)
        Me.Gruppo.DefaultCellStyle = DataGridViewCellStyle4
        Me.Gruppo.HeaderText = "GRUPPO"
        Me.Gruppo.Name = "Gruppo"
        Me.Gruppo.ReadOnly = True
        Me.Gruppo.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Gruppo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'btnElimina
        '
        Me.btnElimina.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnElimina.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnElimina.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnElimina.FlatAppearance.BorderSize = 0
        Me.btnElimina.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnElimina.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.btnElimina.ForeColor = System.Drawing.Color.White
        Me.btnElimina.Location = New System.Drawing.Point(162, 1825)
        Me.btnElimina.Name = "btnElimina"
        Me.btnElimina.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.btnElimina.Size = New System.Drawing.Size(140, 40)
        Me.btnElimina.TabIndex = 4
        Me.btnElimina.Text = "&ELIMINA MENU "
        Me.btnElimina.UseVisualStyleBackColor = False
        Me.btnElimina.Visible = False
        '
        'dgVarianti
        '
        Me.dgVarianti.AllowUserToAddRows = False
        Me.dgVarianti.AllowUserToDeleteRows = False
        Me.dgVarianti.AllowUserToResizeColumns = False
        Me.dgVarianti.AllowUserToResizeRows = False
        Me.dgVarianti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgVarianti.BackgroundColor = System.Drawing.Color.White
        Me.dgVarianti.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgVarianti.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgVarianti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgVarianti.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgVarianti.ColumnHeadersHeight = 40
        Me.dgVarianti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgVarianti.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.VarinateID, Me.VarGruppo, Me.Variante, Me.Prezzo})
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgVarianti.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgVarianti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgVarianti.EnableHeadersVisualStyles = False
        Me.dgVarianti.GridColor = System.Drawing.Color.Gainsboro
        Me.dgVarianti.Location = New System.Drawing.Point(375, 612)
        Me.dgVarianti.MultiSelect = False
        Me.dgVarianti.Name = "dgVarianti"
        Me.dgVarianti.ReadOnly = True
        Me.dgVarianti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgVarianti.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgVarianti.RowHeadersVisible = False
        Me.dgVarianti.RowHeadersWidth = 25
        Me.dgVarianti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgVarianti.RowTemplate.Height = 40
        Me.dgVarianti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgVarianti.ShowCellErrors = False
        Me.dgVarianti.ShowCellToolTips = False
        Me.dgVarianti.ShowEditingIcon = False
        Me.dgVarianti.ShowRowErrors = False
        Me.dgVarianti.Size = New System.Drawing.Size(340, 1132)
        Me.dgVarianti.TabIndex = 5
        '
        'VarinateID
        '
        Me.VarinateID.HeaderText = "id_sys"
        Me.VarinateID.Name = "VarinateID"
        Me.VarinateID.ReadOnly = True
        Me.VarinateID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.VarinateID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.VarinateID.Visible = False
        '
        'VarGruppo
        '
        Me.VarGruppo.HeaderText = "GRUPPO"
        Me.VarGruppo.Name = "VarGruppo"
        Me.VarGruppo.ReadOnly = True
        Me.VarGruppo.Visible = False
        '
        'Variante
        '
        Me.Variante.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Segoe UI", 11.75!, System.Drawing.FontStyle.Bold)
        Me.Variante.DefaultCellStyle = DataGridViewCellStyle8
        Me.Variante.HeaderText = "VARIANTE"
        Me.Variante.Name = "Variante"
        Me.Variante.ReadOnly = True
        Me.Variante.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Variante.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Prezzo
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Segoe UI", 11.75!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Prezzo.DefaultCellStyle = DataGridViewCellStyle9
        Me.Prezzo.HeaderText = "PREZZO"
        Me.Prezzo.Name = "Prezzo"
        Me.Prezzo.ReadOnly = True
        Me.Prezzo.Width = 80
        '
        'flPanelVarianti
        '
        Me.flPanelVarianti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flPanelVarianti.AutoScroll = True
        Me.flPanelVarianti.BackColor = System.Drawing.Color.White
        Me.flPanelVarianti.Location = New System.Drawing.Point(14, 612)
        Me.flPanelVarianti.Name = "flPanelVarianti"
        Me.flPanelVarianti.Padding = New System.Windows.Forms.Padding(8)
        Me.flPanelVarianti.Size = New System.Drawing.Size(350, 1132)
        Me.flPanelVarianti.TabIndex = 16
        '
        'lblxxxxxxxxxxx
        '
        Me.lblxxxxxxxxxxx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblxxxxxxxxxxx.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblxxxxxxxxxxx.ForeColor = System.Drawing.Color.White
        Me.lblxxxxxxxxxxx.Location = New System.Drawing.Point(500, 500)
        Me.lblxxxxxxxxxxx.Name = "lblxxxxxxxxxxx"
        Me.lblxxxxxxxxxxx.Size = New System.Drawing.Size(393, 60)
        Me.lblxxxxxxxxxxx.TabIndex = 1
        Me.lblxxxxxxxxxxx.Text = "ARTICOLO"
        Me.lblxxxxxxxxxxx.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCount
        '
        Me.lblCount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCount.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold)
        Me.lblCount.ForeColor = System.Drawing.Color.Black
        Me.lblCount.Location = New System.Drawing.Point(14, 1747)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(1052, 37)
        Me.lblCount.TabIndex = 0
        Me.lblCount.Text = "[]"
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnClose.Animated = True
        Me.btnClose.BackColor = System.Drawing.Color.White
        Me.btnClose.BorderRadius = 30
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.CustomizableEdges.TopLeft = False
        Me.btnClose.CustomizableEdges.TopRight = False
        Me.btnClose.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnClose.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnClose.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnClose.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnClose.FillColor = System.Drawing.Color.Gainsboro
        Me.btnClose.Font = New System.Drawing.Font("Segoe UI", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.ImageSize = New System.Drawing.Size(32, 32)
        Me.btnClose.Location = New System.Drawing.Point(454, -1)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(165, 64)
        Me.btnClose.TabIndex = 43
        '
        'btnConferma
        '
        Me.btnConferma.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnConferma.Animated = True
        Me.btnConferma.BorderRadius = 14
        Me.btnConferma.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnConferma.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnConferma.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnConferma.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnConferma.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnConferma.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnConferma.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnConferma.ForeColor = System.Drawing.Color.White
        Me.btnConferma.Location = New System.Drawing.Point(321, 1808)
        Me.btnConferma.Name = "btnConferma"
        Me.btnConferma.Size = New System.Drawing.Size(440, 80)
        Me.btnConferma.TabIndex = 44
        Me.btnConferma.Text = "&CONFERMA SCELTE"
        '
        'lblPrezzo
        '
        Me.lblPrezzo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblPrezzo.AutoRoundedCorners = True
        Me.lblPrezzo.BorderColor = System.Drawing.Color.Empty
        Me.lblPrezzo.BorderRadius = 27
        Me.lblPrezzo.BorderThickness = 0
        Me.lblPrezzo.FillColor = System.Drawing.Color.Transparent
        Me.lblPrezzo.Font = New System.Drawing.Font("Segoe UI", 30.0!, System.Drawing.FontStyle.Bold)
        Me.lblPrezzo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.lblPrezzo.IsClosable = False
        Me.lblPrezzo.Location = New System.Drawing.Point(16, 256)
        Me.lblPrezzo.Name = "lblPrezzo"
        Me.lblPrezzo.Size = New System.Drawing.Size(1050, 56)
        Me.lblPrezzo.TabIndex = 48
        Me.lblPrezzo.Text = "€ 0,00"
        '
        'lblDescrizione
        '
        Me.lblDescrizione.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDescrizione.BackColor = System.Drawing.Color.Transparent
        Me.lblDescrizione.Font = New System.Drawing.Font("Segoe UI", 15.75!)
        Me.lblDescrizione.ForeColor = System.Drawing.Color.Black
        Me.lblDescrizione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDescrizione.Location = New System.Drawing.Point(289, 153)
        Me.lblDescrizione.Name = "lblDescrizione"
        Me.lblDescrizione.Size = New System.Drawing.Size(764, 90)
        Me.lblDescrizione.TabIndex = 46
        Me.lblDescrizione.Text = "DESCRIZIONE"
        '
        'picImage
        '
        Me.picImage.BackColor = System.Drawing.Color.Transparent
        Me.picImage.BackgroundImage = CType(resources.GetObject("picImage.BackgroundImage"), System.Drawing.Image)
        Me.picImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.picImage.Location = New System.Drawing.Point(49, 98)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(226, 223)
        Me.picImage.TabIndex = 45
        Me.picImage.TabStop = False
        '
        'lblMenuScelta
        '
        Me.lblMenuScelta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMenuScelta.BackColor = System.Drawing.Color.Transparent
        Me.lblMenuScelta.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblMenuScelta.ForeColor = System.Drawing.Color.Black
        Me.lblMenuScelta.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMenuScelta.Location = New System.Drawing.Point(12, 560)
        Me.lblMenuScelta.Name = "lblMenuScelta"
        Me.lblMenuScelta.Size = New System.Drawing.Size(1054, 50)
        Me.lblMenuScelta.TabIndex = 49
        Me.lblMenuScelta.Text = "ESEGUI LE SCELTE PER COMPORRE IL TUO MENU'"
        Me.lblMenuScelta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIngredienti
        '
        Me.lblIngredienti.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblIngredienti.BackColor = System.Drawing.Color.Transparent
        Me.lblIngredienti.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIngredienti.ForeColor = System.Drawing.Color.Black
        Me.lblIngredienti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblIngredienti.Location = New System.Drawing.Point(12, 344)
        Me.lblIngredienti.Name = "lblIngredienti"
        Me.lblIngredienti.Size = New System.Drawing.Size(1054, 50)
        Me.lblIngredienti.TabIndex = 50
        Me.lblIngredienti.Text = "INGREDIENTI (FAI CLICK PER ELIMINARE) "
        Me.lblIngredienti.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'flPanelIngredienti
        '
        Me.flPanelIngredienti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flPanelIngredienti.AutoScroll = True
        Me.flPanelIngredienti.BackColor = System.Drawing.Color.WhiteSmoke
        Me.flPanelIngredienti.Location = New System.Drawing.Point(14, 396)
        Me.flPanelIngredienti.Name = "flPanelIngredienti"
        Me.flPanelIngredienti.Size = New System.Drawing.Size(1052, 140)
        Me.flPanelIngredienti.TabIndex = 51
        '
        'pnlTop
        '
        Me.pnlTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.picImage)
        Me.pnlTop.Controls.Add(Me.lblPrezzo)
        Me.pnlTop.Controls.Add(Me.lblArticolo)
        Me.pnlTop.Controls.Add(Me.lblDescrizione)
        Me.pnlTop.Location = New System.Drawing.Point(-1, -1)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1082, 333)
        Me.pnlTop.TabIndex = 52
        '
        'lblArticolo
        '
        Me.lblArticolo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblArticolo.BackColor = System.Drawing.Color.Transparent
        Me.lblArticolo.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Bold)
        Me.lblArticolo.ForeColor = System.Drawing.Color.Black
        Me.lblArticolo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblArticolo.Location = New System.Drawing.Point(286, 101)
        Me.lblArticolo.Name = "lblArticolo"
        Me.lblArticolo.Size = New System.Drawing.Size(767, 50)
        Me.lblArticolo.TabIndex = 47
        Me.lblArticolo.Text = "ARTICOLO"
        Me.lblArticolo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmKMenuCondimenti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1078, 1918)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblIngredienti)
        Me.Controls.Add(Me.flPanelIngredienti)
        Me.Controls.Add(Me.lblMenuScelta)
        Me.Controls.Add(Me.btnConferma)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.flPanelVarianti)
        Me.Controls.Add(Me.txtIdArt)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.btnElimina)
        Me.Controls.Add(Me.dgVarianti)
        Me.Controls.Add(Me.dgGruppi)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKMenuCondimenti"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.dgGruppi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgVarianti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtIdArt As System.Windows.Forms.TextBox
    Friend WithEvents dgGruppi As System.Windows.Forms.DataGridView
    Friend WithEvents btnElimina As System.Windows.Forms.Button
    Friend WithEvents dgVarianti As System.Windows.Forms.DataGridView
    Friend WithEvents flPanelVarianti As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblxxxxxxxxxxx As System.Windows.Forms.Label
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents btnClose As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnConferma As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents lblPrezzo As Guna.UI2.WinForms.Guna2Chip
    Friend WithEvents lblDescrizione As Label
    Friend WithEvents picImage As PictureBox
    Friend WithEvents lblMenuScelta As Label
    Friend WithEvents GruppoId As DataGridViewTextBoxColumn
    Friend WithEvents Gruppo As DataGridViewTextBoxColumn
    Friend WithEvents VarinateID As DataGridViewTextBoxColumn
    Friend WithEvents VarGruppo As DataGridViewTextBoxColumn
    Friend WithEvents Variante As DataGridViewTextBoxColumn
    Friend WithEvents Prezzo As DataGridViewTextBoxColumn
    Friend WithEvents lblIngredienti As Label
    Friend WithEvents flPanelIngredienti As FlowLayoutPanel
    Friend WithEvents pnlTop As Panel
    Friend WithEvents lblArticolo As Label
End Class
