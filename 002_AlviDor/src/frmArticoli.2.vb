' Defines form state fields, builds the designer controls in the constructor, and on dispose
' releases the component container before the base form cleans up.
Partial Public Class frmArticoli
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private clsControllaCampi As New clsValidateDati
    Public m_id_cat_select As Long = 0
    Public m_id_sca_select As Long = 0
    Public m_save_closing As Boolean = False
    Public m_save_last_id As Long = 0
    Public m_menu_guidato As Integer = 0
    Private mFirstOpen As Boolean = False
    Private m_modified As Boolean = False
    Private nListinoDecimal As Integer = 2
    Private m_RegFotoArticoli As New DataTable

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on explicit disposal, not finalization, and only if the
        ' designer created the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
