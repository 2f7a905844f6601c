''' <summary>Attachments of the composer (icons and labels, or FRM__ALLE in IsBis), exit, help and first focus.</summary>
Public Class AllegatiTests

  ''' <summary>
  ''' Each file gets its own new temporary folder, so its name stays exactly as given and no two
  ''' calls clash; the content is lByte zero bytes.
  ''' </summary>
  Private Shared Function NuovoFile(ByVal strNome As String, ByVal lByte As Integer) As String
    Dim strFile As String = Path.Combine(Path.GetTempPath(), "allegati-" & Guid.NewGuid.ToString("N"), strNome)
    Directory.CreateDirectory(Path.GetDirectoryName(strFile))
    File.WriteAllBytes(strFile, New Byte(lByte - 1) {})
    Return strFile
  End Function

  <Fact>
  Public Sub Allegati_IconaEtichettaACapoApriETogli()
    Dim ctl As NTSXXWMAI = Ambiente.Apri(Ambiente.NuovoMenu())
    Dim strLungo As String = New String("x"c, 60) & ".txt"
    Dim astrFile() As String = {NuovoFile("offerta.pdf", 3072), NuovoFile(strLungo, 10), NuovoFile("listino.txt", 2048)}
    Dim lAltezza As Integer = ctl.pnAllegati.Height
    ' An answer of Nothing means no file was chosen, so the click must add no controls to the
    ' panel.
    NTSOpenFileDialog.RispostaTest = Function() Nothing
    ctl.cmdAllegati.PerformClick()
    Assert.Equal(0, ctl.pnAllegati.Controls.Count)
    NTSOpenFileDialog.RispostaTest = Function() astrFile
    ctl.cmdAllegati.PerformClick()
    NTSOpenFileDialog.RispostaTest = Nothing
    Dim c As Control.ControlCollection = ctl.pnAllegati.Controls
    ' Each attachment adds two controls, an icon then its label, so three files give 6 and the
    ' labels sit at indexes 1, 3 and 5.
    Assert.Equal(6, c.Count)
    Assert.NotNull(CType(c(0), NTSPictureBox).Image)
    ' The sizes the test expects are whole kilobytes: 3072 bytes shows as 3 KB, 2048 as 2 KB and
    ' 10 as 0 KB.
    Assert.Equal(New String() {"offerta.pdf (3 KB)", strLungo & " (0 KB)", "listino.txt (2 KB)"}, {c(1).Text, c(3).Text, c(5).Text})
    ' c(4) is the third icon: it starts a new row at Left 0, while the second icon, c(2), stays
    ' beside the first.
    Assert.True(c(4).Top > c(2).Top AndAlso c(4).Left = 0 AndAlso c(2).Left > 0, "the third attachment wraps")
    Assert.Equal(lAltezza + 23, ctl.pnAllegati.Height)
    ' A right click on the second icon picks that attachment for the toolbar's Open and Remove.
    ctl.File_MouseClick(c(2), New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
    ctl.tlbApriFile.PerformClick()
    ' NTSProcessStart records the file before it checks CLE__APP.RispostaTest, which NuovoMenu
    ' sets, so the file is listed but no process starts.
    Assert.Equal(astrFile(1), FRM__CHIL.FileAperti.Last)
    ctl.tlbTogliFile.PerformClick()
    ' Removing drops both the icon and the label; the remaining files keep their order.
    Assert.Equal(4, c.Count)
    Assert.Equal(New String() {astrFile(0), astrFile(2)}, ctl.arAllegati.Cast(Of String).ToArray)
    Assert.Empty(CLE__APP.Messaggi)
    ' An attached mail that wraps to a third row: its icon moves with its label.
    Ambiente.Esegui("INSERT INTO emails (codditt, em_oggetto, em_idmsgserver) VALUES ('PROVA', @p0, '_rfc822_0_1')", strLungo & strLungo)
    ctl.AggiungiEmailAllegata(1)
    ' The icon, second to last, must sit 4 pixels above the top of its label.
    Assert.Equal(c(c.Count - 1).Top - 4, c(c.Count - 2).Top)
  End Sub

  ''' <summary>IsBis: the attachments go through FRM__ALLE, which adds, opens, deletes and keeps the list on exit.</summary>
  <Fact>
  Public Sub Allegati_IsBisTramiteFRM__ALLE()
    Dim oMenu As CLE__MENU = Ambiente.NuovoMenu(True)
    Dim ctl As NTSXXWMAI = Ambiente.Apri(oMenu)
    Dim strFile As String = NuovoFile("offerta.pdf", 10)
    Dim strSparito As String = NuovoFile("sparito.pdf", 10)
    File.Delete(strSparito)
    ctl.arAllegati.Add("EMAIL:5")
    ' The action is registered before the click because the dialog is modal: the timer's tick runs
    ' inside its message loop.
    Ambiente.SulProssimoDialogo(Of FRM__ALLE)(Sub(f)
                                                NTSOpenFileDialog.RispostaTest = Function() {strFile, strSparito}
                                                f.tlbNuovo.PerformClick()
                                                NTSOpenFileDialog.RispostaTest = Nothing
                                                ' Rows 0 to 2 are the mail, strFile and the deleted
                                                ' strSparito. Opening row 2 gives the 'inesistente'
                                                ' message, and Delete then removes that focused row.
                                                For i As Integer = 0 To 2
                                                  f.grvAlle.FocusedRowHandle = i
                                                  f.tlbApri.PerformClick()
                                                Next
                                                f.tlbCancella.PerformClick()
                                                f.tlbEsci.PerformClick()
                                              End Sub)
    ctl.cmdAllegati.PerformClick()
    Assert.Equal("FRMEMVMAI", oMenu.RichiesteChild.Single.strProgramma)
    Assert.Equal(5D, oMenu.RichiesteChild.Single.oParam.dPar1)
    Assert.Equal(strFile, FRM__CHIL.FileAperti.Last)
    Assert.Contains("File '" & strSparito & "' inesistente", CLE__APP.Messaggi)
    Assert.Equal(New String() {"EMAIL:5", strFile}, ctl.arAllegati.Cast(Of String).ToArray)
    Assert.Equal("Allegati: 2", ctl.lbAllegati.Text)
    ' Closing the window without Exit still keeps both entries.
    Ambiente.SulProssimoDialogo(Of FRM__ALLE)(Sub(f) f.Close())
    ctl.cmdAllegati.PerformClick()
    Assert.Equal(2, ctl.arAllegati.Count)
  End Sub

  ''' <summary>First focus on A; Help raises no error; Exit closes and the attachment folder goes with the control; without bPar2 Exit is hidden.</summary>
  <Fact>
  Public Sub Esci_ChiudeETogliLaCartellaAllegati()
    Dim ctl As NTSXXWMAI = Ambiente.Apri(Ambiente.NuovoMenu())
    Assert.True(ctl.edA.Focused)
    ctl.tlbGuida.PerformClick()
    ' The folder is strAllegatiDir with backslashes turned to slashes, plus "allegati" and the
    ' control's folder id. A file in it makes Exit remove a folder that is not empty.
    Dim strCartella As String = Path.Combine(ctl.oCleWmai.strAllegatiDir.Replace("\", "/"), "allegati", ctl.oCleWmai.strCartellaId)
    Directory.CreateDirectory(strCartella)
    File.WriteAllText(Path.Combine(strCartella, "a.txt"), "a")
    ctl.tlbEsci.PerformClick()
    Ambiente.Attendi(100)
    Assert.True(ctl.IsDisposed)
    Assert.False(Directory.Exists(strCartella))
    Assert.Empty(CLE__APP.Messaggi)
    ' With bPar2=0, Exit is hidden and does not close the form, so the test closes it by hand.
    ctl = Ambiente.Apri(Ambiente.NuovoMenu(True), "strParam=InvitoEvento", "strPar3=Riunione<!-- DIVISIONE -->Alle 10", "bPar2=0")
    Assert.True(ctl.edTesto.Focused)
    ctl.tlbEsci.PerformClick()
    Assert.True(ctl.FindForm.Visible)
    ctl.FindForm.Close()
  End Sub

End Class
