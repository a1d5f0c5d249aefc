Imports System.Drawing
Imports System.Text
Imports System.IO
Imports System.Net
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices.RuntimeHelpers
Imports System.Runtime.InteropServices
Imports System.IO.File
Imports System.Threading
Imports System.Timers
Imports System.Drawing.Imaging


''' <summary>
''' Shared state and helpers for the whole application live in this one module. It holds the
''' configuration fields loaded from Config\app_config.xml, the shared SQL connection connDB and its
''' connection string, and the in-memory tables for catalog and order data. Its helpers cover
''' database access, stock movements, tables, images, HTTP calls, printer output and form styling.
''' Main must run first: it builds the folder paths and loads the configuration that the other
''' members read. Many database helpers open a private connection from m_ConnectionString; others
''' run on connDB or on a caller's connection, which must already be open.
''' </summary>
Module mdlMain
    ''' <summary>
    ''' Holds the three text values that getVersionXMLWeb cuts out of the remote update descriptor.
    ''' When the download fails, all three fields stay Nothing, so callers must handle that.
    ''' </summary>
    Public Structure XMLVersionWeb
        Dim Versione As String
        Dim Descrizione As String
        Dim Url As String
    End Structure
    ''' <summary>
    ''' Selects which check ValidateControl applies. Only Numerico, Valuta, Data, Ora and
    ''' PasswordNumerica have a branch there; the other values reach its final Return True.
    ''' </summary>
    Enum ValidateTipoDati

        Testo = 1
        Numerico = 2
        Valuta = 3
        Data = 4
        Ora = 5
        CoficeFiscale = 6
        PartitaIva = 7
        PasswordNumerica = 8
    End Enum
#Region "POS"
    ''' <summary>
    ''' Module-level, so a result stored here by one form stays visible to every other form until it
    ''' is overwritten.
    ''' </summary>
    Public myPosStatus As myPOS.ProcessingResult
#End Region

#Region "Declare API"
    ''' <summary>
    ''' Win32 imports used by callRemoteAssistenza to find a window by its title and bring it to the
    ''' front; window handles travel as Integer values.
    ''' </summary>
    Public Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hwnd As Integer) As Integer
    ''' <summary>
    ''' CharSet.Auto picks the Unicode entry point. Passing Nothing as class name matches any window
    ''' class, so the search is by title only.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="FindWindow", CharSet:=CharSet.Auto)>
    Public Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    End Function
    ''' <summary>
    ''' IsIconic and ShowWindow, with the SW_* constants below, query a found window and restore or
    ''' show it.
    ''' </summary>
    Public Declare Function IsIconic Lib "user32.dll" (ByVal hwnd As Integer) As Boolean
    Public Declare Function ShowWindow Lib "user32.dll" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer
    Public Const SW_RESTORE As Integer = 9 '  Restores the window to its normal position and size. 
    Public Const SW_SHOW As Integer = 5 ' ' Activates the window and display it in its current position and size. 


    ''' <summary>
    ''' Fills inputInfo with the tick count of the last keyboard or mouse input. structSize must
    ''' hold the structure size (two Integers, 8 bytes) before the call, or Windows returns False.
    ''' </summary>
    Declare Function GetLastInputInfo Lib "user32.dll" (ByRef inputStructure As inputInfo) As Boolean

    ''' <summary>
    ''' Shared buffer for GetLastInputInfo. It starts with structSize 0, so a caller must set the
    ''' size before passing it.
    ''' </summary>
    Public lastInputInfo As inputInfo = New inputInfo
    ''' <summary>
    ''' Mirrors the Win32 LASTINPUTINFO layout with two Integers in place of unsigned values, so a
    ''' tick count above Int32.MaxValue reads as negative.
    ''' </summary>
    Public Structure inputInfo
        Public structSize As Integer
        Public tickCount As Integer
    End Structure

    ''' <summary>
    ''' Writes the serial number of the volume at RootPathName into VolumeSerialNumber.
    ''' getSerialComputer passes empty StringBuilders with their current capacity as buffer sizes
    ''' and uses only the serial.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="GetVolumeInformation")>
    Public Function GetVolumeInformation(ByVal RootPathName As String, ByVal VolNameBuffer As StringBuilder, ByVal VolumeSize As Integer, ByRef VolumeSerialNumber As Integer, ByRef maxComponentLength As Integer, ByVal FileSysFlags As Integer, ByVal FileSystemName As StringBuilder, ByVal FileSystemNameSize As Integer) As Boolean
    End Function
    Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Long, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Long) As Long
#End Region
#Region "connessione Database"
    ''' <summary>
    ''' Shared connection used by the clsSqlDB writes, AggiornaQntArticoli and SceltaArticolo.
    ''' OpenConnection replaces this object with a new one whenever it is not open, so code that
    ''' kept the older reference still holds a closed connection.
    ''' </summary>
    Public connDB As SqlClient.SqlConnection = New SqlConnection
    ''' <summary>
    ''' Built by OpenConnection or getConnection from the MSQL_* fields. The helpers that open
    ''' private connections copy it, so one of those two methods must have set it before they run.
    ''' </summary>
    Public m_ConnectionString As String = String.Empty
    ''' <summary>
    ''' Filled from the first "server" row of app_config.xml. User and password have a fixed prefix
    ''' removed on load.
    ''' </summary>
    Public MSQL_Server As String = String.Empty
    Public MSQL_User As String = String.Empty
    Public MSQL_Password As String = String.Empty
    Public MSQL_Database As String = String.Empty
#End Region
#Region "file config xml"

    ''' <summary>
    ''' The switches below keep these defaults until getXMLConnection reads app_config.xml. A column
    ''' missing from the file leaves its field at the default, because each failing read is skipped
    ''' under On Error Resume Next.
    ''' </summary>
    Public m_config_app_demo As Boolean = False

    Public m_config_pay_cachmatic As Boolean = False
    Public m_config_pay_vne As Boolean = False
    Public m_config_pay_vne_ip As String = String.Empty
    Public m_config_pay_ditron As Boolean = False
    Public m_config_pay_ditron_ip As String = String.Empty
    Public m_config_pay_order As Boolean = False
    Public m_config_pay_ingenico As Boolean = False
    Public m_config_pay_id As String = String.Empty
    Public m_config_pay_ip As String = String.Empty
    Public m_config_pay_port As String = String.Empty
    Public m_config_pay_print_document As Boolean = False
    Public m_config_pay_vivawallet As Boolean = False
    Public m_config_pay_vivawallet_terminal_id As String = String.Empty
    Public m_config_pay_vivawallet_merchant_id As String = String.Empty
    ''' <summary>
    ''' Defaults that are replaced by the configured values when app_config.xml contains the
    ''' matching columns.
    ''' </summary>
    Public m_config_pay_vivawallet_client_id As String = "YOUR_VIVAWALLET_CLIENT_ID"
    Public m_config_pay_vivawallet_client_secret As String = "YOUR_VIVAWALLET_CLIENT_SECRET"
    Public m_config_pay_ralverix As Boolean = False
    Public m_config_pay_stripe As Boolean = False
    Public m_config_pay_stripe_key As String = "sk_live_YOUR_SECRET_KEY"
    Public m_config_pay_fidelity_card As Boolean = False


    ''' <summary>
    ''' Colours are parsed by getColor from "r;g;b" strings in app_config.xml. A value with fewer
    ''' than three parts gives Color.Empty.
    ''' </summary>
    Public m_config_app_control_backcolor As Color = Color.FromArgb(0, 0, 0)
    Public m_config_app_control_forecolor As Color = Color.FromArgb(255, 255, 255)
    Public m_config_app_backcolor As Color = Color.FromArgb(181, 42, 36)
    Public m_config_app_forecolor As Color = Color.FromArgb(255, 255, 255)
    ''' <summary>
    ''' Set to True by getXMLConnection only when reg_driver is DIGITAL, in any case. Nothing in
    ''' this module sets it back to False.
    ''' </summary>
    Public m_config_reg_digital As Boolean = False
    Public m_config_reg_driver As String = String.Empty
    Public m_config_reg_ip As String = String.Empty
    Public m_config_reg_user As String = String.Empty
    Public m_cashlogy_init_machine As Boolean = False
    Public m_config_reg_port As String = String.Empty
    ''' <summary>
    ''' Raw payment mapping text parsed by getPagamentoByXML. Entries are separated by semicolons,
    ''' and each holds a code and two comma-separated numbers.
    ''' </summary>
    Public m_config_reg_reg_pagamenti As String = String.Empty
    Public m_config_reg_ticket As Boolean = False
    Public m_config_reg_chiusura_automatica As Boolean = False
    Public m_config_home_video As Boolean
    ''' <summary>
    ''' Count of non-empty home_slide_N values; getXMLConnection adds one per filled slide, so with
    ''' slides 1, 2 and 5 filled it grows by 3.
    ''' </summary>
    Public m_config_count As Integer = 0
    Public m_config_home_slide_1 As String = String.Empty
    Public m_config_home_slide_2 As String = String.Empty
    Public m_config_home_slide_3 As String = String.Empty
    Public m_config_home_slide_4 As String = String.Empty
    Public m_config_home_slide_5 As String = String.Empty
    Public m_config_home_slide_6 As String = String.Empty
    ''' <summary>
    ''' File name, relative to m_Local_Dir_Config, of the fallback image that the getImage* helpers
    ''' use when an article or variant has no photo.
    ''' </summary>
    Public m_order_img_default As String = String.Empty
    Public m_config_product_varianti As Boolean = True ' visualizzare i prodotti con varianti
    Public m_config_view_disk_pager As Boolean = False
    Public m_config_view_mangiaqui_portavia As Boolean = False
    Public m_config_view_tavoli As Boolean = False
    Public m_config_view_menu As Boolean = False
    Public m_config_load_order As Boolean = False
    Public m_config_view_icon_home As Boolean = False
    Public m_config_category_icon_left As Boolean = False
    Public m_config_category_icon_scroll As Boolean = True
    ''' <summary>
    ''' Sizes read with CDec from category_width, category_height, product_width and product_height;
    ''' Decimal, so fractional config values are accepted.
    ''' </summary>
    Public m_config_category_width As Decimal = 144
    Public m_config_category_height As Decimal = 144
    Public m_config_product_width As Decimal = 200
    Public m_config_product_height As Decimal = 200
    Public m_config_printer_ip As String = String.Empty
    Public m_config_printer_ip_kicthen As String = String.Empty
    Public m_config_printer_driver As String = String.Empty
    Public m_config_printer_driver_kicthen As String = String.Empty
    Public m_config_printer_serial As String = String.Empty
    Public m_config_printer_serial_kicthen As String = String.Empty
    ''' <summary>
    ''' Default printer port as text, restored by getXMLConnection when printer_port is blank.
    ''' escposSendIP connects to 9100 directly and does not read this field.
    ''' </summary>
    Public m_config_printer_port As String = "9100"
    ''' <summary>
    ''' Read with CInt from printer_row_lenght; a blank or non-numeric value leaves it at 0.
    ''' </summary>
    Public m_config_printer_row_lenght As Integer = 0
    ''' <summary>
    ''' Recomputed from the primary screen at the end of every getXMLConnection call, so these
    ''' defaults apply only before it runs.
    ''' </summary>
    Public m_config_screen_height As Decimal = 1920
    Public m_config_screen_width As Decimal = 1080
    Public m_config_sconto_percentuale As Decimal = 0
    Public m_config_scelta_tipo As Boolean = True
    Public m_config_language As Boolean = False
    Public m_config_piu_venduti As Boolean = False
    Public m_config_allergeni As Boolean = False
    Public m_config_banner_top As Boolean = True
    Public m_config_speack As Boolean = False
    ''' <summary>
    ''' Access passwords overwritten from app_config.xml; the initial values remain only when the
    ''' file lacks these columns.
    ''' </summary>
    Public m_config_kiosk_password As String = "kfood"
    Public m_config_dashboard_password As String = "nfood"
    Public m_config_sql_config_password As String = "sqlserverpw"
#End Region
#Region "Oggetti Form"
    ''' <summary>
    ''' Set from view_accessibilita. m_app_time_init comes from app_time_init through CInt and stays
    ''' 0 when that value is blank or not numeric.
    ''' </summary>
    Public m_accessibilita As Boolean = False
    Public m_accessibilita_margin As Integer = 400
    Public m_app_time_init As Integer = 0
#End Region
#Region "dati azienda"
    ' dati azienda per stampa chiusura cassa
    Public m_azienda_nome As String = String.Empty
    ''' <summary>
    ''' Filled from the first Attività row by getAzienda. sendDigitalScontrino and
    ''' sendDigitalPayment copy these fields into their payload, so getAzienda must run first or the
    ''' payload carries empty strings.
    ''' </summary>
    Public m_azienda_societa As String = String.Empty
    Public m_azienda_indirizzo As String = String.Empty
    Public m_azienda_cap As String = String.Empty
    Public m_azienda_citta As String = String.Empty
    Public m_azienda_provincia As String = String.Empty
    Public m_azienda_piva As String = String.Empty
#End Region
#Region "Local Folder"
    ''' <summary>
    ''' Absolute folder paths set by Main, each ending with the directory separator, so callers
    ''' append file names directly: m_Local_Dir_Image &amp; "57.png".
    ''' </summary>
    Public m_Local_Dir_Application As String = String.Empty
    Public m_Local_Dir_Config As String = String.Empty
    Public m_Local_Dir_Temp As String = String.Empty
    Public m_Local_Dir_RegCassa As String = String.Empty
    Public m_Local_Dir_Image As String = String.Empty
    Public m_Local_Dir_Backup As String = String.Empty
    Public m_Local_Dir_Download As String = String.Empty
#End Region
    ''' <summary>
    ''' Register id from reg_cassa_id, which getXMLConnection raises to at least 2.
    ''' </summary>
    Public m_config_reg_cassa_id As Integer = 2
    Public m_RegCassaCom As String = String.Empty
    Public m_RegCassaName As String = String.Empty
    Public m_RegBaundRate As String = String.Empty
    Public m_RegTipoPagamento As Integer = 1
    ''' <summary>
    ''' Payment type table that getPagamentoRT searches by its codice and CodiceRT columns. While it
    ''' has no columns the lookup fails and the code passed in is returned unchanged.
    ''' </summary>
    Public dtTipoPagamenti As New DataTable
#Region "Tabelle Temp"

    ''' <summary>
    ''' Shared in-memory tables, created empty. Main defines the columns of m_TableOrder and
    ''' m_TableArticoliGruppo, and the image helpers load m_TablePhoto.
    ''' </summary>
    Public m_TableCategory As DataTable = New DataTable
    Public m_TableProduct As DataTable = New DataTable
    Public m_TablePiuVenduti As DataTable = New DataTable
    Public m_TableVariant As DataTable = New DataTable
    Public m_TableIngredienti As DataTable = New DataTable
    Public m_TableMenu As New DataTable
    Public m_TableMenuProposte As New DataTable
    ''' <summary>
    ''' Holds every Articoli_Foto row, loaded the first time an image helper finds it without
    ''' columns. Nothing here reloads it afterwards, so photos added to the database later are not
    ''' seen by these helpers.
    ''' </summary>
    Public m_TablePhoto As DataTable = New DataTable

    ''' <summary>
    ''' Current order lines. Main adds untyped columns, which default to String, so amounts such as
    ''' prezzo and importo are stored as text and converted where they are summed.
    ''' </summary>
    Public m_TableOrder As DataTable = New DataTable
    Public m_TableArticoliGruppo As DataTable = New DataTable

#End Region

#Region "Chiusura Forzata"
    Public m_ChiusuraForzata As Boolean = False
#End Region

#Region "Tavolo"
    Public m_TipoOrdine As String = String.Empty
    Public m_dischetto_id_tav As Long = 0
    Public m_dischetto_key As String = String.Empty
    Public m_order_pay As String = String.Empty
#End Region
#Region "Grid Color"
    ''' <summary>
    ''' Grid palette. uiFormatGrid reads the column and selection entries; the other entries are
    ''' module-wide values for the forms.
    ''' </summary>
    Public m_grid_separator_backcolor As Color = Color.FromArgb(225, 225, 225)

    Public m_grid_total_backcolor As Color = Color.FromArgb(10, 65, 90)
    Public m_grid_total_forecolor As Color = Color.FromArgb(255, 255, 255)

    Public m_grid_traning_backcolor As Color = Color.FromArgb(149, 202, 255)

    Public m_grid_column_backcolor As Color = Color.FromArgb(252, 252, 252)
    Public m_grid_column_forecolor As Color = Color.Black

    Public m_grid_group_backcolor As Color = Color.FromArgb(238, 243, 247)
    Public m_grid_group_forecolor As Color = Color.FromArgb(0, 0, 0)

    Public m_grid_group2_backcolor As Color = Color.FromArgb(218, 223, 227)
    Public m_grid_group2_forecolor As Color = Color.FromArgb(0, 0, 0)

    Public m_grid_selection_backcolor As Color = Color.FromArgb(20, 130, 192)
    Public m_grid_selection_forecolor As Color = Color.FromArgb(255, 255, 255)


    ''' <summary>
    ''' Initialized by implicit conversion of a string literal, so the parse follows the current
    ''' culture's date order.
    ''' </summary>
    Public m_ciusura_automatica_data As Date = "01/01/1980"

    ''' <summary>
    ''' Created by the module's field initialization, which runs before Main's body and therefore
    ''' before the license checks.
    ''' </summary>
    Public myPos As New myPOS.myPOSTerminal
    Public m_config_pay_mypos As Boolean = False
    ''' <summary>
    ''' Serial port for myPos. getXMLConnection resets it to COM5 when pay_mypos_com is blank.
    ''' </summary>
    Public m_config_pay_mypos_com As String = "COM5"


    Public m_SecondiLogoutMini As Long = 120
    Public m_SecondiLogoutCarello As Long = 240

#End Region

#Region "main carica db"
    ''' <summary>
    ''' Startup entry. It applies visual styles, runs the two license checks, builds and creates the
    ''' local folders, loads the configuration, defines the order table schemas and runs frmKHome as
    ''' the main form. The order matters: getXMLConnection builds its file path from
    ''' m_Local_Dir_Config, and the order tables need their columns before any form adds rows.
    ''' </summary>
    Public Sub Main()

        Dim sValue As String = String.Empty

        ' Both calls must come before any window exists: SetCompatibleTextRenderingDefault throws
        ' once a form has been created, and getSerialKeyOK may already show frmKeyLicense.
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)


        ' End terminates the process at once, so a refused key exits before any folder is created
        ' or configuration read.
        If Not getSerialKeyOK() Then
            End
        End If

        '<<<< Gestione attivazione
        If Not getActiveLicense() Then
            End
        End If
        '<<<< Gestione attivazione

        ' The system separator, so that GDI+ (Image.FromFile), which Mono's path mapping does not reach, finds the files.
        m_Local_Dir_Application = My.Application.Info.DirectoryPath & IO.Path.DirectorySeparatorChar

        ' CreateDirectory does nothing when the folder already exists, so every start can call it
        ' unconditionally.
        m_Local_Dir_Temp = My.Application.Info.DirectoryPath & IO.Path.DirectorySeparatorChar & "Temp" & IO.Path.DirectorySeparatorChar
        My.Computer.FileSystem.CreateDirectory(m_Local_Dir_Temp)
        m_Local_Dir_Config = My.Application.Info.DirectoryPath & IO.Path.DirectorySeparatorChar & "Config" & IO.Path.DirectorySeparatorChar
        My.Computer.FileSystem.CreateDirectory(m_Local_Dir_Config)
        m_Local_Dir_RegCassa = My.Application.Info.DirectoryPath & IO.Path.DirectorySeparatorChar & "Reg" & IO.Path.DirectorySeparatorChar
        My.Computer.FileSystem.CreateDirectory(m_Local_Dir_RegCassa)
        m_Local_Dir_Image = My.Application.Info.DirectoryPath & IO.Path.DirectorySeparatorChar & "Image" & IO.Path.DirectorySeparatorChar
        My.Computer.FileSystem.CreateDirectory(m_Local_Dir_Image)
        m_Local_Dir_Backup = My.Application.Info.DirectoryPath & IO.Path.DirectorySeparatorChar & "Backup" & IO.Path.DirectorySeparatorChar
        My.Computer.FileSystem.CreateDirectory(m_Local_Dir_Backup)
        m_Local_Dir_Download = My.Application.Info.DirectoryPath & IO.Path.DirectorySeparatorChar & "Download" & IO.Path.DirectorySeparatorChar
        My.Computer.FileSystem.CreateDirectory(m_Local_Dir_Download)

        ' Must follow the folder setup, because the configuration path is m_Local_Dir_Config
        ' followed by app_config.xml.
        getXMLConnection()

        ' The columns are added once, at startup. Adding a column with the same name again throws
        ' a DuplicateNameException, so other code must not redefine these schemas.
        m_TableOrder.Columns.Add("id_art")
        m_TableOrder.Columns.Add("prodotto")
        m_TableOrder.Columns.Add("prezzo")
        m_TableOrder.Columns.Add("quantita")
        m_TableOrder.Columns.Add("importo")
        m_TableOrder.Columns.Add("varianti_ids")
        m_TableOrder.Columns.Add("varianti_descrizioni")
        m_TableOrder.Columns.Add("varianti_importo")
        m_TableOrder.Columns.Add("menu_giorno")
        m_TableOrder.Columns.Add("ingredienti_ids")
        m_TableOrder.Columns.Add("ingredienti_descrizioni")
        m_TableOrder.Columns.Add("ingredienti_importo")
        m_TableOrder.Columns.Add("id_rif") ' solo per la cassa
        m_TableOrder.Columns.Add("guid_menu") ' solo per la cassa
        ' Same line fields as m_TableOrder, plus gruppo and posizione, with id_rif moved to second
        ' place.
        m_TableArticoliGruppo.Columns.Add("gruppo")
        m_TableArticoliGruppo.Columns.Add("id_rif")
        m_TableArticoliGruppo.Columns.Add("id_art")
        m_TableArticoliGruppo.Columns.Add("prodotto")
        m_TableArticoliGruppo.Columns.Add("prezzo")
        m_TableArticoliGruppo.Columns.Add("quantita")
        m_TableArticoliGruppo.Columns.Add("importo")
        m_TableArticoliGruppo.Columns.Add("varianti_ids")
        m_TableArticoliGruppo.Columns.Add("varianti_descrizioni")
        m_TableArticoliGruppo.Columns.Add("varianti_importo")
        m_TableArticoliGruppo.Columns.Add("menu_giorno")
        m_TableArticoliGruppo.Columns.Add("ingredienti_ids")
        m_TableArticoliGruppo.Columns.Add("ingredienti_descrizioni")
        m_TableArticoliGruppo.Columns.Add("ingredienti_importo")
        m_TableArticoliGruppo.Columns.Add("posizione")
        m_TableArticoliGruppo.Columns.Add("guid_menu")

        ' Runs the message loop with frmKHome as the main form; Main returns only when that form
        ' closes.
        Application.Run(New frmKHome)

    End Sub
#End Region

#Region "Gestione Licenza"
    ''' <summary>
    ''' Derives a machine code from the volume serial of drive C: by writing the serial in octal and
    ''' reversing the digits. For a serial of 100 the octal is 144 and the result is 441. If the API
    ''' call fails, the serial stays 0 and the result is "0".
    ''' </summary>
    Public Function getSerialComputer() As String

        Dim strDrive As String = "C:\"
        Dim volName As New StringBuilder("")
        Dim numSerial As Integer = 0
        Dim maxLen As Integer = 0
        Dim volFlags As Integer = 0
        Dim sysName As New StringBuilder("")
        GetVolumeInformation(strDrive, volName, volName.Capacity, numSerial, maxLen, volFlags, sysName, sysName.Capacity)

        Return StrReverse(Oct(numSerial))

    End Function
    ''' <summary>
    ''' Builds the expected key from the machine code with two more octal conversions and one hex
    ''' conversion. For machine code 441: 441 in octal is 671; 671 read as a number is 1237 in
    ''' octal; 1237 read as a number is 4D5 in hex.
    ''' </summary>
    Public Function getSerialKey() As String
        Return Hex(Oct(Oct(getSerialComputer)))
    End Function
    ''' <summary>
    ''' Accepts the stored key when it equals getSerialKey. Otherwise it opens the default
    ''' frmKeyLicense instance modally and returns True only when that dialog ends with OK. The
    ''' instance is disposed afterwards, so the next access to frmKeyLicense creates a fresh one.
    ''' </summary>
    Public Function getSerialKeyOK() As Boolean

        Dim m_CODICE_PC As String = getSerialComputer()

        ' The key is recomputed from the drive serial on every start, so a different C: volume
        ' serial no longer matches the stored setting.
        If My.Settings.KeyLicense = getSerialKey Then
            Return True
        Else
            frmKeyLicense.ShowDialog()
            If frmKeyLicense.DialogResult = Windows.Forms.DialogResult.OK Then
                frmKeyLicense.Dispose()
                Return True
            Else
                frmKeyLicense.Dispose()
                Return False
            End If
        End If

    End Function
    ''' <summary>
    ''' Tracks the license expiry in user settings. On a first run, with no valid date stored, the
    ''' expiry is set one year ahead and the counter cleared. Every start on or after the expiry
    ''' adds one to swActiveCount, showing a warning below 15 and clearing swActiveLicense at 15 or
    ''' more. While swActiveLicense is False, frmActiveLicense is shown. Every path ends in Return
    ''' True.
    ''' </summary>
    Public Function getActiveLicense() As Boolean

        Dim dtToday As Date = Today
        Dim dtLicense As Date
        Dim sMsg As String = String.Empty

        ' IsDate rejects a blank or unreadable setting, which is how a first run is recognized.
        If IsDate(My.Settings.swActiveData) Then
            dtLicense = My.Settings.swActiveData
        Else
            dtLicense = Today.AddYears(1)
            My.Settings.swActiveData = dtLicense
            My.Settings.swActiveLicense = True
            My.Settings.swActiveCount = 0
            My.Settings.Save()
        End If

        If dtToday >= dtLicense Then

            ' Val reads a text setting and gives 0 for anything non-numeric, so a corrupted
            ' counter restarts at 1. A counter at 14 becomes 15 here and crosses the limit below.
            My.Settings.swActiveCount = Val(My.Settings.swActiveCount) + 1
            My.Settings.Save()

            ' The first 14 starts on or after expiry show the warning; the 15th clears the license
            ' and shows the expired message.
            If My.Settings.swActiveCount >= 15 Then

                My.Settings.swActiveLicense = False
                My.Settings.Save()
                sMsg = "Attenzione, la licenza software è scaduta." & vbCrLf & vbCrLf & "Contattare il fornitore per riattivare la licenza!" & vbCrLf & vbCrLf & "Telefono: +39 0000 000000 | eMail: info@vendor.example"
            Else
                sMsg = "Attenzione, la licenza software sta per scadere." & vbCrLf & vbCrLf & "Contattare il fornitore per ulteriori informazioni!" & vbCrLf & vbCrLf & "Telefono: +39 0000 000000 | eMail: info@vendor.example"
            End If

            frmMsgBox.lblText.Text = sMsg
            frmMsgBox.ShowDialog()
            frmMsgBox.Dispose()

        End If

        ' Checked on every start after the counter, so once the flag is cleared the activation
        ' form appears each time until something sets it back to True.
        If My.Settings.swActiveLicense = False Then
            frmActiveLicense.ShowDialog()
        End If


        Return True

    End Function
    ''' <summary>
    ''' Downloads the update descriptor from a fixed address and parses it with getVersionXMLWeb.
    ''' Under On Error Resume Next a failed request leaves oResponse as Nothing, and the method
    ''' returns an empty XMLVersionWeb instead of raising.
    ''' </summary>
    Public Function getVersionApplicationWeb() As XMLVersionWeb

        Dim oRequest As HttpWebRequest
        Dim oResponse As HttpWebResponse = Nothing
        Dim xmlRead As StreamReader
        Dim m_XMLVersion As String = String.Empty
        Dim m_Url As String = String.Empty
        Dim oVersioneWeb As New XMLVersionWeb
        m_Url = "https://updates.example/update/AlviDor.xml"
        On Error Resume Next
        oRequest = DirectCast(WebRequest.Create(m_Url), HttpWebRequest)
        oResponse = DirectCast(oRequest.GetResponse(), HttpWebResponse)
        If oResponse Is Nothing Then
            Return oVersioneWeb
        Else
            xmlRead = New StreamReader(oResponse.GetResponseStream())
            m_XMLVersion = xmlRead.ReadToEnd
            oVersioneWeb = getVersionXMLWeb(m_XMLVersion)
            If oResponse IsNot Nothing Then
                oResponse.Close()
            End If
            Return oVersioneWeb
        End If


    End Function

    ''' <summary>
    ''' Cuts out the text between the Version, Description and Url tags by position, without an XML
    ''' parser, and only at the first occurrence of each tag. InStr is 1-based. For
    ''' "&lt;Version&gt;1.2&lt;/Version&gt;" the start is 1 + 9 = 10 and the end tag sits at 13, so
    ''' Mid(sXML, 10, 3) gives "1.2".
    ''' </summary>
    Private Function getVersionXMLWeb(ByVal sXML As String) As XMLVersionWeb

        Dim m_start_index As Integer = 0
        Dim m_last_index As Integer = 0
        Dim oVersionWeb As New XMLVersionWeb

        On Error Resume Next

        ' A missing tag makes InStr return 0 and the length negative. Mid then raises an error
        ' that On Error Resume Next skips, so that field is not assigned.
        m_start_index = InStr(sXML, "<Version>") + Len("<Version>")
        m_last_index = InStr(sXML, "</Version>")
        oVersionWeb.Versione = Mid(sXML, m_start_index, m_last_index - m_start_index)
        ' Spaces and CRLF pairs are stripped from the version only; Description and Url keep their
        ' whitespace.
        oVersionWeb.Versione = Microsoft.VisualBasic.Replace(oVersionWeb.Versione, " ", "")
        oVersionWeb.Versione = Microsoft.VisualBasic.Replace(oVersionWeb.Versione, vbCrLf, "")
        m_start_index = InStr(sXML, "<Description>") + Len("<Description>")
        m_last_index = InStr(sXML, "</Description>")
        oVersionWeb.Descrizione = Mid(sXML, m_start_index, m_last_index - m_start_index)
        m_start_index = InStr(sXML, "<Url>") + Len("<Url>")
        m_last_index = InStr(sXML, "</Url>")
        oVersionWeb.Url = Mid(sXML, m_start_index, m_last_index - m_start_index)
        Return oVersionWeb

    End Function
#End Region

#Region "file config xml"

    ''' <summary>
    ''' Reads app_config.xml into a DataSet and copies the first row of its "server" table into the
    ''' configuration fields, then sizes the screen area. Under On Error Resume Next each statement
    ''' stands alone: a missing column, or a value CBool, CDec or CInt cannot convert, skips just
    ''' that assignment and the field keeps its value. A missing file shows a message and changes
    ''' nothing except the screen size.
    ''' </summary>
    Public Sub getXMLConnection(Optional ByVal bolExit As Boolean = True)

        Dim m_fileName As String = m_Local_Dir_Config & "app_config.xml"
        Dim m_DataSet As New DataSet
        Dim m_DataTable As New DataTable

        On Error Resume Next

        If Exists(m_fileName) Then
            m_DataSet.ReadXml(m_fileName)
        Else
            MsgBox("Configurazion File: " & m_fileName & " not found!")
        End If

        ' Tables("server") matches the repeated record element of the XML. Without that element
        ' the table is Nothing and every read below fails and is skipped.
        m_DataTable = m_DataSet.Tables("server")

        ' Only the first row of "server" is read; further rows are ignored.
        If m_DataTable.Rows.Count > 0 Then
            MSQL_Server = m_DataTable.Rows(0)("sql_ip").ToString()
            MSQL_Database = m_DataTable.Rows(0)("sql_db").ToString()
            MSQL_User = m_DataTable.Rows(0)("sql_user").ToString()
            ' Replace removes every occurrence of the fixed prefix, not just a leading one.
            MSQL_User = Microsoft.VisualBasic.Replace(MSQL_User, "nfood_", "")
            MSQL_Password = m_DataTable.Rows(0)("sql_password").ToString()
            MSQL_Password = Microsoft.VisualBasic.Replace(MSQL_Password, "nfood_", "")
            m_config_reg_cassa_id = Val(m_DataTable.Rows(0)("reg_cassa_id").ToString())
            ' Val gives 0 for blank or non-numeric text, so an empty reg_cassa_id ends as 2, as do
            ' 0 and 1.
            If m_config_reg_cassa_id < 2 Then
                m_config_reg_cassa_id = 2
            End If

            m_config_reg_driver = m_DataTable.Rows(0)("reg_driver").ToString()
            m_config_reg_ip = m_DataTable.Rows(0)("reg_ip").ToString()
            m_config_reg_port = m_DataTable.Rows(0)("reg_port").ToString()
            m_config_reg_reg_pagamenti = m_DataTable.Rows(0)("reg_pagamenti").ToString()
            m_config_reg_ticket = CBool(m_DataTable.Rows(0)("reg_ticket").ToString())
            m_config_reg_chiusura_automatica = CBool(m_DataTable.Rows(0)("reg_chiusura_automatica").ToString())

            ' Only raises the flag; a driver other than DIGITAL leaves an earlier True in place.
            If m_config_reg_driver.ToUpper = "DIGITAL" Then
                m_config_reg_digital = True
            End If
            ' getColor raises an error for a component above 255, which skips the assignment and
            ' keeps the previous colour.
            m_config_app_control_backcolor = getColor(m_DataTable.Rows(0)("app_control_backcolor").ToString())
            m_config_app_control_forecolor = getColor(m_DataTable.Rows(0)("app_control_forecolor").ToString())
            m_config_app_backcolor = getColor(m_DataTable.Rows(0)("app_backcolor").ToString())
            m_config_app_forecolor = getColor(m_DataTable.Rows(0)("app_forecolor").ToString())
            m_config_category_icon_left = CBool(m_DataTable.Rows(0)("category_icon_left").ToString())
            m_config_category_icon_scroll = CBool(m_DataTable.Rows(0)("category_icon_scroll").ToString())
            m_config_category_width = CDec(m_DataTable.Rows(0)("category_width").ToString())
            m_config_category_height = CDec(m_DataTable.Rows(0)("category_height").ToString())
            m_config_product_width = CDec(m_DataTable.Rows(0)("product_width").ToString())
            m_config_product_height = CDec(m_DataTable.Rows(0)("product_height").ToString())
            m_config_home_video = CBool(m_DataTable.Rows(0)("home_video").ToString())
            m_config_home_slide_1 = m_DataTable.Rows(0)("home_slide_1").ToString()
            ' Each non-empty slide adds one to m_config_count; the count is added to rather than
            ' assigned.
            If Not m_config_home_slide_1 = String.Empty Then m_config_count += 1
            m_config_home_slide_2 = m_DataTable.Rows(0)("home_slide_2").ToString()
            If Not m_config_home_slide_2 = String.Empty Then m_config_count += 1
            m_config_home_slide_3 = m_DataTable.Rows(0)("home_slide_3").ToString()
            If Not m_config_home_slide_3 = String.Empty Then m_config_count += 1
            m_config_home_slide_4 = m_DataTable.Rows(0)("home_slide_4").ToString()
            If Not m_config_home_slide_4 = String.Empty Then m_config_count += 1
            m_config_home_slide_5 = m_DataTable.Rows(0)("home_slide_5").ToString()
            If Not m_config_home_slide_5 = String.Empty Then m_config_count += 1
            m_config_home_slide_6 = m_DataTable.Rows(0)("home_slide_6").ToString()
            If Not m_config_home_slide_6 = String.Empty Then m_config_count += 1
            m_order_img_default = m_DataTable.Rows(0)("order_img_default").ToString()
            m_config_view_icon_home = CBool(m_DataTable.Rows(0)("view_icon_home").ToString())
            m_config_product_varianti = CBool(m_DataTable.Rows(0)("view_varianti").ToString())
            m_config_view_mangiaqui_portavia = CBool(m_DataTable.Rows(0)("view_mangiaqui_portavia").ToString())
            m_config_view_tavoli = CBool(m_DataTable.Rows(0)("view_scelta_tavoli").ToString())
            m_config_view_disk_pager = CBool(m_DataTable.Rows(0)("view_disk_pager").ToString())
            m_config_printer_ip = m_DataTable.Rows(0)("printer_ip").ToString()
            m_config_printer_ip_kicthen = m_DataTable.Rows(0)("printer_ip_kicthen").ToString()
            m_config_printer_port = m_DataTable.Rows(0)("printer_port").ToString()
            ' CInt of blank text raises an error, leaving the row length unchanged.
            m_config_printer_row_lenght = CInt(m_DataTable.Rows(0)("printer_row_lenght").ToString())
            ' Checked after the read, so a blank printer_port column still yields 9100.
            If m_config_printer_port = String.Empty Then
                m_config_printer_port = "9100"
            End If
            m_config_printer_serial = m_DataTable.Rows(0)("printer_serial").ToString()
            m_config_printer_serial_kicthen = m_DataTable.Rows(0)("printer_serial_kicthen").ToString()
            m_config_printer_driver = m_DataTable.Rows(0)("printer_driver").ToString()
            m_config_printer_driver_kicthen = m_DataTable.Rows(0)("printer_driver_kicthen").ToString()

            m_config_app_demo = CBool(m_DataTable.Rows(0)("demo_mode").ToString())
            m_config_pay_cachmatic = CBool(m_DataTable.Rows(0)("pay_cachmatic").ToString())
            m_config_pay_vne = CBool(m_DataTable.Rows(0)("pay_vne").ToString())
            m_config_pay_vne_ip = m_DataTable.Rows(0)("pay_vne_ip").ToString()
            m_config_pay_ditron = CBool(m_DataTable.Rows(0)("pay_ditron").ToString())
            m_config_pay_ditron_ip = m_DataTable.Rows(0)("pay_ditron_ip").ToString()
            m_config_pay_order = CBool(m_DataTable.Rows(0)("pay_order").ToString())
            m_config_pay_ingenico = CBool(m_DataTable.Rows(0)("pay_ingenico").ToString())
            m_config_pay_id = m_DataTable.Rows(0)("pay_ingenico_id").ToString()
            m_config_pay_ip = m_DataTable.Rows(0)("pay_ingenico_ip").ToString()
            m_config_pay_port = m_DataTable.Rows(0)("pay_ingenico_port").ToString()
            m_config_pay_print_document = CBool(m_DataTable.Rows(0)("pay_ingenico_print_document").ToString())
            m_config_pay_vivawallet = CBool(m_DataTable.Rows(0)("pay_vivawallet").ToString())
            m_config_pay_vivawallet_terminal_id = m_DataTable.Rows(0)("pay_vivawallet_terminal_id").ToString()
            m_config_pay_vivawallet_merchant_id = m_DataTable.Rows(0)("pay_vivawallet_terminal_merchant_id").ToString()
            m_config_pay_vivawallet_client_id = m_DataTable.Rows(0)("pay_vivawallet_client_id").ToString()
            m_config_pay_vivawallet_client_secret = m_DataTable.Rows(0)("pay_vivawallet_client_secret").ToString()
            m_config_pay_mypos = CBool(m_DataTable.Rows(0)("pay_mypos").ToString())
            m_config_pay_mypos_com = m_DataTable.Rows(0)("pay_mypos_com").ToString()
            If m_config_pay_mypos_com = String.Empty Then m_config_pay_mypos_com = "COM5"
            m_config_pay_ralverix = CBool(m_DataTable.Rows(0)("pay_ralverix").ToString())
            m_config_pay_stripe = CBool(m_DataTable.Rows(0)("pay_stripe").ToString())
            m_config_pay_stripe_key = m_DataTable.Rows(0)("pay_stripe_key").ToString()
            m_config_pay_fidelity_card = CBool(m_DataTable.Rows(0)("pay_fidelity_card").ToString())
            m_config_sconto_percentuale = CDec(m_DataTable.Rows(0)("percentage_discount").ToString())
            m_config_language = CBool(m_DataTable.Rows(0)("view_language").ToString())
            m_config_load_order = CBool(m_DataTable.Rows(0)("load_order").ToString())
            m_app_time_init = CInt(m_DataTable.Rows(0)("app_time_init").ToString())
            m_config_piu_venduti = CBool(m_DataTable.Rows(0)("view_piu_venduti").ToString())
            m_config_banner_top = CBool(m_DataTable.Rows(0)("view_banner_top").ToString())
            m_config_allergeni = CBool(m_DataTable.Rows(0)("view_allergeni").ToString())
            m_config_view_menu = CBool(m_DataTable.Rows(0)("view_menu").ToString())
            m_accessibilita = CBool(m_DataTable.Rows(0)("view_accessibilita").ToString())
            m_config_kiosk_password = m_DataTable.Rows(0)("kiosk_password").ToString()
            m_config_dashboard_password = m_DataTable.Rows(0)("dashboard_password").ToString()
            m_config_sql_config_password = m_DataTable.Rows(0)("sql_config_password").ToString()

        End If
        ' The screen size ignores the configuration. The height is the primary screen height minus
        ' 40, and the width keeps a 1080:1920 ratio, so a screen 1080 pixels high gives 1040 by
        ' 585.
        m_config_screen_height = Screen.PrimaryScreen.Bounds.Height - 40
        m_config_screen_width = m_config_screen_height * 1080 / 1920

        ' Runs after the If, so when no table was found the Dispose call errors and is skipped.
        m_DataTable.Dispose()

    End Sub

    ''' <summary>
    ''' Parses "r;g;b" with Val on each part, so "181;42;36" gives that RGB colour, a non-numeric
    ''' part becomes 0, and parts after the third are ignored. With fewer than three parts it
    ''' returns Color.Empty. A part outside 0–255 makes Color.FromArgb throw to the caller.
    ''' </summary>
    Public Function getColor(ByVal sTextColor As String) As Color

        Dim m_color As Color
        Dim lista() As String = Split(sTextColor, ";")

        If lista.Length > 2 Then
            m_color = Color.FromArgb(CInt(Val(lista(0))), CInt(Val(lista(1))), CInt(Val(lista(2))))
        End If
        Return m_color

    End Function
    ''' <summary>
    ''' Shows a new frmMsgBox configured through its public fields and returns its DialogResult. The
    ''' form is disposed once ShowDialog returns, so nothing can be read from it afterwards.
    ''' bolMaxWidth enlarges it to 1000 by 400, and an omitted oColor arrives as Color.Empty.
    ''' </summary>
    Public Function MsgBoxExt(ByVal sMessage As String,
                              Optional ByVal bolSoloConferma As Boolean = False,
                              Optional ByVal bolTimerClose As Boolean = False,
                              Optional ByVal bolSiNo As Boolean = False,
                              Optional ByVal oColor As Color = Nothing,
                              Optional ByVal bolAlignBottom As Boolean = False,
                              Optional ByVal bolMaxWidth As Boolean = False) As DialogResult
        Dim oResult As DialogResult
        Dim In_Form As New frmMsgBox
        In_Form.m_TimerClose = bolTimerClose
        In_Form.m_SoloConferma = bolSoloConferma
        In_Form.m_SiNo = bolSiNo
        In_Form.m_Message = sMessage
        In_Form.m_Color = oColor
        In_Form.m_align_bottom = bolAlignBottom
        If bolMaxWidth Then
            In_Form.Width = 1000
            In_Form.Height = 400
        End If
        oResult = In_Form.ShowDialog()
        In_Form.Dispose()
        Return oResult

    End Function
    ''' <summary>
    ''' Returns True at once when connDB is open. Otherwise it rebuilds m_ConnectionString (only
    ''' when a server name is configured; otherwise the last string is reused), replaces connDB with
    ''' a new connection and opens it. A failure is caught by On Error Resume Next and reported
    ''' through MsgBoxExt, with a separate server message for error number 5, and the method returns
    ''' False.
    ''' </summary>
    Public Function OpenConnection() As Boolean

        On Error Resume Next

        If connDB.State = System.Data.ConnectionState.Open Then
            Return True
        End If
        If MSQL_Server <> String.Empty Then
            m_ConnectionString = "Data Source=" & MSQL_Server & ";Initial Catalog=" & MSQL_Database & ";Persist Security Info=True;User ID=" & MSQL_User & ";Password=" & MSQL_Password & ";"
        End If
        connDB = New System.Data.SqlClient.SqlConnection
        connDB.ConnectionString = m_ConnectionString
        connDB.Open()
        If Err.Number <> 0 Then
            If Err.Number = 5 Then
                MsgBoxExt("Errore connessione al server in corso!" & vbCrLf & vbCrLf & "Server: " & MSQL_Server, True)
            Else
                MsgBoxExt(Err.Description, True)
            End If
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Opens the caller's connection variable with the MSQL_* settings, replacing it with a new
    ''' SqlConnection because the parameter is ByRef; an open connection is returned as it is. The
    ''' string is rebuilt only when MSQL_User is set. On failure the error text is shown if
    ''' bolErrorMessage is True, Err is cleared so checks in the caller do not see it, and False is
    ''' returned. The caller owns the new connection and must dispose it.
    ''' </summary>
    Public Function getConnection(ByRef oConnection As SqlClient.SqlConnection, Optional ByVal bolErrorMessage As Boolean = True) As Boolean

        ' gestione errore sempre attivata

        On Error Resume Next

        If oConnection.State = System.Data.ConnectionState.Open Then
            Return True
        End If
        If MSQL_User <> String.Empty Then
            m_ConnectionString = "Data Source=" & MSQL_Server & ";Initial Catalog=" & MSQL_Database & ";Persist Security Info=True;User ID=" & MSQL_User & ";Password=" & MSQL_Password & ";"
        End If
        oConnection = New SqlClient.SqlConnection
        oConnection.ConnectionString = m_ConnectionString
        oConnection.Open()
        If Err.Number <> 0 Then
            If bolErrorMessage Then
                MsgBoxExt(Err.Description, True)
            End If
            Err.Clear()

            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Closes connDB only when it is open; the object itself is not disposed.
    ''' </summary>
    Public Sub CloseConnection()
        If connDB.State = System.Data.ConnectionState.Open Then connDB.Close()

    End Sub
    ''' <summary>
    ''' Runs a query into a new DataTable. Without oConnection it opens a private connection through
    ''' getConnection and disposes it at the end. With oConnection, SqlDataAdapter.Fill opens that
    ''' connection if it is closed and then restores its state. Only the first result set is
    ''' returned; sTableName merely names it.
    ''' </summary>
    Public Function getDataTable(ByVal strSQL As String,
                                 Optional ByVal sTableName As String = "Table",
                                 Optional ByVal oConnection As SqlClient.SqlConnection = Nothing,
                                 Optional ByVal bolErrorMessage As Boolean = True) As DataTable
        Dim myConnection As New SqlClient.SqlConnection
        Dim sqlComm As New SqlClient.SqlDataAdapter
        Dim oDataSet As New DataSet
        Dim oData As New DataTable
        Try
            If oConnection Is Nothing Then
                ' getConnection is called with its default message setting, so a connection error
                ' is shown even when bolErrorMessage is False. The result is then an empty table
                ' without columns, so Rows.Count is 0.
                If Not getConnection(myConnection) Then
                    Return oData
                End If
                sqlComm = New SqlClient.SqlDataAdapter(strSQL, myConnection)
            Else
                sqlComm = New SqlClient.SqlDataAdapter(strSQL, oConnection)
            End If
            sqlComm.Fill(oDataSet, sTableName)
            oData = oDataSet.Tables(0)
        Catch ex As Exception

            If bolErrorMessage Then
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End If
        End Try
        oDataSet.Dispose()
        sqlComm.Dispose()
        myConnection.Dispose()
        Return oData

    End Function
    ''' <summary>
    ''' Executes a statement that returns no rows and reports success as a Boolean. Without
    ''' oConnection it opens a new connection from m_ConnectionString, calling OpenConnection first
    ''' only when that string is still empty so that it gets built, and disposes the connection
    ''' afterwards. A supplied oConnection must already be open and is left open. Errors show a
    ''' message when bolError is True, and the method returns False.
    ''' </summary>
    Public Function ExecuteQuery(ByVal strSQL As String,
                                 Optional ByVal bolError As Boolean = True,
                                 Optional ByVal oConnection As SqlClient.SqlConnection = Nothing) As Boolean
        Dim bolReturn As Boolean = False
        Dim m_Conn As New SqlClient.SqlConnection
        Dim sqlComm As New SqlClient.SqlCommand
        Try
            If oConnection Is Nothing Then
                If m_ConnectionString = String.Empty Then
                    OpenConnection()
                End If

                m_Conn.ConnectionString = m_ConnectionString
                m_Conn.Open()
                sqlComm.Connection = m_Conn
            Else
                sqlComm.Connection = oConnection
            End If
            sqlComm.CommandText = strSQL
            sqlComm.ExecuteNonQuery()
            bolReturn = True
        Catch ex As Exception
            If bolError Then
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End If
            bolReturn = False
        End Try
        m_Conn.Dispose()
        sqlComm.Dispose()

        Return bolReturn

    End Function

#End Region
    ''' <summary>
    ''' Maps the payment codes "1" to "9" to fixed upper-case labels; codes 4 and 9 both give
    ''' BANCOMAT. Any other text, including blank, becomes "ALTRO * code*", so "12" gives "ALTRO *
    ''' 12*". The match is on exact text, so "01" is not treated as 1.
    ''' </summary>
    Public Function getPagamento(ByVal sId As String) As String

        Dim sDescrizione As String = String.Empty

        If dtTipoPagamenti IsNot Nothing Then

        End If
        If sId = "1" Then
            sDescrizione = "Contanti"
        End If

        If sId = "2" Then
            sDescrizione = "Assegni"
        End If

        If sId = "3" Then
            sDescrizione = "Carta di Credito"
        End If

        If sId = "4" Then
            sDescrizione = "Bancomat"
        End If

        If sId = "5" Then
            sDescrizione = "Buoni Pasto"
        End If

        If sId = "6" Then
            sDescrizione = "Sospeso"
        End If

        If sId = "7" Then
            sDescrizione = "Credito"
        End If

        If sId = "8" Then
            sDescrizione = "Bonifico"
        End If

        If sId = "9" Then
            sDescrizione = "Bancomat"
        End If

        If sDescrizione = String.Empty Then
            sDescrizione = "Altro * " & sId & "*"
        End If

        Return sDescrizione.ToUpper

    End Function
    ''' <summary>
    ''' Translates a payment code to its fiscal printer code through the first dtTipoPagamenti row
    ''' whose codice matches, reading its CodiceRT. The input is used instead when no row matches,
    ''' the table lacks those columns, or CodiceRT is not numeric. So codice "3" with CodiceRT "5"
    ''' gives 5, and an unmatched "4" gives 4. A non-numeric input makes CInt fail under On Error
    ''' Resume Next, and the function returns 0.
    ''' </summary>
    Public Function getPagamentoRT(ByVal nCodice As String) As Integer
        Dim sCodiceRT As String = nCodice

        On Error Resume Next
        If dtTipoPagamenti IsNot Nothing Then
            Dim oRows() As DataRow = dtTipoPagamenti.Select("codice='" & nCodice & "'")
            If oRows.Length > 0 Then
                sCodiceRT = oRows(0).Item("CodiceRT").ToString
            End If
        End If

        If Not IsNumeric(sCodiceRT) Then
            sCodiceRT = nCodice
        End If
        Return CInt(sCodiceRT)

    End Function
    ''' <summary>
    ''' Applies a percentage discount and rounds through FormatCurrency to two decimals: 25 with 10
    ''' gives 25 − 2.5 = 22.50. The currency text is converted back to Decimal on return, so it
    ''' depends on the current culture's currency format.
    ''' </summary>
    Public Function getScontoValue(ByVal importo As Decimal, ByVal sconto As Decimal) As Decimal

        getScontoValue = FormatCurrency(importo - ((importo * sconto) / 100), 2)

    End Function
    ''' <summary>
    ''' Takes VAT out of a gross amount with importo × 100 / (100 + aliquota), using Math.Round's
    ''' default banker's rounding. For 12.20 at 22% and 2 decimals: 1220 / 122 = 10.00. An aliquota
    ''' of −100 divides by zero and throws.
    ''' </summary>
    Public Function ScorporaIva(ByVal importo As Decimal, ByVal aliquota As Decimal, ByVal nDecimali As Integer) As Decimal

        ScorporaIva = Math.Round(importo * 100 / (100 + aliquota), nDecimali)

    End Function
    ''' <summary>
    ''' Next receipt number among SCO documents not yet tied to a cash closing (ChiusuraCassa=0):
    ''' the highest numero plus one, or 1 when none exist. MAX always returns one row, so Read needs
    ''' no check. sConn must be open.
    ''' </summary>
    Public Function getNumeroScontrino(ByRef sConn As SqlClient.SqlConnection, ByVal sData As Date) As Long
        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader
        getNumeroScontrino = 1
        sqlComm.Connection = sConn
        sqlComm.CommandText = " SELECT MAX(numero) AS nRecord FROM Documenti WHERE tipoDocumento='SCO' AND ChiusuraCassa=0"
        sqlRead = sqlComm.ExecuteReader()
        sqlRead.Read()
        If sqlRead("nRecord") Is System.DBNull.Value Then
        Else
            getNumeroScontrino = sqlRead("nRecord") + 1
        End If
        sqlRead.Close()
        sqlComm.Dispose()
    End Function
    ''' <summary>
    ''' Writes the payments of document nIdDoc to Documenti_Pagamenti through clsSqlDB on connDB.
    ''' When no table is given, or it has no columns, one payment is built from nCodicePagamento and
    ''' nImporto with zero change. Each row stores Totale − Resto, so 50 paid with 7.50 change
    ''' stores 42.50. The method returns the id of the last row inserted without error, or 0.
    ''' </summary>
    Public Function SalvaPagamenti(ByVal nIdDoc As Integer,
                                   ByVal oTablePagamenti As DataTable,
                                   Optional ByVal nCodicePagamento As Integer = 0,
                                   Optional ByVal nImporto As Decimal = 0) As Integer
        Dim m_iSQL As New clsSqlDB
        Dim nIDPagamento As Integer = 0
        Dim bolSave As Boolean = False

        If oTablePagamenti Is Nothing Then
            bolSave = True
        Else
            If oTablePagamenti.Columns.Count = 0 Then
                bolSave = True
            End If
        End If
        If bolSave Then
            oTablePagamenti = New DataTable
            ' compongo i pagamenti per salvare la tabella
            oTablePagamenti.Columns.Add("Codice")
            oTablePagamenti.Columns.Add("Totale")
            oTablePagamenti.Columns.Add("Resto")
            oTablePagamenti.Rows.Add(nCodicePagamento, nImporto, 0)
        End If

        ' For an existing document the old payments are deleted first, so saving again replaces
        ' them instead of adding duplicates.
        If nIdDoc > 0 Then
            ' elimino i precedeti pagamenti
            ExecuteQuery("DELETE FROM Documenti_Pagamenti WHERE id_doc=" & nIdDoc)
        End If
        For Each oRow As DataRow In oTablePagamenti.Rows
            m_iSQL = New clsSqlDB
            m_iSQL.sqlConnection = connDB
            m_iSQL.sqlTable = "Documenti_Pagamenti"
            m_iSQL.sqlSetField("id_doc", nIdDoc, clsSqlDB.sqlTipoDati.Numerico)
            m_iSQL.sqlSetField("CodicePagamento", oRow("Codice"), clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlSetField("Importo", oRow("Totale") - oRow("Resto"), clsSqlDB.sqlTipoDati.Numerico)
            m_iSQL.sqlSetField("Ticket", CStr(False), clsSqlDB.sqlTipoDati.Booleano)
            m_iSQL.sqlSetField("TicketQnt", 0, clsSqlDB.sqlTipoDati.Numerico)
            m_iSQL.sqlSetField("TicketCodiceRientro", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlInsert()
            If m_iSQL.sqlErrorNumber = 0 Then
                nIDPagamento = m_iSQL.sqlID
            Else
                MsgBox(m_iSQL.sqlErrorDescription, MsgBoxStyle.Critical)
            End If
        Next

        m_iSQL = Nothing
        Return nIDPagamento

    End Function

    ''' <summary>
    ''' Records a stock movement for an article. It first writes one movement for each
    ''' bill-of-materials component listed for it in Articoli_Legami_Scarico, then the article's own
    ''' row. An article id of 0 returns 0 at once. After every write the affected article's
    ''' availability is recomputed by AggiornaQntArticoli. The method returns m_iSQL.sqlID from the
    ''' main write, or 0 after an error message.
    ''' </summary>
    Public Function SalvaMovimentiArticoli(sTipo As String,
                                           sData As Date,
                                           id_rif As Long,
                                           tab_rif As String,
                                           id_art As Long,
                                           sDestinatario As String,
                                           nPrezzoA As Decimal,
                                           nPrezzoV As Decimal,
                                           nQuantita As Decimal,
                                           nScadenza As String,
                                           nProgressivo As String,
                                           Optional id_grid As Long = 0,
                                           Optional sTipoMovimento As String = "",
                                           Optional bolReso As Boolean = False,
                                           Optional sNote As String = "") As Long

        Dim m_iSQL As New clsSqlDB
        Dim nIDProduzione As Long = 0
        Dim id_ricetta As Long = 0

        If id_art = 0 Then
            Return 0
        End If

        ' Type S forces a negative quantity and C a positive one, with a case-sensitive match: 3
        ' with S becomes −3, and −3 with C becomes 3. Other types keep the sign given.
        If sTipo = "S" Then
            If nQuantita > 0 Then
                nQuantita = nQuantita * -1
            End If
        End If

        If sTipo = "C" Then
            If nQuantita < 0 Then
                nQuantita = nQuantita * -1
            End If
        End If

        ' SCARICO LE DISTINTE BASE
        Dim oSqlCmdLegami As New SqlCommand
        Dim oSqlReadLegami As SqlDataReader

        ' The component list is read on its own connection because an open SqlDataReader keeps its
        ' connection busy, while the inserts and AggiornaQntArticoli run on connDB during the
        ' read. This connection is closed only after the main movement is written.
        Dim oConnLegami As New SqlConnection
        oConnLegami.ConnectionString = m_ConnectionString
        oConnLegami.Open()
        oSqlCmdLegami.Connection = oConnLegami
        oSqlCmdLegami.CommandText = "SELECT Articoli_Legami_Scarico.id_art, articoli.PrezzoA,  articoli.listino1, Articoli_Legami_Scarico.quantita FROM Articoli_Legami_Scarico, articoli " &
                                    " WHERE Articoli_Legami_Scarico.id_art=articoli.id_sys" &
                                    " AND id_rif='" & Val(id_art) & "'"
        oSqlReadLegami = oSqlCmdLegami.ExecuteReader()
        While oSqlReadLegami.Read()
            m_iSQL.sqlConnection = connDB
            m_iSQL.sqlTable = "Magazzino_Articoli"
            m_iSQL.sqlSetField("Tipo", sTipo, clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlSetField("data", sData, clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlSetField("tab_rif", tab_rif, clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlSetField("Id_rif", id_rif, clsSqlDB.sqlTipoDati.Numerico)
            m_iSQL.sqlSetField("id_art", oSqlReadLegami("id_art"), clsSqlDB.sqlTipoDati.Numerico)
            m_iSQL.sqlSetField("destinatario", "DISTINTABASE", clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlSetField("prezzoA", oSqlReadLegami("PrezzoA"), clsSqlDB.sqlTipoDati.Numerico)
            m_iSQL.sqlSetField("prezzoV", oSqlReadLegami("Listino1"), clsSqlDB.sqlTipoDati.Numerico)
            ' Multiplying the already signed quantity keeps the component moving in the same
            ' direction. Selling 2 (stored as −2) of an article that uses 0.5 of a component
            ' writes −1 for that component.
            Dim oQnt As Decimal = CDec(nQuantita * oSqlReadLegami("Quantita"))
            m_iSQL.sqlSetField("quantita", oQnt, clsSqlDB.sqlTipoDati.Numerico)
            m_iSQL.sqlSetField("TipoMovimento", "SCO", clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlSetField("id_art_db", id_art, clsSqlDB.sqlTipoDati.Numerico)
            m_iSQL.sqlSetField("Note", sNote, clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlInsert()
            AggiornaQntArticoli(oSqlReadLegami("id_art"))
            ' Each component insert is built on a fresh clsSqlDB object; the one left after the
            ' loop is replaced again before the main row.
            m_iSQL = New clsSqlDB
        End While


        m_iSQL = New clsSqlDB

        m_iSQL.sqlConnection = connDB
        m_iSQL.sqlTable = "Magazzino_Articoli"
        m_iSQL.sqlSetField("data", sData, clsSqlDB.sqlTipoDati.Testo)
        m_iSQL.sqlSetField("Id_rif", id_rif, clsSqlDB.sqlTipoDati.Numerico)
        m_iSQL.sqlSetField("id_art", id_art, clsSqlDB.sqlTipoDati.Numerico)
        m_iSQL.sqlSetField("tipo", sTipo, clsSqlDB.sqlTipoDati.Testo)
        m_iSQL.sqlSetField("tab_rif", tab_rif, clsSqlDB.sqlTipoDati.Testo)
        m_iSQL.sqlSetField("Destinatario", sDestinatario, clsSqlDB.sqlTipoDati.Testo)
        m_iSQL.sqlSetField("prezzoA", nPrezzoA, clsSqlDB.sqlTipoDati.Numerico)
        m_iSQL.sqlSetField("prezzoV", nPrezzoV, clsSqlDB.sqlTipoDati.Numerico)
        m_iSQL.sqlSetField("quantita", CStr(nQuantita), clsSqlDB.sqlTipoDati.Numerico)
        m_iSQL.sqlSetField("scadenza", nScadenza, clsSqlDB.sqlTipoDati.DataOra)
        m_iSQL.sqlSetField("progressivo", nProgressivo, clsSqlDB.sqlTipoDati.Testo)
        m_iSQL.sqlSetField("TipoMovimento", sTipoMovimento, clsSqlDB.sqlTipoDati.Testo)
        m_iSQL.sqlSetField("Reso", CStr(bolReso), clsSqlDB.sqlTipoDati.Booleano)
        m_iSQL.sqlSetField("Note", sNote, clsSqlDB.sqlTipoDati.Testo)
        ' id_grid chooses between inserting a new row and updating the row whose id_sys equals
        ' id_grid.
        If id_grid = 0 Then
            m_iSQL.sqlInsert()
        Else
            m_iSQL.sqlSetWhere("id_sys", id_grid, clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlUpdate()
        End If
        nIDProduzione = m_iSQL.sqlID
        AggiornaQntArticoli(id_art)
        oSqlReadLegami.Close()
        oSqlCmdLegami.Dispose()
        oConnLegami.Close()
        oConnLegami.Dispose()
        If m_iSQL.sqlErrorNumber <> 0 Then
            MsgBox(m_iSQL.sqlErrorDescription, MsgBoxStyle.Critical)
        Else
            SalvaMovimentiArticoli = nIDProduzione
        End If

    End Function
    ''' <summary>
    ''' Recomputes an article's stock as the sum of all its Magazzino_Articoli quantities (0 when it
    ''' has none), rounds it to two decimals, writes it to articoli.disponibilita and returns the
    ''' rounded value. Movements of 10, −2.5 and −1 give 6.5. It runs on connDB, which must be open.
    ''' </summary>
    Public Function AggiornaQntArticoli(id_art As Integer) As Decimal

        Dim oCmd As New SqlCommand
        Dim oRead As SqlDataReader
        Dim nQnt As Decimal = 0
        oCmd.Connection = connDB
        oCmd.CommandText = "SELECT sum(quantita) as nCount FROM magazzino_articoli WHERE id_art='" & id_art & "'"
        oRead = oCmd.ExecuteReader
        oRead.Read()
        If oRead("nCount") Is DBNull.Value Then
            nQnt = 0
        Else
            nQnt = CDec(oRead("nCount"))
        End If

        oRead.Close()
        oCmd.Dispose()
        oCmd.ExecuteNonQuery()

        oCmd.Connection = connDB
        nQnt = FormatNumber(nQnt, 2)
        ' CStr follows the current culture, so a comma decimal separator is turned into a dot for
        ' SQL: 6,5 is written as 6.5.
        oCmd.CommandText = "UPDATE articoli set disponibilita='" & Microsoft.VisualBasic.Replace(CStr(nQnt), ",", ".") & "' WHERE id_sys='" & id_art & "'"
        oCmd.ExecuteNonQuery()

        Return nQnt

    End Function

    ''' <summary>
    ''' Id of a free table (Stato 'L') in any room, preferring takeaway tables (Asporto descending)
    ''' and then the highest Codice. Returns 0 when no table is free or the query fails.
    ''' </summary>
    Public Function getPrimoTavoloAsportoLibero() As Long

        Dim dtTavoli As New DataTable
        getPrimoTavoloAsportoLibero = 0
        dtTavoli = getDataTable("SELECT TOP(1) Tavoli.id_sys FROM Tavoli, Sale WHERE Tavoli.id_sal=sale.id_sys AND Tavoli.Stato='L' ORDER BY Tavoli.Asporto DESC, Tavoli.Codice DESC")
        If dtTavoli.Rows.Count > 0 Then
            getPrimoTavoloAsportoLibero = CLng(dtTavoli.Rows(0)("id_sys").ToString)
        End If
        dtTavoli.Dispose()

    End Function
    ''' <summary>
    ''' Same choice, limited to rooms whose name contains TOTEM; whether case matters in that match
    ''' depends on the database collation.
    ''' </summary>
    Public Function getPrimoTavoloKioskLibero() As Long

        Dim dtTavoli As New DataTable
        getPrimoTavoloKioskLibero = 0
        dtTavoli = getDataTable("SELECT TOP(1) Tavoli.id_sys FROM Tavoli, Sale WHERE Tavoli.id_sal=sale.id_sys AND Tavoli.Stato='L' AND Sale.nome LIKE '%TOTEM%' ORDER BY Tavoli.Asporto DESC, Tavoli.Codice DESC")
        If dtTavoli.Rows.Count > 0 Then
            getPrimoTavoloKioskLibero = CLng(dtTavoli.Rows(0)("id_sys").ToString)
        End If
        dtTavoli.Dispose()

    End Function
    ''' <summary>
    ''' Updates one tavoli row through clsSqlDB on connDB. The state "L", matched exactly, frees the
    ''' table: payments are deleted and covers, reservation fields, notes, counters and password are
    ''' reset, with ora set to the current time. Any other state writes only the name and
    ''' reservation fields that are non-empty. In every case a positive nNumeroCoperti or
    ''' nTavoloImporto is written last, so ("12", "O", nNumeroCoperti:=4) sets stato O and coperti
    ''' 4.
    ''' </summary>
    Public Sub setStatoTavolo(ByVal id_tav As String,
                              ByVal sStato As String,
                              Optional ByVal bolSetCoperti As Boolean = True,
                              Optional ByVal bolTagNominativo As Boolean = True,
                              Optional ByVal nNumeroCoperti As Integer = 0,
                              Optional ByVal bolDeleteUnione As Boolean = True,
                              Optional ByVal sNominativo As String = "",
                              Optional ByVal nTavoloImporto As Decimal = 0,
                              Optional prenotazione_tipo As String = "",
                              Optional prenotazione_nome As String = "")

        Dim m_iSQL As New clsSqlDB

        m_iSQL.sqlConnection = connDB
        m_iSQL.sqlTable = "tavoli"
        m_iSQL.sqlSetField("stato", sStato.ToUpper, clsSqlDB.sqlTipoDati.Testo)
        If sStato = "L" Then
            ' Runs at once through ExecuteQuery, separately from the update below, so the payments
            ' stay deleted even if that update fails.
            ExecuteQuery("DELETE FROM tavoli_pagamenti WHERE id_tav=" & id_tav)

            If bolSetCoperti Then
                m_iSQL.sqlSetField("coperti", 0, clsSqlDB.sqlTipoDati.Numerico)
            End If
            m_iSQL.sqlSetField("id_pre", 0, clsSqlDB.sqlTipoDati.Numerico)
            m_iSQL.sqlSetField("id_del", 0, clsSqlDB.sqlTipoDati.Numerico)
            m_iSQL.sqlSetField("prenotazione_tipo", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlSetField("prenotazione_nome", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlSetField("prenotazione_persone", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlSetField("prenotazione_data", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlSetField("prenotazione_ora", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlSetField("prenotazione_indirizzo", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlSetField("prenotazione_cap", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlSetField("prenotazione_citta", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlSetField("prenotazione_provincia", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlSetField("prenotazione_telefono", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            If bolTagNominativo Then
                m_iSQL.sqlSetField("tag_nominativo", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            End If
            m_iSQL.sqlSetField("note", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlSetField("ora", TimeOfDay, clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlSetField("turno_count", 0, clsSqlDB.sqlTipoDati.Numerico)
            m_iSQL.sqlSetField("password", String.Empty, clsSqlDB.sqlTipoDati.Testo)
            m_iSQL.sqlSetField("tavolo_autorizzato", 0, clsSqlDB.sqlTipoDati.Numerico)
            ' An amount of 0 clears the stored amount; a positive amount is written by the check
            ' after this branch instead.
            If nTavoloImporto = 0 Then
                m_iSQL.sqlSetField("tavolo_importo", nTavoloImporto, clsSqlDB.sqlTipoDati.Numerico)
            End If
        Else

            If Not sNominativo = String.Empty Then
                m_iSQL.sqlSetField("tag_nominativo", sNominativo, clsSqlDB.sqlTipoDati.Testo)
            End If
            If Not prenotazione_tipo = String.Empty Then
                m_iSQL.sqlSetField("prenotazione_tipo", prenotazione_tipo, clsSqlDB.sqlTipoDati.Testo)
            End If
            If Not prenotazione_nome = String.Empty Then
                m_iSQL.sqlSetField("prenotazione_nome", prenotazione_nome, clsSqlDB.sqlTipoDati.Testo)
            End If
        End If
        If nNumeroCoperti > 0 Then
            m_iSQL.sqlSetField("coperti", nNumeroCoperti, clsSqlDB.sqlTipoDati.Numerico)
        End If

        If nTavoloImporto > 0 Then
            m_iSQL.sqlSetField("tavolo_importo", nTavoloImporto, clsSqlDB.sqlTipoDati.Numerico)
        End If
        m_iSQL.sqlSetWhere("id_sys", id_tav, clsSqlDB.sqlTipoDati.Numerico)
        m_iSQL.sqlUpdate()
        m_iSQL = Nothing

    End Sub

    ''' <summary>
    ''' Next daily order number: the highest Progressivo_Giornaliero among today's Tavoli_Ordini
    ''' plus one, so a highest value of 41 gives 42. On the day's first order MAX is NULL, CDbl of
    ''' its empty text fails, and the preset 1 is returned; a connection failure also gives 1.
    ''' Today.ToString uses the current culture's general format, time part included.
    ''' </summary>
    Public Function getProgressivoOrdineGiornaliero() As Long

        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader

        getProgressivoOrdineGiornaliero = 1
        On Error Resume Next
        sqlConn.ConnectionString = m_ConnectionString
        sqlConn.Open()
        sqlComm.Connection = sqlConn
        sqlComm.CommandText = "SELECT MAX(Progressivo_Giornaliero) AS nProg" &
                              "  FROM Tavoli_Ordini" &
                              " WHERE Tavoli_Ordini.Data='" & Today.ToString & "'"
        sqlRead = sqlComm.ExecuteReader
        If sqlRead.HasRows Then
            If sqlRead.Read Then
                getProgressivoOrdineGiornaliero = CDbl(sqlRead("nProg").ToString()) + 1
            Else
                getProgressivoOrdineGiornaliero = 1
            End If
        Else
            getProgressivoOrdineGiornaliero = 1
        End If
        sqlConn.Dispose()
        sqlRead.Close()
        sqlComm.Dispose()

    End Function

    ''' <summary>
    ''' Returns a path to the article image, caching database photos as files. Image\&lt;id&gt;.png
    ''' is returned when it exists; otherwise the first Articoli_Foto row for that id_art is written
    ''' to that file. Without a photo the default image in the Config folder is returned, or an
    ''' empty string when that file is missing, including when m_order_img_default is blank, since
    ''' File.Exists is False for a folder. Id 57 gives ...\Image\57.png.
    ''' </summary>
    Public Function getImageArticolo(ByVal id_articolo As Long) As String

        Dim m_ImageFile As String = String.Empty
        Dim oRows() As DataRow
        Dim fs As FileStream

        On Error Resume Next

        m_ImageFile = m_Local_Dir_Image & id_articolo & ".png"
        If Exists(m_ImageFile) Then
            Return m_ImageFile
        Else
            ' The photo table is loaded only while it has no columns. getDataTable returns a
            ' column-less table on failure, so a failed load is retried on the next call.
            If m_TablePhoto.Columns.Count = 0 Then
                m_TablePhoto = getDataTable("SELECT id_art, id_var, img_foto FROM Articoli_Foto")
            End If
            ' The numeric id goes straight into the filter, as in "id_art=57"; when an article has
            ' several photos, the first row is used.
            oRows = m_TablePhoto.Select("id_art=" & id_articolo)
            If oRows.Length > 0 Then
                If Not Exists(m_ImageFile) Then
                    fs = New FileStream(m_ImageFile, FileMode.OpenOrCreate, FileAccess.Write)
                    fs.Write(oRows(0).Item("img_foto"), 0, oRows(0).Item("img_foto").length)
                    fs.Close()
                End If
            Else
                m_ImageFile = m_Local_Dir_Config & m_order_img_default
                If Not Exists(m_ImageFile) Then
                    m_ImageFile = String.Empty
                End If
            End If
        End If

        Return m_ImageFile

    End Function
    ''' <summary>
    ''' Same cache for variants, with files named var_&lt;id&gt;.png and lookup by id_var.
    ''' bolImageDefault False returns an empty string instead of the default image.
    ''' </summary>
    Public Function getImageVariante(ByVal id_variante As Long, Optional ByVal bolImageDefault As Boolean = True) As String

        Dim m_ImageFile As String = String.Empty
        Dim oRows() As DataRow
        Dim fs As FileStream

        On Error Resume Next

        m_ImageFile = m_Local_Dir_Image & "var_" & id_variante & ".png"
        If Exists(m_ImageFile) Then
            Return m_ImageFile
        Else
            If m_TablePhoto.Columns.Count = 0 Then
                m_TablePhoto = getDataTable("SELECT id_art, id_var, img_foto FROM Articoli_Foto")
            End If
            oRows = m_TablePhoto.Select("id_var=" & id_variante)
            If oRows.Length > 0 Then
                If Not Exists(m_ImageFile) Then
                    fs = New FileStream(m_ImageFile, FileMode.OpenOrCreate, FileAccess.Write)
                    fs.Write(oRows(0).Item("img_foto"), 0, oRows(0).Item("img_foto").length)
                    fs.Close()
                End If
            Else
                m_ImageFile = m_Local_Dir_Config & m_order_img_default
                If Not Exists(m_ImageFile) Then
                    m_ImageFile = String.Empty
                End If
                ' Applied after the existence check, so with bolImageDefault False a variant
                ' without a photo always gives an empty string.
                If Not bolImageDefault Then
                    m_ImageFile = String.Empty
                End If
            End If
        End If

        Return m_ImageFile

    End Function
    ''' <summary>
    ''' Like getImageArticolo, but returns the loaded Image. Image.FromFile keeps the file locked
    ''' until the Image is disposed, so callers must dispose it before the cached file can be
    ''' replaced. When no file is available, FromFile fails on the empty path, the error is skipped,
    ''' and the function returns Nothing.
    ''' </summary>
    Public Function getImageArticoloPng(ByVal id_articolo As Long) As Image

        Dim m_ImageFile As String = String.Empty
        Dim oRows() As DataRow
        Dim fs As FileStream

        On Error Resume Next

        m_ImageFile = m_Local_Dir_Image & id_articolo & ".png"
        If Exists(m_ImageFile) Then
            Return Image.FromFile(m_ImageFile)
        Else
            If m_TablePhoto.Columns.Count = 0 Then
                m_TablePhoto = getDataTable("SELECT id_art, id_var, img_foto FROM Articoli_Foto")
            End If
            oRows = m_TablePhoto.Select("id_art=" & id_articolo)
            If oRows.Length > 0 Then
                If Not Exists(m_ImageFile) Then
                    fs = New FileStream(m_ImageFile, FileMode.OpenOrCreate, FileAccess.Write)
                    fs.Write(oRows(0).Item("img_foto"), 0, oRows(0).Item("img_foto").length)
                    fs.Close()
                End If
            Else
                m_ImageFile = m_Local_Dir_Config & m_order_img_default
                If Not Exists(m_ImageFile) Then
                    m_ImageFile = String.Empty
                End If
            End If
        End If

        Return Image.FromFile(m_ImageFile)

    End Function
    ''' <summary>
    ''' Variant version of getImageArticoloPng, with the same file locking and the same Nothing
    ''' result when there is no image.
    ''' </summary>
    Public Function getImageVarinatePng(ByVal id_variante As Long) As Image

        Dim m_ImageFile As String = String.Empty
        Dim oRows() As DataRow
        Dim fs As FileStream

        On Error Resume Next

        m_ImageFile = m_Local_Dir_Image & "var_" & id_variante & ".png"
        If Exists(m_ImageFile) Then
            Return Image.FromFile(m_ImageFile)
        Else
            If m_TablePhoto.Columns.Count = 0 Then
                m_TablePhoto = getDataTable("SELECT id_art, id_var, img_foto FROM Articoli_Foto")
            End If
            oRows = m_TablePhoto.Select("id_var=" & id_variante)
            If oRows.Length > 0 Then
                If Not Exists(m_ImageFile) Then
                    fs = New FileStream(m_ImageFile, FileMode.OpenOrCreate, FileAccess.Write)
                    fs.Write(oRows(0).Item("img_foto"), 0, oRows(0).Item("img_foto").length)
                    fs.Close()
                End If
            Else
                m_ImageFile = m_Local_Dir_Config & m_order_img_default
                If Not Exists(m_ImageFile) Then
                    m_ImageFile = String.Empty
                End If
            End If
        End If

        Return Image.FromFile(m_ImageFile)

    End Function
    ''' <summary>
    ''' Finds the customer whose NTessera equals the card code, passed as a query parameter; a
    ''' Nothing code is sent as an empty string. Returns the first matching id_sys, or 0. There is
    ''' no error handling, so a connection or query failure raises to the caller.
    ''' </summary>
    Public Function getIdClienteByFidelityCard(ByVal sFidelityCard As String) As Long
        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader
        getIdClienteByFidelityCard = 0
        sqlConn.ConnectionString = m_ConnectionString
        sqlConn.Open()
        sqlComm.Connection = sqlConn
        sqlComm.CommandText = "SELECT Clienti.* FROM Clienti WHERE Clienti.NTessera=@NTessera"
        sqlComm.Parameters.AddWithValue("@NTessera", If(sFidelityCard, String.Empty))
        sqlRead = sqlComm.ExecuteReader


        If sqlRead.Read() Then
            getIdClienteByFidelityCard = sqlRead("id_sys")

        End If


        sqlConn.Dispose()
        sqlRead.Close()
        sqlComm.Dispose()
    End Function
    ''' <summary>
    ''' Adds a customer movement on connDB with a new GUID and the current time. The amount is
    ''' stored negated: a charge of 10 is written as −10 and lowers the balance that
    ''' getClienteFidelityCardCredito sums, so a top-up is recorded by passing a negative amount.
    ''' Points are stored as given. An error shows a message and ends the method.
    ''' </summary>
    Public Sub SalvaTransazioneClienti(id_cliente As Long,
                                       nImporto As Decimal,
                                       Optional sTipo As String = "S",
                                       Optional nPunti As Integer = 0,
                                       Optional sNote As String = "")

        Dim m_iSQL As New clsSqlDB

        m_iSQL.sqlConnection = connDB
        m_iSQL.sqlTable = "clienti_movimenti"
        m_iSQL.sqlSetField("GuidMovimento", System.Guid.NewGuid.ToString(), clsSqlDB.sqlTipoDati.Testo)
        m_iSQL.sqlSetField("id_cli", id_cliente, clsSqlDB.sqlTipoDati.Numerico)
        m_iSQL.sqlSetField("tipo", sTipo, clsSqlDB.sqlTipoDati.Testo)
        m_iSQL.sqlSetField("data", Now(), clsSqlDB.sqlTipoDati.Testo)
        m_iSQL.sqlSetField("importo", -nImporto, clsSqlDB.sqlTipoDati.Numerico)
        m_iSQL.sqlSetField("punti", nPunti, clsSqlDB.sqlTipoDati.Numerico)
        m_iSQL.sqlInsert()

        If m_iSQL.sqlErrorNumber <> 0 Then
            MsgBox(m_iSQL.sqlErrorDescription, MsgBoxStyle.Critical)
            Exit Sub
        End If
        m_iSQL = Nothing

    End Sub

#Region "aggiungere funzione per visualizzare i messaggi"
    ''' <summary>
    ''' Reads the first Attività row, stores its details in the m_azienda_* fields and returns the
    ''' display name in upper case: IntestazioneStampa, or Ragione when that is blank. With no row
    ''' the fields keep their values and an empty string is returned.
    ''' </summary>
    Public Function getAzienda() As String
        Dim oData As DataTable
        Dim sValue As String = String.Empty


        oData = getDataTable("SELECT * FROM Attività")
        If oData.Rows.Count > 0 Then
            sValue = oData.Rows(0).Item("IntestazioneStampa").ToString.ToUpper
            If sValue = String.Empty Then
                sValue = oData.Rows(0).Item("Ragione").ToString.ToUpper
            End If
            m_azienda_nome = sValue
            m_azienda_societa = oData.Rows(0).Item("Ragione").ToString.ToUpper
            m_azienda_piva = oData.Rows(0).Item("PartitaIva").ToString
            m_azienda_indirizzo = oData.Rows(0).Item("Indirizzo").ToString
            m_azienda_cap = oData.Rows(0).Item("Cap").ToString
            m_azienda_citta = oData.Rows(0).Item("Citta").ToString
            m_azienda_provincia = oData.Rows(0).Item("Provincia").ToString
        End If

        oData.Dispose()
        Return sValue.ToUpper

    End Function
#End Region

    ''' <summary>
    ''' Returns the customer's "Cognome Nome", or an empty string when no row matches.
    ''' </summary>
    Public Function getCliente(ByVal id_cliente As Integer) As String
        Dim oData As New DataTable
        getCliente = String.Empty
        oData = getDataTable("SELECT Cognome, Nome " &
                             " FROM Clienti" &
                             " WHERE id_sys='" & id_cliente & "'")
        If oData.Rows.Count > 0 Then
            getCliente = oData.Rows(0).Item("Cognome").ToString & " " & oData.Rows(0).Item("Nome").ToString
        End If
        oData.Dispose()

    End Function
    ''' <summary>
    ''' Fidelity card balance, computed as SUM(Importo) of the customer's movements: rows stored as
    ''' 50 and −10 give 40. With no movements SUM is NULL, CDec of its empty text fails under On
    ''' Error Resume Next, and 0 is returned.
    ''' </summary>
    Public Function getClienteFidelityCardCredito(ByVal id_cliente As Integer) As Decimal

        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader
        getClienteFidelityCardCredito = 0
        On Error Resume Next
        sqlConn.ConnectionString = m_ConnectionString
        sqlConn.Open()
        sqlComm.Connection = sqlConn
        sqlComm.CommandText = "SELECT SUM(Importo) AS Credito " &
                              " FROM Clienti_Movimenti" &
                              " WHERE id_cli='" & id_cliente & "'"
        sqlRead = sqlComm.ExecuteReader

        If sqlRead.Read() Then
            getClienteFidelityCardCredito = CDec(sqlRead("Credito").ToString())
        End If

        sqlConn.Close()
        sqlConn.Dispose()
        sqlRead.Close()
        sqlComm.Dispose()

    End Function
    ''' <summary>
    ''' Point total from the same movements. With no rows the NULL sum likewise gives 0.
    ''' </summary>
    Public Function getClienteFidelityCardPunti(ByVal id_cliente As Integer) As Long

        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader
        getClienteFidelityCardPunti = 0
        On Error Resume Next
        sqlConn.ConnectionString = m_ConnectionString
        sqlConn.Open()
        sqlComm.Connection = sqlConn
        sqlComm.CommandText = "SELECT SUM(Punti) AS Punti " &
                              " FROM Clienti_Movimenti" &
                              " WHERE id_cli='" & id_cliente & "'"
        sqlRead = sqlComm.ExecuteReader

        If sqlRead.Read() Then
            getClienteFidelityCardPunti = CLng(sqlRead("Punti").ToString())
        End If

        sqlConn.Close()
        sqlConn.Dispose()
        sqlRead.Close()
        sqlComm.Dispose()

    End Function
    ''' <summary>
    ''' Table id by code, with apostrophes doubled, so A'1 is sent as 'A''1'. Returns 0 when the
    ''' code is unknown. With checkStatoLibero (the default) a table whose stato is not L returns
    ''' −1, so callers can tell a busy table from a missing one. Only the first matching row is
    ''' used.
    ''' </summary>
    Public Function getTavoloByDisk(ByVal s_codice As String, Optional ByVal checkStatoLibero As Boolean = True) As Long

        Dim oData As DataTable
        getTavoloByDisk = 0
        oData = getDataTable("SELECT id_sys, stato " &
                                 " FROM Tavoli" &
                                 " WHERE Codice='" & Microsoft.VisualBasic.Replace(s_codice, "'", "''") & "'")
        If oData.Rows.Count > 0 Then
            If checkStatoLibero Then
                If oData.Rows(0)("stato").ToString.ToUpper = "L" Then
                    getTavoloByDisk = oData.Rows(0)("id_sys").ToString()
                Else
                    getTavoloByDisk = -1
                End If
            Else
                getTavoloByDisk = oData.Rows(0)("id_sys").ToString()
            End If
        End If
        oData.Dispose()

    End Function
    ''' <summary>
    ''' Table id by code, optionally limited to one room and to free tables. Unlike getTavoloByDisk,
    ''' the query filters out a busy table, so the result is 0 both when the table is missing and
    ''' when it is busy.
    ''' </summary>
    Public Function getTavoloByCodice(ByVal s_codice As String,
                                      Optional ByVal id_sala As Integer = 0,
                                      Optional ByVal checkStatoLibero As Boolean = False) As Long

        Dim oData As DataTable
        Dim sSQL As String = String.Empty
        getTavoloByCodice = 0
        sSQL = "SELECT id_sys, stato " &
               " FROM Tavoli" &
               " WHERE Codice='" & Microsoft.VisualBasic.Replace(s_codice, "'", "''") & "'"
        If id_sala > 0 Then
            sSQL &= " AND Tavoli.id_sal=" & id_sala
        End If
        If checkStatoLibero Then
            sSQL &= " AND Tavoli.stato='L'"
        End If
        oData = getDataTable(sSQL)
        If oData.Rows.Count > 0 Then
            getTavoloByCodice = oData.Rows(0)("id_sys").ToString()
        End If
        oData.Dispose()

    End Function


#Region "Gestione Suoni"
    ''' <summary>
    ''' Starts playback in the background without waiting for it to end; any failure, such as an
    ''' unsupported resource, is ignored.
    ''' </summary>
    Public Sub PlayWaveResource(objResource)
        On Error Resume Next
        My.Computer.Audio.Play(objResource, AudioPlayMode.Background)
    End Sub
    ''' <summary>
    ''' Returns the description of the category linked through the article's id_sca, or an empty
    ''' string when there is no match or an error occurs.
    ''' </summary>
    Public Function getSottoCategoriaArticoli(ByVal id_articolo As Integer) As String

        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader
        getSottoCategoriaArticoli = String.Empty
        On Error Resume Next
        sqlConn.ConnectionString = m_ConnectionString
        sqlConn.Open()
        sqlComm.Connection = sqlConn
        sqlComm.CommandText = "SELECT Categorie.Descrizione " &
                              " FROM Categorie, Articoli" &
                              " WHERE Articoli.id_sca=Categorie.id_sys" &
                              " AND Articoli.id_sys='" & id_articolo & "'"
        sqlRead = sqlComm.ExecuteReader

        If sqlRead.Read() Then
            getSottoCategoriaArticoli = sqlRead("Descrizione").ToString()
        End If

        sqlConn.Close()
        sqlConn.Dispose()
        sqlRead.Close()
        sqlComm.Dispose()

    End Function

#End Region

#Region "servizio di rete"

    ''' <summary>
    ''' Posts dictData as indented JSON (Newtonsoft.Json) and returns the response decoded as UTF-8.
    ''' Credentials are attached only when a user name is given. Any failure returns an empty
    ''' string, with a message naming the URL when bolMessage is True, so an empty reply and a
    ''' failure look the same to the caller.
    ''' </summary>
    Public Function postDataString(ByVal m_WebServiceUrl As String,
                           ByVal dictData As Object,
                           Optional ByVal bolMessage As Boolean = True,
                           Optional sCredentialUser As String = "",
                           Optional sCredentialPass As String = "") As String

        Dim webClient As New Net.WebClient
        Dim resByte As Byte()
        Dim resString As String = String.Empty
        Dim reqByte As Byte() = Nothing
        Dim requestHeader As String = String.Empty
        Dim JSONdata As String
        If sCredentialUser <> String.Empty Then
            Dim cacheCredential As NetworkCredential
            cacheCredential = New NetworkCredential(sCredentialUser, sCredentialPass)
            webClient.Credentials = cacheCredential
        End If
        Try
            webClient.Headers("content-type") = "application/json"
            webClient.Encoding = Encoding.UTF8
            ' UploadData sends these UTF-8 bytes unchanged; webClient.Encoding affects only the
            ' string-based WebClient calls.
            reqByte = System.Text.Encoding.UTF8.GetBytes(Newtonsoft.Json.JsonConvert.SerializeObject(dictData, Newtonsoft.Json.Formatting.Indented))
            resByte = webClient.UploadData(m_WebServiceUrl, "post", reqByte)
            resString = System.Text.Encoding.UTF8.GetString(resByte)
        Catch ex As Exception
            If bolMessage Then
                MsgBox(ex.Message & vbCrLf & vbCrLf & m_WebServiceUrl, MsgBoxStyle.Critical)
            End If
            resString = String.Empty
        End Try
        webClient.Dispose()
        Return resString

    End Function
    ''' <summary>
    ''' Sends a JSON request with WebRequest and returns the response text. GET and DELETE send no
    ''' body and return an empty string on failure. POST and PATCH write the body; on an HTTP error
    ''' they show the status code and body and return "error". The request uses the method
    ''' upper-cased, but the branches compare it as passed, so a lowercase method matches neither
    ''' branch and nothing is sent.
    ''' </summary>
    Public Function postDataStringV2(ByVal url As String, ByVal dictData As Object, Optional ByVal method As String = "POST", Optional ByVal bearer As String = "", Optional ByVal basic_auth_pass As String = "") As String

        Dim responseString As String = String.Empty
        Dim request As WebRequest = WebRequest.Create(url)
        Dim reqByte As Byte() = Nothing
        request.ContentType = "application/json"
        request.Method = method.ToUpper

        ' The whole string is Base64-encoded as given, so for Basic the caller passes the combined
        ' user:password text. A bearer token, set afterwards, replaces this header when both are
        ' supplied.
        If Not basic_auth_pass = String.Empty Then
            basic_auth_pass = System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(basic_auth_pass))
            request.Headers("Authorization") = "Basic " + basic_auth_pass
        End If

        If Not bearer = String.Empty Then
            request.Headers("Authorization") = "Bearer " + bearer
        End If

        ' Serialized once for the body. POST and PATCH need a non-null dictData, because the body
        ' write below uses this array.
        If Not dictData Is Nothing Then
            reqByte = System.Text.Encoding.UTF8.GetBytes(Newtonsoft.Json.JsonConvert.SerializeObject(dictData, Newtonsoft.Json.Formatting.Indented))
            Dim str As String = Newtonsoft.Json.JsonConvert.SerializeObject(dictData, Newtonsoft.Json.Formatting.Indented)
            request.ContentLength = reqByte.Length
        End If


        If method = "GET" Or method = "DELETE" Then
            request.ContentLength = 0
            ' note - no request stream - DON'T TOUCH IT!
            Try
                Using response As HttpWebResponse = TryCast(request.GetResponse(), HttpWebResponse)
                    Using reader As New StreamReader(response.GetResponseStream())
                        responseString = reader.ReadToEnd()
                    End Using
                    Try
                        ' An empty body is replaced by the status text, so a successful call
                        ' without content still returns text such as "No Content".
                        If responseString = String.Empty Then
                            responseString = response.StatusDescription
                        End If
                    Catch ex As Exception
                    End Try
                End Using
            Catch ex As Exception
                MsgBox("Error code:" & ex.Message, MsgBoxStyle.Critical)
            End Try

        End If

        ' The body is written and the stream closed before GetResponse sends the request. A
        ' failure in GetRequestStream is outside the Try and propagates to the caller.
        If method = "POST" Or method = "PATCH" Then
            Using stream As System.IO.Stream = request.GetRequestStream()
                stream.Write(reqByte, 0, reqByte.Length)
                stream.Close()

                Try
                    Using resp As WebResponse = request.GetResponse()
                        Using respStream As IO.Stream = request.GetResponse.GetResponseStream()
                            Using reader As StreamReader = New StreamReader(respStream)
                                responseString = reader.ReadToEnd()
                            End Using
                        End Using
                    End Using
                Catch ex As System.Net.WebException
                    ' A WebException that carries a response (an HTTP error status) exposes its
                    ' body here; without a response, such as on a timeout, only the exception text
                    ' is shown.
                    Using resp As System.Net.WebResponse = ex.Response
                        Dim httpResponse = CType(resp, HttpWebResponse)
                        If resp IsNot Nothing Then
                            Using rs As IO.Stream = resp.GetResponseStream()
                                Using sr = New StreamReader(rs)
                                    Dim message As String = sr.ReadToEnd()
                                    If message = String.Empty Then
                                        message = httpResponse.StatusDescription
                                    End If
                                    MsgBox("Error code:" & httpResponse.StatusCode & vbCrLf & message, MsgBoxStyle.Critical)
                                    responseString = "error"
                                End Using
                            End Using
                        Else
                            MsgBox(ex.Message, MsgBoxStyle.Critical)
                            responseString = "error"
                        End If
                    End Using
                End Try


            End Using
        End If

        Return responseString

    End Function
    ''' <summary>
    ''' Requests an access token with a form-encoded body that is always
    ''' grant_type=client_credentials, the OAuth 2.0 client-credentials grant. Authorization is set
    ''' from basic_auth_pass or bearer exactly as in postDataStringV2. Only GET, POST and PATCH are
    ''' handled, with the same results: the response body, an empty string, or "error".
    ''' </summary>
    Public Function postDataStringVivaToken(ByVal url As String, ByVal dictData As Object, Optional ByVal method As String = "POST", Optional ByVal bearer As String = "", Optional ByVal basic_auth_pass As String = "") As String

        Dim responseString As String = String.Empty
        Dim request As WebRequest = WebRequest.Create(url)
        Dim reqByte As Byte() = Nothing
        request.ContentType = "application/x-www-form-urlencoded" ' Impostare il tipo di contenuto corretto
        request.Method = method.ToUpper

        If Not basic_auth_pass = String.Empty Then
            basic_auth_pass = System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(basic_auth_pass))
            request.Headers("Authorization") = "Basic " + basic_auth_pass
        End If

        If Not bearer = String.Empty Then
            request.Headers("Authorization") = "Bearer " + bearer
        End If

        Dim key As String = "grant_type"
        Dim value As String = "client_credentials"
        ' EscapeDataString leaves these letters and the underscore unchanged, so the body is
        ' exactly grant_type=client_credentials.
        Dim data As String = System.Uri.EscapeDataString(key) & "=" & System.Uri.EscapeDataString(value)

        request.ContentType = "application/x-www-form-urlencoded"

        reqByte = System.Text.Encoding.UTF8.GetBytes(data)

        request.ContentLength = reqByte.Length


        ' A GET sends no body, so the grant parameter is transmitted only with POST or PATCH.
        If method = "GET" Then
            request.ContentLength = 0
            ' note - no request stream - DON'T TOUCH IT!
            Try
                Using response As HttpWebResponse = TryCast(request.GetResponse(), HttpWebResponse)
                    Using reader As New StreamReader(response.GetResponseStream())
                        responseString = reader.ReadToEnd()
                    End Using
                End Using
            Catch ex As Exception
                MsgBox("Error code:" & ex.Message, MsgBoxStyle.Critical)
            End Try

        End If

        If method = "POST" Or method = "PATCH" Then
            Using stream As System.IO.Stream = request.GetRequestStream()
                stream.Write(reqByte, 0, reqByte.Length)
                stream.Close()

                Try
                    Using resp As WebResponse = request.GetResponse()
                        Using respStream As IO.Stream = request.GetResponse.GetResponseStream()
                            Using reader As StreamReader = New StreamReader(respStream)
                                responseString = reader.ReadToEnd()
                            End Using
                        End Using
                    End Using
                Catch ex As System.Net.WebException
                    Using resp As System.Net.WebResponse = ex.Response
                        Dim httpResponse = CType(resp, HttpWebResponse)
                        If resp IsNot Nothing Then
                            Using rs As IO.Stream = resp.GetResponseStream()
                                Using sr = New StreamReader(rs)
                                    Dim message As String = sr.ReadToEnd()
                                    If message = String.Empty Then
                                        message = httpResponse.StatusDescription
                                    End If
                                    MsgBox("Error code:" & httpResponse.StatusCode & vbCrLf & message, MsgBoxStyle.Critical)
                                    responseString = "error"
                                End Using
                            End Using
                        Else
                            MsgBox(ex.Message, MsgBoxStyle.Critical)
                            responseString = "error"
                        End If
                    End Using
                End Try


            End Using
        End If


        Return responseString

    End Function
    ''' <summary>
    ''' Looks up sCodice in m_config_reg_reg_pagamenti and writes its two numbers into
    ''' frmKPayPrint's payment code and fiscal payment code. Each semicolon-separated entry
    ''' containing the code has [, ], : and the code removed, then is split on the comma. Entry
    ''' [carta:3,4] with code carta leaves "3,4" and sets 3 and 4. Zero or non-numeric values leave
    ''' the form fields unchanged, and later matching entries overwrite earlier ones. Returns False
    ''' only when the setting is blank.
    ''' </summary>
    Public Function getPagamentoByXML(ByVal sCodice As String) As Boolean

        ' (1:0,1;4:0,22;8:0,78)
        Dim sItem() As String
        Dim oText As String = String.Empty
        Dim nIndex As Integer = 0
        Dim oData() As String


        If m_config_reg_reg_pagamenti = String.Empty Then
            Return False
        End If
        sItem = Split(m_config_reg_reg_pagamenti, ";")

        For nIndex = 0 To sItem.Length - 1
            oText = sItem(nIndex).ToLower
            ' The match is a case-insensitive substring test, so a short code such as "1" also
            ' matches entries for other codes that contain that digit.
            If oText.Contains(sCodice.ToLower) Then
                oText = oText.Replace("[", "")
                oText = oText.Replace("]", "")
                oText = oText.Replace(":", "")
                oText = oText.Replace(sCodice.ToLower, "")
                oData = Split(oText, ",")

                If oData.Length = 2 Then
                    If Val(oData(0)) > 0 Then
                        frmKPayPrint.m_CodicePagamento = CInt(Val(oData(0)))
                    End If
                    If Val(oData(1)) > 0 Then
                        frmKPayPrint.m_CodicePagamentoRT = CInt(Val(oData(1)))
                    End If
                End If
            End If

        Next

        Return True

    End Function

#End Region

#Region "interfaccia utente"
    ''' <summary>
    ''' Applies the application's fonts and its light or dark colours to a form and, recursively, to
    ''' every child control. Controls are matched by exact type, so subclasses of Button or Label
    ''' are skipped. Some are also matched by name: PICLOGO is hidden, PNLTOP and LBLTITOLO/LBLTITLE
    ''' get the title style, and the close and keyboard buttons get a white hover. On Error Resume
    ''' Next keeps one failing control from stopping the rest.
    ''' </summary>
    Public Sub uiFormatForm(ByVal oForm As Control,
                            Optional ByVal bolForm As Boolean = True,
                            Optional ByVal bolThemeBlack As Boolean = False)

        Dim f_TitoloTitolo As New Font("Segoe UI Semibold", 9.75, FontStyle.Bold)
        Dim f_TitoloText As New Font("Segoe UI", 10.75, FontStyle.Regular)
        Dim f_TitoloCombo As New Font("Segoe UI", 10.75, FontStyle.Regular)
        Dim f_TitoloButton As New Font("Segoe UI Semibold", 9, FontStyle.Bold)
        Dim f_TitoloLabelTitolo As New Font("Segoe UI", 14, FontStyle.Bold)

        Dim col_BackForm As Color = Color.FromArgb(242, 243, 248)
        Dim col_ForeForm As Color = Color.FromArgb(0, 0, 0)

        Dim col_BackTitolo As Color = Color.FromArgb(213, 224, 246)
        Dim col_ForeTitolo As Color = Color.FromArgb(0, 0, 0)

        On Error Resume Next

        If bolThemeBlack Then
            col_BackForm = Color.FromArgb(20, 20, 20)
            col_ForeForm = Color.FromArgb(255, 255, 255)

            col_BackTitolo = Color.FromArgb(60, 60, 60)
            col_ForeTitolo = Color.FromArgb(255, 255, 255)
        End If

        If bolForm Then
            oForm.BackColor = col_BackForm
            oForm.ForeColor = col_ForeForm
        End If

        For Each ctr As Control In oForm.Controls
            Select Case ctr.GetType()
                Case GetType(PictureBox)
                    ' Names are compared upper-cased, so their case in the designer does not
                    ' matter.
                    If ctr.Name.ToUpper = "PICLOGO" Then
                        ctr.Visible = False
                    End If
                Case GetType(Panel)
                    If ctr.Name.ToUpper = "PNLTOP" Then
                        ctr.Font = f_TitoloLabelTitolo
                        ctr.BackColor = col_BackTitolo
                        ctr.ForeColor = col_ForeTitolo
                    End If
                Case GetType(Label)
                    If ctr.Name.ToUpper = "LBLTITOLO" Or ctr.Name.ToUpper = "LBLTITLE" Then
                        ctr.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
                        ctr.Font = f_TitoloLabelTitolo
                        ctr.BackColor = Color.Transparent
                        ctr.ForeColor = col_ForeTitolo
                    Else
                        ctr.Font = f_TitoloTitolo
                        ctr.ForeColor = col_ForeForm
                    End If
                Case GetType(GroupBox)
                    ctr.Font = f_TitoloTitolo
                    ctr.ForeColor = Color.FromArgb(0, 50, 140)
                Case GetType(TextBox)
                    ctr.Font = f_TitoloText
                    ctr.ForeColor = col_ForeForm
                Case GetType(ComboBox)
                    ctr.Font = f_TitoloCombo
                    ctr.ForeColor = col_ForeForm
                Case GetType(DateTimePicker)
                    ctr.Font = f_TitoloCombo
                    ctr.ForeColor = col_ForeForm
                Case GetType(MaskedTextBox)
                    ctr.Font = f_TitoloCombo
                    ctr.ForeColor = col_ForeForm
                Case GetType(Button)
                    If ctr.Name.ToUpper = "BTNCHIUDI" Or ctr.Name.ToUpper = "BTNCLOSE" Then
                        CType(ctr, Button).FlatAppearance.MouseDownBackColor = Color.White
                        CType(ctr, Button).FlatAppearance.MouseOverBackColor = Color.White
                    End If
                    If ctr.Name.ToUpper = "BTNTASTIERA" Then
                        CType(ctr, Button).FlatAppearance.MouseDownBackColor = Color.White
                        CType(ctr, Button).FlatAppearance.MouseOverBackColor = Color.White
                    End If
                    ctr.Font = f_TitoloButton
                    ctr.Cursor = Cursors.Hand
                Case GetType(DataGridView)
            End Select
            If ctr.HasChildren Then
                ' The recursive call passes only bolForm False, so controls inside containers get
                ' the light palette even when bolThemeBlack is True.
                uiFormatForm(ctr, False)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Applies the standard grid look: the m_grid_* colours, fixed fonts, horizontal cell borders
    ''' and 45-pixel header and row heights.
    ''' </summary>
    Public Sub uiFormatGrid(ByRef dg As DataGridView)

        dg.BorderStyle = BorderStyle.None

        dg.ColumnHeadersDefaultCellStyle.BackColor = m_grid_column_backcolor
        dg.ColumnHeadersDefaultCellStyle.ForeColor = m_grid_column_forecolor
        dg.ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 9, FontStyle.Bold)
        ' The header selection colours are copied here, before the header background is
        ' overwritten further down, so they keep m_grid_column_backcolor while the header itself
        ' shows the fixed 214,224,236 colour.
        dg.ColumnHeadersDefaultCellStyle.SelectionBackColor = dg.ColumnHeadersDefaultCellStyle.BackColor
        dg.ColumnHeadersDefaultCellStyle.SelectionForeColor = dg.ColumnHeadersDefaultCellStyle.ForeColor

        dg.DefaultCellStyle.SelectionBackColor = m_grid_selection_backcolor
        dg.DefaultCellStyle.SelectionForeColor = m_grid_selection_forecolor
        dg.DefaultCellStyle.Font = New Font("Segoe UI Semibold", 10, FontStyle.Regular)
        dg.GridColor = Color.FromArgb(225, 225, 225)
        dg.AllowUserToOrderColumns = False
        dg.AllowUserToResizeColumns = False
        dg.AllowUserToResizeRows = False
        dg.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
        dg.RowHeadersDefaultCellStyle.BackColor = m_grid_column_backcolor
        dg.RowHeadersDefaultCellStyle.ForeColor = m_grid_column_forecolor
        dg.RowHeadersDefaultCellStyle.Font = New Font("Segoe UI", 10, FontStyle.Bold)
        dg.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(214, 224, 236)
        dg.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        dg.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
        dg.ColumnHeadersHeight = 45
        ' RowTemplate affects only rows created after this call; rows already in the grid keep
        ' their height.
        dg.RowTemplate.Height = 45
        dg.Refresh()

    End Sub
#End Region
#Region "gestione tastiera pasword"
    ''' <summary>
    ''' Shows an on-screen keyboard. By default the application's frmTastiera is shown modeless,
    ''' owned by oFormOwner, and only when not already visible, so an open keyboard keeps its shift
    ''' state. With bolWindows it starts the Windows touch keyboard TabTip, else osk from System32,
    ''' else osk.exe found through the search path; start errors are ignored.
    ''' </summary>
    Public Sub ApriTastieraWindows(ByRef oFormOwner As Form, Optional ByVal bolUpper As Boolean = True, Optional ByVal bolWindows As Boolean = False)
        If Not bolWindows Then
            If Not frmTastiera.Visible Then
                frmTastiera.m_Maiusc = bolUpper
                frmTastiera.Show(oFormOwner)
            End If
        Else
            On Error Resume Next
            If File.Exists("C:\Program Files\Common Files\microsoft shared\ink\TabTip.exe") Then
                Process.Start("C:\Program Files\Common Files\microsoft shared\ink\TabTip.exe")
            Else
                If File.Exists("C:\Windows\system32\osk.exe") Then
                    Process.Start("C:\Windows\system32\osk.exe")
                Else
                    Process.Start("osk.exe")
                End If
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Returns the id of the Attività row with the lowest id_sys, or 0 when there is none.
    ''' </summary>
    Public Function getIdAttivita() As Long
        Dim oData As DataTable = getDataTable("SELECT * FROM Attività ORDER BY id_sys")
        getIdAttivita = 0
        If oData.Rows.Count > 0 Then
            getIdAttivita = oData.Rows(0).Item("id_sys").ToString
        End If
        oData.Dispose()
    End Function
    ''' <summary>
    ''' Returns Ragione, or IntestazioneStampa when requested. Unlike getAzienda, there is no
    ''' fallback when the chosen field is blank.
    ''' </summary>
    Public Function getNomeAttivita(Optional ByVal bolIntestazioneStampa As Boolean = False) As String
        Dim oData As DataTable = getDataTable("SELECT * FROM Attività")
        getNomeAttivita = String.Empty
        If oData.Rows.Count > 0 Then
            getNomeAttivita = oData.Rows(0).Item("Ragione").ToString
            If bolIntestazioneStampa Then
                getNomeAttivita = oData.Rows(0).Item("IntestazioneStampa").ToString
            End If
        End If
        oData.Dispose()
    End Function
    Public Function getPCName() As String
        Return My.Computer.Name.ToUpper
    End Function
    ''' <summary>
    ''' Joins the addresses found for the local host name, each preceded by " | ", so the result
    ''' starts with the separator. The address list is resolved again on every iteration.
    ''' </summary>
    Public Function getIPAddress() As String
        Dim hostname As String = String.Empty
        Dim sIP As String = String.Empty
        For i As Integer = 0 To System.Net.Dns.GetHostByName(hostname).AddressList.Length - 1
            hostname = System.Net.Dns.GetHostName()
            sIP = sIP & " | " & System.Net.Dns.GetHostByName(hostname).AddressList(i).ToString
        Next

        Return sIP

    End Function
    ''' <summary>
    ''' Posts dictData as JSON, optionally with a Bearer token, and returns whether the call
    ''' succeeded. With bolCheckSuccess the upper-cased reply must contain "SUCCESS":TRUE with no
    ''' spaces: {"success":true} passes and {"success": true} fails. The reply is shown only on such
    ''' a failure, and only with bolMessageResponse. Transport errors return False, with a message
    ''' when bolMessageError is True.
    ''' </summary>
    Public Function postData(m_WebServiceUrl As String, dictData As Dictionary(Of String, Object),
                             Optional ByVal bolMessageResponse As Boolean = False,
                             Optional ByVal bolMessageError As Boolean = True,
                             Optional sAutBearer As String = "",
                             Optional ByVal bolCheckSuccess As Boolean = False) As Boolean

        Dim webClient As New Net.WebClient

        Dim resByte As Byte()
        Dim resString As String = String.Empty
        Dim reqByte As Byte() = Nothing
        Dim bolResult As Boolean = True
        Try
            webClient.Headers("content-type") = "application/json"

            If Not sAutBearer = String.Empty Then
                webClient.Headers.Add("Authorization", "Bearer " & sAutBearer)
            End If

            reqByte = System.Text.Encoding.UTF8.GetBytes(Newtonsoft.Json.JsonConvert.SerializeObject(dictData, Newtonsoft.Json.Formatting.Indented))
            resByte = webClient.UploadData(m_WebServiceUrl, "post", reqByte)
            ' The reply is decoded with the system default code page, not UTF-8 as in
            ' postDataString.
            resString = System.Text.Encoding.Default.GetString(resByte)

            If bolCheckSuccess Then
                If Not resString.ToUpper.Contains("""SUCCESS"":TRUE") Then
                    bolResult = False
                End If
            End If

            If bolMessageResponse And Not bolResult Then
                MsgBox(resString, MsgBoxStyle.Critical)
            End If
        Catch ex As Exception
            bolResult = False

            If bolMessageError Then
                MsgBox(ex.Message & vbCrLf & vbCrLf & m_WebServiceUrl, MsgBoxStyle.Critical)
            End If

        End Try
        webClient.Dispose()
        Return bolResult

    End Function
#Region "gestione Chiusura cassa"

    ''' <summary>
    ''' Returns the upper-cased Reparto of the Stampanti row with that id, or an empty string.
    ''' </summary>
    Public Function getStampanteReparto(ByRef id_rep As Long) As String
        Dim dtReparto As DataTable = getDataTable("SELECT * FROM Stampanti WHERE id_sys=" & id_rep)
        getStampanteReparto = String.Empty
        If dtReparto.Rows.Count > 0 Then
            getStampanteReparto = dtReparto.Rows(0).Item("Reparto").ToString.ToUpper
        End If
        dtReparto.Dispose()
    End Function
    ''' <summary>
    ''' Per-department daily sequence for an order: the number of today's distinct orders that
    ''' contain items of that department and have a lower id, plus one. A failed query returns 1,
    ''' and a conversion error returns 0.
    ''' </summary>
    Public Function getProgressivoRepartoOrdineGiornaliero(ByVal sReparto As String, ByVal id_ordine As Long) As Long

        Dim dtOrdine As New DataTable
        Dim nProgressivo As Integer = 1
        Dim sSQL As String = "SELECT COUNT(DISTINCT Tavoli_Ordini.id_sys) AS nProg" &
                          " FROM Tavoli_Ordini INNER JOIN Tavoli_Ordini_Articoli ON Tavoli_Ordini_Articoli.id_ord = Tavoli_Ordini.id_sys" &
                          " WHERE Tavoli_Ordini.Data='" & Today.ToString("dd/MM/yyyy") & "'" &
                          " AND Tavoli_Ordini_Articoli.id_rep='" & Microsoft.VisualBasic.Replace(sReparto, "'", "''") & "' AND Tavoli_Ordini.id_sys<" & id_ordine
        dtOrdine = getDataTable(sSQL)

        If dtOrdine.Rows.Count > 0 Then
            Try
                nProgressivo = dtOrdine.Rows(0).Item("nProg").ToString() + 1
                ' Results of three or four digits keep only their last two: 123 becomes 23 and
                ' 1005 becomes 5, while five-digit results pass through.
                If nProgressivo.ToString.Length = 3 Then
                    nProgressivo = Mid(nProgressivo, 2, 2)
                End If
                If nProgressivo.ToString.Length = 4 Then
                    nProgressivo = Mid(nProgressivo, 3, 2)
                End If
            Catch ex As Exception
                nProgressivo = 0
            End Try
        End If
        dtOrdine.Dispose()
        Return nProgressivo
    End Function

#End Region

    ''' <summary>
    ''' Turns on the protected DoubleBuffered property through reflection, since it cannot be set
    ''' from outside the control; this reduces flicker when large grids repaint.
    ''' </summary>
    Public Sub SetControlDoubleBuffered(oControl As Control)

        ' provo a bufferizzare la grid
        Dim dgvType As Type = oControl.[GetType]()
        Dim pi As Reflection.PropertyInfo = dgvType.GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        pi.SetValue(oControl, True, Nothing)

    End Sub
    ''' <summary>
    ''' Checks and normalizes the Text of a late-bound control, anything with Text and Select(start,
    ''' length) such as a TextBox. It returns False when the value is accepted and True when it is
    ''' rejected, after showing a message and selecting the text. Nothing, or empty text, returns
    ''' False. Types without a branch (Testo, CoficeFiscale, PartitaIva) reach the final Return
    ''' True.
    ''' </summary>
    Public Function ValidateControl(ByVal sType As ValidateTipoDati, ByRef sText As Object, Optional ByVal nDecimal As Integer = 2) As Boolean
        ValidateControl = True
        Dim m_Message As String = String.Empty
        If sText Is Nothing Then
            Return False
        End If
        If sText.Text = String.Empty Then
            Return False
        End If
        ' VALORI NUMERICI
        If sType = ValidateTipoDati.Numerico Then
            ' Dots become commas only when the text is not numeric and holds no comma, so "12.5"
            ' rejected by IsNumeric becomes "12,5" and is tested again.
            If Not IsNumeric(sText.text) Then
                If InStr(sText.text, ",") = 0 Then
                    sText.text = Microsoft.VisualBasic.Replace(sText.text, ".", ",")
                End If
            End If
            If IsNumeric(sText.Text) Then
                ' The value is written back through CDec, in the current culture's number format.
                sText.Text = CDec(sText.Text)
                Return False
            End If
            m_Message = "Attenzione, in questo campo inserire una valore Numerico!"
            MsgBoxExt(m_Message)
            sText.Select(0, Len(sText.Text))
            Return True
        End If
        ' VALORE VALUTA
        If sType = ValidateTipoDati.Valuta Then
            If Not IsNumeric(sText.text) Then
                If InStr(sText.text, ",") = 0 Then
                    sText.text = Microsoft.VisualBasic.Replace(sText.text, ".", ",")
                End If
            End If
            If IsNumeric(sText.Text) Then
                ' FormatNumber fixes the number of decimals: 3 with nDecimal 2 is shown with two
                ' decimals in the current culture's format.
                sText.Text = FormatNumber(sText.Text, nDecimal)
                Return False
            End If
            m_Message = "Attenzione, in questo campo inserire una valore Numerico!"
            MsgBoxExt(m_Message)
            sText.Select(0, Len(sText.Text))
            Return True
        End If
        ' VALORE DATA
        If sType = ValidateTipoDati.Data Then
            If IsDate(sText.Text) Then
                ' GeneralDate shows the time only when it is not midnight, so a plain date stays a
                ' plain date.
                sText.Text = FormatDateTime(sText.Text, DateFormat.GeneralDate)
                Return False
            End If
            m_Message = "Attenzione, in questo campo inserire una valore Data!"
            MsgBoxExt(m_Message)
            sText.Select(0, Len(sText.Text))
            Return True
        End If
        ' Separators , . and - become colons, and ":00" is appended when no colon remains. No dot
        ' survives that replacement, so the second test always appends another ":00". "14" becomes
        ' "14:00:00" and is shown as 14:00; "14.30" becomes "14:30:00" and is shown as 14:30.
        ' ShortTime can use a dot in some cultures, so dots are turned back into colons.
        If sType = ValidateTipoDati.Ora Then
            Dim sTempValue As String = sText.Text
            sTempValue = sTempValue.Replace(",", ":")
            sTempValue = sTempValue.Replace(".", ":")
            sTempValue = sTempValue.Replace("-", ":")
            If InStr(1, sTempValue, ":") = 0 Then
                sTempValue = sTempValue & ":00"
            End If
            If InStr(1, sTempValue, ".") = 0 Then
                sTempValue = sTempValue & ":00"
            End If
            If IsDate(sTempValue) Then
                sText.Text = FormatDateTime(CDate(sTempValue), DateFormat.ShortTime)
                sText.Text = Microsoft.VisualBasic.Replace(sText.text, ".", ":")
                Return False
            End If
            m_Message = "Attenzione, in questo campo inserire una valore Ora!"
            MsgBoxExt(m_Message)
            sText.Select(0, Len(sText.Text))
            Return True
        End If
        ' Accepted only when numeric and at least three characters long, so "12" and "ab1" are
        ' both rejected.
        If sType = ValidateTipoDati.PasswordNumerica Then
            If Not IsNumeric(sText.Text) Or Len(sText.Text) < 3 Then
                m_Message = "Attenzione, in questo campo inserire una password numerica di almeno 3 cifre."
                MsgBoxExt(m_Message)
                sText.Select(0, Len(sText.Text))
                Return True
            Else
                Return False
            End If
        End If

        Return True

    End Function
    ''' <summary>
    ''' Fills a late-bound combo with the Stampanti departments (id_sys and reparto), after a first
    ''' "Non Stampare" row with id "0", and leaves nothing selected. The first open form shows the
    ''' wait cursor meanwhile, and errors are skipped by On Error Resume Next.
    ''' </summary>
    Public Sub CompilaComboCategorie(ByRef cmb As Object)


        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader
        Dim sqlConn As New SqlClient.SqlConnection
        Dim oRows As DataRow

        Dim oData As New DataTable
        On Error Resume Next
        Application.OpenForms(0).Cursor = Cursors.WaitCursor
        sqlConn.ConnectionString = m_ConnectionString
        sqlConn.Open()
        sqlComm.Connection = sqlConn
        sqlComm.CommandText = "SELECT * FROM stampanti ORDER BY reparto"

        sqlRead = sqlComm.ExecuteReader

        oData.Columns.Add("id_sys")
        oData.Columns.Add("reparto")

        oRows = oData.LoadDataRow(New Object() {"0", "Non Stampare"}, True)

        Do While sqlRead.Read()
            oRows = oData.LoadDataRow(New Object() {sqlRead("id_sys"), sqlRead("reparto")}, True)
        Loop

        cmb.DataSource = oData
        cmb.DisplayMember = "reparto"
        cmb.ValueMember = "id_sys"
        cmb.SelectedIndex = -1

        sqlRead.Close()
        sqlComm.Dispose()
        sqlConn.Close()
        sqlConn.Dispose()
        Application.OpenForms(0).Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Deletes the rows of sTable whose sField equals sFieldValue after two confirmations, reading
    ''' DialogResult from the default frmMsgBox instance after each ShowDialog. A Nothing or empty
    ''' value (a VB string compares equal to Nothing when empty) shows a selection prompt and
    ''' returns False. Either refusal returns False; a successful delete shows a confirmation and
    ''' returns True. The value is quoted with apostrophes doubled, sTable and sField go in as
    ''' given, and sConn must be open.
    ''' </summary>
    Public Function recordDelete(ByVal sConn As SqlClient.SqlConnection, ByVal sTable As String, ByVal sField As String, ByVal sFieldValue As String) As Boolean

        Dim sqlComm As New SqlClient.SqlCommand
        Dim nWhich As Integer
        Dim oResult As DialogResult
        Dim m_Messaggio As String = String.Empty

        ' dialog
        If sFieldValue = Nothing Then

            m_Messaggio = "Attenzione, selezionare un record per l'eliminazione."
            frmMsgBox.lblText.Text = m_Messaggio
            frmMsgBox.ShowDialog()
            recordDelete = False
            Exit Function

        End If

        m_Messaggio = "Attenzione, eliminare il record selezionato con il codice= "
        frmMsgBox.lblText.Text = m_Messaggio & sFieldValue & "?"
        frmMsgBox.ShowDialog()
        If frmMsgBox.DialogResult = Windows.Forms.DialogResult.No Then
            recordDelete = False
        Else
            m_Messaggio = "Attenzione, eliminando questa registrazione non sarà possibile ripristinare i dati. /n/n Vuoi procedere con l'eliminazione? "
            frmMsgBox.lblText.Text = m_Messaggio
            frmMsgBox.ShowDialog()
            If frmMsgBox.DialogResult = Windows.Forms.DialogResult.No Then
            Else
                sqlComm.Connection = sConn
                sqlComm.CommandText = "DELETE FROM " & sTable &
                                      " WHERE " & sField & "='" & Microsoft.VisualBasic.Replace(sFieldValue, "'", "''") & "'"
                Try
                    sqlComm.ExecuteNonQuery()
                    m_Messaggio = "Record, eliminato con successo."
                    MsgBoxExt(m_Messaggio)
                Catch
                    MsgBoxExt(Err.Description)
                    recordDelete = False
                    Exit Function
                End Try
                sqlComm.Dispose()
                sqlComm = Nothing
                recordDelete = True
            End If
        End If
    End Function


    ''' <summary>
    ''' Counts the articles of a category; returns 0 on any error.
    ''' </summary>
    Public Function getCountCategoriaArticoli(ByVal id_cat As Long) As Long

        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader
        getCountCategoriaArticoli = 0
        On Error Resume Next
        sqlConn.ConnectionString = m_ConnectionString
        sqlConn.Open()
        sqlComm.Connection = sqlConn
        sqlComm.CommandText = "SELECT COUNT(id_sys) AS Conteggio" &
                              " FROM Articoli" &
                              " WHERE id_cat='" & id_cat & "'"
        sqlRead = sqlComm.ExecuteReader
        If sqlRead.Read() Then
            getCountCategoriaArticoli = sqlRead("Conteggio").ToString()
        End If
        sqlConn.Close()
        sqlRead.Close()
        sqlComm.Dispose()

    End Function

    ''' <summary>
    ''' Counts the articles of a subcategory (id_sca); returns 0 on any error.
    ''' </summary>
    Public Function getCountSottoCategoriaArticoli(ByVal id_sca As Long) As Long

        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader
        getCountSottoCategoriaArticoli = 0
        On Error Resume Next
        sqlConn.ConnectionString = m_ConnectionString
        sqlConn.Open()
        sqlComm.Connection = sqlConn
        sqlComm.CommandText = "SELECT COUNT(id_sys) AS Conteggio" &
                              " FROM Articoli" &
                              " WHERE id_sca='" & id_sca & "'"
        sqlRead = sqlComm.ExecuteReader
        If sqlRead.Read() Then
            getCountSottoCategoriaArticoli = sqlRead("Conteggio").ToString()

        End If


        sqlConn.Close()
        sqlRead.Close()
        sqlComm.Dispose()

    End Function

    ''' <summary>
    ''' Fills a late-bound combo from SELECT * FROM sTable, followed by sWhere as given and an
    ''' optional ORDER BY; the caller writes the WHERE keyword. ("Sale", "id_sys", "", "nome",
    ''' "WHERE id_sys&gt;0", "nome") runs SELECT * FROM Sale WHERE id_sys&gt;0 ORDER BY nome.
    ''' Optional first rows are a blank one and a "Tutte" one, both with id "0". Descriptions are
    ''' upper-cased, and errors show a message when bolError is True.
    ''' </summary>
    Public Sub CompilaCombo(ByRef cmb As Object,
                              ByVal sTable As String,
                              ByVal sCampoID As String,
                              ByVal sCampoCodice As String,
                              ByVal sCampoDescrizione As String,
                              Optional ByVal sWhere As String = "",
                              Optional ByVal sCampoOrder As String = "",
                              Optional ByVal bolItemTutti As Boolean = False,
                              Optional ByVal bolItemVuoto As Boolean = True,
                              Optional ByVal bolError As Boolean = True)

        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader
        Dim sqlConn As New SqlClient.SqlConnection
        Dim oRows As DataRow

        Dim oData As New DataTable

        Application.OpenForms(0).Cursor = Cursors.WaitCursor

        Try

            sqlConn.ConnectionString = m_ConnectionString
            sqlConn.Open()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = "SELECT * FROM " & sTable & " " & sWhere
            If Not sCampoOrder = String.Empty Then
                sqlComm.CommandText = sqlComm.CommandText & " ORDER BY " & sCampoOrder
            End If

            sqlRead = sqlComm.ExecuteReader

            oData.Columns.Add(sCampoID)
            oData.Columns.Add(sCampoDescrizione)

            If bolItemVuoto Then
                oRows = oData.LoadDataRow(New Object() {"0", ""}, True)
            End If

            If bolItemTutti Then
                oRows = oData.LoadDataRow(New Object() {"0", "Tutte"}, True)
            End If

            ' Both columns hold text, so the combo's SelectedValue comes back as a String.
            Do While sqlRead.Read()
                oRows = oData.LoadDataRow(New Object() {sqlRead(sCampoID).ToString,
                                                         sqlRead(sCampoDescrizione).ToString.ToUpper}, True)
            Loop

            cmb.DataSource = oData
            cmb.DisplayMember = sCampoDescrizione
            cmb.ValueMember = sCampoID
            cmb.SelectedIndex = -1

        Catch ex As Exception
            If bolError Then
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End If
        End Try

        ' sqlRead is still Nothing when the failure came before ExecuteReader, hence the check.
        If sqlRead IsNot Nothing Then sqlRead.Close()
        sqlComm.Dispose()
        sqlConn.Close()
        sqlConn.Dispose()
        Application.OpenForms(0).Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Fixed department labels. Items 1 to 5 line up with items 0 to 4 of CompilaComboIva, so "REP1
    ''' - 10%" pairs with 10 and "REP4 - Esente" with 0.
    ''' </summary>
    Public Sub CompilaComboReparti(ByRef cmb As System.Windows.Forms.ComboBox)

        cmb.Items.Clear()
        cmb.Items.Add("NON STAMPARE")
        cmb.Items.Add("REP1 - 10%")
        cmb.Items.Add("REP2 - 4%")
        cmb.Items.Add("REP3 - 22%")
        cmb.Items.Add("REP4 - Esente")
        cmb.Items.Add("REP5 - 5%")

    End Sub

    ''' <summary>
    ''' Rates as Integers, in the same order as REP1 to REP5 in CompilaComboReparti.
    ''' </summary>
    Public Sub CompilaComboIva(ByRef cmb As System.Windows.Forms.ComboBox)

        cmb.Items.Clear()
        cmb.Items.Add(10)
        cmb.Items.Add(4)
        cmb.Items.Add(22)
        cmb.Items.Add(0)
        cmb.Items.Add(5)

    End Sub


    ''' <summary>
    ''' Returns PrezzoA of an article, or 0 when the article is missing or the value is NULL (the
    ''' DBNull conversion fails and is caught).
    ''' </summary>
    Public Function getPrezzoA(ByVal id_art As Long) As Decimal
        Dim dtPrezzoA As New DataTable
        getPrezzoA = 0
        dtPrezzoA = getDataTable("SELECT PrezzoA FROM articoli WHERE id_sys=" & id_art)
        If dtPrezzoA.Rows.Count > 0 Then
            Try
                getPrezzoA = dtPrezzoA.Rows(0)("PrezzoA")
            Catch ex As Exception
                getPrezzoA = 0
            End Try
        End If
        dtPrezzoA.Dispose()
    End Function

    ''' <summary>
    ''' Returns the Reparto of the printer assigned to a category through Categorie.id_rep, or an
    ''' empty string for id 0 or no match.
    ''' </summary>
    Public Function getNomeStampanteByCategoria(ByVal id_cat As Long) As String

        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader
        Dim sNomeStampante As String = String.Empty

        If id_cat = 0 Then
            Return String.Empty
        End If

        sqlConn.ConnectionString = m_ConnectionString
        sqlConn.Open()
        sqlComm.Connection = sqlConn
        sqlComm.CommandText = " SELECT Stampanti.Reparto" &
                              " FROM Categorie, Stampanti" &
                              " WHERE Categorie.id_rep=Stampanti.id_sys" &
                              " AND Categorie.id_sys='" & id_cat & "'"
        sqlRead = sqlComm.ExecuteReader
        If sqlRead.Read() Then
            sNomeStampante = sqlRead("Reparto").ToString
        End If
        sqlRead.Close()
        sqlComm.Dispose()
        sqlConn.Close()
        sqlConn.Dispose()

        Return sNomeStampante

    End Function
    ''' <summary>
    ''' Returns the id of the article with this barcode, choosing the most recently modified one,
    ''' then the highest id, when several share it. Gives 0 for a blank barcode or no match; the
    ''' barcode is sent as a query parameter.
    ''' </summary>
    Public Function getIDArticoloUltimoProgressivo(ByVal sBarcode As String) As Long
        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader


        If sBarcode = String.Empty Then
            Return 0
        End If
        sqlConn.ConnectionString = m_ConnectionString
        sqlConn.Open()
        sqlComm.Connection = sqlConn
        sqlComm.CommandText = " SELECT id_sys" &
                              " FROM articoli" &
                              " WHERE (barcode=@barcode)" &
                              " ORDER BY DataModifica DESC , Id_sys DESC"
        sqlComm.Parameters.AddWithValue("@barcode", sBarcode)
        sqlRead = sqlComm.ExecuteReader
        If sqlRead.Read() Then
            getIDArticoloUltimoProgressivo = sqlRead("id_sys")
        Else
            getIDArticoloUltimoProgressivo = 0
        End If
        sqlRead.Close()
        sqlComm.Dispose()
        sqlConn.Close()
        sqlConn.Dispose()
    End Function
    ''' <summary>
    ''' Opens the touch search form over visible articles with a non-blank name, optionally limited
    ''' to stock-managed articles or categories. The form writes the chosen id and text into txtid
    ''' and txtdesc. The extra filters are appended before ORDER BY, which must stay last.
    ''' </summary>
    Public Function SceltaArticolo(ByRef frm As Form,
                                   ByRef txtid As Object, txtdesc As Object,
                                   Optional ByVal sSearchString As String = "",
                                   Optional ByVal bolCheckGestioneMagazzino As Boolean = False,
                                   Optional ByVal bolCheckVisibileMagazzino As Boolean = False,
                                   Optional ByVal bolMultiSelect As Boolean = False) As Boolean

        Dim In_Form As New frmRicercaDatiTouch

        In_Form.m_Key = "sarno"
        In_Form.m_Conn = connDB
        ' CONCAT_NULL_YIELDS_NULL OFF makes Barcode + ' ' + ProgressivoEdicola treat a NULL part
        ' as empty instead of turning the whole Barcode column NULL.
        In_Form.m_SQL = "SET CONCAT_NULL_YIELDS_NULL  OFF; " &
                        "SELECT articoli.id_sys AS ID," &
                        " (articoli.Barcode + ' ' + articoli.ProgressivoEdicola) AS Barcode ," &
                        " UPPER(Categorie.Descrizione) AS Categoria," &
                        " UPPER(articoli.Articolo) AS Articolo," &
                        " articoli.UM," &
                        " articoli.Cantina, " &
                        " articoli.PrezzoA," &
                        " articoli.Listino5 AS PrezzoV," &
                        " articoli.Disponibilita," &
                        " articoli.Visibile AS Cassa," &
                        " articoli.Visibile_Cliente AS Cliente" &
                        " FROM" &
                        " Articoli INNER JOIN Categorie ON Articoli.id_sca=Categorie.id_sys" &
                        " WHERE (articoli.Articolo<>'') AND (Articoli.visibile <>0)"
        If bolCheckGestioneMagazzino Then
            In_Form.m_SQL &= " And Articoli.GestioneMagazzino=1"
        End If
        If bolCheckVisibileMagazzino Then
            In_Form.m_SQL &= " And Categorie.Gestione_Magazzino=1"
        End If
        In_Form.m_SQL &= " ORDER BY Categorie.Descrizione, Articoli.Posizione, Articoli.Articolo"
        In_Form.m_TitleForm = "Ricerca Articoli"
        In_Form.m_FieldSearch = "articolo"
        In_Form.m_ControlFieldId = "ID"
        In_Form.m_ControlFieldText = "articolo"
        In_Form.m_ColFill = 3
        In_Form.m_ColFill2 = 4


        In_Form.ctr_ID = txtid
        In_Form.ctr_Text = txtdesc
        In_Form.m_FieldLike = True
        In_Form.m_MultiSelect = bolMultiSelect
        If Not sSearchString = String.Empty Then
            In_Form.m_FieldDefaultValue = sSearchString
        End If
        In_Form.ShowDialog(frm)
        In_Form.Dispose()
        ' Only the text of txtid is checked, so an id already present before the dialog also
        ' counts as a selection.
        If txtid.text = String.Empty Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Fills a late-bound combo with the active registers (Stato=1) after a first row with id 0,
    ''' blank or "Tutte" depending on boTutte, and selects that first row. Errors are skipped.
    ''' </summary>
    Public Sub CompilaComboCassa(ByRef cmb As Object, Optional ByVal boTutte As Boolean = False)

        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader
        Dim sqlConn As New SqlClient.SqlConnection
        Dim oRows As DataRow

        Dim oData As New DataTable
        On Error Resume Next
        sqlConn.ConnectionString = m_ConnectionString
        sqlConn.Open()
        sqlComm.Connection = sqlConn
        sqlComm.CommandText = "SELECT * FROM Casse WHERE Stato=1 ORDER BY id_sys"

        sqlRead = sqlComm.ExecuteReader

        oData.Columns.Add("id_sys")
        oData.Columns.Add("Cassa")

        If Not boTutte Then
            oRows = oData.LoadDataRow(New Object() {0, String.Empty}, True)
        Else
            oRows = oData.LoadDataRow(New Object() {0, "Tutte"}, True)
        End If

        Do While sqlRead.Read()
            oRows = oData.LoadDataRow(New Object() {sqlRead("id_sys"), sqlRead("Cassa")}, True)
        Loop
        If oData.Rows.Count = 0 Then
            oRows = oData.LoadDataRow(New Object() {0, "Tutte"}, True)
            oRows = oData.LoadDataRow(New Object() {1, "Cassa1"}, True)
            oRows = oData.LoadDataRow(New Object() {2, "Cassa2"}, True)
            oRows = oData.LoadDataRow(New Object() {3, "Cassa3"}, True)
            oRows = oData.LoadDataRow(New Object() {4, "Cassa4"}, True)
            oRows = oData.LoadDataRow(New Object() {5, "Cassa5"}, True)
            oRows = oData.LoadDataRow(New Object() {6, "Cassa6"}, True)
        End If
        cmb.DataSource = oData
        cmb.DisplayMember = "Cassa"
        cmb.ValueMember = "id_sys"
        cmb.SelectedIndex = 0

        sqlRead.Close()
        sqlComm.Dispose()
        sqlConn.Close()
        sqlConn.Dispose()

    End Sub

    ''' <summary>
    ''' Fills a late-bound combo with users whose id_sys is above 0, after a "Tutti" row with id
    ''' "0". Each user shows as upper-cased "SURNAME NAME", or just the name when the surname is
    ''' blank. bolEscludiCamerieri drops users of tipo C and bolEscludiUtenti keeps only them, so
    ''' both together leave only "Tutti".
    ''' </summary>
    Public Sub CompilaUtenti(ByRef cmb As Object,
                             Optional ByVal bolEscludiCamerieri As Boolean = False,
                             Optional ByVal bolEscludiUtenti As Boolean = False)

        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader
        Dim sqlConn As New SqlClient.SqlConnection
        Dim oRows As DataRow

        Dim oData As New DataTable
        On Error Resume Next
        sqlConn.ConnectionString = m_ConnectionString
        sqlConn.Open()
        sqlComm.Connection = sqlConn
        sqlComm.CommandText = "SELECT * FROM utenti  WHERE id_sys>0"
        If bolEscludiCamerieri Then
            sqlComm.CommandText &= " AND utenti.tipo<>'C'"
        End If
        If bolEscludiUtenti Then
            sqlComm.CommandText &= " AND utenti.tipo='C'"
        End If
        sqlComm.CommandText &= " ORDER BY cognome, nome"
        sqlRead = sqlComm.ExecuteReader

        oData.Columns.Add("id_sys")
        oData.Columns.Add("nome")

        oRows = oData.LoadDataRow(New Object() {"0", "Tutti"}, True)
        Do While sqlRead.Read()
            If sqlRead("cognome").ToString = String.Empty Then
                oRows = oData.LoadDataRow(New Object() {sqlRead("id_sys"), sqlRead("nome").ToString.ToUpper}, True)
            Else
                oRows = oData.LoadDataRow(New Object() {sqlRead("id_sys"), sqlRead("cognome").ToString.ToUpper & " " & sqlRead("nome").ToString.ToUpper}, True)
            End If

        Loop

        cmb.DataSource = oData
        cmb.DisplayMember = "nome"
        cmb.ValueMember = "id_sys"
        cmb.SelectedIndex = -1
        ' Nothing is selected, except that bolEscludiUtenti selects the first row, which is always
        ' "Tutti".
        If bolEscludiUtenti AndAlso cmb.Items.Count > 0 Then
            cmb.SelectedIndex = 0
        End If
        sqlRead.Close()
        sqlComm.Dispose()
        sqlConn.Close()
        sqlConn.Dispose()

    End Sub

    ''' <summary>
    ''' Returns the date of cash closing sNumeroChiusura from the first matching Documenti row, or
    ''' an empty string when there is no row or the value is NULL and cannot be converted.
    ''' </summary>
    Public Function getDataChiusura(ByVal sNumeroChiusura As String) As String

        Dim dtChiusura As DataTable
        getDataChiusura = String.Empty
        dtChiusura = getDataTable("SELECT DISTINCT ChiusuraCassaData FROM Documenti WHERE Documenti.ChiusuraCassa='" & Microsoft.VisualBasic.Replace(sNumeroChiusura, "'", "''") & "'")

        If dtChiusura.Rows.Count > 0 Then
            Try
                getDataChiusura = dtChiusura.Rows(0)("ChiusuraCassaData")
            Catch ex As Exception

            End Try
        End If
        dtChiusura.Dispose()

    End Function

    ''' <summary>
    ''' Sums item amounts for non-fiscal articles (Reparto_Fiscale=0) in documents dated from nDate1
    ''' to nDate2 inclusive, rounded to two decimals, giving 0 when there are none. TIC documents
    ''' are excluded unless bolTicket is True, and a positive IdUtente limits the sum to that user.
    ''' Dates are sent as ShortDate text in the current culture, so the database must read that
    ''' format; sConn must be open.
    ''' </summary>
    Public Function getTotaleNonFiscale(ByRef sConn As SqlClient.SqlConnection, ByVal nDate1 As Date, ByVal nDate2 As Date, Optional ByVal IdUtente As Long = 0, Optional ByVal bolTicket As Boolean = False) As Decimal

        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader
        sqlComm.Connection = sConn
        ' visualizzo solo i reparti che mi hanno chiesto
        sqlComm.CommandText = " SELECT SUM(Documenti_Item.Importo) AS nTotale" &
                              " FROM Documenti, Documenti_Item, Articoli" &
                              " WHERE Documenti_Item.id_rif=Documenti.id_sys" &
                              " AND Documenti_Item.id_art=Articoli.id_sys" &
                              " AND Articoli.Reparto_Fiscale=0" &
                              " AND Documenti.data BETWEEN '" & Microsoft.VisualBasic.FormatDateTime(nDate1, DateFormat.ShortDate) & "' AND  '" & Microsoft.VisualBasic.FormatDateTime(nDate2, DateFormat.ShortDate) & "'"

        If Not bolTicket Then
            sqlComm.CommandText &= " AND Documenti.tipoDocumento<>'TIC'"
        End If

        If IdUtente > 0 Then
            sqlComm.CommandText &= " AND Documenti.id_usr='" & IdUtente & "'"
        End If

        sqlRead = sqlComm.ExecuteReader
        If sqlRead.Read() Then
            If sqlRead("nTotale") Is System.DBNull.Value Then
                getTotaleNonFiscale = 0
            Else
                getTotaleNonFiscale = FormatNumber(sqlRead("nTotale"), 2)
            End If
        End If
        sqlRead.Close()
        sqlComm.Dispose()

    End Function

    ''' <summary>
    ''' Sums item amounts with article id −3 in the date range, rounded to two decimals, giving 0
    ''' when there are none. Dates are handled as in getTotaleNonFiscale, and sConn must be open.
    ''' </summary>
    Public Function getTotaleMaggiorazione(ByRef sConn As SqlClient.SqlConnection, ByVal nDate1 As Date, ByVal nDate2 As Date) As Decimal

        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader
        sqlComm.Connection = sConn
        sqlComm.CommandText = " SELECT SUM(Documenti_Item.Importo) AS nTotale" &
                              " FROM Documenti, Documenti_Item" &
                              " WHERE Documenti_Item.id_rif=Documenti.id_sys" &
                              " AND Documenti_Item.id_art='-3'" &
                              " AND Documenti.data BETWEEN '" & Microsoft.VisualBasic.FormatDateTime(nDate1, DateFormat.ShortDate) & "' AND  '" & Microsoft.VisualBasic.FormatDateTime(nDate2, DateFormat.ShortDate) & "'"
        sqlRead = sqlComm.ExecuteReader
        sqlRead.Read()
        If sqlRead("nTotale") Is System.DBNull.Value Then
            getTotaleMaggiorazione = 0
        Else
            getTotaleMaggiorazione = FormatNumber(sqlRead("nTotale"), 2)
        End If
        sqlRead.Close()
        sqlComm.Dispose()

    End Function
    ''' <summary>
    ''' Returns the plural label for a document type code, matched case-insensitively; unknown codes
    ''' come back upper-cased. A Nothing code raises an error.
    ''' </summary>
    Public Function getDescrizionePagamenti(ByVal sTipo As String) As String

        getDescrizionePagamenti = String.Empty

        Select Case sTipo.ToUpper
            Case "FAT"
                getDescrizionePagamenti = "FATTURE"
            Case "NCV"
                getDescrizionePagamenti = "NOTE DI CREDITO"
            Case "NDV"
                getDescrizionePagamenti = "NOTE DI DEBITO"
            Case "RIC"
                getDescrizionePagamenti = "RICEVUTE"
            Case "SCO"
                getDescrizionePagamenti = "SCONTRINI"
            Case "TIC"
                getDescrizionePagamenti = "TRAINING"
            Case "PRE"
                getDescrizionePagamenti = "PRELIEVI"
            Case "VER"
                getDescrizionePagamenti = "VERSAMENTI"
            Case "DIV"
                getDescrizionePagamenti = "DIVISIONE CONTI"
            Case "SOS"
                getDescrizionePagamenti = "SOSPESI"
            Case "SCA"
                getDescrizionePagamenti = "SCARICO"
            Case "DEL"
                getDescrizionePagamenti = "ELIMINATI"
            Case Else
                getDescrizionePagamenti = sTipo.ToUpper
        End Select

    End Function

    ''' <summary>
    ''' Makes sure the remote-assistance executable is in the Download folder, downloading it once
    ''' when missing. It then places a desktop shortcut to it through the WScript.Shell COM object,
    ''' starts it and looks for its window by title, bringing it to the front. The lookup runs up to
    ''' five times, with a one-second pause after each, blocking the calling thread. Errors are
    ''' skipped; when the download leaves no file, the rest is skipped.
    ''' </summary>
    Public Sub callRemoteAssistenza(ByVal f As Form)

        Dim wait As Integer = 0
        Dim m_url As String = "https://updates.example/update/supremo_client.exe"
        Dim m_FileDownload As String = m_Local_Dir_Download & "supremo_client.exe"
        On Error Resume Next

        If Not Exists(m_FileDownload) Then
            f.Cursor = Cursors.WaitCursor
            Dim wc As New System.Net.WebClient
            wc.DownloadFile(m_url, m_FileDownload)
            wc.Dispose()
            f.Cursor = Cursors.Default
        End If

        If Exists(m_FileDownload) Then
            f.Cursor = Cursors.WaitCursor
            Dim WshObj = CreateObject("WScript.Shell")
            Dim MyDeskTopfolder = WshObj.SpecialFolders("Desktop")
            ' The shortcut is rewritten on every call; its target and its argument are both the
            ' executable path.
            Dim MyLink = WshObj.CreateShortcut(MyDeskTopfolder & "\supremo_client.lnk")
            MyLink.Arguments = m_FileDownload & ""
            MyLink.Description = "Assistena Remota Supremo"
            MyLink.TargetPath = m_FileDownload & ""
            MyLink.WindowStyle = 2
            MyLink.WorkingDirectory = m_Local_Dir_Download
            MyLink.Save()
            Process.Start(m_FileDownload)
            wait = 1
            Do
                Dim result As IntPtr
                Dim classnames, windowname As String
                classnames = Nothing
                windowname = "Supremo"

                result = FindWindow(classnames, windowname)

                'the window we are looking for was found
                If result <> 0 Then

                    SetForegroundWindow(result)
                    ShowWindow(result, SW_SHOW)
                    Exit Do
                End If

                Thread.Sleep(1000)
                wait = wait + 1
                If wait > 5 Then
                    Exit Do
                End If
            Loop

            f.Cursor = Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' Returns the Reparto of the printer with that id, or an empty string for 0 or no match.
    ''' </summary>
    Public Function getNomeStampante(ByVal id_sys As Long) As String

        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader
        Dim sNomeStampante As String = String.Empty

        If id_sys = 0 Then
            Return String.Empty
        End If

        sqlConn.ConnectionString = m_ConnectionString
        sqlConn.Open()
        sqlComm.Connection = sqlConn
        sqlComm.CommandText = " SELECT Reparto FROM Stampanti WHERE id_sys='" & id_sys & "'"
        sqlRead = sqlComm.ExecuteReader
        If sqlRead.Read() Then
            sNomeStampante = sqlRead("Reparto").ToString
        End If
        ' Id 9999 always returns "Tutti i reparti", the reverse of getIdStampante, even if a
        ' Stampanti row has that id.
        If id_sys = "9999" Then
            sNomeStampante = "Tutti i reparti"
        End If
        sqlRead.Close()
        sqlComm.Dispose()
        sqlConn.Close()
        sqlConn.Dispose()

        Return sNomeStampante

    End Function

    ''' <summary>
    ''' Accepts only dotted IPv4 text: IPAddress.TryParse must succeed, the text must have at least
    ''' 7 characters, and it must contain exactly three dots. "::1" and the shortened "1.2.3", which
    ''' TryParse accepts, are both rejected.
    ''' </summary>
    Public Function getIpIsValid(ByVal sIP As String) As Boolean

        Dim ip As System.Net.IPAddress
        Dim puntatori As Integer = 0
        getIpIsValid = False
        If sIP = String.Empty Then
            Return False
        End If

        If Net.IPAddress.TryParse(sIP, ip) Then
            getIpIsValid = True
        End If
        If sIP.Length < 7 Then
            getIpIsValid = False
        End If

        For Each c As Char In sIP
            If c = "." Then
                puntatori += 1
            End If
        Next
        If puntatori <> 3 Then
            getIpIsValid = False
        End If

    End Function

    ''' <summary>
    ''' Returns the id of the Stampanti row whose Reparto matches the name, or 0 when the name is
    ''' blank or not found.
    ''' </summary>
    Public Function getIdStampante(ByVal sNomeStampante As String) As Long

        Dim dtStampanti As DataTable

        If sNomeStampante = String.Empty Then
            Return 0
        End If

        dtStampanti = getDataTable("SELECT id_sys FROM Stampanti " &
                                   " WHERE Reparto='" & Microsoft.VisualBasic.Replace(sNomeStampante, "'", "''") & "'")
        getIdStampante = 0
        If dtStampanti.Rows.Count = 0 Then
            getIdStampante = 0
        Else
            getIdStampante = CLng(dtStampanti.Rows(0)("id_sys").ToString)
        End If
        ' Checked after the lookup, so "Tutti i reparti", in any case, gives 9999 even if a real
        ' row has that name.
        If sNomeStampante.ToUpper = "TUTTI I REPARTI" Then
            getIdStampante = 9999
        End If


        dtStampanti.Dispose()

    End Function

    ''' <summary>
    ''' Sends raw printer commands over TCP to port 9100 of ip, each string encoded with code page
    ''' IBM865 and sent in list order. The port is fixed here, not taken from m_config_printer_port.
    ''' If the socket is not connected within the wait, a warning goes through MsgBoxExt with its
    ''' timer-close option and False is returned. The socket is disposed either way.
    ''' </summary>
    Public Function escposSendIP(ip As String, ByRef cmd As List(Of String)) As Boolean

        Dim x As Integer = 0

        Dim m_Ok As Boolean = True
        Dim m_Socket As New Net.Sockets.Socket(Net.Sockets.AddressFamily.InterNetwork, Net.Sockets.SocketType.Stream, Net.Sockets.ProtocolType.Tcp)
        ' The wait lasts at most 2.5 seconds and its result is ignored; Connected decides what
        ' happens next.
        Dim result = m_Socket.BeginConnect(ip, 9100, Nothing, Nothing)
        result.AsyncWaitHandle.WaitOne(2500, True)

        ' If connection remote ok 
        If m_Socket.Connected() Then
            For x = 0 To cmd.Count - 1
                ' Translate the passed message into ASCII and store it as a Byte array.
                Dim data = System.Text.Encoding.GetEncoding("IBM865").GetBytes(cmd(x).ToString())
                ' Send the message
                m_Socket.Send(data)
            Next
        Else
            MsgBoxExt("Attenzione, stampante non connessa!", True, True)
            m_Ok = False
        End If
        If m_Socket.Connected() Then m_Socket.Disconnect(False)
        m_Socket.Dispose()

        Return m_Ok

    End Function

    ''' <summary>
    ''' Returns the next cash-closing number, the highest ChiusuraCassa in Documenti plus one, or 1
    ''' when there is none; sConn must be open.
    ''' </summary>
    Public Function getNumeroChiusuraCassa(ByRef sConn As SqlClient.SqlConnection) As Long

        Dim sqlComm As New SqlClient.SqlCommand
        Dim sqlRead As SqlClient.SqlDataReader
        getNumeroChiusuraCassa = 0
        sqlComm.Connection = sConn
        sqlComm.CommandText = "SELECT max(ChiusuraCassa) AS nChiusura FROM Documenti"
        sqlRead = sqlComm.ExecuteReader
        sqlRead.Read()
        If sqlRead("nChiusura") Is System.DBNull.Value Then
            getNumeroChiusuraCassa = 1
        Else
            getNumeroChiusuraCassa = sqlRead("nChiusura") + 1
        End If
        sqlRead.Close()
        sqlComm.Dispose()

    End Function
    ''' <summary>
    ''' Speaks text asynchronously at full volume and normal rate when m_config_speack is on, and
    ''' returns True at once when it is off. SpeakAsync returns before speech ends, so only errors
    ''' raised while starting are caught and reported as False.
    ''' </summary>
    Public Function SpeackText(ByVal sText As String) As Boolean
        SpeackText = True

        If Not m_config_speack Then
            Return True
        End If

        Dim Sp As New System.Speech.Synthesis.SpeechSynthesizer
        Try
            If m_config_speack Then
                Sp.Volume = 100
                Sp.Rate = 0
                Sp.SpeakAsync(sText)
            End If
        Catch ex As Exception
            SpeackText = False
        End Try

    End Function

    ''' <summary>
    ''' Sends a digital receipt through postData with its success check. Items become lines
    ''' "id;quantity;name;price" and payments "description;total", each ending with CRLF. The total
    ''' sums the importo column, so lines of 3 and 4.50 give 7.50. Company data come from the
    ''' m_azienda_* fields, so getAzienda must have run. A given sGuidDoc replaces the new GUID. A
    ''' failure also shows a red message.
    ''' </summary>
    Public Function sendDigitalScontrino(ByRef oTableArticoli As DataTable,
                                   ByRef nIDPagamento As Long,
                                   ByVal dtPagamenti As DataTable,
                                   ByVal nNumeroDocumento As Long,
                                   ByVal sEmail As String,
                                   ByVal sTelefono As String,
                                   Optional ByVal sGuidDoc As String = "") As Boolean

        Dim bolResult As Boolean = True
        Dim sGuidData As String = Guid.NewGuid.ToString
        Dim oItemKiosk As String = String.Empty
        Dim oPagamenti As String = String.Empty
        Dim m_Url As String
        Dim oDict As Dictionary(Of String, Object)
        Dim nTotaleProdotti As Decimal = 0
        If sGuidDoc <> String.Empty Then
            sGuidData = sGuidDoc
        End If
        ' carico lista articoli kiosk
        For Each r As DataRow In oTableArticoli.Rows
            oItemKiosk &= r.Item("id_art").ToString & ";" & r.Item("quantita").ToString & ";" & r.Item("prodotto").ToString & ";" & FormatCurrency(r.Item("prezzo").ToString, 2) & vbCrLf
            nTotaleProdotti += r.Item("importo")
        Next
        ' aggiungo il pagamento utilizzzato
        If Not dtPagamenti Is Nothing Then
            For Each oRow As DataRow In dtPagamenti.Rows
                oPagamenti &= oRow.Item("descrizione").ToString & ";" & FormatCurrency(oRow.Item("totale").ToString, 2) & vbCrLf
            Next
        End If


        ' Also applies when dtPagamenti is present but has no rows. The single payment is then
        ' named by getPagamento, so nIDPagamento 3 gives "CARTA DI CREDITO;" followed by the item
        ' total.
        If oPagamenti = String.Empty Then
            oPagamenti = getPagamento(nIDPagamento) & ";" & FormatCurrency(nTotaleProdotti, 2)
        End If
        ' lista pagamenti
        oDict = New Dictionary(Of String, Object)
        oDict.Add("guid", sGuidData)
        oDict.Add("partita_iva", m_azienda_piva)
        oDict.Add("ragione_sociale", m_azienda_nome)
        oDict.Add("indirizzo", m_azienda_indirizzo & ";" & m_azienda_cap & " " & m_azienda_citta & " (" & m_azienda_provincia & ")")
        oDict.Add("data_documento", Now())
        oDict.Add("numero_documento", nNumeroDocumento)

        oDict.Add("item_documento", oItemKiosk)
        oDict.Add("pagamenti_documento", oPagamenti)
        oDict.Add("importo", FormatCurrency(nTotaleProdotti, 2))
        oDict.Add("utente", "KIOSK - " & m_azienda_nome.ToUpper)
        oDict.Add("email", sEmail)
        oDict.Add("telefono", sTelefono)
        m_Url = "https://receipts.example/api/SendDigitalReceipt"
        ' Arguments: no response message, error messages on, no bearer token, and the success
        ' check on, so the call counts only when the reply contains "success":true.
        bolResult = postData(m_Url, oDict, False, True, , True)

        If Not bolResult Then
            MsgBoxExt("Errore invio documento al server RalveRix!", , , , Color.FromArgb(192, 0, 0))
        End If

        Return bolResult

    End Function

    ''' <summary>
    ''' Builds the same payload as sendDigitalScontrino and posts it to the payment endpoint of the
    ''' same service. On failure it returns False with only postData's own transport message.
    ''' </summary>
    Public Function sendDigitalPayment(ByRef oTableArticoli As DataTable,
                                   ByRef nIDPagamento As Long,
                                   ByVal dtPagamenti As DataTable,
                                   ByVal nNumeroDocumento As Long,
                                   ByVal sEmail As String,
                                   ByVal sTelefono As String,
                                   Optional ByVal sGuidDoc As String = "") As Boolean

        Dim bolResult As Boolean = True
        Dim sGuidData As String = Guid.NewGuid.ToString
        Dim oItemKiosk As String = String.Empty
        Dim oPagamenti As String = String.Empty
        Dim m_Url As String
        Dim oDict As Dictionary(Of String, Object)
        Dim nTotaleProdotti As Decimal = 0
        If sGuidDoc <> String.Empty Then
            sGuidData = sGuidDoc
        End If
        ' carico lista articoli kiosk
        For Each r As DataRow In oTableArticoli.Rows
            oItemKiosk &= r.Item("id_art").ToString & ";" & r.Item("quantita").ToString & ";" & r.Item("prodotto").ToString & ";" & FormatCurrency(r.Item("prezzo").ToString, 2) & vbCrLf
            nTotaleProdotti += r.Item("importo")
        Next
        ' aggiungo il pagamento utilizzzato
        If Not dtPagamenti Is Nothing Then
            For Each oRow As DataRow In dtPagamenti.Rows
                oPagamenti &= oRow.Item("descrizione").ToString & ";" & FormatCurrency(oRow.Item("totale").ToString, 2) & vbCrLf
            Next
        End If


        If oPagamenti = String.Empty Then
            oPagamenti = getPagamento(nIDPagamento) & ";" & FormatCurrency(nTotaleProdotti, 2)
        End If
        ' lista pagamenti
        oDict = New Dictionary(Of String, Object)
        oDict.Add("guid", sGuidData)
        oDict.Add("partita_iva", m_azienda_piva)
        oDict.Add("ragione_sociale", m_azienda_nome)
        oDict.Add("indirizzo", m_azienda_indirizzo & ";" & m_azienda_cap & " " & m_azienda_citta & " (" & m_azienda_provincia & ")")
        oDict.Add("data_documento", Now())
        oDict.Add("numero_documento", nNumeroDocumento)

        oDict.Add("item_documento", oItemKiosk)
        oDict.Add("pagamenti_documento", oPagamenti)
        oDict.Add("importo", FormatCurrency(nTotaleProdotti, 2))
        oDict.Add("utente", "KIOSK - " & m_azienda_nome.ToUpper)
        oDict.Add("email", sEmail)
        oDict.Add("telefono", sTelefono)
        m_Url = "https://receipts.example/api/SendDigitalPos"
        bolResult = postData(m_Url, oDict, False, True, , True)

        Return bolResult

    End Function


End Module
