''' <summary>The linked document (lookups and zoom), the activities after sending and the linked references.</summary>
Public Class CollegamentiTests

  ''' <summary>A composer licensed for documents (lModuliSup) and CRM (lModuliExt), with documents of every kind.</summary>
  Private Shared Function ApriConDocumenti(Optional ByVal bIsBis As Boolean = False) As NTSXXWMAI
    ' Every row is inserted for company PROVA before Apri, so the composer and its lookups can
    ' find them; the two testmag rows use Now.Year because the standard zoom below must find them
    ' in the current year.
    Dim oMenu As CLE__MENU = Ambiente.NuovoMenu(bIsBis)
    oMenu.lModuliSup = 32
    oMenu.lModuliExt = 32
    Ambiente.Esegui("INSERT INTO offerte (codditt, of_anno, of_serie, of_numero, of_vers, of_data, of_lead) VALUES ('PROVA', 2023, 'B', 12, 2, '2023-05-04', 7)")
    ' The two 'O' orders share year 2022 and differ only in series (' ' and 'Z'), so the order
    ' lookup can show that the series filters its grid; the single 'R' order is in 2022, so a
    ' search in 2021 finds nothing.
    Ambiente.Esegui("INSERT INTO ordini (codditt, or_tipork, or_anno, or_serie, or_numord, or_conto) VALUES ('PROVA', 'O', 2022, ' ', 5, 1001), ('PROVA', 'O', 2022, 'Z', 9, 1001), ('PROVA', 'R', 2022, ' ', 6, 1001)")
    Ambiente.Esegui("INSERT INTO scadenze (codditt, sc_conto, sc_anno, sc_serie, sc_numero, sc_rata, sc_datsca, sc_importo) VALUES ('PROVA', 1001, 2021, 'S', 33, 2, '2021-09-30', 150)")
    ' @p0 binds Now.Year to both rows; their tm_tipork values 'A' and 'B' let the zoom show that
    ' only rows of the chosen type are offered.
    Ambiente.Esegui("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto) VALUES ('PROVA', 'A', @p0, 'F', 41, 1001), ('PROVA', 'B', @p0, 'F', 42, 1001)", Now.Year)
    Ambiente.Esegui("INSERT INTO opport (codditt, op_codoppo, op_descr) VALUES ('PROVA', 3, 'Fornitura')")
    Return Ambiente.Apri(oMenu)
  End Function

  ''' <summary>
  ''' Joins the six key editors in the order numcontr|anno|serie|numord|vers|numrata, so one string
  ''' assertion checks them all; for example, the offer row gives 0|2023|B|12|2|0.
  ''' </summary>
  Private Shared Function Chiave(ByVal ctl As NTSXXWMAI) As String
    Return String.Join("|", ctl.edEm_numcontr.Text, ctl.edEm_anno.Text, ctl.edEm_serie.Text, ctl.edEm_numord.Text, ctl.edEm_vers.Text, ctl.edEm_numrata.Text)
  End Function

  ''' <summary>Zoom with the focus on the year: the lookup dialog of type T, answered by the action.</summary>
  Private Shared Sub Zoom(Of T As Form)(ByVal ctl As NTSXXWMAI, ByVal azione As Action(Of T))
    ' The lookup that tlbZoom opens depends on the focused editor, so the focus is asserted first.
    ' The answer is registered before the click because the click is what opens the dialog.
    ctl.edEm_anno.Focus()
    Assert.True(ctl.edEm_anno.Focused)
    Ambiente.SulProssimoDialogo(Of T)(azione)
    ctl.tlbZoom.PerformClick()
  End Sub

  <Fact>
  Public Sub DocumentoCollegato_OgniTipoApreLaSuaRicerca()
    Dim ctl As NTSXXWMAI = ApriConDocumenti()
    ' dr is the message's row in the dataset, checked alongside the editors to show that the
    ' lookup writes through to the bound data.
    Dim dr As DataRow = ctl.dsWmai.Tables("EMAILS").Rows(0)
    ' With "!" the version editor is enabled and the instalment editor hidden; confirming
    ' FRMXXSEOF loads the inserted offer 2023/B/12, version 2.
    ctl.cbEm_tipork.SelectedValue = "!"
    Assert.True(ctl.edEm_vers.Enabled)
    Assert.False(ctl.edEm_numrata.Visible)
    Zoom(Of FRMXXSEOF)(ctl, Sub(f) f.cmdConferma.PerformClick())
    Assert.Equal("0|2023|B|12|2|0", Chiave(ctl))
    Assert.Equal(12, CInt(dr("em_numord")))
    Assert.Equal(2, CInt(dr("em_vers")))

    ' Type "A" disables the version editor but does not clear it, so the 2 from the offer stays in
    ' the key below.
    ctl.cbEm_tipork.SelectedValue = "A"
    Assert.False(ctl.edEm_vers.Enabled)
    ' Year 0 and a blank series put no year or series filter on the standard zoom; RispostaTest
    ' captures the table offered and answers with index 0 in place of a user choice.
    ctl.edEm_anno.NTSTextDB = "0"
    ctl.edEm_serie.NTSTextDB = ""
    Dim dtZoom As DataTable = Nothing
    NTSZOOM.RispostaTest = Function(dt)
                             dtZoom = dt
                             Return 0
                           End Function
    ctl.edEm_anno.Focus()
    ctl.tlbZoom.PerformClick()
    ' Cleared at once, so later zooms open their real dialog.
    NTSZOOM.RispostaTest = Nothing
    ' Of the two testmag rows only the 'A' one is offered; choosing it fills year Now.Year, series
    ' F and number 41, and vers keeps 2.
    Assert.Equal(1, dtZoom.Rows.Count)
    Assert.Equal("0|" & Now.Year & "|F|41|2|0", Chiave(ctl))
    Assert.Equal(Now.Year, CInt(dr("em_anno")))

    ' Year 2022 and series Z narrow the two 'O' orders to one grid row, which is counted before
    ' confirming.
    ctl.cbEm_tipork.SelectedValue = "O"
    ctl.edEm_anno.NTSTextDB = "2022"
    ctl.edEm_serie.NTSTextDB = "Z"
    Dim lRighe As Integer = -1
    Zoom(Of FRMXXSEDO)(ctl, Sub(f)
                              lRighe = f.grvOrdini.RowCount
                              f.cmdConferma.PerformClick()
                            End Sub)
    Assert.Equal(1, lRighe)
    Assert.Equal("0|2022|Z|9|2|0", Chiave(ctl))

    ' Type "@" shows the instalment editor; the instalment lookup fills numcontr from sc_conto
    ' (1001) and the rata (2), while vers still holds its earlier 2.
    ctl.cbEm_tipork.SelectedValue = "@"
    Assert.True(ctl.edEm_numrata.Visible)
    Zoom(Of FRMXXSESC)(ctl, Sub(f) f.cmdConferma.PerformClick())
    Assert.Equal("1001|2021|S|33|2|2", Chiave(ctl))
    Assert.Equal(1001, CInt(dr("em_numcontr")))
    Assert.Equal(2, CInt(dr("em_numrata")))
  End Sub

  <Fact>
  Public Sub DocumentoCollegato_AnnullaSerieMaiuscolaEZoomStandard()
    Dim ctl As NTSXXWMAI = ApriConDocumenti()
    ctl.cbEm_tipork.SelectedValue = "!"
    ' Annulla leaves every key field at zero; Replace accepts the series as either empty or a
    ' single space.
    Zoom(Of FRMXXSEOF)(ctl, Sub(f) f.cmdAnnulla.PerformClick())
    Assert.Equal("0|0| |0|0|0", Chiave(ctl).Replace("||", "| |"))
    ' The only 'R' order is in 2022, so a 2021 search finds nothing. Conferma with no row shows
    ' "Selezionare un ordine" and leaves the dialog open, which is why Close is called explicitly.
    ctl.cbEm_tipork.SelectedValue = "R"
    ctl.edEm_anno.NTSTextDB = "2021"
    Zoom(Of FRMXXSEDO)(ctl, Sub(f)
                              f.cmdConferma.PerformClick()
                              f.Close()
                            End Sub)
    Assert.Equal("Selezionare un ordine", CLE__APP.Messaggi.Last)
    ' The cancelled lookup keeps the typed year and leaves the number at 0.
    Assert.Equal("2021", ctl.edEm_anno.Text)
    Assert.Equal("0", ctl.edEm_numord.Text)
    NTSZOOM.RispostaTest = Function(dt) -1
    ctl.cbEm_tipork.SelectedValue = "B"
    ctl.edEm_anno.Focus()
    ctl.tlbZoom.PerformClick()
    Assert.Equal("0", ctl.edEm_numord.Text)

    ' The series is upper-cased when focus leaves the editor, both in the text and in em_serie of
    ' the row.
    ctl.edEm_serie.Focus()
    ctl.edEm_serie.Text = "ab"
    ctl.edEm_numord.Focus()
    Assert.Equal("AB", ctl.edEm_serie.Text)
    Assert.Equal("AB", ctl.dsWmai.Tables("EMAILS").Rows(0)("em_serie"))

    ' Focused on the opportunity code, tlbZoom opens the standard zoom; answer 0 picks its first
    ' row, opportunity 3.
    NTSZOOM.RispostaTest = Function(dt) 0
    ctl.edEm_codoppo.Focus()
    ctl.tlbZoom.PerformClick()
    NTSZOOM.RispostaTest = Nothing
    Assert.Equal("3", ctl.edEm_codoppo.Text)
    Assert.Equal(3, CInt(ctl.dsWmai.Tables("EMAILS").Rows(0)("em_codoppo")))
  End Sub

  ''' <summary>
  ''' Returns every request the composer made to open a child program with this name, in the order
  ''' the requests were made.
  ''' </summary>
  Private Shared Function Richieste(ByVal oMenu As CLE__MENU, ByVal strProg As String) As CLE__RICHIESTA()
    Return oMenu.RichiesteChild.Where(Function(r) r.strProgramma = strProg).ToArray
  End Function

  ''' <summary>Sends the message and waits until the composer has asked for the given number of programs.</summary>
  Private Shared Sub Invia(ByVal oMenu As CLE__MENU, ByVal ctl As NTSXXWMAI, ByVal strOggetto As String, ByVal lRichieste As Integer)
    ' The body is prefixed so the signature stays; its semicolon checks how the text survives the
    ' ;-separated parameter string. The IsBis composer has no ceEditor, so its body is left as it
    ' is.
    ctl.edEm_oggetto.Text = strOggetto
    If ctl.ceEditor IsNot Nothing Then ctl.ceEditor.wbEmail.Document.Body.InnerHtml = "Ciao; a presto" & ctl.ceEditor.wbEmail.Document.Body.InnerHtml
    ctl.tlbInvia.PerformClick()
    ' Sending ends asynchronously, so the wait polls the request count and reports the collected
    ' messages on failure. The count is cumulative for the whole menu, so callers pass the running
    ' total.
    Assert.True(Ambiente.AttendiChe(Function() oMenu.RichiesteChild.Count >= lRichieste), String.Join("|", CLE__APP.Messaggi))
  End Sub

  Private Shared Function CodiceAttivita(ByVal strOggetto As String) As Integer
    ' Reads em_codcrac of the saved message with this subject; Rows(0) throws if that message has
    ' not been saved yet.
    Return CInt(Ambiente.Leggi("SELECT em_codcrac FROM emails WHERE em_oggetto = @p0", strOggetto).Rows(0)(0))
  End Function

  <Fact>
  Public Sub Attivita_GenerataOPropostaPerIlLeadDestinatario()
    ' With option "S" the activity is generated. The parameters carry the lead as nine digits in
    ' field 1, the subject in field 10 and the body in field 11, with ";" turned into "§" so the
    ' split stays aligned. Field 12 is "1" and dPar1 is 2.
    Dim oMenu As CLE__MENU = Ambiente.NuovoMenu()
    oMenu.lModuliExt = 32
    oMenu.SaveSettingBus("OPZIONI", ".", ".", "CreaAttivitàInvioEmail", "S", ".", "", "", "")
    Invia(oMenu, Ambiente.Apri(oMenu, "strPar3=paolo@lead.example"), "Generata", 1)
    Dim r As CLE__RICHIESTA = Richieste(oMenu, "FRMCRCRAC").Single
    Dim campi() As String = r.oParam.strParam.Split(";"c)
    Assert.Equal("000000007", campi(1))
    Assert.Equal("Generata", campi(10))
    Assert.StartsWith("Ciao§ a presto", campi(11))
    Assert.Equal("1", campi(12))
    Assert.Equal(2D, r.oParam.dPar1)
    ' The new activity's code, in field 0, is written back to em_codcrac after sending, so the
    ' check polls for it.
    Assert.True(Ambiente.AttendiChe(Function() CodiceAttivita("Generata") = CInt(campi(0))))

    ' With "P" the activity is only proposed: the request comes from BNXXWMAI, its parameters end
    ' with 0, dPar1 is 0, and after 300 ms the message still has no activity code.
    oMenu.SaveSettingBus("OPZIONI", ".", ".", "CreaAttivitàInvioEmail", "P", ".", "", "", "")
    Invia(oMenu, Ambiente.Apri(oMenu, "strPar3=beta@lead.example"), "Proposta", 2)
    r = Richieste(oMenu, "FRMCRCRAC").Last
    Assert.Equal("BNXXWMAI", r.oParam.strNomProg)
    Assert.EndsWith(";0;", r.oParam.strParam)
    Assert.Equal(0D, r.oParam.dPar1)
    Ambiente.Attendi(300)
    Assert.Equal(0, CodiceAttivita("Proposta"))

    ' More than three leads with "P": Yes generates them all, none linked to the message.
    Ambiente.Esegui("INSERT INTO leads (codditt, le_codlead, le_email) VALUES ('PROVA', 8, 'l8@x.example'), ('PROVA', 9, 'l9@x.example'), ('PROVA', 10, 'l10@x.example')")
    ' The queued Yes answers the question raised for more than three leads. The wait target of 6
    ' is the earlier 2 plus one request per lead, and Skip(2) keeps just these four.
    Ambiente.Risposte.Enqueue(MsgBoxResult.Yes)
    Invia(oMenu, Ambiente.Apri(oMenu, "strPar3=beta@lead.example;l8@x.example;l9@x.example;l10@x.example"), "Quattro", 6)
    Assert.All(Richieste(oMenu, "FRMCRCRAC").Skip(2), Sub(x) Assert.EndsWith(";1;", x.oParam.strParam))
    Assert.Equal(0, CodiceAttivita("Quattro"))
    ' Cancel suppresses every request. Invia's wait passes at once because 6 are already counted,
    ' so a fixed one-second wait checks that nothing is added.
    Ambiente.Risposte.Enqueue(MsgBoxResult.Cancel)
    Invia(oMenu, Ambiente.Apri(oMenu, "strPar3=beta@lead.example;l8@x.example;l9@x.example;l10@x.example"), "Nessuna", 6)
    Ambiente.Attendi(1000)
    Assert.Equal(6, Richieste(oMenu, "FRMCRCRAC").Length)
    ' ProponiAttivit called directly returns True and adds one request, bringing the total to 7.
    Assert.True(Ambiente.Apri(oMenu, "strPar3=beta@lead.example").ProponiAttivit(2, False))
    Assert.Equal(7, Richieste(oMenu, "FRMCRCRAC").Length)
  End Sub

  <Fact>
  Public Sub Attivita_ChiusaSoloSeDaFareEDiTipoEmail()
    Dim oMenu As CLE__MENU = Ambiente.NuovoMenu()
    oMenu.lModuliExt = 32
    ' Type 1 is 'E' and type 2 is 'T'. Activity 5 is 'D' of type 1, 6 is 'F' of type 1 and 7 is
    ' 'D' of type 2, so only 5 meets both conditions.
    Ambiente.Esegui("INSERT INTO tabtaco (codditt, tb_codtaco, tb_tipolc, tb_prevcons) VALUES ('PROVA', 1, 'E', 'S'), ('PROVA', 2, 'T', 'S')")
    Ambiente.Esegui("INSERT INTO cract (codditt, ca_codcrac, ca_codtaco, ca_status) VALUES ('PROVA', 5, 1, 'D'), ('PROVA', 6, 1, 'F'), ('PROVA', 7, 2, 'D')")
    ' Sending a message linked to activity 5 makes one FRMCRESAT request for that activity and
    ' opens no FRMCRCRAC.
    Invia(oMenu, Ambiente.Apri(oMenu, "strPar3=anna@cliente.example", "dPar4=5"), "Chiusa", 1)
    Assert.Equal(5D, Richieste(oMenu, "FRMCRESAT").Single.oParam.dPar1)
    Assert.Empty(Richieste(oMenu, "FRMCRCRAC"))
    ' For 6 and 7 the request count is already 1, so Invia does not wait; the end of sending is
    ' detected by the form closing instead. Afterwards FRMCRESAT still has its single request.
    For Each strAtt As String In New String() {"6", "7"}
      Dim ctl As NTSXXWMAI = Ambiente.Apri(oMenu, "strPar3=anna@cliente.example", "dPar4=" & strAtt)
      Invia(oMenu, ctl, "Aperta" & strAtt, 1)
      Assert.True(Ambiente.AttendiChe(Function() ctl.IsDisposed OrElse Not ctl.FindForm.Visible))
    Next
    Assert.Single(Richieste(oMenu, "FRMCRESAT"))
  End Sub

  <Fact>
  Public Sub IsBis_AttivitaGenerataDallEventoDellEntita()
    ' The IsBis composer has no HTML editor: the plain text typed in edTesto reaches the activity
    ' wrapped in <html><body>, and the generated code is stored on the message.
    Dim oMenu As CLE__MENU = Ambiente.NuovoMenu(True)
    oMenu.lModuliExt = 32
    oMenu.SaveSettingBus("OPZIONI", ".", ".", "CreaAttivitàInvioEmail", "S", ".", "", "", "")
    Dim ctl As NTSXXWMAI = Ambiente.Apri(oMenu, "strPar3=beta@lead.example")
    ctl.edTesto.Text = "Testo bis"
    Invia(oMenu, ctl, "Bis", 1)
    Dim campi() As String = Richieste(oMenu, "FRMCRCRAC").Single.oParam.strParam.Split(";"c)
    Assert.StartsWith("<html><body>Testo bis", campi(11))
    Assert.Equal(CInt(campi(0)), CodiceAttivita("Bis"))
  End Sub

  ''' <summary>In the reference picker: the type, the search text, then Conferma on the first row.</summary>
  Private Shared Sub Collega(ByVal f As FRMXXCOC1, ByVal strTipo As String, ByVal strRicerca As String)
    ' Conferma takes whatever row the search leaves first, so strRicerca must be specific enough
    ' to put the wanted reference there.
    f.cbTipo.SelectedValue = strTipo
    f.edRicerca.Text = strRicerca
    f.cmdRicerca.PerformClick()
    f.cmdConferma.PerformClick()
  End Sub

  <Fact>
  Public Sub Riferimenti_CollegatiMostratiRimossiESalvati()
    ' Three links are attempted: lead "beta", contact "Verdi", then lead "7", which is the Beta
    ' Spa lead already linked. The picker reports the duplicate and stays visible, so Annulla
    ' closes it.
    Dim ctl As NTSXXWMAI = Ambiente.Apri(Ambiente.NuovoMenu(), "strPar3=a@x.example")
    Ambiente.SulProssimoDialogo(Of FRMXXCOC1)(Sub(f) Collega(f, "L", "beta"))
    ctl.cmdRiferimenti.PerformClick()
    Ambiente.SulProssimoDialogo(Of FRMXXCOC1)(Sub(f) Collega(f, "G", "Verdi"))
    ctl.cmdRiferimenti.PerformClick()
    Dim bAperto As Boolean
    Ambiente.SulProssimoDialogo(Of FRMXXCOC1)(Sub(f)
                                                Collega(f, "L", "7")
                                                bAperto = f.Visible
                                                f.cmdAnnulla.PerformClick()
                                              End Sub)
    ctl.cmdRiferimenti.PerformClick()
    Assert.True(bAperto)
    Assert.Contains("Riferimento gia' collegato all'e-mail", CLE__APP.Messaggi.Last)
    ' Each linked reference is a control in pnFitt, kept in link order; while any is present, the
    ' company combo is locked.
    Dim etichette() As String = ctl.pnFitt.Controls.Cast(Of Control).Select(Function(c) c.Text).ToArray
    Assert.Equal(New String() {"Beta Spa", "Anna Verdi (Alfa Srl)"}, etichette)
    Assert.False(ctl.cbCodditt.Enabled)

    Dim lbBeta As Control = ctl.pnFitt.Controls(0)
    ' A right click on a label selects it for tlbRimuovi; the remaining label moves to Left 0,
    ' closing the gap.
    ctl.Riferimenti_MouseClick(lbBeta, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
    ctl.tlbRimuovi.PerformClick()
    Assert.Equal(1, ctl.pnFitt.Controls.Count)
    Assert.Equal(0, ctl.pnFitt.Controls(0).Left)
    Assert.False(ctl.cbCodditt.Enabled)
    ctl.edEm_oggetto.Text = "Con riferimenti"
    ' Saving writes one emaildes row of type 'B' for the remaining reference, numbered 1 in
    ' emd_ogprogr.
    ctl.tlbSalva.PerformClick()
    Dim dt As DataTable = Ambiente.Leggi("SELECT emd_contodest, emd_ogprogr FROM emaildes d JOIN emails e ON e.em_id = d.emd_id WHERE e.em_oggetto = 'Con riferimenti' AND d.emd_tipodes = 'B'")
    Assert.Equal(1, dt.Rows.Count)
    Assert.Equal(1, CInt(dt.Rows(0)("emd_ogprogr")))

    ' Removing the last reference unlocks the company combo.
    ctl.Riferimenti_MouseClick(ctl.pnFitt.Controls(0), New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
    ctl.tlbRimuovi.PerformClick()
    Assert.Equal(0, ctl.pnFitt.Controls.Count)
    Assert.True(ctl.cbCodditt.Enabled)
  End Sub

  <Fact>
  Public Sub IsBis_RiferimentiDallaFinestraCollegamenti()
    ' In IsBis mode cmdRiferimenti opens FRM__ALLE. Each tlbNuovo there opens FRMXXCOC1, so its
    ' answer is registered just before the click. The rows are read, then row 0 (Lucia Bianchi) is
    ' deleted, leaving one.
    Dim ctl As NTSXXWMAI = Ambiente.Apri(Ambiente.NuovoMenu(True), "strPar3=a@x.example")
    Dim righe As New List(Of String)
    Ambiente.SulProssimoDialogo(Of FRM__ALLE)(Sub(f)
                                                Ambiente.SulProssimoDialogo(Of FRMXXCOC1)(Sub(c) Collega(c, "O", "LUCIA"))
                                                f.tlbNuovo.PerformClick()
                                                Ambiente.SulProssimoDialogo(Of FRMXXCOC1)(Sub(c) Collega(c, "C", ""))
                                                f.tlbNuovo.PerformClick()
                                                For Each dr As DataRow In f.dsAlle.Tables("ALLEGATI").Rows
                                                  righe.Add(CStr(dr("xx_alle")))
                                                Next
                                                f.grvAlle.FocusedRowHandle = 0
                                                f.tlbCancella.PerformClick()
                                                righe.Add(f.dsAlle.Tables("ALLEGATI").Rows.Count.ToString)
                                                f.tlbEsci.PerformClick()
                                              End Sub)
    ctl.cmdRiferimenti.PerformClick()
    ' The remaining account reference, Alfa Srl, is shown in lbCollega and saved as a 'B'
    ' recipient with conto 1001.
    Assert.Equal(New String() {"Lucia Bianchi", "Alfa Srl", "1"}, righe.ToArray)
    Assert.Equal("Alfa Srl", ctl.lbCollega.Text)
    Assert.Equal(1001, CInt(ctl.dsWmai.Tables("EMAILDES").Select("emd_tipodes = 'B'").Single()("emd_contodest")))
    Assert.False(ctl.cbCodditt.Enabled)
    Dim bAbilitata As Boolean = False
    ' Deleting the last row must unlock the combo while the dialog is still open.
    Ambiente.SulProssimoDialogo(Of FRM__ALLE)(Sub(f)
                                                f.grvAlle.FocusedRowHandle = 0
                                                f.tlbCancella.PerformClick()
                                                ' The open dialog disables the composer's form: its own state is read.
                                                ctl.FindForm().Enabled = True
                                                bAbilitata = ctl.cbCodditt.Enabled
                                                ctl.FindForm().Enabled = False
                                                f.tlbEsci.PerformClick()
                                              End Sub)
    ctl.cmdRiferimenti.PerformClick()
    Assert.True(bAbilitata)
  End Sub

End Class
