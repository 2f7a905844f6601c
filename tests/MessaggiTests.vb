Imports SytaVan.BEXXWMAI

''' <summary>Stored messages through the composer: reply, reply all, forward, drafts, the unattended
''' send, sending and its failure, and the entity's rules these rest on.</summary>
Public Class MessaggiTests

  ''' <summary>Stores a message (a draft with strBozza "S") with its recipients ("T:a", "C:b") and returns its id.</summary>
  Private Shared Function Memorizza(ByVal strMitt As String, ByVal strOggetto As String, ByVal strTesto As String, ByVal strBozza As String, ByVal strIndrisp As String, ByVal ParamArray strDes() As String) As Integer
    Dim lId As Integer = CInt(Ambiente.Leggi("INSERT INTO emails (codditt, em_utente, em_mitt, em_indrisp, em_oggetto, em_bozza, em_data, em_testomsg, em_idmsgest, em_idmsgserver) " &
      "VALUES ('PROVA', 'admin', @p0, @p1, @p2, @p3, now(), @p4, '<orig@esterno.example>', 'SRV9') RETURNING em_id", strMitt, strIndrisp, strOggetto, strBozza, strTesto).Rows(0)(0))
    For i As Integer = 0 To strDes.Length - 1
      Ambiente.Esegui("INSERT INTO emaildes (emd_id, emd_riga, codditt, emd_tipodes, emd_dest) VALUES (@p0, @p1, 'PROVA', @p2, @p3)", lId, i + 1, strDes(i).Substring(0, 1), strDes(i).Substring(2))
    Next
    Return lId
  End Function

  ''' <summary>Sends and waits for the message with the subject at the SMTP server.</summary>
  Private Shared Function Invia(ByVal ctl As NTSXXWMAI, ByVal strOggetto As String) As String
    ' Counts the matching captured messages before the click, so the wait below sees a new arrival
    ' and not a message with the same subject sent earlier.
    Dim lPrima As Integer = Ambiente.Posta.Count(Function(m) m.Contains(strOggetto))
    ctl.tlbInvia.PerformClick()
    ' On a timeout the assertion text is every message the application reported, joined with "|".
    Assert.True(Ambiente.AttendiChe(Function() Ambiente.Posta.Count(Function(m) m.Contains(strOggetto)) > lPrima), String.Join("|", CLE__APP.Messaggi))
    ' Returns the last captured message whose text contains the subject.
    Return Ambiente.Posta.Last(Function(m) m.Contains(strOggetto))
  End Function

  Private Shared Function Testo(ByVal ctl As NTSXXWMAI) As String
    ' In IsBis mode the body lives in the plain text box; otherwise it is the inner HTML of the
    ' browser editor's document body.
    Return If(CLN__STD.IsBis, ctl.edTesto.Text, ctl.ceEditor.wbEmail.Document.Body.InnerHtml)
  End Function

  <Fact>
  Public Sub Rispondi_AlMittenteConROggettoECitazione()
    ' Each scenario runs once per IsBis mode, each time on a fresh menu.
    For Each bIsBis As Boolean In {False, True}
      Dim oMenu As CLE__MENU = Ambiente.NuovoMenu(bIsBis)
      ' To is the reply-to (em_indrisp) where the original has one, else its sender.
      Dim lId As Integer = Memorizza("cliente@esterno.example", "Preventivo " & bIsBis, "<html><body>Testo originale</body></html>", "N", If(bIsBis, " ", "Acquisti <acquisti@esterno.example>"), "T:io@prova.example")
      Dim ctl As NTSXXWMAI = Ambiente.Apri(oMenu, "strParam=Rispondi", "dPar1=" & lId)
      ' With a reply-to stored, its display name is dropped and the address ends in "; ". With the
      ' blank reply-to " ", the sender is used and ends in ";" alone.
      Assert.Equal(If(bIsBis, "cliente@esterno.example;", "acquisti@esterno.example; "), ctl.edA.Text)
      Assert.Equal("R: Preventivo " & bIsBis, ctl.edEm_oggetto.Text)
      Assert.Contains("Testo originale", Testo(ctl))
      Dim strMail As String = Invia(ctl, "R: Preventivo " & bIsBis)
      ' The original's stored external id comes back as the In-Reply-To header.
      Assert.Contains("In-Reply-To: <orig@esterno.example>", strMail)
      Assert.Contains("Testo originale", strMail)
      ' The saved copy of the reply keeps the original's id in em_inrispa, and the check polls
      ' instead of reading once.
      Assert.True(Ambiente.AttendiChe(Function() Ambiente.Leggi("SELECT 1 FROM emails WHERE em_oggetto = @p0 AND em_inrispa = '<orig@esterno.example>'", "R: Preventivo " & bIsBis).Rows.Count = 1))
    Next
  End Sub

  <Fact>
  Public Sub RispTutti_AltriDestinatariSenzaDoppiNeMittente()
    Dim oMenu As CLE__MENU = Ambiente.NuovoMenu()
    ' The recipients hold a case-only duplicate of altro and the user's own address in both To and
    ' Cc.
    Dim lId As Integer = Memorizza("cliente@esterno.example", "Riunione", "Ci vediamo", "N", " ", "T:io@prova.example", "T:altro@esterno.example", "T:Altro@esterno.example", "C:terzo@esterno.example", "C:io@prova.example")
    ' strPar2 supplies the user's own address, which reply all has to leave out.
    Dim ctl As NTSXXWMAI = Ambiente.Apri(oMenu, "strParam=RispTutti", "dPar1=" & lId, "strPar2=io@prova.example")
    ' The sender comes first, and altro appears once in its first spelling. The user's own address
    ' is gone.
    Assert.Equal("cliente@esterno.example; altro@esterno.example; ", ctl.edA.Text)
    Assert.Equal("terzo@esterno.example; ", ctl.edCc.Text)
    Assert.Equal("R: Riunione", ctl.edEm_oggetto.Text)
  End Sub

  <Fact>
  Public Sub Inoltro_RiallegaFileEdEmailAllegata()
    For Each bIsBis As Boolean In {False, True}
      Dim oMenu As CLE__MENU = Ambiente.NuovoMenu(bIsBis)
      Dim lId As Integer = Memorizza("cliente@esterno.example", "Ordine " & bIsBis, "<html><body>Vedi allegato</body></html>", "N", " ", "T:io@prova.example")
      Dim lAll As Integer = Memorizza("fornitore@esterno.example", "Conferma fornitore", "Confermato", "N", " ")
      ' Links the second message as an embedded email of the first. The server id is built from
      ' 'SRV9', the forwarded message's id and the index 1 that also ends the placeholder
      ' attachment name.
      Ambiente.Esegui("UPDATE emails SET em_idmsgserver = @p0 WHERE em_id = @p1", "SRV9_rfc822_" & lId & "_1", lAll)
      ' Row 1 is a real file with content. Row 2 is the placeholder for the embedded email and
      ' carries no bytes.
      Ambiente.Esegui("INSERT INTO emailall (ema_id, ema_riga, codditt, ema_nomf, ema_file) VALUES (@p0, 1, 'PROVA', 'ordine.txt', @p1), (@p0, 2, 'PROVA', '<BNET_EMAIL_ALLEGATA_1>', @p2)",
                      lId, Text.Encoding.UTF8.GetBytes("righe ordine"), New Byte() {})
      Dim ctl As NTSXXWMAI = Ambiente.Apri(oMenu, "strParam=Inoltro", "dPar1=" & lId)
      Assert.Equal("I: Ordine " & bIsBis, ctl.edEm_oggetto.Text)
      Assert.Equal(2, ctl.arAllegati.Count)
      ' A forward starts with no To, so one is set before sending.
      ctl.edA.Text = "anna@cliente.example"
      Dim strMail As String = Invia(ctl, "I: Ordine " & bIsBis)
      Assert.Contains("ordine.txt", strMail)
      Assert.Contains("righe ordine", strMail)
      ' The embedded message travels as an attachment named after its subject plus ".eml".
      Assert.Contains("Conferma fornitore.eml", strMail)
      Assert.Contains("Vedi allegato", strMail)
      ' The stored copy of the forward carries both attachments as rows.
      Assert.True(Ambiente.AttendiChe(Function() Ambiente.Leggi("SELECT 1 FROM emails e JOIN emailall a ON a.ema_id = e.em_id WHERE e.em_oggetto = @p0", "I: Ordine " & bIsBis).Rows.Count = 2))
    Next
  End Sub

  <Fact>
  Public Sub CaricaEmail_BozzaConPerContoDi()
    For Each bIsBis As Boolean In {False, True}
      Dim oMenu As CLE__MENU = Ambiente.NuovoMenu(bIsBis)
      ' A draft ("S") whose sender is info@ and reply-to is io@. The "D:" recipient is expected in
      ' Ccn.
      Dim lId As Integer = Memorizza("info@prova.example", "Bozza listino", "<html><body>Nuovo listino</body></html>", "S", "io@prova.example", "T:anna@cliente.example", "D:lucia@prova.example")
      Ambiente.Esegui("INSERT INTO emailall (ema_id, ema_riga, codditt, ema_nomf, ema_file) VALUES (@p0, 1, 'PROVA', 'listino.txt', @p1)", lId, Text.Encoding.UTF8.GetBytes("prezzi"))
      Dim ctl As NTSXXWMAI = Ambiente.Apri(oMenu, "strParam=CaricaEmail", "dPar1=" & lId)
      Assert.Equal("Bozza listino", ctl.edEm_oggetto.Text)
      Assert.Equal("anna@cliente.example;", ctl.edA.Text)
      Assert.Equal("lucia@prova.example;", ctl.edCcn.Text)
      ' The sender combo shows the stored reply-to, and the reply-to combo shows the stored
      ' sender.
      Assert.Equal("io@prova.example", CLN__STD.NTSCStr(ctl.cbEm_mitt.SelectedValue))
      Assert.Equal("info@prova.example", CLN__STD.NTSCStr(ctl.cbEm_indrisp.SelectedValue))
      Assert.Contains("Nuovo listino", Testo(ctl))
      Assert.Equal(1, ctl.arAllegati.Count)
      Dim strMail As String = Invia(ctl, "Bozza listino")
      Assert.Contains("From: info@prova.example", strMail)
      Assert.Contains("prezzi", strMail)
      ' Sending a draft updates its own row (same em_id): the flag becomes 'N' and sender and
      ' reply-to keep their stored columns.
      Assert.True(Ambiente.AttendiChe(Function() Ambiente.Leggi("SELECT 1 FROM emails WHERE em_id = @p0 AND em_bozza = 'N' AND em_mitt = 'info@prova.example' AND em_indrisp = 'io@prova.example'", lId).Rows.Count = 1))
    Next
  End Sub

  <Fact>
  Public Sub SpedisciEmail_InviaIlMessaggioDopoCinqueSecondi()
    Dim oMenu As CLE__MENU = Ambiente.NuovoMenu()
    Dim lId As Integer = Memorizza("io@prova.example", "Invio differito", "<html><body>Promemoria</body></html>", "S", " ", "T:alfa@cliente.example")
    Dim lPrima As Integer = Ambiente.Posta.Count(Function(m) m.Contains("Invio differito"))
    Dim ctl As NTSXXWMAI = Ambiente.Apri(oMenu, "strParam=SpedisciEmail", "dPar1=" & lId)
    ' After three seconds nothing may have gone out yet.
    Ambiente.Attendi(3000)
    Assert.Equal(lPrima, Ambiente.Posta.Count(Function(m) m.Contains("Invio differito")))
    ' The message must then arrive with both its subject and its body.
    Assert.True(Ambiente.AttendiChe(Function() Ambiente.Posta.Count(Function(m) m.Contains("Invio differito") AndAlso m.Contains("Promemoria")) > lPrima), String.Join("|", CLE__APP.Messaggi))
    Assert.True(Ambiente.AttendiChe(Function() Ambiente.Leggi("SELECT 1 FROM emails WHERE em_id = @p0 AND em_bozza = 'N'", lId).Rows.Count = 1))
  End Sub

  <Fact>
  Public Sub Invia_ChiedeDestinatarioEOggetto()
    For Each bIsBis As Boolean In {False, True}
      Dim ctl As NTSXXWMAI = Ambiente.Apri(Ambiente.NuovoMenu(bIsBis))
      ' A click with no recipient only reports the missing recipient.
      ctl.tlbInvia.PerformClick()
      Assert.Contains("Specificare almeno un destinatario", CLE__APP.Messaggi.Last)
      ctl.edA.Text = "alfa@cliente.example"
      ' The queued No answers the prompt about the empty subject. The composer must stay enabled
      ' and nothing is sent.
      Ambiente.Risposte.Enqueue(MsgBoxResult.No)
      ctl.tlbInvia.PerformClick()
      Assert.Contains("oggetto del messaggio è vuoto", CLE__APP.Messaggi.Last)
      Assert.True(ctl.pnTutto.Enabled)
      Dim lPrima As Integer = Ambiente.Posta.Length
      ' With no answer queued this time, the message with an empty subject is sent.
      ctl.tlbInvia.PerformClick()
      Assert.True(Ambiente.AttendiChe(Function() Ambiente.Posta.Length > lPrima), String.Join("|", CLE__APP.Messaggi))
      ' After a successful send the composer is either disposed or its form is hidden.
      Assert.True(Ambiente.AttendiChe(Function() ctl.IsDisposed OrElse Not ctl.FindForm.Visible))
      Assert.Contains("alfa@cliente.example", Ambiente.Posta.Last)
      Assert.True(Ambiente.AttendiChe(Function() Ambiente.Leggi("SELECT 1 FROM emails e JOIN emaildes d ON d.emd_id = e.em_id WHERE e.em_oggetto = '' AND d.emd_contodest = 1001").Rows.Count = 1))
    Next
  End Sub

  <Fact>
  Public Sub Invia_ServerAssenteOEsciNascosto_Riattiva()
    For Each bIsBis As Boolean In {False, True}
      Dim oMenu As CLE__MENU = Ambiente.NuovoMenu(bIsBis)
      ' Points every emailda row at port 1, where the send is expected to fail.
      Ambiente.Esegui("UPDATE emailda SET eda_porta = 1")
      Dim ctl As NTSXXWMAI = Ambiente.Apri(oMenu, "strPar3=alfa@cliente.example")
      ctl.edEm_oggetto.Text = "Non parte"
      ctl.tlbInvia.PerformClick()
      ' Polls the application's messages for either "fallito" or "errore".
      Assert.True(Ambiente.AttendiChe(Function() CLE__APP.Messaggi.Any(Function(m) m.Contains("fallito") OrElse m.Contains("errore"))), String.Join("|", CLE__APP.Messaggi))
      ' After the failure the composer is enabled and visible again, and the sending panel is
      ' hidden.
      Assert.True(Ambiente.AttendiChe(Function() ctl.pnTutto.Enabled AndAlso ctl.FindForm.Visible AndAlso Not ctl.pnInvio.Visible))
      ' A failed send stores nothing.
      Assert.Equal(0, Ambiente.Leggi("SELECT 1 FROM emails").Rows.Count)
    Next
    ' Sent with the exit button hidden: the composer stays open where it was.
    Dim ctlResta As NTSXXWMAI = Ambiente.Apri(Ambiente.NuovoMenu(), "strPar3=alfa@cliente.example", "bPar2=False")
    ' The form's position is kept to show the composer did not move after sending.
    Dim lTop As Integer = ctlResta.FindForm.Top
    ctlResta.edEm_oggetto.Text = "Resta"
    ctlResta.tlbInvia.PerformClick()
    Assert.True(Ambiente.AttendiChe(Function() Ambiente.Leggi("SELECT 1 FROM emails WHERE em_oggetto = 'Resta'").Rows.Count = 1 AndAlso ctlResta.pnTutto.Enabled))
    Assert.Equal(lTop, ctlResta.FindForm.Top)
  End Sub

  <Fact>
  Public Sub SalvaBozze_ChiedeRegistraERiapre()
    For Each bIsBis As Boolean In {False, True}
      Dim oMenu As CLE__MENU = Ambiente.NuovoMenu(bIsBis)
      ' strPar3 prefills To and strPar4 prefills Cc, as the reopened draft shows.
      Dim ctl As NTSXXWMAI = Ambiente.Apri(oMenu, "strPar3=alfa@cliente.example", "strPar4=paolo@lead.example")
      ' A unique temp file, so repeated passes never collide.
      Dim strFile As String = Path.Combine(Path.GetTempPath(), "nota-" & Guid.NewGuid.ToString("N") & ".txt")
      File.WriteAllText(strFile, "nota interna")
      ' The file dialog hook returns this path instead of showing a dialog.
      NTSOpenFileDialog.RispostaTest = Function() New String() {strFile}
      ' In IsBis mode the attachments button opens an FRM__ALLE dialog. The handler presses its
      ' new button, which picks the file through the hook, and then closes it.
      If bIsBis Then Ambiente.SulProssimoDialogo(Of FRM__ALLE)(Sub(f)
                                                                 f.tlbNuovo.PerformClick()
                                                                 f.Close()
                                                               End Sub)
      ctl.cmdAllegati.PerformClick()
      ' Clears the hook so later dialogs behave normally.
      NTSOpenFileDialog.RispostaTest = Nothing
      ctl.edEm_oggetto.Text = "Da finire"
      If bIsBis Then ctl.edTesto.Text = "Prima stesura" Else ctl.ceEditor.wbEmail.Document.Body.InnerHtml = "Prima stesura"
      ' The first save is declined through the queued No and stores nothing.
      Ambiente.Risposte.Enqueue(MsgBoxResult.No)
      ctl.tlbSalva.PerformClick()
      Assert.Equal(0, Ambiente.Leggi("SELECT 1 FROM emails").Rows.Count)
      ctl.tlbSalva.PerformClick()
      Dim dt As DataTable = Ambiente.Leggi("SELECT em_id FROM emails WHERE em_bozza = 'S' AND em_oggetto = 'Da finire'")
      Assert.Equal(1, dt.Rows.Count)
      ' A third save leaves a single row in emails, so saving again does not add a second draft.
      ctl.tlbSalva.PerformClick()
      ' count(*) comes back as a Long, hence 1L.
      Assert.Equal(1L, Ambiente.Leggi("SELECT count(*) FROM emails").Rows(0)(0))
      ctl.FindForm.Close()
      Dim ctlRiaperto As NTSXXWMAI = Ambiente.Apri(oMenu, "strParam=CaricaEmail", "dPar1=" & CInt(dt.Rows(0)(0)))
      Assert.Equal("Da finire", ctlRiaperto.edEm_oggetto.Text)
      Assert.Equal("alfa@cliente.example;", ctlRiaperto.edA.Text)
      Assert.Equal("paolo@lead.example;", ctlRiaperto.edCc.Text)
      Assert.Contains("Prima stesura", Testo(ctlRiaperto))
      Assert.Equal(1, ctlRiaperto.arAllegati.Count)
      ' The reopened attachment is a file path whose content matches the original file.
      Assert.Equal("nota interna", File.ReadAllText(CStr(ctlRiaperto.arAllegati(0))))
      ctlRiaperto.FindForm.Close()
    Next
  End Sub

  <Fact>
  Public Sub Indirizzi_TogliDoppiEIndirizzoPresente()
    Dim ctl As NTSXXWMAI = Ambiente.Apri(Ambiente.NuovoMenu())
    Dim oCle As CLEXXWMAI = ctl.oCleWmai
    ' The list mixes ";" and "," separators and an empty entry. It also holds a case-only
    ' duplicate of anna and the user's own address.
    Dim strLista As String = "Anna <anna@cliente.example>; io@prova.example, ANNA@cliente.example;; beta@lead.example"
    ' The own address is given with a display name, yet it still removes the bare io@ entry. The
    ' list is rewritten in place.
    Assert.True(oCle.TogliDoppi(strLista, "Mario <io@prova.example>"))
    ' The first spelling and its display name are kept, and each entry ends in "; ".
    Assert.Equal("Anna <anna@cliente.example>; beta@lead.example; ", strLista)
    strLista = "a@x.example"
    ' An empty own address removes nothing, but it still appends the separator.
    oCle.TogliDoppi(strLista, "")
    Assert.Equal("a@x.example; ", strLista)
    ' Per these asserts, the call returns False when the address, ignoring display name and case,
    ' is in the array. It also returns False for a blank address. It returns True when the address
    ' is absent or the array is Nothing.
    Assert.False(oCle.IndirizzoPresente("Anna <ANNA@cliente.example>", New String() {"x@y.example", "anna@cliente.example"}))
    Assert.True(oCle.IndirizzoPresente("nuovo@cliente.example", New String() {"anna@cliente.example"}))
    Assert.True(oCle.IndirizzoPresente("nuovo@cliente.example", Nothing))
    Assert.False(oCle.IndirizzoPresente("  ", New String() {}))
  End Sub

  <Fact>
  Public Sub Corpo_PreparaCorpoECambiaFirma()
    Dim oMenu As CLE__MENU = Ambiente.NuovoMenu()
    ' The subject contains angle brackets to check HTML escaping. The body is empty.
    Dim lId As Integer = Memorizza("cliente@esterno.example", "Prezzi <2024>", "", "N", " ", "T:io@prova.example", "C:terzo@esterno.example")
    Dim ctl As NTSXXWMAI = Ambiente.Apri(oMenu)
    Dim oCle As CLEXXWMAI = ctl.oCleWmai
    Dim ds As DataSet = Nothing
    ' Loads message lId first. PreparaCorpo then takes its To and Cc from that message, io@ and
    ' terzo@ here.
    Assert.True(oCle.LeggiDatiEmail(lId, ds))
    Dim strA As String = "", strCc As String = ""
    Dim stm As IO.MemoryStream = Nothing
    ' Rewrites the body with the new signature and returns the page as a stream.
    Assert.True(oCle.PreparaCorpo("<b>Firma</b>", strA, strCc, "<html><body>Vecchio<!-- IFIRM -->vecchia firma<!-- FFIRM --></body></html>", stm))
    Dim strPagina As String = Text.Encoding.Default.GetString(stm.ToArray)
    Assert.Equal("io@prova.example; ", strA)
    Assert.Equal("terzo@esterno.example; ", strCc)
    Assert.Contains("<!-- IFIRM --><br><br>" & vbCrLf & "<b>Firma</b><!-- FFIRM -->", strPagina)
    Assert.Contains("Prezzi &lt;2024&gt;", strPagina)
    ' The old signature's markers are removed, and its text stays joined to the old body.
    Assert.Contains("Vecchiovecchia firma</body>", strPagina)
    ' The length lost by deleting "IFIRM" divided by its five letters counts the start markers,
    ' and exactly one must remain.
    Assert.Equal(1, (strPagina.Length - strPagina.Replace("IFIRM", "").Length) \ 5)
    Dim strRis As String = ""
    ' The text between the markers is replaced by two breaks, CRLF and the new signature.
    oCle.CambiaFirma("<p>Ciao</p><!-- IFIRM -->vecchia<!-- FFIRM --><p>dopo</p>", "nuova", strRis)
    Assert.Equal("<p>Ciao</p><!-- IFIRM --><br><br>" & vbCrLf & "nuova<!-- FFIRM --><p>dopo</p>", strRis)
    ' With no markers, a break and a new signature block go just before </body>.
    oCle.CambiaFirma("<html><body>Ciao</body></html>", "nuova", strRis)
    Assert.Equal("<html><body>Ciao<br><!-- IFIRM --><br><br>" & vbCrLf & "nuova<!-- FFIRM --></body></html>", strRis)
    ' With no markers, no body tag and an empty signature, the text comes back unchanged.
    oCle.CambiaFirma("Ciao", "", strRis)
    Assert.Equal("Ciao", strRis)
  End Sub

End Class
