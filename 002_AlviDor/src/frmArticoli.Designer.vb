Partial Class frmArticoli
    Inherits System.Windows.Forms.Form

    'NOTE: written by hand (no .resx): plain fixed layout, no images.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.lblTitolo = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.btnTastiera = New System.Windows.Forms.Button()
        Me.btnChiudi = New System.Windows.Forms.Button()
        Me.tabArticolo = New System.Windows.Forms.TabControl()
        Me.tabAnagrafica = New System.Windows.Forms.TabPage()
        Me.tabMenuDelGiorno = New System.Windows.Forms.TabPage()
        Me.tabDistintaBase = New System.Windows.Forms.TabPage()
        Me.tabMovimentiArticolo = New System.Windows.Forms.TabPage()
        Me.tabFornitori = New System.Windows.Forms.TabPage()
        Me.gbDatiArticolo = New System.Windows.Forms.GroupBox()
        Me.lblBarcode = New System.Windows.Forms.Label()
        Me.txtBarcode = New System.Windows.Forms.TextBox()
        Me.btnGeneraBarcode = New System.Windows.Forms.Button()
        Me.lblPosizione = New System.Windows.Forms.Label()
        Me.txtPosizione = New System.Windows.Forms.TextBox()
        Me.lblPeso = New System.Windows.Forms.Label()
        Me.txtPeso = New System.Windows.Forms.TextBox()
        Me.lblNomeArticolo = New System.Windows.Forms.Label()
        Me.txtArticolo = New System.Windows.Forms.TextBox()
        Me.lblUnitàMisura = New System.Windows.Forms.Label()
        Me.cmbUM = New System.Windows.Forms.ComboBox()
        Me.lblTipoVisualizzazione = New System.Windows.Forms.Label()
        Me.cmbTipoArticolo = New System.Windows.Forms.ComboBox()
        Me.lblVisibileCassa = New System.Windows.Forms.Label()
        Me.cmbVisibileCassa = New System.Windows.Forms.ComboBox()
        Me.lblVisibileCliente = New System.Windows.Forms.Label()
        Me.cmbSincroMenuKiosk = New System.Windows.Forms.ComboBox()
        Me.lblSincronizza = New System.Windows.Forms.Label()
        Me.cmbSincroDeliveryTakeAway = New System.Windows.Forms.ComboBox()
        Me.lblMenuGiorno = New System.Windows.Forms.Label()
        Me.cmbMenuGiorno = New System.Windows.Forms.ComboBox()
        Me.lblMenuPrezzoFisso = New System.Windows.Forms.Label()
        Me.cmbMenuPrezzoFisso = New System.Windows.Forms.ComboBox()
        Me.gbDescDettagliata = New System.Windows.Forms.GroupBox()
        Me.lblDescrizioneArt = New System.Windows.Forms.Label()
        Me.txtDescrizioneArticoloFull = New System.Windows.Forms.TextBox()
        Me.lblAllergeni = New System.Windows.Forms.Label()
        Me.txtAllergeni = New System.Windows.Forms.TextBox()
        Me.btnAllergeni = New System.Windows.Forms.Button()
        Me.gbNote = New System.Windows.Forms.GroupBox()
        Me.lblAnnotazioni = New System.Windows.Forms.Label()
        Me.txtNote = New System.Windows.Forms.TextBox()
        Me.gbVini = New System.Windows.Forms.GroupBox()
        Me.lblCantina = New System.Windows.Forms.Label()
        Me.txtCantina = New System.Windows.Forms.TextBox()
        Me.lblRegione = New System.Windows.Forms.Label()
        Me.txtRegione = New System.Windows.Forms.TextBox()
        Me.lblAnnata = New System.Windows.Forms.Label()
        Me.txtAnnata = New System.Windows.Forms.TextBox()
        Me.gbListini = New System.Windows.Forms.GroupBox()
        Me.lblListinoPranzo = New System.Windows.Forms.Label()
        Me.txtListino1 = New System.Windows.Forms.TextBox()
        Me.lblListinoCena = New System.Windows.Forms.Label()
        Me.txtListino2 = New System.Windows.Forms.TextBox()
        Me.lblListinoAsporto = New System.Windows.Forms.Label()
        Me.txtListino3 = New System.Windows.Forms.TextBox()
        Me.lblListinoDelivery = New System.Windows.Forms.Label()
        Me.txtListino4 = New System.Windows.Forms.TextBox()
        Me.lblListinoCassa = New System.Windows.Forms.Label()
        Me.txtListino5 = New System.Windows.Forms.TextBox()
        Me.btnListino = New System.Windows.Forms.Button()
        Me.lblPrezzoAcquisto = New System.Windows.Forms.Label()
        Me.txtPrezzoA = New System.Windows.Forms.TextBox()
        Me.btnRicalcolaPrezzoA = New System.Windows.Forms.Button()
        Me.lblIvaVendita = New System.Windows.Forms.Label()
        Me.cmbIvaV = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbIvaA = New System.Windows.Forms.ComboBox()
        Me.lblRepartoFiscale = New System.Windows.Forms.Label()
        Me.cmbRepartoFiscale = New System.Windows.Forms.ComboBox()
        Me.lblCosto = New System.Windows.Forms.Label()
        Me.txtFoodCost = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtFoodCostPer = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtFoodCostMargine = New System.Windows.Forms.TextBox()
        Me.gbCategorie = New System.Windows.Forms.GroupBox()
        Me.lblCategoria = New System.Windows.Forms.Label()
        Me.cmbCategoria = New System.Windows.Forms.ComboBox()
        Me.lblSC = New System.Windows.Forms.Label()
        Me.cmbSottocategoria = New System.Windows.Forms.ComboBox()
        Me.lblStampaReparto = New System.Windows.Forms.Label()
        Me.cmbStampanteReparto1 = New System.Windows.Forms.ComboBox()
        Me.lblStampaReparto2 = New System.Windows.Forms.Label()
        Me.cmbStampanteReparto2 = New System.Windows.Forms.ComboBox()
        Me.lblStampaReparto3 = New System.Windows.Forms.Label()
        Me.cmbStampanteReparto3 = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTempoProduzione = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbYouCanEat = New System.Windows.Forms.ComboBox()
        Me.lblYouCanEatCountPranzo = New System.Windows.Forms.Label()
        Me.txtYouCanEatCountPranzo = New System.Windows.Forms.TextBox()
        Me.lblYouCanEatCountCena = New System.Windows.Forms.Label()
        Me.txtYouCanEatCountCena = New System.Windows.Forms.TextBox()
        Me.gbFotoArticolo = New System.Windows.Forms.GroupBox()
        Me.picFotoArticolo = New System.Windows.Forms.PictureBox()
        Me.btnCaricaLogo = New System.Windows.Forms.Button()
        Me.btnValoriNutrizionali = New System.Windows.Forms.Button()
        Me.gbQuantita = New System.Windows.Forms.GroupBox()
        Me.lblDisponibilita = New System.Windows.Forms.Label()
        Me.txtDisponibilità = New System.Windows.Forms.TextBox()
        Me.lblScortaMinima = New System.Windows.Forms.Label()
        Me.txtQntScortaMin = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtDisponibilitàGiornaliera = New System.Windows.Forms.TextBox()
        Me.lblGestioneMagazzino = New System.Windows.Forms.Label()
        Me.cmbGestioneMagazzino = New System.Windows.Forms.ComboBox()
        Me.btnCaricoImmediato = New System.Windows.Forms.Button()
        Me.gbAltriDati = New System.Windows.Forms.GroupBox()
        Me.lblProgressivo = New System.Windows.Forms.Label()
        Me.txtProgressivoEdicola = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbTipoScadenzaEdicola = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbPreferiti = New System.Windows.Forms.ComboBox()
        Me.lblPosizionePreferiti = New System.Windows.Forms.Label()
        Me.txtPreferitiPosizione = New System.Windows.Forms.TextBox()
        Me.lblControllaPrezzo = New System.Windows.Forms.Label()
        Me.cmbControllaPrezzo = New System.Windows.Forms.ComboBox()
        Me.lblMenuDelGiorno = New System.Windows.Forms.Label()
        Me.dgMenuGiorno = New System.Windows.Forms.DataGridView()
        Me.MenuImgScelta = New System.Windows.Forms.DataGridViewImageColumn()
        Me.MenuImgEdit = New System.Windows.Forms.DataGridViewImageColumn()
        Me.MenuId_sys = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuId_art = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuGruppo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuCategoria = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuArticolo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuDescrizione = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuPrezzoArticolo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuPrezzo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuTurno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuTurnoStampa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuFacoltativo = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.MenuNota = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.btnMenuRowUp = New System.Windows.Forms.Button()
        Me.btnMenuRowDown = New System.Windows.Forms.Button()
        Me.lblLogNewsletter = New System.Windows.Forms.Label()
        Me.pBar = New System.Windows.Forms.ProgressBar()
        Me.lblDistintaBase = New System.Windows.Forms.Label()
        Me.dgDistintaBase = New System.Windows.Forms.DataGridView()
        Me.imgScelta = New System.Windows.Forms.DataGridViewImageColumn()
        Me.id_sys = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.id_art = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descrizione = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Um = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrezzoMeno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Prezzo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cassa = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Quantita = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnNuovoProdotto = New System.Windows.Forms.Button()
        Me.btnRicalcolaPrezzi = New System.Windows.Forms.Button()
        Me.btnStampaDistintaBase = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dgVarianti = New System.Windows.Forms.DataGridView()
        Me.id_var = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Codice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TipoVariante = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Variante = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrezzoVariante = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Prezzo_meno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAddVariante = New System.Windows.Forms.Button()
        Me.lblMovimentiArticolo = New System.Windows.Forms.Label()
        Me.dgMagazzino = New System.Windows.Forms.DataGridView()
        Me.id_mov = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Movimento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Note = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Data = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrezzoA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrezzoV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImportoV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mov_um = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QuantitaMagazzino = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gbStatistiche = New System.Windows.Forms.GroupBox()
        Me.lblUltimoPrezzoAcquisto = New System.Windows.Forms.Label()
        Me.txtUltimoPrezzoAcquisto = New System.Windows.Forms.TextBox()
        Me.lblPrezzoMedioAcquisto = New System.Windows.Forms.Label()
        Me.txtPrezzoMedioAcquisto = New System.Windows.Forms.TextBox()
        Me.lblQuantitaEntrate = New System.Windows.Forms.Label()
        Me.txtQuantitaEntrate = New System.Windows.Forms.TextBox()
        Me.lblUltimoPrezzoVendita = New System.Windows.Forms.Label()
        Me.txtUltimoPrezzoVendita = New System.Windows.Forms.TextBox()
        Me.lblPrezzoMedioVendita = New System.Windows.Forms.Label()
        Me.txtPrezzoMediaVendita = New System.Windows.Forms.TextBox()
        Me.lblQuantitaUscite = New System.Windows.Forms.Label()
        Me.txtQuantitaUscite = New System.Windows.Forms.TextBox()
        Me.btnStampaMovimentiArticoli = New System.Windows.Forms.Button()
        Me.gbFornitore = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCodiceFornitore = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtFornitore = New System.Windows.Forms.TextBox()
        Me.btnCercafornitore = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtQuantitaF = New System.Windows.Forms.TextBox()
        Me.btnAggiungiFornitore = New System.Windows.Forms.Button()
        Me.btnRicercaBarcodeFornitore = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dgFornitori = New System.Windows.Forms.DataGridView()
        Me.for_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.for_barcode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QuantitaF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.for_anagrafica = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.for_data = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.for_prezzo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.dgBarcode = New System.Windows.Forms.DataGridView()
        Me.bar_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_barcode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_quantita = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_data = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnCreaBarcode = New System.Windows.Forms.Button()
        Me.btnFatture = New System.Windows.Forms.Button()
        Me.btnStampaMenu = New System.Windows.Forms.Button()
        Me.btnDuplica = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.lblConnection = New System.Windows.Forms.Label()
        Me.btnSalvaNuovo = New System.Windows.Forms.Button()
        Me.btnSalvaEsci = New System.Windows.Forms.Button()
        Me.tTimer = New System.Windows.Forms.Timer(Me.components)
        Me.cSerialPortBarcode = New System.IO.Ports.SerialPort(Me.components)
        Me.pnlTop.SuspendLayout()
        Me.tabArticolo.SuspendLayout()
        Me.tabAnagrafica.SuspendLayout()
        Me.tabMenuDelGiorno.SuspendLayout()
        Me.tabDistintaBase.SuspendLayout()
        Me.tabMovimentiArticolo.SuspendLayout()
        Me.tabFornitori.SuspendLayout()
        Me.gbDatiArticolo.SuspendLayout()
        Me.gbDescDettagliata.SuspendLayout()
        Me.gbNote.SuspendLayout()
        Me.gbVini.SuspendLayout()
        Me.gbListini.SuspendLayout()
        Me.gbCategorie.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gbFotoArticolo.SuspendLayout()
        Me.gbQuantita.SuspendLayout()
        Me.gbAltriDati.SuspendLayout()
        Me.gbStatistiche.SuspendLayout()
        Me.gbFornitore.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFotoArticolo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMenuGiorno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgDistintaBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgVarianti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMagazzino, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgFornitori, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgBarcode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picLogo
        '
        Me.picLogo.BackColor = System.Drawing.Color.Transparent
        Me.picLogo.Location = New System.Drawing.Point(0, 0)
        Me.picLogo.Size = New System.Drawing.Size(44, 40)
        Me.picLogo.TabStop = False
        Me.picLogo.Name = "picLogo"
        Me.picLogo.TabIndex = 0
        '
        'lblTitolo
        '
        Me.lblTitolo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitolo.Location = New System.Drawing.Point(44, 0)
        Me.lblTitolo.Size = New System.Drawing.Size(866, 40)
        Me.lblTitolo.Text = "ANAGRAFICA ARTICOLI"
        Me.lblTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTitolo.Name = "lblTitolo"
        Me.lblTitolo.TabIndex = 1
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(870, 8)
        Me.txtID.ReadOnly = True
        Me.txtID.Size = New System.Drawing.Size(30, 22)
        Me.txtID.TabStop = False
        Me.txtID.Visible = False
        Me.txtID.Name = "txtID"
        Me.txtID.TabIndex = 2
        '
        'btnTastiera
        '
        Me.btnTastiera.BackColor = System.Drawing.Color.Transparent
        Me.btnTastiera.FlatAppearance.BorderSize = 0
        Me.btnTastiera.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTastiera.Location = New System.Drawing.Point(910, 0)
        Me.btnTastiera.Size = New System.Drawing.Size(100, 40)
        Me.btnTastiera.TabStop = False
        Me.btnTastiera.Text = "TASTIERA"
        Me.btnTastiera.UseVisualStyleBackColor = False
        Me.btnTastiera.Name = "btnTastiera"
        Me.btnTastiera.TabIndex = 3
        '
        'btnChiudi
        '
        Me.btnChiudi.BackColor = System.Drawing.Color.Transparent
        Me.btnChiudi.FlatAppearance.BorderSize = 0
        Me.btnChiudi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChiudi.Location = New System.Drawing.Point(1010, 0)
        Me.btnChiudi.Size = New System.Drawing.Size(50, 40)
        Me.btnChiudi.TabStop = False
        Me.btnChiudi.Text = "X"
        Me.btnChiudi.UseVisualStyleBackColor = False
        Me.btnChiudi.Name = "btnChiudi"
        Me.btnChiudi.TabIndex = 4
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.pnlTop.ForeColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.picLogo)
        Me.pnlTop.Controls.Add(Me.lblTitolo)
        Me.pnlTop.Controls.Add(Me.txtID)
        Me.pnlTop.Controls.Add(Me.btnTastiera)
        Me.pnlTop.Controls.Add(Me.btnChiudi)
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Size = New System.Drawing.Size(1060, 40)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.TabIndex = 0
        '
        'lblBarcode
        '
        Me.lblBarcode.AutoSize = True
        Me.lblBarcode.BackColor = System.Drawing.Color.Transparent
        Me.lblBarcode.Location = New System.Drawing.Point(10, 14)
        Me.lblBarcode.Text = "Barcode"
        Me.lblBarcode.Name = "lblBarcode"
        Me.lblBarcode.TabIndex = 0
        '
        'txtBarcode
        '
        Me.txtBarcode.BackColor = System.Drawing.Color.White
        Me.txtBarcode.Location = New System.Drawing.Point(10, 34)
        Me.txtBarcode.Size = New System.Drawing.Size(150, 27)
        Me.txtBarcode.Name = "txtBarcode"
        Me.txtBarcode.TabIndex = 1
        '
        'btnGeneraBarcode
        '
        Me.btnGeneraBarcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnGeneraBarcode.FlatAppearance.BorderSize = 0
        Me.btnGeneraBarcode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGeneraBarcode.ForeColor = System.Drawing.Color.White
        Me.btnGeneraBarcode.Location = New System.Drawing.Point(164, 33)
        Me.btnGeneraBarcode.Size = New System.Drawing.Size(70, 29)
        Me.btnGeneraBarcode.Text = "GENERA"
        Me.btnGeneraBarcode.UseVisualStyleBackColor = False
        Me.btnGeneraBarcode.Name = "btnGeneraBarcode"
        Me.btnGeneraBarcode.TabIndex = 2
        '
        'lblPosizione
        '
        Me.lblPosizione.AutoSize = True
        Me.lblPosizione.BackColor = System.Drawing.Color.Transparent
        Me.lblPosizione.Location = New System.Drawing.Point(244, 14)
        Me.lblPosizione.Text = "Posizione"
        Me.lblPosizione.Name = "lblPosizione"
        Me.lblPosizione.TabIndex = 3
        '
        'txtPosizione
        '
        Me.txtPosizione.BackColor = System.Drawing.Color.White
        Me.txtPosizione.Location = New System.Drawing.Point(244, 34)
        Me.txtPosizione.Size = New System.Drawing.Size(70, 27)
        Me.txtPosizione.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPosizione.Name = "txtPosizione"
        Me.txtPosizione.TabIndex = 4
        '
        'lblPeso
        '
        Me.lblPeso.AutoSize = True
        Me.lblPeso.BackColor = System.Drawing.Color.Transparent
        Me.lblPeso.Location = New System.Drawing.Point(326, 14)
        Me.lblPeso.Text = "Peso"
        Me.lblPeso.Name = "lblPeso"
        Me.lblPeso.TabIndex = 5
        '
        'txtPeso
        '
        Me.txtPeso.BackColor = System.Drawing.Color.White
        Me.txtPeso.Location = New System.Drawing.Point(326, 34)
        Me.txtPeso.Size = New System.Drawing.Size(74, 27)
        Me.txtPeso.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPeso.Name = "txtPeso"
        Me.txtPeso.TabIndex = 6
        '
        'lblNomeArticolo
        '
        Me.lblNomeArticolo.AutoSize = True
        Me.lblNomeArticolo.BackColor = System.Drawing.Color.Transparent
        Me.lblNomeArticolo.Location = New System.Drawing.Point(10, 64)
        Me.lblNomeArticolo.Text = "Nome Articolo *"
        Me.lblNomeArticolo.Name = "lblNomeArticolo"
        Me.lblNomeArticolo.TabIndex = 7
        '
        'txtArticolo
        '
        Me.txtArticolo.BackColor = System.Drawing.Color.White
        Me.txtArticolo.Location = New System.Drawing.Point(10, 84)
        Me.txtArticolo.Size = New System.Drawing.Size(390, 27)
        Me.txtArticolo.Name = "txtArticolo"
        Me.txtArticolo.TabIndex = 8
        '
        'lblUnitàMisura
        '
        Me.lblUnitàMisura.AutoSize = True
        Me.lblUnitàMisura.BackColor = System.Drawing.Color.Transparent
        Me.lblUnitàMisura.Location = New System.Drawing.Point(10, 114)
        Me.lblUnitàMisura.Text = "U.M."
        Me.lblUnitàMisura.Name = "lblUnitàMisura"
        Me.lblUnitàMisura.TabIndex = 9
        '
        'cmbUM
        '
        Me.cmbUM.FormattingEnabled = True
        Me.cmbUM.Items.AddRange(New Object() {"PZ", "KG", "GR", "LT", "CL"})
        Me.cmbUM.Location = New System.Drawing.Point(10, 134)
        Me.cmbUM.Size = New System.Drawing.Size(80, 27)
        Me.cmbUM.Name = "cmbUM"
        Me.cmbUM.TabIndex = 10
        '
        'lblTipoVisualizzazione
        '
        Me.lblTipoVisualizzazione.AutoSize = True
        Me.lblTipoVisualizzazione.BackColor = System.Drawing.Color.Transparent
        Me.lblTipoVisualizzazione.Location = New System.Drawing.Point(98, 114)
        Me.lblTipoVisualizzazione.Text = "Tipo Articolo"
        Me.lblTipoVisualizzazione.Name = "lblTipoVisualizzazione"
        Me.lblTipoVisualizzazione.TabIndex = 11
        '
        'cmbTipoArticolo
        '
        Me.cmbTipoArticolo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoArticolo.FormattingEnabled = True
        Me.cmbTipoArticolo.Items.AddRange(New Object() {"Normale", "Richiedi Prezzo", "Richiedi Quantita", "Tipo 3", "Non selezionabile nel menu", "Menu", "Tipo 6", "Tipo 7", "Tipo 8", "Tipo 9", "Tipo 10", "Tipo 11", "Tipo 12", "Banner"})
        Me.cmbTipoArticolo.Location = New System.Drawing.Point(98, 134)
        Me.cmbTipoArticolo.Size = New System.Drawing.Size(190, 27)
        Me.cmbTipoArticolo.Name = "cmbTipoArticolo"
        Me.cmbTipoArticolo.TabIndex = 12
        '
        'lblVisibileCassa
        '
        Me.lblVisibileCassa.AutoSize = True
        Me.lblVisibileCassa.BackColor = System.Drawing.Color.Transparent
        Me.lblVisibileCassa.Location = New System.Drawing.Point(296, 114)
        Me.lblVisibileCassa.Text = "Visibile Cassa"
        Me.lblVisibileCassa.Name = "lblVisibileCassa"
        Me.lblVisibileCassa.TabIndex = 13
        '
        'cmbVisibileCassa
        '
        Me.cmbVisibileCassa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVisibileCassa.FormattingEnabled = True
        Me.cmbVisibileCassa.Items.AddRange(New Object() {"No", "Si"})
        Me.cmbVisibileCassa.Location = New System.Drawing.Point(296, 134)
        Me.cmbVisibileCassa.Size = New System.Drawing.Size(104, 27)
        Me.cmbVisibileCassa.Name = "cmbVisibileCassa"
        Me.cmbVisibileCassa.TabIndex = 14
        '
        'lblVisibileCliente
        '
        Me.lblVisibileCliente.AutoSize = True
        Me.lblVisibileCliente.BackColor = System.Drawing.Color.Transparent
        Me.lblVisibileCliente.Location = New System.Drawing.Point(10, 164)
        Me.lblVisibileCliente.Text = "Visibile Menu / Kiosk"
        Me.lblVisibileCliente.Name = "lblVisibileCliente"
        Me.lblVisibileCliente.TabIndex = 15
        '
        'cmbSincroMenuKiosk
        '
        Me.cmbSincroMenuKiosk.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSincroMenuKiosk.FormattingEnabled = True
        Me.cmbSincroMenuKiosk.Items.AddRange(New Object() {"No", "Sempre", "Solo Pranzo", "Solo Cena", "Solo Mangia Qui", "Solo Porta Via"})
        Me.cmbSincroMenuKiosk.Location = New System.Drawing.Point(10, 184)
        Me.cmbSincroMenuKiosk.Size = New System.Drawing.Size(190, 27)
        Me.cmbSincroMenuKiosk.Name = "cmbSincroMenuKiosk"
        Me.cmbSincroMenuKiosk.TabIndex = 16
        '
        'lblSincronizza
        '
        Me.lblSincronizza.AutoSize = True
        Me.lblSincronizza.BackColor = System.Drawing.Color.Transparent
        Me.lblSincronizza.Location = New System.Drawing.Point(208, 164)
        Me.lblSincronizza.Text = "Delivery"
        Me.lblSincronizza.Name = "lblSincronizza"
        Me.lblSincronizza.TabIndex = 17
        '
        'cmbSincroDeliveryTakeAway
        '
        Me.cmbSincroDeliveryTakeAway.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSincroDeliveryTakeAway.FormattingEnabled = True
        Me.cmbSincroDeliveryTakeAway.Items.AddRange(New Object() {"No", "Si"})
        Me.cmbSincroDeliveryTakeAway.Location = New System.Drawing.Point(208, 184)
        Me.cmbSincroDeliveryTakeAway.Size = New System.Drawing.Size(100, 27)
        Me.cmbSincroDeliveryTakeAway.Name = "cmbSincroDeliveryTakeAway"
        Me.cmbSincroDeliveryTakeAway.TabIndex = 18
        '
        'lblMenuGiorno
        '
        Me.lblMenuGiorno.AutoSize = True
        Me.lblMenuGiorno.BackColor = System.Drawing.Color.Transparent
        Me.lblMenuGiorno.Location = New System.Drawing.Point(10, 214)
        Me.lblMenuGiorno.Text = "Menu del Giorno"
        Me.lblMenuGiorno.Name = "lblMenuGiorno"
        Me.lblMenuGiorno.TabIndex = 19
        '
        'cmbMenuGiorno
        '
        Me.cmbMenuGiorno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMenuGiorno.FormattingEnabled = True
        Me.cmbMenuGiorno.Items.AddRange(New Object() {"No", "Menu", "Menu 2", "Menu Base", "Menu 4", "Menu 5", "Condimenti"})
        Me.cmbMenuGiorno.Location = New System.Drawing.Point(10, 234)
        Me.cmbMenuGiorno.Size = New System.Drawing.Size(190, 27)
        Me.cmbMenuGiorno.Name = "cmbMenuGiorno"
        Me.cmbMenuGiorno.TabIndex = 20
        '
        'lblMenuPrezzoFisso
        '
        Me.lblMenuPrezzoFisso.AutoSize = True
        Me.lblMenuPrezzoFisso.BackColor = System.Drawing.Color.Transparent
        Me.lblMenuPrezzoFisso.Location = New System.Drawing.Point(208, 214)
        Me.lblMenuPrezzoFisso.Text = "Prezzo Fisso"
        Me.lblMenuPrezzoFisso.Name = "lblMenuPrezzoFisso"
        Me.lblMenuPrezzoFisso.TabIndex = 21
        '
        'cmbMenuPrezzoFisso
        '
        Me.cmbMenuPrezzoFisso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMenuPrezzoFisso.FormattingEnabled = True
        Me.cmbMenuPrezzoFisso.Items.AddRange(New Object() {"No", "Si"})
        Me.cmbMenuPrezzoFisso.Location = New System.Drawing.Point(208, 234)
        Me.cmbMenuPrezzoFisso.Size = New System.Drawing.Size(100, 27)
        Me.cmbMenuPrezzoFisso.Name = "cmbMenuPrezzoFisso"
        Me.cmbMenuPrezzoFisso.TabIndex = 22
        '
        'gbDatiArticolo
        '
        Me.gbDatiArticolo.Controls.Add(Me.lblBarcode)
        Me.gbDatiArticolo.Controls.Add(Me.txtBarcode)
        Me.gbDatiArticolo.Controls.Add(Me.btnGeneraBarcode)
        Me.gbDatiArticolo.Controls.Add(Me.lblPosizione)
        Me.gbDatiArticolo.Controls.Add(Me.txtPosizione)
        Me.gbDatiArticolo.Controls.Add(Me.lblPeso)
        Me.gbDatiArticolo.Controls.Add(Me.txtPeso)
        Me.gbDatiArticolo.Controls.Add(Me.lblNomeArticolo)
        Me.gbDatiArticolo.Controls.Add(Me.txtArticolo)
        Me.gbDatiArticolo.Controls.Add(Me.lblUnitàMisura)
        Me.gbDatiArticolo.Controls.Add(Me.cmbUM)
        Me.gbDatiArticolo.Controls.Add(Me.lblTipoVisualizzazione)
        Me.gbDatiArticolo.Controls.Add(Me.cmbTipoArticolo)
        Me.gbDatiArticolo.Controls.Add(Me.lblVisibileCassa)
        Me.gbDatiArticolo.Controls.Add(Me.cmbVisibileCassa)
        Me.gbDatiArticolo.Controls.Add(Me.lblVisibileCliente)
        Me.gbDatiArticolo.Controls.Add(Me.cmbSincroMenuKiosk)
        Me.gbDatiArticolo.Controls.Add(Me.lblSincronizza)
        Me.gbDatiArticolo.Controls.Add(Me.cmbSincroDeliveryTakeAway)
        Me.gbDatiArticolo.Controls.Add(Me.lblMenuGiorno)
        Me.gbDatiArticolo.Controls.Add(Me.cmbMenuGiorno)
        Me.gbDatiArticolo.Controls.Add(Me.lblMenuPrezzoFisso)
        Me.gbDatiArticolo.Controls.Add(Me.cmbMenuPrezzoFisso)
        Me.gbDatiArticolo.Location = New System.Drawing.Point(6, 6)
        Me.gbDatiArticolo.Size = New System.Drawing.Size(410, 272)
        Me.gbDatiArticolo.Text = "Dati Articolo"
        Me.gbDatiArticolo.Name = "gbDatiArticolo"
        Me.gbDatiArticolo.TabIndex = 0
        '
        'lblDescrizioneArt
        '
        Me.lblDescrizioneArt.AutoSize = True
        Me.lblDescrizioneArt.BackColor = System.Drawing.Color.Transparent
        Me.lblDescrizioneArt.Location = New System.Drawing.Point(10, 14)
        Me.lblDescrizioneArt.Text = "Descrizione Dettagliata"
        Me.lblDescrizioneArt.Name = "lblDescrizioneArt"
        Me.lblDescrizioneArt.TabIndex = 0
        '
        'txtDescrizioneArticoloFull
        '
        Me.txtDescrizioneArticoloFull.BackColor = System.Drawing.Color.White
        Me.txtDescrizioneArticoloFull.Location = New System.Drawing.Point(10, 35)
        Me.txtDescrizioneArticoloFull.Multiline = True
        Me.txtDescrizioneArticoloFull.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescrizioneArticoloFull.Size = New System.Drawing.Size(390, 50)
        Me.txtDescrizioneArticoloFull.Name = "txtDescrizioneArticoloFull"
        Me.txtDescrizioneArticoloFull.TabIndex = 1
        '
        'lblAllergeni
        '
        Me.lblAllergeni.AutoSize = True
        Me.lblAllergeni.BackColor = System.Drawing.Color.Transparent
        Me.lblAllergeni.Location = New System.Drawing.Point(10, 88)
        Me.lblAllergeni.Text = "Allergeni"
        Me.lblAllergeni.Name = "lblAllergeni"
        Me.lblAllergeni.TabIndex = 2
        '
        'txtAllergeni
        '
        Me.txtAllergeni.BackColor = System.Drawing.Color.White
        Me.txtAllergeni.Location = New System.Drawing.Point(10, 107)
        Me.txtAllergeni.Size = New System.Drawing.Size(280, 27)
        Me.txtAllergeni.Name = "txtAllergeni"
        Me.txtAllergeni.TabIndex = 3
        '
        'btnAllergeni
        '
        Me.btnAllergeni.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnAllergeni.FlatAppearance.BorderSize = 0
        Me.btnAllergeni.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAllergeni.ForeColor = System.Drawing.Color.White
        Me.btnAllergeni.Location = New System.Drawing.Point(296, 106)
        Me.btnAllergeni.Size = New System.Drawing.Size(104, 29)
        Me.btnAllergeni.Text = "ALLERGENI"
        Me.btnAllergeni.UseVisualStyleBackColor = False
        Me.btnAllergeni.Name = "btnAllergeni"
        Me.btnAllergeni.TabIndex = 4
        '
        'gbDescDettagliata
        '
        Me.gbDescDettagliata.Controls.Add(Me.lblDescrizioneArt)
        Me.gbDescDettagliata.Controls.Add(Me.txtDescrizioneArticoloFull)
        Me.gbDescDettagliata.Controls.Add(Me.lblAllergeni)
        Me.gbDescDettagliata.Controls.Add(Me.txtAllergeni)
        Me.gbDescDettagliata.Controls.Add(Me.btnAllergeni)
        Me.gbDescDettagliata.Location = New System.Drawing.Point(6, 282)
        Me.gbDescDettagliata.Size = New System.Drawing.Size(410, 146)
        Me.gbDescDettagliata.Text = "Descrizione"
        Me.gbDescDettagliata.Name = "gbDescDettagliata"
        Me.gbDescDettagliata.TabIndex = 1
        '
        'lblAnnotazioni
        '
        Me.lblAnnotazioni.AutoSize = True
        Me.lblAnnotazioni.BackColor = System.Drawing.Color.Transparent
        Me.lblAnnotazioni.Location = New System.Drawing.Point(10, 14)
        Me.lblAnnotazioni.Text = "Descrizione per le stampanti di Reparto"
        Me.lblAnnotazioni.Name = "lblAnnotazioni"
        Me.lblAnnotazioni.TabIndex = 0
        '
        'txtNote
        '
        Me.txtNote.BackColor = System.Drawing.Color.White
        Me.txtNote.Location = New System.Drawing.Point(10, 34)
        Me.txtNote.Size = New System.Drawing.Size(390, 27)
        Me.txtNote.Name = "txtNote"
        Me.txtNote.TabIndex = 1
        '
        'gbNote
        '
        Me.gbNote.Controls.Add(Me.lblAnnotazioni)
        Me.gbNote.Controls.Add(Me.txtNote)
        Me.gbNote.Location = New System.Drawing.Point(6, 432)
        Me.gbNote.Size = New System.Drawing.Size(410, 72)
        Me.gbNote.Text = "Note"
        Me.gbNote.Name = "gbNote"
        Me.gbNote.TabIndex = 2
        '
        'lblCantina
        '
        Me.lblCantina.AutoSize = True
        Me.lblCantina.BackColor = System.Drawing.Color.Transparent
        Me.lblCantina.Location = New System.Drawing.Point(10, 14)
        Me.lblCantina.Text = "Cantina"
        Me.lblCantina.Name = "lblCantina"
        Me.lblCantina.TabIndex = 0
        '
        'txtCantina
        '
        Me.txtCantina.BackColor = System.Drawing.Color.White
        Me.txtCantina.Location = New System.Drawing.Point(10, 34)
        Me.txtCantina.Size = New System.Drawing.Size(190, 27)
        Me.txtCantina.Name = "txtCantina"
        Me.txtCantina.TabIndex = 1
        '
        'lblRegione
        '
        Me.lblRegione.AutoSize = True
        Me.lblRegione.BackColor = System.Drawing.Color.Transparent
        Me.lblRegione.Location = New System.Drawing.Point(208, 14)
        Me.lblRegione.Text = "Regione"
        Me.lblRegione.Name = "lblRegione"
        Me.lblRegione.TabIndex = 2
        '
        'txtRegione
        '
        Me.txtRegione.BackColor = System.Drawing.Color.White
        Me.txtRegione.Location = New System.Drawing.Point(208, 34)
        Me.txtRegione.Size = New System.Drawing.Size(110, 27)
        Me.txtRegione.Name = "txtRegione"
        Me.txtRegione.TabIndex = 3
        '
        'lblAnnata
        '
        Me.lblAnnata.AutoSize = True
        Me.lblAnnata.BackColor = System.Drawing.Color.Transparent
        Me.lblAnnata.Location = New System.Drawing.Point(326, 14)
        Me.lblAnnata.Text = "Annata"
        Me.lblAnnata.Name = "lblAnnata"
        Me.lblAnnata.TabIndex = 4
        '
        'txtAnnata
        '
        Me.txtAnnata.BackColor = System.Drawing.Color.White
        Me.txtAnnata.Location = New System.Drawing.Point(326, 34)
        Me.txtAnnata.Size = New System.Drawing.Size(74, 27)
        Me.txtAnnata.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAnnata.Name = "txtAnnata"
        Me.txtAnnata.TabIndex = 5
        '
        'gbVini
        '
        Me.gbVini.Controls.Add(Me.lblCantina)
        Me.gbVini.Controls.Add(Me.txtCantina)
        Me.gbVini.Controls.Add(Me.lblRegione)
        Me.gbVini.Controls.Add(Me.txtRegione)
        Me.gbVini.Controls.Add(Me.lblAnnata)
        Me.gbVini.Controls.Add(Me.txtAnnata)
        Me.gbVini.Location = New System.Drawing.Point(6, 508)
        Me.gbVini.Size = New System.Drawing.Size(410, 72)
        Me.gbVini.Text = "Vini"
        Me.gbVini.Name = "gbVini"
        Me.gbVini.TabIndex = 3
        '
        'lblListinoPranzo
        '
        Me.lblListinoPranzo.AutoSize = True
        Me.lblListinoPranzo.BackColor = System.Drawing.Color.Transparent
        Me.lblListinoPranzo.Location = New System.Drawing.Point(10, 14)
        Me.lblListinoPranzo.Text = "Pranzo"
        Me.lblListinoPranzo.Name = "lblListinoPranzo"
        Me.lblListinoPranzo.TabIndex = 0
        '
        'txtListino1
        '
        Me.txtListino1.BackColor = System.Drawing.Color.White
        Me.txtListino1.Location = New System.Drawing.Point(10, 34)
        Me.txtListino1.Size = New System.Drawing.Size(104, 27)
        Me.txtListino1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtListino1.Name = "txtListino1"
        Me.txtListino1.TabIndex = 1
        '
        'lblListinoCena
        '
        Me.lblListinoCena.AutoSize = True
        Me.lblListinoCena.BackColor = System.Drawing.Color.Transparent
        Me.lblListinoCena.Location = New System.Drawing.Point(120, 14)
        Me.lblListinoCena.Text = "Cena"
        Me.lblListinoCena.Name = "lblListinoCena"
        Me.lblListinoCena.TabIndex = 2
        '
        'txtListino2
        '
        Me.txtListino2.BackColor = System.Drawing.Color.White
        Me.txtListino2.Location = New System.Drawing.Point(120, 34)
        Me.txtListino2.Size = New System.Drawing.Size(104, 27)
        Me.txtListino2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtListino2.Name = "txtListino2"
        Me.txtListino2.TabIndex = 3
        '
        'lblListinoAsporto
        '
        Me.lblListinoAsporto.AutoSize = True
        Me.lblListinoAsporto.BackColor = System.Drawing.Color.Transparent
        Me.lblListinoAsporto.Location = New System.Drawing.Point(230, 14)
        Me.lblListinoAsporto.Text = "Asporto"
        Me.lblListinoAsporto.Name = "lblListinoAsporto"
        Me.lblListinoAsporto.TabIndex = 4
        '
        'txtListino3
        '
        Me.txtListino3.BackColor = System.Drawing.Color.White
        Me.txtListino3.Location = New System.Drawing.Point(230, 34)
        Me.txtListino3.Size = New System.Drawing.Size(104, 27)
        Me.txtListino3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtListino3.Name = "txtListino3"
        Me.txtListino3.TabIndex = 5
        '
        'lblListinoDelivery
        '
        Me.lblListinoDelivery.AutoSize = True
        Me.lblListinoDelivery.BackColor = System.Drawing.Color.Transparent
        Me.lblListinoDelivery.Location = New System.Drawing.Point(10, 64)
        Me.lblListinoDelivery.Text = "Delivery"
        Me.lblListinoDelivery.Name = "lblListinoDelivery"
        Me.lblListinoDelivery.TabIndex = 6
        '
        'txtListino4
        '
        Me.txtListino4.BackColor = System.Drawing.Color.White
        Me.txtListino4.Location = New System.Drawing.Point(10, 84)
        Me.txtListino4.Size = New System.Drawing.Size(104, 27)
        Me.txtListino4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtListino4.Name = "txtListino4"
        Me.txtListino4.TabIndex = 7
        '
        'lblListinoCassa
        '
        Me.lblListinoCassa.AutoSize = True
        Me.lblListinoCassa.BackColor = System.Drawing.Color.Transparent
        Me.lblListinoCassa.Location = New System.Drawing.Point(120, 64)
        Me.lblListinoCassa.Text = "Cassa"
        Me.lblListinoCassa.Name = "lblListinoCassa"
        Me.lblListinoCassa.TabIndex = 8
        '
        'txtListino5
        '
        Me.txtListino5.BackColor = System.Drawing.Color.White
        Me.txtListino5.Location = New System.Drawing.Point(120, 84)
        Me.txtListino5.Size = New System.Drawing.Size(104, 27)
        Me.txtListino5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtListino5.Name = "txtListino5"
        Me.txtListino5.TabIndex = 9
        '
        'btnListino
        '
        Me.btnListino.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnListino.FlatAppearance.BorderSize = 0
        Me.btnListino.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnListino.ForeColor = System.Drawing.Color.White
        Me.btnListino.Location = New System.Drawing.Point(230, 83)
        Me.btnListino.Size = New System.Drawing.Size(104, 29)
        Me.btnListino.Text = "LISTINI"
        Me.btnListino.UseVisualStyleBackColor = False
        Me.btnListino.Name = "btnListino"
        Me.btnListino.TabIndex = 10
        '
        'lblPrezzoAcquisto
        '
        Me.lblPrezzoAcquisto.AutoSize = True
        Me.lblPrezzoAcquisto.BackColor = System.Drawing.Color.Transparent
        Me.lblPrezzoAcquisto.Location = New System.Drawing.Point(10, 114)
        Me.lblPrezzoAcquisto.Text = "Costo Acquisto"
        Me.lblPrezzoAcquisto.Name = "lblPrezzoAcquisto"
        Me.lblPrezzoAcquisto.TabIndex = 11
        '
        'txtPrezzoA
        '
        Me.txtPrezzoA.BackColor = System.Drawing.Color.White
        Me.txtPrezzoA.Location = New System.Drawing.Point(10, 134)
        Me.txtPrezzoA.Size = New System.Drawing.Size(214, 27)
        Me.txtPrezzoA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPrezzoA.Name = "txtPrezzoA"
        Me.txtPrezzoA.TabIndex = 12
        '
        'btnRicalcolaPrezzoA
        '
        Me.btnRicalcolaPrezzoA.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnRicalcolaPrezzoA.FlatAppearance.BorderSize = 0
        Me.btnRicalcolaPrezzoA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRicalcolaPrezzoA.ForeColor = System.Drawing.Color.White
        Me.btnRicalcolaPrezzoA.Location = New System.Drawing.Point(230, 133)
        Me.btnRicalcolaPrezzoA.Size = New System.Drawing.Size(104, 29)
        Me.btnRicalcolaPrezzoA.Text = "RICALCOLA"
        Me.btnRicalcolaPrezzoA.UseVisualStyleBackColor = False
        Me.btnRicalcolaPrezzoA.Name = "btnRicalcolaPrezzoA"
        Me.btnRicalcolaPrezzoA.TabIndex = 13
        '
        'lblIvaVendita
        '
        Me.lblIvaVendita.AutoSize = True
        Me.lblIvaVendita.BackColor = System.Drawing.Color.Transparent
        Me.lblIvaVendita.Location = New System.Drawing.Point(10, 164)
        Me.lblIvaVendita.Text = "Iva Vendita"
        Me.lblIvaVendita.Name = "lblIvaVendita"
        Me.lblIvaVendita.TabIndex = 14
        '
        'cmbIvaV
        '
        Me.cmbIvaV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIvaV.FormattingEnabled = True
        Me.cmbIvaV.Location = New System.Drawing.Point(10, 184)
        Me.cmbIvaV.Size = New System.Drawing.Size(104, 27)
        Me.cmbIvaV.Name = "cmbIvaV"
        Me.cmbIvaV.TabIndex = 15
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(120, 164)
        Me.Label6.Text = "Iva Acquisto"
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 16
        '
        'cmbIvaA
        '
        Me.cmbIvaA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIvaA.FormattingEnabled = True
        Me.cmbIvaA.Location = New System.Drawing.Point(120, 184)
        Me.cmbIvaA.Size = New System.Drawing.Size(104, 27)
        Me.cmbIvaA.Name = "cmbIvaA"
        Me.cmbIvaA.TabIndex = 17
        '
        'lblRepartoFiscale
        '
        Me.lblRepartoFiscale.AutoSize = True
        Me.lblRepartoFiscale.BackColor = System.Drawing.Color.Transparent
        Me.lblRepartoFiscale.Location = New System.Drawing.Point(230, 164)
        Me.lblRepartoFiscale.Text = "Reparto"
        Me.lblRepartoFiscale.Name = "lblRepartoFiscale"
        Me.lblRepartoFiscale.TabIndex = 18
        '
        'cmbRepartoFiscale
        '
        Me.cmbRepartoFiscale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRepartoFiscale.FormattingEnabled = True
        Me.cmbRepartoFiscale.Location = New System.Drawing.Point(230, 184)
        Me.cmbRepartoFiscale.Size = New System.Drawing.Size(104, 27)
        Me.cmbRepartoFiscale.Name = "cmbRepartoFiscale"
        Me.cmbRepartoFiscale.TabIndex = 19
        '
        'lblCosto
        '
        Me.lblCosto.AutoSize = True
        Me.lblCosto.BackColor = System.Drawing.Color.Transparent
        Me.lblCosto.Location = New System.Drawing.Point(10, 214)
        Me.lblCosto.Text = "Food Cost"
        Me.lblCosto.Name = "lblCosto"
        Me.lblCosto.TabIndex = 20
        '
        'txtFoodCost
        '
        Me.txtFoodCost.BackColor = System.Drawing.Color.White
        Me.txtFoodCost.Location = New System.Drawing.Point(10, 234)
        Me.txtFoodCost.Size = New System.Drawing.Size(104, 27)
        Me.txtFoodCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFoodCost.ReadOnly = True
        Me.txtFoodCost.TabStop = False
        Me.txtFoodCost.Name = "txtFoodCost"
        Me.txtFoodCost.TabIndex = 21
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(120, 214)
        Me.Label12.Text = "Food Cost %"
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 22
        '
        'txtFoodCostPer
        '
        Me.txtFoodCostPer.BackColor = System.Drawing.Color.White
        Me.txtFoodCostPer.Location = New System.Drawing.Point(120, 234)
        Me.txtFoodCostPer.Size = New System.Drawing.Size(104, 27)
        Me.txtFoodCostPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFoodCostPer.ReadOnly = True
        Me.txtFoodCostPer.TabStop = False
        Me.txtFoodCostPer.Name = "txtFoodCostPer"
        Me.txtFoodCostPer.TabIndex = 23
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(230, 214)
        Me.Label13.Text = "Margine"
        Me.Label13.Name = "Label13"
        Me.Label13.TabIndex = 24
        '
        'txtFoodCostMargine
        '
        Me.txtFoodCostMargine.BackColor = System.Drawing.Color.White
        Me.txtFoodCostMargine.Location = New System.Drawing.Point(230, 234)
        Me.txtFoodCostMargine.Size = New System.Drawing.Size(104, 27)
        Me.txtFoodCostMargine.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFoodCostMargine.ReadOnly = True
        Me.txtFoodCostMargine.TabStop = False
        Me.txtFoodCostMargine.Name = "txtFoodCostMargine"
        Me.txtFoodCostMargine.TabIndex = 25
        '
        'gbListini
        '
        Me.gbListini.Controls.Add(Me.lblListinoPranzo)
        Me.gbListini.Controls.Add(Me.txtListino1)
        Me.gbListini.Controls.Add(Me.lblListinoCena)
        Me.gbListini.Controls.Add(Me.txtListino2)
        Me.gbListini.Controls.Add(Me.lblListinoAsporto)
        Me.gbListini.Controls.Add(Me.txtListino3)
        Me.gbListini.Controls.Add(Me.lblListinoDelivery)
        Me.gbListini.Controls.Add(Me.txtListino4)
        Me.gbListini.Controls.Add(Me.lblListinoCassa)
        Me.gbListini.Controls.Add(Me.txtListino5)
        Me.gbListini.Controls.Add(Me.btnListino)
        Me.gbListini.Controls.Add(Me.lblPrezzoAcquisto)
        Me.gbListini.Controls.Add(Me.txtPrezzoA)
        Me.gbListini.Controls.Add(Me.btnRicalcolaPrezzoA)
        Me.gbListini.Controls.Add(Me.lblIvaVendita)
        Me.gbListini.Controls.Add(Me.cmbIvaV)
        Me.gbListini.Controls.Add(Me.Label6)
        Me.gbListini.Controls.Add(Me.cmbIvaA)
        Me.gbListini.Controls.Add(Me.lblRepartoFiscale)
        Me.gbListini.Controls.Add(Me.cmbRepartoFiscale)
        Me.gbListini.Controls.Add(Me.lblCosto)
        Me.gbListini.Controls.Add(Me.txtFoodCost)
        Me.gbListini.Controls.Add(Me.Label12)
        Me.gbListini.Controls.Add(Me.txtFoodCostPer)
        Me.gbListini.Controls.Add(Me.Label13)
        Me.gbListini.Controls.Add(Me.txtFoodCostMargine)
        Me.gbListini.Location = New System.Drawing.Point(422, 6)
        Me.gbListini.Size = New System.Drawing.Size(340, 272)
        Me.gbListini.Text = "Listini e Prezzi"
        Me.gbListini.Name = "gbListini"
        Me.gbListini.TabIndex = 4
        '
        'lblCategoria
        '
        Me.lblCategoria.AutoSize = True
        Me.lblCategoria.BackColor = System.Drawing.Color.Transparent
        Me.lblCategoria.Location = New System.Drawing.Point(10, 14)
        Me.lblCategoria.Text = "Categoria *"
        Me.lblCategoria.Name = "lblCategoria"
        Me.lblCategoria.TabIndex = 0
        '
        'cmbCategoria
        '
        Me.cmbCategoria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCategoria.FormattingEnabled = True
        Me.cmbCategoria.Location = New System.Drawing.Point(10, 34)
        Me.cmbCategoria.Size = New System.Drawing.Size(320, 27)
        Me.cmbCategoria.Name = "cmbCategoria"
        Me.cmbCategoria.TabIndex = 1
        '
        'lblSC
        '
        Me.lblSC.AutoSize = True
        Me.lblSC.BackColor = System.Drawing.Color.Transparent
        Me.lblSC.Location = New System.Drawing.Point(10, 64)
        Me.lblSC.Text = "Sottocategoria *"
        Me.lblSC.Name = "lblSC"
        Me.lblSC.TabIndex = 2
        '
        'cmbSottocategoria
        '
        Me.cmbSottocategoria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSottocategoria.FormattingEnabled = True
        Me.cmbSottocategoria.Location = New System.Drawing.Point(10, 84)
        Me.cmbSottocategoria.Size = New System.Drawing.Size(320, 27)
        Me.cmbSottocategoria.Name = "cmbSottocategoria"
        Me.cmbSottocategoria.TabIndex = 3
        '
        'lblStampaReparto
        '
        Me.lblStampaReparto.AutoSize = True
        Me.lblStampaReparto.BackColor = System.Drawing.Color.Transparent
        Me.lblStampaReparto.Location = New System.Drawing.Point(10, 114)
        Me.lblStampaReparto.Text = "Stampante di Reparto"
        Me.lblStampaReparto.Name = "lblStampaReparto"
        Me.lblStampaReparto.TabIndex = 4
        '
        'cmbStampanteReparto1
        '
        Me.cmbStampanteReparto1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStampanteReparto1.FormattingEnabled = True
        Me.cmbStampanteReparto1.Location = New System.Drawing.Point(10, 134)
        Me.cmbStampanteReparto1.Size = New System.Drawing.Size(320, 27)
        Me.cmbStampanteReparto1.Name = "cmbStampanteReparto1"
        Me.cmbStampanteReparto1.TabIndex = 5
        '
        'lblStampaReparto2
        '
        Me.lblStampaReparto2.AutoSize = True
        Me.lblStampaReparto2.BackColor = System.Drawing.Color.Transparent
        Me.lblStampaReparto2.Location = New System.Drawing.Point(10, 164)
        Me.lblStampaReparto2.Text = "Stampante 2"
        Me.lblStampaReparto2.Name = "lblStampaReparto2"
        Me.lblStampaReparto2.TabIndex = 6
        '
        'cmbStampanteReparto2
        '
        Me.cmbStampanteReparto2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStampanteReparto2.FormattingEnabled = True
        Me.cmbStampanteReparto2.Location = New System.Drawing.Point(10, 184)
        Me.cmbStampanteReparto2.Size = New System.Drawing.Size(155, 27)
        Me.cmbStampanteReparto2.Name = "cmbStampanteReparto2"
        Me.cmbStampanteReparto2.TabIndex = 7
        '
        'lblStampaReparto3
        '
        Me.lblStampaReparto3.AutoSize = True
        Me.lblStampaReparto3.BackColor = System.Drawing.Color.Transparent
        Me.lblStampaReparto3.Location = New System.Drawing.Point(175, 164)
        Me.lblStampaReparto3.Text = "Stampante 3"
        Me.lblStampaReparto3.Name = "lblStampaReparto3"
        Me.lblStampaReparto3.TabIndex = 8
        '
        'cmbStampanteReparto3
        '
        Me.cmbStampanteReparto3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStampanteReparto3.FormattingEnabled = True
        Me.cmbStampanteReparto3.Location = New System.Drawing.Point(175, 184)
        Me.cmbStampanteReparto3.Size = New System.Drawing.Size(155, 27)
        Me.cmbStampanteReparto3.Name = "cmbStampanteReparto3"
        Me.cmbStampanteReparto3.TabIndex = 9
        '
        'gbCategorie
        '
        Me.gbCategorie.Controls.Add(Me.lblCategoria)
        Me.gbCategorie.Controls.Add(Me.cmbCategoria)
        Me.gbCategorie.Controls.Add(Me.lblSC)
        Me.gbCategorie.Controls.Add(Me.cmbSottocategoria)
        Me.gbCategorie.Controls.Add(Me.lblStampaReparto)
        Me.gbCategorie.Controls.Add(Me.cmbStampanteReparto1)
        Me.gbCategorie.Controls.Add(Me.lblStampaReparto2)
        Me.gbCategorie.Controls.Add(Me.cmbStampanteReparto2)
        Me.gbCategorie.Controls.Add(Me.lblStampaReparto3)
        Me.gbCategorie.Controls.Add(Me.cmbStampanteReparto3)
        Me.gbCategorie.Location = New System.Drawing.Point(422, 282)
        Me.gbCategorie.Size = New System.Drawing.Size(340, 222)
        Me.gbCategorie.Text = "Categoria e Reparti"
        Me.gbCategorie.Name = "gbCategorie"
        Me.gbCategorie.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(10, 14)
        Me.Label5.Text = "Tempo Prod. (min)"
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 0
        '
        'txtTempoProduzione
        '
        Me.txtTempoProduzione.BackColor = System.Drawing.Color.White
        Me.txtTempoProduzione.Location = New System.Drawing.Point(10, 34)
        Me.txtTempoProduzione.Size = New System.Drawing.Size(155, 27)
        Me.txtTempoProduzione.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTempoProduzione.Name = "txtTempoProduzione"
        Me.txtTempoProduzione.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(175, 14)
        Me.Label1.Text = "All You Can Eat"
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 2
        '
        'cmbYouCanEat
        '
        Me.cmbYouCanEat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbYouCanEat.FormattingEnabled = True
        Me.cmbYouCanEat.Items.AddRange(New Object() {"No", "Si"})
        Me.cmbYouCanEat.Location = New System.Drawing.Point(175, 34)
        Me.cmbYouCanEat.Size = New System.Drawing.Size(155, 27)
        Me.cmbYouCanEat.Name = "cmbYouCanEat"
        Me.cmbYouCanEat.TabIndex = 3
        '
        'lblYouCanEatCountPranzo
        '
        Me.lblYouCanEatCountPranzo.AutoSize = True
        Me.lblYouCanEatCountPranzo.BackColor = System.Drawing.Color.Transparent
        Me.lblYouCanEatCountPranzo.Location = New System.Drawing.Point(10, 64)
        Me.lblYouCanEatCountPranzo.Text = "AYCE Max Pranzo"
        Me.lblYouCanEatCountPranzo.Name = "lblYouCanEatCountPranzo"
        Me.lblYouCanEatCountPranzo.TabIndex = 4
        '
        'txtYouCanEatCountPranzo
        '
        Me.txtYouCanEatCountPranzo.BackColor = System.Drawing.Color.White
        Me.txtYouCanEatCountPranzo.Location = New System.Drawing.Point(10, 84)
        Me.txtYouCanEatCountPranzo.Size = New System.Drawing.Size(155, 27)
        Me.txtYouCanEatCountPranzo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtYouCanEatCountPranzo.Name = "txtYouCanEatCountPranzo"
        Me.txtYouCanEatCountPranzo.TabIndex = 5
        '
        'lblYouCanEatCountCena
        '
        Me.lblYouCanEatCountCena.AutoSize = True
        Me.lblYouCanEatCountCena.BackColor = System.Drawing.Color.Transparent
        Me.lblYouCanEatCountCena.Location = New System.Drawing.Point(175, 64)
        Me.lblYouCanEatCountCena.Text = "AYCE Max Cena"
        Me.lblYouCanEatCountCena.Name = "lblYouCanEatCountCena"
        Me.lblYouCanEatCountCena.TabIndex = 6
        '
        'txtYouCanEatCountCena
        '
        Me.txtYouCanEatCountCena.BackColor = System.Drawing.Color.White
        Me.txtYouCanEatCountCena.Location = New System.Drawing.Point(175, 84)
        Me.txtYouCanEatCountCena.Size = New System.Drawing.Size(155, 27)
        Me.txtYouCanEatCountCena.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtYouCanEatCountCena.Name = "txtYouCanEatCountCena"
        Me.txtYouCanEatCountCena.TabIndex = 7
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtTempoProduzione)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cmbYouCanEat)
        Me.GroupBox2.Controls.Add(Me.lblYouCanEatCountPranzo)
        Me.GroupBox2.Controls.Add(Me.txtYouCanEatCountPranzo)
        Me.GroupBox2.Controls.Add(Me.lblYouCanEatCountCena)
        Me.GroupBox2.Controls.Add(Me.txtYouCanEatCountCena)
        Me.GroupBox2.Location = New System.Drawing.Point(422, 508)
        Me.GroupBox2.Size = New System.Drawing.Size(340, 122)
        Me.GroupBox2.Text = "Produzione / All You Can Eat"
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabIndex = 6
        '
        'picFotoArticolo
        '
        Me.picFotoArticolo.BackColor = System.Drawing.Color.White
        Me.picFotoArticolo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.picFotoArticolo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picFotoArticolo.Location = New System.Drawing.Point(10, 20)
        Me.picFotoArticolo.Size = New System.Drawing.Size(246, 150)
        Me.picFotoArticolo.TabStop = False
        Me.picFotoArticolo.Name = "picFotoArticolo"
        Me.picFotoArticolo.TabIndex = 0
        '
        'btnCaricaLogo
        '
        Me.btnCaricaLogo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnCaricaLogo.FlatAppearance.BorderSize = 0
        Me.btnCaricaLogo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCaricaLogo.ForeColor = System.Drawing.Color.White
        Me.btnCaricaLogo.Location = New System.Drawing.Point(10, 176)
        Me.btnCaricaLogo.Size = New System.Drawing.Size(120, 30)
        Me.btnCaricaLogo.Text = "CARICA FOTO"
        Me.btnCaricaLogo.UseVisualStyleBackColor = False
        Me.btnCaricaLogo.Name = "btnCaricaLogo"
        Me.btnCaricaLogo.TabIndex = 1
        '
        'btnValoriNutrizionali
        '
        Me.btnValoriNutrizionali.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnValoriNutrizionali.FlatAppearance.BorderSize = 0
        Me.btnValoriNutrizionali.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnValoriNutrizionali.ForeColor = System.Drawing.Color.White
        Me.btnValoriNutrizionali.Location = New System.Drawing.Point(136, 176)
        Me.btnValoriNutrizionali.Size = New System.Drawing.Size(120, 30)
        Me.btnValoriNutrizionali.Text = "VALORI NUTR."
        Me.btnValoriNutrizionali.UseVisualStyleBackColor = False
        Me.btnValoriNutrizionali.Name = "btnValoriNutrizionali"
        Me.btnValoriNutrizionali.TabIndex = 2
        '
        'gbFotoArticolo
        '
        Me.gbFotoArticolo.Controls.Add(Me.picFotoArticolo)
        Me.gbFotoArticolo.Controls.Add(Me.btnCaricaLogo)
        Me.gbFotoArticolo.Controls.Add(Me.btnValoriNutrizionali)
        Me.gbFotoArticolo.Location = New System.Drawing.Point(768, 6)
        Me.gbFotoArticolo.Size = New System.Drawing.Size(266, 216)
        Me.gbFotoArticolo.Text = "Foto Articolo"
        Me.gbFotoArticolo.Name = "gbFotoArticolo"
        Me.gbFotoArticolo.TabIndex = 7
        '
        'lblDisponibilita
        '
        Me.lblDisponibilita.AutoSize = True
        Me.lblDisponibilita.BackColor = System.Drawing.Color.Transparent
        Me.lblDisponibilita.Location = New System.Drawing.Point(10, 14)
        Me.lblDisponibilita.Text = "Disponibilità"
        Me.lblDisponibilita.Name = "lblDisponibilita"
        Me.lblDisponibilita.TabIndex = 0
        '
        'txtDisponibilità
        '
        Me.txtDisponibilità.BackColor = System.Drawing.Color.White
        Me.txtDisponibilità.Location = New System.Drawing.Point(10, 34)
        Me.txtDisponibilità.Size = New System.Drawing.Size(118, 27)
        Me.txtDisponibilità.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDisponibilità.ReadOnly = True
        Me.txtDisponibilità.TabStop = False
        Me.txtDisponibilità.Name = "txtDisponibilità"
        Me.txtDisponibilità.TabIndex = 1
        '
        'lblScortaMinima
        '
        Me.lblScortaMinima.AutoSize = True
        Me.lblScortaMinima.BackColor = System.Drawing.Color.Transparent
        Me.lblScortaMinima.Location = New System.Drawing.Point(138, 14)
        Me.lblScortaMinima.Text = "Scorta Minima"
        Me.lblScortaMinima.Name = "lblScortaMinima"
        Me.lblScortaMinima.TabIndex = 2
        '
        'txtQntScortaMin
        '
        Me.txtQntScortaMin.BackColor = System.Drawing.Color.White
        Me.txtQntScortaMin.Location = New System.Drawing.Point(138, 34)
        Me.txtQntScortaMin.Size = New System.Drawing.Size(118, 27)
        Me.txtQntScortaMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtQntScortaMin.Name = "txtQntScortaMin"
        Me.txtQntScortaMin.TabIndex = 3
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(10, 64)
        Me.Label14.Text = "Disp. Giorno"
        Me.Label14.Name = "Label14"
        Me.Label14.TabIndex = 4
        '
        'txtDisponibilitàGiornaliera
        '
        Me.txtDisponibilitàGiornaliera.BackColor = System.Drawing.Color.White
        Me.txtDisponibilitàGiornaliera.Location = New System.Drawing.Point(10, 84)
        Me.txtDisponibilitàGiornaliera.Size = New System.Drawing.Size(118, 27)
        Me.txtDisponibilitàGiornaliera.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDisponibilitàGiornaliera.Name = "txtDisponibilitàGiornaliera"
        Me.txtDisponibilitàGiornaliera.TabIndex = 5
        '
        'lblGestioneMagazzino
        '
        Me.lblGestioneMagazzino.AutoSize = True
        Me.lblGestioneMagazzino.BackColor = System.Drawing.Color.Transparent
        Me.lblGestioneMagazzino.Location = New System.Drawing.Point(138, 64)
        Me.lblGestioneMagazzino.Text = "Gestione Mag."
        Me.lblGestioneMagazzino.Name = "lblGestioneMagazzino"
        Me.lblGestioneMagazzino.TabIndex = 6
        '
        'cmbGestioneMagazzino
        '
        Me.cmbGestioneMagazzino.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGestioneMagazzino.FormattingEnabled = True
        Me.cmbGestioneMagazzino.Items.AddRange(New Object() {"No", "Si"})
        Me.cmbGestioneMagazzino.Location = New System.Drawing.Point(138, 84)
        Me.cmbGestioneMagazzino.Size = New System.Drawing.Size(118, 27)
        Me.cmbGestioneMagazzino.Name = "cmbGestioneMagazzino"
        Me.cmbGestioneMagazzino.TabIndex = 7
        '
        'btnCaricoImmediato
        '
        Me.btnCaricoImmediato.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnCaricoImmediato.FlatAppearance.BorderSize = 0
        Me.btnCaricoImmediato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCaricoImmediato.ForeColor = System.Drawing.Color.White
        Me.btnCaricoImmediato.Location = New System.Drawing.Point(10, 120)
        Me.btnCaricoImmediato.Size = New System.Drawing.Size(246, 30)
        Me.btnCaricoImmediato.Text = "CARICO IMMEDIATO"
        Me.btnCaricoImmediato.UseVisualStyleBackColor = False
        Me.btnCaricoImmediato.Name = "btnCaricoImmediato"
        Me.btnCaricoImmediato.TabIndex = 8
        '
        'gbQuantita
        '
        Me.gbQuantita.Controls.Add(Me.lblDisponibilita)
        Me.gbQuantita.Controls.Add(Me.txtDisponibilità)
        Me.gbQuantita.Controls.Add(Me.lblScortaMinima)
        Me.gbQuantita.Controls.Add(Me.txtQntScortaMin)
        Me.gbQuantita.Controls.Add(Me.Label14)
        Me.gbQuantita.Controls.Add(Me.txtDisponibilitàGiornaliera)
        Me.gbQuantita.Controls.Add(Me.lblGestioneMagazzino)
        Me.gbQuantita.Controls.Add(Me.cmbGestioneMagazzino)
        Me.gbQuantita.Controls.Add(Me.btnCaricoImmediato)
        Me.gbQuantita.Location = New System.Drawing.Point(768, 226)
        Me.gbQuantita.Size = New System.Drawing.Size(266, 160)
        Me.gbQuantita.Text = "Magazzino"
        Me.gbQuantita.Name = "gbQuantita"
        Me.gbQuantita.TabIndex = 8
        '
        'lblProgressivo
        '
        Me.lblProgressivo.AutoSize = True
        Me.lblProgressivo.BackColor = System.Drawing.Color.Transparent
        Me.lblProgressivo.Location = New System.Drawing.Point(10, 14)
        Me.lblProgressivo.Text = "Progr. Edicola"
        Me.lblProgressivo.Name = "lblProgressivo"
        Me.lblProgressivo.TabIndex = 0
        '
        'txtProgressivoEdicola
        '
        Me.txtProgressivoEdicola.BackColor = System.Drawing.Color.White
        Me.txtProgressivoEdicola.Location = New System.Drawing.Point(10, 34)
        Me.txtProgressivoEdicola.Size = New System.Drawing.Size(118, 27)
        Me.txtProgressivoEdicola.Name = "txtProgressivoEdicola"
        Me.txtProgressivoEdicola.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(138, 14)
        Me.Label9.Text = "Tipo Scadenza"
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 2
        '
        'cmbTipoScadenzaEdicola
        '
        Me.cmbTipoScadenzaEdicola.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoScadenzaEdicola.FormattingEnabled = True
        Me.cmbTipoScadenzaEdicola.Items.AddRange(New Object() {"Nessuna", "Giornaliera", "Settimanale", "Mensile"})
        Me.cmbTipoScadenzaEdicola.Location = New System.Drawing.Point(138, 34)
        Me.cmbTipoScadenzaEdicola.Size = New System.Drawing.Size(118, 27)
        Me.cmbTipoScadenzaEdicola.Name = "cmbTipoScadenzaEdicola"
        Me.cmbTipoScadenzaEdicola.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(10, 64)
        Me.Label2.Text = "Preferiti"
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 4
        '
        'cmbPreferiti
        '
        Me.cmbPreferiti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPreferiti.FormattingEnabled = True
        Me.cmbPreferiti.Items.AddRange(New Object() {"No", "Si"})
        Me.cmbPreferiti.Location = New System.Drawing.Point(10, 84)
        Me.cmbPreferiti.Size = New System.Drawing.Size(118, 27)
        Me.cmbPreferiti.Name = "cmbPreferiti"
        Me.cmbPreferiti.TabIndex = 5
        '
        'lblPosizionePreferiti
        '
        Me.lblPosizionePreferiti.AutoSize = True
        Me.lblPosizionePreferiti.BackColor = System.Drawing.Color.Transparent
        Me.lblPosizionePreferiti.Location = New System.Drawing.Point(138, 64)
        Me.lblPosizionePreferiti.Text = "Pos. Preferiti"
        Me.lblPosizionePreferiti.Name = "lblPosizionePreferiti"
        Me.lblPosizionePreferiti.TabIndex = 6
        '
        'txtPreferitiPosizione
        '
        Me.txtPreferitiPosizione.BackColor = System.Drawing.Color.White
        Me.txtPreferitiPosizione.Location = New System.Drawing.Point(138, 84)
        Me.txtPreferitiPosizione.Size = New System.Drawing.Size(118, 27)
        Me.txtPreferitiPosizione.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPreferitiPosizione.Name = "txtPreferitiPosizione"
        Me.txtPreferitiPosizione.TabIndex = 7
        '
        'lblControllaPrezzo
        '
        Me.lblControllaPrezzo.AutoSize = True
        Me.lblControllaPrezzo.BackColor = System.Drawing.Color.Transparent
        Me.lblControllaPrezzo.Location = New System.Drawing.Point(10, 114)
        Me.lblControllaPrezzo.Text = "Controlla Prezzo 0"
        Me.lblControllaPrezzo.Name = "lblControllaPrezzo"
        Me.lblControllaPrezzo.TabIndex = 8
        '
        'cmbControllaPrezzo
        '
        Me.cmbControllaPrezzo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbControllaPrezzo.FormattingEnabled = True
        Me.cmbControllaPrezzo.Items.AddRange(New Object() {"No", "Si"})
        Me.cmbControllaPrezzo.Location = New System.Drawing.Point(10, 134)
        Me.cmbControllaPrezzo.Size = New System.Drawing.Size(118, 27)
        Me.cmbControllaPrezzo.Name = "cmbControllaPrezzo"
        Me.cmbControllaPrezzo.TabIndex = 9
        '
        'gbAltriDati
        '
        Me.gbAltriDati.Controls.Add(Me.lblProgressivo)
        Me.gbAltriDati.Controls.Add(Me.txtProgressivoEdicola)
        Me.gbAltriDati.Controls.Add(Me.Label9)
        Me.gbAltriDati.Controls.Add(Me.cmbTipoScadenzaEdicola)
        Me.gbAltriDati.Controls.Add(Me.Label2)
        Me.gbAltriDati.Controls.Add(Me.cmbPreferiti)
        Me.gbAltriDati.Controls.Add(Me.lblPosizionePreferiti)
        Me.gbAltriDati.Controls.Add(Me.txtPreferitiPosizione)
        Me.gbAltriDati.Controls.Add(Me.lblControllaPrezzo)
        Me.gbAltriDati.Controls.Add(Me.cmbControllaPrezzo)
        Me.gbAltriDati.Location = New System.Drawing.Point(768, 390)
        Me.gbAltriDati.Size = New System.Drawing.Size(266, 172)
        Me.gbAltriDati.Text = "Altri Dati"
        Me.gbAltriDati.Name = "gbAltriDati"
        Me.gbAltriDati.TabIndex = 9
        '
        'tabAnagrafica
        '
        Me.tabAnagrafica.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.tabAnagrafica.Controls.Add(Me.gbDatiArticolo)
        Me.tabAnagrafica.Controls.Add(Me.gbDescDettagliata)
        Me.tabAnagrafica.Controls.Add(Me.gbNote)
        Me.tabAnagrafica.Controls.Add(Me.gbVini)
        Me.tabAnagrafica.Controls.Add(Me.gbListini)
        Me.tabAnagrafica.Controls.Add(Me.gbCategorie)
        Me.tabAnagrafica.Controls.Add(Me.GroupBox2)
        Me.tabAnagrafica.Controls.Add(Me.gbFotoArticolo)
        Me.tabAnagrafica.Controls.Add(Me.gbQuantita)
        Me.tabAnagrafica.Controls.Add(Me.gbAltriDati)
        Me.tabAnagrafica.Location = New System.Drawing.Point(4, 25)
        Me.tabAnagrafica.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAnagrafica.Size = New System.Drawing.Size(1040, 641)
        Me.tabAnagrafica.Text = "Anagrafica"
        Me.tabAnagrafica.Name = "tabAnagrafica"
        '
        'lblMenuDelGiorno
        '
        Me.lblMenuDelGiorno.AutoSize = True
        Me.lblMenuDelGiorno.BackColor = System.Drawing.Color.Transparent
        Me.lblMenuDelGiorno.Location = New System.Drawing.Point(6, 8)
        Me.lblMenuDelGiorno.Text = "Articoli del menu: prima colonna per scegliere, seconda per modificare"
        Me.lblMenuDelGiorno.Name = "lblMenuDelGiorno"
        Me.lblMenuDelGiorno.TabIndex = 0
        '
        'MenuImgScelta
        '
        Me.MenuImgScelta.HeaderText = "Scegli"
        Me.MenuImgScelta.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.MenuImgScelta.Name = "MenuImgScelta"
        Me.MenuImgScelta.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MenuImgScelta.Width = 60
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(246, Byte), Integer))
        DataGridViewCellStyle1.NullValue = Nothing
        Me.MenuImgScelta.DefaultCellStyle = DataGridViewCellStyle1
        '
        'MenuImgEdit
        '
        Me.MenuImgEdit.HeaderText = "Modifica"
        Me.MenuImgEdit.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.MenuImgEdit.Name = "MenuImgEdit"
        Me.MenuImgEdit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MenuImgEdit.Width = 70
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(246, Byte), Integer))
        DataGridViewCellStyle2.NullValue = Nothing
        Me.MenuImgEdit.DefaultCellStyle = DataGridViewCellStyle2
        '
        'MenuId_sys
        '
        Me.MenuId_sys.HeaderText = "ID"
        Me.MenuId_sys.Name = "MenuId_sys"
        Me.MenuId_sys.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MenuId_sys.Visible = False
        Me.MenuId_sys.Width = 60
        '
        'MenuId_art
        '
        Me.MenuId_art.HeaderText = "ID Articolo"
        Me.MenuId_art.Name = "MenuId_art"
        Me.MenuId_art.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MenuId_art.Visible = False
        Me.MenuId_art.Width = 60
        '
        'MenuGruppo
        '
        Me.MenuGruppo.HeaderText = "Gruppo"
        Me.MenuGruppo.Name = "MenuGruppo"
        Me.MenuGruppo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MenuGruppo.Width = 130
        '
        'MenuCategoria
        '
        Me.MenuCategoria.HeaderText = "Categoria"
        Me.MenuCategoria.Name = "MenuCategoria"
        Me.MenuCategoria.ReadOnly = True
        Me.MenuCategoria.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MenuCategoria.Width = 130
        '
        'MenuArticolo
        '
        Me.MenuArticolo.HeaderText = "Articolo"
        Me.MenuArticolo.Name = "MenuArticolo"
        Me.MenuArticolo.ReadOnly = True
        Me.MenuArticolo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MenuArticolo.Width = 200
        '
        'MenuDescrizione
        '
        Me.MenuDescrizione.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.MenuDescrizione.HeaderText = "Descrizione"
        Me.MenuDescrizione.Name = "MenuDescrizione"
        Me.MenuDescrizione.ReadOnly = True
        Me.MenuDescrizione.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MenuPrezzoArticolo
        '
        Me.MenuPrezzoArticolo.HeaderText = "Prezzo Art."
        Me.MenuPrezzoArticolo.Name = "MenuPrezzoArticolo"
        Me.MenuPrezzoArticolo.ReadOnly = True
        Me.MenuPrezzoArticolo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MenuPrezzoArticolo.Width = 90
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.MenuPrezzoArticolo.DefaultCellStyle = DataGridViewCellStyle3
        '
        'MenuPrezzo
        '
        Me.MenuPrezzo.HeaderText = "Prezzo Menu"
        Me.MenuPrezzo.Name = "MenuPrezzo"
        Me.MenuPrezzo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MenuPrezzo.Width = 90
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.MenuPrezzo.DefaultCellStyle = DataGridViewCellStyle4
        '
        'MenuTurno
        '
        Me.MenuTurno.HeaderText = "Turno"
        Me.MenuTurno.Name = "MenuTurno"
        Me.MenuTurno.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MenuTurno.Width = 55
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.MenuTurno.DefaultCellStyle = DataGridViewCellStyle5
        '
        'MenuTurnoStampa
        '
        Me.MenuTurnoStampa.HeaderText = "Turno St."
        Me.MenuTurnoStampa.Name = "MenuTurnoStampa"
        Me.MenuTurnoStampa.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MenuTurnoStampa.Width = 70
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.MenuTurnoStampa.DefaultCellStyle = DataGridViewCellStyle6
        '
        'MenuFacoltativo
        '
        Me.MenuFacoltativo.HeaderText = "Facolt."
        Me.MenuFacoltativo.Name = "MenuFacoltativo"
        Me.MenuFacoltativo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MenuFacoltativo.Width = 60
        '
        'MenuNota
        '
        Me.MenuNota.HeaderText = "Nota"
        Me.MenuNota.Name = "MenuNota"
        Me.MenuNota.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MenuNota.Width = 50
        '
        'dgMenuGiorno
        '
        Me.dgMenuGiorno.AllowUserToAddRows = False
        Me.dgMenuGiorno.AllowUserToDeleteRows = True
        Me.dgMenuGiorno.AllowUserToResizeRows = False
        Me.dgMenuGiorno.BackgroundColor = System.Drawing.Color.White
        Me.dgMenuGiorno.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMenuGiorno.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.MenuImgScelta, Me.MenuImgEdit, Me.MenuId_sys, Me.MenuId_art, Me.MenuGruppo, Me.MenuCategoria, Me.MenuArticolo, Me.MenuDescrizione, Me.MenuPrezzoArticolo, Me.MenuPrezzo, Me.MenuTurno, Me.MenuTurnoStampa, Me.MenuFacoltativo, Me.MenuNota})
        Me.dgMenuGiorno.Location = New System.Drawing.Point(6, 30)
        Me.dgMenuGiorno.MultiSelect = False
        Me.dgMenuGiorno.RowHeadersWidth = 30
        Me.dgMenuGiorno.Size = New System.Drawing.Size(970, 570)
        Me.dgMenuGiorno.Name = "dgMenuGiorno"
        Me.dgMenuGiorno.TabIndex = 1
        ' The entry row is switched on only now that every column exists, because the RowsAdded
        ' handler writes the first columns of the row being added.
        Me.dgMenuGiorno.AllowUserToAddRows = True
        '
        'btnMenuRowUp
        '
        Me.btnMenuRowUp.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnMenuRowUp.FlatAppearance.BorderSize = 0
        Me.btnMenuRowUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuRowUp.ForeColor = System.Drawing.Color.White
        Me.btnMenuRowUp.Location = New System.Drawing.Point(982, 30)
        Me.btnMenuRowUp.Size = New System.Drawing.Size(50, 50)
        Me.btnMenuRowUp.Text = "SU"
        Me.btnMenuRowUp.UseVisualStyleBackColor = False
        Me.btnMenuRowUp.Name = "btnMenuRowUp"
        Me.btnMenuRowUp.TabIndex = 2
        '
        'btnMenuRowDown
        '
        Me.btnMenuRowDown.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnMenuRowDown.FlatAppearance.BorderSize = 0
        Me.btnMenuRowDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuRowDown.ForeColor = System.Drawing.Color.White
        Me.btnMenuRowDown.Location = New System.Drawing.Point(982, 86)
        Me.btnMenuRowDown.Size = New System.Drawing.Size(50, 50)
        Me.btnMenuRowDown.Text = "GIÙ"
        Me.btnMenuRowDown.UseVisualStyleBackColor = False
        Me.btnMenuRowDown.Name = "btnMenuRowDown"
        Me.btnMenuRowDown.TabIndex = 3
        '
        'lblLogNewsletter
        '
        Me.lblLogNewsletter.AutoSize = True
        Me.lblLogNewsletter.BackColor = System.Drawing.Color.Transparent
        Me.lblLogNewsletter.Location = New System.Drawing.Point(6, 608)
        Me.lblLogNewsletter.Text = ""
        Me.lblLogNewsletter.Name = "lblLogNewsletter"
        Me.lblLogNewsletter.TabIndex = 4
        '
        'pBar
        '
        Me.pBar.Location = New System.Drawing.Point(476, 606)
        Me.pBar.Size = New System.Drawing.Size(500, 22)
        Me.pBar.Name = "pBar"
        Me.pBar.TabIndex = 5
        '
        'tabMenuDelGiorno
        '
        Me.tabMenuDelGiorno.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.tabMenuDelGiorno.Controls.Add(Me.lblMenuDelGiorno)
        Me.tabMenuDelGiorno.Controls.Add(Me.dgMenuGiorno)
        Me.tabMenuDelGiorno.Controls.Add(Me.btnMenuRowUp)
        Me.tabMenuDelGiorno.Controls.Add(Me.btnMenuRowDown)
        Me.tabMenuDelGiorno.Controls.Add(Me.lblLogNewsletter)
        Me.tabMenuDelGiorno.Controls.Add(Me.pBar)
        Me.tabMenuDelGiorno.Location = New System.Drawing.Point(4, 25)
        Me.tabMenuDelGiorno.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMenuDelGiorno.Size = New System.Drawing.Size(1040, 641)
        Me.tabMenuDelGiorno.Text = "Menu del Giorno"
        Me.tabMenuDelGiorno.Name = "tabMenuDelGiorno"
        '
        'lblDistintaBase
        '
        Me.lblDistintaBase.AutoSize = True
        Me.lblDistintaBase.BackColor = System.Drawing.Color.Transparent
        Me.lblDistintaBase.Location = New System.Drawing.Point(6, 8)
        Me.lblDistintaBase.Text = "Distinta base: articoli scaricati dal magazzino con questo articolo"
        Me.lblDistintaBase.Name = "lblDistintaBase"
        Me.lblDistintaBase.TabIndex = 0
        '
        'imgScelta
        '
        Me.imgScelta.HeaderText = "Scegli"
        Me.imgScelta.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.imgScelta.Name = "imgScelta"
        Me.imgScelta.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.imgScelta.Width = 60
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(246, Byte), Integer))
        DataGridViewCellStyle7.NullValue = Nothing
        Me.imgScelta.DefaultCellStyle = DataGridViewCellStyle7
        '
        'id_sys
        '
        Me.id_sys.HeaderText = "ID"
        Me.id_sys.Name = "id_sys"
        Me.id_sys.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.id_sys.Visible = False
        Me.id_sys.Width = 60
        '
        'id_art
        '
        Me.id_art.HeaderText = "ID Articolo"
        Me.id_art.Name = "id_art"
        Me.id_art.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.id_art.Visible = False
        Me.id_art.Width = 60
        '
        'Descrizione
        '
        Me.Descrizione.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Descrizione.HeaderText = "Articolo"
        Me.Descrizione.Name = "Descrizione"
        Me.Descrizione.ReadOnly = True
        Me.Descrizione.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Um
        '
        Me.Um.HeaderText = "U.M."
        Me.Um.Name = "Um"
        Me.Um.ReadOnly = True
        Me.Um.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Um.Width = 60
        '
        'PrezzoMeno
        '
        Me.PrezzoMeno.HeaderText = "Prezzo Meno"
        Me.PrezzoMeno.Name = "PrezzoMeno"
        Me.PrezzoMeno.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.PrezzoMeno.Width = 110
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PrezzoMeno.DefaultCellStyle = DataGridViewCellStyle8
        '
        'Prezzo
        '
        Me.Prezzo.HeaderText = "Prezzo"
        Me.Prezzo.Name = "Prezzo"
        Me.Prezzo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Prezzo.Width = 110
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Prezzo.DefaultCellStyle = DataGridViewCellStyle9
        '
        'Cassa
        '
        Me.Cassa.HeaderText = "Cassa"
        Me.Cassa.Name = "Cassa"
        Me.Cassa.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Cassa.Width = 60
        '
        'Quantita
        '
        Me.Quantita.HeaderText = "Quantità"
        Me.Quantita.Name = "Quantita"
        Me.Quantita.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Quantita.Width = 90
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Quantita.DefaultCellStyle = DataGridViewCellStyle10
        '
        'dgDistintaBase
        '
        Me.dgDistintaBase.AllowUserToAddRows = False
        Me.dgDistintaBase.AllowUserToDeleteRows = True
        Me.dgDistintaBase.AllowUserToResizeRows = False
        Me.dgDistintaBase.BackgroundColor = System.Drawing.Color.White
        Me.dgDistintaBase.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgDistintaBase.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.imgScelta, Me.id_sys, Me.id_art, Me.Descrizione, Me.Um, Me.PrezzoMeno, Me.Prezzo, Me.Cassa, Me.Quantita})
        Me.dgDistintaBase.Location = New System.Drawing.Point(6, 30)
        Me.dgDistintaBase.MultiSelect = False
        Me.dgDistintaBase.RowHeadersWidth = 30
        Me.dgDistintaBase.Size = New System.Drawing.Size(1026, 290)
        Me.dgDistintaBase.Name = "dgDistintaBase"
        Me.dgDistintaBase.TabIndex = 1
        ' The entry row is switched on only now that every column exists, because the RowsAdded
        ' handler writes the first columns of the row being added.
        Me.dgDistintaBase.AllowUserToAddRows = True
        '
        'btnNuovoProdotto
        '
        Me.btnNuovoProdotto.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnNuovoProdotto.FlatAppearance.BorderSize = 0
        Me.btnNuovoProdotto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNuovoProdotto.ForeColor = System.Drawing.Color.White
        Me.btnNuovoProdotto.Location = New System.Drawing.Point(6, 326)
        Me.btnNuovoProdotto.Size = New System.Drawing.Size(180, 34)
        Me.btnNuovoProdotto.Text = "NUOVO INGREDIENTE"
        Me.btnNuovoProdotto.UseVisualStyleBackColor = False
        Me.btnNuovoProdotto.Name = "btnNuovoProdotto"
        Me.btnNuovoProdotto.TabIndex = 2
        '
        'btnRicalcolaPrezzi
        '
        Me.btnRicalcolaPrezzi.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnRicalcolaPrezzi.FlatAppearance.BorderSize = 0
        Me.btnRicalcolaPrezzi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRicalcolaPrezzi.ForeColor = System.Drawing.Color.White
        Me.btnRicalcolaPrezzi.Location = New System.Drawing.Point(192, 326)
        Me.btnRicalcolaPrezzi.Size = New System.Drawing.Size(180, 34)
        Me.btnRicalcolaPrezzi.Text = "AGGIORNA PREZZI"
        Me.btnRicalcolaPrezzi.UseVisualStyleBackColor = False
        Me.btnRicalcolaPrezzi.Name = "btnRicalcolaPrezzi"
        Me.btnRicalcolaPrezzi.TabIndex = 3
        '
        'btnStampaDistintaBase
        '
        Me.btnStampaDistintaBase.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnStampaDistintaBase.FlatAppearance.BorderSize = 0
        Me.btnStampaDistintaBase.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStampaDistintaBase.ForeColor = System.Drawing.Color.White
        Me.btnStampaDistintaBase.Location = New System.Drawing.Point(378, 326)
        Me.btnStampaDistintaBase.Size = New System.Drawing.Size(180, 34)
        Me.btnStampaDistintaBase.Text = "STAMPA"
        Me.btnStampaDistintaBase.UseVisualStyleBackColor = False
        Me.btnStampaDistintaBase.Name = "btnStampaDistintaBase"
        Me.btnStampaDistintaBase.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(6, 370)
        Me.Label3.Text = "Varianti dell'articolo"
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 5
        '
        'id_var
        '
        Me.id_var.HeaderText = "ID"
        Me.id_var.Name = "id_var"
        Me.id_var.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.id_var.Visible = False
        Me.id_var.Width = 60
        '
        'Codice
        '
        Me.Codice.HeaderText = "Codice"
        Me.Codice.Name = "Codice"
        Me.Codice.ReadOnly = True
        Me.Codice.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Codice.Width = 100
        '
        'TipoVariante
        '
        Me.TipoVariante.Items.AddRange(New Object() {"Gestione", "+/-", "+", "-", "Nota"})
        Me.TipoVariante.HeaderText = "Tipo"
        Me.TipoVariante.Name = "TipoVariante"
        Me.TipoVariante.Width = 110
        '
        'Variante
        '
        Me.Variante.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Variante.HeaderText = "Variante"
        Me.Variante.Name = "Variante"
        Me.Variante.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'PrezzoVariante
        '
        Me.PrezzoVariante.HeaderText = "Prezzo +"
        Me.PrezzoVariante.Name = "PrezzoVariante"
        Me.PrezzoVariante.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.PrezzoVariante.Width = 110
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PrezzoVariante.DefaultCellStyle = DataGridViewCellStyle11
        '
        'Prezzo_meno
        '
        Me.Prezzo_meno.HeaderText = "Prezzo -"
        Me.Prezzo_meno.Name = "Prezzo_Meno"
        Me.Prezzo_meno.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Prezzo_meno.Width = 110
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Prezzo_meno.DefaultCellStyle = DataGridViewCellStyle12
        '
        'dgVarianti
        '
        Me.dgVarianti.AllowUserToAddRows = False
        Me.dgVarianti.AllowUserToDeleteRows = True
        Me.dgVarianti.AllowUserToResizeRows = False
        Me.dgVarianti.BackgroundColor = System.Drawing.Color.White
        Me.dgVarianti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgVarianti.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.id_var, Me.Codice, Me.TipoVariante, Me.Variante, Me.PrezzoVariante, Me.Prezzo_meno})
        Me.dgVarianti.Location = New System.Drawing.Point(6, 392)
        Me.dgVarianti.MultiSelect = False
        Me.dgVarianti.RowHeadersWidth = 30
        Me.dgVarianti.Size = New System.Drawing.Size(1026, 200)
        Me.dgVarianti.Name = "dgVarianti"
        Me.dgVarianti.TabIndex = 6
        ' The entry row is switched on only now that every column exists, because the RowsAdded
        ' handler writes the first columns of the row being added.
        Me.dgVarianti.AllowUserToAddRows = True
        '
        'btnAddVariante
        '
        Me.btnAddVariante.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnAddVariante.FlatAppearance.BorderSize = 0
        Me.btnAddVariante.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddVariante.ForeColor = System.Drawing.Color.White
        Me.btnAddVariante.Location = New System.Drawing.Point(6, 598)
        Me.btnAddVariante.Size = New System.Drawing.Size(180, 34)
        Me.btnAddVariante.Text = "NUOVA VARIANTE"
        Me.btnAddVariante.UseVisualStyleBackColor = False
        Me.btnAddVariante.Name = "btnAddVariante"
        Me.btnAddVariante.TabIndex = 7
        '
        'tabDistintaBase
        '
        Me.tabDistintaBase.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.tabDistintaBase.Controls.Add(Me.lblDistintaBase)
        Me.tabDistintaBase.Controls.Add(Me.dgDistintaBase)
        Me.tabDistintaBase.Controls.Add(Me.btnNuovoProdotto)
        Me.tabDistintaBase.Controls.Add(Me.btnRicalcolaPrezzi)
        Me.tabDistintaBase.Controls.Add(Me.btnStampaDistintaBase)
        Me.tabDistintaBase.Controls.Add(Me.Label3)
        Me.tabDistintaBase.Controls.Add(Me.dgVarianti)
        Me.tabDistintaBase.Controls.Add(Me.btnAddVariante)
        Me.tabDistintaBase.Location = New System.Drawing.Point(4, 25)
        Me.tabDistintaBase.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDistintaBase.Size = New System.Drawing.Size(1040, 641)
        Me.tabDistintaBase.Text = "Distinta Base / Varianti"
        Me.tabDistintaBase.Name = "tabDistintaBase"
        '
        'lblMovimentiArticolo
        '
        Me.lblMovimentiArticolo.AutoSize = True
        Me.lblMovimentiArticolo.BackColor = System.Drawing.Color.Transparent
        Me.lblMovimentiArticolo.Location = New System.Drawing.Point(6, 8)
        Me.lblMovimentiArticolo.Text = "Movimenti di magazzino"
        Me.lblMovimentiArticolo.Name = "lblMovimentiArticolo"
        Me.lblMovimentiArticolo.TabIndex = 0
        '
        'id_mov
        '
        Me.id_mov.HeaderText = "ID"
        Me.id_mov.Name = "id_mov"
        Me.id_mov.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.id_mov.Visible = False
        Me.id_mov.Width = 60
        '
        'Tipo
        '
        Me.Tipo.HeaderText = "Tipo"
        Me.Tipo.Name = "Tipo"
        Me.Tipo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Tipo.Width = 50
        '
        'Movimento
        '
        Me.Movimento.HeaderText = "Movimento"
        Me.Movimento.Name = "Movimento"
        Me.Movimento.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Movimento.Width = 130
        '
        'Note
        '
        Me.Note.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Note.HeaderText = "Note"
        Me.Note.Name = "Note"
        Me.Note.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Data
        '
        Me.Data.HeaderText = "Data"
        Me.Data.Name = "Data"
        Me.Data.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Data.Width = 150
        '
        'PrezzoA
        '
        Me.PrezzoA.HeaderText = "Prezzo Acq."
        Me.PrezzoA.Name = "PrezzoA"
        Me.PrezzoA.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.PrezzoA.Width = 110
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PrezzoA.DefaultCellStyle = DataGridViewCellStyle13
        '
        'PrezzoV
        '
        Me.PrezzoV.HeaderText = "Prezzo Vend."
        Me.PrezzoV.Name = "PrezzoV"
        Me.PrezzoV.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.PrezzoV.Width = 110
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PrezzoV.DefaultCellStyle = DataGridViewCellStyle14
        '
        'ImportoV
        '
        Me.ImportoV.HeaderText = "Importo"
        Me.ImportoV.Name = "ImportoV"
        Me.ImportoV.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ImportoV.Width = 100
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ImportoV.DefaultCellStyle = DataGridViewCellStyle15
        '
        'mov_um
        '
        Me.mov_um.HeaderText = "U.M."
        Me.mov_um.Name = "mov_um"
        Me.mov_um.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.mov_um.Width = 50
        '
        'QuantitaMagazzino
        '
        Me.QuantitaMagazzino.HeaderText = "Quantità"
        Me.QuantitaMagazzino.Name = "QuantitaMagazzino"
        Me.QuantitaMagazzino.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.QuantitaMagazzino.Width = 90
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.QuantitaMagazzino.DefaultCellStyle = DataGridViewCellStyle16
        '
        'dgMagazzino
        '
        Me.dgMagazzino.AllowUserToAddRows = False
        Me.dgMagazzino.AllowUserToDeleteRows = False
        Me.dgMagazzino.AllowUserToResizeRows = False
        Me.dgMagazzino.BackgroundColor = System.Drawing.Color.White
        Me.dgMagazzino.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMagazzino.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.id_mov, Me.Tipo, Me.Movimento, Me.Note, Me.Data, Me.PrezzoA, Me.PrezzoV, Me.ImportoV, Me.mov_um, Me.QuantitaMagazzino})
        Me.dgMagazzino.Location = New System.Drawing.Point(6, 30)
        Me.dgMagazzino.MultiSelect = False
        Me.dgMagazzino.ReadOnly = True
        Me.dgMagazzino.RowHeadersWidth = 30
        Me.dgMagazzino.Size = New System.Drawing.Size(1026, 450)
        Me.dgMagazzino.Name = "dgMagazzino"
        Me.dgMagazzino.TabIndex = 1
        '
        'lblUltimoPrezzoAcquisto
        '
        Me.lblUltimoPrezzoAcquisto.AutoSize = True
        Me.lblUltimoPrezzoAcquisto.BackColor = System.Drawing.Color.Transparent
        Me.lblUltimoPrezzoAcquisto.Location = New System.Drawing.Point(10, 14)
        Me.lblUltimoPrezzoAcquisto.Text = "Ultimo Prezzo Acquisto"
        Me.lblUltimoPrezzoAcquisto.Name = "lblUltimoPrezzoAcquisto"
        Me.lblUltimoPrezzoAcquisto.TabIndex = 0
        '
        'txtUltimoPrezzoAcquisto
        '
        Me.txtUltimoPrezzoAcquisto.BackColor = System.Drawing.Color.White
        Me.txtUltimoPrezzoAcquisto.Location = New System.Drawing.Point(10, 34)
        Me.txtUltimoPrezzoAcquisto.Size = New System.Drawing.Size(250, 27)
        Me.txtUltimoPrezzoAcquisto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtUltimoPrezzoAcquisto.ReadOnly = True
        Me.txtUltimoPrezzoAcquisto.TabStop = False
        Me.txtUltimoPrezzoAcquisto.Name = "txtUltimoPrezzoAcquisto"
        Me.txtUltimoPrezzoAcquisto.TabIndex = 1
        '
        'lblPrezzoMedioAcquisto
        '
        Me.lblPrezzoMedioAcquisto.AutoSize = True
        Me.lblPrezzoMedioAcquisto.BackColor = System.Drawing.Color.Transparent
        Me.lblPrezzoMedioAcquisto.Location = New System.Drawing.Point(270, 14)
        Me.lblPrezzoMedioAcquisto.Text = "Prezzo Medio Acquisto"
        Me.lblPrezzoMedioAcquisto.Name = "lblPrezzoMedioAcquisto"
        Me.lblPrezzoMedioAcquisto.TabIndex = 2
        '
        'txtPrezzoMedioAcquisto
        '
        Me.txtPrezzoMedioAcquisto.BackColor = System.Drawing.Color.White
        Me.txtPrezzoMedioAcquisto.Location = New System.Drawing.Point(270, 34)
        Me.txtPrezzoMedioAcquisto.Size = New System.Drawing.Size(250, 27)
        Me.txtPrezzoMedioAcquisto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPrezzoMedioAcquisto.ReadOnly = True
        Me.txtPrezzoMedioAcquisto.TabStop = False
        Me.txtPrezzoMedioAcquisto.Name = "txtPrezzoMedioAcquisto"
        Me.txtPrezzoMedioAcquisto.TabIndex = 3
        '
        'lblQuantitaEntrate
        '
        Me.lblQuantitaEntrate.AutoSize = True
        Me.lblQuantitaEntrate.BackColor = System.Drawing.Color.Transparent
        Me.lblQuantitaEntrate.Location = New System.Drawing.Point(530, 14)
        Me.lblQuantitaEntrate.Text = "Quantità Entrate"
        Me.lblQuantitaEntrate.Name = "lblQuantitaEntrate"
        Me.lblQuantitaEntrate.TabIndex = 4
        '
        'txtQuantitaEntrate
        '
        Me.txtQuantitaEntrate.BackColor = System.Drawing.Color.White
        Me.txtQuantitaEntrate.Location = New System.Drawing.Point(530, 34)
        Me.txtQuantitaEntrate.Size = New System.Drawing.Size(250, 27)
        Me.txtQuantitaEntrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtQuantitaEntrate.ReadOnly = True
        Me.txtQuantitaEntrate.TabStop = False
        Me.txtQuantitaEntrate.Name = "txtQuantitaEntrate"
        Me.txtQuantitaEntrate.TabIndex = 5
        '
        'lblUltimoPrezzoVendita
        '
        Me.lblUltimoPrezzoVendita.AutoSize = True
        Me.lblUltimoPrezzoVendita.BackColor = System.Drawing.Color.Transparent
        Me.lblUltimoPrezzoVendita.Location = New System.Drawing.Point(10, 64)
        Me.lblUltimoPrezzoVendita.Text = "Ultimo Prezzo Vendita"
        Me.lblUltimoPrezzoVendita.Name = "lblUltimoPrezzoVendita"
        Me.lblUltimoPrezzoVendita.TabIndex = 6
        '
        'txtUltimoPrezzoVendita
        '
        Me.txtUltimoPrezzoVendita.BackColor = System.Drawing.Color.White
        Me.txtUltimoPrezzoVendita.Location = New System.Drawing.Point(10, 84)
        Me.txtUltimoPrezzoVendita.Size = New System.Drawing.Size(250, 27)
        Me.txtUltimoPrezzoVendita.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtUltimoPrezzoVendita.ReadOnly = True
        Me.txtUltimoPrezzoVendita.TabStop = False
        Me.txtUltimoPrezzoVendita.Name = "txtUltimoPrezzoVendita"
        Me.txtUltimoPrezzoVendita.TabIndex = 7
        '
        'lblPrezzoMedioVendita
        '
        Me.lblPrezzoMedioVendita.AutoSize = True
        Me.lblPrezzoMedioVendita.BackColor = System.Drawing.Color.Transparent
        Me.lblPrezzoMedioVendita.Location = New System.Drawing.Point(270, 64)
        Me.lblPrezzoMedioVendita.Text = "Prezzo Medio Vendita"
        Me.lblPrezzoMedioVendita.Name = "lblPrezzoMedioVendita"
        Me.lblPrezzoMedioVendita.TabIndex = 8
        '
        'txtPrezzoMediaVendita
        '
        Me.txtPrezzoMediaVendita.BackColor = System.Drawing.Color.White
        Me.txtPrezzoMediaVendita.Location = New System.Drawing.Point(270, 84)
        Me.txtPrezzoMediaVendita.Size = New System.Drawing.Size(250, 27)
        Me.txtPrezzoMediaVendita.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPrezzoMediaVendita.ReadOnly = True
        Me.txtPrezzoMediaVendita.TabStop = False
        Me.txtPrezzoMediaVendita.Name = "txtPrezzoMediaVendita"
        Me.txtPrezzoMediaVendita.TabIndex = 9
        '
        'lblQuantitaUscite
        '
        Me.lblQuantitaUscite.AutoSize = True
        Me.lblQuantitaUscite.BackColor = System.Drawing.Color.Transparent
        Me.lblQuantitaUscite.Location = New System.Drawing.Point(530, 64)
        Me.lblQuantitaUscite.Text = "Quantità Uscite"
        Me.lblQuantitaUscite.Name = "lblQuantitaUscite"
        Me.lblQuantitaUscite.TabIndex = 10
        '
        'txtQuantitaUscite
        '
        Me.txtQuantitaUscite.BackColor = System.Drawing.Color.White
        Me.txtQuantitaUscite.Location = New System.Drawing.Point(530, 84)
        Me.txtQuantitaUscite.Size = New System.Drawing.Size(250, 27)
        Me.txtQuantitaUscite.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtQuantitaUscite.ReadOnly = True
        Me.txtQuantitaUscite.TabStop = False
        Me.txtQuantitaUscite.Name = "txtQuantitaUscite"
        Me.txtQuantitaUscite.TabIndex = 11
        '
        'gbStatistiche
        '
        Me.gbStatistiche.Controls.Add(Me.lblUltimoPrezzoAcquisto)
        Me.gbStatistiche.Controls.Add(Me.txtUltimoPrezzoAcquisto)
        Me.gbStatistiche.Controls.Add(Me.lblPrezzoMedioAcquisto)
        Me.gbStatistiche.Controls.Add(Me.txtPrezzoMedioAcquisto)
        Me.gbStatistiche.Controls.Add(Me.lblQuantitaEntrate)
        Me.gbStatistiche.Controls.Add(Me.txtQuantitaEntrate)
        Me.gbStatistiche.Controls.Add(Me.lblUltimoPrezzoVendita)
        Me.gbStatistiche.Controls.Add(Me.txtUltimoPrezzoVendita)
        Me.gbStatistiche.Controls.Add(Me.lblPrezzoMedioVendita)
        Me.gbStatistiche.Controls.Add(Me.txtPrezzoMediaVendita)
        Me.gbStatistiche.Controls.Add(Me.lblQuantitaUscite)
        Me.gbStatistiche.Controls.Add(Me.txtQuantitaUscite)
        Me.gbStatistiche.Location = New System.Drawing.Point(6, 486)
        Me.gbStatistiche.Size = New System.Drawing.Size(800, 122)
        Me.gbStatistiche.Text = "Statistiche"
        Me.gbStatistiche.Name = "gbStatistiche"
        Me.gbStatistiche.TabIndex = 2
        '
        'btnStampaMovimentiArticoli
        '
        Me.btnStampaMovimentiArticoli.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnStampaMovimentiArticoli.FlatAppearance.BorderSize = 0
        Me.btnStampaMovimentiArticoli.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStampaMovimentiArticoli.ForeColor = System.Drawing.Color.White
        Me.btnStampaMovimentiArticoli.Location = New System.Drawing.Point(812, 568)
        Me.btnStampaMovimentiArticoli.Size = New System.Drawing.Size(220, 40)
        Me.btnStampaMovimentiArticoli.Text = "STAMPA MOVIMENTI"
        Me.btnStampaMovimentiArticoli.UseVisualStyleBackColor = False
        Me.btnStampaMovimentiArticoli.Name = "btnStampaMovimentiArticoli"
        Me.btnStampaMovimentiArticoli.TabIndex = 3
        '
        'tabMovimentiArticolo
        '
        Me.tabMovimentiArticolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.tabMovimentiArticolo.Controls.Add(Me.lblMovimentiArticolo)
        Me.tabMovimentiArticolo.Controls.Add(Me.dgMagazzino)
        Me.tabMovimentiArticolo.Controls.Add(Me.gbStatistiche)
        Me.tabMovimentiArticolo.Controls.Add(Me.btnStampaMovimentiArticoli)
        Me.tabMovimentiArticolo.Location = New System.Drawing.Point(4, 25)
        Me.tabMovimentiArticolo.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMovimentiArticolo.Size = New System.Drawing.Size(1040, 641)
        Me.tabMovimentiArticolo.Text = "Movimenti"
        Me.tabMovimentiArticolo.Name = "tabMovimentiArticolo"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(10, 14)
        Me.Label7.Text = "Codice Fornitore"
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 0
        '
        'txtCodiceFornitore
        '
        Me.txtCodiceFornitore.BackColor = System.Drawing.Color.White
        Me.txtCodiceFornitore.Location = New System.Drawing.Point(10, 34)
        Me.txtCodiceFornitore.Size = New System.Drawing.Size(260, 27)
        Me.txtCodiceFornitore.Name = "txtCodiceFornitore"
        Me.txtCodiceFornitore.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(280, 14)
        Me.Label8.Text = "Fornitore"
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 2
        '
        'txtFornitore
        '
        Me.txtFornitore.BackColor = System.Drawing.Color.White
        Me.txtFornitore.Location = New System.Drawing.Point(280, 34)
        Me.txtFornitore.Size = New System.Drawing.Size(300, 27)
        Me.txtFornitore.Name = "txtFornitore"
        Me.txtFornitore.TabIndex = 3
        '
        'btnCercafornitore
        '
        Me.btnCercafornitore.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnCercafornitore.FlatAppearance.BorderSize = 0
        Me.btnCercafornitore.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCercafornitore.ForeColor = System.Drawing.Color.White
        Me.btnCercafornitore.Location = New System.Drawing.Point(584, 33)
        Me.btnCercafornitore.Size = New System.Drawing.Size(40, 29)
        Me.btnCercafornitore.Text = "..."
        Me.btnCercafornitore.UseVisualStyleBackColor = False
        Me.btnCercafornitore.Name = "btnCercafornitore"
        Me.btnCercafornitore.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(634, 14)
        Me.Label11.Text = "Quantità"
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 5
        '
        'txtQuantitaF
        '
        Me.txtQuantitaF.BackColor = System.Drawing.Color.White
        Me.txtQuantitaF.Location = New System.Drawing.Point(634, 34)
        Me.txtQuantitaF.Size = New System.Drawing.Size(80, 27)
        Me.txtQuantitaF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtQuantitaF.Name = "txtQuantitaF"
        Me.txtQuantitaF.TabIndex = 6
        '
        'btnAggiungiFornitore
        '
        Me.btnAggiungiFornitore.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnAggiungiFornitore.FlatAppearance.BorderSize = 0
        Me.btnAggiungiFornitore.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAggiungiFornitore.ForeColor = System.Drawing.Color.White
        Me.btnAggiungiFornitore.Location = New System.Drawing.Point(724, 32)
        Me.btnAggiungiFornitore.Size = New System.Drawing.Size(140, 31)
        Me.btnAggiungiFornitore.Text = "AGGIUNGI"
        Me.btnAggiungiFornitore.UseVisualStyleBackColor = False
        Me.btnAggiungiFornitore.Name = "btnAggiungiFornitore"
        Me.btnAggiungiFornitore.TabIndex = 7
        '
        'btnRicercaBarcodeFornitore
        '
        Me.btnRicercaBarcodeFornitore.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnRicercaBarcodeFornitore.FlatAppearance.BorderSize = 0
        Me.btnRicercaBarcodeFornitore.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRicercaBarcodeFornitore.ForeColor = System.Drawing.Color.White
        Me.btnRicercaBarcodeFornitore.Location = New System.Drawing.Point(870, 32)
        Me.btnRicercaBarcodeFornitore.Size = New System.Drawing.Size(146, 31)
        Me.btnRicercaBarcodeFornitore.Text = "CERCA CODICE"
        Me.btnRicercaBarcodeFornitore.UseVisualStyleBackColor = False
        Me.btnRicercaBarcodeFornitore.Name = "btnRicercaBarcodeFornitore"
        Me.btnRicercaBarcodeFornitore.TabIndex = 8
        '
        'gbFornitore
        '
        Me.gbFornitore.Controls.Add(Me.Label7)
        Me.gbFornitore.Controls.Add(Me.txtCodiceFornitore)
        Me.gbFornitore.Controls.Add(Me.Label8)
        Me.gbFornitore.Controls.Add(Me.txtFornitore)
        Me.gbFornitore.Controls.Add(Me.btnCercafornitore)
        Me.gbFornitore.Controls.Add(Me.Label11)
        Me.gbFornitore.Controls.Add(Me.txtQuantitaF)
        Me.gbFornitore.Controls.Add(Me.btnAggiungiFornitore)
        Me.gbFornitore.Controls.Add(Me.btnRicercaBarcodeFornitore)
        Me.gbFornitore.Location = New System.Drawing.Point(6, 6)
        Me.gbFornitore.Size = New System.Drawing.Size(1026, 76)
        Me.gbFornitore.Text = "Codice Fornitore"
        Me.gbFornitore.Name = "gbFornitore"
        Me.gbFornitore.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(6, 90)
        Me.Label4.Text = "Codici fornitore dell'articolo"
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 1
        '
        'for_id
        '
        Me.for_id.HeaderText = "ID"
        Me.for_id.Name = "for_id"
        Me.for_id.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.for_id.Visible = False
        Me.for_id.Width = 60
        '
        'for_barcode
        '
        Me.for_barcode.HeaderText = "Codice"
        Me.for_barcode.Name = "for_barcode"
        Me.for_barcode.ReadOnly = True
        Me.for_barcode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.for_barcode.Width = 200
        '
        'QuantitaF
        '
        Me.QuantitaF.HeaderText = "Quantità"
        Me.QuantitaF.Name = "QuantitaF"
        Me.QuantitaF.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.QuantitaF.Width = 90
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.QuantitaF.DefaultCellStyle = DataGridViewCellStyle17
        '
        'for_anagrafica
        '
        Me.for_anagrafica.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.for_anagrafica.HeaderText = "Fornitore"
        Me.for_anagrafica.Name = "for_anagrafica"
        Me.for_anagrafica.ReadOnly = True
        Me.for_anagrafica.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'for_data
        '
        Me.for_data.HeaderText = "Data"
        Me.for_data.Name = "for_data"
        Me.for_data.ReadOnly = True
        Me.for_data.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.for_data.Width = 120
        '
        'for_prezzo
        '
        Me.for_prezzo.HeaderText = "Prezzo"
        Me.for_prezzo.Name = "for_prezzo"
        Me.for_prezzo.ReadOnly = True
        Me.for_prezzo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.for_prezzo.Width = 100
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.for_prezzo.DefaultCellStyle = DataGridViewCellStyle18
        '
        'dgFornitori
        '
        Me.dgFornitori.AllowUserToAddRows = False
        Me.dgFornitori.AllowUserToDeleteRows = True
        Me.dgFornitori.AllowUserToResizeRows = False
        Me.dgFornitori.BackgroundColor = System.Drawing.Color.White
        Me.dgFornitori.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFornitori.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.for_id, Me.for_barcode, Me.QuantitaF, Me.for_anagrafica, Me.for_data, Me.for_prezzo})
        Me.dgFornitori.Location = New System.Drawing.Point(6, 110)
        Me.dgFornitori.MultiSelect = False
        Me.dgFornitori.RowHeadersWidth = 30
        Me.dgFornitori.Size = New System.Drawing.Size(1026, 240)
        Me.dgFornitori.Name = "dgFornitori"
        Me.dgFornitori.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(6, 358)
        Me.Label10.Text = "Barcode aggiuntivi"
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 3
        '
        'bar_id
        '
        Me.bar_id.HeaderText = "ID"
        Me.bar_id.Name = "bar_id"
        Me.bar_id.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.bar_id.Visible = False
        Me.bar_id.Width = 60
        '
        'bar_barcode
        '
        Me.bar_barcode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.bar_barcode.HeaderText = "Barcode"
        Me.bar_barcode.Name = "bar_barcode"
        Me.bar_barcode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'bar_quantita
        '
        Me.bar_quantita.HeaderText = "Quantità"
        Me.bar_quantita.Name = "bar_quantita"
        Me.bar_quantita.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.bar_quantita.Width = 100
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.bar_quantita.DefaultCellStyle = DataGridViewCellStyle19
        '
        'bar_data
        '
        Me.bar_data.HeaderText = "Data"
        Me.bar_data.Name = "bar_data"
        Me.bar_data.ReadOnly = True
        Me.bar_data.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.bar_data.Width = 120
        '
        'dgBarcode
        '
        Me.dgBarcode.AllowUserToAddRows = False
        Me.dgBarcode.AllowUserToDeleteRows = True
        Me.dgBarcode.AllowUserToResizeRows = False
        Me.dgBarcode.BackgroundColor = System.Drawing.Color.White
        Me.dgBarcode.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgBarcode.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.bar_id, Me.bar_barcode, Me.bar_quantita, Me.bar_data})
        Me.dgBarcode.Location = New System.Drawing.Point(6, 378)
        Me.dgBarcode.MultiSelect = False
        Me.dgBarcode.RowHeadersWidth = 30
        Me.dgBarcode.Size = New System.Drawing.Size(700, 250)
        Me.dgBarcode.Name = "dgBarcode"
        Me.dgBarcode.TabIndex = 4
        '
        'btnCreaBarcode
        '
        Me.btnCreaBarcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnCreaBarcode.FlatAppearance.BorderSize = 0
        Me.btnCreaBarcode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCreaBarcode.ForeColor = System.Drawing.Color.White
        Me.btnCreaBarcode.Location = New System.Drawing.Point(712, 378)
        Me.btnCreaBarcode.Size = New System.Drawing.Size(180, 34)
        Me.btnCreaBarcode.Text = "NUOVO BARCODE"
        Me.btnCreaBarcode.UseVisualStyleBackColor = False
        Me.btnCreaBarcode.Name = "btnCreaBarcode"
        Me.btnCreaBarcode.TabIndex = 5
        '
        'btnFatture
        '
        Me.btnFatture.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnFatture.FlatAppearance.BorderSize = 0
        Me.btnFatture.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFatture.ForeColor = System.Drawing.Color.White
        Me.btnFatture.Location = New System.Drawing.Point(712, 418)
        Me.btnFatture.Size = New System.Drawing.Size(180, 34)
        Me.btnFatture.Text = "FATTURE"
        Me.btnFatture.UseVisualStyleBackColor = False
        Me.btnFatture.Name = "btnFatture"
        Me.btnFatture.TabIndex = 6
        '
        'tabFornitori
        '
        Me.tabFornitori.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.tabFornitori.Controls.Add(Me.gbFornitore)
        Me.tabFornitori.Controls.Add(Me.Label4)
        Me.tabFornitori.Controls.Add(Me.dgFornitori)
        Me.tabFornitori.Controls.Add(Me.Label10)
        Me.tabFornitori.Controls.Add(Me.dgBarcode)
        Me.tabFornitori.Controls.Add(Me.btnCreaBarcode)
        Me.tabFornitori.Controls.Add(Me.btnFatture)
        Me.tabFornitori.Location = New System.Drawing.Point(4, 25)
        Me.tabFornitori.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFornitori.Size = New System.Drawing.Size(1040, 641)
        Me.tabFornitori.Text = "Fornitori / Barcode"
        Me.tabFornitori.Name = "tabFornitori"
        '
        'tabArticolo
        '
        Me.tabArticolo.Controls.Add(Me.tabAnagrafica)
        Me.tabArticolo.Controls.Add(Me.tabMenuDelGiorno)
        Me.tabArticolo.Controls.Add(Me.tabDistintaBase)
        Me.tabArticolo.Controls.Add(Me.tabMovimentiArticolo)
        Me.tabArticolo.Controls.Add(Me.tabFornitori)
        Me.tabArticolo.Location = New System.Drawing.Point(6, 46)
        Me.tabArticolo.Size = New System.Drawing.Size(1048, 670)
        Me.tabArticolo.Name = "tabArticolo"
        Me.tabArticolo.TabIndex = 1
        '
        'btnStampaMenu
        '
        Me.btnStampaMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnStampaMenu.FlatAppearance.BorderSize = 0
        Me.btnStampaMenu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStampaMenu.ForeColor = System.Drawing.Color.White
        Me.btnStampaMenu.Location = New System.Drawing.Point(6, 722)
        Me.btnStampaMenu.Size = New System.Drawing.Size(150, 40)
        Me.btnStampaMenu.Text = "CERCA ARTICOLO"
        Me.btnStampaMenu.UseVisualStyleBackColor = False
        Me.btnStampaMenu.Name = "btnStampaMenu"
        Me.btnStampaMenu.TabIndex = 2
        '
        'btnDuplica
        '
        Me.btnDuplica.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnDuplica.FlatAppearance.BorderSize = 0
        Me.btnDuplica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDuplica.ForeColor = System.Drawing.Color.White
        Me.btnDuplica.Location = New System.Drawing.Point(162, 722)
        Me.btnDuplica.Size = New System.Drawing.Size(130, 40)
        Me.btnDuplica.Text = "DUPLICA"
        Me.btnDuplica.UseVisualStyleBackColor = False
        Me.btnDuplica.Name = "btnDuplica"
        Me.btnDuplica.TabIndex = 3
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnDelete.FlatAppearance.BorderSize = 0
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelete.ForeColor = System.Drawing.Color.White
        Me.btnDelete.Location = New System.Drawing.Point(298, 722)
        Me.btnDelete.Size = New System.Drawing.Size(130, 40)
        Me.btnDelete.Text = "ELIMINA"
        Me.btnDelete.UseVisualStyleBackColor = False
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.TabIndex = 4
        '
        'lblConnection
        '
        Me.lblConnection.AutoSize = True
        Me.lblConnection.BackColor = System.Drawing.Color.Transparent
        Me.lblConnection.Location = New System.Drawing.Point(440, 734)
        Me.lblConnection.Text = ""
        Me.lblConnection.Name = "lblConnection"
        Me.lblConnection.TabIndex = 5
        '
        'btnSalvaNuovo
        '
        Me.btnSalvaNuovo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnSalvaNuovo.FlatAppearance.BorderSize = 0
        Me.btnSalvaNuovo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvaNuovo.ForeColor = System.Drawing.Color.White
        Me.btnSalvaNuovo.Location = New System.Drawing.Point(748, 722)
        Me.btnSalvaNuovo.Size = New System.Drawing.Size(150, 40)
        Me.btnSalvaNuovo.Text = "SALVA E NUOVO"
        Me.btnSalvaNuovo.UseVisualStyleBackColor = False
        Me.btnSalvaNuovo.Name = "btnSalvaNuovo"
        Me.btnSalvaNuovo.TabIndex = 6
        '
        'btnSalvaEsci
        '
        Me.btnSalvaEsci.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnSalvaEsci.FlatAppearance.BorderSize = 0
        Me.btnSalvaEsci.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvaEsci.ForeColor = System.Drawing.Color.White
        Me.btnSalvaEsci.Location = New System.Drawing.Point(904, 722)
        Me.btnSalvaEsci.Size = New System.Drawing.Size(150, 40)
        Me.btnSalvaEsci.Text = "SALVA"
        Me.btnSalvaEsci.UseVisualStyleBackColor = False
        Me.btnSalvaEsci.Name = "btnSalvaEsci"
        Me.btnSalvaEsci.TabIndex = 7
        '
        'tTimer
        '
        Me.tTimer.Enabled = True
        Me.tTimer.Interval = 100
        '
        'cSerialPortBarcode
        '
        '
        'frmArticoli
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1060, 790)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.tabArticolo)
        Me.Controls.Add(Me.btnStampaMenu)
        Me.Controls.Add(Me.btnDuplica)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.lblConnection)
        Me.Controls.Add(Me.btnSalvaNuovo)
        Me.Controls.Add(Me.btnSalvaEsci)
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmArticoli"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Anagrafica Articoli"
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFotoArticolo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMenuGiorno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgDistintaBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgVarianti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMagazzino, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgFornitori, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgBarcode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFornitore.ResumeLayout(False)
        Me.gbFornitore.PerformLayout()
        Me.gbStatistiche.ResumeLayout(False)
        Me.gbStatistiche.PerformLayout()
        Me.gbAltriDati.ResumeLayout(False)
        Me.gbAltriDati.PerformLayout()
        Me.gbQuantita.ResumeLayout(False)
        Me.gbQuantita.PerformLayout()
        Me.gbFotoArticolo.ResumeLayout(False)
        Me.gbFotoArticolo.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.gbCategorie.ResumeLayout(False)
        Me.gbCategorie.PerformLayout()
        Me.gbListini.ResumeLayout(False)
        Me.gbListini.PerformLayout()
        Me.gbVini.ResumeLayout(False)
        Me.gbVini.PerformLayout()
        Me.gbNote.ResumeLayout(False)
        Me.gbNote.PerformLayout()
        Me.gbDescDettagliata.ResumeLayout(False)
        Me.gbDescDettagliata.PerformLayout()
        Me.gbDatiArticolo.ResumeLayout(False)
        Me.gbDatiArticolo.PerformLayout()
        Me.tabFornitori.ResumeLayout(False)
        Me.tabFornitori.PerformLayout()
        Me.tabMovimentiArticolo.ResumeLayout(False)
        Me.tabMovimentiArticolo.PerformLayout()
        Me.tabDistintaBase.ResumeLayout(False)
        Me.tabDistintaBase.PerformLayout()
        Me.tabMenuDelGiorno.ResumeLayout(False)
        Me.tabMenuDelGiorno.PerformLayout()
        Me.tabAnagrafica.ResumeLayout(False)
        Me.tabAnagrafica.PerformLayout()
        Me.tabArticolo.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnlTop As Panel
    Friend WithEvents txtID As TextBox
    Friend WithEvents tabArticolo As TabControl
    Friend WithEvents tabAnagrafica As TabPage
    Friend WithEvents gbListini As GroupBox
    Friend WithEvents txtListino3 As TextBox
    Friend WithEvents txtListino2 As TextBox
    Friend WithEvents lblListinoCena As Label
    Friend WithEvents txtListino1 As TextBox
    Friend WithEvents lblListinoPranzo As Label
    Friend WithEvents txtPrezzoA As TextBox
    Friend WithEvents lblPrezzoAcquisto As Label
    Friend WithEvents cmbSottocategoria As ComboBox
    Friend WithEvents lblSC As Label
    Friend WithEvents cmbCategoria As ComboBox
    Friend WithEvents lblCategoria As Label
    Friend WithEvents tabMenuDelGiorno As TabPage
    Friend WithEvents tabMovimentiArticolo As TabPage
    Friend WithEvents gbCategorie As GroupBox
    Friend WithEvents lblListinoAsporto As Label
    Friend WithEvents gbDatiArticolo As GroupBox
    Friend WithEvents txtDisponibilità As TextBox
    Friend WithEvents lblDisponibilita As Label
    Friend WithEvents cmbUM As ComboBox
    Friend WithEvents cmbTipoArticolo As ComboBox
    Friend WithEvents lblTipoVisualizzazione As Label
    Friend WithEvents cmbVisibileCassa As ComboBox
    Friend WithEvents lblVisibileCassa As Label
    Friend WithEvents cmbIvaV As ComboBox
    Friend WithEvents lblIvaVendita As Label
    Friend WithEvents lblUnitàMisura As Label
    Friend WithEvents txtPosizione As TextBox
    Friend WithEvents lblPosizione As Label
    Friend WithEvents lblNomeArticolo As Label
    Friend WithEvents txtBarcode As TextBox
    Friend WithEvents lblBarcode As Label
    Friend WithEvents gbNote As GroupBox
    Friend WithEvents txtNote As TextBox
    Friend WithEvents lblAnnotazioni As Label
    Friend WithEvents dgMagazzino As DataGridView
    Friend WithEvents cmbRepartoFiscale As ComboBox
    Friend WithEvents lblRepartoFiscale As Label
    Friend WithEvents txtQntScortaMin As TextBox
    Friend WithEvents lblScortaMinima As Label
    Friend WithEvents gbQuantita As GroupBox
    Friend WithEvents btnRicalcolaPrezzoA As Button
    Friend WithEvents cmbMenuGiorno As ComboBox
    Friend WithEvents lblMenuGiorno As Label
    Friend WithEvents gbDescDettagliata As GroupBox
    Friend WithEvents lblDescrizioneArt As Label
    Friend WithEvents gbFotoArticolo As GroupBox
    Friend WithEvents btnCaricaLogo As Button
    Friend WithEvents picFotoArticolo As PictureBox
    Friend WithEvents btnCaricoImmediato As Button
    Friend WithEvents picLogo As PictureBox
    Friend WithEvents btnChiudi As Button
    Friend WithEvents btnSalvaNuovo As Button
    Friend WithEvents btnDuplica As Button
    Friend WithEvents cmbSincroMenuKiosk As ComboBox
    Friend WithEvents lblVisibileCliente As Label
End Class
