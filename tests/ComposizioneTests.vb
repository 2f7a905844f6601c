''' <summary>The composer opened as the start program opens it: the toolbar, a new message and sending.</summary>
Public Class ComposizioneTests

  <Fact>
  Public Sub Esci_ChiudeLaFinestra()
    ' Closing may finish after the click returns, so a short wait comes before the check, and
    ' either a disposed or a hidden form passes.
    Dim ctl As NTSXXWMAI = Ambiente.Apri(Ambiente.NuovoMenu())
    Dim frm As Form = ctl.FindForm
    Assert.True(frm.Visible)
    ctl.tlbEsci.PerformClick()
    Ambiente.Attendi(100)
    Assert.True(frm.IsDisposed OrElse Not frm.Visible)
  End Sub

  <Fact>
  Public Sub NuovoMessaggio_ArrivaAlServerEdERegistrato()
    Dim ctl As NTSXXWMAI = Ambiente.Apri(Ambiente.NuovoMenu(), "strPar3=anna@cliente.example", "strPar4=paolo@lead.example")
    ' A uniquely named temporary file is attached by answering the open-file dialog; the answer is
    ' then cleared so later dialogs are not answered.
    Dim strFile As String = Path.Combine(Path.GetTempPath(), "offerta-" & Guid.NewGuid.ToString("N") & ".txt")
    File.WriteAllText(strFile, "contenuto allegato")
    NTSOpenFileDialog.RispostaTest = Function() New String() {strFile}
    ctl.cmdAllegati.PerformClick()
    NTSOpenFileDialog.RispostaTest = Nothing
    ctl.edEm_oggetto.Text = "Offerta"
    ' Prefixed so the signature is kept; the italic tag checks that the HTML reaches the server
    ' unchanged.
    ctl.ceEditor.wbEmail.Document.Body.InnerHtml = "Buon<i>giorno</i>" & ctl.ceEditor.wbEmail.Document.Body.InnerHtml
    ' The mail count is taken before sending, so the wait is for a new mail, which is then picked
    ' by its subject.
    Dim lPrima As Integer = Ambiente.Posta.Length
    ctl.tlbInvia.PerformClick()
    Assert.True(Ambiente.AttendiChe(Function() Ambiente.Posta.Length > lPrima), String.Join("|", CLE__APP.Messaggi))
    Dim strMail As String = Ambiente.Posta.Last(Function(m) m.Contains("Offerta"))
    Assert.Contains("anna@cliente.example", strMail)
    Assert.Contains("paolo@lead.example", strMail)
    Assert.Contains("Buon<i>giorno</i>", strMail)
    Assert.Contains(Path.GetFileName(strFile), strMail)
    ' em_bozza <> 'S' selects the sent row. The HTML body keeps the tags and the text body starts
    ' with them stripped; there are two To/Cc rows and one attachment, and count(*) comes back as
    ' Long.
    Dim dt As DataTable = Ambiente.Leggi("SELECT em_id, em_testomsg, em_testotxt FROM emails WHERE em_oggetto = 'Offerta' AND em_bozza <> 'S'")
    Assert.Equal(1, dt.Rows.Count)
    Assert.Contains("Buon<i>giorno</i>", CStr(dt.Rows(0)(1)))
    Assert.StartsWith("Buongiorno", CStr(dt.Rows(0)(2)))
    Assert.Equal(2L, Ambiente.Leggi("SELECT count(*) FROM emaildes WHERE emd_id = @p0 AND emd_tipodes IN ('T','C')", dt.Rows(0)(0)).Rows(0)(0))
    Assert.Equal(1L, Ambiente.Leggi("SELECT count(*) FROM emailall WHERE ema_id = @p0", dt.Rows(0)(0)).Rows(0)(0))
  End Sub

End Class
