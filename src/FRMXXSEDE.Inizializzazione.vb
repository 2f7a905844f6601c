' Prepares the form for use. Init stores the menu, application and parameter objects, chooses the
' working company, builds the designer components and then calls InitControls. InitControls gives
' every editor and grid its translated caption and input rules, then runs the script hook for
' "InitControls". InitEntity is separate: it attaches the entity and subscribes to its remote
' events. Init must run before InitControls, because InitControls and both error handlers read
' oMenu and oApp.
Imports BEXXWMAI
Imports BNXXEDEM
Imports SytaVan.CLN__STD
Imports System.Windows.Forms

Partial Public Class FRMXXSEDE
    Inherits FRM__CHIL

    ''INIZIO DICHIARAZIONE CAMPI SUL FORM

    'fine dichiarazione campi maschera

    Public Function Init(ByRef Menu As CLE__MENU, _
                                    ByRef Param As CLE__CLDP, _
                                    Optional ByVal Ditta As String = "", _
                                    Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        'continua init del form
        Try
            ' oMenu and oApp are set before anything else because the catch block below reads
            ' oApp.InfoError and oApp.ErrorLogFile.
            oMenu = Menu
            oApp = oMenu.App
            ' An empty Ditta falls back to the application's company. For example, Init(menu, par)
            ' uses oApp.Ditta, while Init(menu, par, "X") uses "X".
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If
            InitializeComponent()
            ' The size is read after InitComponent, so the designer layout becomes the floor. The
            ' user can enlarge the form but cannot shrink it below that size.
            Me.MinimumSize = Me.Size

            oPar = Param

            'inizializza i controlli
            InitControls()

            Return True

        Catch ex As Exception
            ' The Catch has no Return, so after the error is reported Init ends with the Boolean
            ' default False. Callers can use this to tell a failed setup from a successful one.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Each call replaces oCleWmai and adds another RemoteEvent handler. Calling it again with the
    ''' same entity subscribes GestisciEventiEntity a second time.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleWmai As CLEXXWMAI)

        'ad ogni nuova apertura fix delle property
        Me.oCleWmai = cleWmai

        'Aggancio gli eventi previsti dall'ENTITY da gestire nella maschera
        AddHandler oCleWmai.RemoteEvent, AddressOf Me.GestisciEventiEntity

    End Sub

    Public Overridable Sub InitControls()

        ' This is called with False here and with True after the Try, outside it, so the closing
        ' call still runs when configuration throws.
        Me.InitControlsBeginEndInit(Me, False)

        'inizio x SCRIPT
        Try

            'inizializza proprietà dei controlli
            edAggiunti.NTSSetParam(oMenu, oApp.Tr(Me, 129006050725110017, "Indirizzi e-mail da aggiungere"), 0)
            ' The three grids get only a translated caption here. Their editing rights are set
            ' further down.
            grvOperat.NTSSetParam(oMenu, oApp.Tr(Me, 129064863714843750, "Operatori"))
            grvConto.NTSSetParam(oMenu, oApp.Tr(Me, 129064863716562500, "Conti"))
            grvLead.NTSSetParam(oMenu, oApp.Tr(Me, 129064863718593750, "Lead"))
            xx_email1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129064863718750000, "E-mail"), 0, True)
            ' The range 0 to 999999999 matches the nine integer digits and zero decimals passed
            ' alongside it.
            le_codlead.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129064863718906250, "Lead"), "0", 9, 0, 999999999)
            le_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129064863719062500, "Descrizione"), 0, True)
            xx_descontle.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129064863719218750, "Nome"), 0, True)
            xx_descont2le.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129064863719375000, "Cognome"), 0, True)

            edConto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129064863723281250, "Conto"), 4)
            edLead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129064863724843750, "Lead"), 14)
            ' "S" and "N" are passed as the checkbox's two stored values, the same pair used by
            ' the selection columns below.
            ckOttimistico.NTSSetParam(oMenu, oApp.Tr(Me, 129064863725000000, "Ottimistico"), "S", "N")

            xx_email.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129064865910781250, "E-mail"), 0, True)
            an_conto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129064865910937500, "Conto"), "0", 9, 0, 999999999)
            an_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129064865911093750, "Descrizione"), 0, True)
            xx_descont.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129064865911250000, "Nome"), 0, True)
            xx_descont2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129064865911406250, "Cognome"), 0, True)

            og_email.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129064866362968750, "E-mail"), 0, True)
            og_coperat.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129064866363125000, "Operatore"), 0, True)
            og_descont.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129064866363281250, "Nome"), 0, True)
            og_descont2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129064866363437500, "Cognome"), 0, True)

            edNome.NTSSetParam(oMenu, oApp.Tr(Me, 129064869100000000, "Nome"), 0)
            edCognome.NTSSetParam(oMenu, oApp.Tr(Me, 129064869100156250, "Cognome"), 0)
            edOperat.NTSSetParam(oMenu, oApp.Tr(Me, 129064869100312500, "Operatore"), 20, True)
            edNomeConto.NTSSetParam(oMenu, oApp.Tr(Me, 129064869101406250, "Nome"), 0)
            edCognomeConto.NTSSetParam(oMenu, oApp.Tr(Me, 129064869101718750, "Cognome"), 0)
            edNomeLead.NTSSetParam(oMenu, oApp.Tr(Me, 129064869102968750, "Nome"), 0)
            edCognomeLead.NTSSetParam(oMenu, oApp.Tr(Me, 129064869103281250, "Cognome"), 0)

            xx_sel.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129064884754531250, "Sel."), "S", "N")
            xx_selan.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129064884764843750, "Sel."), "S", "N")
            xx_selle.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129064880295937500, "Sel."), "S", "N")

            ' All three role editors pass the same table number, 249, so they draw from one shared
            ' lookup.
            edRuoloOp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129082852865825862, "Ruolo operatore"), 249, True)
            edRuoloCont.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129082852867700970, "Ruolo conto"), 249, True)
            edRuoloLead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129082852869732337, "Ruolo Lead"), 249, True)


            ' Only the operator editor is given a zoom, named "ZOOMOPERAT".
            edOperat.NTSSetParamZoom("ZOOMOPERAT")

            ' All three grids have delete, insert and update disabled, which makes them
            ' display-only.
            grvOperat.NTSAllowDelete = False
            grvOperat.NTSAllowInsert = False
            grvOperat.NTSAllowUpdate = False

            grvLead.NTSAllowDelete = False
            grvLead.NTSAllowInsert = False
            grvLead.NTSAllowUpdate = False

            grvConto.NTSAllowDelete = False
            grvConto.NTSAllowInsert = False
            grvConto.NTSAllowUpdate = False


            'ulteriori inizializzazioni
            Me.NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            ' Errors from any control setup or from the script hook land here. Execution then
            ' continues to the closing InitControlsBeginEndInit call.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        'fine x SCRIPT
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

End Class
