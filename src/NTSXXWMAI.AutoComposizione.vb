Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__MENU

Partial Public Class NTSXXWMAI
    Inherits NTSUserControl

#Region "CLICK_LINK ALLEGATI"

    ''' <summary>
    ''' EVENTO DI APERTURA DEL FILE VERSO SUL PIU' PROGRAMMA DI SERVIZIO CHE CI SIA NON IMPORTA CHE TIPO DI FILE SIA, PURCHE EVVIABILE
    ''' </summary>
    Public Overridable Sub tlbApriFile_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriFile.ItemClick
        Try

            '/// SE E' UN EMAIL IN ARRIVO VIENE LANCIATA LA MASCHERA PER VISUALIZZARNE LO STILE. SE INVECE E' UN FILE
            '/// ALLEGATO VIENE AVVIATO
            If strFilePath.Split(":"c)(0) = "EMAIL" Then
                oCallParams = New CLE__CLDP
                ' strFilePath has the form "EMAIL:" followed by a number for a received
                ' message. A disk path such as "C:\..." splits to "C" and goes to AvviaFile
                ' instead.
                oCallParams.dPar1 = NTSCInt(strFilePath.Split(":"c)(1))
                oCallParams.bPar1 = True
                oCallParams.bPar2 = True
                oCallParams.bPar3 = True
                oCallParams.bPar4 = True
                oCallParams.bPar5 = True
                oCallParams.strPar2 = "S"
                ' The company code comes from the first row of the EMAILS table, so that table
                ' must hold at least one row.
                oMenu.RunChild("SytaVan", "FRMEMVMAI", oApp.Tr(Me, 129635980968902810, "Visualizza e-mail"), NTSCStr(dsWmai.Tables("EMAILS").Rows(0)("codditt")), "", "BNEMVMAI", oCallParams, "", False, True)
            Else
                oCleWmai.AvviaFile(strFilePath)
            End If

        Catch ex As Exception
            ' Each handler catches every exception and passes it to GestError, so errors such
            ' as an empty table or a missing Tag stay inside the event.
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' EVENTO PER TOGLIERE L'ALLEGATO
    ''' </summary>
    Public Overridable Sub tlbTogliFile_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbTogliFile.ItemClick
        Try
            Dim i As Integer
            Dim lLeft As Integer
            Dim lWidth As Integer
            Dim bUltimaRiga As Boolean = True
            Dim lTop As Integer

            For i = 0 To pnAllegati.Controls.Count - 1
                ' Every control in pnAllegati needs a Tag, since ToString is called on it.
                ' Only the first control of a pair carries the file path.
                If pnAllegati.Controls(i).Tag.ToString() = strFilePath Then
                    lWidth = pnAllegati.Controls(i).Width
                    lLeft = pnAllegati.Controls(i).Left
                    pnAllegati.Controls.Remove(pnAllegati.Controls(i))
                    ' Removing the control at i moves the next control into index i, so this
                    ' reads its companion. Each attachment is a pair of controls, and both
                    ' widths are summed. The matched control must not be the last one in the
                    ' panel.
                    lWidth += pnAllegati.Controls(i).Width
                    lTop = pnAllegati.Controls(i).Top
                    pnAllegati.Controls.Remove(pnAllegati.Controls(i))
                    Exit For
                End If
            Next

            '/// TOGLIERE IL PATH DALL'ARRAY LIST
            For i = 0 To arAllegati.Count - 1
                ' Only the first matching path is removed, and duplicates stay in the list.
                If arAllegati(i).ToString() = strFilePath Then
                    arAllegati.RemoveAt(i)
                    Exit For
                End If
            Next

            '/// SE ESISTONO ALTRI RIFERIMENTI PER QUELLA STRINGA AL DI LA DI QUELLO INSERITO ANCHE 1 SOLO IN UN'ALTRA RIGA DELLA COLONNA ALLORA DETTA DIMENSIONE NON VIENE TOLTA DAL TOTALE
            For i = 0 To pnAllegati.Controls.Count - 1
                ' If any remaining control lies more than 5 px below the removed row, bUltimaRiga
                ' goes False and lDimAll keeps the removed width.
                If lTop + 5 < pnAllegati.Controls(i).Top Then
                    bUltimaRiga = False
                    Exit For
                End If
            Next


            '/// VENIEGUE TOLTO COMUNQUE QUESTA DIMENSIONE DAL TOTALE
            If bUltimaRiga Then lDimAll -= lWidth

            '/// SCALARE INDIETRO GLI ALTRI LINK DELL'ALTRA COLONNA
            For i = 0 To pnAllegati.Controls.Count - 1
                ' Only controls on the same row (Top in lTop-5 to lTop) and to the right of
                ' the removed pair move left. Example: removed width 120 at Left 10 moves a
                ' link at Left 200 to 80.
                If pnAllegati.Controls(i).Top <= lTop And pnAllegati.Controls(i).Top > lTop - 5 And pnAllegati.Controls(i).Left > lLeft Then
                    pnAllegati.Controls(i).Left -= lWidth
                End If
            Next

        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' EVENTO PER RIMUOVERE IL RIFERIMENTO
    ''' </summary>
    Public Overridable Sub tlbRimuovi_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRimuovi.ItemClick
        Try
            '/// RIMUOVERE IL RIFERIMENTO
            If Not oCleWmai.RimuoviRiferimento(lContatto) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129090836332559687, "Cancellazione del riferimento non riuscita"))
                Return
            End If

            '/// ABILITARE IL CAMBIO DITTA
            AbilitaDisabilitaCambioDitta()

            Dim lIndex As Integer
            Dim lWidth As Integer
            Dim lTop As Integer
            Dim lLeft As Integer

            ' Each contact has one control here, unlike the two per attachment, so only its
            ' width is taken back.
            For lIndex = 0 To pnFitt.Controls.Count - 1
                If NTSCInt(pnFitt.Controls(lIndex).Tag) = Me.lContatto Then
                    lWidth += pnFitt.Controls(lIndex).Width
                    lTop = pnFitt.Controls(lIndex).Top
                    lLeft = pnFitt.Controls(lIndex).Left
                    pnFitt.Controls.Remove(pnFitt.Controls(lIndex))
                    Exit For
                End If
            Next

            '/// SCALARE INDIETRO GLI ALTRI LINK DELL'ALTRA COLONNA
            For lIndex = 0 To pnFitt.Controls.Count - 1
                If pnFitt.Controls(lIndex).Top <= lTop And pnFitt.Controls(lIndex).Top > lTop - 5 And pnFitt.Controls(lIndex).Left > lLeft Then
                    pnFitt.Controls(lIndex).Left -= lWidth
                End If
            Next

        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region "CLICK_LINK DESTINATARI"

#Region "GESTIONE AUTOCOMPOSIZIONE"

    ''' <summary>
    ''' EVENTO PER LA GESTIONE DELL'AUTOCOMPOSIZIONE
    ''' </summary>
    Public Overridable Sub edA_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edA.KeyUp
        Try

            '/// LO SPOSTAMENTO DEL CURSORE AVANT
            If e.KeyCode = Keys.Up Then
                edA.SelectionStart += 1
                lsbProposta.Focus()


                '/// LO SPOSTAMENTO DEL CURSORE INDIETRO
            ElseIf e.KeyCode = Keys.Down Then
                edA.SelectionStart = Math.Max(0, edA.SelectionStart - 1)
                lsbProposta.Focus()


                '/// CASO CON LA LISTA VISIBILE OK IL TASTO ENTER DEVE COMPLETARE LA COSTRUZIONE DELLE STRINGHE CON IL PROPOSTO DELL'UTENTE
            ElseIf e.KeyCode = Keys.Enter AndAlso lsbProposta.Visible Then
                ' strTesto is ByRef and edA.Text is a property, so Visual Basic copies the
                ' completed text back into edA.Text after the call.
                CompletaAutoComposizione(edA.Text, edA.SelectionStart)
                ' After completion the caret goes to the end, past the "; " added for the next
                ' address.
                edA.SelectionStart = edA.Text.Length
                lsbProposta.Visible = False

            Else
                '/// SE IL CURSORE NON TI ASPETTA NIENTE DEL TIPO GIU', SU E ENTER ALLORA VUOL DIRE CHE SI STA' SCRIVENDO SULL'EDITOR A=
                MostraAutoComposizione(edA.Text, edA.Top + pnInfo.Top + pnDest.Top + edA.Height + 2, edA.SelectionStart, pnDest.Left + edA.Left + edA.Width)

                '/// CODI DI CONTROLLO IN MODO DA FORZARE L'EVRNEUALE ENTER SULLA SCELTA DEL PROPOSTO PER QUALE DESTINATARIO E'
                lsbProposta.Tag = "A"

                If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down Then
                    lsbProposta.Focus()
                    lsbProposta.SelectedIndex = 0
                End If

            End If

        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub edA_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edA.Leave
        Try
            ' The list stays visible when focus has moved into it, so arrow keys can reach it
            ' from the editor.
            If Not lsbProposta.Focused Then lsbProposta.Visible = False
        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub edCc_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edCc.KeyUp
        Try

            '/// LO SPOSTAMENTO DEL CURSORE AVANT
            If e.KeyCode = Keys.Up Then
                edCc.SelectionStart += 1
                lsbProposta.Focus()


                '/// LO SPOSTAMENTO DEL CURSORE INDIETRO
            ElseIf e.KeyCode = Keys.Down Then
                edCc.SelectionStart = Math.Max(0, edCc.SelectionStart - 1)
                lsbProposta.Focus()


                '/// CASO CON LA LISTA VISIBILE OK IL TASTO ENTER DEVE COMPLETARE LA COSTRUZIONE DELLE STRINGHE CON IL PROPOSTO DELL'UTENTE
            ElseIf e.KeyCode = Keys.Enter AndAlso lsbProposta.Visible Then
                CompletaAutoComposizione(edCc.Text, edCc.SelectionStart)
                edCc.SelectionStart = edCc.Text.Length
                lsbProposta.Visible = False

            Else
                '/// SE IL CURSORE NON TI ASPETTA NIENTE DEL TIPO GIU', SU E ENTER ALLORA VUOL DIRE CHE SI STA' SCRIVENDO SULL'EDITOR CC
                MostraAutoComposizione(edCc.Text, edCc.Top + pnInfo.Top + pnDest.Top + edCc.Height + 2, edCc.SelectionStart, pnDest.Left + edCc.Left + edCc.Width)

                '/// CODI DI CONTROLLO IN MODO DA FORZARE L'EVRNEUALE ENTER SULLA SCELTA DEL PROPOSTO PER QUALE DESTINATARIO E'
                lsbProposta.Tag = "C"

                If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down Then
                    lsbProposta.Focus()
                    lsbProposta.SelectedIndex = 0
                End If

            End If

        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edCc_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edCc.Leave
        Try
            If Not lsbProposta.Focused Then lsbProposta.Visible = False
        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edCcn_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edCcn.KeyUp
        Try

            '/// LO SPOSTAMENTO DEL CURSORE AVANT
            If e.KeyCode = Keys.Up Then
                edCcn.SelectionStart += 1
                lsbProposta.Focus()


                '/// LO SPOSTAMENTO DEL CURSORE INDIETRO
            ElseIf e.KeyCode = Keys.Down Then
                edCcn.SelectionStart = Math.Max(0, edCcn.SelectionStart - 1)
                lsbProposta.Focus()


                '/// CASO CON LA LISTA VISIBILE OK IL TASTO ENTER DEVE COMPLETARE LA COSTRUZIONE DELLE STRINGHE CON IL PROPOSTO DELL'UTENTE
            ElseIf e.KeyCode = Keys.Enter AndAlso lsbProposta.Visible Then
                CompletaAutoComposizione(edCcn.Text, edCcn.SelectionStart)
                edCcn.SelectionStart = edCcn.Text.Length
                lsbProposta.Visible = False

            Else
                '/// SE IL CURSORE NON TI ASPETTA NIENTE DEL TIPO GIU', SU E ENTER ALLORA VUOL DIRE CHE SI STA' SCRIVENDO SULL'EDITOR CCN
                MostraAutoComposizione(edCcn.Text, edCcn.Top + pnInfo.Top + pnDest.Top + edCcn.Height + 2, edCcn.SelectionStart, pnDest.Left + edCcn.Left + edCcn.Width)

                '/// CODI DI CONTROLLO IN MODO DA FORZARE L'EVRNEUALE ENTER SULLA SCELTA DEL PROPOSTO PER QUALE DESTINATARIO E'
                lsbProposta.Tag = "N"

                If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down Then
                    lsbProposta.Focus()
                    lsbProposta.SelectedIndex = 0
                End If

            End If

        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edCcn_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edCcn.Leave
        Try
            If Not lsbProposta.Focused Then lsbProposta.Visible = False
        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region "CONTROLLI_LISTA"

    ''' <summary>
    ''' Leaving the list always hides it. Enter-as-Tab is not restored here.
    ''' </summary>
    Public Overridable Sub lsbProposta_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsbProposta.Leave
        Try
            lsbProposta.Visible = False
        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub lsbProposta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lsbProposta.KeyDown
        Try

            '/// SE IL CONTROLLO VUOL GESTIRE LA SCELTA DEL PROPOSTO ALLORA SI COMPLETA IL TESTO SULL'EDITOR DELLA LIST BOX E SI FA PASSARE IL FOCUS SULL'EDITOR
            Select Case e.KeyCode
                Case Keys.Back
                    '/// RIPORTARE IL FOCUS SULL'EDITOR DI PROVENIENZA CON IL CURSORE ALLA FINE DEL TESTO
                    Select Case lsbProposta.Tag.ToString()
                        Case "A"
                            edA.Focus()
                            edA.SelectionStart = edA.Text.Length

                        Case "C"
                            edCc.Focus()
                            edCc.SelectionStart = edCc.Text.Length

                        Case "N"
                            edCcn.Focus()
                            edCcn.SelectionStart = edCcn.Text.Length

                    End Select

                Case Keys.Enter
                    Select Case lsbProposta.Tag.ToString()
                        Case "A"
                            ' The list is still visible here, so the editor's Enter branch
                            ' runs the completion and hides the list before focus returns.
                            edA_KeyUp(Me, New System.Windows.Forms.KeyEventArgs(Keys.Enter))
                            edA.Focus()
                            edA.SelectionStart = edA.Text.Length

                        Case "C"
                            edCc_KeyUp(Me, New System.Windows.Forms.KeyEventArgs(Keys.Enter))
                            edCc.Focus()
                            edCc.SelectionStart = edCc.Text.Length

                        Case "N"
                            edCcn_KeyUp(Me, New System.Windows.Forms.KeyEventArgs(Keys.Enter))
                            edCcn.Focus()
                            edCcn.SelectionStart = edCcn.Text.Length

                    End Select
            End Select

        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub lsbProposta_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsbProposta.DoubleClick
        Try
            ' A double click behaves exactly like Enter on the list.
            lsbProposta_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.Enter))
        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region "FUNZIONI DI AUTOCOMPOSIZIONE"

    ''' <summary>
    ''' PROCEDURA PER LA CREAZIONE DEL AUTOCOMPOSIZIONE
    ''' </summary>
    ''' <param name="strTesto">STRINGA DI TESTO SU CUI SI VA' A CUI CERCARE IL PROPOSTO</param>
    ''' <param name="lTop">COORDINATA LTOP DELLA LIST BOX</param>
    Public Overridable Sub MostraAutoComposizione(ByVal strTesto As String, ByVal lTop As Integer, ByVal lCursorPosition As Integer, ByVal lMaxRight As Integer)
        Dim lPosCarattereScrittura As Integer
        Dim strCarattereScrittura As String = ""
        Dim strEmail As String = ""
        Dim strSoggetto As String = ""
        Dim lMax As Integer = 0
        Dim strAutoComp As String = ""
        Dim lPos As Integer = 0

        Try
            If IsBis() Then Return

            strAutoComp = strTesto

            '/// CONTROLLARE SE IL CURSORE NON VA OLTRE LA LUNGHEZZA DEL TESTO
            If strTesto.Length < lCursorPosition Then lCursorPosition = strTesto.Length - 1

            '/// PER FORZA MAGGIORE QUESTA STRNGA DEVE TENERE TRACCIA DEL PUNTICINO ALLA FINE
            lPosCarattereScrittura = strTesto.Substring(0, lCursorPosition).LastIndexOf(";"c) + 1
            lPos = strTesto.IndexOf(";"c, lPosCarattereScrittura)

            If lPos <> -1 Then
                '/// SE IL TESTO CONTIENE PIU DI UN PUNTO E VIRGOLA ALLORA DOBBIAMO CERCARE IL PROPOSTO DOPO L'ULTIMO PUNTO E VIGOLA
                strAutoComp = strTesto.Substring(lPosCarattereScrittura, lPos - lPosCarattereScrittura).Trim()
            Else
                '/// ALTRIMENTI
                strAutoComp = strTesto.Substring(lPosCarattereScrittura).Trim()
            End If


            '/// SE LA STRINGA CHE IL CONTROLLO VUOLE CERCARE MANCA ALLORA SI ESCE
            If strAutoComp = "" Then Return

            ' Below 3 characters the cache is dropped so the next 3-character prefix runs a
            ' fresh search. Enter goes back to acting as Tab.
            If strAutoComp.Length < 3 Then
                lsbProposta.Visible = False
                oParent.NTSEnableEnterComeTab()
                dttProposto = Nothing
                Return
            End If

            ' The search runs at exactly 3 characters, for numeric text, or when nothing is
            ' cached. Longer text filters the cached rows instead: typing "mar" searches, then
            ' "mari" only filters dttProposto.
            If strAutoComp.Length = 3 OrElse IsNumeric(strAutoComp) OrElse dttProposto Is Nothing Then
                'SE BISOGNA RICALCOLARE I PROPOSTI PER LA SCELTA DI QUESTO VA RICHIAMATA LA STORE PROCEDURE
                If Not oCleWmai.AutoComposizione(cbEm_mitt.SelectedValue, strAutoComp, 0, lPosCarattereScrittura, strCarattereScrittura, strSoggetto, strEmail, dttProposto) Then
                    lsbProposta.Visible = False
                    oParent.NTSEnableEnterComeTab()
                    Return
                End If
            End If

            Dim drProposti() As DataRow

            If IsNumeric(strAutoComp) Then
                ' Numeric text shows every cached row with no LIKE filter.
                drProposti = dttProposto.Select("")
            Else
                'SE NON E' CAMBIATA LA PRIMA PARTE ALLORA SI VA DIRETTAMENTE A SELEZIONARE IL FILTRO DI CONTROLLO
                drProposti = dttProposto.Select("xx_proposto LIKE " + CStrSQL("%" + strAutoComp + "%") + " OR xx_descr LIKE " + CStrSQL("%" + strAutoComp + "%") + " OR xx_descr2 LIKE " + CStrSQL("%" + strAutoComp + "%"))
            End If

            '/// CONTROLLERE SE LA RICERCA HA PRODOTTO QUALCHE RISULTATO E SE CI SONO PROPOSTI DA POTER POPOLARE NELLA LISTA
            If drProposti.Length = 0 Then
                ' With no matching rows the list is hidden and Enter goes back to acting as
                ' Tab.
                lsbProposta.Visible = False
                oParent.NTSEnableEnterComeTab()
                Return
            End If

            '/// AVVIARE IL POPULATION DELLA LISTA
            lsbProposta.Items.Clear()

            '/// CALCOLO PER LO SPOSTAMENTO LEFT DELLA LISTA NEI CASI IN CUI IL TESTO CHE SI STA SCRIVENDO
            '/// SI SPANDE FUORI DALLO SCHERMO DELL'EDITOR CON LA SCRITTURA
            lsbProposta.Left = (cbEm_mitt.Left + 6) + NTSCInt(lPosCarattereScrittura * 4.9)
            ' Left moves about 4.9 px per character of the segment start. Example: a start of
            ' 20 shifts the list 98 px right of the combo. Top is 2 px below the value passed
            ' in.
            lsbProposta.Top = lTop + 2
            For Each dr As DataRow In drProposti
                If NTSCStr(dr("xx_proposto")).Trim() <> "" Then
                    Dim strDescr As String = ""
                    If NTSCStr(dr("xx_descr")).Trim() <> "" Then strDescr = " - " + NTSCStr(dr("xx_descr"))
                    lbAutoComp.Text = NTSCStr(dr("xx_proposto")) + strDescr
                    ' Rows with a blank xx_proposto and repeated entries are skipped. lMax
                    ' keeps the widest text, read from lbAutoComp after its Text is set. The
                    ' loop stops at 15 entries.
                    If Not lsbProposta.Items.Contains(lbAutoComp.Text) Then
                        If lbAutoComp.Width > lMax Then lMax = lbAutoComp.Width
                        lsbProposta.Items.Add(lbAutoComp.Text)
                    End If
                End If

                '/// NON E' PREVISTO CHE SULL'AUTOCOMPOSIZIONE VENGANO VISUALIZZATI PIU DI QUINDICI RECORDS FILTRATI
                If lsbProposta.Items.Count = 15 Then Exit For
            Next


            If lsbProposta.Items.Count > 5 Then
                lsbProposta.Height = 76
                lsbProposta.Width = lMax + 18
            Else
                ' Five or fewer entries use 15 px each plus 1, so 3 entries give 46 px. More
                ' entries keep a fixed 76 px.
                lsbProposta.Height = (lsbProposta.Items.Count * 15) + 1
                lsbProposta.Width = lMax + 2
            End If

            ' Keeps the right edge inside lMaxRight. Example: Left 300, Width 150, lMaxRight
            ' 400 gives Left 249.
            If lsbProposta.Left + lsbProposta.Width > lMaxRight Then lsbProposta.Left = lMaxRight - 1 - lsbProposta.Width
            lsbProposta.Visible = True
            ' While the list is visible, Enter picks an entry instead of moving like Tab. The
            ' hide paths in this method turn that back on.
            oParent.NTSDisableEnterComeTab()
        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' PROCEDURA DI COMPLETAMENTO DEL PROPOSTO SULL'EDITOR E NELLA VARIABILE STRINGA
    ''' </summary>
    ''' <param name="strTesto">TESTO AL RIFERIMENTO DEL QUALE VERRA' FATTA LA RICERCA</param>
    Public Overridable Sub CompletaAutoComposizione(ByRef strTesto As String, ByVal lCursorPosition As Integer)
        Try
            Dim lPos As Integer
            Dim lPosCarattereScrittura As Integer
            Dim strProposto As String
            ' With no selection the first entry is used, so the list must hold at least one
            ' item.
            If lsbProposta.SelectedValue Is Nothing Then
                strProposto = lsbProposta.Items(0).ToString()
            Else
                strProposto = lsbProposta.SelectedValue.ToString()
            End If

            strProposto = strProposto.Split(New String() {" - "}, StringSplitOptions.RemoveEmptyEntries)(0)

            lPosCarattereScrittura = strTesto.Substring(0, lCursorPosition).LastIndexOf(";"c) + 1

            lPos = strTesto.IndexOf(";"c, lPosCarattereScrittura)
            If lPos <> -1 Then
                strTesto = NTSCStr(IIf(lPosCarattereScrittura <> 0, strTesto.Substring(0, lPosCarattereScrittura) + " ", "")) + strProposto + strTesto.Substring(lPos)
            Else
                strTesto = NTSCStr(IIf(lPosCarattereScrittura <> 0, strTesto.Substring(0, lPosCarattereScrittura) + " ", "")) + strProposto + "; "
            End If
        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#End Region

End Class
