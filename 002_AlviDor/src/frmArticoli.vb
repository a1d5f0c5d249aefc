Imports System.Data.OleDb
Imports System.Management
Imports System.Drawing.Printing
Imports System.IO.Ports 'RS232
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmArticoli
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents makes each control or column reachable across the assembly and lets any
    ''' method of this class subscribe to its events with a Handles clause; each of these fields
    ''' stays Nothing until it is assigned.
    ''' </summary>
    Friend WithEvents bar_quantita As DataGridViewTextBoxColumn
    Friend WithEvents bar_data As DataGridViewTextBoxColumn
    Friend WithEvents txtQuantitaF As TextBox
    Friend WithEvents Label11 As Label
    ''' <summary>
    ''' Column fields exist apart from any grid, so a column shows only once it is added to a
    ''' DataGridView's Columns collection, and one column instance cannot belong to two grids at
    ''' once.
    ''' </summary>
    Friend WithEvents for_id As DataGridViewTextBoxColumn
    Friend WithEvents for_barcode As DataGridViewTextBoxColumn
    Friend WithEvents QuantitaF As DataGridViewTextBoxColumn
    Friend WithEvents for_anagrafica As DataGridViewTextBoxColumn
    Friend WithEvents for_data As DataGridViewTextBoxColumn
    Friend WithEvents for_prezzo As DataGridViewTextBoxColumn
    Friend WithEvents lblStampaReparto3 As Label
    Friend WithEvents cmbStampanteReparto3 As ComboBox
    Friend WithEvents txtFoodCostMargine As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents txtFoodCostPer As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents btnFatture As Button
    Friend WithEvents btnRicercaBarcodeFornitore As Button
    ''' <summary>
    ''' Cells of an image column expect Image or Icon values rather than text, so values placed in
    ''' this column must already be images.
    ''' </summary>
    Friend WithEvents imgScelta As DataGridViewImageColumn
    Friend WithEvents id_sys As DataGridViewTextBoxColumn
    Friend WithEvents id_art As DataGridViewTextBoxColumn
    Friend WithEvents Descrizione As DataGridViewTextBoxColumn
    Friend WithEvents Um As DataGridViewTextBoxColumn
    Friend WithEvents PrezzoMeno As DataGridViewTextBoxColumn
    Friend WithEvents Prezzo As DataGridViewTextBoxColumn
    ''' <summary>
    ''' A check box column's cells hold their checked state as a Boolean by default, so code reading
    ''' Cassa values should test or convert them as Booleans rather than compare them with strings.
    ''' </summary>
    Friend WithEvents Cassa As DataGridViewCheckBoxColumn
    Friend WithEvents Quantita As DataGridViewTextBoxColumn
    ''' <summary>
    ''' The accented à is part of this name too, so code must use it exactly as spelled here.
    ''' </summary>
    Friend WithEvents txtDisponibilitàGiornaliera As TextBox
    Friend WithEvents Label14 As Label
    ''' <summary>
    ''' A TextBox's Text is always a String, so values typed into these boxes need parsing before
    ''' any arithmetic, and empty text must be handled before conversion.
    ''' </summary>
    Friend WithEvents txtYouCanEatCountPranzo As TextBox
    Friend WithEvents lblYouCanEatCountPranzo As Label
    Friend WithEvents btnValoriNutrizionali As Button
    Friend WithEvents txtYouCanEatCountCena As TextBox
    Friend WithEvents lblYouCanEatCountCena As Label
    Friend WithEvents id_mov As DataGridViewTextBoxColumn
    Friend WithEvents Tipo As DataGridViewTextBoxColumn
    Friend WithEvents Movimento As DataGridViewTextBoxColumn
    Friend WithEvents Note As DataGridViewTextBoxColumn
    Friend WithEvents Data As DataGridViewTextBoxColumn
    Friend WithEvents PrezzoA As DataGridViewTextBoxColumn
    Friend WithEvents PrezzoV As DataGridViewTextBoxColumn
    Friend WithEvents ImportoV As DataGridViewTextBoxColumn
    Friend WithEvents mov_um As DataGridViewTextBoxColumn
    Friend WithEvents QuantitaMagazzino As DataGridViewTextBoxColumn
    ''' <summary>
    ''' Renaming or removing any of these fields breaks every Handles clause that names it, because
    ''' Handles needs a matching WithEvents field in the class to compile.
    ''' </summary>
    Friend WithEvents btnListino As Button
    Friend WithEvents txtPeso As TextBox
    Friend WithEvents lblPeso As Label

    ''' <summary>
    ''' Dim at class level declares a Private field, which starts at 0.
    ''' </summary>
    Dim id_foto As Long



End Class
