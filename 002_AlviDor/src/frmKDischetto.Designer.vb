<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmKDischetto
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKDischetto))
        Me.btnBack = New System.Windows.Forms.Label()
        Me.btn01 = New Guna.UI2.WinForms.Guna2Button()
        Me.btn02 = New Guna.UI2.WinForms.Guna2Button()
        Me.btn03 = New Guna.UI2.WinForms.Guna2Button()
        Me.btn04 = New Guna.UI2.WinForms.Guna2Button()
        Me.btn05 = New Guna.UI2.WinForms.Guna2Button()
        Me.btn06 = New Guna.UI2.WinForms.Guna2Button()
        Me.btn07 = New Guna.UI2.WinForms.Guna2Button()
        Me.btn08 = New Guna.UI2.WinForms.Guna2Button()
        Me.btn09 = New Guna.UI2.WinForms.Guna2Button()
        Me.btnCancel = New Guna.UI2.WinForms.Guna2Button()
        Me.btn0 = New Guna.UI2.WinForms.Guna2Button()
        Me.btnOk = New Guna.UI2.WinForms.Guna2Button()
        Me.lblDiscketto = New System.Windows.Forms.Label()
        Me.picDischetto = New System.Windows.Forms.PictureBox()
        Me.lblDesc = New System.Windows.Forms.Label()
        CType(Me.picDischetto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.BackColor = System.Drawing.Color.Transparent
        Me.btnBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBack.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.ForeColor = System.Drawing.Color.White
        Me.btnBack.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBack.Location = New System.Drawing.Point(12, 1846)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(1056, 50)
        Me.btnBack.TabIndex = 31
        Me.btnBack.Text = "&Torna Indietro"
        Me.btnBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn01
        '
        Me.btn01.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn01.Animated = True
        Me.btn01.BackColor = System.Drawing.Color.Transparent
        Me.btn01.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn01.BorderColor = System.Drawing.Color.Transparent
        Me.btn01.BorderRadius = 40
        Me.btn01.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn01.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btn01.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btn01.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btn01.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btn01.FillColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn01.Font = New System.Drawing.Font("Segoe UI", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn01.ForeColor = System.Drawing.Color.White
        Me.btn01.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btn01.ImageOffset = New System.Drawing.Point(90, -20)
        Me.btn01.ImageSize = New System.Drawing.Size(96, 96)
        Me.btn01.Location = New System.Drawing.Point(296, 1105)
        Me.btn01.Name = "btn01"
        Me.btn01.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btn01.Size = New System.Drawing.Size(148, 130)
        Me.btn01.TabIndex = 32
        Me.btn01.Text = "1"
        '
        'btn02
        '
        Me.btn02.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn02.Animated = True
        Me.btn02.BackColor = System.Drawing.Color.Transparent
        Me.btn02.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn02.BorderColor = System.Drawing.Color.Transparent
        Me.btn02.BorderRadius = 40
        Me.btn02.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn02.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btn02.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btn02.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btn02.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btn02.FillColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn02.Font = New System.Drawing.Font("Segoe UI", 48.0!, System.Drawing.FontStyle.Bold)
        Me.btn02.ForeColor = System.Drawing.Color.White
        Me.btn02.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btn02.ImageOffset = New System.Drawing.Point(90, -20)
        Me.btn02.ImageSize = New System.Drawing.Size(96, 96)
        Me.btn02.Location = New System.Drawing.Point(480, 1105)
        Me.btn02.Name = "btn02"
        Me.btn02.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btn02.Size = New System.Drawing.Size(148, 130)
        Me.btn02.TabIndex = 32
        Me.btn02.Text = "2"
        '
        'btn03
        '
        Me.btn03.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn03.Animated = True
        Me.btn03.BackColor = System.Drawing.Color.Transparent
        Me.btn03.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn03.BorderColor = System.Drawing.Color.Transparent
        Me.btn03.BorderRadius = 40
        Me.btn03.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn03.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btn03.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btn03.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btn03.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btn03.FillColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn03.Font = New System.Drawing.Font("Segoe UI", 48.0!, System.Drawing.FontStyle.Bold)
        Me.btn03.ForeColor = System.Drawing.Color.White
        Me.btn03.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btn03.ImageOffset = New System.Drawing.Point(90, -20)
        Me.btn03.ImageSize = New System.Drawing.Size(96, 96)
        Me.btn03.Location = New System.Drawing.Point(664, 1105)
        Me.btn03.Name = "btn03"
        Me.btn03.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btn03.Size = New System.Drawing.Size(148, 130)
        Me.btn03.TabIndex = 32
        Me.btn03.Text = "3"
        '
        'btn04
        '
        Me.btn04.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn04.Animated = True
        Me.btn04.BackColor = System.Drawing.Color.Transparent
        Me.btn04.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn04.BorderColor = System.Drawing.Color.Transparent
        Me.btn04.BorderRadius = 40
        Me.btn04.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn04.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btn04.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btn04.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btn04.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btn04.FillColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn04.Font = New System.Drawing.Font("Segoe UI", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn04.ForeColor = System.Drawing.Color.White
        Me.btn04.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btn04.ImageOffset = New System.Drawing.Point(90, -20)
        Me.btn04.ImageSize = New System.Drawing.Size(96, 96)
        Me.btn04.Location = New System.Drawing.Point(296, 1260)
        Me.btn04.Name = "btn04"
        Me.btn04.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btn04.Size = New System.Drawing.Size(148, 130)
        Me.btn04.TabIndex = 32
        Me.btn04.Text = "4"
        '
        'btn05
        '
        Me.btn05.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn05.Animated = True
        Me.btn05.BackColor = System.Drawing.Color.Transparent
        Me.btn05.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn05.BorderColor = System.Drawing.Color.Transparent
        Me.btn05.BorderRadius = 40
        Me.btn05.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn05.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btn05.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btn05.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btn05.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btn05.FillColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn05.Font = New System.Drawing.Font("Segoe UI", 48.0!, System.Drawing.FontStyle.Bold)
        Me.btn05.ForeColor = System.Drawing.Color.White
        Me.btn05.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btn05.ImageOffset = New System.Drawing.Point(90, -20)
        Me.btn05.ImageSize = New System.Drawing.Size(96, 96)
        Me.btn05.Location = New System.Drawing.Point(480, 1260)
        Me.btn05.Name = "btn05"
        Me.btn05.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btn05.Size = New System.Drawing.Size(148, 130)
        Me.btn05.TabIndex = 32
        Me.btn05.Text = "5"
        '
        'btn06
        '
        Me.btn06.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn06.Animated = True
        Me.btn06.BackColor = System.Drawing.Color.Transparent
        Me.btn06.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn06.BorderColor = System.Drawing.Color.Transparent
        Me.btn06.BorderRadius = 40
        Me.btn06.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn06.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btn06.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btn06.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btn06.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btn06.FillColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn06.Font = New System.Drawing.Font("Segoe UI", 48.0!, System.Drawing.FontStyle.Bold)
        Me.btn06.ForeColor = System.Drawing.Color.White
        Me.btn06.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btn06.ImageOffset = New System.Drawing.Point(90, -20)
        Me.btn06.ImageSize = New System.Drawing.Size(96, 96)
        Me.btn06.Location = New System.Drawing.Point(664, 1260)
        Me.btn06.Name = "btn06"
        Me.btn06.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btn06.Size = New System.Drawing.Size(148, 130)
        Me.btn06.TabIndex = 32
        Me.btn06.Text = "6"
        '
        'btn07
        '
        Me.btn07.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn07.Animated = True
        Me.btn07.BackColor = System.Drawing.Color.Transparent
        Me.btn07.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn07.BorderColor = System.Drawing.Color.Transparent
        Me.btn07.BorderRadius = 40
        Me.btn07.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn07.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btn07.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btn07.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btn07.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btn07.FillColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn07.Font = New System.Drawing.Font("Segoe UI", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn07.ForeColor = System.Drawing.Color.White
        Me.btn07.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btn07.ImageOffset = New System.Drawing.Point(90, -20)
        Me.btn07.ImageSize = New System.Drawing.Size(96, 96)
        Me.btn07.Location = New System.Drawing.Point(296, 1416)
        Me.btn07.Name = "btn07"
        Me.btn07.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btn07.Size = New System.Drawing.Size(148, 130)
        Me.btn07.TabIndex = 32
        Me.btn07.Text = "7"
        '
        'btn08
        '
        Me.btn08.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn08.Animated = True
        Me.btn08.BackColor = System.Drawing.Color.Transparent
        Me.btn08.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn08.BorderColor = System.Drawing.Color.Transparent
        Me.btn08.BorderRadius = 40
        Me.btn08.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn08.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btn08.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btn08.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btn08.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btn08.FillColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn08.Font = New System.Drawing.Font("Segoe UI", 48.0!, System.Drawing.FontStyle.Bold)
        Me.btn08.ForeColor = System.Drawing.Color.White
        Me.btn08.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btn08.ImageOffset = New System.Drawing.Point(90, -20)
        Me.btn08.ImageSize = New System.Drawing.Size(96, 96)
        Me.btn08.Location = New System.Drawing.Point(480, 1416)
        Me.btn08.Name = "btn08"
        Me.btn08.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btn08.Size = New System.Drawing.Size(148, 130)
        Me.btn08.TabIndex = 32
        Me.btn08.Text = "8"
        '
        'btn09
        '
        Me.btn09.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn09.Animated = True
        Me.btn09.BackColor = System.Drawing.Color.Transparent
        Me.btn09.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn09.BorderColor = System.Drawing.Color.Transparent
        Me.btn09.BorderRadius = 40
        Me.btn09.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn09.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btn09.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btn09.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btn09.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btn09.FillColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn09.Font = New System.Drawing.Font("Segoe UI", 48.0!, System.Drawing.FontStyle.Bold)
        Me.btn09.ForeColor = System.Drawing.Color.White
        Me.btn09.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btn09.ImageOffset = New System.Drawing.Point(90, -20)
        Me.btn09.ImageSize = New System.Drawing.Size(96, 96)
        Me.btn09.Location = New System.Drawing.Point(664, 1416)
        Me.btn09.Name = "btn09"
        Me.btn09.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btn09.Size = New System.Drawing.Size(148, 130)
        Me.btn09.TabIndex = 32
        Me.btn09.Text = "9"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.Animated = True
        Me.btnCancel.BackColor = System.Drawing.Color.Transparent
        Me.btnCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnCancel.BorderColor = System.Drawing.Color.Transparent
        Me.btnCancel.BorderRadius = 40
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnCancel.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnCancel.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnCancel.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnCancel.FillColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(144, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("Segoe UI", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnCancel.ImageOffset = New System.Drawing.Point(90, -20)
        Me.btnCancel.ImageSize = New System.Drawing.Size(96, 96)
        Me.btnCancel.Location = New System.Drawing.Point(296, 1572)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btnCancel.Size = New System.Drawing.Size(148, 130)
        Me.btnCancel.TabIndex = 32
        Me.btnCancel.Text = "<"
        '
        'btn0
        '
        Me.btn0.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn0.Animated = True
        Me.btn0.BackColor = System.Drawing.Color.Transparent
        Me.btn0.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btn0.BorderColor = System.Drawing.Color.Transparent
        Me.btn0.BorderRadius = 40
        Me.btn0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn0.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btn0.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btn0.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btn0.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btn0.FillColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn0.Font = New System.Drawing.Font("Segoe UI", 48.0!, System.Drawing.FontStyle.Bold)
        Me.btn0.ForeColor = System.Drawing.Color.White
        Me.btn0.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btn0.ImageOffset = New System.Drawing.Point(90, -20)
        Me.btn0.ImageSize = New System.Drawing.Size(96, 96)
        Me.btn0.Location = New System.Drawing.Point(480, 1572)
        Me.btn0.Name = "btn0"
        Me.btn0.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btn0.Size = New System.Drawing.Size(148, 130)
        Me.btn0.TabIndex = 32
        Me.btn0.Text = "0"
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOk.Animated = True
        Me.btnOk.BackColor = System.Drawing.Color.Transparent
        Me.btnOk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnOk.BorderColor = System.Drawing.Color.Transparent
        Me.btnOk.BorderRadius = 40
        Me.btnOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOk.DisabledState.BorderColor = System.Drawing.Color.DarkGray
        Me.btnOk.DisabledState.CustomBorderColor = System.Drawing.Color.DarkGray
        Me.btnOk.DisabledState.FillColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.btnOk.DisabledState.ForeColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnOk.FillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("Segoe UI", 48.0!, System.Drawing.FontStyle.Bold)
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.ImageAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.btnOk.ImageOffset = New System.Drawing.Point(90, -20)
        Me.btnOk.ImageSize = New System.Drawing.Size(96, 96)
        Me.btnOk.Location = New System.Drawing.Point(664, 1572)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(148, 130)
        Me.btnOk.TabIndex = 32
        Me.btnOk.Text = "OK"
        '
        'lblDiscketto
        '
        Me.lblDiscketto.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDiscketto.BackColor = System.Drawing.Color.Transparent
        Me.lblDiscketto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDiscketto.Font = New System.Drawing.Font("Tahoma", 72.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiscketto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblDiscketto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDiscketto.Location = New System.Drawing.Point(296, 931)
        Me.lblDiscketto.Name = "lblDiscketto"
        Me.lblDiscketto.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblDiscketto.Size = New System.Drawing.Size(516, 112)
        Me.lblDiscketto.TabIndex = 31
        Me.lblDiscketto.Text = "--"
        Me.lblDiscketto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picDischetto
        '
        Me.picDischetto.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picDischetto.BackColor = System.Drawing.Color.Transparent
        Me.picDischetto.Image = CType(resources.GetObject("picDischetto.Image"), System.Drawing.Image)
        Me.picDischetto.Location = New System.Drawing.Point(296, 562)
        Me.picDischetto.Name = "picDischetto"
        Me.picDischetto.Size = New System.Drawing.Size(516, 367)
        Me.picDischetto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picDischetto.TabIndex = 33
        Me.picDischetto.TabStop = False
        '
        'lblDesc
        '
        Me.lblDesc.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDesc.BackColor = System.Drawing.Color.Transparent
        Me.lblDesc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDesc.Font = New System.Drawing.Font("Segoe UI", 30.0!, System.Drawing.FontStyle.Bold)
        Me.lblDesc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblDesc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDesc.Location = New System.Drawing.Point(18, 495)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(1040, 65)
        Me.lblDesc.TabIndex = 31
        Me.lblDesc.Text = "PRENDI UN DISCKETTO E SELEZIONA IL NUMERO:"
        Me.lblDesc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmKDischetto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ClientSize = New System.Drawing.Size(1080, 1920)
        Me.Controls.Add(Me.picDischetto)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btn09)
        Me.Controls.Add(Me.btn06)
        Me.Controls.Add(Me.btn03)
        Me.Controls.Add(Me.btn0)
        Me.Controls.Add(Me.btn08)
        Me.Controls.Add(Me.btn05)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btn02)
        Me.Controls.Add(Me.btn07)
        Me.Controls.Add(Me.btn04)
        Me.Controls.Add(Me.btn01)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.lblDiscketto)
        Me.Controls.Add(Me.btnBack)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmKDischetto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "186; 20; 26"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.picDischetto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnBack As Label
    Friend WithEvents btn01 As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btn02 As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btn03 As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btn04 As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btn05 As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btn06 As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btn07 As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btn08 As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btn09 As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnCancel As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btn0 As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnOk As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents lblDiscketto As Label
    Friend WithEvents picDischetto As PictureBox
    Friend WithEvents lblDesc As Label
End Class
