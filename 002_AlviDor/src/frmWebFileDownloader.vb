''' <summary>
''' Downloads the new version announced by getVersionApplicationWeb into the Download folder,
''' showing the progress: the file AlviDor.xml names in <Url>, else AlviDor_Setup.exe from the
''' same folder as the version file (https://updates.example/update/). With m_AutoDownload the
''' download starts as soon as the form shows; otherwise the SCARICA button starts it. A finished download closes with OK; ANNULLA
''' (or Escape) stops a running download, removes the partial file and closes with Cancel, as
''' does a failed download after its message.
''' </summary>
Public Class frmWebFileDownloader

    Public m_AutoDownload As Boolean = False

    Private m_UrlDownload As String = "https://updates.example/update/AlviDor_Setup.exe"
    Private m_FileDownload As String = String.Empty
    Private WithEvents wcDownload As System.Net.WebClient

    Private Sub frmWebFileDownloader_Load(sender As Object, e As EventArgs) Handles Me.Load
        pnlTop.BackColor = m_config_app_backcolor
        lblTitolo.ForeColor = m_config_app_forecolor

        Dim sUrl As String = getVersionApplicationWeb().Url
        If sUrl <> String.Empty Then m_UrlDownload = sUrl
        m_FileDownload = m_Local_Dir_Download & IO.Path.GetFileName(New Uri(m_UrlDownload).AbsolutePath)
        lblFile.Text = m_UrlDownload
        pbDownload.Minimum = 0
        pbDownload.Maximum = 100
        pbDownload.Value = 0
    End Sub

    Private Sub frmWebFileDownloader_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If m_AutoDownload Then AvviaDownload()
    End Sub

    Private Sub frmWebFileDownloader_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Call btnAnnulla_Click(Nothing, Nothing)
    End Sub

    Private Sub AvviaDownload()
        If wcDownload IsNot Nothing Then Exit Sub

        btnDownload.Enabled = False
        lblStato.Text = "Download in corso..."
        pbDownload.Value = 0
        Me.Cursor = Cursors.WaitCursor

        Try
            My.Computer.FileSystem.CreateDirectory(m_Local_Dir_Download)
            wcDownload = New System.Net.WebClient
            wcDownload.DownloadFileAsync(New Uri(m_UrlDownload), m_FileDownload)
        Catch ex As Exception
            FineDownload()
            MsgBoxExt("Errore nel download dell'aggiornamento:" & vbCrLf & ex.Message, True)
            btnDownload.Enabled = True
            lblStato.Text = "Download non riuscito."
        End Try
    End Sub

    ''' <summary>
    ''' Without a Content-Length the percentage stays 0, and only the bytes received are shown.
    ''' </summary>
    Private Sub wcDownload_DownloadProgressChanged(sender As Object, e As System.Net.DownloadProgressChangedEventArgs) Handles wcDownload.DownloadProgressChanged
        pbDownload.Value = Math.Max(0, Math.Min(100, e.ProgressPercentage))
        If e.TotalBytesToReceive > 0 Then
            lblStato.Text = "Download in corso... " & FormatNumber(e.BytesReceived / 1024, 0) & " KB di " & FormatNumber(e.TotalBytesToReceive / 1024, 0) & " KB"
        Else
            lblStato.Text = "Download in corso... " & FormatNumber(e.BytesReceived / 1024, 0) & " KB"
        End If
    End Sub

    Private Sub wcDownload_DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles wcDownload.DownloadFileCompleted
        FineDownload()

        If e.Cancelled Then
            EliminaFileParziale()
            Me.DialogResult = DialogResult.Cancel
            Exit Sub
        End If

        If e.Error IsNot Nothing Then
            EliminaFileParziale()
            lblStato.Text = "Download non riuscito."
            MsgBoxExt("Errore nel download dell'aggiornamento:" & vbCrLf & e.Error.Message, True)
            Me.DialogResult = DialogResult.Cancel
            Exit Sub
        End If

        pbDownload.Value = 100
        lblStato.Text = "Download completato: " & m_FileDownload
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub FineDownload()
        If wcDownload IsNot Nothing Then
            wcDownload.Dispose()
            wcDownload = Nothing
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub EliminaFileParziale()
        Try
            If IO.File.Exists(m_FileDownload) Then IO.File.Delete(m_FileDownload)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnDownload_Click(sender As Object, e As EventArgs) Handles btnDownload.Click
        AvviaDownload()
    End Sub

    ''' <summary>
    ''' While downloading, the cancel is asked of the WebClient, and the completed event closes the
    ''' form with Cancel once the transfer has stopped.
    ''' </summary>
    Private Sub btnAnnulla_Click(sender As Object, e As EventArgs) Handles btnAnnulla.Click
        ' A download that has just finished keeps its OK.
        If Me.DialogResult = DialogResult.OK Then Exit Sub

        If wcDownload IsNot Nothing Then
            lblStato.Text = "Annullamento in corso..."
            wcDownload.CancelAsync()
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' A download still running when the form closes is stopped, so no file is left half-written.
    ''' </summary>
    Private Sub frmWebFileDownloader_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If wcDownload IsNot Nothing Then
            wcDownload.CancelAsync()
            e.Cancel = True
        End If
    End Sub

End Class
