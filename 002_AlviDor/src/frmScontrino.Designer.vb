<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScontrino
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScontrino))
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblTitolo = New System.Windows.Forms.Label()
        Me.btnChiudi = New System.Windows.Forms.Button()
        Me.dgGrid = New System.Windows.Forms.DataGridView()
        Me.Descrizione = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Importo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.id_doc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.id_item = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblTavolo = New System.Windows.Forms.Label()
        Me.btnDateDown = New System.Windows.Forms.Button()
        Me.btnDateUp = New System.Windows.Forms.Button()
        Me.cSerialPort = New System.IO.Ports.SerialPort(Me.components)
        Me.pnlTop.SuspendLayout()
        CType(Me.dgGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlTop.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlTop.Controls.Add(Me.lblTitolo)
        Me.pnlTop.Controls.Add(Me.btnChiudi)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(713, 40)
        Me.pnlTop.TabIndex = 9
        '
        'lblTitolo
        '
        Me.lblTitolo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitolo.Font = New System.Drawing.Font("Verdana", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitolo.ForeColor = System.Drawing.Color.Black
        Me.lblTitolo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTitolo.Location = New System.Drawing.Point(0, 0)
        Me.lblTitolo.Name = "lblTitolo"
        Me.lblTitolo.Size = New System.Drawing.Size(669, 40)
        Me.lblTitolo.TabIndex = 37
        Me.lblTitolo.Text = "DETTAGLIO DOCUMENTO"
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
        Me.btnChiudi.Image = CType(resources.GetObject("btnChiudi.Image"), System.Drawing.Image)
        Me.btnChiudi.Location = New System.Drawing.Point(669, 0)
        Me.btnChiudi.Name = "btnChiudi"
        Me.btnChiudi.Size = New System.Drawing.Size(44, 40)
        Me.btnChiudi.TabIndex = 25
        Me.btnChiudi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnChiudi.UseVisualStyleBackColor = False
        '
        'dgGrid
        '
        Me.dgGrid.AllowUserToAddRows = False
        Me.dgGrid.AllowUserToDeleteRows = False
        Me.dgGrid.AllowUserToResizeColumns = False
        Me.dgGrid.AllowUserToResizeRows = False
        Me.dgGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgGrid.BackgroundColor = System.Drawing.Color.White
        Me.dgGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgGrid.ColumnHeadersHeight = 30
        Me.dgGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Descrizione, Me.Importo, Me.id_doc, Me.id_item})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgGrid.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgGrid.EnableHeadersVisualStyles = False
        Me.dgGrid.GridColor = System.Drawing.Color.Gainsboro
        Me.dgGrid.Location = New System.Drawing.Point(44, 68)
        Me.dgGrid.MultiSelect = False
        Me.dgGrid.Name = "dgGrid"
        Me.dgGrid.ReadOnly = True
        Me.dgGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgGrid.RowHeadersVisible = False
        Me.dgGrid.RowHeadersWidth = 30
        Me.dgGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgGrid.RowTemplate.Height = 30
        Me.dgGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgGrid.ShowCellErrors = False
        Me.dgGrid.ShowCellToolTips = False
        Me.dgGrid.ShowEditingIcon = False
        Me.dgGrid.ShowRowErrors = False
        Me.dgGrid.Size = New System.Drawing.Size(625, 605)
        Me.dgGrid.TabIndex = 3
        '
        'Descrizione
        '
        Me.Descrizione.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Descrizione.DefaultCellStyle = DataGridViewCellStyle3
        Me.Descrizione.HeaderText = "DESCRIZIONE"
        Me.Descrizione.Name = "Descrizione"
        Me.Descrizione.ReadOnly = True
        Me.Descrizione.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Importo
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.Format = "C2"
        Me.Importo.DefaultCellStyle = DataGridViewCellStyle5
        Me.Importo.HeaderText = "IMPORTO"
        Me.Importo.Name = "Importo"
        Me.Importo.ReadOnly = True
        Me.Importo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Importo.Width = 110
        '
        'id_doc
        '
        Me.id_doc.HeaderText = "id_doc"
        Me.id_doc.Name = "id_doc"
        Me.id_doc.ReadOnly = True
        Me.id_doc.Visible = False
        '
        'id_item
        '
        Me.id_item.HeaderText = "id_item"
        Me.id_item.Name = "id_item"
        Me.id_item.ReadOnly = True
        Me.id_item.Visible = False
        '
        'lblTavolo
        '
        Me.lblTavolo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTavolo.BackColor = System.Drawing.Color.Transparent
        Me.lblTavolo.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTavolo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.lblTavolo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTavolo.Location = New System.Drawing.Point(44, 45)
        Me.lblTavolo.Name = "lblTavolo"
        Me.lblTavolo.Size = New System.Drawing.Size(625, 20)
        Me.lblTavolo.TabIndex = 5
        Me.lblTavolo.Text = "TAVOLO"
        Me.lblTavolo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnDateDown
        '
        Me.btnDateDown.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnDateDown.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.btnDateDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnDateDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDateDown.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnDateDown.FlatAppearance.BorderSize = 0
        Me.btnDateDown.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnDateDown.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.btnDateDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDateDown.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDateDown.Image = CType(resources.GetObject("btnDateDown.Image"), System.Drawing.Image)
        Me.btnDateDown.Location = New System.Drawing.Point(8, 327)
        Me.btnDateDown.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnDateDown.Name = "btnDateDown"
        Me.btnDateDown.Size = New System.Drawing.Size(30, 45)
        Me.btnDateDown.TabIndex = 59
        Me.btnDateDown.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDateDown.UseVisualStyleBackColor = False
        '
        'btnDateUp
        '
        Me.btnDateUp.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnDateUp.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.btnDateUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnDateUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDateUp.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnDateUp.FlatAppearance.BorderSize = 0
        Me.btnDateUp.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnDateUp.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.btnDateUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDateUp.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDateUp.Image = CType(resources.GetObject("btnDateUp.Image"), System.Drawing.Image)
        Me.btnDateUp.Location = New System.Drawing.Point(675, 327)
        Me.btnDateUp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnDateUp.Name = "btnDateUp"
        Me.btnDateUp.Size = New System.Drawing.Size(30, 45)
        Me.btnDateUp.TabIndex = 58
        Me.btnDateUp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDateUp.UseVisualStyleBackColor = False
        '
        'frmScontrino
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(713, 698)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnDateDown)
        Me.Controls.Add(Me.btnDateUp)
        Me.Controls.Add(Me.dgGrid)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.lblTavolo)
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmScontrino"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.pnlTop.ResumeLayout(False)
        CType(Me.dgGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents btnChiudi As System.Windows.Forms.Button
    Friend WithEvents dgGrid As System.Windows.Forms.DataGridView
    Friend WithEvents lblTavolo As System.Windows.Forms.Label
    Friend WithEvents btnDateDown As System.Windows.Forms.Button
    Friend WithEvents btnDateUp As System.Windows.Forms.Button
    Friend WithEvents lblTitolo As System.Windows.Forms.Label
    Friend WithEvents Descrizione As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Importo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents id_doc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents id_item As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cSerialPort As System.IO.Ports.SerialPort
End Class
