' Drives a recipient-picking dialog: the user searches operators, accounts or leads on three tabs,
' marks rows, and builds a semicolon-separated address list in edAggiunti. Load sets the list's
' label from strTipo and restores the Ottimistico option. cmdRicerca fills one of three DataTables
' through oCleWmai.CercaDest and binds it to that tab's grid through its binding source. Rows are
' marked by writing "S" or "N" into a per-tab selection column, which cmdAggiungi then filters on,
' while a double-click adds only the current row. Confirm copies the list to strSelezionati and
' sets bOk; cancel only closes.
Imports SytaVan.CLN__STD
Partial Public Class FRMXXSEDE
    Inherits FRM__CHIL


    Public Overridable Sub FRMXXSEDE_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            InitControls()
            ' Any strTipo other than "A", "Cc" or "Ccn" leaves lbAggiunti with its designer text.
            Select Case strTipo
                Case "A"
                    lbAggiunti.Text = oApp.Tr(Me, 129010281112360253, "A:")
                Case "Cc"
                    lbAggiunti.Text = oApp.Tr(Me, 129010281378459112, "Cc:")
                Case "Ccn"
                    lbAggiunti.Text = oApp.Tr(Me, 129010281397990737, "Ccn:")
            End Select
            ' The option is read back under the same section and key that
            ' ckOttimistico_CheckedChanged writes, with "0" as the default when nothing was saved
            ' yet.
            ckOttimistico.Checked = oMenu.GetSettingBus("BSXXWMAI", "RECENT", ".", "Ottimistico", "0", ".", "0")
        Catch ex As Exception
            ' Every handler in this form routes exceptions to GestError instead of letting them
            ' escape the event.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdRicerca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRicerca.Click
        Try
            ' Tab index picks both the search kind passed to CercaDest ("O" operators, "C"
            ' accounts, "L" leads) and the table, binding source and grid that receive the result;
            ' the same index mapping is used by cmdAggiungi, cmdSeleziona and cmdDeseleziona.
            Select Case tsControl.SelectedTabPageIndex
                Case 0
                    ' The current ckOttimistico state is passed to each search, so changing it
                    ' affects the next search without re-running the current one.
                    oCleWmai.CercaDest(DittaCorrente, edNome.Text, edCognome.Text, edOperat.Text, edRuoloOp.Text, "O", ckOttimistico.Checked, dttSedeOp)
                    dcSedeOp.DataSource = dttSedeOp
                    grOperat.DataSource = dcSedeOp
                Case 1
                    oCleWmai.CercaDest(DittaCorrente, edNomeConto.Text, edCognomeConto.Text, edConto.Text, edRuoloCont.Text, "C", ckOttimistico.Checked, dttSedeCont)
                    dcSedeCont.DataSource = dttSedeCont
                    grConto.DataSource = dcSedeCont
                Case 2
                    oCleWmai.CercaDest(DittaCorrente, edNomeLead.Text, edCognomeLead.Text, edLead.Text, edRuoloLead.Text, "L", ckOttimistico.Checked, dttSedeLead)
                    dcSedeLead.DataSource = dttSedeLead
                    grLead.DataSource = dcSedeLead
            End Select

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            Me.Close()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Try
            ' strSelezionati and bOk are set before Close so that code reading them after the
            ' dialog ends sees the confirmed list; cmdAnnulla closes without touching either.
            strSelezionati = edAggiunti.text
            bOk = True
            Me.Close()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub cmdAggiungi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAggiungi.Click
        Try
            Dim drSel() As DataRow
            ' Each tab uses its own pair of columns: operators xx_sel and og_email, accounts
            ' xx_selan and xx_email, leads xx_selle and xx_email1; a renamed column must change
            ' here and in the select, deselect and double-click handlers too.
            Select Case tsControl.SelectedTabPageIndex
                Case 0
                    ' The Contains check skips the tab when its table has no selection column, so
                    ' pressing Add there does nothing.
                    If dttSedeOp.Columns.Contains("xx_sel") Then
                        ' Only rows whose selection column holds exactly "S" are added, which is
                        ' the value cmdSeleziona writes.
                        drSel = dttSedeOp.Select("xx_sel = 'S'")
                        For idx As Integer = 0 To drSel.Length - 1
                            ' The current list is split on ";" only, so "a@x; b@y; " yields "a@x",
                            ' " b@y" and " ", with the leading spaces kept. An address is
                            ' appended, followed by "; ", only when IndirizzoPresente returns True
                            ' for it against those pieces.
                            If oCleWmai.IndirizzoPresente(NTSCStr(drSel(idx)("og_email")), edAggiunti.text.Split(";"c)) Then
                                edAggiunti.text += NTSCStr(drSel(idx)("og_email")) & "; "
                            End If
                        Next
                    End If
                Case 1
                    If dttSedeCont.Columns.Contains("xx_selan") Then
                        drSel = dttSedeCont.Select("xx_selan = 'S'")
                        For idx As Integer = 0 To drSel.Length - 1
                            If oCleWmai.IndirizzoPresente(NTSCStr(drSel(idx)("xx_email")), edAggiunti.text.Split(";"c)) Then
                                edAggiunti.text += NTSCStr(drSel(idx)("xx_email")) & "; "
                            End If
                        Next
                    End If
                Case 2
                    If dttSedeLead.Columns.Contains("xx_selle") Then
                        drSel = dttSedeLead.Select("xx_selle = 'S'")
                        For idx As Integer = 0 To drSel.Length - 1
                            If oCleWmai.IndirizzoPresente(NTSCStr(drSel(idx)("xx_email1")), edAggiunti.text.Split(";"c)) Then
                                edAggiunti.text += NTSCStr(drSel(idx)("xx_email1")) & "; "
                            End If
                        Next
                    End If
            End Select
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edLead_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edLead.Validated
        Try
            ' "0" stands for no lead: the description is cleared and no lookup is made.
            If edLead.Text = "0" Then
                lbDesLead.Text = ""
                Exit Sub
            End If
            ' On success ValCodiceDb receives lbDesLead.Text as the description target; on failure
            ' the code is reset to "0", the same value treated as empty above.
            If Not oMenu.ValCodiceDb(edLead.Text, strDittaInUso, "LEADS", "N", lbDesLead.Text, Nothing, "", "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129006074902927727, "Lead inesistente"))
                edLead.Text = "0"
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edOperat_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edOperat.Validated
        Try
            ' Unlike the other code fields, an operator has no empty-value shortcut and no
            ' description label, and an unknown operator is reset to "" rather than "0".
            If Not oMenu.ValCodiceDb(edOperat.Text, strDittaInUso, "OPERAT", "S", "", Nothing, "", "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129006076079958977, "Operatore inesistente"))
                edOperat.Text = ""
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edConto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edConto.Validated
        Try
            ' Same pattern as edLead_Validated: "0" means no account and clears lbDesconto without
            ' a lookup.
            If edConto.Text = "0" Then
                lbDesconto.Text = ""
                Exit Sub
            End If
            ' Account and lead lookups use strDittaInUso, whereas the role lookups below and the
            ' searches use DittaCorrente.
            If Not oMenu.ValCodiceDb(edConto.Text, strDittaInUso, "ANAGRA", "N", lbDesconto.Text, Nothing, "", "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129006077206052727, "Conto inesistente"))
                edConto.Text = "0"
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub ckOttimistico_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckOttimistico.CheckedChanged
        Try
            ' Checked is stored as "-1" and unchecked as "0", under the key that FRMXXSEDE_Load
            ' reads.
            oMenu.SaveSettingBus("BSXXWMAI", "RECENT", ".", "Ottimistico", NTSCStr(IIf(ckOttimistico.Checked, "-1", "0")), " ", "...", "...", "...")
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdSeleziona_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSeleziona.Click
        Try

            Select Case tsControl.SelectedTabPageIndex
                Case 0
                    ' Marks every row the view reports through RowCount by writing "S" into the
                    ' tab's selection column, so cmdAggiungi will then pick all of them up.
                    For idx As Integer = 0 To grvOperat.RowCount - 1
                        grvOperat.SetRowCellValue(idx, "xx_sel", "S")
                    Next
                Case 1
                    For idx As Integer = 0 To grvConto.RowCount - 1
                        grvConto.SetRowCellValue(idx, "xx_selan", "S")
                    Next
                Case 2
                    For idx As Integer = 0 To grvLead.RowCount - 1
                        grvLead.SetRowCellValue(idx, "xx_selle", "S")
                    Next

            End Select
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdDeseleziona_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeseleziona.Click
        Try

            Select Case tsControl.SelectedTabPageIndex
                Case 0
                    ' Mirror of cmdSeleziona: writing "N" excludes the rows from cmdAggiungi,
                    ' which selects only "S".
                    For idx As Integer = 0 To grvOperat.RowCount - 1
                        grvOperat.SetRowCellValue(idx, "xx_sel", "N")
                    Next
                Case 1
                    For idx As Integer = 0 To grvConto.RowCount - 1
                        grvConto.SetRowCellValue(idx, "xx_selan", "N")
                    Next
                Case 2
                    For idx As Integer = 0 To grvLead.RowCount - 1
                        grvLead.SetRowCellValue(idx, "xx_selle", "N")
                    Next

            End Select
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edRuoloCont_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edRuoloCont.Validated
        Try
            ' An empty role clears its description and skips the lookup, so the search runs
            ' without a role filter value.
            If edRuoloCont.Text = "" Then
                lbDesRuoloCont.Text = ""
                Exit Sub
            End If
            ' All three role fields check codes against the same TABRUAZ table; an unknown role is
            ' reset to "".
            If Not oMenu.ValCodiceDb(edRuoloCont.Text, DittaCorrente, "TABRUAZ", "S", lbDesRuoloCont.Text, Nothing, "", "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129082856992052790, "Ruolo inesistente"))
                edRuoloCont.Text = ""
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edRuoloLead_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edRuoloLead.Validated
        Try
            If edRuoloLead.Text = "" Then
                lbDesRuoloLead.Text = ""
                Exit Sub
            End If
            If Not oMenu.ValCodiceDb(edRuoloLead.Text, DittaCorrente, "TABRUAZ", "S", lbDesRuoloLead.Text, Nothing, "", "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129082857378625186, "Ruolo inesistente"))
                edRuoloLead.Text = ""
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edRuoloOp_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edRuoloOp.Validated
        Try
            If edRuoloOp.Text = "" Then
                lbDesRuoloOp.Text = ""
                Exit Sub
            End If
            If Not oMenu.ValCodiceDb(edRuoloOp.Text, DittaCorrente, "TABRUAZ", "S", lbDesRuoloOp.Text, Nothing, "", "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129082857393781824, "Ruolo inesistente"))
                edRuoloOp.Text = ""
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvConto_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grvConto.DoubleClick
        Try
            ' Adds the focused account row's xx_email under the same IndirizzoPresente rule as
            ' cmdAggiungi, regardless of that row's selection column.
            If oCleWmai.IndirizzoPresente(NTSCStr(grvConto.NTSGetCurrentDataRow()("xx_email")), edAggiunti.text.Split(";"c)) Then
                edAggiunti.text += NTSCStr(grvConto.NTSGetCurrentDataRow()("xx_email")) & "; "
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvOperat_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grvOperat.DoubleClick
        Try
            ' Same as grvConto_DoubleClick, but reads og_email from the operators grid.
            If oCleWmai.IndirizzoPresente(NTSCStr(grvOperat.NTSGetCurrentDataRow()("og_email")), edAggiunti.text.Split(";"c)) Then
                edAggiunti.text += NTSCStr(grvOperat.NTSGetCurrentDataRow()("og_email")) & "; "
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvLead_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grvLead.DoubleClick
        Try
            ' Same as grvConto_DoubleClick, but reads xx_email1 from the leads grid.
            If oCleWmai.IndirizzoPresente(NTSCStr(grvLead.NTSGetCurrentDataRow()("xx_email1")), edAggiunti.text.Split(";"c)) Then
                edAggiunti.text += NTSCStr(grvLead.NTSGetCurrentDataRow()("xx_email1")) & "; "
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
