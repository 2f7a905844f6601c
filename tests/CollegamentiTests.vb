''' <summary>The linked document (lookups and zoom), the activities after sending and the linked references.</summary>
Public Class CollegamentiTests

  ''' <summary>A composer licensed for documents (lModuliSup) and CRM (lModuliExt), with documents of every kind.</summary>
  Private Shared Function ApriConDocumenti(Optional ByVal bIsBis As Boolean = False) As NTSXXWMAI
    Dim oMenu As CLE__MENU = Ambiente.NuovoMenu(bIsBis)
    oMenu.lModuliSup = 32
    oMenu.lModuliExt = 32
    Ambiente.Esegui("INSERT INTO offerte (codditt, of_anno, of_serie, of_numero, of_vers, of_data, of_lead) VALUES ('PROVA', 2023, 'B', 12, 2, '2023-05-04', 7)")
    Ambiente.Esegui("INSERT INTO ordini (codditt, or_tipork, or_anno, or_serie, or_numord, or_conto) VALUES ('PROVA', 'O', 2022, ' ', 5, 1001), ('PROVA', 'O', 2022, 'Z', 9, 1001), ('PROVA', 'R', 2022, ' ', 6, 1001)")
    Ambiente.Esegui("INSERT INTO scadenze (codditt, sc_conto, sc_anno, sc_serie, sc_numero, sc_rata, sc_datsca, sc_importo) VALUES ('PROVA', 1001, 2021, 'S', 33, 2, '2021-09-30', 150)")
    Ambiente.Esegui("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto) VALUES ('PROVA', 'A', @p0, 'F', 41, 1001), ('PROVA', 'B', @p0, 'F', 42, 1001)", Now.Year)
    Ambiente.Esegui("INSERT INTO opport (codditt, op_codoppo, op_descr) VALUES ('PROVA', 3, 'Fornitura')")
    Return Ambiente.Apri(oMenu)
  End Function

  Private Shared Function Chiave(ByVal ctl As NTSXXWMAI) As String
    Return String.Join("|", ctl.edEm_numcontr.Text, ctl.edEm_anno.Text, ctl.edEm_serie.Text, ctl.edEm_numord.Text, ctl.edEm_vers.Text, ctl.edEm_numrata.Text)
  End Function

  ''' <summary>Zoom with the focus on the year: the lookup dialog of type T, answered by the action.</summary>
  Private Shared Sub Zoom(Of T As Form)(ByVal ctl As NTSXXWMAI, ByVal azione As Action(Of T))
    ctl.edEm_anno.Focus()
    Assert.True(ctl.edEm_anno.Focused)
    Ambiente.SulProssimoDialogo(Of T)(azione)
    ctl.tlbZoom.PerformClick()
  End Sub

  <Fact>
  Public Sub DocumentoCollegato_OgniTipoApreLaSuaRicerca()
    Dim ctl As NTSXXWMAI = ApriConDocumenti()
    Dim dr As DataRow = ctl.dsWmai.Tables("EMAILS").Rows(0)
    ctl.cbEm_tipork.SelectedValue = "!"
    Assert.True(ctl.edEm_vers.Enabled)
    Assert.False(ctl.edEm_numrata.Visible)
    Zoom(Of FRMXXSEOF)(ctl, Sub(f) f.cmdConferma.PerformClick())
    Assert.Equal("0|2023|B|12|2|0", Chiave(ctl))
    Assert.Equal(12, CInt(dr("em_numord")))
    Assert.Equal(2, CInt(dr("em_vers")))

    ctl.cbEm_tipork.SelectedValue = "A"
    Assert.False(ctl.edEm_vers.Enabled)
    ctl.edEm_anno.NTSTextDB = "0"
    ctl.edEm_serie.NTSTextDB = ""
    Dim dtZoom As DataTable = Nothing
    NTSZOOM.RispostaTest = Function(dt)
                             dtZoom = dt
                             Return 0
                           End Function
    ctl.edEm_anno.Focus()
    Assert.True(ctl.edEm_anno.Focused, "focus " & String.Join("|", CLE__APP.Messaggi))
    ctl.tlbZoom.PerformClick()
    NTSZOOM.RispostaTest = Nothing
    Assert.True(dtZoom IsNot Nothing, String.Join("|", CLE__APP.Messaggi))
    Assert.Equal(1, dtZoom.Rows.Count)
    Assert.Equal("0|" & Now.Year & "|F|41|2|0", Chiave(ctl))
    Assert.Equal(Now.Year, CInt(dr("em_anno")))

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
    Zoom(Of FRMXXSEOF)(ctl, Sub(f) f.cmdAnnulla.PerformClick())
    Assert.Equal("0|0| |0|0|0", Chiave(ctl).Replace("||", "| |"))
    ctl.cbEm_tipork.SelectedValue = "R"
    ctl.edEm_anno.NTSTextDB = "2022"
    Zoom(Of FRMXXSEDO)(ctl, Sub(f) f.Close())
    Assert.Equal("2022", ctl.edEm_anno.Text)
    Assert.Equal("0", ctl.edEm_numord.Text)
    NTSZOOM.RispostaTest = Function(dt) -1
    ctl.cbEm_tipork.SelectedValue = "B"
    ctl.edEm_anno.Focus()
    ctl.tlbZoom.PerformClick()
    Assert.Equal("0", ctl.edEm_numord.Text)

    ctl.edEm_serie.Focus()
    ctl.edEm_serie.Text = "ab"
    ctl.edEm_numord.Focus()
    Assert.Equal("AB", ctl.edEm_serie.Text)
    Assert.Equal("AB", ctl.dsWmai.Tables("EMAILS").Rows(0)("em_serie"))

    NTSZOOM.RispostaTest = Function(dt) 0
    ctl.edEm_codoppo.Focus()
    ctl.tlbZoom.PerformClick()
    NTSZOOM.RispostaTest = Nothing
    Assert.Equal("3", ctl.edEm_codoppo.Text)
    Assert.Equal(3, CInt(ctl.dsWmai.Tables("EMAILS").Rows(0)("em_codoppo")))
  End Sub

End Class
