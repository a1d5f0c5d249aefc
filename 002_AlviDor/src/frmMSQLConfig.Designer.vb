<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMSQLConfig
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMSQLConfig))
        Me.txtServer = New System.Windows.Forms.TextBox()
        Me.lblServer = New System.Windows.Forms.Label()
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.lblUtente = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtDatabase = New System.Windows.Forms.TextBox()
        Me.lblDB = New System.Windows.Forms.Label()
        Me.txtPC = New System.Windows.Forms.TextBox()
        Me.lblDati = New System.Windows.Forms.Label()
        Me.pnlTitolo = New System.Windows.Forms.Panel()
        Me.lblTitolo = New System.Windows.Forms.Label()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.pnlTitolo.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtServer
        '
        Me.txtServer.BackColor = System.Drawing.Color.White
        Me.txtServer.Location = New System.Drawing.Point(102, 103)
        Me.txtServer.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtServer.MaxLength = 45
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(357, 21)
        Me.txtServer.TabIndex = 1
        '
        'lblServer
        '
        Me.lblServer.AutoSize = True
        Me.lblServer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.lblServer.Location = New System.Drawing.Point(18, 105)
        Me.lblServer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(83, 13)
        Me.lblServer.TabIndex = 0
        Me.lblServer.Text = "Server Name"
        '
        'txtUser
        '
        Me.txtUser.BackColor = System.Drawing.Color.White
        Me.txtUser.Location = New System.Drawing.Point(102, 167)
        Me.txtUser.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtUser.MaxLength = 45
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(357, 21)
        Me.txtUser.TabIndex = 5
        '
        'lblUtente
        '
        Me.lblUtente.AutoSize = True
        Me.lblUtente.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.lblUtente.Location = New System.Drawing.Point(64, 169)
        Me.lblUtente.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblUtente.Name = "lblUtente"
        Me.lblUtente.Size = New System.Drawing.Size(33, 13)
        Me.lblUtente.TabIndex = 4
        Me.lblUtente.Text = "User"
        '
        'txtPassword
        '
        Me.txtPassword.BackColor = System.Drawing.Color.White
        Me.txtPassword.Location = New System.Drawing.Point(102, 199)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtPassword.MaxLength = 45
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(357, 21)
        Me.txtPassword.TabIndex = 7
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.lblPassword.Location = New System.Drawing.Point(35, 201)
        Me.lblPassword.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(61, 13)
        Me.lblPassword.TabIndex = 6
        Me.lblPassword.Text = "Password"
        '
        'txtDatabase
        '
        Me.txtDatabase.BackColor = System.Drawing.Color.White
        Me.txtDatabase.Location = New System.Drawing.Point(102, 135)
        Me.txtDatabase.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtDatabase.MaxLength = 45
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.Size = New System.Drawing.Size(357, 21)
        Me.txtDatabase.TabIndex = 3
        '
        'lblDB
        '
        Me.lblDB.AutoSize = True
        Me.lblDB.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.lblDB.Location = New System.Drawing.Point(35, 137)
        Me.lblDB.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDB.Name = "lblDB"
        Me.lblDB.Size = New System.Drawing.Size(62, 13)
        Me.lblDB.TabIndex = 2
        Me.lblDB.Text = "DataBase"
        '
        'txtPC
        '
        Me.txtPC.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPC.Location = New System.Drawing.Point(102, 68)
        Me.txtPC.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtPC.MaxLength = 45
        Me.txtPC.Name = "txtPC"
        Me.txtPC.ReadOnly = True
        Me.txtPC.Size = New System.Drawing.Size(357, 21)
        Me.txtPC.TabIndex = 13
        Me.txtPC.TabStop = False
        Me.txtPC.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDati
        '
        Me.lblDati.AutoSize = True
        Me.lblDati.BackColor = System.Drawing.Color.Transparent
        Me.lblDati.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDati.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.lblDati.Location = New System.Drawing.Point(46, 71)
        Me.lblDati.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDati.Name = "lblDati"
        Me.lblDati.Size = New System.Drawing.Size(53, 13)
        Me.lblDati.TabIndex = 12
        Me.lblDati.Text = "Dati PC"
        '
        'pnlTitolo
        '
        Me.pnlTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.pnlTitolo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlTitolo.Controls.Add(Me.lblTitolo)
        Me.pnlTitolo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitolo.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitolo.Name = "pnlTitolo"
        Me.pnlTitolo.Size = New System.Drawing.Size(491, 40)
        Me.pnlTitolo.TabIndex = 25
        '
        'lblTitolo
        '
        Me.lblTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.lblTitolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitolo.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitolo.ForeColor = System.Drawing.Color.White
        Me.lblTitolo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTitolo.Location = New System.Drawing.Point(0, 0)
        Me.lblTitolo.Name = "lblTitolo"
        Me.lblTitolo.Size = New System.Drawing.Size(491, 40)
        Me.lblTitolo.TabIndex = 14
        Me.lblTitolo.Text = "CONFIGURA SQL SERVER"
        Me.lblTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAnnulla
        '
        Me.btnAnnulla.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnAnnulla.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnAnnulla.FlatAppearance.BorderSize = 0
        Me.btnAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnnulla.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.btnAnnulla.ForeColor = System.Drawing.Color.White
        Me.btnAnnulla.Location = New System.Drawing.Point(118, 231)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.btnAnnulla.Size = New System.Drawing.Size(165, 40)
        Me.btnAnnulla.TabIndex = 1
        Me.btnAnnulla.Text = "&ANNULLA"
        Me.btnAnnulla.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.SeaGreen
        Me.btnOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnOK.FlatAppearance.BorderSize = 0
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(294, 231)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.btnOK.Size = New System.Drawing.Size(165, 40)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&SALVA"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'frmMSQLConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(491, 297)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.pnlTitolo)
        Me.Controls.Add(Me.txtDatabase)
        Me.Controls.Add(Me.lblDB)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.txtUser)
        Me.Controls.Add(Me.lblUtente)
        Me.Controls.Add(Me.txtPC)
        Me.Controls.Add(Me.txtServer)
        Me.Controls.Add(Me.lblDati)
        Me.Controls.Add(Me.lblServer)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "frmMSQLConfig"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pnlTitolo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents lblUtente As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtDatabase As System.Windows.Forms.TextBox
    Friend WithEvents lblDB As System.Windows.Forms.Label
    Friend WithEvents txtPC As System.Windows.Forms.TextBox
    Friend WithEvents lblDati As System.Windows.Forms.Label
    Friend WithEvents pnlTitolo As System.Windows.Forms.Panel
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblTitolo As System.Windows.Forms.Label
End Class
