' Sets up the e-mail composition control when it is opened. NTSSetParam is the single entry point.
' It loads the BNXXWMAI entity and connects it, then reads company and user settings and fills the
' combos. It then fills the dsWmai dataset and the editor in one of two ways: from a prefilled
' message table passed in ctlPar1, or according to the mode named in strParam (reply, reply all,
' forward, invitation, load, send, custom or new). After that it picks the sender, rereads that
' sender's signature and swaps it into the body. Every step depends on oCleWmai and oCallParams,
' which are set early and shared with the other methods of the class.
#Region "Imports"

Imports System
Imports System.IO
Imports System.Text
Imports System.Data
Imports System.Drawing
Imports mshtml
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Globalization.NumberFormatInfo
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports System.Threading

#End Region

Partial Public Class NTSXXWMAI
    Inherits SytaVan.NTSUserControl

    ''' <summary>
    ''' The steps run in a fixed order. The entity must be created and initialized before
    ''' InitControls, CaricaCombo or any use of dsWmai. Most failures end the method early, with a
    ''' message or silently, and leave the control only partly configured.
    ''' </summary>
    Public Overloads Sub NTSSetParam(ByRef Menu As SytaVan.CLE__MENU, _
                        ByVal NomeCampo As String, _
                        ByVal ChildChiamante As String, _
                        ByRef Param As SytaVan.CLE__CLDP)


        ' dttMitt and dttPerContoDi are filled by the CaricaCombo overload further down, and
        ' dttMitt is then handed to CaricaEmail. dttMessaggio only receives data when the caller
        ' passes a table in ctlPar1.
        Dim dttMitt As New DataTable
        Dim dttPerContoDi As New DataTable
        Dim dttMessaggio As New DataTable
        ' strHtml stays empty unless the ctlPar1 table carries HTML. Its value later decides
        ' whether the signature is swapped into the body.
        Dim strHtml As String = ""

        Try
            'inizializzo le variabili globali   
            oMenu = Menu
            oApp = oMenu.oApp
            strNomeCampo = NomeCampo
            ' The host form holds the remoting flags (bRemoting, strRemoteServer, strRemotePort).
            ' Menu.Remoting fills them and they are then passed on to the entity's Init.
            oParent = Me.FindForm
            'creo un'istanza della classe globale
            Dim errMsg As String = "", CLE As Object = Nothing

            ' The entity is created by name into CLE. On failure errMsg is shown and the method
            ' stops before any control is touched.
            If CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNXXWMAI", "BEXXWMAI", CLE, errMsg, False, "", "") = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128271029889882656, "ERRORE in fase di creazione Entity:" & vbCrLf & errMsg))
                Exit Sub
            End If
            oCleWmai = CLE

            'effettuo eventuale connessione al DB indicato sul file .INI
            oParent.bRemoting = Menu.Remoting("BNXXWMAI", oParent.strRemoteServer, oParent.strRemotePort)
            ' The handler is attached before Init, so any RemoteEvent raised during initialization
            ' already reaches GestisciEventiEntity.
            AddHandler oCleWmai.RemoteEvent, New NTSEventHandler(AddressOf GestisciEventiEntity)
            ' If Init returns False the method ends here without showing a message of its own.
            If Not oCleWmai.Init(oApp, oParent.NTSScript, oMenu.oCleComm, "Composizione e-mail", _
                oParent.bRemoting, oParent.strRemoteServer, oParent.strRemotePort) Then Exit Sub

            ' The same parameter object is kept in two fields. Only oCallParams is read in this
            ' method.
            oCallParams = Param
            oPar = Param

            ' Setto le opzioni del modulo superiore "CRM"
            oCleWmai.strChildParent = ChildChiamante

            ' The parameterless CaricaCombo runs here. The overload that returns the sender and
            ' on-behalf-of tables runs again later, once the attachment folder is known.
            InitControls()
            CaricaCombo()

            '''''''''''''''''''''''''''''''''''''''''
            ' Impostazione dei valori visibili nella toolbar 
            ' dell'anag di trovato
            lbXx_numrata.Location = lbXx_vers.Location
            edEm_numrata.Location = edEm_vers.Location
            edEm_anno.Visible = True
            edEm_numord.Visible = True
            edEm_serie.Visible = True
            edEm_vers.Visible = True
            edEm_codchia.Visible = False
            edEm_numcontr.Visible = False
            edEm_numrata.Visible = False
            lbXx_anno.Visible = True
            lbXx_numord.Visible = True
            lbXx_serie.Visible = True
            lbXx_vers.Visible = True
            lbXx_descs.Visible = False
            lbXx_codchia.Visible = False
            lbXx_numcontr.Visible = False
            lbXx_numrata.Visible = False
            lbXx_offerta.Visible = True
            '''''''''''''''''''''''''''''''''''''''''''

            ' Devo visualizzare oppo/crac/attività
            If (oMenu.ModuliExtDittaDitt(oApp.Ditta) And 32) = 0 Then
                edEm_codcrac.Visible = False
                edEm_codoppo.Visible = False
                lbXx_codoppo.Visible = False
                lbXx_attivita.Visible = False
                pnInfoBus.Height = 32
            End If

            edTesto.Dock = DockStyle.Fill

            'Setto l'editor testuale
            If Not CLN__STD.IsBis() Then
                tlbHtml.Checked = True
            Else
                tlbHtml.Checked = False
            End If


            NTSMenuContextFile = tlbGestFile
            NTSMenuContextContatti = tlbGestContatti
            NTSMenuContextRiferimenti = tlbGestRiferimenti

            'Setto se creare le attività o fare l'invio delle mail in psoigni
            strCreaAttivitInvioEmail = CLN__STD.NTSCStr(oMenu.GetSettingBus("OPZIONI", ".", ".", "CreaAttivitàInvioEmail", "P", ".", "P"))

            'Caricare le opzioni aggiuntive
            oCleWmai.bPrecedenzaEsterno = oMenu.GetSettingBus("BSEMGMAI", "OPZIONI", ".", "PrecedenzaEsterni", "0", " ", "0")

            ' The translated default signature text is used as both fallback values, so the stored
            ' FirmaAggiuntiva setting replaces it only when one exists.
            Dim strFirmaAggiuntiva As String = oApp.Tr(Me, 129090551407506590, "Questo messaggio di posta è stato inviato utilizzando ""Business e-mail"", il primo sistema di posta che si integra con il tuo ERP. Per informazioni visita www.erpvendor.example")
            oCleWmai.strFirmaAggiuntiva = CLN__STD.NTSCStr(oMenu.GetSettingBus("BSXXWMAI", "OPZIONI", ".", "FirmaAggiuntiva", strFirmaAggiuntiva, ".", strFirmaAggiuntiva))
            bCrm = (oMenu.ModuliExtDittaDitt(oApp.Ditta) And 32) <> 0
            oCleWmai.bModCrm = bCrm
            oCleWmai.strAllegatiDir = oMenu.GetSettingBus("OPZIONI", ".", ".", "AllegatiDir", "", ".", "")
            Dim iSlash As Integer
            ' With no AllegatiDir setting, the folder is derived from the parent of RptDir by
            ' cutting at the last backslash or forward slash. For example "C:\App\Rpt" gives
            ' "C:\App" & "\asc" = "C:\App\asc". If RptDir has no separator at all, an error is
            ' shown, the whole panel is hidden and setup stops.
            If oCleWmai.strAllegatiDir = "" Then
                iSlash = oApp.RptDir.LastIndexOfAny("\/")
                If Not iSlash = -1 Then
                    oCleWmai.strAllegatiDir = oApp.RptDir.Substring(0, iSlash) & "\asc"
                Else
                    oApp.MsgBoxErr(oApp.Tr(Me, 129055396272379901, "Errore durante la ricerca della cartella degli allegati"))
                    pnTutto.Visible = False
                    Exit Sub
                End If
            End If

            'Carica tutte le combo
            If Not CaricaCombo(dttMitt, dttPerContoDi) Then
                Exit Sub
            End If

            ' Setto se è attivo il modulo
            If (oMenu.ModuliSupDittaDitt(strDitta) And 32) Then
                oCleWmai.bModEma = True
            End If

            ' Without call parameters the whole panel is hidden. Every later step reads
            ' oCallParams, so the method has to stop here.
            If oCallParams Is Nothing Then
                pnTutto.Visible = False
                Exit Sub
            End If

            'Gestione delle multi funzionalità 
            If Not oCallParams.bPar1 Then
                pnToolbar.Visible = False
                pnToolbar.Height = 0
                tlbMain.Visible = False
            End If
            If Not oCallParams.bPar2 Then
                tlbEsci.Visible = False
                tlbGuida.Visible = False
            End If
            If Not oCallParams.bPar3 Then
                pnInfo.Visible = False
            End If
            If Not oCallParams.bPar4 Then
                pnInfoBus.Visible = False
            End If
            If Not oCallParams.bPar5 Then
                pnEmail.Visible = False
            End If

            ' The folder id is built from parts of the clock with no padding. For example,
            ' millisecond 300, hour 14, second 7, day 40 and minute 5 give "I" & "300" & "14" &
            ' "7" & "40" & "5" = "I300147405".
            oCleWmai.strCartellaId = "I" & Now.Millisecond & _
                                     Now.Hour & Now.Second & Now.DayOfYear & Now.Minute

            ' When no company has been set yet, the host form's current company is used both in
            ' the entity and locally.
            If strDitta = "" Then
                oCleWmai.strDittaCorrente = oParent.DittaCorrente
                strDitta = oParent.DittaCorrente
            End If


            Dim i As Integer
            Dim strFirma As String = ""

            'Legge la firma dell'utente
            If Not oCleWmai.LeggiFirma(CLN__STD.NTSCStr(cbEm_mitt.EditValue), strFirma) Then
                Exit Sub
            End If

            Dim strA As String = ""
            Dim strCc As String = ""

            ' There are two ways in. With no ctlPar1, the mode string strParam drives the setup.
            ' With ctlPar1, that parameter is a DataTable whose first row holds a prefilled
            ' message.
            If oCallParams.ctlPar1 Is Nothing Then
                Select Case oCallParams.strParam
                    'Rispondi al mittente
                    Case "Rispondi"
                        'Imposta i nomi degli utenti a cui rispondere
                        oCleWmai.strTipo = "R"
                        'Carica il messaggio da Rispondere
                        CaricaMessaggio(strFirma, strA, strCc)
                        If CLN__STD.NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_indrisp")).Trim = "" Then
                            edA.Text = CLN__STD.NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_mitt")) & ";"
                        Else
                            Dim strIndRisp() As String = CLN__STD.NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_indrisp")).Split("<")
                            If strIndRisp.Length > 1 Then
                                'Imposta il messaggio da rispondere e il mittente e il destinatario in modo adeguato
                                edA.Text = strIndRisp(1).Split(">")(0).Trim & "; "
                            Else
                                edA.Text = strIndRisp(0).Split(">")(0).Trim & "; "
                            End If
                        End If
                        edEm_oggetto.NTSTextDB = oApp.Tr(Me, 129012846192357441, "R: ") & CLN__STD.NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_oggetto"))
                        ' reimposto a vuoto quando è una risposta
                        dsWmai.Tables("EMAILS").Rows(0).Item("em_indrisp") = " "
                        dsWmai.Tables("EMAILS").Rows(0).Item("em_richric") = " "
                        dsWmai.Tables("EMAILS").Rows(0).Item("em_inrispa") = dsWmai.Tables("EMAILS").Rows(0).Item("em_idmsgest")
                        dsWmai.Tables("EMAILS").Rows(0).Item("em_meeting") = "N"
                    Case "RispTutti"
                        'Imposta i nomi degli utenti a cui rispondere
                        oCleWmai.strTipo = "R"
                        'Carica il messaggio da Rispondere
                        CaricaMessaggio(strFirma, strA, strCc)
                        ' Reply all puts the original sender (or reply-to address) first, followed
                        ' by the other To addresses collected by CaricaMessaggio.
                        If CLN__STD.NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_indrisp")).Trim = "" Then
                            ' strA and strCc, as left by CaricaMessaggio, add the other
                            ' recipients to To and Cc.
                            edA.Text = CLN__STD.NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_mitt")) & "; " & strA
                        Else
                            Dim strIndRisp() As String = CLN__STD.NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_indrisp")).Split("<")
                            If strIndRisp.Length > 1 Then
                                'Imposta il messaggio da rispondere e il mittente e il destinatario in modo adeguato
                                edA.Text = strIndRisp(1).Split(">")(0).Trim & "; "
                            Else
                                edA.Text = strIndRisp(0).Split(">")(0).Trim & "; "
                            End If
                            'Aggiunge gli altri indirizzi
                            edA.Text &= strA
                        End If
                        'Aggiunge gli altri indirizzi in Cc
                        edCc.Text = strCc
                        'Toglie eventuali doppi
                        oCleWmai.TogliDoppi(edA.Text, oCallParams.strPar2)
                        oCleWmai.TogliDoppi(edCc.Text, oCallParams.strPar2)

                        edEm_oggetto.NTSTextDB = oApp.Tr(Me, 129012846311264452, "R: ") & CLN__STD.NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_oggetto"))
                        ' reimposto a vuoto quando è una risposta
                        dsWmai.Tables("EMAILS").Rows(0).Item("em_indrisp") = " "
                        dsWmai.Tables("EMAILS").Rows(0).Item("em_richric") = " "
                        dsWmai.Tables("EMAILS").Rows(0).Item("em_inrispa") = dsWmai.Tables("EMAILS").Rows(0).Item("em_idmsgest")
                        dsWmai.Tables("EMAILS").Rows(0).Item("em_meeting") = "N"
                    'Inoltra il messaggio
                    Case "Inoltro"
                        oCleWmai.strTipo = "I"
                        'Carica il messaggio da Inoltrare
                        CaricaMessaggio(strFirma, strA, strCc)
                        edEm_oggetto.NTSTextDB = oApp.Tr(Me, 129012846413608857, "I: ") & CLN__STD.NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_oggetto"))
                        ' Only attachment rows with an empty ema_cid are attached again. Rows that
                        ' carry a content id are skipped. Here AllegaFile gets True as its last
                        ' argument, while the ctlPar1 path passes False.
                        For i = 0 To dsWmai.Tables("EMAILALL").Rows.Count - 1
                            If CLN__STD.NTSCStr(dsWmai.Tables("EMAILALL").Rows(i).Item("ema_cid")).Trim = "" Then
                                AllegaFile(CLN__STD.NTSCStr(dsWmai.Tables("EMAILALL").Rows(i).Item("ema_folder")), _
                                         CLN__STD.NTSCInt(dsWmai.Tables("EMAILALL").Rows(i).Item("ema_riga")), _
                                         CLN__STD.NTSCStr(dsWmai.Tables("EMAILALL").Rows(i).Item("ema_nomf")), True)
                            End If
                        Next
                        ' reimposto a vuoto quando è un inoltro
                        dsWmai.Tables("EMAILS").Rows(0).Item("em_indrisp") = " "
                        dsWmai.Tables("EMAILS").Rows(0).Item("em_richric") = " "
                        dsWmai.Tables("EMAILS").Rows(0).Item("em_inrispa") = dsWmai.Tables("EMAILS").Rows(0).Item("em_idmsgest")
                        dsWmai.Tables("EMAILS").Rows(0).Item("em_meeting") = "N"
                    'Invia mail di invito ad un evento
                    Case "InvitoEvento"

                        ' strPar3 holds the subject and the body separated by "<!-- DIVISIONE
                        ' -->". For example, "Meeting<!-- DIVISIONE --><p>Body</p>" gives the
                        ' subject "Meeting" and the body "<p>Body</p>". Without the marker,
                        ' strVarie(1) raises an exception that the outer Catch hands to GestError.
                        Dim strVarie() As String
                        oCleWmai.LeggiStrutturaDB(dsWmai)
                        dcWmai.DataSource = dsWmai.Tables("EMAILS")
                        Bindcontrols()
                        ' In this mode strPar4 goes to Bcc, whereas for a new mail it goes to Cc.
                        edCcn.Text = oCallParams.strPar4
                        edEm_oggetto.NTSTextDB = oCallParams.strPar3.Split(New String() {"<!-- DIVISIONE -->"}, StringSplitOptions.None)(0)

                        strVarie = oCallParams.strPar3.Split(New String() {"<!-- DIVISIONE -->"}, StringSplitOptions.None)
                        Dim strTestoMail As String = strVarie(1)

                        'Concateno la firma
                        If strFirma <> "" Then
                            ' The IFIRM and FFIRM comment markers enclose the signature inside the
                            ' body.
                            strTestoMail &= "<br><!-- IFIRM --><br><br>" & vbCrLf & strFirma & "<!-- FFIRM -->"
                        End If

                        ' dPar2 is converted to an integer and then to text for the CRM contact
                        ' field.
                        edEm_codcrac.NTSTextDB = CLN__STD.NTSCStr(CLN__STD.NTSCInt(oCallParams.dPar2))
                        cbEm_mitt.SelectedIndex = 0
                        dsWmai.Tables("EMAILS").Rows(0).Item("codditt") = oApp.Ditta
                        lbNotifica.Visible = True
                        ' In HTML mode the body is first loaded into the hidden wbTmp, and
                        ' wbEmail_DocumentCompleted is hooked to the visible editor's browser.
                        If Not CLN__STD.IsBis Then
                            wbTmp.DocumentText = strTestoMail
                            AddHandler ceEditor.wbEmail.DocumentCompleted, AddressOf wbEmail_DocumentCompleted
                        Else
                            edTesto.Text = Me.HtmlToText(strTestoMail)
                        End If

                    Case "CaricaEmail"
                        'Carica il messaggio
                        CaricaEmail(dttMitt)

                    ' The host form is made fully transparent and the message is loaded. After
                    ' 5000 ms the timer calls tmWait_Tick.
                    Case "SpedisciEmail"
                        'Carica il messaggio e avvia l'attesa per la spedizione
                        Me.oParent.Opacity = 0
                        CaricaEmail(dttMitt)
                        Dim Tmr As New System.Windows.Forms.Timer
                        Tmr.Interval = 5000
                        AddHandler Tmr.Tick, AddressOf tmWait_Tick
                        Tmr.Start()

                    Case "Pers"
                        oCleWmai.LeggiStrutturaDB(dsWmai)
                        dcWmai.DataSource = dsWmai.Tables("EMAILS")
                        Bindcontrols()
                        AvvioPersonalizzato(strFirma)

                    ' New mail: each recipient list that is given is appended with a trailing ";".
                    ' The CRM contact and opportunity codes are copied only when they are
                    ' non-zero.
                    Case Else
                        'Per fare una nuova mail
                        oCleWmai.LeggiStrutturaDB(dsWmai)
                        dcWmai.DataSource = dsWmai.Tables("EMAILS")
                        Bindcontrols()

                        If oCallParams.strPar3 <> "" Then
                            edA.Text &= oCallParams.strPar3 & ";"
                        End If
                        If oCallParams.strPar4 <> "" Then
                            edCc.Text &= oCallParams.strPar4 & ";"
                        End If
                        If oCallParams.strPar5 <> "" Then
                            edCcn.Text &= oCallParams.strPar5 & ";"
                        End If
                        If oCallParams.dPar4 <> 0 Then
                            dsWmai.Tables("EMAILS").Rows(0).Item("em_codcrac") = oCallParams.dPar4
                        End If
                        If oCallParams.dPar5 <> 0 Then
                            dsWmai.Tables("EMAILS").Rows(0).Item("em_codoppo") = oCallParams.dPar5
                        End If

                        'Se passo anche il riferimento al documento setto tipo, anno, serie, numero d'ordine e versione
                        If Not oCallParams.ctlPar2 Is Nothing Then
                            ' The document reference needs at least 26 characters. The year is
                            ' read from 0 to 3, the series at 5, the order number from 7 to 15 and
                            ' the version from 17 to 25, while positions 4, 6 and 16 are not read.
                            ' For example, "2024 A 000000123 000000001" gives year "2024", series
                            ' "A", order 123 and version 1. em_tipork is set to "!".
                            If CLN__STD.NTSCStr(oCallParams.ctlPar2).Length >= 26 Then

                                dsWmai.Tables("EMAILS").Rows(0).Item("em_tipork") = "!"
                                dsWmai.Tables("EMAILS").Rows(0).Item("em_anno") = CLN__STD.NTSCStr(oCallParams.ctlPar2).Substring(0, 4)
                                dsWmai.Tables("EMAILS").Rows(0).Item("em_serie") = CLN__STD.NTSCStr(oCallParams.ctlPar2).Substring(5, 1)
                                dsWmai.Tables("EMAILS").Rows(0).Item("em_numord") = CLN__STD.NTSCInt(CLN__STD.NTSCStr(oCallParams.ctlPar2).Substring(7, 9))
                                dsWmai.Tables("EMAILS").Rows(0).Item("em_vers") = CLN__STD.NTSCInt(CLN__STD.NTSCStr(oCallParams.ctlPar2).Substring(17, 9))


                            End If
                        End If

                        'Se passo, aggiungo un destinatario
                        If Not oCallParams.ctlPar3 Is Nothing Then
                            ' One EMAILDES row is added for the lead code in ctlPar3, with type
                            ' "E". emd_riga gets the zero-based index of the new row.
                            Dim dr As DataRow
                            dsWmai.Tables("EMAILDES").Rows.Add()
                            dr = dsWmai.Tables("EMAILDES").Rows(dsWmai.Tables("EMAILDES").Rows.Count - 1)
                            dr.Item("codditt") = dsWmai.Tables("EMAILS").Rows(0).Item("codditt")
                            dr.Item("emd_opdest") = " "
                            dr.Item("emd_tipodest") = "E"
                            dr.Item("emd_leaddest") = CLN__STD.NTSCInt(oCallParams.ctlPar3)
                            dr.Item("emd_ogprogr") = 0
                            dr.Item("emd_contodest") = 0
                            dr.Item("emd_id") = 0
                            dr.Item("emd_riga") = dsWmai.Tables("EMAILDES").Rows.Count - 1
                            dr.Item("emd_dest") = " "
                            dr.Item("emd_tipodes") = "B"
                            dr.Item("emd_nomedest") = " "
                        End If


                        
                        ' The signature is wrapped into a minimal HTML document, and an empty
                        ' signature gives an empty body. In HTML mode the bytes are encoded with
                        ' the system default code page and streamed into wbTmp.
                        If strFirma <> "" Then
                            strFirma = "<html><body><br><!-- IFIRM --><br><br>" & vbCrLf & strFirma & "<!-- FFIRM --></body></html>"
                        Else
                            strFirma = "<html><body></body></html>"
                        End If

                        If Not CLN__STD.IsBis Then
                            wbTmp.DocumentStream = New System.IO.MemoryStream(System.Text.Encoding.Default.GetBytes(strFirma.ToCharArray))
                        Else
                            edTesto.Text = Me.HtmlToText(strFirma)
                        End If

                        'Legge il settaggio default dei campi priorià che è contenuto nella sezione outlook nelle opzioni utente
                        ' della verticalizzazione crm.
                        Dim strDefault As String = oMenu.GetSettingBus("BSXXCMAI", "OPZIONIUT", ".", "DefaultPriorità", " ", " ", " ")
                        If strDefault = " " Then
                            'se non trovo niente uso la psosizione generica CRM
                            ckEm_prior.Checked = CBool(oMenu.GetSettingBus("BSXXCMAI", "OPZIONI", ".", "DefaultPriorità", "0", " ", "0"))
                        Else
                            ckEm_prior.Checked = strDefault
                        End If

                        'Legge il settaggio default della notifica di ricezione
                        strDefault = oMenu.GetSettingBus("BSXXCMAI", "OPZIONIUT", ".", "DefaultNotifica", " ", " ", " ")
                        If strDefault = " " Then
                            'se non trovo niente uso la psosizione generica CRM
                            ckEm_richric.Checked = CBool(oMenu.GetSettingBus("BSXXCMAI", "OPZIONI", ".", "DefaultNotifica", "0", " ", "0"))
                        Else
                            ckEm_richric.Checked = strDefault
                        End If

                End Select

            Else
                ' The first row of the caller's table supplies the document keys, CRM codes,
                ' subject and receipt flag. The same row also gives the columns a, cc, html, testo
                ' and allegati read below.
                dttMessaggio = oCallParams.ctlPar1
                oCleWmai.LeggiStrutturaDB(dsWmai)
                dcWmai.DataSource = dsWmai.Tables("EMAILS")
                Bindcontrols()

                'Assegnatione dei settaggi del rubrica
                With dsWmai.Tables("EMAILS").Rows(0)
                    .Item("codditt") = dttMessaggio.Rows(0).Item("codditt")
                    .Item("em_tipork") = dttMessaggio.Rows(0).Item("em_tipork")
                    .Item("em_numcontr") = dttMessaggio.Rows(0).Item("em_numcontr")
                    .Item("em_anno") = dttMessaggio.Rows(0).Item("em_anno")
                    .Item("em_serie") = dttMessaggio.Rows(0).Item("em_serie")
                    .Item("em_numord") = dttMessaggio.Rows(0).Item("em_numord")
                    .Item("em_vers") = dttMessaggio.Rows(0).Item("em_vers")
                    .Item("em_numrata") = dttMessaggio.Rows(0).Item("em_numrata")
                    .Item("em_codchia") = dttMessaggio.Rows(0).Item("em_codchia")
                    .Item("em_codoppo") = dttMessaggio.Rows(0).Item("em_codoppo")
                    .Item("em_codcrac") = dttMessaggio.Rows(0).Item("em_codcrac")
                    .Item("em_oggetto") = dttMessaggio.Rows(0).Item("em_oggetto")
                    .Item("em_richric") = dttMessaggio.Rows(0).Item("em_richric")
                End With

                edA.Text = CLN__STD.NTSCStr(dttMessaggio.Rows(0).Item("a"))
                edCc.Text = CLN__STD.NTSCStr(dttMessaggio.Rows(0).Item("cc"))

                ' HTML from the caller is used only outside plain-text mode. Otherwise the testo
                ' column is converted to plain text.
                If CLN__STD.NTSCStr(dttMessaggio.Rows(0).Item("html")).Trim <> "" And Not CLN__STD.IsBis Then
                    tlbHtml.Checked = True

                    strHtml = CLN__STD.NTSCStr(dttMessaggio.Rows(0).Item("html"))

                    Dim ieVer As Integer

                    'Recupero la versione di explorer
                    Try
                        ' The browser engine's major version is read from the ieframe.dll
                        ' ProductVersion. For example, "11.00.9600.16428" gives 11. Any failure
                        ' assumes 8. Version 9 or higher loads the HTML straight into the visible
                        ' editor; lower versions load it into wbTmp.
                        Dim versionInfo As System.Diagnostics.FileVersionInfo = _
                        System.Diagnostics.FileVersionInfo.GetVersionInfo( _
                        "c:\windows\system32\ieframe.dll")

                        ieVer = CLN__STD.NTSCInt(versionInfo.ProductVersion.Split(".")(0))
                    Catch ex As Exception
                        ieVer = 8
                    End Try
                    If ieVer >= 9 Then
                        ceEditor.wbEmail.DocumentText = strHtml
                    Else
                        wbTmp.DocumentText = strHtml
                    End If


                Else
                    tlbHtml.Checked = False
                    edTesto.Text = HtmlToText(CLN__STD.NTSCStr(dttMessaggio.Rows(0).Item("testo")))
                End If

                'Allegati
                If CLN__STD.NTSCStr(dttMessaggio.Rows(0).Item("allegati")).Trim <> "" Then
                    Dim strallegati() As String = CLN__STD.NTSCStr(dttMessaggio.Rows(0).Item("allegati")).Split(";")
                    Dim k As Integer
                    Dim strNomeFile As String
                    Dim strAleg() As String
                    For i = 0 To strallegati.Length - 1
                        strAleg = strallegati(i).Split(New Char() {"\"c, "/"c})
                        strNomeFile = strAleg(strAleg.Length - 1)

                        Dim strFolder As String = ""
                        For k = 0 To strAleg.Length - 2
                            strFolder &= strAleg(k) & "\"
                        Next
                        AllegaFile(strFolder, 0, strNomeFile, False)

                    Next
                End If


                'Legge il settaggio default dei campi priorià che è contenuto nella sezione outlook nelle opzioni utente
                ' della verticalizzazione crm.
                Dim strDefault As String = oMenu.GetSettingBus("BSXXCMAI", "OPZIONIUT", ".", "DefaultPriorità", " ", " ", " ")
                If strDefault = " " Then
                    'se non trovo niente uso la psosizione generica CRM
                    ckEm_prior.Checked = CBool(oMenu.GetSettingBus("BSXXCMAI", "OPZIONI", ".", "DefaultPriorità", "0", " ", "0"))
                Else
                    ckEm_prior.Checked = strDefault
                End If

                'Legge il settaggio default della notifica di ricezione
                strDefault = oMenu.GetSettingBus("BSXXCMAI", "OPZIONIUT", ".", "DefaultNotifica", " ", " ", " ")
                ' The receipt default applies only when the caller's row did not already carry
                ' "S", so a requested receipt stays as it was.
                If CLN__STD.NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_richric")) <> "S" Then
                    If strDefault = " " Then
                        'se non trovo niente uso la psosizione generica CRM
                        ckEm_richric.Checked = CBool(oMenu.GetSettingBus("BSXXCMAI", "OPZIONI", ".", "DefaultNotifica", "0", " ", "0"))
                    Else
                        ckEm_richric.Checked = strDefault
                    End If
                End If


            End If


            ' Carica l'utente sulla combo se mi è stato passato il parametro
            Try
                ' When the caller names a sender, it is selected and the part after " - " in its
                ' display text selects the company. For example, "user1 - DITTA1" gives "DITTA1".
                ' Any exception in this block is swallowed and the current selection is kept.
                If oCallParams.strPar2.Trim <> "" Then
                    cbEm_mitt.SelectedValue = oCallParams.strPar2
                    Dim strTemp() As String = cbEm_mitt.Text.Split(New String() {" - "}, StringSplitOptions.RemoveEmptyEntries)
                    If strTemp.Length > 1 Then
                        cbCodditt.SelectedValue = strTemp(1)
                    End If
                ElseIf oCleWmai.lBozza = 0 Then
                    ' A loaded draft (lBozza) keeps the sender that CaricaEmail selected.
                    Dim dttMittenti As DataTable = cbEm_mitt.DataSource
                    ' The loop does not stop at the first match, so the last sender whose codditt
                    ' contains " - " plus the current company (ignoring case) is the one that
                    ' stays selected.
                    For i = 0 To dttMittenti.Rows.Count - 1
                        If CLN__STD.NTSCStr(dttMittenti.Rows(i).Item("codditt")).ToLower.Contains(" - " & strDitta.ToLower) Then
                            cbEm_mitt.SelectedIndex = i
                        End If
                    Next
                End If
            Catch ex As Exception

            End Try

            ' If nothing could be matched, the first sender is used.
            If cbEm_mitt.SelectedValue Is Nothing Then
                cbEm_mitt.SelectedIndex = 0
            End If

            'Riabilita gli eventi della combo
            bSaltaEventi = False

            ' lLead is set from dPar3 before RicaricaFitt runs.
            lLead = CLN__STD.NTSCInt(oCallParams.dPar3)
            'Chaimata funzione per ricarpicare le combo di fitt e caratteristiche.
            RicaricaFitt()

            If Not CLN__STD.IsBis Then
                ceEditor.Enabled = True
            End If


            'Aggiorna l'ultima firma associata
            Dim strFirmaPrec As String = ""
            Dim strFirmaAtt As String = ""
            ' The signature is read again because the sender may have changed since the first
            ' read.
            If Not oCleWmai.LeggiFirma(CLN__STD.NTSCStr(cbEm_mitt.EditValue), strFirma) Then
                Exit Sub
            End If

            ' The signature is swapped only when the caller supplied no HTML. In HTML mode with no
            ' draft, the code pumps messages for at most 21 × 50 ms until the first document has
            ' finished loading. It then reads the body, or the whole DocumentText when there is no
            ' body, lets CambiaFirma replace the old signature and writes the result back.
            If strHtml.Trim = "" Then
                If Not CLN__STD.IsBis Then
                    If oCleWmai.lBozza = 0 Then
                        For i = 0 To 20
                            If bFirstDocCompleted Then Exit For
                            Application.DoEvents()
                            System.Threading.Thread.Sleep(50)

                        Next

                        'Leggo la firma precedente
                        If ceEditor.wbEmail.Document.Body Is Nothing Then
                            strFirmaPrec = ceEditor.wbEmail.DocumentText
                        Else
                            strFirmaPrec = ceEditor.wbEmail.Document.Body.InnerHtml
                        End If

                        'Ne cambio una con l'altra
                        If Not oCleWmai.CambiaFirma(strFirmaPrec, strFirma, strFirmaAtt) Then
                            Exit Sub
                        End If

                        'Assegno la nuova firma
                        If ceEditor.wbEmail.Document.Body Is Nothing Then
                            ceEditor.wbEmail.DocumentText = strFirmaAtt
                        Else
                            ceEditor.wbEmail.Document.Body.InnerHtml = strFirmaAtt
                        End If
                    End If
                Else
                    ' In plain-text mode the rebuilt signature overwrites edTesto only for a new
                    ' mail. The listed modes and ctlPar1 calls keep the body they have already
                    ' loaded.
                    If strFirma <> "" Then
                        strFirma = "<html><body><br><!-- IFIRM --><br><br>" & vbCrLf & strFirma & "<!-- FFIRM --></body></html>"
                    Else
                        strFirma = "<html><body></body></html>"
                    End If
                    strFirma = Me.HtmlToText(strFirma)

                    If oCallParams.ctlPar1 Is Nothing AndAlso Array.IndexOf(New String() {"Rispondi", "RispTutti", "Inoltro", "InvitoEvento", "CaricaEmail", "SpedisciEmail", "Pers"}, oCallParams.strParam) < 0 Then edTesto.Text = strFirma
                End If

            Else
                edTesto.Text = Me.HtmlToText(strFirmaAtt)
            End If

            ' The numeric fields are validated after they have been filled from the dataset or the
            ' parameters.
            ForzaValidazioneCampoNumerico(edEm_codcrac)
            ForzaValidazioneCampoNumerico(edEm_codcamp)
            ForzaValidazioneCampoNumerico(edEm_codoppo)
            ForzaValidazioneCampoNumerico(edEm_vers)


            ' Company switching is enabled or disabled last, once the sender and company are
            ' final.
            AbilitaDisabilitaCambioDitta()


        Catch ex As Exception

            ' Any exception in the setup is passed to GestError with the application's error
            ' settings. The method then returns, leaving whatever had already been configured.
            Dim strErrore As String = CLN__STD.GestError(ex, Me, _
                                "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

End Class
