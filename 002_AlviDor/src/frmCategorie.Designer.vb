<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCategorie
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.grpDettaglio = New System.Windows.Forms.GroupBox()
        Me.lblTitolo = New System.Windows.Forms.Label()
        Me.btnTastiera = New System.Windows.Forms.Button()
        Me.btnChiudi = New System.Windows.Forms.Button()
        Me.lblCategorie = New System.Windows.Forms.Label()
        Me.lstCategorie = New System.Windows.Forms.ListBox()
        Me.btnNuovaCategoria = New System.Windows.Forms.Button()
        Me.lblSottocategorie = New System.Windows.Forms.Label()
        Me.lstSottocategorie = New System.Windows.Forms.ListBox()
        Me.btnNuovaSottocategoria = New System.Windows.Forms.Button()
        Me.lblDescrizione = New System.Windows.Forms.Label()
        Me.txtDescrizione = New System.Windows.Forms.TextBox()
        Me.lblDescrizioneEn = New System.Windows.Forms.Label()
        Me.txtDescrizioneEn = New System.Windows.Forms.TextBox()
        Me.lblDescrizioneDe = New System.Windows.Forms.Label()
        Me.txtDescrizioneDe = New System.Windows.Forms.TextBox()
        Me.lblDescrizioneFr = New System.Windows.Forms.Label()
        Me.txtDescrizioneFr = New System.Windows.Forms.TextBox()
        Me.lblDescrizioneEs = New System.Windows.Forms.Label()
        Me.txtDescrizioneEs = New System.Windows.Forms.TextBox()
        Me.lblPosizione = New System.Windows.Forms.Label()
        Me.txtPosizione = New System.Windows.Forms.TextBox()
        Me.chkVisibile = New System.Windows.Forms.CheckBox()
        Me.chkGestioneMagazzino = New System.Windows.Forms.CheckBox()
        Me.lblStampante = New System.Windows.Forms.Label()
        Me.cmbStampante = New System.Windows.Forms.ComboBox()
        Me.lblCentroCosto = New System.Windows.Forms.Label()
        Me.txtCentroCosto = New System.Windows.Forms.TextBox()
        Me.btnElimina = New System.Windows.Forms.Button()
        Me.btnSalva = New System.Windows.Forms.Button()
        Me.lblVarianti = New System.Windows.Forms.Label()
        Me.dgVarianti = New System.Windows.Forms.DataGridView()
        Me.btnAddVariante = New System.Windows.Forms.Button()
        Me.btnModificaVariante = New System.Windows.Forms.Button()
        Me.btnEliminaVariante = New System.Windows.Forms.Button()
        Me.pnlTop.SuspendLayout()
        Me.grpDettaglio.SuspendLayout()
        CType(Me.dgVarianti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.pnlTop.Controls.Add(Me.lblTitolo)
        Me.pnlTop.Controls.Add(Me.btnTastiera)
        Me.pnlTop.Controls.Add(Me.btnChiudi)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1000, 40)
        Me.pnlTop.TabIndex = 0
        '
        'grpDettaglio
        '
        Me.grpDettaglio.BackColor = System.Drawing.Color.Transparent
        Me.grpDettaglio.Controls.Add(Me.lblDescrizione)
        Me.grpDettaglio.Controls.Add(Me.txtDescrizione)
        Me.grpDettaglio.Controls.Add(Me.lblDescrizioneEn)
        Me.grpDettaglio.Controls.Add(Me.txtDescrizioneEn)
        Me.grpDettaglio.Controls.Add(Me.lblDescrizioneDe)
        Me.grpDettaglio.Controls.Add(Me.txtDescrizioneDe)
        Me.grpDettaglio.Controls.Add(Me.lblDescrizioneFr)
        Me.grpDettaglio.Controls.Add(Me.txtDescrizioneFr)
        Me.grpDettaglio.Controls.Add(Me.lblDescrizioneEs)
        Me.grpDettaglio.Controls.Add(Me.txtDescrizioneEs)
        Me.grpDettaglio.Controls.Add(Me.lblPosizione)
        Me.grpDettaglio.Controls.Add(Me.txtPosizione)
        Me.grpDettaglio.Controls.Add(Me.chkVisibile)
        Me.grpDettaglio.Controls.Add(Me.chkGestioneMagazzino)
        Me.grpDettaglio.Controls.Add(Me.lblStampante)
        Me.grpDettaglio.Controls.Add(Me.cmbStampante)
        Me.grpDettaglio.Controls.Add(Me.lblCentroCosto)
        Me.grpDettaglio.Controls.Add(Me.txtCentroCosto)
        Me.grpDettaglio.Controls.Add(Me.btnElimina)
        Me.grpDettaglio.Controls.Add(Me.btnSalva)
        Me.grpDettaglio.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.grpDettaglio.Location = New System.Drawing.Point(496, 46)
        Me.grpDettaglio.Name = "grpDettaglio"
        Me.grpDettaglio.Size = New System.Drawing.Size(492, 336)
        Me.grpDettaglio.TabIndex = 50
        Me.grpDettaglio.TabStop = False
        Me.grpDettaglio.Text = "Dettaglio"
        '
        'lblTitolo
        '
        Me.lblTitolo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitolo.Font = New System.Drawing.Font("Verdana", 12.75!, System.Drawing.FontStyle.Bold)
        Me.lblTitolo.ForeColor = System.Drawing.Color.White
        Me.lblTitolo.Location = New System.Drawing.Point(0, 0)
        Me.lblTitolo.Name = "lblTitolo"
        Me.lblTitolo.Size = New System.Drawing.Size(900, 40)
        Me.lblTitolo.TabIndex = 0
        Me.lblTitolo.Text = "CATEGORIE E VARIANTI"
        Me.lblTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnTastiera
        '
        Me.btnTastiera.BackColor = System.Drawing.Color.Transparent
        Me.btnTastiera.CausesValidation = False
        Me.btnTastiera.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTastiera.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnTastiera.FlatAppearance.BorderSize = 0
        Me.btnTastiera.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTastiera.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnTastiera.ForeColor = System.Drawing.Color.White
        Me.btnTastiera.Location = New System.Drawing.Point(900, 0)
        Me.btnTastiera.Name = "btnTastiera"
        Me.btnTastiera.Size = New System.Drawing.Size(100, 40)
        Me.btnTastiera.TabIndex = 1
        Me.btnTastiera.TabStop = False
        Me.btnTastiera.Text = "TASTIERA"
        Me.btnTastiera.UseVisualStyleBackColor = False
        '
        'btnChiudi
        '
        Me.btnChiudi.BackColor = System.Drawing.Color.Transparent
        Me.btnChiudi.CausesValidation = False
        Me.btnChiudi.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChiudi.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnChiudi.FlatAppearance.BorderSize = 0
        Me.btnChiudi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChiudi.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnChiudi.ForeColor = System.Drawing.Color.White
        Me.btnChiudi.Location = New System.Drawing.Point(950, 0)
        Me.btnChiudi.Name = "btnChiudi"
        Me.btnChiudi.Size = New System.Drawing.Size(50, 40)
        Me.btnChiudi.TabIndex = 2
        Me.btnChiudi.TabStop = False
        Me.btnChiudi.Text = "X"
        Me.btnChiudi.UseVisualStyleBackColor = False
        '
        'lblCategorie
        '
        Me.lblCategorie.BackColor = System.Drawing.Color.Transparent
        Me.lblCategorie.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblCategorie.ForeColor = System.Drawing.Color.Black
        Me.lblCategorie.Location = New System.Drawing.Point(12, 50)
        Me.lblCategorie.Name = "lblCategorie"
        Me.lblCategorie.Size = New System.Drawing.Size(230, 20)
        Me.lblCategorie.TabIndex = 3
        Me.lblCategorie.Text = "Categorie"
        '
        'lstCategorie
        '
        Me.lstCategorie.BackColor = System.Drawing.Color.White
        Me.lstCategorie.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular)
        Me.lstCategorie.ForeColor = System.Drawing.Color.Black
        Me.lstCategorie.FormattingEnabled = True
        Me.lstCategorie.IntegralHeight = False
        Me.lstCategorie.Location = New System.Drawing.Point(12, 72)
        Me.lstCategorie.Name = "lstCategorie"
        Me.lstCategorie.Size = New System.Drawing.Size(230, 260)
        Me.lstCategorie.TabIndex = 4
        '
        'btnNuovaCategoria
        '
        Me.btnNuovaCategoria.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnNuovaCategoria.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNuovaCategoria.FlatAppearance.BorderSize = 0
        Me.btnNuovaCategoria.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNuovaCategoria.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.btnNuovaCategoria.ForeColor = System.Drawing.Color.White
        Me.btnNuovaCategoria.Location = New System.Drawing.Point(12, 338)
        Me.btnNuovaCategoria.Name = "btnNuovaCategoria"
        Me.btnNuovaCategoria.Size = New System.Drawing.Size(230, 40)
        Me.btnNuovaCategoria.TabIndex = 5
        Me.btnNuovaCategoria.TabStop = False
        Me.btnNuovaCategoria.Text = "NUOVA CATEGORIA"
        Me.btnNuovaCategoria.UseVisualStyleBackColor = False
        '
        'lblSottocategorie
        '
        Me.lblSottocategorie.BackColor = System.Drawing.Color.Transparent
        Me.lblSottocategorie.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblSottocategorie.ForeColor = System.Drawing.Color.Black
        Me.lblSottocategorie.Location = New System.Drawing.Point(254, 50)
        Me.lblSottocategorie.Name = "lblSottocategorie"
        Me.lblSottocategorie.Size = New System.Drawing.Size(230, 20)
        Me.lblSottocategorie.TabIndex = 6
        Me.lblSottocategorie.Text = "Sottocategorie"
        '
        'lstSottocategorie
        '
        Me.lstSottocategorie.BackColor = System.Drawing.Color.White
        Me.lstSottocategorie.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular)
        Me.lstSottocategorie.ForeColor = System.Drawing.Color.Black
        Me.lstSottocategorie.FormattingEnabled = True
        Me.lstSottocategorie.IntegralHeight = False
        Me.lstSottocategorie.Location = New System.Drawing.Point(254, 72)
        Me.lstSottocategorie.Name = "lstSottocategorie"
        Me.lstSottocategorie.Size = New System.Drawing.Size(230, 260)
        Me.lstSottocategorie.TabIndex = 7
        '
        'btnNuovaSottocategoria
        '
        Me.btnNuovaSottocategoria.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnNuovaSottocategoria.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNuovaSottocategoria.FlatAppearance.BorderSize = 0
        Me.btnNuovaSottocategoria.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNuovaSottocategoria.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.btnNuovaSottocategoria.ForeColor = System.Drawing.Color.White
        Me.btnNuovaSottocategoria.Location = New System.Drawing.Point(254, 338)
        Me.btnNuovaSottocategoria.Name = "btnNuovaSottocategoria"
        Me.btnNuovaSottocategoria.Size = New System.Drawing.Size(230, 40)
        Me.btnNuovaSottocategoria.TabIndex = 8
        Me.btnNuovaSottocategoria.TabStop = False
        Me.btnNuovaSottocategoria.Text = "NUOVA SOTTOCATEGORIA"
        Me.btnNuovaSottocategoria.UseVisualStyleBackColor = False
        '
        'lblDescrizione
        '
        Me.lblDescrizione.BackColor = System.Drawing.Color.Transparent
        Me.lblDescrizione.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular)
        Me.lblDescrizione.ForeColor = System.Drawing.Color.Black
        Me.lblDescrizione.Location = New System.Drawing.Point(10, 28)
        Me.lblDescrizione.Name = "lblDescrizione"
        Me.lblDescrizione.Size = New System.Drawing.Size(140, 20)
        Me.lblDescrizione.TabIndex = 9
        Me.lblDescrizione.Text = "Descrizione (IT)"
        '
        'txtDescrizione
        '
        Me.txtDescrizione.BackColor = System.Drawing.Color.White
        Me.txtDescrizione.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular)
        Me.txtDescrizione.ForeColor = System.Drawing.Color.Black
        Me.txtDescrizione.Location = New System.Drawing.Point(155, 24)
        Me.txtDescrizione.MaxLength = 50
        Me.txtDescrizione.Name = "txtDescrizione"
        Me.txtDescrizione.Size = New System.Drawing.Size(330, 27)
        Me.txtDescrizione.TabIndex = 10
        '
        'lblDescrizioneEn
        '
        Me.lblDescrizioneEn.BackColor = System.Drawing.Color.Transparent
        Me.lblDescrizioneEn.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular)
        Me.lblDescrizioneEn.ForeColor = System.Drawing.Color.Black
        Me.lblDescrizioneEn.Location = New System.Drawing.Point(10, 60)
        Me.lblDescrizioneEn.Name = "lblDescrizioneEn"
        Me.lblDescrizioneEn.Size = New System.Drawing.Size(140, 20)
        Me.lblDescrizioneEn.TabIndex = 11
        Me.lblDescrizioneEn.Text = "Descrizione EN"
        '
        'txtDescrizioneEn
        '
        Me.txtDescrizioneEn.BackColor = System.Drawing.Color.White
        Me.txtDescrizioneEn.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular)
        Me.txtDescrizioneEn.ForeColor = System.Drawing.Color.Black
        Me.txtDescrizioneEn.Location = New System.Drawing.Point(155, 56)
        Me.txtDescrizioneEn.MaxLength = 50
        Me.txtDescrizioneEn.Name = "txtDescrizioneEn"
        Me.txtDescrizioneEn.Size = New System.Drawing.Size(330, 27)
        Me.txtDescrizioneEn.TabIndex = 12
        '
        'lblDescrizioneDe
        '
        Me.lblDescrizioneDe.BackColor = System.Drawing.Color.Transparent
        Me.lblDescrizioneDe.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular)
        Me.lblDescrizioneDe.ForeColor = System.Drawing.Color.Black
        Me.lblDescrizioneDe.Location = New System.Drawing.Point(10, 92)
        Me.lblDescrizioneDe.Name = "lblDescrizioneDe"
        Me.lblDescrizioneDe.Size = New System.Drawing.Size(140, 20)
        Me.lblDescrizioneDe.TabIndex = 13
        Me.lblDescrizioneDe.Text = "Descrizione DE"
        '
        'txtDescrizioneDe
        '
        Me.txtDescrizioneDe.BackColor = System.Drawing.Color.White
        Me.txtDescrizioneDe.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular)
        Me.txtDescrizioneDe.ForeColor = System.Drawing.Color.Black
        Me.txtDescrizioneDe.Location = New System.Drawing.Point(155, 88)
        Me.txtDescrizioneDe.MaxLength = 50
        Me.txtDescrizioneDe.Name = "txtDescrizioneDe"
        Me.txtDescrizioneDe.Size = New System.Drawing.Size(330, 27)
        Me.txtDescrizioneDe.TabIndex = 14
        '
        'lblDescrizioneFr
        '
        Me.lblDescrizioneFr.BackColor = System.Drawing.Color.Transparent
        Me.lblDescrizioneFr.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular)
        Me.lblDescrizioneFr.ForeColor = System.Drawing.Color.Black
        Me.lblDescrizioneFr.Location = New System.Drawing.Point(10, 124)
        Me.lblDescrizioneFr.Name = "lblDescrizioneFr"
        Me.lblDescrizioneFr.Size = New System.Drawing.Size(140, 20)
        Me.lblDescrizioneFr.TabIndex = 15
        Me.lblDescrizioneFr.Text = "Descrizione FR"
        '
        'txtDescrizioneFr
        '
        Me.txtDescrizioneFr.BackColor = System.Drawing.Color.White
        Me.txtDescrizioneFr.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular)
        Me.txtDescrizioneFr.ForeColor = System.Drawing.Color.Black
        Me.txtDescrizioneFr.Location = New System.Drawing.Point(155, 120)
        Me.txtDescrizioneFr.MaxLength = 50
        Me.txtDescrizioneFr.Name = "txtDescrizioneFr"
        Me.txtDescrizioneFr.Size = New System.Drawing.Size(330, 27)
        Me.txtDescrizioneFr.TabIndex = 16
        '
        'lblDescrizioneEs
        '
        Me.lblDescrizioneEs.BackColor = System.Drawing.Color.Transparent
        Me.lblDescrizioneEs.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular)
        Me.lblDescrizioneEs.ForeColor = System.Drawing.Color.Black
        Me.lblDescrizioneEs.Location = New System.Drawing.Point(10, 156)
        Me.lblDescrizioneEs.Name = "lblDescrizioneEs"
        Me.lblDescrizioneEs.Size = New System.Drawing.Size(140, 20)
        Me.lblDescrizioneEs.TabIndex = 17
        Me.lblDescrizioneEs.Text = "Descrizione ES"
        '
        'txtDescrizioneEs
        '
        Me.txtDescrizioneEs.BackColor = System.Drawing.Color.White
        Me.txtDescrizioneEs.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular)
        Me.txtDescrizioneEs.ForeColor = System.Drawing.Color.Black
        Me.txtDescrizioneEs.Location = New System.Drawing.Point(155, 152)
        Me.txtDescrizioneEs.MaxLength = 50
        Me.txtDescrizioneEs.Name = "txtDescrizioneEs"
        Me.txtDescrizioneEs.Size = New System.Drawing.Size(330, 27)
        Me.txtDescrizioneEs.TabIndex = 18
        '
        'lblPosizione
        '
        Me.lblPosizione.BackColor = System.Drawing.Color.Transparent
        Me.lblPosizione.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular)
        Me.lblPosizione.ForeColor = System.Drawing.Color.Black
        Me.lblPosizione.Location = New System.Drawing.Point(10, 188)
        Me.lblPosizione.Name = "lblPosizione"
        Me.lblPosizione.Size = New System.Drawing.Size(140, 20)
        Me.lblPosizione.TabIndex = 19
        Me.lblPosizione.Text = "Posizione"
        '
        'txtPosizione
        '
        Me.txtPosizione.BackColor = System.Drawing.Color.White
        Me.txtPosizione.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular)
        Me.txtPosizione.ForeColor = System.Drawing.Color.Black
        Me.txtPosizione.Location = New System.Drawing.Point(155, 184)
        Me.txtPosizione.MaxLength = 5
        Me.txtPosizione.Name = "txtPosizione"
        Me.txtPosizione.Size = New System.Drawing.Size(70, 27)
        Me.txtPosizione.TabIndex = 20
        '
        'chkVisibile
        '
        Me.chkVisibile.BackColor = System.Drawing.Color.Transparent
        Me.chkVisibile.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.chkVisibile.ForeColor = System.Drawing.Color.Black
        Me.chkVisibile.Location = New System.Drawing.Point(250, 186)
        Me.chkVisibile.Name = "chkVisibile"
        Me.chkVisibile.Size = New System.Drawing.Size(110, 24)
        Me.chkVisibile.TabIndex = 21
        Me.chkVisibile.Text = "Visibile"
        Me.chkVisibile.UseVisualStyleBackColor = False
        '
        'chkGestioneMagazzino
        '
        Me.chkGestioneMagazzino.BackColor = System.Drawing.Color.Transparent
        Me.chkGestioneMagazzino.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.chkGestioneMagazzino.ForeColor = System.Drawing.Color.Black
        Me.chkGestioneMagazzino.Location = New System.Drawing.Point(365, 186)
        Me.chkGestioneMagazzino.Name = "chkGestioneMagazzino"
        Me.chkGestioneMagazzino.Size = New System.Drawing.Size(120, 24)
        Me.chkGestioneMagazzino.TabIndex = 22
        Me.chkGestioneMagazzino.Text = "Magazzino"
        Me.chkGestioneMagazzino.UseVisualStyleBackColor = False
        '
        'lblStampante
        '
        Me.lblStampante.BackColor = System.Drawing.Color.Transparent
        Me.lblStampante.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular)
        Me.lblStampante.ForeColor = System.Drawing.Color.Black
        Me.lblStampante.Location = New System.Drawing.Point(10, 220)
        Me.lblStampante.Name = "lblStampante"
        Me.lblStampante.Size = New System.Drawing.Size(140, 20)
        Me.lblStampante.TabIndex = 23
        Me.lblStampante.Text = "Stampante"
        '
        'cmbStampante
        '
        Me.cmbStampante.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStampante.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular)
        Me.cmbStampante.ForeColor = System.Drawing.Color.Black
        Me.cmbStampante.FormattingEnabled = True
        Me.cmbStampante.Location = New System.Drawing.Point(155, 216)
        Me.cmbStampante.Name = "cmbStampante"
        Me.cmbStampante.Size = New System.Drawing.Size(330, 28)
        Me.cmbStampante.TabIndex = 24
        '
        'lblCentroCosto
        '
        Me.lblCentroCosto.BackColor = System.Drawing.Color.Transparent
        Me.lblCentroCosto.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular)
        Me.lblCentroCosto.ForeColor = System.Drawing.Color.Black
        Me.lblCentroCosto.Location = New System.Drawing.Point(10, 252)
        Me.lblCentroCosto.Name = "lblCentroCosto"
        Me.lblCentroCosto.Size = New System.Drawing.Size(140, 20)
        Me.lblCentroCosto.TabIndex = 25
        Me.lblCentroCosto.Text = "Centro di Costo"
        '
        'txtCentroCosto
        '
        Me.txtCentroCosto.BackColor = System.Drawing.Color.White
        Me.txtCentroCosto.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular)
        Me.txtCentroCosto.ForeColor = System.Drawing.Color.Black
        Me.txtCentroCosto.Location = New System.Drawing.Point(155, 248)
        Me.txtCentroCosto.MaxLength = 50
        Me.txtCentroCosto.Name = "txtCentroCosto"
        Me.txtCentroCosto.Size = New System.Drawing.Size(330, 27)
        Me.txtCentroCosto.TabIndex = 26
        '
        'btnElimina
        '
        Me.btnElimina.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnElimina.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnElimina.FlatAppearance.BorderSize = 0
        Me.btnElimina.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnElimina.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.btnElimina.ForeColor = System.Drawing.Color.White
        Me.btnElimina.Location = New System.Drawing.Point(155, 286)
        Me.btnElimina.Name = "btnElimina"
        Me.btnElimina.Size = New System.Drawing.Size(160, 40)
        Me.btnElimina.TabIndex = 27
        Me.btnElimina.TabStop = False
        Me.btnElimina.Text = "ELIMINA"
        Me.btnElimina.UseVisualStyleBackColor = False
        '
        'btnSalva
        '
        Me.btnSalva.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnSalva.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSalva.FlatAppearance.BorderSize = 0
        Me.btnSalva.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalva.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.btnSalva.ForeColor = System.Drawing.Color.White
        Me.btnSalva.Location = New System.Drawing.Point(325, 286)
        Me.btnSalva.Name = "btnSalva"
        Me.btnSalva.Size = New System.Drawing.Size(160, 40)
        Me.btnSalva.TabIndex = 28
        Me.btnSalva.TabStop = False
        Me.btnSalva.Text = "SALVA"
        Me.btnSalva.UseVisualStyleBackColor = False
        '
        'lblVarianti
        '
        Me.lblVarianti.BackColor = System.Drawing.Color.Transparent
        Me.lblVarianti.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblVarianti.ForeColor = System.Drawing.Color.Black
        Me.lblVarianti.Location = New System.Drawing.Point(12, 392)
        Me.lblVarianti.Name = "lblVarianti"
        Me.lblVarianti.Size = New System.Drawing.Size(500, 20)
        Me.lblVarianti.TabIndex = 29
        Me.lblVarianti.Text = "Varianti della sottocategoria"
        '
        'dgVarianti
        '
        Me.dgVarianti.AllowUserToAddRows = False
        Me.dgVarianti.AllowUserToDeleteRows = False
        Me.dgVarianti.AllowUserToResizeRows = False
        Me.dgVarianti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgVarianti.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgVarianti.BackgroundColor = System.Drawing.Color.White
        Me.dgVarianti.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgVarianti.Location = New System.Drawing.Point(12, 414)
        Me.dgVarianti.MultiSelect = False
        Me.dgVarianti.Name = "dgVarianti"
        Me.dgVarianti.ReadOnly = True
        Me.dgVarianti.RowHeadersVisible = False
        Me.dgVarianti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgVarianti.Size = New System.Drawing.Size(826, 230)
        Me.dgVarianti.TabIndex = 30
        Me.dgVarianti.TabStop = False
        '
        'btnAddVariante
        '
        Me.btnAddVariante.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddVariante.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnAddVariante.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAddVariante.FlatAppearance.BorderSize = 0
        Me.btnAddVariante.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddVariante.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.btnAddVariante.ForeColor = System.Drawing.Color.White
        Me.btnAddVariante.Location = New System.Drawing.Point(848, 414)
        Me.btnAddVariante.Name = "btnAddVariante"
        Me.btnAddVariante.Size = New System.Drawing.Size(140, 40)
        Me.btnAddVariante.TabIndex = 31
        Me.btnAddVariante.TabStop = False
        Me.btnAddVariante.Text = "NUOVA VARIANTE"
        Me.btnAddVariante.UseVisualStyleBackColor = False
        '
        'btnModificaVariante
        '
        Me.btnModificaVariante.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModificaVariante.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnModificaVariante.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnModificaVariante.FlatAppearance.BorderSize = 0
        Me.btnModificaVariante.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnModificaVariante.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.btnModificaVariante.ForeColor = System.Drawing.Color.White
        Me.btnModificaVariante.Location = New System.Drawing.Point(848, 460)
        Me.btnModificaVariante.Name = "btnModificaVariante"
        Me.btnModificaVariante.Size = New System.Drawing.Size(140, 40)
        Me.btnModificaVariante.TabIndex = 32
        Me.btnModificaVariante.TabStop = False
        Me.btnModificaVariante.Text = "MODIFICA"
        Me.btnModificaVariante.UseVisualStyleBackColor = False
        '
        'btnEliminaVariante
        '
        Me.btnEliminaVariante.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEliminaVariante.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnEliminaVariante.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEliminaVariante.FlatAppearance.BorderSize = 0
        Me.btnEliminaVariante.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEliminaVariante.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.btnEliminaVariante.ForeColor = System.Drawing.Color.White
        Me.btnEliminaVariante.Location = New System.Drawing.Point(848, 506)
        Me.btnEliminaVariante.Name = "btnEliminaVariante"
        Me.btnEliminaVariante.Size = New System.Drawing.Size(140, 40)
        Me.btnEliminaVariante.TabIndex = 33
        Me.btnEliminaVariante.TabStop = False
        Me.btnEliminaVariante.Text = "ELIMINA"
        Me.btnEliminaVariante.UseVisualStyleBackColor = False
        '
        'frmCategorie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1000, 656)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnEliminaVariante)
        Me.Controls.Add(Me.btnModificaVariante)
        Me.Controls.Add(Me.btnAddVariante)
        Me.Controls.Add(Me.dgVarianti)
        Me.Controls.Add(Me.lblVarianti)
        Me.Controls.Add(Me.btnNuovaSottocategoria)
        Me.Controls.Add(Me.lstSottocategorie)
        Me.Controls.Add(Me.lblSottocategorie)
        Me.Controls.Add(Me.btnNuovaCategoria)
        Me.Controls.Add(Me.lstCategorie)
        Me.Controls.Add(Me.lblCategorie)
        Me.Controls.Add(Me.grpDettaglio)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "frmCategorie"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.pnlTop.ResumeLayout(False)
        Me.grpDettaglio.ResumeLayout(False)
        Me.grpDettaglio.PerformLayout()
        CType(Me.dgVarianti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents grpDettaglio As System.Windows.Forms.GroupBox
    Friend WithEvents lblTitolo As System.Windows.Forms.Label
    Friend WithEvents btnTastiera As System.Windows.Forms.Button
    Friend WithEvents btnChiudi As System.Windows.Forms.Button
    Friend WithEvents lblCategorie As System.Windows.Forms.Label
    Friend WithEvents lstCategorie As System.Windows.Forms.ListBox
    Friend WithEvents btnNuovaCategoria As System.Windows.Forms.Button
    Friend WithEvents lblSottocategorie As System.Windows.Forms.Label
    Friend WithEvents lstSottocategorie As System.Windows.Forms.ListBox
    Friend WithEvents btnNuovaSottocategoria As System.Windows.Forms.Button
    Friend WithEvents lblDescrizione As System.Windows.Forms.Label
    Friend WithEvents txtDescrizione As System.Windows.Forms.TextBox
    Friend WithEvents lblDescrizioneEn As System.Windows.Forms.Label
    Friend WithEvents txtDescrizioneEn As System.Windows.Forms.TextBox
    Friend WithEvents lblDescrizioneDe As System.Windows.Forms.Label
    Friend WithEvents txtDescrizioneDe As System.Windows.Forms.TextBox
    Friend WithEvents lblDescrizioneFr As System.Windows.Forms.Label
    Friend WithEvents txtDescrizioneFr As System.Windows.Forms.TextBox
    Friend WithEvents lblDescrizioneEs As System.Windows.Forms.Label
    Friend WithEvents txtDescrizioneEs As System.Windows.Forms.TextBox
    Friend WithEvents lblPosizione As System.Windows.Forms.Label
    Friend WithEvents txtPosizione As System.Windows.Forms.TextBox
    Friend WithEvents chkVisibile As System.Windows.Forms.CheckBox
    Friend WithEvents chkGestioneMagazzino As System.Windows.Forms.CheckBox
    Friend WithEvents lblStampante As System.Windows.Forms.Label
    Friend WithEvents cmbStampante As System.Windows.Forms.ComboBox
    Friend WithEvents lblCentroCosto As System.Windows.Forms.Label
    Friend WithEvents txtCentroCosto As System.Windows.Forms.TextBox
    Friend WithEvents btnElimina As System.Windows.Forms.Button
    Friend WithEvents btnSalva As System.Windows.Forms.Button
    Friend WithEvents lblVarianti As System.Windows.Forms.Label
    Friend WithEvents dgVarianti As System.Windows.Forms.DataGridView
    Friend WithEvents btnAddVariante As System.Windows.Forms.Button
    Friend WithEvents btnModificaVariante As System.Windows.Forms.Button
    Friend WithEvents btnEliminaVariante As System.Windows.Forms.Button
End Class
