<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTastieraNumerica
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTastieraNumerica))
        Me.btn0 = New System.Windows.Forms.Button()
        Me.btnPunto = New System.Windows.Forms.Button()
        Me.btn01 = New System.Windows.Forms.Button()
        Me.btn02 = New System.Windows.Forms.Button()
        Me.btn03 = New System.Windows.Forms.Button()
        Me.btn06 = New System.Windows.Forms.Button()
        Me.btn05 = New System.Windows.Forms.Button()
        Me.btn04 = New System.Windows.Forms.Button()
        Me.btn09 = New System.Windows.Forms.Button()
        Me.btn08 = New System.Windows.Forms.Button()
        Me.btn07 = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtDisplay = New System.Windows.Forms.TextBox()
        Me.btnPer = New System.Windows.Forms.Button()
        Me.btnPercentuale = New System.Windows.Forms.Button()
        Me.pnlTitolo = New System.Windows.Forms.Panel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblTitolo = New System.Windows.Forms.Label()
        Me.pnlCalc = New System.Windows.Forms.Panel()
        Me.lblDescrizione = New System.Windows.Forms.Label()
        Me.pnlTitolo.SuspendLayout()
        Me.pnlCalc.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn0
        '
        Me.btn0.BackColor = System.Drawing.Color.White
        Me.btn0.CausesValidation = False
        Me.btn0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn0.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btn0.FlatAppearance.BorderSize = 0
        Me.btn0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn0.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn0.Location = New System.Drawing.Point(1, 281)
        Me.btn0.Margin = New System.Windows.Forms.Padding(0)
        Me.btn0.Name = "btn0"
        Me.btn0.Size = New System.Drawing.Size(100, 80)
        Me.btn0.TabIndex = 14
        Me.btn0.Text = "0"
        Me.btn0.UseVisualStyleBackColor = False
        '
        'btnPunto
        '
        Me.btnPunto.BackColor = System.Drawing.Color.White
        Me.btnPunto.CausesValidation = False
        Me.btnPunto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPunto.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnPunto.FlatAppearance.BorderSize = 0
        Me.btnPunto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPunto.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnPunto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnPunto.Location = New System.Drawing.Point(102, 281)
        Me.btnPunto.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPunto.Name = "btnPunto"
        Me.btnPunto.Size = New System.Drawing.Size(201, 80)
        Me.btnPunto.TabIndex = 15
        Me.btnPunto.Text = "."
        Me.btnPunto.UseVisualStyleBackColor = False
        '
        'btn01
        '
        Me.btn01.BackColor = System.Drawing.Color.White
        Me.btn01.CausesValidation = False
        Me.btn01.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn01.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btn01.FlatAppearance.BorderSize = 0
        Me.btn01.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn01.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn01.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn01.Location = New System.Drawing.Point(1, 200)
        Me.btn01.Margin = New System.Windows.Forms.Padding(0)
        Me.btn01.Name = "btn01"
        Me.btn01.Size = New System.Drawing.Size(100, 80)
        Me.btn01.TabIndex = 10
        Me.btn01.Text = "1"
        Me.btn01.UseVisualStyleBackColor = False
        '
        'btn02
        '
        Me.btn02.BackColor = System.Drawing.Color.White
        Me.btn02.CausesValidation = False
        Me.btn02.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn02.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btn02.FlatAppearance.BorderSize = 0
        Me.btn02.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn02.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn02.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn02.Location = New System.Drawing.Point(102, 200)
        Me.btn02.Margin = New System.Windows.Forms.Padding(0)
        Me.btn02.Name = "btn02"
        Me.btn02.Size = New System.Drawing.Size(100, 80)
        Me.btn02.TabIndex = 11
        Me.btn02.Text = "2"
        Me.btn02.UseVisualStyleBackColor = False
        '
        'btn03
        '
        Me.btn03.BackColor = System.Drawing.Color.White
        Me.btn03.CausesValidation = False
        Me.btn03.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn03.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btn03.FlatAppearance.BorderSize = 0
        Me.btn03.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn03.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn03.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn03.Location = New System.Drawing.Point(203, 200)
        Me.btn03.Margin = New System.Windows.Forms.Padding(0)
        Me.btn03.Name = "btn03"
        Me.btn03.Size = New System.Drawing.Size(100, 80)
        Me.btn03.TabIndex = 12
        Me.btn03.Text = "3"
        Me.btn03.UseVisualStyleBackColor = False
        '
        'btn06
        '
        Me.btn06.BackColor = System.Drawing.Color.White
        Me.btn06.CausesValidation = False
        Me.btn06.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn06.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btn06.FlatAppearance.BorderSize = 0
        Me.btn06.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn06.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn06.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn06.Location = New System.Drawing.Point(203, 119)
        Me.btn06.Margin = New System.Windows.Forms.Padding(0)
        Me.btn06.Name = "btn06"
        Me.btn06.Size = New System.Drawing.Size(100, 80)
        Me.btn06.TabIndex = 8
        Me.btn06.Text = "6"
        Me.btn06.UseVisualStyleBackColor = False
        '
        'btn05
        '
        Me.btn05.BackColor = System.Drawing.Color.White
        Me.btn05.CausesValidation = False
        Me.btn05.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn05.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btn05.FlatAppearance.BorderSize = 0
        Me.btn05.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn05.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn05.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn05.Location = New System.Drawing.Point(102, 119)
        Me.btn05.Margin = New System.Windows.Forms.Padding(0)
        Me.btn05.Name = "btn05"
        Me.btn05.Size = New System.Drawing.Size(100, 80)
        Me.btn05.TabIndex = 7
        Me.btn05.Text = "5"
        Me.btn05.UseVisualStyleBackColor = False
        '
        'btn04
        '
        Me.btn04.BackColor = System.Drawing.Color.White
        Me.btn04.CausesValidation = False
        Me.btn04.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn04.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btn04.FlatAppearance.BorderSize = 0
        Me.btn04.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn04.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn04.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn04.Location = New System.Drawing.Point(1, 119)
        Me.btn04.Margin = New System.Windows.Forms.Padding(0)
        Me.btn04.Name = "btn04"
        Me.btn04.Size = New System.Drawing.Size(100, 80)
        Me.btn04.TabIndex = 6
        Me.btn04.Text = "4"
        Me.btn04.UseVisualStyleBackColor = False
        '
        'btn09
        '
        Me.btn09.BackColor = System.Drawing.Color.White
        Me.btn09.CausesValidation = False
        Me.btn09.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn09.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btn09.FlatAppearance.BorderSize = 0
        Me.btn09.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn09.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn09.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn09.Location = New System.Drawing.Point(203, 38)
        Me.btn09.Margin = New System.Windows.Forms.Padding(0)
        Me.btn09.Name = "btn09"
        Me.btn09.Size = New System.Drawing.Size(100, 80)
        Me.btn09.TabIndex = 4
        Me.btn09.Text = "9"
        Me.btn09.UseVisualStyleBackColor = False
        '
        'btn08
        '
        Me.btn08.BackColor = System.Drawing.Color.White
        Me.btn08.CausesValidation = False
        Me.btn08.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn08.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btn08.FlatAppearance.BorderSize = 0
        Me.btn08.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn08.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn08.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn08.Location = New System.Drawing.Point(102, 38)
        Me.btn08.Margin = New System.Windows.Forms.Padding(0)
        Me.btn08.Name = "btn08"
        Me.btn08.Size = New System.Drawing.Size(100, 80)
        Me.btn08.TabIndex = 3
        Me.btn08.Text = "8"
        Me.btn08.UseVisualStyleBackColor = False
        '
        'btn07
        '
        Me.btn07.BackColor = System.Drawing.Color.White
        Me.btn07.CausesValidation = False
        Me.btn07.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn07.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btn07.FlatAppearance.BorderSize = 0
        Me.btn07.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn07.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btn07.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn07.Location = New System.Drawing.Point(1, 38)
        Me.btn07.Margin = New System.Windows.Forms.Padding(0)
        Me.btn07.Name = "btn07"
        Me.btn07.Size = New System.Drawing.Size(100, 80)
        Me.btn07.TabIndex = 2
        Me.btn07.Text = "7"
        Me.btn07.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.btnOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOk.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnOk.FlatAppearance.BorderSize = 0
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnOk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnOk.Image = CType(resources.GetObject("btnOk.Image"), System.Drawing.Image)
        Me.btnOk.Location = New System.Drawing.Point(304, 281)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 80)
        Me.btnOk.TabIndex = 0
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.MistyRose
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnCancel.FlatAppearance.BorderSize = 0
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.Location = New System.Drawing.Point(304, 38)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 80)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'txtDisplay
        '
        Me.txtDisplay.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtDisplay.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDisplay.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtDisplay.Font = New System.Drawing.Font("Verdana", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDisplay.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtDisplay.Location = New System.Drawing.Point(0, 0)
        Me.txtDisplay.MaxLength = 8
        Me.txtDisplay.Name = "txtDisplay"
        Me.txtDisplay.ReadOnly = True
        Me.txtDisplay.Size = New System.Drawing.Size(405, 36)
        Me.txtDisplay.TabIndex = 1
        Me.txtDisplay.Text = "0,00"
        Me.txtDisplay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnPer
        '
        Me.btnPer.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnPer.CausesValidation = False
        Me.btnPer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPer.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnPer.FlatAppearance.BorderSize = 0
        Me.btnPer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPer.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnPer.Location = New System.Drawing.Point(304, 200)
        Me.btnPer.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPer.Name = "btnPer"
        Me.btnPer.Size = New System.Drawing.Size(100, 80)
        Me.btnPer.TabIndex = 13
        Me.btnPer.UseVisualStyleBackColor = False
        '
        'btnPercentuale
        '
        Me.btnPercentuale.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnPercentuale.CausesValidation = False
        Me.btnPercentuale.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPercentuale.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnPercentuale.FlatAppearance.BorderSize = 0
        Me.btnPercentuale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPercentuale.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPercentuale.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnPercentuale.Location = New System.Drawing.Point(304, 119)
        Me.btnPercentuale.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPercentuale.Name = "btnPercentuale"
        Me.btnPercentuale.Size = New System.Drawing.Size(100, 80)
        Me.btnPercentuale.TabIndex = 9
        Me.btnPercentuale.UseVisualStyleBackColor = False
        '
        'pnlTitolo
        '
        Me.pnlTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.pnlTitolo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlTitolo.Controls.Add(Me.btnClose)
        Me.pnlTitolo.Controls.Add(Me.lblTitolo)
        Me.pnlTitolo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitolo.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitolo.Name = "pnlTitolo"
        Me.pnlTitolo.Size = New System.Drawing.Size(498, 60)
        Me.pnlTitolo.TabIndex = 17
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Transparent
        Me.btnClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnClose.CausesValidation = False
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnClose.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnClose.FlatAppearance.BorderSize = 0
        Me.btnClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gainsboro
        Me.btnClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gainsboro
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.Location = New System.Drawing.Point(438, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(60, 60)
        Me.btnClose.TabIndex = 0
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'lblTitolo
        '
        Me.lblTitolo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitolo.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitolo.ForeColor = System.Drawing.Color.White
        Me.lblTitolo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTitolo.Location = New System.Drawing.Point(0, 0)
        Me.lblTitolo.Name = "lblTitolo"
        Me.lblTitolo.Size = New System.Drawing.Size(498, 60)
        Me.lblTitolo.TabIndex = 17
        Me.lblTitolo.Text = "TASTIERA"
        Me.lblTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlCalc
        '
        Me.pnlCalc.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlCalc.Controls.Add(Me.txtDisplay)
        Me.pnlCalc.Controls.Add(Me.btn0)
        Me.pnlCalc.Controls.Add(Me.btnPercentuale)
        Me.pnlCalc.Controls.Add(Me.btn01)
        Me.pnlCalc.Controls.Add(Me.btn02)
        Me.pnlCalc.Controls.Add(Me.btnCancel)
        Me.pnlCalc.Controls.Add(Me.btn03)
        Me.pnlCalc.Controls.Add(Me.btn09)
        Me.pnlCalc.Controls.Add(Me.btnPunto)
        Me.pnlCalc.Controls.Add(Me.btn08)
        Me.pnlCalc.Controls.Add(Me.btnPer)
        Me.pnlCalc.Controls.Add(Me.btn07)
        Me.pnlCalc.Controls.Add(Me.btnOk)
        Me.pnlCalc.Controls.Add(Me.btn06)
        Me.pnlCalc.Controls.Add(Me.btn04)
        Me.pnlCalc.Controls.Add(Me.btn05)
        Me.pnlCalc.Location = New System.Drawing.Point(44, 96)
        Me.pnlCalc.Name = "pnlCalc"
        Me.pnlCalc.Size = New System.Drawing.Size(405, 362)
        Me.pnlCalc.TabIndex = 18
        '
        'lblDescrizione
        '
        Me.lblDescrizione.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescrizione.ForeColor = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDescrizione.Location = New System.Drawing.Point(12, 74)
        Me.lblDescrizione.Name = "lblDescrizione"
        Me.lblDescrizione.Size = New System.Drawing.Size(474, 16)
        Me.lblDescrizione.TabIndex = 19
        Me.lblDescrizione.Text = "PRIMA DI INSERIRE L'IMPORTO, CHIEDERE IL PREZZO ALL'OPERATORE"
        Me.lblDescrizione.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmTastieraNumerica
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(498, 478)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblDescrizione)
        Me.Controls.Add(Me.pnlCalc)
        Me.Controls.Add(Me.pnlTitolo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTastieraNumerica"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.pnlTitolo.ResumeLayout(False)
        Me.pnlCalc.ResumeLayout(False)
        Me.pnlCalc.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn0 As System.Windows.Forms.Button
    Friend WithEvents btnPunto As System.Windows.Forms.Button
    Friend WithEvents btn01 As System.Windows.Forms.Button
    Friend WithEvents btn02 As System.Windows.Forms.Button
    Friend WithEvents btn03 As System.Windows.Forms.Button
    Friend WithEvents btn06 As System.Windows.Forms.Button
    Friend WithEvents btn05 As System.Windows.Forms.Button
    Friend WithEvents btn04 As System.Windows.Forms.Button
    Friend WithEvents btn09 As System.Windows.Forms.Button
    Friend WithEvents btn08 As System.Windows.Forms.Button
    Friend WithEvents btn07 As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtDisplay As System.Windows.Forms.TextBox
    Friend WithEvents btnPer As System.Windows.Forms.Button
    Friend WithEvents btnPercentuale As System.Windows.Forms.Button
    Friend WithEvents pnlTitolo As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblTitolo As System.Windows.Forms.Label
    Friend WithEvents pnlCalc As System.Windows.Forms.Panel
    Friend WithEvents lblDescrizione As System.Windows.Forms.Label

End Class
