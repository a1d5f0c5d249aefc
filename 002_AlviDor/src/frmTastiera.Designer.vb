<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTastiera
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
        Me.pnlTitolo = New System.Windows.Forms.Panel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblTitolo = New System.Windows.Forms.Label()
        Me.txtDisplay = New System.Windows.Forms.TextBox()
        Me.pnlTasti = New System.Windows.Forms.Panel()
        Me.btn01 = New System.Windows.Forms.Button()
        Me.btn02 = New System.Windows.Forms.Button()
        Me.btn03 = New System.Windows.Forms.Button()
        Me.btn04 = New System.Windows.Forms.Button()
        Me.btn05 = New System.Windows.Forms.Button()
        Me.btn06 = New System.Windows.Forms.Button()
        Me.btn07 = New System.Windows.Forms.Button()
        Me.btn08 = New System.Windows.Forms.Button()
        Me.btn09 = New System.Windows.Forms.Button()
        Me.btn0 = New System.Windows.Forms.Button()
        Me.btnApice = New System.Windows.Forms.Button()
        Me.btnBackspace = New System.Windows.Forms.Button()
        Me.btnQ = New System.Windows.Forms.Button()
        Me.btnW = New System.Windows.Forms.Button()
        Me.btnE = New System.Windows.Forms.Button()
        Me.btnR = New System.Windows.Forms.Button()
        Me.btnT = New System.Windows.Forms.Button()
        Me.btnY = New System.Windows.Forms.Button()
        Me.btnU = New System.Windows.Forms.Button()
        Me.btnI = New System.Windows.Forms.Button()
        Me.btnO = New System.Windows.Forms.Button()
        Me.btnP = New System.Windows.Forms.Button()
        Me.btnEgrave = New System.Windows.Forms.Button()
        Me.btnPiu = New System.Windows.Forms.Button()
        Me.btnA = New System.Windows.Forms.Button()
        Me.btnS = New System.Windows.Forms.Button()
        Me.btnD = New System.Windows.Forms.Button()
        Me.btnF = New System.Windows.Forms.Button()
        Me.btnG = New System.Windows.Forms.Button()
        Me.btnH = New System.Windows.Forms.Button()
        Me.btnJ = New System.Windows.Forms.Button()
        Me.btnK = New System.Windows.Forms.Button()
        Me.btnL = New System.Windows.Forms.Button()
        Me.btnOgrave = New System.Windows.Forms.Button()
        Me.btnAgrave = New System.Windows.Forms.Button()
        Me.btnUgrave = New System.Windows.Forms.Button()
        Me.btnMaiusc = New System.Windows.Forms.Button()
        Me.btnZ = New System.Windows.Forms.Button()
        Me.btnX = New System.Windows.Forms.Button()
        Me.btnC = New System.Windows.Forms.Button()
        Me.btnV = New System.Windows.Forms.Button()
        Me.btnB = New System.Windows.Forms.Button()
        Me.btnN = New System.Windows.Forms.Button()
        Me.btnM = New System.Windows.Forms.Button()
        Me.btnVirgola = New System.Windows.Forms.Button()
        Me.btnPunto = New System.Windows.Forms.Button()
        Me.btnMeno = New System.Windows.Forms.Button()
        Me.btnChiocciola = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSpazio = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.pnlTitolo.SuspendLayout()
        Me.pnlTasti.SuspendLayout()
        Me.SuspendLayout()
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
        Me.btn01.Location = New System.Drawing.Point(1, 1)
        Me.btn01.Margin = New System.Windows.Forms.Padding(0)
        Me.btn01.Name = "btn01"
        Me.btn01.Size = New System.Drawing.Size(72, 72)
        Me.btn01.TabIndex = 0
        Me.btn01.TabStop = False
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
        Me.btn02.Location = New System.Drawing.Point(74, 1)
        Me.btn02.Margin = New System.Windows.Forms.Padding(0)
        Me.btn02.Name = "btn02"
        Me.btn02.Size = New System.Drawing.Size(72, 72)
        Me.btn02.TabIndex = 1
        Me.btn02.TabStop = False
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
        Me.btn03.Location = New System.Drawing.Point(147, 1)
        Me.btn03.Margin = New System.Windows.Forms.Padding(0)
        Me.btn03.Name = "btn03"
        Me.btn03.Size = New System.Drawing.Size(72, 72)
        Me.btn03.TabIndex = 2
        Me.btn03.TabStop = False
        Me.btn03.Text = "3"
        Me.btn03.UseVisualStyleBackColor = False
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
        Me.btn04.Location = New System.Drawing.Point(220, 1)
        Me.btn04.Margin = New System.Windows.Forms.Padding(0)
        Me.btn04.Name = "btn04"
        Me.btn04.Size = New System.Drawing.Size(72, 72)
        Me.btn04.TabIndex = 3
        Me.btn04.TabStop = False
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
        Me.btn05.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn05.Location = New System.Drawing.Point(293, 1)
        Me.btn05.Margin = New System.Windows.Forms.Padding(0)
        Me.btn05.Name = "btn05"
        Me.btn05.Size = New System.Drawing.Size(72, 72)
        Me.btn05.TabIndex = 4
        Me.btn05.TabStop = False
        Me.btn05.Text = "5"
        Me.btn05.UseVisualStyleBackColor = False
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
        Me.btn06.Location = New System.Drawing.Point(366, 1)
        Me.btn06.Margin = New System.Windows.Forms.Padding(0)
        Me.btn06.Name = "btn06"
        Me.btn06.Size = New System.Drawing.Size(72, 72)
        Me.btn06.TabIndex = 5
        Me.btn06.TabStop = False
        Me.btn06.Text = "6"
        Me.btn06.UseVisualStyleBackColor = False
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
        Me.btn07.Location = New System.Drawing.Point(439, 1)
        Me.btn07.Margin = New System.Windows.Forms.Padding(0)
        Me.btn07.Name = "btn07"
        Me.btn07.Size = New System.Drawing.Size(72, 72)
        Me.btn07.TabIndex = 6
        Me.btn07.TabStop = False
        Me.btn07.Text = "7"
        Me.btn07.UseVisualStyleBackColor = False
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
        Me.btn08.Location = New System.Drawing.Point(512, 1)
        Me.btn08.Margin = New System.Windows.Forms.Padding(0)
        Me.btn08.Name = "btn08"
        Me.btn08.Size = New System.Drawing.Size(72, 72)
        Me.btn08.TabIndex = 7
        Me.btn08.TabStop = False
        Me.btn08.Text = "8"
        Me.btn08.UseVisualStyleBackColor = False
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
        Me.btn09.Location = New System.Drawing.Point(585, 1)
        Me.btn09.Margin = New System.Windows.Forms.Padding(0)
        Me.btn09.Name = "btn09"
        Me.btn09.Size = New System.Drawing.Size(72, 72)
        Me.btn09.TabIndex = 8
        Me.btn09.TabStop = False
        Me.btn09.Text = "9"
        Me.btn09.UseVisualStyleBackColor = False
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
        Me.btn0.Location = New System.Drawing.Point(658, 1)
        Me.btn0.Margin = New System.Windows.Forms.Padding(0)
        Me.btn0.Name = "btn0"
        Me.btn0.Size = New System.Drawing.Size(72, 72)
        Me.btn0.TabIndex = 9
        Me.btn0.TabStop = False
        Me.btn0.Text = "0"
        Me.btn0.UseVisualStyleBackColor = False
        '
        'btnApice
        '
        Me.btnApice.BackColor = System.Drawing.Color.White
        Me.btnApice.CausesValidation = False
        Me.btnApice.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnApice.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnApice.FlatAppearance.BorderSize = 0
        Me.btnApice.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnApice.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnApice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnApice.Location = New System.Drawing.Point(731, 1)
        Me.btnApice.Margin = New System.Windows.Forms.Padding(0)
        Me.btnApice.Name = "btnApice"
        Me.btnApice.Size = New System.Drawing.Size(72, 72)
        Me.btnApice.TabIndex = 10
        Me.btnApice.TabStop = False
        Me.btnApice.Text = "'"
        Me.btnApice.UseVisualStyleBackColor = False
        '
        'btnBackspace
        '
        Me.btnBackspace.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnBackspace.CausesValidation = False
        Me.btnBackspace.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBackspace.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnBackspace.FlatAppearance.BorderSize = 0
        Me.btnBackspace.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBackspace.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnBackspace.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnBackspace.Location = New System.Drawing.Point(804, 1)
        Me.btnBackspace.Margin = New System.Windows.Forms.Padding(0)
        Me.btnBackspace.Name = "btnBackspace"
        Me.btnBackspace.Size = New System.Drawing.Size(72, 72)
        Me.btnBackspace.TabIndex = 11
        Me.btnBackspace.TabStop = False
        Me.btnBackspace.Text = "←"
        Me.btnBackspace.UseVisualStyleBackColor = False
        '
        'btnQ
        '
        Me.btnQ.BackColor = System.Drawing.Color.White
        Me.btnQ.CausesValidation = False
        Me.btnQ.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnQ.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnQ.FlatAppearance.BorderSize = 0
        Me.btnQ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnQ.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnQ.Location = New System.Drawing.Point(1, 74)
        Me.btnQ.Margin = New System.Windows.Forms.Padding(0)
        Me.btnQ.Name = "btnQ"
        Me.btnQ.Size = New System.Drawing.Size(72, 72)
        Me.btnQ.TabIndex = 12
        Me.btnQ.TabStop = False
        Me.btnQ.Text = "q"
        Me.btnQ.UseVisualStyleBackColor = False
        '
        'btnW
        '
        Me.btnW.BackColor = System.Drawing.Color.White
        Me.btnW.CausesValidation = False
        Me.btnW.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnW.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnW.FlatAppearance.BorderSize = 0
        Me.btnW.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnW.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnW.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnW.Location = New System.Drawing.Point(74, 74)
        Me.btnW.Margin = New System.Windows.Forms.Padding(0)
        Me.btnW.Name = "btnW"
        Me.btnW.Size = New System.Drawing.Size(72, 72)
        Me.btnW.TabIndex = 13
        Me.btnW.TabStop = False
        Me.btnW.Text = "w"
        Me.btnW.UseVisualStyleBackColor = False
        '
        'btnE
        '
        Me.btnE.BackColor = System.Drawing.Color.White
        Me.btnE.CausesValidation = False
        Me.btnE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnE.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnE.FlatAppearance.BorderSize = 0
        Me.btnE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnE.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnE.Location = New System.Drawing.Point(147, 74)
        Me.btnE.Margin = New System.Windows.Forms.Padding(0)
        Me.btnE.Name = "btnE"
        Me.btnE.Size = New System.Drawing.Size(72, 72)
        Me.btnE.TabIndex = 14
        Me.btnE.TabStop = False
        Me.btnE.Text = "e"
        Me.btnE.UseVisualStyleBackColor = False
        '
        'btnR
        '
        Me.btnR.BackColor = System.Drawing.Color.White
        Me.btnR.CausesValidation = False
        Me.btnR.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnR.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnR.FlatAppearance.BorderSize = 0
        Me.btnR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnR.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnR.Location = New System.Drawing.Point(220, 74)
        Me.btnR.Margin = New System.Windows.Forms.Padding(0)
        Me.btnR.Name = "btnR"
        Me.btnR.Size = New System.Drawing.Size(72, 72)
        Me.btnR.TabIndex = 15
        Me.btnR.TabStop = False
        Me.btnR.Text = "r"
        Me.btnR.UseVisualStyleBackColor = False
        '
        'btnT
        '
        Me.btnT.BackColor = System.Drawing.Color.White
        Me.btnT.CausesValidation = False
        Me.btnT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnT.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnT.FlatAppearance.BorderSize = 0
        Me.btnT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnT.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnT.Location = New System.Drawing.Point(293, 74)
        Me.btnT.Margin = New System.Windows.Forms.Padding(0)
        Me.btnT.Name = "btnT"
        Me.btnT.Size = New System.Drawing.Size(72, 72)
        Me.btnT.TabIndex = 16
        Me.btnT.TabStop = False
        Me.btnT.Text = "t"
        Me.btnT.UseVisualStyleBackColor = False
        '
        'btnY
        '
        Me.btnY.BackColor = System.Drawing.Color.White
        Me.btnY.CausesValidation = False
        Me.btnY.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnY.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnY.FlatAppearance.BorderSize = 0
        Me.btnY.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnY.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnY.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnY.Location = New System.Drawing.Point(366, 74)
        Me.btnY.Margin = New System.Windows.Forms.Padding(0)
        Me.btnY.Name = "btnY"
        Me.btnY.Size = New System.Drawing.Size(72, 72)
        Me.btnY.TabIndex = 17
        Me.btnY.TabStop = False
        Me.btnY.Text = "y"
        Me.btnY.UseVisualStyleBackColor = False
        '
        'btnU
        '
        Me.btnU.BackColor = System.Drawing.Color.White
        Me.btnU.CausesValidation = False
        Me.btnU.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnU.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnU.FlatAppearance.BorderSize = 0
        Me.btnU.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnU.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnU.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnU.Location = New System.Drawing.Point(439, 74)
        Me.btnU.Margin = New System.Windows.Forms.Padding(0)
        Me.btnU.Name = "btnU"
        Me.btnU.Size = New System.Drawing.Size(72, 72)
        Me.btnU.TabIndex = 18
        Me.btnU.TabStop = False
        Me.btnU.Text = "u"
        Me.btnU.UseVisualStyleBackColor = False
        '
        'btnI
        '
        Me.btnI.BackColor = System.Drawing.Color.White
        Me.btnI.CausesValidation = False
        Me.btnI.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnI.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnI.FlatAppearance.BorderSize = 0
        Me.btnI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnI.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnI.Location = New System.Drawing.Point(512, 74)
        Me.btnI.Margin = New System.Windows.Forms.Padding(0)
        Me.btnI.Name = "btnI"
        Me.btnI.Size = New System.Drawing.Size(72, 72)
        Me.btnI.TabIndex = 19
        Me.btnI.TabStop = False
        Me.btnI.Text = "i"
        Me.btnI.UseVisualStyleBackColor = False
        '
        'btnO
        '
        Me.btnO.BackColor = System.Drawing.Color.White
        Me.btnO.CausesValidation = False
        Me.btnO.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnO.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnO.FlatAppearance.BorderSize = 0
        Me.btnO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnO.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnO.Location = New System.Drawing.Point(585, 74)
        Me.btnO.Margin = New System.Windows.Forms.Padding(0)
        Me.btnO.Name = "btnO"
        Me.btnO.Size = New System.Drawing.Size(72, 72)
        Me.btnO.TabIndex = 20
        Me.btnO.TabStop = False
        Me.btnO.Text = "o"
        Me.btnO.UseVisualStyleBackColor = False
        '
        'btnP
        '
        Me.btnP.BackColor = System.Drawing.Color.White
        Me.btnP.CausesValidation = False
        Me.btnP.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnP.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnP.FlatAppearance.BorderSize = 0
        Me.btnP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnP.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnP.Location = New System.Drawing.Point(658, 74)
        Me.btnP.Margin = New System.Windows.Forms.Padding(0)
        Me.btnP.Name = "btnP"
        Me.btnP.Size = New System.Drawing.Size(72, 72)
        Me.btnP.TabIndex = 21
        Me.btnP.TabStop = False
        Me.btnP.Text = "p"
        Me.btnP.UseVisualStyleBackColor = False
        '
        'btnEgrave
        '
        Me.btnEgrave.BackColor = System.Drawing.Color.White
        Me.btnEgrave.CausesValidation = False
        Me.btnEgrave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEgrave.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnEgrave.FlatAppearance.BorderSize = 0
        Me.btnEgrave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEgrave.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnEgrave.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnEgrave.Location = New System.Drawing.Point(731, 74)
        Me.btnEgrave.Margin = New System.Windows.Forms.Padding(0)
        Me.btnEgrave.Name = "btnEgrave"
        Me.btnEgrave.Size = New System.Drawing.Size(72, 72)
        Me.btnEgrave.TabIndex = 22
        Me.btnEgrave.TabStop = False
        Me.btnEgrave.Text = "è"
        Me.btnEgrave.UseVisualStyleBackColor = False
        '
        'btnPiu
        '
        Me.btnPiu.BackColor = System.Drawing.Color.White
        Me.btnPiu.CausesValidation = False
        Me.btnPiu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPiu.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnPiu.FlatAppearance.BorderSize = 0
        Me.btnPiu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPiu.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnPiu.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnPiu.Location = New System.Drawing.Point(804, 74)
        Me.btnPiu.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPiu.Name = "btnPiu"
        Me.btnPiu.Size = New System.Drawing.Size(72, 72)
        Me.btnPiu.TabIndex = 23
        Me.btnPiu.TabStop = False
        Me.btnPiu.Text = "+"
        Me.btnPiu.UseVisualStyleBackColor = False
        '
        'btnA
        '
        Me.btnA.BackColor = System.Drawing.Color.White
        Me.btnA.CausesValidation = False
        Me.btnA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnA.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnA.FlatAppearance.BorderSize = 0
        Me.btnA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnA.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnA.Location = New System.Drawing.Point(1, 147)
        Me.btnA.Margin = New System.Windows.Forms.Padding(0)
        Me.btnA.Name = "btnA"
        Me.btnA.Size = New System.Drawing.Size(72, 72)
        Me.btnA.TabIndex = 24
        Me.btnA.TabStop = False
        Me.btnA.Text = "a"
        Me.btnA.UseVisualStyleBackColor = False
        '
        'btnS
        '
        Me.btnS.BackColor = System.Drawing.Color.White
        Me.btnS.CausesValidation = False
        Me.btnS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnS.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnS.FlatAppearance.BorderSize = 0
        Me.btnS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnS.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnS.Location = New System.Drawing.Point(74, 147)
        Me.btnS.Margin = New System.Windows.Forms.Padding(0)
        Me.btnS.Name = "btnS"
        Me.btnS.Size = New System.Drawing.Size(72, 72)
        Me.btnS.TabIndex = 25
        Me.btnS.TabStop = False
        Me.btnS.Text = "s"
        Me.btnS.UseVisualStyleBackColor = False
        '
        'btnD
        '
        Me.btnD.BackColor = System.Drawing.Color.White
        Me.btnD.CausesValidation = False
        Me.btnD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnD.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnD.FlatAppearance.BorderSize = 0
        Me.btnD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnD.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnD.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnD.Location = New System.Drawing.Point(147, 147)
        Me.btnD.Margin = New System.Windows.Forms.Padding(0)
        Me.btnD.Name = "btnD"
        Me.btnD.Size = New System.Drawing.Size(72, 72)
        Me.btnD.TabIndex = 26
        Me.btnD.TabStop = False
        Me.btnD.Text = "d"
        Me.btnD.UseVisualStyleBackColor = False
        '
        'btnF
        '
        Me.btnF.BackColor = System.Drawing.Color.White
        Me.btnF.CausesValidation = False
        Me.btnF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnF.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnF.FlatAppearance.BorderSize = 0
        Me.btnF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnF.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnF.Location = New System.Drawing.Point(220, 147)
        Me.btnF.Margin = New System.Windows.Forms.Padding(0)
        Me.btnF.Name = "btnF"
        Me.btnF.Size = New System.Drawing.Size(72, 72)
        Me.btnF.TabIndex = 27
        Me.btnF.TabStop = False
        Me.btnF.Text = "f"
        Me.btnF.UseVisualStyleBackColor = False
        '
        'btnG
        '
        Me.btnG.BackColor = System.Drawing.Color.White
        Me.btnG.CausesValidation = False
        Me.btnG.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnG.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnG.FlatAppearance.BorderSize = 0
        Me.btnG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnG.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnG.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnG.Location = New System.Drawing.Point(293, 147)
        Me.btnG.Margin = New System.Windows.Forms.Padding(0)
        Me.btnG.Name = "btnG"
        Me.btnG.Size = New System.Drawing.Size(72, 72)
        Me.btnG.TabIndex = 28
        Me.btnG.TabStop = False
        Me.btnG.Text = "g"
        Me.btnG.UseVisualStyleBackColor = False
        '
        'btnH
        '
        Me.btnH.BackColor = System.Drawing.Color.White
        Me.btnH.CausesValidation = False
        Me.btnH.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnH.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnH.FlatAppearance.BorderSize = 0
        Me.btnH.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnH.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnH.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnH.Location = New System.Drawing.Point(366, 147)
        Me.btnH.Margin = New System.Windows.Forms.Padding(0)
        Me.btnH.Name = "btnH"
        Me.btnH.Size = New System.Drawing.Size(72, 72)
        Me.btnH.TabIndex = 29
        Me.btnH.TabStop = False
        Me.btnH.Text = "h"
        Me.btnH.UseVisualStyleBackColor = False
        '
        'btnJ
        '
        Me.btnJ.BackColor = System.Drawing.Color.White
        Me.btnJ.CausesValidation = False
        Me.btnJ.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnJ.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnJ.FlatAppearance.BorderSize = 0
        Me.btnJ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnJ.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnJ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnJ.Location = New System.Drawing.Point(439, 147)
        Me.btnJ.Margin = New System.Windows.Forms.Padding(0)
        Me.btnJ.Name = "btnJ"
        Me.btnJ.Size = New System.Drawing.Size(72, 72)
        Me.btnJ.TabIndex = 30
        Me.btnJ.TabStop = False
        Me.btnJ.Text = "j"
        Me.btnJ.UseVisualStyleBackColor = False
        '
        'btnK
        '
        Me.btnK.BackColor = System.Drawing.Color.White
        Me.btnK.CausesValidation = False
        Me.btnK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnK.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnK.FlatAppearance.BorderSize = 0
        Me.btnK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnK.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnK.Location = New System.Drawing.Point(512, 147)
        Me.btnK.Margin = New System.Windows.Forms.Padding(0)
        Me.btnK.Name = "btnK"
        Me.btnK.Size = New System.Drawing.Size(72, 72)
        Me.btnK.TabIndex = 31
        Me.btnK.TabStop = False
        Me.btnK.Text = "k"
        Me.btnK.UseVisualStyleBackColor = False
        '
        'btnL
        '
        Me.btnL.BackColor = System.Drawing.Color.White
        Me.btnL.CausesValidation = False
        Me.btnL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnL.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnL.FlatAppearance.BorderSize = 0
        Me.btnL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnL.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnL.Location = New System.Drawing.Point(585, 147)
        Me.btnL.Margin = New System.Windows.Forms.Padding(0)
        Me.btnL.Name = "btnL"
        Me.btnL.Size = New System.Drawing.Size(72, 72)
        Me.btnL.TabIndex = 32
        Me.btnL.TabStop = False
        Me.btnL.Text = "l"
        Me.btnL.UseVisualStyleBackColor = False
        '
        'btnOgrave
        '
        Me.btnOgrave.BackColor = System.Drawing.Color.White
        Me.btnOgrave.CausesValidation = False
        Me.btnOgrave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOgrave.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnOgrave.FlatAppearance.BorderSize = 0
        Me.btnOgrave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOgrave.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnOgrave.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnOgrave.Location = New System.Drawing.Point(658, 147)
        Me.btnOgrave.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOgrave.Name = "btnOgrave"
        Me.btnOgrave.Size = New System.Drawing.Size(72, 72)
        Me.btnOgrave.TabIndex = 33
        Me.btnOgrave.TabStop = False
        Me.btnOgrave.Text = "ò"
        Me.btnOgrave.UseVisualStyleBackColor = False
        '
        'btnAgrave
        '
        Me.btnAgrave.BackColor = System.Drawing.Color.White
        Me.btnAgrave.CausesValidation = False
        Me.btnAgrave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAgrave.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnAgrave.FlatAppearance.BorderSize = 0
        Me.btnAgrave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAgrave.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnAgrave.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnAgrave.Location = New System.Drawing.Point(731, 147)
        Me.btnAgrave.Margin = New System.Windows.Forms.Padding(0)
        Me.btnAgrave.Name = "btnAgrave"
        Me.btnAgrave.Size = New System.Drawing.Size(72, 72)
        Me.btnAgrave.TabIndex = 34
        Me.btnAgrave.TabStop = False
        Me.btnAgrave.Text = "à"
        Me.btnAgrave.UseVisualStyleBackColor = False
        '
        'btnUgrave
        '
        Me.btnUgrave.BackColor = System.Drawing.Color.White
        Me.btnUgrave.CausesValidation = False
        Me.btnUgrave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUgrave.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnUgrave.FlatAppearance.BorderSize = 0
        Me.btnUgrave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUgrave.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnUgrave.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnUgrave.Location = New System.Drawing.Point(804, 147)
        Me.btnUgrave.Margin = New System.Windows.Forms.Padding(0)
        Me.btnUgrave.Name = "btnUgrave"
        Me.btnUgrave.Size = New System.Drawing.Size(72, 72)
        Me.btnUgrave.TabIndex = 35
        Me.btnUgrave.TabStop = False
        Me.btnUgrave.Text = "ù"
        Me.btnUgrave.UseVisualStyleBackColor = False
        '
        'btnMaiusc
        '
        Me.btnMaiusc.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMaiusc.CausesValidation = False
        Me.btnMaiusc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMaiusc.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnMaiusc.FlatAppearance.BorderSize = 0
        Me.btnMaiusc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMaiusc.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnMaiusc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnMaiusc.Location = New System.Drawing.Point(1, 220)
        Me.btnMaiusc.Margin = New System.Windows.Forms.Padding(0)
        Me.btnMaiusc.Name = "btnMaiusc"
        Me.btnMaiusc.Size = New System.Drawing.Size(72, 72)
        Me.btnMaiusc.TabIndex = 36
        Me.btnMaiusc.TabStop = False
        Me.btnMaiusc.Text = "MAIUSC"
        Me.btnMaiusc.UseVisualStyleBackColor = False
        '
        'btnZ
        '
        Me.btnZ.BackColor = System.Drawing.Color.White
        Me.btnZ.CausesValidation = False
        Me.btnZ.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnZ.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnZ.FlatAppearance.BorderSize = 0
        Me.btnZ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnZ.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnZ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnZ.Location = New System.Drawing.Point(74, 220)
        Me.btnZ.Margin = New System.Windows.Forms.Padding(0)
        Me.btnZ.Name = "btnZ"
        Me.btnZ.Size = New System.Drawing.Size(72, 72)
        Me.btnZ.TabIndex = 37
        Me.btnZ.TabStop = False
        Me.btnZ.Text = "z"
        Me.btnZ.UseVisualStyleBackColor = False
        '
        'btnX
        '
        Me.btnX.BackColor = System.Drawing.Color.White
        Me.btnX.CausesValidation = False
        Me.btnX.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnX.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnX.FlatAppearance.BorderSize = 0
        Me.btnX.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnX.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnX.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnX.Location = New System.Drawing.Point(147, 220)
        Me.btnX.Margin = New System.Windows.Forms.Padding(0)
        Me.btnX.Name = "btnX"
        Me.btnX.Size = New System.Drawing.Size(72, 72)
        Me.btnX.TabIndex = 38
        Me.btnX.TabStop = False
        Me.btnX.Text = "x"
        Me.btnX.UseVisualStyleBackColor = False
        '
        'btnC
        '
        Me.btnC.BackColor = System.Drawing.Color.White
        Me.btnC.CausesValidation = False
        Me.btnC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnC.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnC.FlatAppearance.BorderSize = 0
        Me.btnC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnC.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnC.Location = New System.Drawing.Point(220, 220)
        Me.btnC.Margin = New System.Windows.Forms.Padding(0)
        Me.btnC.Name = "btnC"
        Me.btnC.Size = New System.Drawing.Size(72, 72)
        Me.btnC.TabIndex = 39
        Me.btnC.TabStop = False
        Me.btnC.Text = "c"
        Me.btnC.UseVisualStyleBackColor = False
        '
        'btnV
        '
        Me.btnV.BackColor = System.Drawing.Color.White
        Me.btnV.CausesValidation = False
        Me.btnV.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnV.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnV.FlatAppearance.BorderSize = 0
        Me.btnV.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnV.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnV.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnV.Location = New System.Drawing.Point(293, 220)
        Me.btnV.Margin = New System.Windows.Forms.Padding(0)
        Me.btnV.Name = "btnV"
        Me.btnV.Size = New System.Drawing.Size(72, 72)
        Me.btnV.TabIndex = 40
        Me.btnV.TabStop = False
        Me.btnV.Text = "v"
        Me.btnV.UseVisualStyleBackColor = False
        '
        'btnB
        '
        Me.btnB.BackColor = System.Drawing.Color.White
        Me.btnB.CausesValidation = False
        Me.btnB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnB.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnB.FlatAppearance.BorderSize = 0
        Me.btnB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnB.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnB.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnB.Location = New System.Drawing.Point(366, 220)
        Me.btnB.Margin = New System.Windows.Forms.Padding(0)
        Me.btnB.Name = "btnB"
        Me.btnB.Size = New System.Drawing.Size(72, 72)
        Me.btnB.TabIndex = 41
        Me.btnB.TabStop = False
        Me.btnB.Text = "b"
        Me.btnB.UseVisualStyleBackColor = False
        '
        'btnN
        '
        Me.btnN.BackColor = System.Drawing.Color.White
        Me.btnN.CausesValidation = False
        Me.btnN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnN.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnN.FlatAppearance.BorderSize = 0
        Me.btnN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnN.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnN.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnN.Location = New System.Drawing.Point(439, 220)
        Me.btnN.Margin = New System.Windows.Forms.Padding(0)
        Me.btnN.Name = "btnN"
        Me.btnN.Size = New System.Drawing.Size(72, 72)
        Me.btnN.TabIndex = 42
        Me.btnN.TabStop = False
        Me.btnN.Text = "n"
        Me.btnN.UseVisualStyleBackColor = False
        '
        'btnM
        '
        Me.btnM.BackColor = System.Drawing.Color.White
        Me.btnM.CausesValidation = False
        Me.btnM.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnM.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnM.FlatAppearance.BorderSize = 0
        Me.btnM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnM.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnM.Location = New System.Drawing.Point(512, 220)
        Me.btnM.Margin = New System.Windows.Forms.Padding(0)
        Me.btnM.Name = "btnM"
        Me.btnM.Size = New System.Drawing.Size(72, 72)
        Me.btnM.TabIndex = 43
        Me.btnM.TabStop = False
        Me.btnM.Text = "m"
        Me.btnM.UseVisualStyleBackColor = False
        '
        'btnVirgola
        '
        Me.btnVirgola.BackColor = System.Drawing.Color.White
        Me.btnVirgola.CausesValidation = False
        Me.btnVirgola.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnVirgola.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnVirgola.FlatAppearance.BorderSize = 0
        Me.btnVirgola.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVirgola.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnVirgola.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnVirgola.Location = New System.Drawing.Point(585, 220)
        Me.btnVirgola.Margin = New System.Windows.Forms.Padding(0)
        Me.btnVirgola.Name = "btnVirgola"
        Me.btnVirgola.Size = New System.Drawing.Size(72, 72)
        Me.btnVirgola.TabIndex = 44
        Me.btnVirgola.TabStop = False
        Me.btnVirgola.Text = ","
        Me.btnVirgola.UseVisualStyleBackColor = False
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
        Me.btnPunto.Location = New System.Drawing.Point(658, 220)
        Me.btnPunto.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPunto.Name = "btnPunto"
        Me.btnPunto.Size = New System.Drawing.Size(72, 72)
        Me.btnPunto.TabIndex = 45
        Me.btnPunto.TabStop = False
        Me.btnPunto.Text = "."
        Me.btnPunto.UseVisualStyleBackColor = False
        '
        'btnMeno
        '
        Me.btnMeno.BackColor = System.Drawing.Color.White
        Me.btnMeno.CausesValidation = False
        Me.btnMeno.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMeno.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnMeno.FlatAppearance.BorderSize = 0
        Me.btnMeno.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMeno.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnMeno.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnMeno.Location = New System.Drawing.Point(731, 220)
        Me.btnMeno.Margin = New System.Windows.Forms.Padding(0)
        Me.btnMeno.Name = "btnMeno"
        Me.btnMeno.Size = New System.Drawing.Size(72, 72)
        Me.btnMeno.TabIndex = 46
        Me.btnMeno.TabStop = False
        Me.btnMeno.Text = "-"
        Me.btnMeno.UseVisualStyleBackColor = False
        '
        'btnChiocciola
        '
        Me.btnChiocciola.BackColor = System.Drawing.Color.White
        Me.btnChiocciola.CausesValidation = False
        Me.btnChiocciola.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChiocciola.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnChiocciola.FlatAppearance.BorderSize = 0
        Me.btnChiocciola.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChiocciola.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnChiocciola.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnChiocciola.Location = New System.Drawing.Point(804, 220)
        Me.btnChiocciola.Margin = New System.Windows.Forms.Padding(0)
        Me.btnChiocciola.Name = "btnChiocciola"
        Me.btnChiocciola.Size = New System.Drawing.Size(72, 72)
        Me.btnChiocciola.TabIndex = 47
        Me.btnChiocciola.TabStop = False
        Me.btnChiocciola.Text = "@"
        Me.btnChiocciola.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.MistyRose
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnCancel.FlatAppearance.BorderSize = 0
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnCancel.Location = New System.Drawing.Point(1, 293)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(145, 72)
        Me.btnCancel.TabIndex = 48
        Me.btnCancel.TabStop = False
        Me.btnCancel.Text = "CANC"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSpazio
        '
        Me.btnSpazio.BackColor = System.Drawing.Color.White
        Me.btnSpazio.CausesValidation = False
        Me.btnSpazio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSpazio.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnSpazio.FlatAppearance.BorderSize = 0
        Me.btnSpazio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSpazio.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnSpazio.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnSpazio.Location = New System.Drawing.Point(147, 293)
        Me.btnSpazio.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSpazio.Name = "btnSpazio"
        Me.btnSpazio.Size = New System.Drawing.Size(583, 72)
        Me.btnSpazio.TabIndex = 49
        Me.btnSpazio.TabStop = False
        Me.btnSpazio.Text = ""
        Me.btnSpazio.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.btnOk.CausesValidation = False
        Me.btnOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOk.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnOk.FlatAppearance.BorderSize = 0
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnOk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnOk.Location = New System.Drawing.Point(731, 293)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(145, 72)
        Me.btnOk.TabIndex = 50
        Me.btnOk.TabStop = False
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'pnlTitolo
        '
        Me.pnlTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.pnlTitolo.Controls.Add(Me.btnClose)
        Me.pnlTitolo.Controls.Add(Me.lblTitolo)
        Me.pnlTitolo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitolo.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitolo.Name = "pnlTitolo"
        Me.pnlTitolo.Size = New System.Drawing.Size(897, 60)
        Me.pnlTitolo.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Transparent
        Me.btnClose.CausesValidation = False
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnClose.FlatAppearance.BorderSize = 0
        Me.btnClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gainsboro
        Me.btnClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gainsboro
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold)
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(837, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(60, 60)
        Me.btnClose.TabIndex = 1
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "X"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'lblTitolo
        '
        Me.lblTitolo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitolo.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitolo.ForeColor = System.Drawing.Color.White
        Me.lblTitolo.Location = New System.Drawing.Point(0, 0)
        Me.lblTitolo.Name = "lblTitolo"
        Me.lblTitolo.Size = New System.Drawing.Size(837, 60)
        Me.lblTitolo.TabIndex = 0
        Me.lblTitolo.Text = "TASTIERA"
        Me.lblTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDisplay
        '
        Me.txtDisplay.BackColor = System.Drawing.Color.White
        Me.txtDisplay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDisplay.Font = New System.Drawing.Font("Verdana", 21.75!, System.Drawing.FontStyle.Bold)
        Me.txtDisplay.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtDisplay.Location = New System.Drawing.Point(10, 70)
        Me.txtDisplay.MaxLength = 50
        Me.txtDisplay.Name = "txtDisplay"
        Me.txtDisplay.ReadOnly = True
        Me.txtDisplay.Size = New System.Drawing.Size(877, 43)
        Me.txtDisplay.TabIndex = 1
        Me.txtDisplay.TabStop = False
        Me.txtDisplay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlTasti
        '
        Me.pnlTasti.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlTasti.Controls.Add(Me.btn01)
        Me.pnlTasti.Controls.Add(Me.btn02)
        Me.pnlTasti.Controls.Add(Me.btn03)
        Me.pnlTasti.Controls.Add(Me.btn04)
        Me.pnlTasti.Controls.Add(Me.btn05)
        Me.pnlTasti.Controls.Add(Me.btn06)
        Me.pnlTasti.Controls.Add(Me.btn07)
        Me.pnlTasti.Controls.Add(Me.btn08)
        Me.pnlTasti.Controls.Add(Me.btn09)
        Me.pnlTasti.Controls.Add(Me.btn0)
        Me.pnlTasti.Controls.Add(Me.btnApice)
        Me.pnlTasti.Controls.Add(Me.btnBackspace)
        Me.pnlTasti.Controls.Add(Me.btnQ)
        Me.pnlTasti.Controls.Add(Me.btnW)
        Me.pnlTasti.Controls.Add(Me.btnE)
        Me.pnlTasti.Controls.Add(Me.btnR)
        Me.pnlTasti.Controls.Add(Me.btnT)
        Me.pnlTasti.Controls.Add(Me.btnY)
        Me.pnlTasti.Controls.Add(Me.btnU)
        Me.pnlTasti.Controls.Add(Me.btnI)
        Me.pnlTasti.Controls.Add(Me.btnO)
        Me.pnlTasti.Controls.Add(Me.btnP)
        Me.pnlTasti.Controls.Add(Me.btnEgrave)
        Me.pnlTasti.Controls.Add(Me.btnPiu)
        Me.pnlTasti.Controls.Add(Me.btnA)
        Me.pnlTasti.Controls.Add(Me.btnS)
        Me.pnlTasti.Controls.Add(Me.btnD)
        Me.pnlTasti.Controls.Add(Me.btnF)
        Me.pnlTasti.Controls.Add(Me.btnG)
        Me.pnlTasti.Controls.Add(Me.btnH)
        Me.pnlTasti.Controls.Add(Me.btnJ)
        Me.pnlTasti.Controls.Add(Me.btnK)
        Me.pnlTasti.Controls.Add(Me.btnL)
        Me.pnlTasti.Controls.Add(Me.btnOgrave)
        Me.pnlTasti.Controls.Add(Me.btnAgrave)
        Me.pnlTasti.Controls.Add(Me.btnUgrave)
        Me.pnlTasti.Controls.Add(Me.btnMaiusc)
        Me.pnlTasti.Controls.Add(Me.btnZ)
        Me.pnlTasti.Controls.Add(Me.btnX)
        Me.pnlTasti.Controls.Add(Me.btnC)
        Me.pnlTasti.Controls.Add(Me.btnV)
        Me.pnlTasti.Controls.Add(Me.btnB)
        Me.pnlTasti.Controls.Add(Me.btnN)
        Me.pnlTasti.Controls.Add(Me.btnM)
        Me.pnlTasti.Controls.Add(Me.btnVirgola)
        Me.pnlTasti.Controls.Add(Me.btnPunto)
        Me.pnlTasti.Controls.Add(Me.btnMeno)
        Me.pnlTasti.Controls.Add(Me.btnChiocciola)
        Me.pnlTasti.Controls.Add(Me.btnCancel)
        Me.pnlTasti.Controls.Add(Me.btnSpazio)
        Me.pnlTasti.Controls.Add(Me.btnOk)
        Me.pnlTasti.Location = New System.Drawing.Point(10, 123)
        Me.pnlTasti.Name = "pnlTasti"
        Me.pnlTasti.Size = New System.Drawing.Size(877, 366)
        Me.pnlTasti.TabIndex = 2
        '
        'frmTastiera
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(897, 499)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlTasti)
        Me.Controls.Add(Me.txtDisplay)
        Me.Controls.Add(Me.pnlTitolo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTastiera"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        Me.pnlTitolo.ResumeLayout(False)
        Me.pnlTasti.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlTitolo As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblTitolo As System.Windows.Forms.Label
    Friend WithEvents txtDisplay As System.Windows.Forms.TextBox
    Friend WithEvents pnlTasti As System.Windows.Forms.Panel
    Friend WithEvents btn01 As System.Windows.Forms.Button
    Friend WithEvents btn02 As System.Windows.Forms.Button
    Friend WithEvents btn03 As System.Windows.Forms.Button
    Friend WithEvents btn04 As System.Windows.Forms.Button
    Friend WithEvents btn05 As System.Windows.Forms.Button
    Friend WithEvents btn06 As System.Windows.Forms.Button
    Friend WithEvents btn07 As System.Windows.Forms.Button
    Friend WithEvents btn08 As System.Windows.Forms.Button
    Friend WithEvents btn09 As System.Windows.Forms.Button
    Friend WithEvents btn0 As System.Windows.Forms.Button
    Friend WithEvents btnApice As System.Windows.Forms.Button
    Friend WithEvents btnBackspace As System.Windows.Forms.Button
    Friend WithEvents btnQ As System.Windows.Forms.Button
    Friend WithEvents btnW As System.Windows.Forms.Button
    Friend WithEvents btnE As System.Windows.Forms.Button
    Friend WithEvents btnR As System.Windows.Forms.Button
    Friend WithEvents btnT As System.Windows.Forms.Button
    Friend WithEvents btnY As System.Windows.Forms.Button
    Friend WithEvents btnU As System.Windows.Forms.Button
    Friend WithEvents btnI As System.Windows.Forms.Button
    Friend WithEvents btnO As System.Windows.Forms.Button
    Friend WithEvents btnP As System.Windows.Forms.Button
    Friend WithEvents btnEgrave As System.Windows.Forms.Button
    Friend WithEvents btnPiu As System.Windows.Forms.Button
    Friend WithEvents btnA As System.Windows.Forms.Button
    Friend WithEvents btnS As System.Windows.Forms.Button
    Friend WithEvents btnD As System.Windows.Forms.Button
    Friend WithEvents btnF As System.Windows.Forms.Button
    Friend WithEvents btnG As System.Windows.Forms.Button
    Friend WithEvents btnH As System.Windows.Forms.Button
    Friend WithEvents btnJ As System.Windows.Forms.Button
    Friend WithEvents btnK As System.Windows.Forms.Button
    Friend WithEvents btnL As System.Windows.Forms.Button
    Friend WithEvents btnOgrave As System.Windows.Forms.Button
    Friend WithEvents btnAgrave As System.Windows.Forms.Button
    Friend WithEvents btnUgrave As System.Windows.Forms.Button
    Friend WithEvents btnMaiusc As System.Windows.Forms.Button
    Friend WithEvents btnZ As System.Windows.Forms.Button
    Friend WithEvents btnX As System.Windows.Forms.Button
    Friend WithEvents btnC As System.Windows.Forms.Button
    Friend WithEvents btnV As System.Windows.Forms.Button
    Friend WithEvents btnB As System.Windows.Forms.Button
    Friend WithEvents btnN As System.Windows.Forms.Button
    Friend WithEvents btnM As System.Windows.Forms.Button
    Friend WithEvents btnVirgola As System.Windows.Forms.Button
    Friend WithEvents btnPunto As System.Windows.Forms.Button
    Friend WithEvents btnMeno As System.Windows.Forms.Button
    Friend WithEvents btnChiocciola As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSpazio As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
End Class
