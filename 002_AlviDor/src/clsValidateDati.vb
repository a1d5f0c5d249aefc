''' <summary>
''' Checks a set of form controls before saving. Each registered control is tested by kind
''' (non-empty text, numeric or date), and the first one that fails is painted with the error colour
''' and named in the error message. addControl must be called for each control first; it stores the
''' control, its description, its kind and its original back colour in four parallel 1-based
''' collections. clearError restores those colours, and Dispose releases the collections, so it
''' comes last.
''' </summary>
Public Class clsValidateDati

    Private colObject As New Collection, colObjectDescription As New Collection, colObjectType As New Collection,
    colObjectColor As New Collection

    Private m_error As String
    Private m_errorBackColor As Drawing.Color = Drawing.Color.FromArgb(255, 179, 2)

#Region "Enumeratori"
    Enum tipoControlli
        testo = 1
        numerico = 2
        data = 3
    End Enum
#End Region

#Region "Proprieta'"
    Public ReadOnly Property getError() As String
        Get
            Return m_error
        End Get
    End Property


    Public Sub clearError()
        Dim i As Integer
        ' Resetta la proprieta' d'errore
        m_error = Nothing

        For i = 1 To colObject.Count
            ' Restores each registered control to the colour it had when added, including controls
            ' that were never checked.
            colObject(i).backcolor = colObjectColor(i)
        Next
    End Sub


    Public Sub addControl(ByVal ctl As Object, ByVal sDescription As String, ByVal type As tipoControlli)
        colObject.Add(ctl)
        colObjectDescription.Add(sDescription)
        ' Controls are late-bound, so any object passed in must expose BackColor and Text.
        colObjectColor.Add(ctl.backcolor)
        colObjectType.Add(type)
    End Sub

    Public Function controllaDati() As Boolean
        ' 1 - verifica se sono stati compilati tutti i campi necessari

        ' Variabili
        Dim i As Integer
        Dim sValue As String
        Dim colLocalObjectType As tipoControlli
        Dim dummy As Boolean = True

        ' Resetta la proprieta' d'errore
        m_error = Nothing

        ' 1 - verifica se sono stati compilati tutti i campi necessari
        For i = 1 To colObject.Count
            ' Controls are checked in the order they were added.
            colLocalObjectType = colObjectType(i)
            sValue = colObject(i).text

            '- Testo
            If colLocalObjectType = tipoControlli.testo Then
                ' Comparing a string with Nothing is also true for an empty string, so a blank box
                ' fails.
                If sValue = Nothing Then
                    colObject(i).backcolor = m_errorBackColor
                    m_error = "Controllare il campo '" & colObjectDescription(i) & "!"
                    dummy = False
                    ' Checking stops at the first failure, so later controls keep whatever colour
                    ' they had.
                    Exit For
                Else
                    colObject(i).backcolor = colObjectColor(i)
                End If
            End If

            '- Numerico
            If colLocalObjectType = tipoControlli.numerico Then
                If Not IsNumeric(sValue) Then
                    colObject(i).backcolor = m_errorBackColor
                    m_error = "Controllare il campo '" & colObjectDescription(i) & "!"
                    dummy = False
                    Exit For
                Else
                    colObject(i).backcolor = colObjectColor(i)
                End If
            End If

            '- Data
            If colLocalObjectType = tipoControlli.data Then
                If Not IsDate(sValue) Then
                    colObject(i).backcolor = m_errorBackColor
                    m_error = "Controllare il campo '" & colObjectDescription(i) & "!"
                    dummy = False
                    Exit For
                Else
                    colObject(i).backcolor = colObjectColor(i)
                End If
            End If
        Next

        Return dummy
    End Function

    Public Sub Dispose()
        colObject = Nothing
        colObjectDescription = Nothing
        colObjectType = Nothing
        colObjectColor = Nothing
    End Sub


#End Region
End Class
