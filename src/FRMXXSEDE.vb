#Region " Imports "
Imports System.ComponentModel
Imports SytaVan.CLDP
Imports SytaVan.CLEW
Imports SytaVan.CLFR
Imports SytaVan.CLLE
Imports SytaVan.CLNS
Imports SytaVan.CLRU
Imports SytaVan.FRMXXLOGP
Imports SytaVan.CLCO
Imports SytaVan.CLXX
Imports System.Data.OleDb
Imports SytaVan.BEXXWMAI.CLEXXWMAI

#End Region

Partial Public Class FRMXXSEDE
	Inherits FRM__CHIL

#Region "Dichiarazioni"

       Public strAnno As String
       Public oPar As CLDP.CLE__CLDP
       Public oCleWmai As CLEXXWMAI
       ''' <summary>
       ''' The three tables and their binding sources are created with the form, so code that
       ''' touches them never meets Nothing, even before any data is loaded. There is one pair for
       ''' each tab: operators, account contacts and leads.
       ''' </summary>
       Public dttSedeOp As New DataTable
       Public dttSedeCont As New DataTable
       Public dttSedeLead As New DataTable
       Public dcSedeOp As New BindingSource
       Public dcSedeCont As New BindingSource
       Public dcSedeLead As New BindingSource
       Public strDittaInUso As String
	Public strTipo As String
	Public strSelezionati As String
	''' <summary>
	''' Starts as False, so a caller reading it after the window closes gets False unless it was
	''' set during the session.
	''' </summary>
	Public bOk As Boolean = False
#End Region

       ''' <summary>
       ''' DebuggerNonUserCode makes the debugger step over this constructor when Just My Code is
       ''' enabled.
       ''' </summary>
       <System.Diagnostics.DebuggerNonUserCode()>
       Public Sub New()
       End Sub

#Region "Designer"
       Public WithEvents tsControl As CLFR.SOLNONEXTabControl
       Public WithEvents tsOperat As CLFR.SOLNONEXTabPage
       Public WithEvents lbOperat As CLFR.SOLNONEXLabel
       Public WithEvents tsConto As CLFR.SOLNONEXTabPage
       Public WithEvents tsLead As CLFR.SOLNONEXTabPage
       Public WithEvents lbCognome As CLFR.SOLNONEXLabel
       Public WithEvents lbNome As CLFR.SOLNONEXLabel
       Public WithEvents ckOttimistico As CLFR.SOLNONEXCheckBox
       Public WithEvents grvOperat As CLFR.SOLNONEXGridView
       Public WithEvents grOperat As CLFR.SOLNONEXGrid
       Public WithEvents lbNomeConto As CLFR.SOLNONEXLabel
       Public WithEvents lbCognomeConto As CLFR.SOLNONEXLabel
       Public WithEvents lbConto As CLFR.SOLNONEXLabel
       Public WithEvents lbLead As CLFR.SOLNONEXLabel
       Public WithEvents lbNomeLead As CLFR.SOLNONEXLabel
       Public WithEvents lbCognomeLead As CLFR.SOLNONEXLabel
       Public WithEvents grConto As CLFR.SOLNONEXGrid
       Public WithEvents grvConto As CLFR.SOLNONEXGridView
       Public WithEvents lbDesconto As CLFR.SOLNONEXLabel
       Public WithEvents edConto As SOLNONEXTextBoxNum
       Public WithEvents lbDesLead As CLFR.SOLNONEXLabel
       Public WithEvents edLead As SOLNONEXTextBoxNum
       Public WithEvents grLead As CLFR.SOLNONEXGrid
       Public WithEvents grvLead As CLFR.SOLNONEXGridView
       Public WithEvents pnLead As CLFR.SOLNONEXPanel
       Public WithEvents pnConto As CLFR.SOLNONEXPanel
       Public WithEvents pnOperat As CLFR.SOLNONEXPanel
       Public WithEvents edNome As CLFR.SOLNONEXTextBoxStr
       Public WithEvents edCognome As CLFR.SOLNONEXTextBoxStr
       Public WithEvents edOperat As CLFR.SOLNONEXTextBoxStr
       Public WithEvents edNomeConto As CLFR.SOLNONEXTextBoxStr
       Public WithEvents edCognomeConto As CLFR.SOLNONEXTextBoxStr
       Public WithEvents edNomeLead As CLFR.SOLNONEXTextBoxStr
       Public WithEvents edCognomeLead As CLFR.SOLNONEXTextBoxStr
       Public WithEvents cmdDeseleziona As CLFR.SOLNONEXButton
       Public WithEvents cmdSeleziona As CLFR.SOLNONEXButton
       Public WithEvents lbDesRuoloLead As CLFR.SOLNONEXLabel
       Public WithEvents edRuoloLead As SOLNONEXTextBoxStr
       Public WithEvents lbRuoloLead As CLFR.SOLNONEXLabel
       Public WithEvents lbDesRuoloCont As CLFR.SOLNONEXLabel
       Public WithEvents edRuoloCont As SOLNONEXTextBoxStr
       Public WithEvents lbRuoloCont As CLFR.SOLNONEXLabel
       Public WithEvents lbDesRuoloOp As CLFR.SOLNONEXLabel
       Public WithEvents edRuoloOp As SOLNONEXTextBoxStr
       Public WithEvents lbRuoloOp As CLFR.SOLNONEXLabel
       Public WithEvents pnContoTop As CLFR.SOLNONEXPanel
       Public WithEvents pnLeadTop As CLFR.SOLNONEXPanel
       Public WithEvents pnOperatTop As CLFR.SOLNONEXPanel

#Region "Inizializzazione Componenti W.F."

       'Required by the Windows Form Designer
       Private components As System.ComponentModel.IContainer

       <System.Diagnostics.DebuggerNonUserCode()>
       Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
           ' When called with disposing False (from finalization), only the base class runs,
           ' because other managed objects may already have been finalized.
           If disposing Then
               ' components stays Nothing if no designer-managed component was ever added, so
               ' this check avoids a null reference on disposal.
               If (Not components Is Nothing) Then
                   components.Dispose()
               End If
           End If
           ' Base disposal always runs, whichever path is taken, and only after the owned
           ' components have been released.
           MyBase.Dispose(disposing)
       End Sub

       Public WithEvents pnGrid As CLFR.SOLNONEXPanel
       Public WithEvents pnBottom As CLFR.SOLNONEXPanel
       Public WithEvents pnRight As CLFR.SOLNONEXPanel
       Public WithEvents lbAggiunti As CLFR.SOLNONEXLabel
       Public WithEvents edAggiunti As CLFR.SOLNONEXTextBoxStr
       Public WithEvents cmdConferma As CLFR.SOLNONEXButton
       Public WithEvents cmdAggiungi As CLFR.SOLNONEXButton
       Public WithEvents cmdAnnulla As CLFR.SOLNONEXButton
       Public WithEvents cmdRicerca As CLFR.SOLNONEXButton

       ''' <summary>
       ''' The grid columns are also created with the form, so every column reference can be used
       ''' as soon as the form is constructed.
       ''' </summary>
       Public WithEvents og_email As New CLFR.SOLNONEXGridColumn
       Public WithEvents og_coperat As New CLFR.SOLNONEXGridColumn
       Public WithEvents og_descont As New CLFR.SOLNONEXGridColumn
       Public WithEvents og_descont2 As New CLFR.SOLNONEXGridColumn
       Public WithEvents xx_email As New CLFR.SOLNONEXGridColumn
       Public WithEvents an_conto As New CLFR.SOLNONEXGridColumn
       Public WithEvents an_descr1 As New CLFR.SOLNONEXGridColumn
       Public WithEvents xx_descont As New CLFR.SOLNONEXGridColumn
       Public WithEvents xx_descont2 As New CLFR.SOLNONEXGridColumn
       Public WithEvents xx_email1 As New CLFR.SOLNONEXGridColumn
       Public WithEvents le_codlead As New CLFR.SOLNONEXGridColumn
       Public WithEvents le_descr1 As New CLFR.SOLNONEXGridColumn
       Public WithEvents xx_descontle As New CLFR.SOLNONEXGridColumn
       Public WithEvents xx_descont2le As New CLFR.SOLNONEXGridColumn
       Public WithEvents xx_selle As New CLFR.SOLNONEXGridColumn
       Public WithEvents xx_sel As New CLFR.SOLNONEXGridColumn
       Public WithEvents xx_selan As New CLFR.SOLNONEXGridColumn
       Public WithEvents og_codruaz As New CLFR.SOLNONEXGridColumn
       Public WithEvents xx_desruaz As New CLFR.SOLNONEXGridColumn
       Public WithEvents xx_desruazl As New CLFR.SOLNONEXGridColumn
       Public WithEvents xx_desruazc As New CLFR.SOLNONEXGridColumn
       Public WithEvents xx_codruaz As New CLFR.SOLNONEXGridColumn
       Public WithEvents xx_codruaz2 As New CLFR.SOLNONEXGridColumn

#End Region

#End Region

   End Class
