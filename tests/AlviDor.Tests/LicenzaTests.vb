Imports AlviDor

''' <summary>The start: the licence screen that Main opens when no valid key is stored.</summary>
Public Class LicenzaTests

    <Fact>
    Public Sub LicenzaMostraCodicePcERifiutaChiaveErrata()
        UI.Esegui(Sub()
                      Dim f As New frmKeyLicense
                      f.Show()
                      ' The pc-code box must show exactly the value getSerialComputer returns, and
                      ' the next assert keeps the test from passing when both are empty strings.
                      Assert.Equal(mdlMain.getSerialComputer(), f.txtCodicePC.Text)
                      Assert.NotEqual("", f.txtCodicePC.Text)
                      f.txtKEY.Text = "CHIAVE-ERRATA"
                      f.btnRegistra.PerformClick()
                      Assert.Contains("NUMERO DI SERIE NON VALIDO", UI.UltimoMessaggio.ToUpper)
                      Assert.True(f.Visible)
                      Assert.NotEqual(DialogResult.OK, f.DialogResult)
                      ' A refused key must leave the stored KeyLicense setting as it was, while
                      ' the form stays open with no OK result for another try.
                      Assert.NotEqual("CHIAVE-ERRATA", AlviDor.My.MySettings.Default.KeyLicense)
                      f.btnChiudi.PerformClick()
                      ' Closing through btnChiudi must leave the form hidden.
                      Assert.False(f.Visible)
                  End Sub)
    End Sub
End Class
