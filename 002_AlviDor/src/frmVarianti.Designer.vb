<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVarianti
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
    'Non modificarla mai con l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVarianti))
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.btnTastiera = New System.Windows.Forms.Button()
        Me.lblTitolo = New System.Windows.Forms.Label()
        Me.btnChiudi = New System.Windows.Forms.Button()
        Me.btnConferma = New System.Windows.Forms.Button()
        Me.txtDescrizione = New System.Windows.Forms.TextBox()
        Me.lblDescDoc = New System.Windows.Forms.Label()
        Me.txtPrezzoVpiu = New System.Windows.Forms.TextBox()
        Me.lblPrezzoV = New System.Windows.Forms.Label()
        Me.cmbTipo = New System.Windows.Forms.ComboBox()
        Me.lblUnitàMisura = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPosizione = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtColore = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPrezzoVMeno = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDistintaBase = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtQuantita = New System.Windows.Forms.TextBox()
        Me.btnSceltaArticolo = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPrezzoCon = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtPrezzoSenza = New System.Windows.Forms.TextBox()
        Me.gbFotoArticolo = New System.Windows.Forms.GroupBox()
        Me.btnCaricaLogo = New System.Windows.Forms.Button()
        Me.picFotoArticolo = New System.Windows.Forms.PictureBox()
        Me.lblSconto = New System.Windows.Forms.Label()
        Me.txtSconto = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbGruppo = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbMenu = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbStato = New System.Windows.Forms.ComboBox()
        Me.pnlTop.SuspendLayout()
        Me.gbFotoArticolo.SuspendLayout()
        CType(Me.picFotoArticolo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.pnlTop.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlTop.Controls.Add(Me.btnTastiera)
        Me.pnlTop.Controls.Add(Me.lblTitolo)
        Me.pnlTop.Controls.Add(Me.btnChiudi)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(748, 40)
        Me.pnlTop.TabIndex = 21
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
        Me.btnTastiera.Location = New System.Drawing.Point(648, 0)
        Me.btnTastiera.Name = "btnTastiera"
        Me.btnTastiera.Size = New System.Drawing.Size(50, 40)
        Me.btnTastiera.TabIndex = 1
        Me.btnTastiera.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnTastiera.UseVisualStyleBackColor = False
        '
        'lblTitolo
        '
        Me.lblTitolo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitolo.Font = New System.Drawing.Font("Verdana", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitolo.ForeColor = System.Drawing.Color.White
        Me.lblTitolo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTitolo.Location = New System.Drawing.Point(0, 0)
        Me.lblTitolo.Name = "lblTitolo"
        Me.lblTitolo.Padding = New System.Windows.Forms.Padding(50, 0, 0, 0)
        Me.lblTitolo.Size = New System.Drawing.Size(698, 40)
        Me.lblTitolo.TabIndex = 0
        Me.lblTitolo.Text = "VARIANTI"
        Me.lblTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.btnChiudi.ForeColor = System.Drawing.Color.White
        Me.btnChiudi.Image = CType(resources.GetObject("btnChiudi.Image"), System.Drawing.Image)
        Me.btnChiudi.Location = New System.Drawing.Point(698, 0)
        Me.btnChiudi.Name = "btnChiudi"
        Me.btnChiudi.Size = New System.Drawing.Size(50, 40)
        Me.btnChiudi.TabIndex = 2
        Me.btnChiudi.TabStop = False
        Me.btnChiudi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnChiudi.UseVisualStyleBackColor = False
        '
        'btnConferma
        '
        Me.btnConferma.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConferma.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnConferma.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnConferma.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnConferma.FlatAppearance.BorderSize = 0
        Me.btnConferma.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConferma.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.btnConferma.ForeColor = System.Drawing.Color.White
        Me.btnConferma.Location = New System.Drawing.Point(596, 306)
        Me.btnConferma.Name = "btnConferma"
        Me.btnConferma.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.btnConferma.Size = New System.Drawing.Size(140, 40)
        Me.btnConferma.TabIndex = 22
        Me.btnConferma.Text = "&SALVA"
        Me.btnConferma.UseVisualStyleBackColor = False
        '
        'txtDescrizione
        '
        Me.txtDescrizione.BackColor = System.Drawing.Color.White
        Me.txtDescrizione.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDescrizione.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescrizione.ForeColor = System.Drawing.Color.Navy
        Me.txtDescrizione.Location = New System.Drawing.Point(301, 72)
        Me.txtDescrizione.MaxLength = 25
        Me.txtDescrizione.Name = "txtDescrizione"
        Me.txtDescrizione.Size = New System.Drawing.Size(289, 27)
        Me.txtDescrizione.TabIndex = 1
        Me.txtDescrizione.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDescDoc
        '
        Me.lblDescDoc.AutoSize = True
        Me.lblDescDoc.BackColor = System.Drawing.Color.Transparent
        Me.lblDescDoc.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescDoc.ForeColor = System.Drawing.Color.Black
        Me.lblDescDoc.Location = New System.Drawing.Point(298, 53)
        Me.lblDescDoc.Name = "lblDescDoc"
        Me.lblDescDoc.Size = New System.Drawing.Size(146, 16)
        Me.lblDescDoc.TabIndex = 0
        Me.lblDescDoc.Text = "Descrizione Variante:"
        '
        'txtPrezzoVpiu
        '
        Me.txtPrezzoVpiu.BackColor = System.Drawing.Color.White
        Me.txtPrezzoVpiu.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPrezzoVpiu.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrezzoVpiu.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.txtPrezzoVpiu.Location = New System.Drawing.Point(12, 131)
        Me.txtPrezzoVpiu.MaxLength = 6
        Me.txtPrezzoVpiu.Name = "txtPrezzoVpiu"
        Me.txtPrezzoVpiu.Size = New System.Drawing.Size(140, 27)
        Me.txtPrezzoVpiu.TabIndex = 3
        Me.txtPrezzoVpiu.Text = "0,00"
        Me.txtPrezzoVpiu.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPrezzoV
        '
        Me.lblPrezzoV.AutoSize = True
        Me.lblPrezzoV.BackColor = System.Drawing.Color.Transparent
        Me.lblPrezzoV.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrezzoV.ForeColor = System.Drawing.Color.Green
        Me.lblPrezzoV.Location = New System.Drawing.Point(9, 111)
        Me.lblPrezzoV.Name = "lblPrezzoV"
        Me.lblPrezzoV.Size = New System.Drawing.Size(73, 16)
        Me.lblPrezzoV.TabIndex = 2
        Me.lblPrezzoV.Text = "Prezzo V+"
        '
        'cmbTipo
        '
        Me.cmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipo.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipo.ForeColor = System.Drawing.Color.Black
        Me.cmbTipo.FormattingEnabled = True
        Me.cmbTipo.Items.AddRange(New Object() {"Variante +/-", "Variante +", "Variante -", "Nota Generica", "Formato"})
        Me.cmbTipo.Location = New System.Drawing.Point(155, 72)
        Me.cmbTipo.Name = "cmbTipo"
        Me.cmbTipo.Size = New System.Drawing.Size(140, 26)
        Me.cmbTipo.TabIndex = 3
        '
        'lblUnitàMisura
        '
        Me.lblUnitàMisura.AutoSize = True
        Me.lblUnitàMisura.BackColor = System.Drawing.Color.Transparent
        Me.lblUnitàMisura.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnitàMisura.ForeColor = System.Drawing.Color.Black
        Me.lblUnitàMisura.Location = New System.Drawing.Point(155, 53)
        Me.lblUnitàMisura.Name = "lblUnitàMisura"
        Me.lblUnitàMisura.Size = New System.Drawing.Size(41, 16)
        Me.lblUnitàMisura.TabIndex = 2
        Me.lblUnitàMisura.Text = "Tipo:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(9, 171)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(132, 16)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Posizione Variante:"
        '
        'txtPosizione
        '
        Me.txtPosizione.BackColor = System.Drawing.Color.White
        Me.txtPosizione.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPosizione.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPosizione.ForeColor = System.Drawing.Color.Navy
        Me.txtPosizione.Location = New System.Drawing.Point(9, 191)
        Me.txtPosizione.MaxLength = 40
        Me.txtPosizione.Name = "txtPosizione"
        Me.txtPosizione.Size = New System.Drawing.Size(143, 27)
        Me.txtPosizione.TabIndex = 12
        Me.txtPosizione.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(155, 172)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 16)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Colore Variante:"
        '
        'txtColore
        '
        Me.txtColore.BackColor = System.Drawing.Color.White
        Me.txtColore.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtColore.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtColore.ForeColor = System.Drawing.Color.Navy
        Me.txtColore.Location = New System.Drawing.Point(158, 191)
        Me.txtColore.MaxLength = 40
        Me.txtColore.Name = "txtColore"
        Me.txtColore.ReadOnly = True
        Me.txtColore.Size = New System.Drawing.Size(140, 27)
        Me.txtColore.TabIndex = 14
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Maroon
        Me.Label3.Location = New System.Drawing.Point(155, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Prezzo V-"
        '
        'txtPrezzoVMeno
        '
        Me.txtPrezzoVMeno.BackColor = System.Drawing.Color.White
        Me.txtPrezzoVMeno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPrezzoVMeno.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrezzoVMeno.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.txtPrezzoVMeno.Location = New System.Drawing.Point(158, 131)
        Me.txtPrezzoVMeno.MaxLength = 6
        Me.txtPrezzoVMeno.Name = "txtPrezzoVMeno"
        Me.txtPrezzoVMeno.Size = New System.Drawing.Size(140, 27)
        Me.txtPrezzoVMeno.TabIndex = 5
        Me.txtPrezzoVMeno.Text = "0,00"
        Me.txtPrezzoVMeno.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(9, 231)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 16)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Distinta Base"
        '
        'txtDistintaBase
        '
        Me.txtDistintaBase.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtDistintaBase.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDistintaBase.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDistintaBase.ForeColor = System.Drawing.Color.Navy
        Me.txtDistintaBase.Location = New System.Drawing.Point(12, 250)
        Me.txtDistintaBase.MaxLength = 40
        Me.txtDistintaBase.Name = "txtDistintaBase"
        Me.txtDistintaBase.ReadOnly = True
        Me.txtDistintaBase.Size = New System.Drawing.Size(400, 27)
        Me.txtDistintaBase.TabIndex = 18
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(447, 231)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Quantità"
        '
        'txtQuantita
        '
        Me.txtQuantita.BackColor = System.Drawing.Color.White
        Me.txtQuantita.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtQuantita.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuantita.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.txtQuantita.Location = New System.Drawing.Point(450, 250)
        Me.txtQuantita.MaxLength = 8
        Me.txtQuantita.Name = "txtQuantita"
        Me.txtQuantita.Size = New System.Drawing.Size(140, 27)
        Me.txtQuantita.TabIndex = 21
        Me.txtQuantita.Text = "0,00000"
        Me.txtQuantita.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnSceltaArticolo
        '
        Me.btnSceltaArticolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnSceltaArticolo.BackgroundImage = CType(resources.GetObject("btnSceltaArticolo.BackgroundImage"), System.Drawing.Image)
        Me.btnSceltaArticolo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSceltaArticolo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSceltaArticolo.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnSceltaArticolo.FlatAppearance.BorderSize = 0
        Me.btnSceltaArticolo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSceltaArticolo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSceltaArticolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSceltaArticolo.Location = New System.Drawing.Point(411, 250)
        Me.btnSceltaArticolo.Name = "btnSceltaArticolo"
        Me.btnSceltaArticolo.Size = New System.Drawing.Size(33, 27)
        Me.btnSceltaArticolo.TabIndex = 19
        Me.btnSceltaArticolo.TabStop = False
        Me.btnSceltaArticolo.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Green
        Me.Label6.Location = New System.Drawing.Point(301, 111)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Prezzo Con"
        '
        'txtPrezzoCon
        '
        Me.txtPrezzoCon.BackColor = System.Drawing.Color.White
        Me.txtPrezzoCon.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPrezzoCon.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrezzoCon.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.txtPrezzoCon.Location = New System.Drawing.Point(304, 131)
        Me.txtPrezzoCon.MaxLength = 6
        Me.txtPrezzoCon.Name = "txtPrezzoCon"
        Me.txtPrezzoCon.Size = New System.Drawing.Size(140, 27)
        Me.txtPrezzoCon.TabIndex = 7
        Me.txtPrezzoCon.Text = "0,00"
        Me.txtPrezzoCon.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Maroon
        Me.Label7.Location = New System.Drawing.Point(447, 112)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 16)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Prezzo Senza"
        '
        'txtPrezzoSenza
        '
        Me.txtPrezzoSenza.BackColor = System.Drawing.Color.White
        Me.txtPrezzoSenza.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPrezzoSenza.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrezzoSenza.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.txtPrezzoSenza.Location = New System.Drawing.Point(450, 131)
        Me.txtPrezzoSenza.MaxLength = 6
        Me.txtPrezzoSenza.Name = "txtPrezzoSenza"
        Me.txtPrezzoSenza.Size = New System.Drawing.Size(140, 27)
        Me.txtPrezzoSenza.TabIndex = 9
        Me.txtPrezzoSenza.Text = "0,00"
        Me.txtPrezzoSenza.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'gbFotoArticolo
        '
        Me.gbFotoArticolo.Controls.Add(Me.btnCaricaLogo)
        Me.gbFotoArticolo.Controls.Add(Me.picFotoArticolo)
        Me.gbFotoArticolo.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbFotoArticolo.ForeColor = System.Drawing.Color.Black
        Me.gbFotoArticolo.Location = New System.Drawing.Point(597, 111)
        Me.gbFotoArticolo.Name = "gbFotoArticolo"
        Me.gbFotoArticolo.Size = New System.Drawing.Size(140, 166)
        Me.gbFotoArticolo.TabIndex = 10
        Me.gbFotoArticolo.TabStop = False
        Me.gbFotoArticolo.Text = "Foto Articolo"
        '
        'btnCaricaLogo
        '
        Me.btnCaricaLogo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnCaricaLogo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCaricaLogo.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnCaricaLogo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCaricaLogo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCaricaLogo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCaricaLogo.Image = CType(resources.GetObject("btnCaricaLogo.Image"), System.Drawing.Image)
        Me.btnCaricaLogo.Location = New System.Drawing.Point(110, 0)
        Me.btnCaricaLogo.Name = "btnCaricaLogo"
        Me.btnCaricaLogo.Size = New System.Drawing.Size(21, 21)
        Me.btnCaricaLogo.TabIndex = 0
        Me.btnCaricaLogo.TabStop = False
        Me.btnCaricaLogo.UseVisualStyleBackColor = False
        '
        'picFotoArticolo
        '
        Me.picFotoArticolo.BackColor = System.Drawing.Color.Transparent
        Me.picFotoArticolo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.picFotoArticolo.Location = New System.Drawing.Point(8, 33)
        Me.picFotoArticolo.Name = "picFotoArticolo"
        Me.picFotoArticolo.Size = New System.Drawing.Size(126, 119)
        Me.picFotoArticolo.TabIndex = 40
        Me.picFotoArticolo.TabStop = False
        '
        'lblSconto
        '
        Me.lblSconto.AutoSize = True
        Me.lblSconto.BackColor = System.Drawing.Color.Transparent
        Me.lblSconto.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSconto.ForeColor = System.Drawing.Color.Green
        Me.lblSconto.Location = New System.Drawing.Point(447, 171)
        Me.lblSconto.Name = "lblSconto"
        Me.lblSconto.Size = New System.Drawing.Size(72, 16)
        Me.lblSconto.TabIndex = 15
        Me.lblSconto.Text = "Sconto %"
        '
        'txtSconto
        '
        Me.txtSconto.BackColor = System.Drawing.Color.White
        Me.txtSconto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSconto.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSconto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.txtSconto.Location = New System.Drawing.Point(450, 191)
        Me.txtSconto.MaxLength = 6
        Me.txtSconto.Name = "txtSconto"
        Me.txtSconto.Size = New System.Drawing.Size(140, 27)
        Me.txtSconto.TabIndex = 16
        Me.txtSconto.Text = "0"
        Me.txtSconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(12, 53)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Gruppo:"
        '
        'cmbGruppo
        '
        Me.cmbGruppo.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGruppo.ForeColor = System.Drawing.Color.Black
        Me.cmbGruppo.FormattingEnabled = True
        Me.cmbGruppo.Location = New System.Drawing.Point(12, 72)
        Me.cmbGruppo.Name = "cmbGruppo"
        Me.cmbGruppo.Size = New System.Drawing.Size(140, 26)
        Me.cmbGruppo.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(301, 171)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(91, 16)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Menu Gratis:"
        '
        'cmbMenu
        '
        Me.cmbMenu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMenu.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMenu.ForeColor = System.Drawing.Color.Black
        Me.cmbMenu.FormattingEnabled = True
        Me.cmbMenu.Items.AddRange(New Object() {"No", "Si"})
        Me.cmbMenu.Location = New System.Drawing.Point(304, 191)
        Me.cmbMenu.Name = "cmbMenu"
        Me.cmbMenu.Size = New System.Drawing.Size(140, 26)
        Me.cmbMenu.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(594, 54)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 16)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Stato:"
        '
        'cmbStato
        '
        Me.cmbStato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStato.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbStato.ForeColor = System.Drawing.Color.Black
        Me.cmbStato.FormattingEnabled = True
        Me.cmbStato.Items.AddRange(New Object() {"Disattivo", "Attivo"})
        Me.cmbStato.Location = New System.Drawing.Point(596, 73)
        Me.cmbStato.Name = "cmbStato"
        Me.cmbStato.Size = New System.Drawing.Size(141, 26)
        Me.cmbStato.TabIndex = 3
        '
        'frmVarianti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(748, 358)
        Me.ControlBox = False
        Me.Controls.Add(Me.gbFotoArticolo)
        Me.Controls.Add(Me.btnSceltaArticolo)
        Me.Controls.Add(Me.cmbGruppo)
        Me.Controls.Add(Me.cmbStato)
        Me.Controls.Add(Me.cmbMenu)
        Me.Controls.Add(Me.cmbTipo)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.btnConferma)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblUnitàMisura)
        Me.Controls.Add(Me.txtPrezzoSenza)
        Me.Controls.Add(Me.txtPrezzoVMeno)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtQuantita)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtPrezzoCon)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtSconto)
        Me.Controls.Add(Me.lblSconto)
        Me.Controls.Add(Me.txtPrezzoVpiu)
        Me.Controls.Add(Me.lblPrezzoV)
        Me.Controls.Add(Me.txtColore)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPosizione)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDistintaBase)
        Me.Controls.Add(Me.txtDescrizione)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblDescDoc)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVarianti"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.pnlTop.ResumeLayout(False)
        Me.gbFotoArticolo.ResumeLayout(False)
        CType(Me.picFotoArticolo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents btnConferma As System.Windows.Forms.Button
    Friend WithEvents btnChiudi As System.Windows.Forms.Button
    Friend WithEvents txtDescrizione As System.Windows.Forms.TextBox
    Friend WithEvents lblDescDoc As System.Windows.Forms.Label
    Friend WithEvents txtPrezzoVpiu As System.Windows.Forms.TextBox
    Friend WithEvents lblPrezzoV As System.Windows.Forms.Label
    Friend WithEvents cmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents lblUnitàMisura As System.Windows.Forms.Label
    Friend WithEvents lblTitolo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPosizione As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtColore As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPrezzoVMeno As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDistintaBase As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtQuantita As System.Windows.Forms.TextBox
    Friend WithEvents btnSceltaArticolo As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtPrezzoCon As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPrezzoSenza As System.Windows.Forms.TextBox
    Friend WithEvents gbFotoArticolo As System.Windows.Forms.GroupBox
    Friend WithEvents btnCaricaLogo As System.Windows.Forms.Button
    Friend WithEvents picFotoArticolo As System.Windows.Forms.PictureBox
    Friend WithEvents btnTastiera As System.Windows.Forms.Button
    Friend WithEvents lblSconto As System.Windows.Forms.Label
    Friend WithEvents txtSconto As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbGruppo As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbMenu As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbStato As System.Windows.Forms.ComboBox
End Class
