' Test helper: what mdlMain.Main does behind the licence checks (the folders under the exe folder,
' Config\app_config.xml, the cart tables), so that a test starts where the program does after them,
' against the stand-ins that .ci/run starts (SQL Server on 127.0.0.1,14330 from Config\app_config.xml).
Imports AlviDor

Public Module Ambiente
    Private m_Pronto As Boolean

    Public Sub Inizializza()
        If m_Pronto Then Return
        Dim sep As Char = IO.Path.DirectorySeparatorChar
        Dim d As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(sep) & sep
        m_Local_Dir_Application = d
        m_Local_Dir_Temp = d & "Temp" & sep
        m_Local_Dir_Config = d & "Config" & sep
        m_Local_Dir_RegCassa = d & "Reg" & sep
        m_Local_Dir_Image = d & "Image" & sep
        m_Local_Dir_Backup = d & "Backup" & sep
        m_Local_Dir_Download = d & "Download" & sep
        For Each s In {m_Local_Dir_Temp, m_Local_Dir_Config, m_Local_Dir_RegCassa, m_Local_Dir_Image, m_Local_Dir_Backup, m_Local_Dir_Download}
            IO.Directory.CreateDirectory(s)
        Next
        getXMLConnection()
        For Each c In {"id_art", "prodotto", "prezzo", "quantita", "importo", "varianti_ids", "varianti_descrizioni", "varianti_importo", "menu_giorno", "ingredienti_ids", "ingredienti_descrizioni", "ingredienti_importo", "id_rif", "guid_menu"}
            m_TableOrder.Columns.Add(c)
        Next
        For Each c In {"gruppo", "id_rif", "id_art", "prodotto", "prezzo", "quantita", "importo", "varianti_ids", "varianti_descrizioni", "varianti_importo", "menu_giorno", "ingredienti_ids", "ingredienti_descrizioni", "ingredienti_importo", "posizione", "guid_menu"}
            m_TableArticoliGruppo.Columns.Add(c)
        Next
        m_Pronto = True
    End Sub

    ''' <summary>Runs SQL of the test's own (catalogue rows and the like) through the program's ExecuteQuery.</summary>
    Public Sub Sql(ParamArray comandi() As String)
        For Each c In comandi
            If Not ExecuteQuery(c, False) Then Throw New Exception("SQL rifiutato: " & c)
        Next
    End Sub
End Module
