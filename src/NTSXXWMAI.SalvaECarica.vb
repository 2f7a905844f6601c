' Runs the e-mail compose control through saving a draft, waiting for a send, closing or
' reactivating afterwards, loading its combos and messages, and creating or closing CRM activities
' after a send. ThreadAttesa polls oCleWmai.lFineThread and then uses Invoke to run Chiudi, or
' NTSMemo and Riattiva, on the control's thread. Chiudi runs AggiornaAttivit and ChiudiAttivit,
' then either closes the parent or calls Riattiva. CaricaCombo fills the sender table that
' CaricaEmail later searches, so it has to run first. CaricaEmail and CaricaMessaggio both read
' the stored message whose id is oCallParams.dPar1 into dsWmai. Every member sends exceptions to
' GestError, so a Function that fails returns False, the Boolean default.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLA__DATA
Imports DevExpress.XtraEditors
Imports SytaVan.CLN_MATH
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__MENU
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports SytaVan.CL__STD

Partial Public Class NTSXXWMAI
	Inherits NTSUserControl

	''' <summary>
	''' Saves only when bSalva is set and pnTutto is enabled, and only after the user confirms (the
	''' default answer is Yes). The body comes from the HTML editor when tlbHtml is checked;
	''' otherwise the plain text is used as is and also converted with TextToHtml.
	''' </summary>
	Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
		
		Dim strTestoBodyHtml As String = ""
		Dim strTestoBodyPlain As String = ""
		
		Try
			
			oParent.ValidaLastControl()
			
			If bSalva And pnTutto.Enabled = True Then
				If (oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128974750063165878,"Salvare l'e-mail nella cartella Bozze?")) = Windows.Forms.DialogResult.No) Then Exit Sub
								
				If tlbHtml.Checked = True Then
					Call ceEditor.TestoEmailHtml(strTestoBodyHtml)
					Call ceEditor.TestoEmailSemplice(strTestoBodyPlain)
				Else
					strTestoBodyHtml = TextToHtml(edTesto.Text)
					strTestoBodyPlain = edTesto.Text
				End If
				
				' The last argument is "I" when lbNotifica is visible and "N" otherwise.
				Call oCleWmai.SalvaBozze(NTSCStr(cbEm_mitt.EditValue), edA.Text, edCc.Text,edCcn.Text, strTestoBodyHtml, strTestoBodyPlain, arAllegati, NTSCStr(IIf(lbNotifica.Visible, "I", "N")))
			End If
		Catch ex As Exception
			
			Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
			
		End Try
		
	End Sub
	
	''' <summary>
	''' Sleeps in 10 ms steps while lFineThread is 0 and logs queued errors on each pass. A value of
	''' 2 closes through Chiudi, 1 shows strLastError and then calls Riattiva, and any other
	''' non-zero value shows a generic failure and then calls Riattiva.
	''' </summary>
	Public Overridable Sub ThreadAttesa()
		
		Dim oAzione As TDelegate
		Dim oMostraErrore As ParamDelegate
		
		Try
			
			Do While oCleWmai.lFineThread = 0
				System.Threading.Thread.Sleep(10)
				
				' oException and strInfoError are parallel lists, so both drop index 0 together to
				' keep each exception paired with its info text.
				Do While oCleWmai.oException.Count <> 0
					Dim strError As String = GestError(CType(oCleWmai.oException(0), System.Exception), Me, "", oCleWmai.strInfoError(0).ToString(), "")
					oCleWmai.oException.RemoveAt(0)
					oCleWmai.strInfoError.RemoveAt(0)
				Loop
				
			Loop
			
			
			If oCleWmai.lFineThread = 2 Then 'Successo. Quindi chiudo il pannello e mostro i form figli
				oAzione = AddressOf Chiudi
				' Any exception raised while invoking Chiudi is swallowed here, so it never
				' reaches GestError and never leads to Riattiva.
				Try
					Me.Invoke(oAzione)
				Catch ex As Exception
				End Try
				
			ElseIf oCleWmai.lFineThread = 1 Then 'Errore. Ripristino tutto senza chiudere niente e segnalo gli errori.
				oMostraErrore = AddressOf NTSMemo
				Invoke(oMostraErrore, New Object() {oCleWmai.strLastError})
				
				' Entries queued after the polling loop ended are discarded here without being
				' logged.
				oCleWmai.oException.Clear()
				oCleWmai.strInfoError.Clear()
				
				oAzione = AddressOf Riattiva
				Me.Invoke(oAzione)
			Else
				Call oApp.MsgBoxErr(oApp.Tr(Me, 128970723041875000 ,"Invio e-mail fallito."))
				oAzione = AddressOf Riattiva
				Me.Invoke(oAzione)
			End If
			
		Catch ex As Exception
			
			Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
			
		End Try
		
	End Sub
	
	''' <summary>
	''' Skips AggiornaAttivit only when oCleWmai generates activities before sending and the first
	''' dttDati row has em_useimap other than "N". ChiudiAttivit runs whenever edEm_codcrac holds a
	''' non-zero code.
	''' </summary>
	Public Overridable Sub Chiudi()
	Try
		
		If Not (oCleWmai.bGeneraAttivitPreInvioEmail AndAlso NTSCStr(oCleWmai.dttDati.Rows(0)("em_useimap"))<> "N") Then Call AggiornaAttivit()
		If NTSCInt(edEm_codcrac.Text) <> 0 Then Call ChiudiAttivit()
		
		' When tlbEsci is visible the parent form closes; otherwise the control stays open and is
		' re-enabled through Riattiva.
		If tlbEsci.Visible = True Then
			
			' Riattiva brings the window back itself, so only this branch moves it here.
			oParent.Top += 10000
			' Cleared before Close, so tlbSalva_ItemClick no longer offers to save a draft for
			' this control.
			bSalva = False
			oParent.Close()
			
		Else
			Call Riattiva()
		End If
		
	Catch ex As Exception
		Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
	End Try
	End Sub
	
	'riattiva i controlli in caso di errore nell'invio. in caso di successe chiudi()
	Public Overridable Sub Riattiva()
		' Re-enables pnTutto, which tlbSalva_ItemClick needs before it will save, hides pnInvio
		' and shows the parent form again.
		Try
			oParent.Top += 10000
			pnTutto.Enabled = True
			pnInvio.Visible = False
			oParent.Visible = True
		Catch ex As Exception
			Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
		End Try
	End Sub
	
	''' <summary>
	''' Takes Object so that it fits ParamDelegate, which ThreadAttesa invokes with strLastError as
	''' the only element of the argument array.
	''' </summary>
	Public Overridable Sub NTSMemo(ByVal oParams As Object)
		
		Try
			oParent.NTSBigBox(NTSCStr(oParams), oApp.Tr(Me, 130948185232823165,"Si è verificato l'errore:"))
		Catch ex As Exception
			Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
		End Try
		
	End Sub
	
	''' <summary>
	''' Fills dttMitt for the current user and binds it to cbEm_mitt, with em_email as the value. It
	''' then fills dttPerContoDi and binds it to cbEm_indrisp, with xx_cod as the value. If either
	''' load fails, it shows an error, disposes the control and returns False.
	''' </summary>
	Public Overridable Function CaricaCombo(ByRef dttMitt as DataTable,ByRef dttPerContoDi as DataTable) as Boolean
		
		Try
			'combo mittente
			If oCLEWmai.CaricaMittenti(oApp.User.Nome, dttMitt) = False Then
				Call oApp.MsgBoxErr(oApp.Tr(Me, 128962662862555299,"Errore durante il caricamento dei mittenti"))
				Dispose()
				Return False
			End If
			
			cbEm_mitt.DataSource = dttMitt
			cbEm_mitt.DisplayMember = "codditt" 'usato in grid
			cbEm_mitt.ValueMember = "em_email"
			
			'combo per conto di
			If oCLEWmai.CaricaPerContoDi(oApp.User.Nome, dttPerContoDi) = False Then
				Call oApp.MsgBoxErr(oApp.Tr(Me, 129012858266965968,"Errore durante il caricamento del combo 'Per Conto Di'"))
				Dispose()
				Return False
			End If
			
			cbEm_indrisp.DataSource = dttPerContoDi
			cbEm_indrisp.DisplayMember = "eda_mailserver"
			cbEm_indrisp.ValueMember = "xx_cod"
			
			Return True
			
		Catch ex As Exception
			Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
			
		End Try
		
	End Function
	
	
	''' <summary>
	''' Returns True without loading anything when dPar1 is 0. Otherwise it rebinds the controls to
	''' a new BindingSource over EMAILS and restores the sender, subject, body, recipients and
	''' attachments, and sets lBozza to the same id.
	''' </summary>
	Public Overridable Function CaricaEmail(ByVal dttMitt As DataTable) As Boolean
		
		Dim strTesto As String = ""
				
		Try
			
			If NTSCInt(oCallParams.dPar1) = 0 Then Return True
			
			
			If oCleWmai.LeggiDatiEmail(NTSCInt(oCallParams.dPar1), dsWmai) Then
				
				dcWmai = New BindingSource()
				dcWmai.DataSource = dsWmai.Tables("EMAILS")
				
				Bindcontrols()
				
				strTesto = NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_testomsg"))
				
				' Example: em_mitt "a@x" with em_indrisp blank selects a@x as sender, or no sender
				' if a@x is not in dttMitt. With em_indrisp "b@y", b@y becomes the sender (or the
				' first item if it is not found) and cbEm_indrisp tries a@x.
				If NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_indrisp")).Trim = "" Or NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_indrisp")).Trim = NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_mitt")).Trim Then
					If dttMitt.Select("em_email = " & CStrSQL(dsWmai.Tables("EMAILS").Rows(0).Item("em_mitt"))).Length <> 0 Then
						cbEm_mitt.SelectedValue = NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_mitt"))
					Else
						cbEm_mitt.SelectedValue = Nothing
					End If
					
				Else
					
					If dttMitt.Select("em_email = " & CStrSQL(dsWmai.Tables("EMAILS").Rows(0).Item("em_indrisp"))).Length <> 0 Then
						cbEm_mitt.SelectedValue = NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_indrisp"))
					Else
						cbEm_mitt.SelectedIndex = 0
					End If
					
					Try
						cbEm_indrisp.SelectedValue = NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_mitt"))
					Catch ex As Exception
						cbEm_indrisp.SelectedIndex = 0
					End Try
				End If
				
				
				' A failure in CreaHtml stops the load before lBozza is set.
				If Not oCleWmai.CreaHtml(strTesto) Then Return False
				oCleWmai.lBozza = NTSCInt(oCallParams.dPar1)
				
				edEm_oggetto.NTSTextDB = NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_oggetto"))
				
				'Prendo HTML bozza e lo carico nel controllo di editing
				If Not IsBis() Then
					ceEditor.wbEmail.DocumentStream = New System.IO.MemoryStream(System.Text.Encoding.Default.GetBytes(strTesto.ToCharArray()))
				Else
					edTesto.Text = HtmlToText(strTesto)
				End If
				
				' Rows of type T, C and D are appended to A, Cc and Ccn, each followed by ";". Two
				' T rows "a" and "b" append "a;b;". Any other type is ignored.
				For lIndex As Integer = 0 To dsWmai.Tables("EMAILDES").Rows.Count - 1
					
					Select Case NTSCStr(dsWmai.Tables("EMAILDES").Rows(lIndex).Item("emd_tipodes"))
						Case "T"
							edA.Text &= NTSCStr(dsWmai.Tables("EMAILDES").Rows(lIndex).Item("emd_dest")) & ";"
						Case "C"
							edCc.Text &= NTSCStr(dsWmai.Tables("EMAILDES").Rows(lIndex).Item("emd_dest")) & ";"
						Case "D"
							edCcn.Text &= NTSCStr(dsWmai.Tables("EMAILDES").Rows(lIndex).Item("emd_dest")) & ";"
					End Select
					
				Next
				
				For lIndex As Integer = 0 To dsWmai.Tables("EMAILALL").Rows.Count - 1
					' Only attachments with a blank ema_cid are re-attached; rows that carry a
					' content id are skipped.
					If NTSCStr(dsWmai.Tables("EMAILALL").Rows(lIndex).Item("ema_cid")).Trim = "" Then
						AllegaFile(NTSCStr(dsWmai.Tables("EMAILALL").Rows(lIndex).Item("ema_folder")), NTSCInt(dsWmai.Tables("EMAILALL").Rows(lIndex).Item("ema_riga")), NTSCStr(dsWmai.Tables("EMAILALL").Rows(lIndex).Item("ema_nomf")), True)
					End If
				Next
				
			End If
			
			Return True
			
		Catch ex As Exception
			Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
		End Try
		
	End Function
	
	''' <summary>
	''' Builds a new message from the stored one: PreparaCorpo combines the signature, strA, strCc
	''' and the text into stmMemo, which feeds wbTmp or edTesto. This method assigns a data source
	''' to dcWmai but does not create it, so dcWmai must already exist.
	''' </summary>
	Public Overridable Function CaricaMessaggio(ByVal strFirma As String, ByRef strA As String, ByRef strCc As String) As Boolean
		
		Dim strTesto As String
		Dim stmMemo As New IO.MemoryStream
		
		Try
			
			If oCleWmai.LeggiDatiEmail(NTSCInt(oCallParams.dPar1), dsWmai) Then
				dcWmai.DataSource = dsWmai.Tables("EMAILS")
				
				Call Bindcontrols()
				strTesto = NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_testomsg"))
				If oCleWmai.CreaHtml(strTesto) = False Then Return False
				
				If oCleWmai.PreparaCorpo(strFirma, strA, strCc, strTesto, stmMemo) = False Then
					Return False
				End If
				
				If IsBis() = False Then
					wbTmp.DocumentStream = stmMemo
				Else
					edTesto.Text = HtmlToText(System.Text.Encoding.Default.GetString(stmMemo.ToArray()))
				End If
				
				oCleWmai.strIDMsgEst = NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_idmsgest"))
				Dim oIndRisp As Object = dsWmai.Tables("EMAILS").Rows(0).Item("em_indrisp")
				Try
					' quando l'e-mail arriva con indirizzo su richiesta lo mostra nel combo vai.
					cbEm_indrisp.SelectedValue = NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_mailserver"))
				Catch ex As Exception
					cbEm_indrisp.SelectedIndex = 0
				End Try
				' The combo writes its value into em_indrisp: the original's reply-to is kept for the reply.
				dsWmai.Tables("EMAILS").Rows(0).Item("em_indrisp") = oIndRisp
				
				' Stores the source message id and its server id on oCleWmai, next to strIDMsgEst.
				oCleWmai.lIdMailOrigine = NTSCInt(oCallParams.dPar1)
				oCleWmai.strIdMsgSrvOrigine = NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("em_idmsgserver"))
			End If
			
			Return True
			
		Catch ex As Exception
			Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
		End Try
		
	End Function
	
	''' <summary>
	''' "N" in strCreaAttivitInvioEmail skips everything, "S" generates activities and "P" proposes
	''' them. The work happens only when bCrm is set, the message has no em_codcrac and the user is
	''' a CRM user. Each lead among the recipients (excluding type B) is handled once, and lLead is
	''' handled too if it is not among them.
	''' </summary>
	Public Overridable Function AggiornaAttivit() As Boolean
		'Aggiorna l'attività in base a quanto indicato sull'anagrafica del lead
		'usato anche per aggiornare attività indicate da form figli
		
		Dim bCreaAttivit As Boolean = True
		Dim dtrDestLead() As DataRow
		
		Try
			
			'Se in anagrafica c'è "no" esco
			If strCreaAttivitInvioEmail = "N" Then Return True
			
			'se utente CRM controllo le righe destinatari
			If bCrm And NTSCInt(dsWmai.Tables("EMAILS").Rows(0).Item("em_codcrac")) = 0 And oMenu.IsCrmUser(strDitta) Then
				
				'controllo i lead tra i destinatari.
				'  se i destinatari sono più di uno senza considerare il lead di "aggiorna lead"
				'  oppure c'è almeno un destinatario e c'è il lead in aggiorna blocco l'attivit
				dtrDestLead = dsWmai.Tables("EMAILDES").Select("emd_leaddest <> 0 AND emd_tipodes <> 'B'")
				' Example: two lead rows, or one lead row while lLead is non-zero, set
				' bCreaAttivit to False; a single lead row with lLead at 0 keeps it True.
				If dtrDestLead.Length > 1 OrElse (dtrDestLead.Length = 1 AndAlso lLead <> 0) Then bCreaAttivit = False
				
				' Asks only when proposing for more than three leads: Yes switches to automatic
				' generation, Cancel creates nothing, and No keeps proposing each one.
				If strCreaAttivitInvioEmail = "P" AndAlso dtrDestLead.Length > 3 Then
					Select Case oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 129186605666250000,"Verrà proposto di generare |" & dtrDestLead.Length & "| attività. Le si vuole generare automaticamente?" & vbCrLf  &  "Si -> Genera Automaticamente" & vbCrLf & "No -> Propone la creazione di |" & dtrDestLead.Length & "| attività" & vbCrLf & "Annulla -> non genera nessuna attività"))
						Case Windows.Forms.DialogResult.Yes
							' Writes "S" into the field itself, so later calls on this control
							' also generate without asking.
							strCreaAttivitInvioEmail = "S"
						Case Windows.Forms.DialogResult.Cancel
							Return True
					End Select
				End If
				
				
				'Se il lead di aggiorna lead è diverso da 0
				' controllo che nei lead acessibili ci sia la lead del destinatario
				' In nessun caso devo aggiornare o proporre un'altra volta.
				Dim dtrDest As DataRow
				' Prevents lLead from being processed again after the loop when it was already
				' handled as a recipient.
				Dim bAggiorna As Boolean = False 'indica se il lead di aggiorna lead è presente nei destinatari
				For Each dtrDest In dtrDestLead
					
					If NTSCInt(dtrDest("emd_leaddest")) = lLead Then bAggiorna = True
					
					' A lead the user cannot access gets a message and no activity; the remaining
					' recipients are still processed.
					If oMenu.CercaAccessiCrmDaLead(NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("codditt")), NTSCInt(dtrDest("emd_leaddest"))) Then
						
						Select Case strCreaAttivitInvioEmail
							
							
							Case "S"
								GeneraAttivit(NTSCInt(dtrDest("emd_leaddest")), bCreaAttivit, NTSCInt(dtrDest("emd_ogprogr")))
								
							Case "P"
								ProponiAttivit(NTSCInt(dtrDest("emd_leaddest")), bCreaAttivit, NTSCInt(dtrDest("emd_ogprogr")))
								
						End Select
						
					Else
						Call oApp.MsgBoxInfo(oApp.Tr(Me, 128992888776996425,"Un destinatario dell'e-mail è un lead che a cui non si ha accesso. Non sarà generata l'attività"))
					End If
					
				Next
				
				If lLead <> 0 AndAlso bAggiorna = False Then
					
					If oMenu.CercaAccessiCrmDaLead(NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("codditt")), lLead) Then
						
						Select Case strCreaAttivitInvioEmail
							Case "S"
								GeneraAttivit(lLead, bCreaAttivit, 0)
							Case "P"
								ProponiAttivit(lLead, bCreaAttivit, 0)
						End Select
					Else
						Call oApp.MsgBoxInfo(oApp.Tr(Me, 128992890043604554,"Un destinatario dell'e-mail è un lead che a cui non si ha accesso. Non sarà generata l'attività"))
					End If
					
				End If
			End If
			
			Return True
			
		Catch ex As Exception
			Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
		End Try
		
	End Function
	
	''' <summary>
	''' Returns False unless automatic closing is enabled, the activity in CRACT has status "D", and
	''' its type in TABTACO has tb_tipolc "E" and tb_prevcons "S". Only then does it open FRMCRESAT
	''' with the activity code in dPar1.
	''' </summary>
	Public Overridable Function ChiudiAttivit() As Boolean
		
		Dim dttCrac As New DataTable
		Dim oCalls As New CLE__CLDP
				
		Try
			
			If oCleWmai.strCracMod = "N" Then Return False 'parametro chiusura automatica attività
			
			'Verifico stato affare e tipo affare
			If Not oMenu.ValCodiceDb(edEm_codcrac.Text, strDitta, "CRACT", "N", "", dttCrac) Then Return False
			If NTSCStr(dttCrac.Rows(0).Item("ca_status")) <> "D" Then Return False
			' dttCrac is refilled here, so from this line on its first row is the TABTACO record,
			' not the activity.
			If Not oMenu.ValCodiceDb(NTSCStr(dttCrac.Rows(0).Item("ca_codtaco")), strDitta, "TABTACO", "N", "", dttCrac) Then Return False
			If NTSCStr(dttCrac.Rows(0).Item("tb_tipolc")) <> "E" Or NTSCStr(dttCrac.Rows(0).Item("tb_prevcons")) <> "S" Then Return False
			
			
			'Apro chiusura attività.....
			oCalls.dPar1 = NTSCInt(edEm_codcrac.Text)
			Call oMenu.RunChild("SytaVan", "FRMCRESAT", oApp.Tr(Me, 129175283988281250,"Chiusura attività"), strDitta, "", "BNCRESAT", oCalls, "",True, True)
			
			Return True
			
		Catch ex As Exception
			Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
		End Try
		
	End Function
	
	''' <summary>
	''' Forwards to the three-argument overload with 0 as the last argument, as AggiornaAttivit does
	''' for lLead.
	''' </summary>
	Public Overridable Function GeneraAttivit(ByVal lLead As Integer, ByVal bGenera As Boolean) As Boolean
		
		Try	
			GeneraAttivit(lLead, bGenera, 0)
		Catch ex As Exception
			Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
		End Try
		
	End Function
	
End Class
