<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKPayStripe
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKPayStripe))
        Me.pnlTitolo = New System.Windows.Forms.Panel()
        Me.btnChiudi = New System.Windows.Forms.Button()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblPay = New System.Windows.Forms.Label()
        Me.txtCardNumber = New System.Windows.Forms.TextBox()
        Me.txtCardCvc = New System.Windows.Forms.TextBox()
        Me.lblCardNumber = New System.Windows.Forms.Label()
        Me.lblCardMonth = New System.Windows.Forms.Label()
        Me.txtCardMonth = New System.Windows.Forms.ComboBox()
        Me.lblCardYear = New System.Windows.Forms.Label()
        Me.txtCardYear = New System.Windows.Forms.ComboBox()
        Me.lblCardCVC = New System.Windows.Forms.Label()
        Me.pnlCalc = New System.Windows.Forms.Panel()
        Me.btn0 = New System.Windows.Forms.Button()
        Me.btn01 = New System.Windows.Forms.Button()
        Me.btn02 = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btn03 = New System.Windows.Forms.Button()
        Me.btn09 = New System.Windows.Forms.Button()
        Me.btn08 = New System.Windows.Forms.Button()
        Me.btn07 = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btn06 = New System.Windows.Forms.Button()
        Me.btn04 = New System.Windows.Forms.Button()
        Me.btn05 = New System.Windows.Forms.Button()
        Me.pnlTitolo.SuspendLayout()
        Me.pnlCalc.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTitolo
        '
        Me.pnlTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.pnlTitolo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlTitolo.Controls.Add(Me.btnChiudi)
        Me.pnlTitolo.Controls.Add(Me.lblTitle)
        Me.pnlTitolo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitolo.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitolo.Name = "pnlTitolo"
        Me.pnlTitolo.Size = New System.Drawing.Size(678, 40)
        Me.pnlTitolo.TabIndex = 1
        '
        'btnChiudi
        '
        Me.btnChiudi.BackColor = System.Drawing.Color.Transparent
        Me.btnChiudi.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnChiudi.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnChiudi.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnChiudi.FlatAppearance.BorderSize = 0
        Me.btnChiudi.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnChiudi.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnChiudi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChiudi.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChiudi.Image = CType(resources.GetObject("btnChiudi.Image"), System.Drawing.Image)
        Me.btnChiudi.Location = New System.Drawing.Point(628, 0)
        Me.btnChiudi.Name = "btnChiudi"
        Me.btnChiudi.Size = New System.Drawing.Size(50, 40)
        Me.btnChiudi.TabIndex = 1
        Me.btnChiudi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnChiudi.UseVisualStyleBackColor = False
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI Semibold", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(678, 40)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "PAGAMENTO CON CARTA DI CREDITO"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPay
        '
        Me.lblPay.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblPay.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPay.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPay.ForeColor = System.Drawing.Color.White
        Me.lblPay.Location = New System.Drawing.Point(12, 260)
        Me.lblPay.Name = "lblPay"
        Me.lblPay.Size = New System.Drawing.Size(428, 60)
        Me.lblPay.TabIndex = 9
        Me.lblPay.Text = "PAGA CON CARTA DI CREDITO"
        Me.lblPay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCardNumber
        '
        Me.txtCardNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCardNumber.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCardNumber.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.txtCardNumber.Location = New System.Drawing.Point(12, 83)
        Me.txtCardNumber.MaxLength = 16
        Me.txtCardNumber.Name = "txtCardNumber"
        Me.txtCardNumber.Size = New System.Drawing.Size(428, 33)
        Me.txtCardNumber.TabIndex = 1
        Me.txtCardNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCardCvc
        '
        Me.txtCardCvc.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCardCvc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.txtCardCvc.Location = New System.Drawing.Point(342, 152)
        Me.txtCardCvc.MaxLength = 3
        Me.txtCardCvc.Name = "txtCardCvc"
        Me.txtCardCvc.Size = New System.Drawing.Size(98, 33)
        Me.txtCardCvc.TabIndex = 7
        Me.txtCardCvc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCardNumber
        '
        Me.lblCardNumber.AutoSize = True
        Me.lblCardNumber.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCardNumber.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.lblCardNumber.Location = New System.Drawing.Point(9, 64)
        Me.lblCardNumber.Name = "lblCardNumber"
        Me.lblCardNumber.Size = New System.Drawing.Size(139, 16)
        Me.lblCardNumber.TabIndex = 0
        Me.lblCardNumber.Text = "NUMERO DI CARTA"
        '
        'lblCardMonth
        '
        Me.lblCardMonth.AutoSize = True
        Me.lblCardMonth.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCardMonth.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.lblCardMonth.Location = New System.Drawing.Point(9, 133)
        Me.lblCardMonth.Name = "lblCardMonth"
        Me.lblCardMonth.Size = New System.Drawing.Size(46, 16)
        Me.lblCardMonth.TabIndex = 2
        Me.lblCardMonth.Text = "MESE"
        '
        'txtCardMonth
        '
        Me.txtCardMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtCardMonth.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtCardMonth.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold)
        Me.txtCardMonth.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.txtCardMonth.FormattingEnabled = True
        Me.txtCardMonth.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12"})
        Me.txtCardMonth.Location = New System.Drawing.Point(12, 152)
        Me.txtCardMonth.Name = "txtCardMonth"
        Me.txtCardMonth.Size = New System.Drawing.Size(108, 33)
        Me.txtCardMonth.TabIndex = 3
        '
        'lblCardYear
        '
        Me.lblCardYear.AutoSize = True
        Me.lblCardYear.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCardYear.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.lblCardYear.Location = New System.Drawing.Point(128, 133)
        Me.lblCardYear.Name = "lblCardYear"
        Me.lblCardYear.Size = New System.Drawing.Size(48, 16)
        Me.lblCardYear.TabIndex = 4
        Me.lblCardYear.Text = "ANNO"
        '
        'txtCardYear
        '
        Me.txtCardYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtCardYear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtCardYear.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold)
        Me.txtCardYear.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.txtCardYear.FormattingEnabled = True
        Me.txtCardYear.Items.AddRange(New Object() {"2020", "2021", "2022", "2023", "2024", "2025", "2026", "2027", "2028", "2029", "2030"})
        Me.txtCardYear.Location = New System.Drawing.Point(131, 152)
        Me.txtCardYear.Name = "txtCardYear"
        Me.txtCardYear.Size = New System.Drawing.Size(108, 33)
        Me.txtCardYear.TabIndex = 5
        '
        'lblCardCVC
        '
        Me.lblCardCVC.AutoSize = True
        Me.lblCardCVC.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCardCVC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.lblCardCVC.Location = New System.Drawing.Point(339, 133)
        Me.lblCardCVC.Name = "lblCardCVC"
        Me.lblCardCVC.Size = New System.Drawing.Size(37, 16)
        Me.lblCardCVC.TabIndex = 6
        Me.lblCardCVC.Text = "CVC"
        '
        'pnlCalc
        '
        Me.pnlCalc.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlCalc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCalc.Controls.Add(Me.btn0)
        Me.pnlCalc.Controls.Add(Me.btn01)
        Me.pnlCalc.Controls.Add(Me.btn02)
        Me.pnlCalc.Controls.Add(Me.btnCancel)
        Me.pnlCalc.Controls.Add(Me.btn03)
        Me.pnlCalc.Controls.Add(Me.btn09)
        Me.pnlCalc.Controls.Add(Me.btn08)
        Me.pnlCalc.Controls.Add(Me.btn07)
        Me.pnlCalc.Controls.Add(Me.btnOk)
        Me.pnlCalc.Controls.Add(Me.btn06)
        Me.pnlCalc.Controls.Add(Me.btn04)
        Me.pnlCalc.Controls.Add(Me.btn05)
        Me.pnlCalc.Location = New System.Drawing.Point(456, 82)
        Me.pnlCalc.Name = "pnlCalc"
        Me.pnlCalc.Size = New System.Drawing.Size(208, 238)
        Me.pnlCalc.TabIndex = 8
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
        Me.btn0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btn0.Location = New System.Drawing.Point(1, 178)
        Me.btn0.Margin = New System.Windows.Forms.Padding(0)
        Me.btn0.Name = "btn0"
        Me.btn0.Size = New System.Drawing.Size(68, 58)
        Me.btn0.TabIndex = 14
        Me.btn0.Text = "0"
        Me.btn0.UseVisualStyleBackColor = False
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
        Me.btn01.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btn01.Location = New System.Drawing.Point(1, 119)
        Me.btn01.Margin = New System.Windows.Forms.Padding(0)
        Me.btn01.Name = "btn01"
        Me.btn01.Size = New System.Drawing.Size(68, 58)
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
        Me.btn02.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btn02.Location = New System.Drawing.Point(70, 119)
        Me.btn02.Margin = New System.Windows.Forms.Padding(0)
        Me.btn02.Name = "btn02"
        Me.btn02.Size = New System.Drawing.Size(68, 58)
        Me.btn02.TabIndex = 11
        Me.btn02.Text = "2"
        Me.btn02.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnCancel.FlatAppearance.BorderSize = 0
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.Location = New System.Drawing.Point(138, 178)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(68, 59)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.UseVisualStyleBackColor = False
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
        Me.btn03.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btn03.Location = New System.Drawing.Point(139, 119)
        Me.btn03.Margin = New System.Windows.Forms.Padding(0)
        Me.btn03.Name = "btn03"
        Me.btn03.Size = New System.Drawing.Size(68, 58)
        Me.btn03.TabIndex = 12
        Me.btn03.Text = "3"
        Me.btn03.UseVisualStyleBackColor = False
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
        Me.btn09.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btn09.Location = New System.Drawing.Point(139, 1)
        Me.btn09.Margin = New System.Windows.Forms.Padding(0)
        Me.btn09.Name = "btn09"
        Me.btn09.Size = New System.Drawing.Size(68, 58)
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
        Me.btn08.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btn08.Location = New System.Drawing.Point(70, 1)
        Me.btn08.Margin = New System.Windows.Forms.Padding(0)
        Me.btn08.Name = "btn08"
        Me.btn08.Size = New System.Drawing.Size(68, 58)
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
        Me.btn07.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btn07.Location = New System.Drawing.Point(1, 1)
        Me.btn07.Margin = New System.Windows.Forms.Padding(0)
        Me.btn07.Name = "btn07"
        Me.btn07.Size = New System.Drawing.Size(68, 58)
        Me.btn07.TabIndex = 2
        Me.btn07.Text = "7"
        Me.btn07.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOk.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnOk.FlatAppearance.BorderSize = 0
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnOk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(175, Byte), Integer))
        Me.btnOk.Image = CType(resources.GetObject("btnOk.Image"), System.Drawing.Image)
        Me.btnOk.Location = New System.Drawing.Point(69, 178)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(69, 58)
        Me.btnOk.TabIndex = 0
        Me.btnOk.UseVisualStyleBackColor = False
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
        Me.btn06.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btn06.Location = New System.Drawing.Point(139, 60)
        Me.btn06.Margin = New System.Windows.Forms.Padding(0)
        Me.btn06.Name = "btn06"
        Me.btn06.Size = New System.Drawing.Size(68, 58)
        Me.btn06.TabIndex = 8
        Me.btn06.Text = "6"
        Me.btn06.UseVisualStyleBackColor = False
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
        Me.btn04.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btn04.Location = New System.Drawing.Point(1, 60)
        Me.btn04.Margin = New System.Windows.Forms.Padding(0)
        Me.btn04.Name = "btn04"
        Me.btn04.Size = New System.Drawing.Size(68, 58)
        Me.btn04.TabIndex = 6
        Me.btn04.Text = "4"
        Me.btn04.UseVisualStyleBackColor = False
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
        Me.btn05.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btn05.Location = New System.Drawing.Point(70, 60)
        Me.btn05.Margin = New System.Windows.Forms.Padding(0)
        Me.btn05.Name = "btn05"
        Me.btn05.Size = New System.Drawing.Size(68, 58)
        Me.btn05.TabIndex = 7
        Me.btn05.Text = "5"
        Me.btn05.UseVisualStyleBackColor = False
        '
        'frmKPayStripe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(678, 333)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlCalc)
        Me.Controls.Add(Me.txtCardYear)
        Me.Controls.Add(Me.txtCardMonth)
        Me.Controls.Add(Me.lblCardCVC)
        Me.Controls.Add(Me.lblCardYear)
        Me.Controls.Add(Me.lblCardMonth)
        Me.Controls.Add(Me.lblCardNumber)
        Me.Controls.Add(Me.txtCardCvc)
        Me.Controls.Add(Me.txtCardNumber)
        Me.Controls.Add(Me.lblPay)
        Me.Controls.Add(Me.pnlTitolo)
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(680, 335)
        Me.Name = "frmKPayStripe"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TopMost = True
        Me.pnlTitolo.ResumeLayout(False)
        Me.pnlCalc.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnlTitolo As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblPay As System.Windows.Forms.Label
    Friend WithEvents btnChiudi As System.Windows.Forms.Button
    Friend WithEvents txtCardNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtCardCvc As System.Windows.Forms.TextBox
    Friend WithEvents lblCardNumber As System.Windows.Forms.Label
    Friend WithEvents lblCardMonth As System.Windows.Forms.Label
    Friend WithEvents txtCardMonth As System.Windows.Forms.ComboBox
    Friend WithEvents lblCardYear As System.Windows.Forms.Label
    Friend WithEvents txtCardYear As System.Windows.Forms.ComboBox
    Friend WithEvents lblCardCVC As System.Windows.Forms.Label
    Friend WithEvents pnlCalc As System.Windows.Forms.Panel
    Friend WithEvents btn0 As System.Windows.Forms.Button
    Friend WithEvents btn01 As System.Windows.Forms.Button
    Friend WithEvents btn02 As System.Windows.Forms.Button
    Friend WithEvents btn03 As System.Windows.Forms.Button
    Friend WithEvents btn09 As System.Windows.Forms.Button
    Friend WithEvents btn08 As System.Windows.Forms.Button
    Friend WithEvents btn07 As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btn06 As System.Windows.Forms.Button
    Friend WithEvents btn04 As System.Windows.Forms.Button
    Friend WithEvents btn05 As System.Windows.Forms.Button
    Friend WithEvents btnCancel As Button
End Class
