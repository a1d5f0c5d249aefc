Imports System.IO

Public Class frmKAllergeni
    Public Sub New()

        ' INIZIALIZZA I COMPONENTI DELLA FORM
        InitializeComponent()

        ' Double buffering cuts flicker when the maximized form and its zoomed chart repaint on
        ' resize.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)

    End Sub

    ' -----------------------------------------------------------------
    ' HANDLER TASTIERA PER CHIUDERE CON ESC
    Private Sub frmKAllergeni_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles Me.KeyDown
        ' Escape reaches here even when a button has focus, because KeyPreview is set in the
        ' designer.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ' -----------------------------------------------------------------
    Private Sub frmKAllergeni_Load(sender As Object, e As EventArgs) _
        Handles MyBase.Load

        ' CARICA IMMAGINE NEL CONTROLLO picAllergeni (HI-RES) DALLA CARTELLA config CON NOME FISSO
        Dim sAllergeniFile As String = (m_Local_Dir_Config & "doc_allergeni.jpg")

        ' If the file is missing, the chart embedded at design time stays on screen.
        If File.Exists(sAllergeniFile) Then
            ' Carica immagine AD ALTA RISOLUZIONE nel controllo picAllergeni
            Using img = Image.FromFile(sAllergeniFile)
                ' Copia in una Bitmap per non tenere bloccato il file
                picAllergeni.BackgroundImage = New Bitmap(img)
            End Using
        End If

    End Sub

    ' -----------------------------------------------------------------
    Private Sub setLanguage()

    End Sub

    ' -----------------------------------------------------------------
    Private Sub btnChiudi_Click(sender As Object, e As EventArgs) _
        Handles btnClose.Click

        Me.Close()
    End Sub

    ' -----------------------------------------------------------------
    Private Sub btnConferma_Click(sender As Object, e As EventArgs) _
        Handles btnConferma.Click

        ' Setting DialogResult on a form shown with ShowDialog closes it and returns OK to the
        ' caller; Escape and btnClose close it without OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
