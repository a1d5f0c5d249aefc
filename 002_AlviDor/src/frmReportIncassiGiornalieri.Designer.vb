<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportIncassiGiornalieri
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
        Dim DataGridViewCellStyleImporto As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyleNumero As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblTitolo = New System.Windows.Forms.Label()
        Me.btnChiudi = New System.Windows.Forms.Button()
        Me.lblData = New System.Windows.Forms.Label()
        Me.dtData = New System.Windows.Forms.DateTimePicker()
        Me.dgIncassi = New System.Windows.Forms.DataGridView()
        Me.colDescrizione = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNumero = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colImporto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblTotale = New System.Windows.Forms.Label()
        Me.pnlTop.SuspendLayout()
        CType(Me.dgIncassi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.pnlTop.Controls.Add(Me.lblTitolo)
        Me.pnlTop.Controls.Add(Me.btnChiudi)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(700, 40)
        Me.pnlTop.TabIndex = 0
        '
        'lblTitolo
        '
        Me.lblTitolo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitolo.Font = New System.Drawing.Font("Verdana", 12.75!, System.Drawing.FontStyle.Bold)
        Me.lblTitolo.ForeColor = System.Drawing.Color.White
        Me.lblTitolo.Location = New System.Drawing.Point(0, 0)
        Me.lblTitolo.Name = "lblTitolo"
        Me.lblTitolo.Size = New System.Drawing.Size(650, 40)
        Me.lblTitolo.TabIndex = 0
        Me.lblTitolo.Text = "INCASSI GIORNALIERI"
        Me.lblTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnChiudi
        '
        Me.btnChiudi.BackColor = System.Drawing.Color.Transparent
        Me.btnChiudi.CausesValidation = False
        Me.btnChiudi.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChiudi.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnChiudi.FlatAppearance.BorderSize = 0
        Me.btnChiudi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChiudi.Font = New System.Drawing.Font("Verdana", 12.75!, System.Drawing.FontStyle.Bold)
        Me.btnChiudi.ForeColor = System.Drawing.Color.White
        Me.btnChiudi.Location = New System.Drawing.Point(650, 0)
        Me.btnChiudi.Name = "btnChiudi"
        Me.btnChiudi.Size = New System.Drawing.Size(50, 40)
        Me.btnChiudi.TabIndex = 1
        Me.btnChiudi.TabStop = False
        Me.btnChiudi.Text = "X"
        Me.btnChiudi.UseVisualStyleBackColor = False
        '
        'lblData
        '
        Me.lblData.BackColor = System.Drawing.Color.Transparent
        Me.lblData.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblData.ForeColor = System.Drawing.Color.Black
        Me.lblData.Location = New System.Drawing.Point(15, 55)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(120, 36)
        Me.lblData.TabIndex = 1
        Me.lblData.Text = "Giorno"
        Me.lblData.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtData
        '
        Me.dtData.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold)
        Me.dtData.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtData.Location = New System.Drawing.Point(145, 55)
        Me.dtData.Name = "dtData"
        Me.dtData.Size = New System.Drawing.Size(220, 33)
        Me.dtData.TabIndex = 2
        '
        'dgIncassi
        '
        Me.dgIncassi.AllowUserToAddRows = False
        Me.dgIncassi.AllowUserToDeleteRows = False
        Me.dgIncassi.AllowUserToResizeRows = False
        Me.dgIncassi.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgIncassi.BackgroundColor = System.Drawing.Color.White
        Me.dgIncassi.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgIncassi.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDescrizione, Me.colNumero, Me.colImporto})
        Me.dgIncassi.Location = New System.Drawing.Point(15, 105)
        Me.dgIncassi.MultiSelect = False
        Me.dgIncassi.Name = "dgIncassi"
        Me.dgIncassi.ReadOnly = True
        Me.dgIncassi.RowHeadersVisible = False
        Me.dgIncassi.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgIncassi.Size = New System.Drawing.Size(670, 420)
        Me.dgIncassi.TabIndex = 3
        Me.dgIncassi.TabStop = False
        '
        'colDescrizione
        '
        Me.colDescrizione.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDescrizione.HeaderText = "DESCRIZIONE"
        Me.colDescrizione.Name = "colDescrizione"
        Me.colDescrizione.ReadOnly = True
        Me.colDescrizione.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colNumero
        '
        DataGridViewCellStyleNumero.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colNumero.DefaultCellStyle = DataGridViewCellStyleNumero
        Me.colNumero.HeaderText = "N."
        Me.colNumero.Name = "colNumero"
        Me.colNumero.ReadOnly = True
        Me.colNumero.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNumero.Width = 90
        '
        'colImporto
        '
        DataGridViewCellStyleImporto.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colImporto.DefaultCellStyle = DataGridViewCellStyleImporto
        Me.colImporto.HeaderText = "IMPORTO"
        Me.colImporto.Name = "colImporto"
        Me.colImporto.ReadOnly = True
        Me.colImporto.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colImporto.Width = 160
        '
        'lblTotale
        '
        Me.lblTotale.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotale.BackColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.lblTotale.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblTotale.ForeColor = System.Drawing.Color.White
        Me.lblTotale.Location = New System.Drawing.Point(15, 535)
        Me.lblTotale.Name = "lblTotale"
        Me.lblTotale.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.lblTotale.Size = New System.Drawing.Size(670, 50)
        Me.lblTotale.TabIndex = 4
        Me.lblTotale.Text = "TOTALE INCASSATO € 0,00"
        Me.lblTotale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmReportIncassiGiornalieri
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(700, 600)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblTotale)
        Me.Controls.Add(Me.dgIncassi)
        Me.Controls.Add(Me.dtData)
        Me.Controls.Add(Me.lblData)
        Me.Controls.Add(Me.pnlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReportIncassiGiornalieri"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.pnlTop.ResumeLayout(False)
        CType(Me.dgIncassi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblTitolo As System.Windows.Forms.Label
    Friend WithEvents btnChiudi As System.Windows.Forms.Button
    Friend WithEvents lblData As System.Windows.Forms.Label
    Friend WithEvents dtData As System.Windows.Forms.DateTimePicker
    Friend WithEvents dgIncassi As System.Windows.Forms.DataGridView
    Friend WithEvents colDescrizione As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNumero As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colImporto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblTotale As System.Windows.Forms.Label
End Class
