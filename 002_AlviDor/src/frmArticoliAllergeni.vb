''' <summary>
''' A dialog for choosing allergens from fourteen checkboxes, exchanged with the caller through
''' m_allergeni as a list of checkbox captions separated by vbCrLf. The caller sets m_allergeni
''' before the form loads, and Load ticks each box whose caption matches a line. OK rebuilds the
''' string from the ticked boxes, while Annulla clears it. Escape closes the form and leaves the
''' string unchanged.
''' </summary>
Public Class frmArticoliAllergeni

    ''' <summary>
    ''' Input and output of the dialog: after OK it holds each ticked caption followed by vbCrLf, so
    ''' two ticked boxes "A" and "B" give "A" vbCrLf "B" vbCrLf.
    ''' </summary>
    Public m_allergeni As String = String.Empty

    Private Sub frmAllergeni_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape returns Cancel with m_allergeni untouched, whereas Annulla returns No with it
        ' cleared, so the caller can tell the two apart.
        If e.KeyCode = Keys.Escape Then DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Static keeps its value across activations, so the formatting runs only on the first
        ' activation, not each time the form regains focus.
        Static bFirstTime As Boolean = False
        If bFirstTime = False Then
            uiFormatForm(Me, True, False)
            bFirstTime = True
        End If
    End Sub

    Private Sub frmAllergeni_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The trailing vbCrLf written by OK yields a final empty item, which matches only a
        ' checkbox with an empty caption.
        Dim s() As String = Split(m_allergeni, vbCrLf)
        For i As Integer = 0 To s.Length - 1
            ' Only the stored line is upper-cased, so a caption containing lowercase letters can
            ' never match.
            If s(i).ToUpper = chekAllergene1.Text Then chekAllergene1.Checked = True
            If s(i).ToUpper = chekAllergene2.Text Then chekAllergene2.Checked = True
            If s(i).ToUpper = chekAllergene3.Text Then chekAllergene3.Checked = True
            If s(i).ToUpper = chekAllergene4.Text Then chekAllergene4.Checked = True
            If s(i).ToUpper = chekAllergene5.Text Then chekAllergene5.Checked = True
            If s(i).ToUpper = chekAllergene6.Text Then chekAllergene6.Checked = True
            If s(i).ToUpper = chekAllergene7.Text Then chekAllergene7.Checked = True
            If s(i).ToUpper = chekAllergene8.Text Then chekAllergene8.Checked = True
            If s(i).ToUpper = chekAllergene9.Text Then chekAllergene9.Checked = True
            If s(i).ToUpper = chekAllergene10.Text Then chekAllergene10.Checked = True
            If s(i).ToUpper = chekAllergene11.Text Then chekAllergene11.Checked = True
            If s(i).ToUpper = chekAllergene12.Text Then chekAllergene12.Checked = True
            If s(i).ToUpper = chekAllergene13.Text Then chekAllergene13.Checked = True
            If s(i).ToUpper = chekAllergene14.Text Then chekAllergene14.Checked = True
        Next

    End Sub

    Private Sub btnAnnulla_Click(sender As Object, e As EventArgs) Handles btnAnnulla.Click
        m_allergeni = String.Empty
        DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' The string is rebuilt from scratch, so its order follows the checkbox numbering, not the
        ' order of the input string.
        m_allergeni = String.Empty
        If chekAllergene1.Checked Then m_allergeni += chekAllergene1.Text + vbCrLf
        If chekAllergene2.Checked Then m_allergeni += chekAllergene2.Text + vbCrLf
        If chekAllergene3.Checked Then m_allergeni += chekAllergene3.Text + vbCrLf
        If chekAllergene4.Checked Then m_allergeni += chekAllergene4.Text + vbCrLf
        If chekAllergene5.Checked Then m_allergeni += chekAllergene5.Text + vbCrLf
        If chekAllergene6.Checked Then m_allergeni += chekAllergene6.Text + vbCrLf
        If chekAllergene7.Checked Then m_allergeni += chekAllergene7.Text + vbCrLf
        If chekAllergene8.Checked Then m_allergeni += chekAllergene8.Text + vbCrLf
        If chekAllergene9.Checked Then m_allergeni += chekAllergene9.Text + vbCrLf
        If chekAllergene10.Checked Then m_allergeni += chekAllergene10.Text + vbCrLf
        If chekAllergene11.Checked Then m_allergeni += chekAllergene11.Text + vbCrLf
        If chekAllergene12.Checked Then m_allergeni += chekAllergene12.Text + vbCrLf
        If chekAllergene13.Checked Then m_allergeni += chekAllergene13.Text + vbCrLf
        If chekAllergene14.Checked Then m_allergeni += chekAllergene14.Text + vbCrLf
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
