-- AlviDor database schema (T-SQL, SQL Server).
-- The tables and columns that the code in 002_AlviDor/src reads and writes, taken from its SQL
-- strings and its clsSqlDB calls, with the code's own names and spellings. Nothing else.
-- Every table keyed by id_sys has it as IDENTITY: clsSqlDB reads a new row's id back with
-- SELECT max(id_sys). The code names tables in mixed case (articoli, Articoli, stampanti ...),
-- so the database needs a case-insensitive collation (the SQL Server default).
-- Dates are sent as culture text (Today -> "dd/MM/yyyy" under Italian settings) into datetime
-- columns, so the login's language / DATEFORMAT must match the app's culture.
-- The file is UTF-8 (table Attività); no GO needed.

CREATE TABLE Articoli (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    codice nvarchar(255) NULL,
    barcode nvarchar(255) NULL,
    ProgressivoEdicola nvarchar(255) NULL,
    articolo nvarchar(255) NULL,
    articolo_en nvarchar(255) NULL,
    articolo_de nvarchar(255) NULL,
    articolo_fr nvarchar(255) NULL,
    articolo_es nvarchar(255) NULL,
    descrizione nvarchar(max) NULL,
    descrizione_en nvarchar(max) NULL,
    descrizione_de nvarchar(max) NULL,
    descrizione_fr nvarchar(max) NULL,
    descrizione_es nvarchar(max) NULL,
    allergeni nvarchar(max) NULL,
    Um nvarchar(255) NULL,
    categoria nvarchar(255) NULL,
    id_cat int NULL,
    id_sca int NULL,
    posizione int NULL,
    PreferitiTipo int NULL,
    Preferiti int NULL,
    GestioneMagazzino int NULL,
    TakeAway int NULL,
    iva int NULL,
    ivaA int NULL,
    prezzoA decimal(18,5) NULL,
    Listino1 decimal(18,4) NULL,
    Listino2 decimal(18,4) NULL,
    Listino3 decimal(18,4) NULL,
    Listino4 decimal(18,4) NULL,
    Listino5 decimal(18,4) NULL,
    visibile bit NULL,
    visibile_cliente int NULL,
    Sincronizza int NULL,
    richiedi_quantita int NULL,
    QntScortaMinima decimal(18,4) NULL,
    Disponibilita decimal(18,4) NULL,
    DisponibilitaGiornaliera decimal(18,4) NULL,
    reparto_fiscale int NULL,
    Note nvarchar(max) NULL,
    StampanteReparto int NULL,
    StampanteReparto2 int NULL,
    StampanteReparto3 int NULL,
    MenuGiorno int NULL,
    MenuGiornoPrezzoFisso int NULL,
    DataModifica datetime NULL,
    Cantina nvarchar(255) NULL,
    Regione nvarchar(255) NULL,
    Annata int NULL,
    TempoProduzione int NULL,
    id_for int NULL,
    CodiceFornitore nvarchar(255) NULL,
    ControllaPrezzoZero bit NULL,
    TipoScadenza int NULL,
    YouCanEatCountPranzo int NULL,
    YouCanEatCount int NULL,
    Peso decimal(18,4) NULL,
    GuidArticolo nvarchar(255) NULL,
    CellBackColor int NULL,
    CellForeColor int NULL
);

-- Top categories have id_rif 0; subcategories point at their parent.
CREATE TABLE Categorie (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    id_rif int NULL,
    Descrizione nvarchar(255) NULL,
    descrizione_en nvarchar(255) NULL,
    descrizione_de nvarchar(255) NULL,
    descrizione_fr nvarchar(255) NULL,
    descrizione_es nvarchar(255) NULL,
    Visibile bit NULL,
    Monitor_Comande int NULL,
    Posizione int NULL,
    id_rep int NULL,
    Centro_Costo nvarchar(255) NULL,
    Gestione_Magazzino bit NULL
);

-- stato is the column that frmKHome/frmHome updateDatabase adds to an older database.
CREATE TABLE Categorie_Varianti (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    id_cat int NULL,
    id_art int NULL,
    tipo nvarchar(255) NULL,
    gruppo nvarchar(255) NULL,
    descrizione nvarchar(255) NULL,
    prezzo decimal(18,4) NULL,
    prezzo_meno decimal(18,4) NULL,
    prezzo_con decimal(18,4) NULL,
    prezzo_senza decimal(18,4) NULL,
    sconto decimal(18,4) NULL,
    posizione int NULL,
    colore nvarchar(255) NULL,
    id_dis int NULL,
    quantita decimal(18,4) NULL,
    menu_gratis int NULL,
    codice nvarchar(255) NULL,
    stato int NULL DEFAULT (1)
);

-- Bill of materials / removable ingredients: id_rif is the parent article, id_art the component.
CREATE TABLE Articoli_Legami_Scarico (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    id_rif int NULL,
    id_art int NULL,
    quantita decimal(18,4) NULL,
    prezzo decimal(18,5) NULL,
    prezzo_meno decimal(18,4) NULL,
    cassa int NULL
);

-- Menu rows: id_rif is the menu article, id_art the article offered in group Gruppo.
CREATE TABLE Articoli_Menu_Giorno (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    id_rif int NULL,
    id_art int NULL,
    Gruppo nvarchar(255) NULL,
    Posizione int NULL,
    PrezzoMenu decimal(18,4) NULL,
    Turno int NULL,
    TurnoStampa int NULL,
    Facoltativo int NULL,
    Nota int NULL,
    SceltaMin int NULL
);

CREATE TABLE Articoli_Foto (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    id_art int NULL,
    id_var int NULL,
    img_foto image NULL
);

CREATE TABLE Articoli_Barcode (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    id_art int NULL,
    Barcode nvarchar(255) NULL,
    Quantita decimal(18,5) NULL
);

CREATE TABLE Fornitori (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    RagioneSociale nvarchar(255) NULL
);

CREATE TABLE Fornitori_Codici (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    id_art int NULL,
    id_for int NULL,
    barcode nvarchar(255) NULL,
    quantita decimal(18,4) NULL
);

CREATE TABLE Magazzino_Articoli (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    Tipo nvarchar(255) NULL,
    data datetime NULL,
    tab_rif nvarchar(255) NULL,
    Id_rif int NULL,
    id_art int NULL,
    destinatario nvarchar(255) NULL,
    prezzoA decimal(18,5) NULL,
    prezzoV decimal(18,4) NULL,
    quantita decimal(18,4) NULL,
    scadenza datetime NULL,
    progressivo nvarchar(255) NULL,
    TipoMovimento nvarchar(255) NULL,
    id_art_db int NULL,
    Reso bit NULL,
    Note nvarchar(255) NULL
);

-- Department printers (reparti).
CREATE TABLE Stampanti (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    numero int NULL,
    reparto nvarchar(255) NULL,
    stampante nvarchar(255) NULL,
    IdStampanteControllo int NULL,
    com nvarchar(255) NULL,
    ip nvarchar(255) NULL,
    fontsize nvarchar(255) NULL,
    StampaRiepilogativa int NULL,
    Note nvarchar(255) NULL,
    IdDeviazione int NULL
);

CREATE TABLE Sale (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    nome nvarchar(255) NULL
);

-- stato: 'L' free, 'O' occupied.
CREATE TABLE Tavoli (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    id_sal int NULL,
    Codice nvarchar(255) NULL,
    nome nvarchar(255) NULL,
    stato nvarchar(255) NULL,
    Asporto bit NULL,
    coperti int NULL,
    id_pre int NULL,
    id_del int NULL,
    prenotazione_tipo nvarchar(255) NULL,
    prenotazione_nome nvarchar(255) NULL,
    prenotazione_persone nvarchar(255) NULL,
    prenotazione_data nvarchar(255) NULL,
    prenotazione_ora nvarchar(255) NULL,
    prenotazione_indirizzo nvarchar(255) NULL,
    prenotazione_cap nvarchar(255) NULL,
    prenotazione_citta nvarchar(255) NULL,
    prenotazione_provincia nvarchar(255) NULL,
    prenotazione_telefono nvarchar(255) NULL,
    tag_nominativo nvarchar(255) NULL,
    note nvarchar(255) NULL,
    ora nvarchar(255) NULL,
    turno_count int NULL,
    password nvarchar(255) NULL,
    tavolo_autorizzato int NULL,
    tavolo_importo decimal(18,4) NULL
);

CREATE TABLE Tavoli_Pagamenti (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    id_tav int NULL
);

CREATE TABLE Tavoli_Ordini (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    id_tav int NULL,
    id_cam int NULL,
    Progressivo_Giornaliero int NULL,
    data datetime NULL,
    ora nvarchar(255) NULL,
    ClientGuid nvarchar(255) NULL,
    FidelityCard nvarchar(255) NULL,
    id_asp int NULL,
    Tipo_Asporto nvarchar(255) NULL,
    Note nvarchar(255) NULL,
    Stato nvarchar(255) NULL
);

-- id_art -1 marks modifier/marker rows, -2 the discount row.
CREATE TABLE Tavoli_Ordini_Articoli (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    id_ord int NULL,
    id_art int NULL,
    id_rep int NULL,
    articolo nvarchar(255) NULL,
    quantita int NULL,
    quantitaScarico int NULL,
    prezzo decimal(18,4) NULL,
    importo decimal(18,4) NULL,
    MenuGiorno int NULL,
    Turno int NULL,
    variante bit NULL,
    note nvarchar(255) NULL,
    posizione int NULL,
    DataComanda datetime NULL,
    stampa int NULL,
    pagato int NULL,
    StatoComanda nvarchar(255) NULL
);

-- ChiusuraCassa 0 means "not yet in a cash closure": the kiosk never writes it, while the next
-- receipt number and the closure select on ChiusuraCassa=0. The kiosk never writes
-- SplitPayment either, and frmScontrino reads it into a Boolean.
CREATE TABLE Documenti (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    id_cassa int NULL,
    tipoDocumento nvarchar(255) NULL,
    tipoPagamento int NULL,
    Pagato bit NULL,
    Corrispettivo decimal(18,4) NULL,
    Imponibile decimal(18,4) NULL,
    Aliquota decimal(18,4) NULL,
    Iva decimal(18,4) NULL,
    Coperti int NULL,
    Totale decimal(18,4) NULL,
    Note nvarchar(255) NULL,
    id_usr int NULL,
    data datetime NULL,
    ora nvarchar(255) NULL,
    numero int NULL,
    Registro nvarchar(255) NULL,
    id_cli int NULL,
    id_for int NULL,
    id_pre int NULL,
    id_tav int NULL,
    asporto bit NULL,
    ChiusuraCassa int NOT NULL DEFAULT 0,
    ChiusuraCassaData datetime NULL,
    GuidCloud nvarchar(255) NULL,
    GuidRicevutaFiscale nvarchar(255) NULL,
    SplitPayment bit NOT NULL DEFAULT 0,
    sdi_stato nvarchar(255) NULL,
    sdi_data datetime NULL,
    sdi_uuid nvarchar(255) NULL,
    ecr_result nvarchar(255) NULL
);

CREATE TABLE Documenti_Item (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    id_rif int NULL,
    id_art int NULL,
    articolo nvarchar(255) NULL,
    quantita int NULL,
    prezzo decimal(18,4) NULL,
    importo decimal(18,4) NULL,
    variante bit NULL,
    note nvarchar(255) NULL
);

-- CodicePagamento is written as text and joined to Tipo_Pagamenti.Codice.
CREATE TABLE Documenti_Pagamenti (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    id_doc int NULL,
    CodicePagamento nvarchar(255) NULL,
    Importo decimal(18,4) NULL,
    Ticket bit NULL,
    TicketQnt int NULL,
    TicketCodiceRientro nvarchar(255) NULL
);

-- Read only. Codice is the payment code; Tipo 'P' marks payment rows; the row with
-- Driver 'CASHLOGY' carries the CashLogy address.
CREATE TABLE Tipo_Pagamenti (
    Codice int NULL,
    CodiceRT int NULL,
    Descrizione nvarchar(255) NULL,
    Tipo nvarchar(255) NULL,
    Posizione int NULL,
    Driver nvarchar(255) NULL,
    DriverPosIp nvarchar(255) NULL,
    DriverPosPort int NULL,
    DriverTerminalId nvarchar(255) NULL
);

CREATE TABLE Clienti (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    NTessera nvarchar(255) NULL,
    Cognome nvarchar(255) NULL,
    Nome nvarchar(255) NULL,
    indirizzo nvarchar(255) NULL,
    cap nvarchar(255) NULL,
    citta nvarchar(255) NULL,
    provincia nvarchar(255) NULL,
    PartitaIva nvarchar(255) NULL,
    CodFiscale nvarchar(255) NULL,
    CodiceUfficio nvarchar(255) NULL
);

-- Fidelity-card movements: credit = SUM(importo), points = SUM(punti).
CREATE TABLE Clienti_Movimenti (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    GuidMovimento nvarchar(255) NULL,
    id_cli int NULL,
    tipo nvarchar(255) NULL,
    data datetime NULL,
    importo decimal(18,4) NULL,
    punti int NULL
);

-- Company data for receipt headers.
CREATE TABLE [Attività] (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    IntestazioneStampa nvarchar(255) NULL,
    Ragione nvarchar(255) NULL,
    intestatario nvarchar(255) NULL,
    Indirizzo nvarchar(255) NULL,
    Cap nvarchar(255) NULL,
    Citta nvarchar(255) NULL,
    Provincia nvarchar(255) NULL,
    Telefono nvarchar(255) NULL,
    PartitaIva nvarchar(255) NULL,
    Email nvarchar(255) NULL,
    Web nvarchar(255) NULL
);

CREATE TABLE Utenti (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    Utente nvarchar(255) NULL,
    tipo nvarchar(255) NULL,
    cognome nvarchar(255) NULL,
    nome nvarchar(255) NULL
);

CREATE TABLE Casse (
    id_sys int IDENTITY(1,1) PRIMARY KEY,
    Cassa nvarchar(255) NULL,
    Stato int NULL
);
