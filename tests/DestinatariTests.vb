''' <summary>The recipients of the composer: the picker FRMXXSEDE, Ctrl+V, address completion and the company combo.</summary>
Public Class DestinatariTests

  <Fact>
  Public Sub Selezione_AccodaAlCampoGiustoEAnnullaLoLascia()
    Dim ctl As NTSXXWMAI = Ambiente.Apri(Ambiente.NuovoMenu())
    ' The existing Cc text must survive, because additions are appended to it.
    ctl.edCc.Text = "x@y.example; "
    ' The picker adds the operators found, then on the lead tab makes a selection that is undone
    ' before Aggiungi, so nothing is added. Double-clicking row 1 twice adds paolo once. The
    ' result goes to Cc only, with no message.
    Ambiente.SulProssimoDialogo(Of FRMXXSEDE)(Sub(f)
                                                f.cmdRicerca.PerformClick()
                                                f.cmdSeleziona.PerformClick()
                                                f.cmdAggiungi.PerformClick()
                                                f.tsControl.SelectedTabPageIndex = 2
                                                f.cmdRicerca.PerformClick()
                                                f.cmdSeleziona.PerformClick()
                                                f.cmdDeseleziona.PerformClick()
                                                f.cmdAggiungi.PerformClick()
                                                f.grvLead.FocusedRowHandle = 1
                                                f.grvLead_DoubleClick(f.grvLead, EventArgs.Empty)
                                                f.grvLead_DoubleClick(f.grvLead, EventArgs.Empty)
                                                f.ckOttimistico.Checked = True
                                                f.cmdConferma.PerformClick()
                                              End Sub)
    ctl.cmdCc.PerformClick()
    Assert.Equal("x@y.example; lucia@prova.example; mario@prova.example; paolo@lead.example; ", ctl.edCc.Text)
    Assert.Equal("", ctl.edA.Text)
    Assert.Empty(CLE__APP.Messaggi)
    Dim bOttimistico As Boolean = False
    Dim strEtichetta As String = ""
    ' The picker remembers Ottimistico and labels the added list after the field it serves;
    ' Annulla discards the edit, so Cc is unchanged.
    Ambiente.SulProssimoDialogo(Of FRMXXSEDE)(Sub(f)
                                                bOttimistico = f.ckOttimistico.Checked
                                                strEtichetta = f.lbAggiunti.Text
                                                f.edAggiunti.Text = "z@z.example; "
                                                f.cmdAnnulla.PerformClick()
                                              End Sub)
    ctl.cmdCc.PerformClick()
    Assert.True(bOttimistico)
    Assert.Equal("Cc:", strEtichetta)
    Assert.Equal("x@y.example; lucia@prova.example; mario@prova.example; paolo@lead.example; ", ctl.edCc.Text)
    ctl.edCcn.Text = "x@y.example; "
    Ambiente.SulProssimoDialogo(Of FRMXXSEDE)(Sub(f)
                                                f.edAggiunti.Text = "z@z.example; "
                                                f.cmdConferma.PerformClick()
                                              End Sub)
    ctl.cmdCcn.PerformClick()
    Assert.Equal("x@y.example; z@z.example; ", ctl.edCcn.Text)
  End Sub

  ''' <summary>Name and surname from their start (anywhere when "Ottimistico"), code and role exactly.</summary>
  <Fact>
  Public Sub Selezione_RicercaPerNomeCodiceRuoloEOttimistico()
    Dim ctl As NTSXXWMAI = Ambiente.Apri(Ambiente.NuovoMenu())
    Dim lst As New List(Of String)
    ' Runs the search and joins column 1 of dttSedeOp, dttSedeCont or dttSedeLead, chosen by tab
    ' index 0, 1 or 2.
    Dim cerca As Func(Of FRMXXSEDE, String) = Function(f)
                                                 f.cmdRicerca.PerformClick()
                                                 Dim dt As DataTable = {f.dttSedeOp, f.dttSedeCont, f.dttSedeLead}(f.tsControl.SelectedTabPageIndex)
                                                 Return String.Join(",", dt.Rows.Cast(Of DataRow).Select(Function(r) CLN__STD.NTSCStr(r(1))))
                                               End Function
    Ambiente.SulProssimoDialogo(Of FRMXXSEDE)(Sub(f)
                                                ' Each filter is cleared before the next, so only
                                                ' one applies at a time. "ross" matches the start of
                                                ' a surname; "erd" on tab 1 finds nothing until
                                                ' Ottimistico matches it anywhere; account 1001
                                                ' gives two addresses.
                                                f.edCognome.Text = "ross"
                                                lst.Add(cerca(f))
                                                f.edCognome.Text = "" : f.edOperat.Text = "lucia"
                                                lst.Add(cerca(f))
                                                f.edOperat.Text = "" : f.edRuoloOp.Text = "COMM"
                                                lst.Add(cerca(f))
                                                f.tsControl.SelectedTabPageIndex = 1
                                                f.edCognomeConto.Text = "erd"
                                                lst.Add(cerca(f))
                                                f.ckOttimistico.Checked = True
                                                lst.Add(cerca(f))
                                                f.edCognomeConto.Text = "" : f.edConto.Text = "1001"
                                                lst.Add(cerca(f))
                                                f.tsControl.SelectedTabPageIndex = 2
                                                f.edNomeLead.Text = "pao"
                                                lst.Add(cerca(f))
                                                f.cmdAnnulla.PerformClick()
                                              End Sub)
    ctl.cmdA.PerformClick()
    Assert.Equal(New String() {"mario@prova.example", "lucia@prova.example", "mario@prova.example", "", "anna@cliente.example", "alfa@cliente.example,anna@cliente.example", "paolo@lead.example"}, lst.ToArray)
  End Sub

  <Fact>
  Public Sub Selezione_CodiciInesistentiRifiutatiEPuliti()
    Dim ctl As NTSXXWMAI = Ambiente.Apri(Ambiente.NuovoMenu())
    Dim lst As New List(Of String)
    Ambiente.SulProssimoDialogo(Of FRMXXSEDE)(Sub(f)
                                                ' An empty operator is accepted silently, so the
                                                ' five messages come only from 99, NESSUNO, 5 and
                                                ' the two XX roles. Invalid codes are reset, numeric
                                                ' ones to "0" and text ones to empty, while valid
                                                ' ones fill their description label.
                                                f.edOperat.Text = ""
                                                f.edOperat_Validated(f.edOperat, EventArgs.Empty)
                                                f.edLead.Text = "7"
                                                f.edLead_Validated(f.edLead, EventArgs.Empty)
                                                lst.Add(f.lbDesLead.Text)
                                                f.edLead.Text = "99"
                                                f.edLead_Validated(f.edLead, EventArgs.Empty)
                                                f.edOperat.Text = "NESSUNO"
                                                f.edOperat_Validated(f.edOperat, EventArgs.Empty)
                                                f.edConto.Text = "5"
                                                f.edConto_Validated(f.edConto, EventArgs.Empty)
                                                f.edRuoloOp.Text = "XX"
                                                f.edRuoloOp_Validated(f.edRuoloOp, EventArgs.Empty)
                                                f.edRuoloCont.Text = "XX"
                                                f.edRuoloCont_Validated(f.edRuoloCont, EventArgs.Empty)
                                                f.edRuoloLead.Text = "COMM"
                                                f.edRuoloLead_Validated(f.edRuoloLead, EventArgs.Empty)
                                                lst.AddRange({f.edLead.Text, f.edOperat.Text, f.edConto.Text, f.edRuoloOp.Text, f.edRuoloCont.Text, f.lbDesRuoloLead.Text})
                                                f.cmdAnnulla.PerformClick()
                                              End Sub)
    ctl.cmdA.PerformClick()
    Assert.Equal(New String() {"Beta Spa", "0", "", "0", "", "", "Commerciale"}, lst.ToArray)
    Assert.Equal(New String() {"Lead inesistente", "Operatore inesistente", "Conto inesistente", "Ruolo inesistente", "Ruolo inesistente"}, CLE__APP.Messaggi.ToArray)
  End Sub

  <Fact>
  Public Sub CtrlV_AccodaGliIndirizziIncollati()
    Dim ctl As NTSXXWMAI = Ambiente.Apri(Ambiente.NuovoMenu())
    ctl.edA.Text = "x@y.example; "
    ' Commas, line breaks and semicolons all separate addresses, and each pasted address is
    ' appended as "addr; ". Ctrl+Shift+V on Cc changes nothing.
    Clipboard.SetText("a@b.example, c@d.example" & vbCrLf & " e@f.example;")
    ctl.edA_KeyDown(ctl.edA, New KeyEventArgs(Keys.V Or Keys.Control))
    ctl.edCcn_KeyDown(ctl.edCcn, New KeyEventArgs(Keys.V Or Keys.Control))
    ctl.edCc_KeyDown(ctl.edCc, New KeyEventArgs(Keys.V Or Keys.Control Or Keys.Shift))
    Assert.Equal("x@y.example; a@b.example; c@d.example; e@f.example; ", ctl.edA.Text)
    Assert.Equal("a@b.example; c@d.example; e@f.example; ", ctl.edCcn.Text)
    Assert.Equal("", ctl.edCc.Text)
  End Sub

  Private Shared Sub Scrivi(ByVal ed As NTSTextBoxStr, ByVal strTesto As String)
    ' Puts the caret at the end, as typing would, before the KeyUp handler is called directly.
    ed.Focus()
    ed.Text = strTesto
    ed.SelectionStart = strTesto.Length
  End Sub

  <Fact>
  Public Sub Completamento_ProponeFiltraECompleta()
    Dim ctl As NTSXXWMAI = Ambiente.Apri(Ambiente.NuovoMenu())
    ' Two characters give no proposals, while three show matches as "address - name". Adding "@"
    ' narrows them to one, and Enter writes it followed by "; " and hides the list.
    Scrivi(ctl.edCc, "al")
    ctl.edCc_KeyUp(ctl.edCc, New KeyEventArgs(Keys.L))
    Assert.False(ctl.lsbProposta.Visible)
    Scrivi(ctl.edCc, "alf")
    ctl.edCc_KeyUp(ctl.edCc, New KeyEventArgs(Keys.F))
    Assert.True(ctl.lsbProposta.Visible)
    Assert.Equal(New Object() {"alfa@cliente.example - Alfa Srl", "anna@cliente.example - Anna Verdi"}, ctl.lsbProposta.Items.Cast(Of Object).ToArray)
    Scrivi(ctl.edCc, "alfa@")
    ctl.edCc_KeyUp(ctl.edCc, New KeyEventArgs(Keys.D2))
    Assert.Equal(New Object() {"alfa@cliente.example - Alfa Srl"}, ctl.lsbProposta.Items.Cast(Of Object).ToArray)
    ctl.edCc_KeyUp(ctl.edCc, New KeyEventArgs(Keys.Enter))
    Assert.Equal("alfa@cliente.example; ", ctl.edCc.Text)
    Assert.False(ctl.lsbProposta.Visible)
    Scrivi(ctl.edCcn, "x@y.example; alf")
    ctl.edCcn_KeyUp(ctl.edCcn, New KeyEventArgs(Keys.F))
    ' Waits for the list to show before moving focus into it and double-clicking.
    Ambiente.Attendi(100)
    ctl.lsbProposta.Focus()
    Assert.True(ctl.lsbProposta.Visible)
    ctl.lsbProposta.SelectedIndex = 1
    ctl.lsbProposta_DoubleClick(ctl.lsbProposta, EventArgs.Empty)
    Assert.Equal("x@y.example; anna@cliente.example; ", ctl.edCcn.Text)
    Assert.Empty(CLE__APP.Messaggi)
  End Sub

  ''' <summary>The company combo changes the message's company, and is locked while a reference is linked.</summary>
  <Fact>
  Public Sub Ditta_CambiaLaDittaSoloSenzaRiferimenti()
    Dim oMenu As CLE__MENU = Ambiente.NuovoMenu()
    ' Adds a second company with mail settings, so the combo lists PROVA and then ALTRA.
    Ambiente.Esegui("INSERT INTO emailda (codditt, eda_mailserver, eda_utente, eda_smtp, eda_porta) VALUES ('ALTRA', 'altra@prova.example', 'admin', '127.0.0.1', 25)")
    Dim ctl As NTSXXWMAI = Ambiente.Apri(oMenu)
    Assert.Equal(New String() {"PROVA", "ALTRA"}, CType(ctl.cbCodditt.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray)
    ' Changing the company updates both codditt of the row and oCleWmai.strDittaCorrente.
    ctl.cbCodditt.SelectedValue = "ALTRA"
    Assert.Equal("ALTRA", ctl.dsWmai.Tables("EMAILS").Rows(0)("codditt"))
    Assert.Equal("ALTRA", ctl.oCleWmai.strDittaCorrente)
    ctl.cbCodditt.SelectedValue = "PROVA"
    ' Linking the first reference locks the combo; removing it unlocks the combo, and the company
    ' stays PROVA.
    Ambiente.SulProssimoDialogo(Of FRMXXCOC1)(Sub(f)
                                                f.grvRiferimenti.FocusedRowHandle = 0
                                                f.cmdConferma.PerformClick()
                                              End Sub)
    ctl.cmdRiferimenti.PerformClick()
    Assert.False(ctl.cbCodditt.Enabled)
    ctl.Riferimenti_MouseClick(ctl.pnFitt.Controls(0), New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
    ctl.tlbRimuovi.PerformClick()
    Assert.True(ctl.cbCodditt.Enabled)
    Assert.Equal("PROVA", ctl.dsWmai.Tables("EMAILS").Rows(0)("codditt"))
  End Sub

End Class
