<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStampanti
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStampanti))
        Me.gbStampInstallate = New System.Windows.Forms.GroupBox()
        Me.dgStampanti = New System.Windows.Forms.DataGridView()
        Me.id_sys = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Reparto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PortaCom = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Stampante = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.StampanteControllo = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.FontSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StampaRiepilogativa = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Note = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Ip = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SerialPortPrint = New System.IO.Ports.SerialPort(Me.components)
        Me.btnRiavviaSpooler = New System.Windows.Forms.Button()
        Me.btnElimina = New System.Windows.Forms.Button()
        Me.btnSalva = New System.Windows.Forms.Button()
        Me.btnSpoolStampa = New System.Windows.Forms.Button()
        Me.btnStampa = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblTitolo = New System.Windows.Forms.Label()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.tTimer = New System.Windows.Forms.Timer(Me.components)
        Me.btnAzzeraCoda = New System.Windows.Forms.Button()
        Me.btnTastiera = New System.Windows.Forms.Button()
        Me.btnChiudi = New System.Windows.Forms.Button()
        Me.gbStampInstallate.SuspendLayout()
        CType(Me.dgStampanti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbStampInstallate
        '
        Me.gbStampInstallate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbStampInstallate.BackColor = System.Drawing.Color.Transparent
        Me.gbStampInstallate.Controls.Add(Me.dgStampanti)
        Me.gbStampInstallate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbStampInstallate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.gbStampInstallate.Location = New System.Drawing.Point(12, 103)
        Me.gbStampInstallate.Name = "gbStampInstallate"
        Me.gbStampInstallate.Size = New System.Drawing.Size(1000, 653)
        Me.gbStampInstallate.TabIndex = 1
        Me.gbStampInstallate.TabStop = False
        Me.gbStampInstallate.Text = "Stampanti di Reparto"
        '
        'dgStampanti
        '
        Me.dgStampanti.AllowUserToDeleteRows = False
        Me.dgStampanti.AllowUserToOrderColumns = True
        Me.dgStampanti.AllowUserToResizeColumns = False
        Me.dgStampanti.AllowUserToResizeRows = False
        Me.dgStampanti.BackgroundColor = System.Drawing.Color.White
        Me.dgStampanti.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgStampanti.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgStampanti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgStampanti.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgStampanti.ColumnHeadersHeight = 36
        Me.dgStampanti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgStampanti.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.id_sys, Me.Reparto, Me.PortaCom, Me.Stampante, Me.StampanteControllo, Me.FontSize, Me.StampaRiepilogativa, Me.Note, Me.Ip})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgStampanti.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgStampanti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgStampanti.EnableHeadersVisualStyles = False
        Me.dgStampanti.GridColor = System.Drawing.Color.LightGray
        Me.dgStampanti.Location = New System.Drawing.Point(3, 17)
        Me.dgStampanti.MultiSelect = False
        Me.dgStampanti.Name = "dgStampanti"
        Me.dgStampanti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgStampanti.RowHeadersVisible = False
        Me.dgStampanti.RowHeadersWidth = 36
        Me.dgStampanti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgStampanti.RowTemplate.Height = 40
        Me.dgStampanti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgStampanti.ShowCellErrors = False
        Me.dgStampanti.ShowCellToolTips = False
        Me.dgStampanti.ShowEditingIcon = False
        Me.dgStampanti.ShowRowErrors = False
        Me.dgStampanti.Size = New System.Drawing.Size(994, 633)
        Me.dgStampanti.TabIndex = 0
        '
        'id_sys
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.id_sys.DefaultCellStyle = DataGridViewCellStyle2
        Me.id_sys.HeaderText = "ID"
        Me.id_sys.MinimumWidth = 8
        Me.id_sys.Name = "id_sys"
        Me.id_sys.ReadOnly = True
        Me.id_sys.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.id_sys.Width = 40
        '
        'Reparto
        '
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Reparto.DefaultCellStyle = DataGridViewCellStyle5
        Me.Reparto.HeaderText = "Reparto"
        Me.Reparto.MaxInputLength = 20
        Me.Reparto.MinimumWidth = 8
        Me.Reparto.Name = "Reparto"
        Me.Reparto.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Reparto.Width = 175
        '
        'PortaCom
        '
        Me.PortaCom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PortaCom.HeaderText = "Porta Com"
        Me.PortaCom.Items.AddRange(New Object() {"", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.PortaCom.MinimumWidth = 8
        Me.PortaCom.Name = "PortaCom"
        Me.PortaCom.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PortaCom.Visible = False
        Me.PortaCom.Width = 80
        '
        'Stampante
        '
        Me.Stampante.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Stampante.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Stampante.HeaderText = "Stampante Comanda"
        Me.Stampante.MinimumWidth = 8
        Me.Stampante.Name = "Stampante"
        Me.Stampante.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'StampanteControllo
        '
        Me.StampanteControllo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.StampanteControllo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.StampanteControllo.HeaderText = "Stampante Specchio"
        Me.StampanteControllo.MinimumWidth = 8
        Me.StampanteControllo.Name = "StampanteControllo"
        Me.StampanteControllo.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'FontSize
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.FontSize.DefaultCellStyle = DataGridViewCellStyle6
        Me.FontSize.HeaderText = "Font Size"
        Me.FontSize.MaxInputLength = 2
        Me.FontSize.MinimumWidth = 8
        Me.FontSize.Name = "FontSize"
        Me.FontSize.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FontSize.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.FontSize.Visible = False
        Me.FontSize.Width = 80
        '
        'StampaRiepilogativa
        '
        Me.StampaRiepilogativa.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.StampaRiepilogativa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.StampaRiepilogativa.HeaderText = "Stampa Riepilogativa"
        Me.StampaRiepilogativa.Items.AddRange(New Object() {"No", "Riepilogo solo asporto", "Riepilogo sempre", "Intera comanda", "Duplica reparto", "Riepilogo solo tavoli"})
        Me.StampaRiepilogativa.MinimumWidth = 8
        Me.StampaRiepilogativa.Name = "StampaRiepilogativa"
        Me.StampaRiepilogativa.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Note
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Note.DefaultCellStyle = DataGridViewCellStyle4
        Me.Note.HeaderText = "Note/Filtri"
        Me.Note.MinimumWidth = 8
        Me.Note.Name = "Note"
        Me.Note.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Note.Width = 150
        '
        'Ip
        '
        Me.Ip.HeaderText = "IP"
        Me.Ip.MinimumWidth = 8
        Me.Ip.Name = "Ip"
        Me.Ip.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Ip.Width = 120
        '
        'SerialPortPrint
        '
        Me.SerialPortPrint.BaudRate = 115200
        Me.SerialPortPrint.PortName = "COM5"
        '
        'btnRiavviaSpooler
        '
        Me.btnRiavviaSpooler.BackColor = System.Drawing.Color.FromArgb(CType(CType(135, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(165, Byte), Integer))
        Me.btnRiavviaSpooler.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnRiavviaSpooler.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRiavviaSpooler.FlatAppearance.BorderSize = 0
        Me.btnRiavviaSpooler.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRiavviaSpooler.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnRiavviaSpooler.ForeColor = System.Drawing.Color.White
        Me.btnRiavviaSpooler.Location = New System.Drawing.Point(435, 52)
        Me.btnRiavviaSpooler.Name = "btnRiavviaSpooler"
        Me.btnRiavviaSpooler.Size = New System.Drawing.Size(130, 40)
        Me.btnRiavviaSpooler.TabIndex = 13
        Me.btnRiavviaSpooler.Text = "&RIAVVIA SPOOLER"
        Me.btnRiavviaSpooler.UseVisualStyleBackColor = False
        '
        'btnElimina
        '
        Me.btnElimina.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnElimina.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnElimina.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnElimina.FlatAppearance.BorderSize = 0
        Me.btnElimina.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnElimina.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnElimina.ForeColor = System.Drawing.Color.White
        Me.btnElimina.Location = New System.Drawing.Point(576, 52)
        Me.btnElimina.Name = "btnElimina"
        Me.btnElimina.Size = New System.Drawing.Size(130, 40)
        Me.btnElimina.TabIndex = 13
        Me.btnElimina.Text = "&ELIMINA"
        Me.btnElimina.UseVisualStyleBackColor = False
        '
        'btnSalva
        '
        Me.btnSalva.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnSalva.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnSalva.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSalva.FlatAppearance.BorderSize = 0
        Me.btnSalva.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalva.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnSalva.ForeColor = System.Drawing.Color.White
        Me.btnSalva.Location = New System.Drawing.Point(12, 52)
        Me.btnSalva.Name = "btnSalva"
        Me.btnSalva.Size = New System.Drawing.Size(130, 40)
        Me.btnSalva.TabIndex = 12
        Me.btnSalva.Text = "&SALVA"
        Me.btnSalva.UseVisualStyleBackColor = False
        '
        'btnSpoolStampa
        '
        Me.btnSpoolStampa.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnSpoolStampa.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnSpoolStampa.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSpoolStampa.FlatAppearance.BorderSize = 0
        Me.btnSpoolStampa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSpoolStampa.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnSpoolStampa.ForeColor = System.Drawing.Color.White
        Me.btnSpoolStampa.Location = New System.Drawing.Point(294, 52)
        Me.btnSpoolStampa.Name = "btnSpoolStampa"
        Me.btnSpoolStampa.Size = New System.Drawing.Size(130, 40)
        Me.btnSpoolStampa.TabIndex = 10
        Me.btnSpoolStampa.Text = "SPOOL DI STAMPA "
        Me.btnSpoolStampa.UseVisualStyleBackColor = False
        '
        'btnStampa
        '
        Me.btnStampa.BackColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(175, Byte), Integer))
        Me.btnStampa.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnStampa.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnStampa.FlatAppearance.BorderSize = 0
        Me.btnStampa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStampa.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnStampa.ForeColor = System.Drawing.Color.White
        Me.btnStampa.Location = New System.Drawing.Point(153, 52)
        Me.btnStampa.Name = "btnStampa"
        Me.btnStampa.Size = New System.Drawing.Size(130, 40)
        Me.btnStampa.TabIndex = 10
        Me.btnStampa.Text = "&STAMPA DI PROVA"
        Me.btnStampa.UseVisualStyleBackColor = False
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlTop.Controls.Add(Me.btnTastiera)
        Me.pnlTop.Controls.Add(Me.btnChiudi)
        Me.pnlTop.Controls.Add(Me.lblTitolo)
        Me.pnlTop.Controls.Add(Me.picLogo)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1024, 40)
        Me.pnlTop.TabIndex = 35
        '
        'lblTitolo
        '
        Me.lblTitolo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitolo.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTitolo.Font = New System.Drawing.Font("Verdana", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitolo.ForeColor = System.Drawing.Color.Black
        Me.lblTitolo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTitolo.Location = New System.Drawing.Point(44, 0)
        Me.lblTitolo.Name = "lblTitolo"
        Me.lblTitolo.Size = New System.Drawing.Size(360, 40)
        Me.lblTitolo.TabIndex = 25
        Me.lblTitolo.Text = "RalveRix - Gestione Stampanti"
        Me.lblTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picLogo
        '
        Me.picLogo.BackColor = System.Drawing.Color.Transparent
        Me.picLogo.BackgroundImage = CType(resources.GetObject("picLogo.BackgroundImage"), System.Drawing.Image)
        Me.picLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picLogo.Cursor = System.Windows.Forms.Cursors.Default
        Me.picLogo.Dock = System.Windows.Forms.DockStyle.Left
        Me.picLogo.Location = New System.Drawing.Point(0, 0)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(44, 40)
        Me.picLogo.TabIndex = 9
        Me.picLogo.TabStop = False
        '
        'tTimer
        '
        Me.tTimer.Enabled = True
        Me.tTimer.Interval = 500
        '
        'btnAzzeraCoda
        '
        Me.btnAzzeraCoda.BackColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnAzzeraCoda.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnAzzeraCoda.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAzzeraCoda.FlatAppearance.BorderSize = 0
        Me.btnAzzeraCoda.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAzzeraCoda.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAzzeraCoda.ForeColor = System.Drawing.Color.White
        Me.btnAzzeraCoda.Location = New System.Drawing.Point(717, 52)
        Me.btnAzzeraCoda.Name = "btnAzzeraCoda"
        Me.btnAzzeraCoda.Size = New System.Drawing.Size(150, 40)
        Me.btnAzzeraCoda.TabIndex = 13
        Me.btnAzzeraCoda.Text = "&AZZERA CODA STAMPA"
        Me.btnAzzeraCoda.UseVisualStyleBackColor = False
        '
        'btnTastiera
        '
        Me.btnTastiera.BackColor = System.Drawing.Color.Transparent
        Me.btnTastiera.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnTastiera.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTastiera.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnTastiera.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnTastiera.FlatAppearance.BorderSize = 0
        Me.btnTastiera.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnTastiera.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnTastiera.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTastiera.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTastiera.Image = CType(resources.GetObject("btnTastiera.Image"), System.Drawing.Image)
        Me.btnTastiera.Location = New System.Drawing.Point(924, 0)
        Me.btnTastiera.Name = "btnTastiera"
        Me.btnTastiera.Size = New System.Drawing.Size(50, 40)
        Me.btnTastiera.TabIndex = 37
        Me.btnTastiera.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnTastiera.UseVisualStyleBackColor = False
        '
        'btnChiudi
        '
        Me.btnChiudi.BackColor = System.Drawing.Color.Transparent
        Me.btnChiudi.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnChiudi.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChiudi.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnChiudi.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnChiudi.FlatAppearance.BorderSize = 0
        Me.btnChiudi.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnChiudi.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnChiudi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChiudi.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChiudi.Image = CType(resources.GetObject("btnChiudi.Image"), System.Drawing.Image)
        Me.btnChiudi.Location = New System.Drawing.Point(974, 0)
        Me.btnChiudi.Name = "btnChiudi"
        Me.btnChiudi.Size = New System.Drawing.Size(50, 40)
        Me.btnChiudi.TabIndex = 36
        Me.btnChiudi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnChiudi.UseVisualStyleBackColor = False
        '
        'frmStampanti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1024, 768)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.btnRiavviaSpooler)
        Me.Controls.Add(Me.btnAzzeraCoda)
        Me.Controls.Add(Me.btnElimina)
        Me.Controls.Add(Me.btnSalva)
        Me.Controls.Add(Me.btnSpoolStampa)
        Me.Controls.Add(Me.btnStampa)
        Me.Controls.Add(Me.gbStampInstallate)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(440, 315)
        Me.Name = "frmStampanti"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "RalveRix - Gestione Stampanti"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.gbStampInstallate.ResumeLayout(False)
        CType(Me.dgStampanti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbStampInstallate As System.Windows.Forms.GroupBox
    Friend WithEvents dgStampanti As System.Windows.Forms.DataGridView
    Friend WithEvents SerialPortPrint As System.IO.Ports.SerialPort
    Friend WithEvents btnElimina As System.Windows.Forms.Button
    Friend WithEvents btnSalva As System.Windows.Forms.Button
    Friend WithEvents btnStampa As System.Windows.Forms.Button
    Friend WithEvents btnSpoolStampa As System.Windows.Forms.Button
    Friend WithEvents btnRiavviaSpooler As System.Windows.Forms.Button
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblTitolo As System.Windows.Forms.Label
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents tTimer As Timer
    Friend WithEvents btnAzzeraCoda As Button
    Friend WithEvents id_sys As DataGridViewTextBoxColumn
    Friend WithEvents Reparto As DataGridViewTextBoxColumn
    Friend WithEvents PortaCom As DataGridViewComboBoxColumn
    Friend WithEvents Stampante As DataGridViewComboBoxColumn
    Friend WithEvents StampanteControllo As DataGridViewComboBoxColumn
    Friend WithEvents FontSize As DataGridViewTextBoxColumn
    Friend WithEvents StampaRiepilogativa As DataGridViewComboBoxColumn
    Friend WithEvents Note As DataGridViewTextBoxColumn
    Friend WithEvents Ip As DataGridViewTextBoxColumn
    Friend WithEvents btnTastiera As Button
    Friend WithEvents btnChiudi As Button
End Class
