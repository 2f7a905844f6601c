' Sets up the control that edits an e-mail record held in the EMAILS table of dsWmai. The
' constructor keeps either ceEditor or the two labels lbAllegati and lbCollega, depending on
' CLN__STD.IsBis. InitControls then sets toolbar icons and field parameters, and Bindcontrols maps
' each control to an EMAILS column through dcWmai. GestisciEventiEntity handles the three event
' types named in its Select Case and hands every other event to oParent.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class NTSXXWMAI
    Inherits NTSUserControl
    Public oPar As New CLE__CLDP
    ''' <summary>
    ''' Bindcontrols expects this DataSet to already hold an EMAILS table. The added xx_ columns and
    ''' every NTSDbField path refer to that table.
    ''' </summary>
    Public dsWmai As New DataSet
    ''' <summary>
    ''' This BindingSource is handed to NTSFormAddDataBinding, so all bound controls go through it.
    ''' </summary>
    Public dcWmai As New BindingSource

    'menu popup contestuali
    Public mnuPopFile As New NTSPopupMenu
    Public mnuPopContatti As New NTSPopupMenu
    Public mnuPopRiferimenti As New NTSPopupMenu
    'variabili per inserire la ditta nella tabelle temporanee
    Public strDitta As String = ""
    Public bChiudi As Boolean = False
    Public strCreaAttivitInvioEmail As String = ""
    Public bCrm As Boolean = False
    Public bSaltaEventi As Boolean = True
    Public bAbilitaCs As Boolean = False
    Public bSalva As Boolean = True
    Public bFirstDocCompleted As Boolean = False

    Public arAllegati As New ArrayList

    Public Sub New()

        ' MinimumSize is taken after InitializeComponent, so the designer size becomes the
        ' smallest size the control can shrink to.
        Me.InitializeComponent()
        Me.MinimumSize = Me.Size
        Me.ofdAllegati = New NTSOpenFileDialog()
        ' When IsBis is true, ceEditor is disposed and set to Nothing. From then on, any code that
        ' touches ceEditor must first check IsBis, as InitControls does.
        If CLN__STD.IsBis Then
            tlbHtml.Checked = False
            ' The handler is called directly with Nothing as event args, so whatever it does for
            ' the unchecked HTML state runs before the toggle is disabled.
            tlbHtml_CheckedChanged(tlbHtml, Nothing)
            tlbHtml.Enabled = False
            tlbStrumenti.Enabled = False
            ceEditor.Dispose()
            ceEditor = Nothing
            lbAllegati.Text = ""
            lbCollega.Text = ""
        Else
            ' In this branch the labels are removed instead. Only one of the two sets of controls
            ' survives construction.
            lbAllegati.Dispose()
            lbAllegati = Nothing
            lbCollega.Dispose()
            lbCollega = Nothing

        End If


    End Sub

    'evento di apertura della maschera di possibilità cambio ditta
    Public Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            ' Each event is routed by its TipoEvento string. Any value not listed here reaches the
            ' Case Else branch.
            Select Case e.TipoEvento
                Case "CHECKCAMBIODITTA"
                    AbilitaDisabilitaCambioDitta()
                Case "GeneraAttivit"
                    AggiornaAttivit()
                Case "CALL_PROCESSSTART"
                    '++ Problema dei file bloccati
                    '   Per risolvere il problem dei file aperti in lettura e bloccati %
                    '   All'interno di POR__MENU.vb viene effettuata una chiamata      % 
                    '   oPar.Ritorno("CALL_PROCESSSTART", NomeFile)  all'interno       %
                    '   di NTS_AZIONI. Tale chiamata va letta qua per aprire il file.  %
                    '   si rimanda alla chiamata originaria il compito di chiudere l'  %
                    '   apertura del file.                                             %
                    '   Vedi CLEAZIONI.vb ---------------------------------------------%
                    Try
                        ' e.Message carries the name of the file to open. A failure here is caught
                        ' by the inner Try and shown as a message, so it never reaches GestError.
                        oParent.NTSProcessStart(e.Message, "")
                    Catch ex As Exception
                        oApp.MsgBoxErr(oApp.Tr(Me, 129841436674682822, "Al file non è associata nessuna applicazione in grado di aprirlo."))
                    End Try
                Case Else
                    ' e is passed ByRef, so anything the parent changes in it is also seen by this
                    ' method's caller.
                    oParent.GestisciEventiEntity(sender, e)
            End Select
        Catch ex As Exception
            ' Errors from any branch, including the parent's handler, end up in GestError together
            ' with the application's error info and log file.
            Dim sMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

#Region " Inizializza controlli"
    Public Overridable Sub InitControls()
        ' This call is paired with the one at the end of the method, called with True. That
        ' closing call sits outside the Try, so it runs even when setup fails.
        oParent.InitControlsBeginEndInit(Me, False)
        Try
            ' Icon loading has its own Try, so a failure while setting glyph paths does not stop
            ' the field setup that follows.
            Try
                tlbInvia.GlyphPath = oApp.ChildImageDir & "\send.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
            Catch ex As Exception

            End Try

            ' Each label is looked up through oApp.Tr by its numeric key, with the Italian text as
            ' the default.
            edEm_vers.NTSSetParam(oMenu, oApp.Tr(Me, 128915225269476803, "Versione"), "0")
            edEm_numord.NTSSetParam(oMenu, oApp.Tr(Me, 128915225269632789, "Numero"), "0")
            edEm_serie.NTSSetParam(oMenu, oApp.Tr(Me, 128915225269788775, "Serie"), SerieMaxLen)
            edEm_anno.NTSSetParam(oMenu, oApp.Tr(Me, 128915225270100747, "Anno"), "0")
            edEm_codcrac.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128915342399095222, "Codice attività"), 317)
            edEm_codoppo.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128928059033886669, "Codice opportunità"), 312)
            edEm_codcamp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130473879962806188, "Codice Campagna"), 74)
            edEm_codchia.NTSSetParam(oMenu, oApp.Tr(Me, 129044200587895114, "Codice chiamata"), "0")
            ' The instalment field takes up to 9 digits, from 0 to 999999999.
            edEm_numrata.NTSSetParam(oMenu, oApp.Tr(Me, 129044200588051370, "Rata"), "0", 9, 0, 999999999)
            edEm_numcontr.NTSSetParam(oMenu, oApp.Tr(Me, 129044200588676394, "Contratto"), "0")
            cbEm_tipork.NTSSetParam(oApp.Tr(Me, 129044200588832650, "Tipo documento"))
            cbCodditt.NTSSetParam(oApp.Tr(Me, 130473896796835148, "Ditta"))
            edCcn.NTSSetParam(oMenu, oApp.Tr(Me, 128961837845975030, "Ccn"), 0)
            edCc.NTSSetParam(oMenu, oApp.Tr(Me, 128961837846131284, "Cc"), 0)
            edA.NTSSetParam(oMenu, oApp.Tr(Me, 128961837846287538, "A"), 0)
            edTesto.NTSSetParam(oMenu, oApp.Tr(Me, 128962680067246677, "Testo semplice"), 0)
            cbEm_mitt.NTSSetParam(oApp.Tr(Me, 128962680072091326, "Mittente"))
            cbEm_indrisp.NTSSetParam(oApp.Tr(Me, 129044144693116836, "Per conto di"))
            ' The value stored in em_richric is "S" when checked and " " when unchecked. For
            ' em_prior below, it is "1" when checked and "3" when unchecked.
            ckEm_richric.NTSSetParam(oMenu, oApp.Tr(Me, 128962680072403884, "Richiedi notifica di lettura"), "S", " ")
            ckEm_prior.NTSSetParam(oMenu, oApp.Tr(Me, 128962680072560163, "Priorità alta"), "1", "3")
            If Not CLN__STD.IsBis Then
                ceEditor.NTSSetParam(oMenu, oApp.Tr(Me, 128961845904931334, "Editor e-mail"), "BNXXWMAI", oCallParams)
            End If
            edEm_oggetto.NTSSetParam(oMenu, oApp.Tr(Me, 128963600872963833, "Oggetto"), 0)
            'riduco la grandezza delle icone
            If oApp.bTouchScreen And oApp.bBigChar Then
                Dim bmpRidotta As Bitmap = Nothing
                For i As Integer = 0 To NtsBarManager1.Items.Count - 1
                    If NtsBarManager1.Items(i).Glyph IsNot Nothing Then
                        ' The 26x26 copy is made before the original glyph is disposed. Disposing
                        ' the original first would leave nothing to copy from.
                        bmpRidotta = New Bitmap(CType(NtsBarManager1.Items(i).Glyph, Bitmap), 26, 26)
                        NtsBarManager1.Items(i).Glyph.Dispose()
                        NtsBarManager1.Items(i).Glyph = Nothing
                        NtsBarManager1.Items(i).Glyph = bmpRidotta
                    End If
                Next
            End If

            'se non siamo in bis, abilito il bottone per aprire l'altro documento
            If Not CLN__STD.IsBis Then ceEditor.cmdWinword.Visible = True
        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

        oParent.InitControlsBeginEndInit(Me, True)

    End Sub
#End Region

#Region " Bind controls"
    Public Overridable Sub Bindcontrols()
        Try
            ' The four xx_ columns are added as plain columns with no type given. Running this
            ' method twice on the same DataSet would raise a duplicate-column error in the Catch,
            ' and the bindings below would then not be set.
            dsWmai.Tables("EMAILS").Columns.Add("xx_offerta")
            dsWmai.Tables("EMAILS").Columns.Add("xx_codoppo")
            dsWmai.Tables("EMAILS").Columns.Add("xx_codcrac")
            dsWmai.Tables("EMAILS").Columns.Add("xx_codcamp")

            ' Existing bindings are cleared first, so each control ends up bound only to the path
            ' assigned below.
            oParent.NTSFormClearDataBinding(Me)
            edEm_oggetto.NTSDbField = "EMAILS.em_oggetto"
            edEm_vers.NTSDbField = "EMAILS.em_vers"
            edEm_numord.NTSDbField = "EMAILS.em_numord"
            edEm_serie.NTSDbField = "EMAILS.em_serie"
            ' These labels are bound to the added xx_ columns rather than to fields stored in
            ' EMAILS.
            lbXx_offerta.NTSDbField = "EMAILS.xx_offerta"
            edEm_anno.NTSDbField = "EMAILS.em_anno"
            edEm_codcrac.NTSDbField = "EMAILS.em_codcrac"
            lbXx_attivita.NTSDbField = "EMAILS.xx_codcrac"
            edEm_codoppo.NTSDbField = "EMAILS.em_codoppo"
            lbXx_codoppo.NTSDbField = "EMAILS.xx_codoppo"
            edEm_codcamp.NTSDbField = "EMAILS.em_codcamp"
            lbXx_codcamp.NTSDbField = "EMAILS.xx_codcamp"
            edEm_numcontr.NTSDbField = "EMAILS.em_numcontr"
            edEm_codchia.NTSDbField = "EMAILS.em_codchia"
            edEm_numrata.NTSDbField = "EMAILS.em_numrata"
            cbEm_tipork.NTSDbField = "EMAILS.em_tipork"
            cbEm_indrisp.NTSDbField = "EMAILS.em_indrisp"
            ' Check boxes are bound through their inner NTSText control, which holds the mapped
            ' value.
            ckEm_richric.NTSText.NTSDbField = "EMAILS.em_richric"
            ckEm_prior.NTSText.NTSDbField = "EMAILS.em_prior"
            cbCodditt.NTSDbField = "EMAILS.codditt"
            'Agganacio i controlli
            oParent.NTSFormAddDataBinding(dcWmai, oParent)

        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
#End Region


End Class
