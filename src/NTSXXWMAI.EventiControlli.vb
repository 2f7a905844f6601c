' Event handlers and helpers for the email composition control: creating an activity from the
' current email, attachments, recipient picking, signature swapping and owner-drawn list items.
' Most handlers branch on IsBis(). When it is false they use the rich editor ceEditor and its
' wbEmail browser; when true they use the plain text box edTesto. The activity methods read row 0
' of the EMAILS table in dsWmai, reserve a number through oCleWmai and pack the email fields into
' a semicolon-separated oPar.strParam. They then open the FRMCRCRAC child form with it and, on
' request, record the link back through oCleWmai. Exceptions in every member go to GestError
' instead of propagating.
Imports System.IO
Imports System.Collections
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__APP

Partial Public Class NTSXXWMAI
    Inherits NTSUserControl

    ''' <summary>
    ''' Builds the activity parameters from the current email, opens the activity form, and when
    ''' bGenera is set stores the new activity number on the email row; returns False if a number
    ''' cannot be reserved or the update fails.
    ''' </summary>
    Overridable Function GeneraAttivit(ByVal lLead As Integer, ByVal bGenera As Boolean, ByVal lOrganig As Integer) As Boolean
        Dim strMsgErr As String = ""
        Try
            Dim ArgsCustom As New ArrayList(New Object() {lLead, bGenera, lOrganig})
            Dim ApplicaCustom As Boolean = oParent.CustomClass
            Dim oRisultato As Object = Nothing
            ' When a custom implementation handles the call, its result is returned and none of
            ' the steps below run.
            If CheckInvokeCustomFunction(ApplicaCustom, Me, Reflection.MethodInfo.GetCurrentMethod, ArgsCustom, oRisultato) Then Return CBool(oRisultato)
            oPar = New CLE__CLDP
            Dim lNumAttivita As Integer
            ' The activity number is reserved before anything is built, so every field string
            ' carries it; failure stops here with False.
            If Not oCleWmai.CractNuma(lNumAttivita) Then Return False
            Dim strText As String = ""

            If Not IsBis() Then
                ceEditor.TestoEmailSemplice(strText)
            Else
                ' In plain-text mode the body is converted to HTML here, unlike ProponiAttivit,
                ' which passes edTesto text unchanged.
                strText = TextToHtml(edTesto.Text)
            End If
            If strText Is Nothing Then strText = ""
            ' Semicolons separate the fields of strParam, so any in the body are swapped for § to
            ' keep the subject, body and flag fields in place.
            strText = strText.Replace(";"c, "§"c)

            ' Example: activity 42 for lead 7 gives "000000042;000000007;000000000;" followed by
            ' the date as ddMMyyyy, the time as HHmm and em_codoppo; the third field is always
            ' nine zeros.
            oPar.strParam = lNumAttivita.ToString("000000000") & ";" & lLead.ToString.PadLeft(9, "0"c) & ";" & "".PadLeft(9, "0"c) & ";" & Now.ToString("ddMMyyyy") & ";" & Now.ToString("HHmm") & ";" & NTSCInt(dsWmai.Tables("EMAILS").Rows(0).Item("em_codoppo")) & ";"
            ' Order year, series, number and version are sent only when em_tipork is "!";
            ' otherwise the placeholders "0; ;0;0;" keep the field count unchanged.
            If NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_tipork")) = "!" Then
                oPar.strParam += NTSCInt(dsWmai.Tables("EMAILS").Rows(0).Item("em_anno")) & ";" & NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_serie")) & ";" & NTSCInt(dsWmai.Tables("EMAILS").Rows(0).Item("em_numord")) & ";" & NTSCInt(dsWmai.Tables("EMAILS").Rows(0).Item("em_vers")) & ";"
            Else
                oPar.strParam += "0; ;0;0;"
            End If

            ' Subject, body and a trailing flag of 1 close the string; ProponiAttivit ends with 0
            ' instead.
            oPar.strParam += NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_oggetto")) & ";" & strText & ";1;"

            oPar.dPar1 = lOrganig

            oMenu.RunChild("SytaVan", "FRMCRCRAC", oApp.Tr(Me, 128992229625635269, "Gestione attività"), _
                           NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("codditt")), "", "BNCRCRAC", oPar, "", True, True)

            ' The email row is updated only when bGenera is set, and only after RunChild has
            ' returned.
            If bGenera Then If Not oCleWmai.AggiornaAttivit(dsWmai.Tables("EMAILS").Rows(0), lNumAttivita) Then Return False
            Return True
        Catch ex As Exception
            ' After GestError the function ends without a Return, so it yields False.
            strMsgErr = GestError(ex, Me)
        End Try
    End Function
    ''' <summary>
    ''' Shortcut overload that passes 0 as lOrganig.
    ''' </summary>
    Overridable Function ProponiAttivit(ByVal lLead As Integer, ByVal bGenera As Boolean) As Boolean
        Try
            Return ProponiAttivit(lLead, bGenera, 0)
        Catch ex As Exception
            GestError(ex, Me)
        End Try
    End Function
    ''' <summary>
    ''' Same flow as GeneraAttivit, with these differences: order fields are always sent whatever
    ''' em_tipork holds, the plain-text body is not converted to HTML, the trailing flag is 0,
    ''' strNomProg is set, and bGenera triggers VerificaAttivit instead of AggiornaAttivit.
    ''' </summary>
    Overridable Function ProponiAttivit(ByVal lLead As Integer, ByVal bGenera As Boolean, ByVal lOrganig As Integer) As Boolean
        Dim strMsgErr As String = ""
        Try
            Dim ArgsCustom As New ArrayList(New Object() {lLead, bGenera, lOrganig})
            Dim ApplicaCustom As Boolean = oParent.CustomClass
            Dim oRisultato As Object = Nothing
            If CheckInvokeCustomFunction(ApplicaCustom, Me, Reflection.MethodInfo.GetCurrentMethod, ArgsCustom, oRisultato) Then Return CBool(oRisultato)
            oPar = New CLE__CLDP
            Dim lNumAttivita As Integer
            If Not oCleWmai.CractNuma(lNumAttivita) Then Return False
            Dim strText As String = ""
            If Not IsBis() Then
                ceEditor.TestoEmailSemplice(strText)
            Else
                strText = edTesto.Text
            End If
            If strText Is Nothing Then strText = ""
            strText = strText.Replace(";"c, "§"c)


            oPar.strParam = lNumAttivita.ToString("000000000") & ";" & lLead.ToString.PadLeft(9, "0"c) & ";" & "".PadLeft(9, "0"c) & ";" & Now.ToString("ddMMyyyy") & ";" & Now.ToString("HHmm") & ";" & NTSCInt(dsWmai.Tables("EMAILS").Rows(0).Item("em_codoppo")) & ";" & NTSCInt(dsWmai.Tables("EMAILS").Rows(0).Item("em_anno")) & ";" & NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_serie")) & ";" & NTSCInt(dsWmai.Tables("EMAILS").Rows(0).Item("em_numord")) & ";" & NTSCInt(dsWmai.Tables("EMAILS").Rows(0).Item("em_vers")) & ";" & NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_oggetto")) & ";" & strText & ";0;"
            oPar.strNomProg = "BNXXWMAI"
            oPar.dPar1 = lOrganig

            oMenu.RunChild("SytaVan", "FRMCRCRAC", oApp.Tr(Me, 128992232688447769, "Gestione attività"), _
                                NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("codditt")), "", "BNCRCRAC", oPar, "", True, True)

            If bGenera Then If Not oCleWmai.VerificaAttivit(dsWmai.Tables("EMAILS").Rows(0), lNumAttivita) Then Return False
            Return True
        Catch ex As Exception
            strMsgErr = GestError(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Moves every pnInfo control whose Top is strictly greater than lPos down by lDim and grows
    ''' the panel by lDim; a negative lDim shrinks it. Example: lPos 50 and lDim 20 move a control
    ''' at 60 to 80, leave one at 50 in place, and add 20 to the height.
    ''' </summary>
    Overridable Sub SpostaControlli(ByVal lPos As Integer, ByVal lDim As Integer)
        Try
            For I As Integer = 0 To pnInfo.Controls.Count - 1
                If pnInfo.Controls(I).Top > lPos Then pnInfo.Controls(I).Top += lDim
            Next
            pnInfo.Height += lDim
        Catch ex As Exception
            Dim strMsgErr As String = GestError(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' In plain mode, opens the attachment list dialog over arAllegati; in rich mode, attaches each
    ''' file picked in the file dialog.
    ''' </summary>
    Overridable Sub cmdAllegati_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAllegati.Click
        Dim strTrovaFile As String
        Dim strNomeFile As String
        Dim strPath() As String
        Dim strMsgErr As String
        Dim I As Integer = 0

        Dim Frm As FRM__ALLE = Nothing
        Dim dttAllegati As New DataTable()
        Try
            If IsBis() Then
                Frm = NTSNewFormModal("FRM__ALLE")
                Frm.Init(oMenu, Nothing, strDitta, Nothing)
                Frm.oCleWmai = oCleWmai
                Frm.bAllegati = True ' Serve per far vedere la label dei destinatari a sx.
                ' arAllegati is copied into a one-column table named ALLEGATI so the dialog can
                ' edit the list through its dataset.
                dttAllegati.Columns.Add("xx_alle", GetType(String))
                dttAllegati.TableName = "ALLEGATI"
                For I = 0 To arAllegati.Count - 1
                    dttAllegati.Rows.Add(arAllegati.Item(I))
                Next
                dttAllegati.AcceptChanges()
                Frm.dsAlle.Tables.Add(dttAllegati)
                Frm.ShowDialog()
                ' After the dialog closes, arAllegati and the label are rebuilt from the table
                ' rows, so whatever the dialog left in the table replaces the previous list.
                arAllegati.Clear()
                lbAllegati.Text = ""
                For Each dr As DataRow In dttAllegati.Rows
                    arAllegati.Add(NTSCStr(dr.Item("xx_alle")))
                Next
                ' The dialog's dataset is disposed and detached before the form itself is disposed
                ' in Finally.
                Frm.dsAlle.Dispose()
                Frm.dsAlle = Nothing
                ' The label shows the count only when at least one attachment remains; otherwise
                ' it stays empty.
                If arAllegati.Count > 0 Then
                    lbAllegati.Text = oApp.Tr(Me, 130518757711932952, "Allegati: ") & arAllegati.Count
                End If
            Else
                ' Apertura filedialog per allegato.
                ofdAllegati.oMenu = oMenu
                If ofdAllegati.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    For I = 0 To ofdAllegati.FileNames.Length - 1
                        strTrovaFile = ofdAllegati.FileNames(I)
                        strTrovaFile = strTrovaFile.Replace("file:///", "")
                        strTrovaFile = strTrovaFile.Replace("file:", "")
                        ' Recupero il nome file da allegare e il percorso.
                        strPath = strTrovaFile.Split("\"c, "/"c)
                        ' Splitting on both separators makes the last piece the file name for
                        ' either path style.
                        strNomeFile = strPath(strPath.Length - 1)
                        ' The directory keeps its trailing separator. Example: "C:\dati\a.pdf"
                        ' gives the name "a.pdf" and the path "C:\dati\".
                        strTrovaFile = strTrovaFile.Substring(0, strTrovaFile.Length - strNomeFile.Length)

                        AllegaFile(strTrovaFile, 0, strNomeFile, False)
                    Next
                End If
            End If
        Catch ex As Exception
            strMsgErr = GestError(ex, Me)
        Finally
            ' Runs even after an exception, so the modal form is always released.
            If Not Frm Is Nothing Then
                Frm.Dispose()
                Frm = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Once wbTmp has loaded, its body HTML is copied into the editor's browser and
    ''' bFirstDocCompleted is set; a body with no HTML leaves both unchanged.
    ''' </summary>
    Overridable Sub wbTmp_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbTmp.DocumentCompleted
        Try
            If wbTmp.Document.Body.InnerHtml Is Nothing Then Exit Sub
            ceEditor.wbEmail.DocumentText = wbTmp.Document.Body.InnerHtml
            bFirstDocCompleted = True
        Catch ex As Exception
            Dim strMsgErr As String = GestError(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' When the control was opened with the "InvitoEvento" parameter and the user option for
    ''' automatic event notices is on (default "0"), the email is sent as soon as its body has
    ''' loaded.
    ''' </summary>
    Overridable Sub wbEmail_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)
        Try
            If ceEditor.wbEmail.Document.Body.InnerText Is Nothing Then Exit Sub
            If oCallParams.strParam = "InvitoEvento" And CBool(oMenu.GetSettingBus("BSEMWMAI", "OPZIONIUT", ".", "InvioAutomaticoAvvisiEventi", "0", ".", "0")) Then
                tlbInvia_ItemClick(Me, Nothing)
                Exit Sub
            End If
        Catch ex As Exception
            Dim strMsgErr As String = GestError(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Priority is shown only in rich mode, as a gold rather than black background strip in the
    ''' editor.
    ''' </summary>
    Overridable Sub ckPriorit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckEm_prior.CheckedChanged
        Try
            If IsBis() Then Exit Sub
            If ckEm_prior.Checked Then
                ceEditor.lbSfondo.BackColor = Color.Gold
            Else
                ceEditor.lbSfondo.BackColor = Color.Black
            End If
        Catch ex As Exception
            Dim strMsgErr As String = GestError(ex, Me)
        End Try
    End Sub

    Overridable Sub cbEm_mitt_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEm_mitt.SelectedValueChanged
        Dim strNuovoHTML As String = ""
        Dim strFirma As String = ""
        Dim strHTML As String = ""
        Dim strMsgErr As String = ""
        Try
            ' Leaves when no sender is selected or when bSaltaEventi is set.
            If Not (Not cbEm_mitt.SelectedValue Is Nothing AndAlso Not bSaltaEventi) Then Exit Sub
            ' strFirma receives the signature read for the selected sender. The change is
            ' dropped if it cannot be read.
            If Not oCleWmai.LeggiFirma(NTSCStr(cbEm_mitt.EditValue), strFirma) Then Exit Sub
            If Not IsBis() Then
                ' Before the document has a body, the raw DocumentText is read and later written
                ' back instead of the body's InnerHtml.
                If ceEditor.wbEmail.Document.Body Is Nothing Then
                    strHTML = ceEditor.wbEmail.DocumentText
                Else
                    strHTML = ceEditor.wbEmail.Document.Body.InnerHtml
                End If
                ' CambiaFirma produces the HTML with the signature replaced; if it fails, the
                ' editor is left untouched.
                If Not oCleWmai.CambiaFirma(strHTML, strFirma, strNuovoHTML) Then Exit Sub
                If ceEditor.wbEmail.Document.Body Is Nothing Then
                    ceEditor.wbEmail.DocumentText = strNuovoHTML
                Else
                    ceEditor.wbEmail.Document.Body.InnerHtml = strNuovoHTML
                End If
            Else
                oApp.MsgBoxInfo(oApp.Tr(Me, 130518132323243840, "Funzionalità di cambio Firma al cambio del mittente non disponibile con SBC. La nuova firma verrà accodata"))
                ' Plain mode cannot replace a signature, so it wraps the new one between the IFIRM
                ' and FFIRM markers, converts it to text and appends it after two line breaks; an
                ' empty signature becomes an empty HTML page before conversion.
                If strFirma <> "" Then
                    strFirma = "<html><body><br><!-- IFIRM --><br><br>" & vbCrLf & strFirma & "<!-- FFIRM --></body></html>"
                Else
                    strFirma = "<html><body></body></html>"
                End If
                strFirma = HtmlToText(strFirma)
                edTesto.Text &= vbCrLf & vbCrLf & strFirma
            End If
        Catch ex As Exception
            strMsgErr = GestError(ex, Me)
        End Try
    End Sub

    Overridable Sub cbEm_indrisp_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEm_indrisp.SelectedValueChanged
        Try
            ' An empty or missing reply-to selection is reset to the first list item.
            If cbEm_indrisp.SelectedValue Is Nothing Or cbEm_indrisp.SelectedValue = "" Then cbEm_indrisp.SelectedIndex = 0
        Catch ex As Exception
            Dim strMsgErr As String = GestError(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the address picker for the To field and appends the chosen addresses, adding ";" first
    ''' when the trimmed text does not already end with one. Example: "a@x" plus "b@y" gives
    ''' "a@x;b@y".
    ''' </summary>
    Overridable Sub cmdA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdA.Click
        Dim frmSedi As FRMXXSEDE = Nothing
        Dim strMsgErr As String
        Try
            frmSedi = NTSNewFormModal("FRMXXSEDE")
            frmSedi.Init(oMenu, Nothing, strDitta, Nothing)
            frmSedi.InitEntity(oCleWmai)
            frmSedi.strDittaInUso = oCleWmai.strDittaCorrente
            ' "A" selects the To list; cmdCc uses "Cc" and cmdCcn uses "Ccn".
            frmSedi.strTipo = "A" ' Indirizzo Email
            frmSedi.ShowDialog()
            If frmSedi.bOk Then
                If edA.Text.Length <> 0 Then
                    If Not edA.Text.Trim.Substring(edA.Text.Trim.Length - 1, 1) = ";" Then edA.Text += ";"
                End If
                edA.Text += frmSedi.strSelezionati
            End If
        Catch ex As Exception
            strMsgErr = GestError(ex, Me)
        Finally
            If Not frmSedi Is Nothing Then frmSedi.Dispose()
            frmSedi = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Same as cmdA_Click, but fills the Cc field.
    ''' </summary>
    Overridable Sub cmdCc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCc.Click
        Dim frmSedi As FRMXXSEDE = Nothing
        Dim strMsgErr As String
        Try
            frmSedi = NTSNewFormModal("FRMXXSEDE")
            frmSedi.Init(oMenu, Nothing, strDitta, Nothing)
            frmSedi.InitEntity(oCleWmai)
            frmSedi.strDittaInUso = oCleWmai.strDittaCorrente
            frmSedi.strTipo = "Cc" ' Indirizzo Email
            frmSedi.ShowDialog()
            If frmSedi.bOk Then
                If edCc.Text.Length <> 0 Then
                    If Not edCc.Text.Trim.Substring(edCc.Text.Trim.Length - 1, 1) = ";" Then edCc.Text += ";"
                End If
                edCc.Text += frmSedi.strSelezionati
            End If
        Catch ex As Exception
            strMsgErr = GestError(ex, Me)
        Finally
            If Not frmSedi Is Nothing Then frmSedi.Dispose()
            frmSedi = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Same as cmdA_Click, but fills the Ccn field; unlike the others, it tests the trimmed text
    ''' length before adding the separator.
    ''' </summary>
    Overridable Sub cmdCcn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCcn.Click
        Dim frmSedi As FRMXXSEDE = Nothing
        Dim strMsgErr As String
        Try
            frmSedi = NTSNewFormModal("FRMXXSEDE")
            frmSedi.Init(oMenu, Nothing, strDitta, Nothing)
            frmSedi.InitEntity(oCleWmai)
            frmSedi.strDittaInUso = oCleWmai.strDittaCorrente
            frmSedi.strTipo = "Ccn" ' Indirizzo Email
            frmSedi.ShowDialog()
            If frmSedi.bOk Then
                If edCcn.Text.Trim.Length <> 0 Then
                    If Not edCcn.Text.Trim.Substring(edCcn.Text.Trim.Length - 1, 1) = ";" Then edCcn.Text += ";"
                End If
                edCcn.Text += frmSedi.strSelezionati
            End If
        Catch ex As Exception
            strMsgErr = GestError(ex, Me)
        Finally
            If Not frmSedi Is Nothing Then frmSedi.Dispose()
            frmSedi = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Items whose text starts with "-" are drawn bold in Tahoma 8.25, and e.Handled suppresses the
    ''' default drawing; all other items are drawn normally.
    ''' </summary>
    Overridable Sub cbEm_tipoRk_DrawItem(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.ListBoxDrawItemEventArgs) Handles cbEm_tipork.DrawItem
        Try
            If e.Item.ToString.Substring(0, 1) <> "-" Then Exit Sub
            e.Appearance.DrawBackground(e.Cache, e.Bounds)
            Using fntGrassetto As New Font("Tahoma", 8.25F, FontStyle.Bold)
                e.Graphics.DrawString(e.Item.ToString, fntGrassetto, Brushes.Black, e.Bounds)
            End Using
            e.Handled = True
        Catch ex As Exception
            Dim strMsgErr As String = GestError(ex, Me)
        End Try
    End Sub

End Class
