Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__LANG
Imports SytaVan.CLE__STDP
Imports SytaVan.CLUT_STRI
Imports DevExpress.XtraBars
Imports System.Web.UI
Imports mshtml
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports SytaVan.CLU__ENVT
Imports SytaVan.CLUT_VIEW
Imports SytaVan.CLUT_CGEN
Imports SytaVan.CLE__CLVA
Imports SytaVan.CLE__APPC
Partial Public Class NTSXXWMAI
  Inherits SytaVan.NTSUserControl

  Public oCleWmai As CLEXXWMAI
  Public oCallParams As CLE__CLDP
  ''' <summary>
  ''' Integer fields hold 0 until something assigns them, so code reading them must treat 0 as the
  ''' not-yet-set state.
  ''' </summary>
  Public lAltAll As Integer
  Public lDimAll As Integer
  Public lContatto As Integer
  ''' <summary>
  ''' Stays Nothing until assigned, so string operations on it need a prior assignment or a Nothing
  ''' check.
  ''' </summary>
  Public strFilePath As String
  Public oParent As FRM__CHIL
  ''' <summary>
  ''' Typed as the MSHTML COM interface, so the object behind it is reached through COM interop
  ''' rather than a managed HTML type.
  ''' </summary>
  Public docHTML As IHTMLDocument2
  Public lLead As Integer
  ''' <summary>
  ''' Stays Nothing until a table is assigned, so rows cannot be read before then.
  ''' </summary>
  Public dttProposto As DataTable

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base-class disposal run even if disposing the components
        ' throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), not during
            ' finalization, and only when the container was actually created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base class is disposed last, after this control's own components are gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means that assigning a new object to one of these fields moves any Handles-clause
    ''' event handlers onto that object.
    ''' </summary>
    Public WithEvents pnInfo As SytaVan.NTSPanel
    Public WithEvents pnTutto As SytaVan.NTSPanel
    Public WithEvents lbXx_nomemitt As SytaVan.NTSLabel
    Public WithEvents pnEmail As SytaVan.NTSPanel
    Public WithEvents pnCorpo As SytaVan.NTSPanel
    Public WithEvents pnInfoBus As SytaVan.NTSPanel
    Public WithEvents lbXx_attivita As SytaVan.NTSLabel

    Public WithEvents edEm_codcrac As SytaVan.NTSTextBoxNum
    Public WithEvents lbAttivita As SytaVan.NTSLabel
    Public WithEvents lbXx_offerta As SytaVan.NTSLabel
    Public WithEvents edEm_anno As SytaVan.NTSTextBoxNum
    Public WithEvents lbXx_anno As SytaVan.NTSLabel
    Public WithEvents edEm_vers As SytaVan.NTSTextBoxNum
    Public WithEvents lbXx_vers As SytaVan.NTSLabel
    Public WithEvents lbXx_numord As SytaVan.NTSLabel
    Public WithEvents edEm_numord As SytaVan.NTSTextBoxNum
    Public WithEvents edEm_serie As SytaVan.NTSTextBoxStr
    Public WithEvents lbXx_serie As SytaVan.NTSLabel
    Public WithEvents lbBarra As SytaVan.NTSLabel
    Public WithEvents ttLabel As System.Windows.Forms.ToolTip
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGestFile As SytaVan.NTSBarSubItem
    Public WithEvents tlbApriFile As SytaVan.NTSBarButtonItem
    Public WithEvents tlbTogliFile As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGestContatti As SytaVan.NTSBarSubItem
    Public WithEvents tlbModificaContatto As SytaVan.NTSBarButtonItem
    Public WithEvents tlbInviaAContatto As SytaVan.NTSBarButtonItem
    ''' <summary>
    ''' The four dock controls are the edges of the control where the DevExpress bar manager can
    ''' place its bars.
    ''' </summary>
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents lbXx_codoppo As SytaVan.NTSLabel
    Public WithEvents edEm_codoppo As SytaVan.NTSTextBoxNum
    Public WithEvents lbOppo As SytaVan.NTSLabel
    Public WithEvents cbCodditt As SytaVan.NTSComboBox
    Public WithEvents lbDitta As SytaVan.NTSLabel
    Public WithEvents tlbInvia As SytaVan.NTSBarButtonItem
End Class
