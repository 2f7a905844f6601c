Imports System.Web
Imports System.IO.Path
Imports TDBFunctions

Imports mshtml

Imports BasicFunctions.VBUtils
Imports BasicFunctions.BasicFunctions
Imports BasicFunctions.VbCollection
Imports BasicFunctions.TypeConstant
Imports BasicFunctions.Indexers

Imports BaseApplication.DataBaseFunctions

Imports SytaVan.NTSCore
Imports SytaVan.CPAzienda

Imports SytaVan.NTSCompEnum.NTSToolBarTagEnum

Imports BasicFunctions.WinFinder
Imports NTSModuleCzoo

Partial Class NTSXXWMAI
	Inherits NTSUserControl

#Region "Variabili"

#Region "NTSBarButtonItem"
	Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents tlbCancella As NTSBarButtonItem
    Public WithEvents tlbRipristina As NTSBarButtonItem
#End Region

#Region "NTSPanel"
    Public WithEvents pnMessaggio As NTSPanel
    ''' <summary>
    ''' When CLN__STD.IsBis() is False, AllegaFile fills this panel with an icon and a name label
    ''' for each attachment, laid out left to right, and adds 23 to its height each time a pair has
    ''' to start a new row.
    ''' </summary>
    Public WithEvents pnAllegati As NTSPanel
#End Region

#Region "NTSTextBoxStr"
    ''' <summary>
    ''' edCcn, edCc and edA each have a KeyDown handler that catches Ctrl+V and appends the result
    ''' of ElaboraDestCtrlV, so a plain paste never reaches these boxes.
    ''' </summary>
    Public WithEvents edCcn As NTSTextBoxStr
    Public WithEvents edCc As NTSTextBoxStr
    Public WithEvents edA As NTSTextBoxStr
#End Region

#Region "NTSXXEDEM"
    Public WithEvents ceEditor As NTSXXEDEM
#End Region

#Region "NTSCheckBox"
    Public WithEvents ckEm_richric As NTSCheckBox
    Public WithEvents ckEm_prior As NTSCheckBox
#End Region

#Region "NTSBarSubItem"
    Public WithEvents tlbStrumenti As NTSBarSubItem
#End Region

#Region "NTSBarMenuItem"
    Public WithEvents tlbHtml As NTSBarMenuItem
#End Region

#Region "NTSButton"
    Public WithEvents cmdAllegati As NTSButton
#End Region

#Region "NTSOpenFileDialog"
    Public WithEvents ofdAllegati As NTSOpenFileDialog
#End Region

#Region "NTSMemoBox"
    Public WithEvents edTesto As NTSMemoBox
#End Region

#Region "NTSComboBox"
    Public WithEvents cbEm_mitt As NTSComboBox
#End Region

#Region "NTSTextBoxStr"
    Public WithEvents edEm_oggetto As NTSTextBoxStr
#End Region

#Region "NTSLabel"
    Public WithEvents lbOggetto As NTSLabel
    Public WithEvents lbNotifica As NTSLabel
#End Region

#Region "NTSToolTipController"
    Public WithEvents ttController As NTSToolTipController
#End Region

#Region "NTSPanel"
    Public WithEvents pnInvio As NTSPanel
#End Region

#Region "NTSLabel"
    Public WithEvents lbStatus As NTSLabel
#End Region

#Region "NTSBarButtonItem"
    Public WithEvents tlbSalva As NTSBarButtonItem
#End Region

#Region "NTSWebBrowser"
    Public WithEvents wbTmp As NTSWebBrowser
#End Region

#Region "NTSButton"
    Public WithEvents cmdCcn As NTSButton
    Public WithEvents cmdCc As NTSButton
    Public WithEvents cmdA As NTSButton
#End Region

#Region "NTSPanel"
    Public WithEvents pnDest As NTSPanel
#End Region

#Region "NTSLabel"
    Public WithEvents lbPerContoDi As NTSLabel
#End Region

#Region "NTSComboBox"
    Public WithEvents cbEm_indrisp As NTSComboBox
    ''' <summary>
    ''' Its SelectedValueChanged handler lays out the reference area. The selected kind decides
    ''' which edEm_ key boxes and lbXx_ labels are shown or enabled, and whether pnDocu and pnCS are
    ''' shown.
    ''' </summary>
    Public WithEvents cbEm_tipork As NTSComboBox
#End Region

#Region "NTSLabel"
    Public WithEvents lbXx_codchia As NTSLabel
#End Region

#Region "NTSTextBoxNum"
    ''' <summary>
    ''' Shown and enabled only for kind "*". Every other kind that sets the key fields disables it.
    ''' </summary>
    Public WithEvents edEm_codchia As NTSTextBoxNum
#End Region

#Region "NTSTextBoxNum"
    ''' <summary>
    ''' Enabled only for kind "@", which also gives it the zoom flag.
    ''' </summary>
    Public WithEvents edEm_numrata As NTSTextBoxNum
#End Region

#Region "NTSLabel"
    Public WithEvents lbXx_numrata As NTSLabel
    Public WithEvents lbXx_descs As NTSLabel
    Public WithEvents lbXx_numcontr As NTSLabel
#End Region

#Region "NTSTextBoxNum"
    ''' <summary>
    ''' Two kinds share this box. "@" sets it up as an account lookup and "§" as a contract lookup,
    ''' each with its own label text. Its setup therefore follows whichever of the two was chosen
    ''' last.
    ''' </summary>
    Public WithEvents edEm_numcontr As NTSTextBoxNum
#End Region

#Region "NTSPanel"
    Public WithEvents pnDocu As NTSPanel
    ''' <summary>
    ''' Shown for kinds "@", "§" and "*", and hidden for the document kinds and for "-".
    ''' </summary>
    Public WithEvents pnCS As NTSPanel
    Public WithEvents pnTipo As NTSPanel
#End Region

#Region "NTSLabel"
    Public WithEvents lbAutoComp As NTSLabel
#End Region

#Region "NTSButton"
    ''' <summary>
    ''' Its click opens one of two modal dialogs, chosen by CLN__STD.IsBis(). Afterwards it may
    ''' reload the lists through RicaricaFitt and AbilitaDisabilitaCambioDitta.
    ''' </summary>
    Public WithEvents cmdRiferimenti As NTSButton
#End Region

#Region "NTSPanel"
    Public WithEvents pnFitt As NTSPanel
#End Region

#Region "NTSBarSubItem"
    Public WithEvents tlbGestRiferimenti As NTSBarSubItem
#End Region

#Region "NTSBarButtonItem"
    Public WithEvents tlbRimuovi As NTSBarButtonItem
#End Region

#Region "NTSListBox"
    Public WithEvents lsbProposta As NTSListBox
#End Region

#Region "NTSPanel"
    Public WithEvents pnToolbar As NTSPanel
#End Region

#Region "NTSLabel"
    Public WithEvents lbCollega As NTSLabel
    ''' <summary>
    ''' When CLN__STD.IsBis() is True, AllegaFile builds no icons. It only adds the path to
    ''' arAllegati and shows the new count in this label.
    ''' </summary>
    Public WithEvents lbAllegati As NTSLabel
#End Region

#Region "NTSLabel"
    Public WithEvents lbXx_codcamp As NTSLabel
#End Region

#Region "NTSTextBoxNum"
    Public WithEvents edEm_codcamp As NTSTextBoxNum
#End Region

#Region "NTSLabel"
    Public WithEvents lbCampagna As NTSLabel
#End Region

#End Region

End Class
