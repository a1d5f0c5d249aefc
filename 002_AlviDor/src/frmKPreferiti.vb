' Shows favourite products from the product table as selectable tiles in a popup placed near the
' bottom of the checkout form. Loading sets the localized texts, then adds one ucProdotti tile per
' favourite row to flPanel. Clicking a tile toggles its selection and switches the confirm button
' between a confirm caption and a no-thanks caption. Confirming appends each selected tile to the
' order table and returns OK, while Escape or the close button just close.
Imports System.Windows.Forms

Public Class frmKPreferiti

    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Double-buffered user painting reduces flicker while tiles are added and the form is
        ' redrawn.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Private Sub frmKPreferiti_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub frmKPreferiti_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Aligns this form's bottom edge 25 pixels above the bottom edge of the checkout form.
        Me.Top = frmKCheckout.Top + frmKCheckout.Height - Me.Height - 25
        setLanguage()
        getPreferiti()
    End Sub


    Private Sub setLanguage()
        getTextLanguage("favorites_suggeriamo_anche", lblSuggerimento.Text)
        getTextLanguage("favorites_no_pagamento", btnConferma.Text)

    End Sub

    Private Sub getPreferiti()

        Dim count As Integer = 0
        ' Only product rows with a positive PreferitiTipo count as favourites.
        Dim detail As DataRow() = m_TableProduct.Select("PreferitiTipo>0")
        For i As Integer = 0 To detail.Length - 1

            Dim c As New ucProdotti()
            c.Width = 212
            c.Height = 154

            c.Margin = New Padding(8)
            ' With ten or more favourites, tiles shrink from 154 to 120 pixels high so more fit in
            ' the panel.
            If detail.Length > 9 Then
                c.Height = 120
            End If

            c.ID = detail(i)("id_sys").ToString
            c.Articolo = detail(i)("Articolo").ToString.ToUpper
            c.Prezzo = FormatNumber(detail(i)("Listino1").ToString)
            c.Image = getImageArticolo(detail(i)("id_sys").ToString)
            AddHandler c.SelectIndexChange, AddressOf EventArticoloSelectIndexChange
            c.BackColor = Color.White
            c.ForeColor = Color.Black
            flPanel.Controls.Add(c)
            count += 1
        Next

    End Sub

    Private Sub EventArticoloSelectIndexChange(sender As ucProdotti, e As EventArgs)
        Dim StatusBottoneConferma As Integer = 0
        ' The selection is toggled before counting, so the caption reflects the click just made.
        sender.Selected = Not sender.Selected
        For index As Integer = 0 To flPanel.Controls.Count - 1
            ' The cast relies on flPanel holding only ucProdotti tiles.
            Dim ctrBtnProduct As ucProdotti = flPanel.Controls(index)
            If ctrBtnProduct.Selected Then
                StatusBottoneConferma += 1
            End If
        Next
        If StatusBottoneConferma > 0 Then
            btnConferma.Text = getTextLanguage("favorites_conferma", btnConferma.Text)
        Else
            btnConferma.Text = getTextLanguage("favorites_no_grazie", btnConferma.Text)
        End If
    End Sub

    Private Sub btnChiudi_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnConferma_Click(sender As Object, e As EventArgs) Handles btnConferma.Click

        For index As Integer = 0 To flPanel.Controls.Count - 1
            Dim ctrBtnProduct As ucProdotti = flPanel.Controls(index)
            If ctrBtnProduct.Selected = True Then
                ' Each selected tile becomes one order row with quantity 1 and its price repeated
                ' in the fifth field.
                m_TableOrder.Rows.Add(ctrBtnProduct.ID, ctrBtnProduct.Articolo, ctrBtnProduct.Prezzo, 1, ctrBtnProduct.Prezzo, "", "", 0, False, "", "", 0, 0, "")
            End If
        Next

        ' OK is returned even when nothing is selected.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
End Class
