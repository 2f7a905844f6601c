' Sets up and runs an email compose control: it sets the first focus, builds the starting body
' with an optional signature, fills the company and record-type combos, opens zoom dialogs that
' fill the document reference fields, switches between HTML and plain-text editing, and sends the
' message. Many paths branch on IsBis(), which picks either the ceEditor/wbEmail/wbTmp browser
' controls or the edTesto text box. Zoom dialogs get a fresh CLE__CLDP in oPar or oCallParams, and
' their results are read back only when bPar1 is true after the dialog closes. Most methods catch
' exceptions and pass them to GestError instead of letting them propagate.
Imports System.IO
Imports System.Threading
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__PATB

Imports SytaVan.CLN__STD.EVE__LID
Imports SytaVan.BaseEnum.EVE__LTY

Imports BaseEnum = SytaVan.CLN__STD

Partial Public Class NTSXXWMAI
    Inherits NTSUserControl


    ''' <summary>
    ''' Sets the first focus by call mode: "Rispondi", "RispTutti" and "InvitoEvento" put the cursor
    ''' in the message body, and every other strParam puts it in edA. Returns True only when no
    ''' exception occurs; otherwise the result stays at the default False.
    ''' </summary>
    Public Overridable Function ActivatedFirst() As Boolean
        Try
            Select Case oCallParams.strParam
                Case "Rispondi", "RispTutti", "InvitoEvento"
                    If Not (IsBis()) Then
                        ceEditor.Focus()
                        ceEditor.wbEmail.Focus()
                        ' Focus is set on the control, then on wbEmail, then on its Document, so
                        ' keyboard input reaches the HTML page itself and not only the host
                        ' control.
                        ceEditor.wbEmail.Document.Focus()
                    Else
                        edTesto.Focus()
                    End If
                Case Else
                    edA.Focus()
            End Select


            ActivatedFirst = True
            Exit Function
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' Builds the starting message from oPar, with strPar3 as the subject and strPar2 as the body
    ''' HTML. For example, strPar2 "X" and strFirma "S" give
    ''' "&lt;html&gt;&lt;body&gt;X&lt;br&gt;&lt;!-- IFIRM --&gt;&lt;br&gt;&lt;br&gt;" &amp; CRLF
    ''' &amp; "S&lt;!-- FFIRM --&gt;&lt;/body&gt;&lt;/html&gt;". An empty strFirma gives
    ''' "&lt;html&gt;&lt;body&gt;X&lt;/body&gt;&lt;/html&gt;" with no markers.
    ''' </summary>
    Public Overridable Sub AvvioPersonalizzato(ByVal strFirma As String)
        Try
            edEm_oggetto.Text = oPar.strPar3

            If strFirma <> "" Then
                strFirma = "<html><body>" & oPar.strPar2 & "<br><!-- IFIRM --><br><br>" & vbCrLf & _
                    strFirma & "<!-- FFIRM --></body></html>"
            Else
                strFirma = "<html><body>" & oPar.strPar2 & "</body></html>"
            End If

            If Not (IsBis()) Then
                ' carica campo editing
                wbTmp.DocumentStream = New MemoryStream(System.Text.Encoding.Default.GetBytes(strFirma.ToCharArray))
            Else
                ' In IsBis() mode the same HTML, signature markers included, is turned into plain
                ' text for edTesto.
                edTesto.Text = HtmlToText(strFirma)
            End If


        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' On disposal this removes the folder strAllegatiDir &amp; "/allegati/" &amp; strCartellaId
    ''' and everything in it, but only when dsWmai exists, has tables, and its EMAILS table has
    ''' rows. If no table is named EMAILS, the lookup yields Nothing and the resulting exception
    ''' goes to GestError, so nothing is deleted.
    ''' </summary>
    Public Overridable Sub NTSXXVMAI_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            If Not (dsWmai Is Nothing) Then
                If dsWmai.Tables.Count <> 0 Then
                    If dsWmai.Tables("EMAILS").Rows.Count <> 0 Then
                        If IO.Directory.Exists(oCleWmai.strAllegatiDir & "/allegati/" & oCleWmai.strCartellaId) Then
                            ' The True argument deletes subfolders and files recursively. A file
                            ' that is still in use raises an exception, which is reported and
                            ' leaves the folder in place.
                            IO.Directory.Delete(oCleWmai.strAllegatiDir & "/allegati/" & oCleWmai.strCartellaId, True)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Fills cbCodditt with the companies from oCleWmai.DittePossibili and fills cbEm_tipork with
    ''' label/code rows. The document, order and "Scadenza" rows appear only when bit 32 of
    ''' ModuliSupDittaDitt(strDitta) is set. "Offerta" needs bit 32 of ModuliExtDittaDitt, and the
    ''' two CS rows need that bit plus bAbilitaCs. For example, Sup=32 and Ext=0 give "-- Nessuno
    ''' --" and the full list without Offerta.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim dt As New DataTable
        Dim dttDitte As DataTable = Nothing

        Dim strError As String

        Try
            ' DittePossibili must fill dttDitte; AcceptChanges clears the added-row state of
            ' what it returns.
            oCleWmai.DittePossibili(dttDitte)
            dttDitte.AcceptChanges()

            cbCodditt.DataSource = dttDitte
            cbCodditt.ValueMember = "codditt"
            cbCodditt.DisplayMember = "codditt"

            ' The selection-changed handler is called once by hand, with Nothing as event args, so
            ' its effects apply to the company that was bound first.
            cbCodditt_SelectedValueChanged(cbCodditt, Nothing)

            dt.Columns.Add("val")
            dt.Columns.Add("cod")

            ' "-" means no type, and the "-- ... --" header rows use the empty code "".
            ' tlbZoom_ItemClick matches on these codes, so choosing a header or "-- Nessuno --"
            ' matches no zoom case.
            dt.Rows.Add("-- Nessuno --", "-")
            If (oMenu.ModuliSupDittaDitt(strDitta) And 32) <> 0 Then
                dt.Rows.Add("-- Documenti --", "")
                dt.Rows.Add("Fatture Imm. emesse", "A")
                dt.Rows.Add("D.D.T. emessi", "B")
                dt.Rows.Add("Corrispettivi emessi", "C")
                dt.Rows.Add("Fatture Diff. emesse", "D")
                dt.Rows.Add("Note di Addebito emesse", "E")
                dt.Rows.Add("Ric.Fiscale Emessa", "F")
                dt.Rows.Add("Riemissione Ric.Fiscali", "I")

                dt.Rows.Add("Note Accr. ricevute", "J")
                dt.Rows.Add("Fatture Diff. ricevute", "K")
                dt.Rows.Add("Fatture Imm. ricevute", "L")
                dt.Rows.Add("D.D.T. ricevuti", "M")
                dt.Rows.Add("Note Accr. emesse", "N")

                dt.Rows.Add("Fatt.Ric.Fisc.Differita", "P")
                dt.Rows.Add("Fatt.Ric.Fisc. Emessa", "S")
                dt.Rows.Add("Carico da produz.", "T")
                dt.Rows.Add("Scarico a produz.", "U")
                dt.Rows.Add("Bolle di mov. interna", "Z")

                ' ordini
                dt.Rows.Add("-- Ordini --", "")
                dt.Rows.Add("Impegno di commessa", "#")
                dt.Rows.Add("Ord.for.aperto", "$")
                dt.Rows.Add("Ordine di produzione", "H")
                dt.Rows.Add("Ordine fornitore", "O")
                dt.Rows.Add("Preventivo", "Q")
                dt.Rows.Add("Impegno cliente", "R")
                dt.Rows.Add("Imp.cli.aperto", "V")
                dt.Rows.Add("Impegno Trasferimento", "X")
                dt.Rows.Add("Impegno di produzione", "Y")

                ' altro
                dt.Rows.Add("-- Altro --", "")
                dt.Rows.Add("Scadenza", "@")
            End If

            If (oMenu.ModuliExtDittaDitt(strDitta) And 32) <> 0 Then
                dt.Rows.Add("Offerta", "!")
            End If


            ' The comparison binds tighter than And, so this is (bit test) And bAbilitaCs on two
            ' Booleans. Both sides are always evaluated, which does no harm here.
            If (oMenu.ModuliExtDittaDitt(strDitta) And 32) <> 0 And bAbilitaCs Then
                dt.Rows.Add("Contratti (CS)", "§")
                dt.Rows.Add("Chiamate (CS)", "*")
            End If

            cbEm_tipork.DataSource = dt
            cbEm_tipork.ValueMember = "cod"
            cbEm_tipork.DisplayMember = "val"

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Closes the hosting form only while tlbEsci is visible. There is no Try here, so a host that
    ''' is not a FRM__CHIL raises a cast exception to the caller.
    ''' </summary>
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        If tlbEsci.Visible Then
            CType(Me.FindForm, FRM__CHIL).Close()
        End If
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        Try
            ' Sends a simulated F1 key to the focused window, so help comes from whatever F1
            ' handling is already active.
            SendKeys.SendWait("{F1}")
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' While edEm_anno, edEm_serie, edEm_numord, edEm_vers or edEm_numrata has focus, the
    ''' cbEm_tipork code picks a dedicated dialog. Otherwise the standard zoom of oParent runs. A
    ''' code that matches no case does nothing.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim frmZoom As FRMXXSEDO = Nothing
        Dim frmZoomOfferte As FRMXXSEOF = Nothing
        Dim frmZoomChiam As FRMXXSESC = Nothing
        Dim oParZoom As New CLE__PATB
        Dim strError As String
        Try
            If edEm_anno.Focused Or edEm_serie.Focused Or edEm_numord.Focused Or edEm_vers.Focused Or edEm_numrata.Focused Then
                Select Case cbEm_tipork.SelectedValue
                    Case "!"
                        frmZoomOfferte = NTSNewFormModal("FRMXXSEOF")

                        ' This replaces the oPar field, so the strPar values AvvioPersonalizzato
                        ' read from it are no longer available after this zoom.
                        oPar = New CLE__CLDP
                        frmZoomOfferte.Init(oMenu, oPar, oCleWmai.strDittaCorrente, Nothing)
                        frmZoomOfferte.InitEntity(oCleWmai)
                        frmZoomOfferte.ShowDialog()

                        ' bPar1 marks a confirmed choice. The dialog returns year in strPar5,
                        ' series in strPar2, number in strPar3 and version in strPar4.
                        If oPar.bPar1 = False Then
                            Exit Sub
                        Else
                            edEm_anno.NTSTextDB = oPar.strPar5
                            edEm_serie.NTSTextDB = oPar.strPar2
                            edEm_numord.NTSTextDB = oPar.strPar3
                            edEm_vers.NTSTextDB = oPar.strPar4
                        End If

                    Case "A", "B", "C", "D", "E", "F", "I", "J", "K", "L", "M", "N", "P", "S", "T", "U", "Z"
                        oParZoom.nTipologia = 1
                        oParZoom.strTipo = cbEm_tipork.SelectedValue
                        oParZoom.strAlfpar = edEm_serie.Text
                        ' A year of "0" means the current year: "0" becomes Now.Year, and any
                        ' other text goes through NTSCInt unchanged.
                        oParZoom.nAnno = NTSCInt(IIf(edEm_anno.Text = "0", Now.Year, edEm_anno.Text))

                        ' strIn is cleared first, so if it is still empty after ZoomStrIn, nothing
                        ' was chosen. Series and number are then read back from oParZoom, which
                        ' the zoom fills during the call.
                        oParent.NTSZOOM.strIn = ""
                        oParent.NTSZOOM.ZoomStrIn("ZOOMDOCUMENTI", oCleWmai.strDittaCorrente, oParZoom)

                        If oParent.NTSZOOM.strIn = "" Then
                            Exit Sub
                        End If

                        edEm_anno.NTSTextDB = NTSCStr(IIf(edEm_anno.Text = "0", Now.Year, edEm_anno.Text))
                        edEm_serie.NTSTextDB = oParZoom.strAlfpar
                        edEm_numord.NTSTextDB = oParZoom.lNumpar.ToString

                    Case "#", "$", "H", "O", "Q", "R", "V", "X", "Y"
                        frmZoom = NTSNewFormModal("FRMXXSEDO")

                        ' oCallParams is the same field ActivatedFirst reads strParam from, so
                        ' later reads see this zoom's object and not the original call parameters.
                        oCallParams = New CLE__CLDP

                        oCallParams.strPar1 = cbEm_tipork.SelectedValue.ToString
                        oCallParams.strPar2 = edEm_serie.Text
                        oCallParams.strPar3 = NTSCStr(IIf(edEm_anno.Text = "0", Now.Year, edEm_anno.Text))

                        frmZoom.Init(oMenu, oCallParams, oCleWmai.strDittaCorrente, Nothing)
                        frmZoom.InitEntity(oCleWmai)
                        frmZoom.ShowDialog()

                        If oCallParams.bPar1 = False Then
                            Exit Sub
                        Else
                            edEm_anno.NTSTextDB = NTSCStr(IIf(edEm_anno.Text = "0", Now.Year, edEm_anno.Text))
                            edEm_serie.NTSTextDB = oCallParams.strPar2
                            edEm_numord.NTSTextDB = oCallParams.strPar4
                        End If

                    Case "@"
                        frmZoomChiam = NTSNewFormModal("FRMXXSESC")

                        oCallParams = New CLE__CLDP
                        frmZoomChiam.Init(oMenu, oCallParams, oCleWmai.strDittaCorrente, Nothing)
                        frmZoomChiam.InitEntity(oCleWmai)
                        frmZoomChiam.ShowDialog()

                        If oCallParams.bPar1 = False Then
                            Exit Sub
                        Else
                            ' For "@" the dialog also returns strPar1 into edEm_numcontr and
                            ' strPar4 into edEm_numrata, with year coming from strPar5.
                            edEm_numcontr.NTSTextDB = oCallParams.strPar1
                            edEm_anno.NTSTextDB = oCallParams.strPar5
                            edEm_serie.NTSTextDB = oCallParams.strPar2
                            edEm_numord.NTSTextDB = oCallParams.strPar3
                            edEm_numrata.NTSTextDB = oCallParams.strPar4
                        End If

                End Select
            Else
                oParent.NTSCallStandardZoom()
            End If
        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Finally disposes whichever dialog was created, including on the Exit Sub paths
            ' above, because Exit Sub inside Try still runs Finally.
            If Not frmZoomOfferte Is Nothing Then frmZoomOfferte.Dispose()
            frmZoomOfferte = Nothing

            If Not frmZoom Is Nothing Then frmZoom.Dispose()
            frmZoom = Nothing

            If Not frmZoomChiam Is Nothing Then frmZoomChiam.Dispose()
            frmZoomChiam = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Shows edTesto or ceEditor according to the check state. When switching to plain text outside
    ''' IsBis() mode, the browser body's InnerText replaces edTesto and formatting is dropped.
    ''' Switching back does not copy edTesto into the editor.
    ''' </summary>
    Public Overridable Sub tlbHtml_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbHtml.CheckedChanged
        Try
            edTesto.Visible = Not tlbHtml.Checked
            ceEditor.Visible = tlbHtml.Checked

            If Not tlbHtml.Checked And Not IsBis() Then
                If Not ceEditor.wbEmail.Document.Body Is Nothing Then
                    edTesto.Text = ceEditor.wbEmail.Document.Body.InnerText
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Send order: commit the last edited control, require a non-blank To, Cc or Bcc, and ask
    ''' before sending with an empty subject (default Yes). Then take both bodies from the active
    ''' editor and call SpedisciEmail, which stops the flow when it returns False. "I" or "N" is
    ''' passed depending on whether lbNotifica is visible.
    ''' </summary>
    Public Overridable Sub tlbInvia_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInvia.ItemClick
        Dim strTestoHTML As String = ""
        Dim strTestoTxt As String = ""
        Dim bSendMSG As Boolean
        Dim thrAttesa As Thread

        Try
            oParent.ValidaLastControl()
            If edA.Text.Trim = "" And edCc.Text.Trim = "" And edCcn.Text.Trim = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128962694368535937, "Specificare almeno un destinatario"))
                Exit Sub
            End If

            If edEm_oggetto.Text.Trim = "" Then
                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128962696653594433, "L'oggetto del messaggio è vuoto. Spedire comunque?")) = DialogResult.No Then
                    Exit Sub
                End If
            End If

            If tlbHtml.Checked Then
                ceEditor.TestoEmailHtml(strTestoHTML)
                ceEditor.TestoEmailSemplice(strTestoTxt)
            Else
                ' In plain-text mode the HTML body is built from edTesto, and the text body is
                ' edTesto unchanged.
                strTestoHTML = TextToHtml(edTesto.Text)
                strTestoTxt = edTesto.Text
            End If

            ' The editor can leave the text body as Nothing, so it is normalised to "" before
            ' sending.
            If strTestoTxt Is Nothing Then strTestoTxt = ""

            ' bSendMSG starts as IsBis() and is tested after SpedisciEmail returns.
            bSendMSG = IsBis()

            If Not oCleWmai.SpedisciEmail(NTSCStr(cbEm_mitt.EditValue), edA.Text, edCc.Text, edCcn.Text, strTestoHTML, strTestoTxt, arAllegati, NTSCStr(IIf(lbNotifica.Visible = True, "I", "N")), bSendMSG) Then
                Exit Sub
            End If

            ' Locks the form and shows pnInvio. A non-modal parent is also moved up by 10000 and
            ' hidden, so it disappears from view while waiting.
            If Not bSendMSG Then
                pnTutto.Enabled = False
                pnInvio.Visible = True

                If Not oParent.Modal Then
                    oParent.Top = oParent.Top - 10000
                    oParent.Visible = False
                End If

                ' The waiting thread runs ThreadAttesa apart from the UI thread and is started
                ' only outside IsBis() mode.
                If Not IsBis() Then
                    thrAttesa = New Thread(AddressOf ThreadAttesa)
                    thrAttesa.Start()
                End If
            Else
                ' In the other case, input is disabled and the parent closes only while tlbEsci is
                ' visible, the same rule tlbEsci_ItemClick uses.
                pnTutto.Enabled = False
                If tlbEsci.Visible Then
                    oParent.Close()
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub



End Class
