' Test helper: runs the forms' code on one long-lived UI thread (WinForms under Mono wants a single
' thread), and answers the modal message boxes the code opens (frmMsgBox, MsgBox), keeping their text.
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module UI
    Private m_Form As Form
    Private m_Pronto As New ManualResetEvent(False)
    Private WithEvents m_Timer As System.Windows.Forms.Timer

    ''' <summary>Texts of the message boxes closed so far, oldest first.</summary>
    Public Messaggi As New List(Of String)
    ''' <summary>The answer given to the next message boxes.</summary>
    Public Risposta As DialogResult = DialogResult.OK

    Public ReadOnly Property UltimoMessaggio As String
        Get
            SyncLock Messaggi
                Return If(Messaggi.Count = 0, "", Messaggi(Messaggi.Count - 1))
            End SyncLock
        End Get
    End Property

    ''' <summary>Runs the action on the UI thread and rethrows what it throws.</summary>
    Public Sub Esegui(azione As Action)
        If m_Form Is Nothing Then Avvia()
        Dim errore As Exception = Nothing
        m_Form.Invoke(Sub()
                          Try
                              azione()
                          Catch ex As Exception
                              errore = ex
                          End Try
                      End Sub)
        If errore IsNot Nothing Then Throw New Exception(errore.Message, errore)
    End Sub

    ''' <summary>Lets the UI thread run its timers and queued messages for a while.</summary>
    Public Sub Attendi(ms As Integer)
        Dim fine = Date.Now.AddMilliseconds(ms)
        While Date.Now < fine
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Waits on the UI thread until the condition holds or the time runs out.</summary>
    Public Function AttendiChe(condizione As Func(Of Boolean), ms As Integer) As Boolean
        Dim fine = Date.Now.AddMilliseconds(ms)
        While Date.Now < fine
            If condizione() Then Return True
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return condizione()
    End Function

    Private Sub Avvia()
        Dim t As New Thread(Sub()
                                m_Form = New Form With {.ShowInTaskbar = False, .Opacity = 0}
                                Dim h = m_Form.Handle
                                m_Timer = New System.Windows.Forms.Timer With {.Interval = 100, .Enabled = True}
                                m_Pronto.Set()
                                Application.Run()
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        m_Pronto.WaitOne()
    End Sub

    Private Sub m_Timer_Tick(sender As Object, e As EventArgs) Handles m_Timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            Dim testo As String = Nothing
            If TypeOf f Is AlviDor.frmMsgBox Then
                testo = DirectCast(f, AlviDor.frmMsgBox).lblText.Text
            ElseIf f.GetType.Name = "MessageBoxForm" Then
                ' Mono's MessageBox draws its text itself and keeps it in a private field.
                Dim campo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                testo = If(campo Is Nothing, f.Text, CStr(campo.GetValue(f)))
            End If
            If testo IsNot Nothing AndAlso f.Visible AndAlso f.Modal Then
                SyncLock Messaggi
                    Messaggi.Add(testo)
                End SyncLock
                f.DialogResult = Risposta
            End If
        Next
    End Sub
End Module
