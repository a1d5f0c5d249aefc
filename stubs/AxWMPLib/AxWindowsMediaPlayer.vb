' Stand-in for AxWMPLib.AxWindowsMediaPlayer (the ActiveX Windows Media Player control wrapper) used by
' frmKHome for the home video. It does not decode video: it paints a black surface with the file name of URL
' and the play state; Ctlcontrols.play/pause/stop change that state, settings.setMode keeps the modes.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

Namespace AxWMPLib

    ''' <summary>
    ''' Only four of the real player's play states appear here. The real enum also has states such
    ''' as buffering, transitioning and media ended, which this stub never reports.
    ''' </summary>
    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
    End Enum

    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements ISupportInitialize

        Private m_URL As String = String.Empty
        Private m_Stato As WMPPlayState = WMPPlayState.wmppsUndefined
        Private m_InInit As Boolean = False
        Private ReadOnly m_Controls As WMPControls
        Private ReadOnly m_Settings As WMPSettings

        Public Sub New()
            m_Controls = New WMPControls(Me)
            m_Settings = New WMPSettings(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.Black
            ForeColor = Color.White
            Size = New Size(320, 240)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_InInit = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_InInit = False
            Invalidate()
        End Sub

        ''' <summary>
        ''' These three values are stored but never used. The real control shows or hides its
        ''' controls by uiMode and scales the video with stretchToFit, while this stub paints the
        ''' same way whatever they hold.
        ''' </summary>
        Public Property uiMode As String = "full"
        Public Property enableContextMenu As Boolean = True
        Public Property stretchToFit As Boolean = False

        Public ReadOnly Property settings As WMPSettings
            Get
                Return m_Settings
            End Get
        End Property

        Public ReadOnly Property Ctlcontrols As WMPControls
            Get
                Return m_Controls
            End Get
        End Property

        Public ReadOnly Property playState As WMPPlayState
            Get
                Return m_Stato
            End Get
        End Property

        ''' <summary>Like WMP: setting URL with autoStart on starts playing it, with an empty URL it stops.</summary>
        Public Property URL As String
            Get
                Return m_URL
            End Get
            Set(value As String)
                m_URL = If(value, String.Empty)
                If m_URL = String.Empty Then
                    m_Stato = WMPPlayState.wmppsUndefined
                ElseIf m_Settings.autoStart Then
                    m_Stato = WMPPlayState.wmppsPlaying
                Else
                    m_Stato = WMPPlayState.wmppsStopped
                End If
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The state changes at once and no PlayStateChange event is raised, unlike the real
        ''' control, which reports each change through that event.
        ''' </summary>
        Friend Sub CambiaStato(nuovo As WMPPlayState)
            ' Without a media nothing can play.
            If m_URL = String.Empty Then Return
            m_Stato = nuovo
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(Color.Black)
            If m_InInit Then Return
            Dim sNome As String = "(nessun file)"
            If m_URL <> String.Empty Then
                sNome = Path.GetFileName(m_URL.Replace("\"c, "/"c))
                If Not File.Exists(m_URL) AndAlso Not File.Exists(m_URL.Replace("\"c, "/"c)) Then sNome &= " (non trovato)"
            End If
            Dim sStato As String
            Select Case m_Stato
                Case WMPPlayState.wmppsPlaying : sStato = "IN RIPRODUZIONE"
                Case WMPPlayState.wmppsPaused : sStato = "PAUSA"
                Case WMPPlayState.wmppsStopped : sStato = "FERMO"
                Case Else : sStato = ""
            End Select
            If m_Settings.getMode("loop") AndAlso m_Stato = WMPPlayState.wmppsPlaying Then sStato &= " (loop)"
            Using sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                Using br As New SolidBrush(Color.White)
                    e.Graphics.DrawString(sNome & vbLf & sStato, Font, br, ClientRectangle, sf)
                End Using
            End Using
        End Sub
    End Class

    ''' <summary>Stands in for WMPLib.IWMPControls.</summary>
    Public Class WMPControls
        Private ReadOnly m_Player As AxWindowsMediaPlayer

        Friend Sub New(player As AxWindowsMediaPlayer)
            m_Player = player
        End Sub

        Public Sub play()
            m_Player.CambiaStato(WMPPlayState.wmppsPlaying)
        End Sub

        Public Sub pause()
            If m_Player.playState = WMPPlayState.wmppsPlaying Then m_Player.CambiaStato(WMPPlayState.wmppsPaused)
        End Sub

        Public Sub [stop]()
            m_Player.CambiaStato(WMPPlayState.wmppsStopped)
        End Sub
    End Class

    ''' <summary>Stands in for WMPLib.IWMPSettings: setMode/getMode keep the named modes (loop, shuffle ...).</summary>
    Public Class WMPSettings
        Private ReadOnly m_Player As AxWindowsMediaPlayer
        Private ReadOnly m_Modi As New Dictionary(Of String, Boolean)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(player As AxWindowsMediaPlayer)
            m_Player = player
        End Sub

        Public Property autoStart As Boolean = True

        Public Sub setMode(bstrMode As String, varfMode As Boolean)
            Select Case If(bstrMode, "").ToLowerInvariant()
                Case "loop", "shuffle", "autorewind", "showframe"
                    m_Modi(bstrMode) = varfMode
                    m_Player.Invalidate()
                Case Else
                    Throw New ArgumentException("Modo sconosciuto: " & bstrMode, NameOf(bstrMode))
            End Select
        End Sub

        Public Function getMode(bstrMode As String) As Boolean
            Dim v As Boolean
            If m_Modi.TryGetValue(bstrMode, v) Then Return v
            Return False
        End Function
    End Class

End Namespace
