''' <summary>
''' A dialog for editing the SQL Server connection settings. On load it fills the text boxes from
''' the saved settings and supplies defaults for any empty ones. OK first asks for a password
''' through an input box. It then writes the values both to the persisted settings and to the
''' module-level variables the running code uses, shows a confirmation and returns OK. Esc and
''' Annulla close the form without saving. The remaining handlers move focus to a field or paste
''' clipboard text into the server box.
''' </summary>
Public Class frmMSQLConfig
    Private Sub frmMSQLConfig_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Permette di chiudere il form premendo il tasto Esc
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

    End Sub
    Private Sub frmMSQLConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Dati computer

        txtPC.Text = My.Computer.Name
        txtServer.Text = My.Settings.MSQL_Server
        txtUser.Text = My.Settings.MSQL_User
        txtPassword.Text = My.Settings.MSQL_Password
        txtDatabase.Text = My.Settings.MSQL_Database
        ' The default server is the local machine's SQLEXPRESS named instance, so a PC named
        ' UFFICIO1 gets "UFFICIO1\SQLEXPRESS".
        If txtServer.Text = String.Empty Then txtServer.Text = txtPC.Text & "\SQLEXPRESS"
        If txtUser.Text = String.Empty Then txtUser.Text = "sa"
        ' An empty password gets no default; focus goes to the password box so it is typed first.
        If txtPassword.Text = String.Empty Then Me.ActiveControl = txtPassword
        If txtDatabase.Text = String.Empty Then txtDatabase.Text = "RalveRix"


    End Sub

    Private Sub btnAnnulla_Click(sender As Object, e As EventArgs) Handles btnAnnulla.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Dim strPassw As String = String.Empty
        ' Any entry that doesn't match the configuration password leaves both the settings and the
        ' form untouched.
        If InputBox("Inserire Password", "") <> m_config_sql_config_password Then
            Exit Sub
        End If

        ' ** Salva la nuova stringa di connessione
        My.Settings.MSQL_Server = txtServer.Text
        My.Settings.MSQL_User = txtUser.Text
        My.Settings.MSQL_Password = txtPassword.Text
        My.Settings.MSQL_Database = txtDatabase.Text
        ' Persisting here is what lets the next Load read these values back.
        My.Settings.Save()

        ' ** Salva anche per il codice attualmente in esecuzione
        MSQL_Server = txtServer.Text
        MSQL_User = txtUser.Text
        MSQL_Password = txtPassword.Text
        MSQL_Database = txtDatabase.Text

        ' ** Conferma le modifiche
        frmMsgBox.lblText.Text = "Configurazione salvata con successo"
        frmMsgBox.ShowDialog()

        ' Setting DialogResult on a modally shown form closes it and hands OK to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnIncolla_Click(sender As Object, e As EventArgs)
        ' Any clipboard access error is ignored, leaving the server box unchanged.
        On Error Resume Next
        ' ** Controlla se la clipboard contiene degli elementi in formato testo
        If My.Computer.Clipboard.ContainsText() Then
            ' ** Incolla il testo contenuto nella clipboard
            txtServer.Text = My.Computer.Clipboard.GetText()
        End If

    End Sub

    Private Sub btnKey_Click(sender As Object, e As EventArgs)
        txtServer.Focus()
    End Sub

    Private Sub btnDatabase_Click(sender As Object, e As EventArgs)
        txtDatabase.Focus()
    End Sub

    Private Sub btnUser_Click(sender As Object, e As EventArgs)
        txtUser.Focus()
    End Sub

    Private Sub btnPw_Click(sender As Object, e As EventArgs)
        txtPassword.Focus()
    End Sub

    Private Sub lblServer_Click(sender As Object, e As EventArgs) Handles lblServer.Click

    End Sub

    Private Sub lblDB_Click(sender As Object, e As EventArgs) Handles lblDB.Click

    End Sub

    Private Sub lblDati_Click(sender As Object, e As EventArgs) Handles lblDati.Click

    End Sub

    Private Sub lblPassword_Click(sender As Object, e As EventArgs) Handles lblPassword.Click

    End Sub

    Private Sub lblUtente_Click(sender As Object, e As EventArgs) Handles lblUtente.Click

    End Sub
End Class
