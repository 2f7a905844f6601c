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

       ''' <summary>
       ''' strAnno and the other String fields have no initializer, so they start as Nothing rather
       ''' than an empty string. VB's = and &amp; operators treat Nothing as empty, but calling a
       ''' String method such as Trim or Length on an unassigned field throws
       ''' NullReferenceException.
       ''' </summary>
       Public strAnno As String
       ''' <summary>
       ''' oPar and oCleWmai have no initializer, so unlike the tables and binding sources below
       ''' they stay Nothing until something assigns them.
       ''' </summary>
       Public oPar As CLE__CLDP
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
       ''' The debugger steps over this constructor. Its body is empty, but VB still calls the base
       ''' FRM__CHIL constructor first and then runs every field initializer in the class, so the
       ''' three tables, the three binding sources and all the grid columns exist once New returns.
       ''' </summary>
       <System.Diagnostics.DebuggerNonUserCode()>
       Public Sub New()
       End Sub

#Region "Designer"
       ''' <summary>
       ''' The controls are declared WithEvents so that methods in the class can handle their events
       ''' through Handles clauses. Assigning a new control to one of these fields moves those
       ''' handlers from the old instance to the new one. Until a field is assigned it is Nothing,
       ''' and any Handles method tied to it never fires.
       ''' </summary>
       Public WithEvents tsControl As NTSTabControl
       Public WithEvents tsOperat As NTSTabPage
       Public WithEvents lbOperat As NTSLabel
       Public WithEvents tsConto As NTSTabPage
       Public WithEvents tsLead As NTSTabPage
       Public WithEvents lbCognome As NTSLabel
       Public WithEvents lbNome As NTSLabel
       Public WithEvents ckOttimistico As NTSCheckBox
       Public WithEvents grvOperat As NTSGridView
       Public WithEvents grOperat As NTSGrid
       Public WithEvents lbNomeConto As NTSLabel
       Public WithEvents lbCognomeConto As NTSLabel
       Public WithEvents lbConto As NTSLabel
       Public WithEvents lbLead As NTSLabel
       Public WithEvents lbNomeLead As NTSLabel
       Public WithEvents lbCognomeLead As NTSLabel
       Public WithEvents grConto As NTSGrid
       Public WithEvents grvConto As NTSGridView
       Public WithEvents lbDesconto As NTSLabel
       Public WithEvents edConto As NTSTextBoxNum
       Public WithEvents lbDesLead As NTSLabel
       Public WithEvents edLead As NTSTextBoxNum
       Public WithEvents grLead As NTSGrid
       Public WithEvents grvLead As NTSGridView
       Public WithEvents pnLead As NTSPanel
       Public WithEvents pnConto As NTSPanel
       Public WithEvents pnOperat As NTSPanel
       Public WithEvents edNome As NTSTextBoxStr
       Public WithEvents edCognome As NTSTextBoxStr
       Public WithEvents edOperat As NTSTextBoxStr
       Public WithEvents edNomeConto As NTSTextBoxStr
       Public WithEvents edCognomeConto As NTSTextBoxStr
       Public WithEvents edNomeLead As NTSTextBoxStr
       Public WithEvents edCognomeLead As NTSTextBoxStr
       Public WithEvents cmdDeseleziona As NTSButton
       Public WithEvents cmdSeleziona As NTSButton
       Public WithEvents lbDesRuoloLead As NTSLabel
       Public WithEvents edRuoloLead As NTSTextBoxStr
       Public WithEvents lbRuoloLead As NTSLabel
       Public WithEvents lbDesRuoloCont As NTSLabel
       Public WithEvents edRuoloCont As NTSTextBoxStr
       Public WithEvents lbRuoloCont As NTSLabel
       Public WithEvents lbDesRuoloOp As NTSLabel
       Public WithEvents edRuoloOp As NTSTextBoxStr
       Public WithEvents lbRuoloOp As NTSLabel
       Public WithEvents pnContoTop As NTSPanel
       Public WithEvents pnLeadTop As NTSPanel
       Public WithEvents pnOperatTop As NTSPanel

#Region "Inizializzazione Componenti W.F."

       'Required by the Windows Form Designer
       Private components As System.ComponentModel.IContainer

       ''' <summary>
       ''' The debugger steps over this override as well, just as it does over the constructor.
       ''' </summary>
       <System.Diagnostics.DebuggerNonUserCode()>
       Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
           ' disposing is True only for an explicit Dispose call. On the finalizer path it is
           ' False, and the contained components, which may already have been finalized, are left
           ' alone.
           If disposing Then
               ' The container is Nothing when no component was ever added to it, so this check
               ' keeps Dispose from throwing in that case.
               If (Not components Is Nothing) Then
                   components.Dispose()
               End If
           End If
           ' The base form's Dispose runs on both paths and after the components are released. It
           ' therefore still gets its own cleanup when disposing is False.
           MyBase.Dispose(disposing)
       End Sub

       ''' <summary>
       ''' These panels, the label, the text box and the buttons have no initializer either, so each
       ''' one is Nothing until assigned. Code that reads one before then throws
       ''' NullReferenceException.
       ''' </summary>
       Public WithEvents pnGrid As NTSPanel
       Public WithEvents pnBottom As NTSPanel
       Public WithEvents pnRight As NTSPanel
       Public WithEvents lbAggiunti As NTSLabel
       Public WithEvents edAggiunti As NTSTextBoxStr
       Public WithEvents cmdConferma As NTSButton
       Public WithEvents cmdAggiungi As NTSButton
       Public WithEvents cmdAnnulla As NTSButton
       Public WithEvents cmdRicerca As NTSButton

       ''' <summary>
       ''' Unlike the controls above, every grid column is created with New at declaration. Each
       ''' column therefore exists as soon as the form is constructed and can be set up or added to
       ''' a grid view before any rows are loaded into the tables.
       ''' </summary>
       Public WithEvents og_email As New NTSGridColumn
       Public WithEvents og_coperat As New NTSGridColumn
       Public WithEvents og_descont As New NTSGridColumn
       Public WithEvents og_descont2 As New NTSGridColumn
       Public WithEvents xx_email As New NTSGridColumn
       Public WithEvents an_conto As New NTSGridColumn
       Public WithEvents an_descr1 As New NTSGridColumn
       Public WithEvents xx_descont As New NTSGridColumn
       Public WithEvents xx_descont2 As New NTSGridColumn
       Public WithEvents xx_email1 As New NTSGridColumn
       Public WithEvents le_codlead As New NTSGridColumn
       Public WithEvents le_descr1 As New NTSGridColumn
       Public WithEvents xx_descontle As New NTSGridColumn
       Public WithEvents xx_descont2le As New NTSGridColumn
       Public WithEvents xx_selle As New NTSGridColumn
       Public WithEvents xx_sel As New NTSGridColumn
       Public WithEvents xx_selan As New NTSGridColumn
       Public WithEvents og_codruaz As New NTSGridColumn
       Public WithEvents xx_desruaz As New NTSGridColumn
       Public WithEvents xx_desruazl As New NTSGridColumn
       Public WithEvents xx_desruazc As New NTSGridColumn
       Public WithEvents xx_codruaz As New NTSGridColumn
       Public WithEvents xx_codruaz2 As New NTSGridColumn

#End Region

#End Region

   End Class
