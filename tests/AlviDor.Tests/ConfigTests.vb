Imports AlviDor

''' <summary>Rules of mdlMain that need no server: the reg_pagamenti map of app_config.xml.</summary>
Public Class ConfigTests

    <Fact>
    Public Sub PagamentiDaXmlDannoCodiceECodiceRtDellaVoce()
        UI.Esegui(Sub()
                      mdlMain.m_config_reg_reg_pagamenti = "[cassa_automatica:1,1];[carta_credito:2,2];[VivaWallet:3,5];[mypos:0,0]"
                      ' Codes 4 and 2 are set beforehand so the test can tell whether the lookup
                      ' overwrote them.
                      AlviDor.My.MyProject.Forms.frmKPayPrint.m_CodicePagamento = 4
                      AlviDor.My.MyProject.Forms.frmKPayPrint.m_CodicePagamentoRT = 2
                      ' The key is lower case while the entry reads VivaWallet, so a true result
                      ' means the match ignores case.
                      Assert.True(mdlMain.getPagamentoByXML("vivawallet"))
                      Assert.Equal(3, AlviDor.My.MyProject.Forms.frmKPayPrint.m_CodicePagamento)
                      ' The VivaWallet:3,5 entry gives code 3 and RT code 5.
                      Assert.Equal(5, AlviDor.My.MyProject.Forms.frmKPayPrint.m_CodicePagamentoRT)
                      ' Zero codes leave the ones already set.
                      Assert.True(mdlMain.getPagamentoByXML("mypos"))
                      Assert.Equal(3, AlviDor.My.MyProject.Forms.frmKPayPrint.m_CodicePagamento)
                      ' With an empty map, no entry matches, so the lookup returns false.
                      mdlMain.m_config_reg_reg_pagamenti = ""
                      Assert.False(mdlMain.getPagamentoByXML("vivawallet"))
                      ' Disposing the default form instance means the next access through My.Forms
                      ' creates a new one.
                      AlviDor.My.MyProject.Forms.frmKPayPrint.Dispose()
                  End Sub)
    End Sub
End Class
