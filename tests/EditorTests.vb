''' <summary>The body of the message: signature, editor and plain text, prepared messages, invitations and custom starts.</summary>
Public Class EditorTests

  Private Shared Function Corpo(ByVal ctl As NTSXXWMAI) As String
    Return ctl.ceEditor.wbEmail.Document.Body.InnerHtml
  End Function

  <Fact>
  Public Sub NuovoMessaggio_DestinatariFirmaEOpzioniUtente()
    Dim oMenu As CLE__MENU = Ambiente.NuovoMenu()
    ' With DefaultPriorità at -1, the new message opens with ckEm_prior checked and em_prior set
    ' to "1".
    oMenu.SaveSettingBus("BSXXCMAI", "OPZIONIUT", ".", "DefaultPriorità", "-1", " ", "", "", "")
    Dim ctl As NTSXXWMAI = Ambiente.Apri(oMenu, "strPar2=io@prova.example", "strPar3=a@x.example", "strPar4=c@x.example", "strPar5=n@x.example", "dPar4=5")
    ' Each address parameter lands in its own field followed by ";", and dPar4 becomes em_codcrac.
    Assert.Equal("a@x.example;", ctl.edA.Text)
    Assert.Equal("c@x.example;", ctl.edCc.Text)
    Assert.Equal("n@x.example;", ctl.edCcn.Text)
    Assert.Equal(5, CInt(ctl.dsWmai.Tables("EMAILS").Rows(0)("em_codcrac")))
    ' Line breaks are removed because "." in the pattern does not match them; the signature sits
    ' between the IFIRM and FFIRM markers.
    Assert.Matches("<!-- IFIRM -->.*<b>Mario Rossi</b><!-- FFIRM -->", Corpo(ctl).Replace(vbCrLf, ""))
    Assert.True(ctl.ckEm_prior.Checked)
    Assert.Equal("1", ctl.dsWmai.Tables("EMAILS").Rows(0)("em_prior"))
    Assert.False(ctl.ckEm_richric.Checked)
  End Sub

  <Fact>
  Public Sub Editing_TestoSempliceColorePrioritaECambioFirma()
    Dim ctl As NTSXXWMAI = Ambiente.Apri(Ambiente.NuovoMenu(), "strPar2=io@prova.example")
    ctl.ceEditor.wbEmail.Document.Body.InnerHtml = "Ciao <b>Anna</b>" & Corpo(ctl)
    ' tlbHtml switches to plain text with the tags stripped, then back to the editor.
    ctl.tlbHtml.PerformClick()
    Assert.False(ctl.ceEditor.Visible)
    Assert.True(ctl.edTesto.Visible)
    Assert.StartsWith("Ciao Anna", ctl.edTesto.Text)
    ctl.tlbHtml.PerformClick()
    Assert.True(ctl.ceEditor.Visible)
    ' cmdWinword writes the body to a file, the last one recorded in FRM__CHIL.FileAperti.
    ctl.ceEditor.cmdWinword.PerformClick()
    Assert.Contains("Ciao <b>Anna</b>", File.ReadAllText(FRM__CHIL.FileAperti.Last))
    ' Priority turns lbSfondo gold, and unchecking it restores black.
    ctl.ckEm_prior.Checked = True
    Assert.Equal(Drawing.Color.Gold, ctl.ceEditor.lbSfondo.BackColor)
    ctl.ckEm_prior.Checked = False
    Assert.Equal(Drawing.Color.Black, ctl.ceEditor.lbSfondo.BackColor)
    ' A new sender replaces the signature and keeps the text before it.
    ctl.cbEm_mitt.SelectedValue = "vendite@prova.example"
    Assert.Contains("Ciao <b>Anna</b>", Corpo(ctl))
    Assert.Contains("Ufficio vendite", Corpo(ctl))
    Assert.DoesNotContain("Mario Rossi", Corpo(ctl))
  End Sub

  ''' <summary>
  ''' Builds the one-row table, passed through ctlPar1, that a prepared message arrives in;
  ''' em_richric "S" checks ckEm_richric, and an empty html column opens the message in plain text.
  ''' </summary>
  Private Shared Function Preparato(ByVal strHtml As String, ByVal strTesto As String) As CLE__CLDP
    Dim dt As New DataTable
    For Each c As String In New String() {"codditt", "em_tipork", "em_numcontr", "em_anno", "em_serie", "em_numord", "em_vers", "em_numrata", "em_codchia", "em_codoppo", "em_codcrac", "em_oggetto", "em_richric", "a", "cc", "html", "testo", "allegati"}
      dt.Columns.Add(c)
    Next
    dt.Rows.Add("PROVA", "-", 0, 0, " ", 0, 0, 0, 0, 0, 0, "Preparato", "S", "a@x.example", "c@x.example", strHtml, strTesto, "")
    Return New CLE__CLDP With {.ctlPar1 = dt}
  End Function

  <Fact>
  Public Sub MessaggioPreparato_ConHtmlEConSoloTesto()
    Dim frm As FRM__CHIL = Program.ApriComposizione(Ambiente.NuovoMenu(), Preparato("<html><body>Corpo <b>html</b></body></html>", ""))
    frm.Show()
    Dim ctl As NTSXXWMAI = CType(frm.Controls(0), NTSXXWMAI)
    ' The HTML loads asynchronously, so the document text is polled.
    Assert.True(Ambiente.AttendiChe(Function() ctl.ceEditor.wbEmail.DocumentText.Contains("Corpo <b>html</b>")), String.Join("|", CLE__APP.Messaggi))
    Assert.Equal("Preparato", ctl.edEm_oggetto.Text)
    Assert.Equal("a@x.example", ctl.edA.Text)
    Assert.True(ctl.ckEm_richric.Checked)
    frm.Close()
    frm = Program.ApriComposizione(Ambiente.NuovoMenu(), Preparato("", "Solo testo"))
    frm.Show()
    ctl = CType(frm.Controls(0), NTSXXWMAI)
    Assert.False(ctl.tlbHtml.Checked)
    Assert.Equal("Solo testo", ctl.edTesto.Text)
    Assert.True(ctl.edTesto.Visible)
  End Sub

  <Fact>
  Public Sub InvitoEvento_OggettoCorpoEInvioAutomatico()
    Dim oMenu As CLE__MENU = Ambiente.NuovoMenu()
    ' strPar3 is split at the DIVISIONE marker into subject and body, and strPar4 goes to Ccn;
    ' without the option, nothing is saved after 300 ms.
    Dim ctl As NTSXXWMAI = Ambiente.Apri(oMenu, "strParam=InvitoEvento", "strPar3=Riunione<!-- DIVISIONE -->Ci vediamo alle 10", "strPar4=ospite@x.example", "dPar2=3")
    Assert.Equal("Riunione", ctl.edEm_oggetto.Text)
    Assert.Equal("ospite@x.example", ctl.edCcn.Text)
    Assert.True(ctl.lbNotifica.Visible)
    Assert.True(Ambiente.AttendiChe(Function() Corpo(ctl).Contains("Ci vediamo alle 10")))
    Assert.Contains("<!-- IFIRM -->", Corpo(ctl))
    Ambiente.Attendi(300)
    Assert.Equal(0L, Ambiente.Leggi("SELECT count(*) FROM emails").Rows(0)(0))
    ' With InvioAutomaticoAvvisiEventi at -1 the invitation sends itself; the one-second wait
    ' gives any second send time to appear, and exactly one mail with "Subject: Cena" must be
    ' found.
    oMenu.SaveSettingBus("BSEMWMAI", "OPZIONIUT", ".", "InvioAutomaticoAvvisiEventi", "-1", " ", "", "", "")
    Dim lPrima As Integer = Ambiente.Posta.Length
    ctl = Ambiente.Apri(oMenu, "strParam=InvitoEvento", "strPar3=Cena<!-- DIVISIONE -->Alle otto", "strPar4=ospite@x.example")
    Assert.True(Ambiente.AttendiChe(Function() Ambiente.Posta.Length > lPrima), String.Join("|", CLE__APP.Messaggi))
    Ambiente.Attendi(1000)
    Assert.Equal(1, Ambiente.Posta.Skip(lPrima).Count(Function(m) m.Contains("Subject: Cena")))
    Assert.Contains("Alle otto", Ambiente.Posta.Last)
  End Sub

  <Fact>
  Public Sub AvvioPersonalizzato_OggettoECorpoDaiParametri()
    ' Under "Pers", strPar2 is the body and strPar3 is the subject, which is also written to
    ' em_oggetto.
    Dim ctl As NTSXXWMAI = Ambiente.Apri(Ambiente.NuovoMenu(), "strParam=Pers", "strPar2=Testo <u>pers</u>", "strPar3=Oggetto pers")
    Assert.Equal("Oggetto pers", ctl.edEm_oggetto.Text)
    Assert.True(Ambiente.AttendiChe(Function() Corpo(ctl).Contains("Testo <u>pers</u>")))
    Assert.Equal("Oggetto pers", ctl.dsWmai.Tables("EMAILS").Rows(0)("em_oggetto"))
  End Sub

  <Fact>
  Public Sub IsBis_IlTestoSempliceHaLoStessoCorpo()
    ' With NuovoMenu(True) there is no HTML editor, and the same start fills edTesto instead.
    Dim ctl As NTSXXWMAI = Ambiente.Apri(Ambiente.NuovoMenu(True), "strParam=Pers", "strPar2=Testo pers", "strPar3=Oggetto")
    Assert.Null(ctl.ceEditor)
    Assert.True(ctl.edTesto.Visible)
    Assert.StartsWith("Testo pers", ctl.edTesto.Text)
  End Sub

End Class
