' Stand-in for System.Speech.Synthesis.SpeechSynthesizer (Windows SAPI text-to-speech), used by
' mdlMain.SpeackText. No audio: it checks the values like the real class and records what it was asked to say.
Namespace System.Speech.Synthesis

    Public Class SpeechSynthesizer
        Implements IDisposable

        Private m_Volume As Integer = 100
        Private m_Rate As Integer = 0
        Private m_Disposed As Boolean = False

        ''' <summary>Last text passed to SpeakAsync (shared, so a test can read it after the app disposed the instance).</summary>
        Public Shared Property UltimoTesto As String = Nothing
        ''' <summary>How many texts were spoken since the process started.</summary>
        Public Shared Property NumeroTesti As Integer = 0

        Public Property Volume As Integer
            Get
                Return m_Volume
            End Get
            Set(value As Integer)
                If value < 0 OrElse value > 100 Then Throw New ArgumentOutOfRangeException(NameOf(Volume))
                m_Volume = value
            End Set
        End Property

        Public Property Rate As Integer
            Get
                Return m_Rate
            End Get
            Set(value As Integer)
                If value < -10 OrElse value > 10 Then Throw New ArgumentOutOfRangeException(NameOf(Rate))
                m_Rate = value
            End Set
        End Property

        Public Sub SpeakAsync(textToSpeak As String)
            If m_Disposed Then Throw New ObjectDisposedException(NameOf(SpeechSynthesizer))
            If textToSpeak Is Nothing Then Throw New ArgumentNullException(NameOf(textToSpeak))
            UltimoTesto = textToSpeak
            NumeroTesti += 1
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_Disposed = True
        End Sub
    End Class

End Namespace
