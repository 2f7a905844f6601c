''' <summary>
''' A child form that lists attachments in a grid bound to the ALLEGATI table of dsAlle through
''' dcAlle, in one of two modes chosen by bAllegati. When it is true, New adds files picked from
''' disk and Open shows the selected file. When it is false, the grid lists references taken from
''' oCleWmai's EMAILDES rows, and New and Delete work through oCleWmai. Init must run before the
''' form loads, and dsAlle must already hold an ALLEGATI table, because Load binds to it without
''' creating it. Salva only commits pending edits in memory, and a failed Salva cancels a close.
''' </summary>
Public Class FRM__ALLE
	Inherits FRM__CHIL

	Public oCallParams As CLE__CLDP

	Public dsAlle As New DataSet
	Public dcAlle As New BindingSource

	'Engine dell'entità
	Public oCleWmai As CLEXXWMAI

	''' <summary>
	''' True gives file mode and False gives linked mode; Load reads it, so it must be set before
	''' the form is shown.
	''' </summary>
	Public bAllegati As Boolean = True

	''' <summary>
	''' An empty Ditta falls back to the application's company. MinimumSize is taken after
	''' InitializeComponent, so the form cannot shrink below its designed size. The function always
	''' returns True.
	''' </summary>
	Public Function Init(ByRef Menu As CLE__MENU, Optional ByRef Param As CLE__CLDP = Nothing, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
		oMenu = Menu
		oApp = oMenu.App
		oCallParams = Param

		If Ditta <> "" Then
			DittaCorrente = Ditta
		Else
			DittaCorrente = oApp.Ditta
		End If

		GctlTipoDoc = ""

		InitializeComponent()

		MinimumSize = Size

		Return True
	End Function

	Public Overridable Sub FRM__ALLE_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Try
			dcAlle.Dispose()
		Catch ex As Exception

		End Try
	End Sub

	Public Overridable Sub FRM__ALLE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
		Dim strMsgErr As String

		Try
			'Inizializzazione dei controlli
			InitControls()

			' AcceptChanges marks every row already loaded by the caller as unchanged before the
			' grid sees it.
			dcAlle.DataSource = dsAlle.Tables("ALLEGATI")
			dsAlle.AcceptChanges()
			grAlle.DataSource = dcAlle

			GctlSetRoules()

			If bAllegati = False Then
				' In linked mode the title is changed and Open is disabled, then the grid is
				' refilled from oCleWmai.
				Text = Text.Replace("ALLEGATI", oApp.Tr(Me, 130518782704113246, "COLLEGA"))
				tlbApri.Enabled = False

				'Effettuare solo il caricamento di uno dei documenti aperti sul modulo
				'per la posta elettronica
				CaricaCollegati()
			End If
		Catch ex As Exception
			strMsgErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub InitControls()
		Dim strMsgErr As String

		' The begin call is paired with the end call at the bottom, which runs even when setup
		' errors are caught and reported.
		InitControlsBeginEndInit(Me, False)

		Try
			' Glyph failures are swallowed, so a missing image does not stop the rest of the
			' setup.
			Try
				tlbNuovo.GlyphPath = oApp.ChildImageDir + "\" + "new.gif"
				tlbCancella.GlyphPath = oApp.ChildImageDir + "\" + "delete.gif"
				tlbApri.GlyphPath = oApp.ChildImageDir + "\" + "open.gif"
				tlbEsci.GlyphPath = oApp.ChildImageDir + "\" + "exit.gif"
			Catch ex As Exception

			End Try

			tlbMain.NTSSetToolTip()

			grvAlle.NTSSetParam(oMenu, oApp.Tr(Me, 128230023871441576, "ALLEGATI"))
			xx_alle.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128230023871753922, "Allegato"), 0, False)

			' Rows cannot be inserted from the grid; they come only from New or CaricaCollegati.
			grvAlle.NTSAllowInsert = False

			NTSScriptExec("InitControls", Me, Nothing)
		Catch ex As Exception
			strMsgErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try

		InitControlsBeginEndInit(Me, True)
	End Sub

	Public Overridable Sub grvAlle_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvAlle.NTSBeforeRowUpdate
		Try
			' If Salva fails, the row edit is rejected and the user stays on the row.
			If Salva() = False Then
				e.Allow = False
			End If
		Catch ex As Exception
			Dim strMsgErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub FRM__ALLE_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		If Salva() = False Then
			'Bloccato se Salva non riesce a salvare 
			e.Cancel = True
		End If
	End Sub

	''' <summary>
	''' ValidaLastControl pushes the value of the editor still in focus, and AcceptChanges then
	''' commits it. On an exception the function falls through and returns False, which blocks
	''' closing and row changes.
	''' </summary>
	Public Overridable Function Salva() As Boolean
		Try
			ValidaLastControl()
			dsAlle.AcceptChanges()
			Return True
		Catch ex As Exception
			Dim strMsgErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Function

	Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
		Dim dlgFile As New NTSOpenFileDialog
		Dim frmCollega As FRMXXCOC1
		Dim strPath As String = ""
		Dim astrSplit() As String = Nothing
		Dim strNomeFile As String = ""
		Dim i As Integer = 0

		frmCollega = Nothing
		Try
			If bAllegati = True Then
				dlgFile.oMenu = oMenu
				If dlgFile.ShowDialog = DialogResult.OK Then
					For i = 0 To dlgFile.FileNames.Length - 1
						strPath = dlgFile.FileNames(i).Replace("file:///", "").Replace("file:", "")
						astrSplit = strPath.Split("\/")
						strNomeFile = astrSplit(astrSplit.Length - 1)
						strPath = strPath.Substring(0, strPath.Length - strNomeFile.Length)
						dsAlle.Tables("ALLEGATI").Rows.Add(New Object() {strPath & strNomeFile})
					Next
				End If
			Else
				' Linked mode opens the link dialog modally and shares oCleWmai with it. The grid
				' is reloaded only when that dialog reports it saved. The Finally block disposes
				' the dialog on every path.
				frmCollega = CType(NTSNewFormModal("FRMXXCOC1"), FRMXXCOC1)
				If Not (frmCollega.Init(oMenu, Nothing, DittaCorrente, Nothing)) Then
					Exit Sub
				End If

				frmCollega.InitEntity(oCleWmai)
				frmCollega.ShowDialog(Me)

				If frmCollega.bSalvato = True Then
					CaricaCollegati()
				End If
			End If
		Catch ex As Exception
			Dim strMsgErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		Finally
			If Not (frmCollega Is Nothing) Then
				frmCollega.Dispose()
			End If
			frmCollega = Nothing
		End Try
	End Sub

	Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
		Dim nRiga As Integer = 0

		Try
			If grvAlle.NTSGetCurrentDataRow Is Nothing Then Exit Sub

			' Pending edits are committed before deleting, and the result is ignored.
			Salva()

			If bAllegati = True Then
				If grvAlle.NTSDeleteRigaCorrente(dcAlle, False, Nothing) = False Then Exit Sub
			Else
				' The reference is first removed from oCleWmai by its row number. The grid row
				' goes only if that removal succeeds, so the two stay in step.
				nRiga = CLN__STD.NTSCInt(grvAlle.NTSGetCurrentDataRow("xx_riga"))
				If oCleWmai.RimuoviRiferimento(nRiga) Then
					grvAlle.NTSDeleteRigaCorrente(dcAlle, False, Nothing)
				End If
			End If

			dsAlle.AcceptChanges()
		Catch ex As Exception
			Dim strMsgErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub tlbApri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick
		Dim strMsgErr As String

		Try
			If grvAlle.NTSGetCurrentDataRow Is Nothing Then Exit Sub

			' A value such as "EMAIL:42" opens the e-mail viewer child with dPar1 = 42. Any other
			' value is treated as a file path.
			If CLN__STD.NTSCStr(grvAlle.NTSGetCurrentDataRow("xx_alle")).Split(":"c)(0) = "EMAIL" Then

				oCallParams = New CLE__CLDP
				oCallParams.dPar1 = CLN__STD.NTSCInt(CLN__STD.NTSCStr(grvAlle.NTSGetCurrentDataRow("xx_alle")).Split(":"c)(1))
				oCallParams.bPar1 = True
				oCallParams.bPar2 = True
				oCallParams.bPar3 = True
				oCallParams.bPar4 = True
				oCallParams.bPar5 = True
				oCallParams.strPar2 = "S"
				oMenu.RunChild("SytaVan", "FRMEMVMAI", oApp.Tr(Me, 129635980968902810, "Visualizza e-mail"), DittaCorrente, "", "BNEMVMAI", oCallParams, "", False, True)

			Else
				' A missing file gets an error message and nothing is opened.
				If System.IO.File.Exists(CLN__STD.NTSCStr(grvAlle.NTSGetCurrentDataRow("xx_alle"))) = False Then
					oApp.MsgBoxErr(oApp.Tr(Me, 130518762773415390, "File '|" & CLN__STD.NTSCStr(grvAlle.NTSGetCurrentDataRow("xx_alle")) & "|' inesistente"))
					Exit Sub
				End If
				IS_ShowFileOnSbc(CLN__STD.NTSCStr(grvAlle.NTSGetCurrentDataRow("xx_alle")))

			End If
		Catch ex As Exception
			strMsgErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
		Try
			' Closing is refused if Salva fails. FormClosing runs Salva again before the form
			' actually closes.
			If Salva() = False Then Exit Sub

			Me.Close()
		Catch ex As Exception
			Dim strMsgErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Function CaricaCollegati() As Boolean
		Dim strPath As String = ""
		Dim row As DataRow
		Try
			' The binding is detached while the table is cleared and refilled, then reattached.
			dcAlle.DataSource = Nothing
			dsAlle.Tables("ALLEGATI").Clear()

			' Only recipients with emd_tipodes = 'B' are listed. DescrizioneIndEmail fills strPath
			' by reference with their description. Each row stores that text plus emd_riga as the
			' second value, and the function returns False if any step throws.
			For Each row In oCleWmai.dsShared.Tables("EMAILDES").Select("emd_tipodes = 'B'")
				strPath = ""
				oCleWmai.DescrizioneIndEmail(CLN__STD.NTSCInt(row("emd_contodest")), CLN__STD.NTSCInt(row("emd_leaddest")), CLN__STD.NTSCInt(row("emd_ogprogr")), CLN__STD.NTSCStr(row("emd_opdest")), strPath)
				dsAlle.Tables("ALLEGATI").Rows.Add(New Object() {strPath, CLN__STD.NTSCInt(row("emd_riga"))})
			Next

			dcAlle.DataSource = dsAlle.Tables("ALLEGATI")
			Return True
		Catch ex As Exception
			Dim strmsgerr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Function

End Class
