' Manages the reference and attachment parts of the message editor within a larger partial class.
' When the reference type combo changes, the document, version, account, contract and key fields
' are shown, hidden, enabled and relabelled to match the chosen code. The attachments button opens
' one of two dialogs depending on CLN__STD.IsBis(), and both reload the view through RicaricaFitt
' and AbilitaDisabilitaCambioDitta. AllegaFile resolves a file path, then either lays out an icon
' and label in pnAllegati or only updates a counter. It shares the running layout position
' lDimAll/lAltAll and the list arAllegati with the rest of the class.
Imports System.Data.SqlClient
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports System.Runtime.InteropServices
Imports System.IO

Partial Public Class NTSXXWMAI
    Inherits NTSUserControl

#Region " Codice generato dalla finestra di progettazione "


#End Region

#Region "Private Sub cbEm_tipork_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)  "
    ''' <summary>
    ''' Each branch sets its own full combination of Enabled/Visible flags, so a maintainer adding a
    ''' field must update every branch. Codes not listed here change nothing, and the previous
    ''' layout stays on screen.
    ''' </summary>
    Public Overridable Sub cbEm_tipork_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEm_tipork.SelectedValueChanged
        Try
            Select Case cbEm_tipork.SelectedValue
                ' This group and the next one produce identical settings: anno, numord and serie
                ' are editable, vers is shown but read-only, and only numord gets NTSForzaVisZoom.
                Case "A", "B", "C", "D", "E", "F", "I", "J", "K", "L", "M", "N", "P", "S", "T", "U", "Z"
                    edEm_anno.Enabled = True
                    edEm_numord.Enabled = True
                    edEm_serie.Enabled = True
                    edEm_vers.Enabled = False
                    edEm_codchia.Enabled = False
                    edEm_numcontr.Enabled = False
                    edEm_numrata.Enabled = False

                    edEm_anno.Visible = True
                    edEm_numord.Visible = True
                    edEm_serie.Visible = True
                    edEm_vers.Visible = True
                    edEm_codchia.Visible = False
                    edEm_numcontr.Visible = False
                    edEm_numrata.Visible = False

                    lbXx_anno.Visible = True
                    lbXx_numord.Visible = True
                    lbXx_serie.Visible = True
                    lbXx_vers.Visible = True
                    lbXx_descs.Visible = False
                    lbXx_codchia.Visible = False
                    lbXx_numcontr.Visible = False
                    lbXx_numrata.Visible = False
                    lbXx_offerta.Visible = True
                    pnDocu.Visible = True
                    pnCS.Visible = False
                    edEm_numord.NTSForzaVisZoom = True
                    edEm_vers.NTSForzaVisZoom = False
                    edEm_numrata.NTSForzaVisZoom = False

                Case "#", "$", "H", "O", "Q", "R", "V", "X", "Y"
                    edEm_anno.Enabled = True
                    edEm_numord.Enabled = True
                    edEm_serie.Enabled = True
                    edEm_vers.Enabled = False
                    edEm_codchia.Enabled = False
                    edEm_numcontr.Enabled = False
                    edEm_numrata.Enabled = False

                    edEm_anno.Visible = True
                    edEm_numord.Visible = True
                    edEm_serie.Visible = True
                    edEm_vers.Visible = True
                    edEm_codchia.Visible = False
                    edEm_numcontr.Visible = False
                    edEm_numrata.Visible = False

                    lbXx_anno.Visible = True
                    lbXx_numord.Visible = True
                    lbXx_serie.Visible = True
                    lbXx_vers.Visible = True
                    lbXx_descs.Visible = False
                    lbXx_codchia.Visible = False
                    lbXx_numcontr.Visible = False
                    lbXx_numrata.Visible = False
                    lbXx_offerta.Visible = True
                    pnDocu.Visible = True
                    pnCS.Visible = False
                    edEm_numord.NTSForzaVisZoom = True
                    edEm_vers.NTSForzaVisZoom = False
                    edEm_numrata.NTSForzaVisZoom = False

                ' Differs from the document groups only in that vers becomes editable and receives
                ' NTSForzaVisZoom instead of numord.
                Case "!"
                    edEm_anno.Enabled = True
                    edEm_numord.Enabled = True
                    edEm_serie.Enabled = True
                    edEm_vers.Enabled = True
                    edEm_codchia.Enabled = False
                    edEm_numcontr.Enabled = False
                    edEm_numrata.Enabled = False

                    edEm_anno.Visible = True
                    edEm_numord.Visible = True
                    edEm_serie.Visible = True
                    edEm_vers.Visible = True
                    edEm_codchia.Visible = False
                    edEm_numcontr.Visible = False
                    edEm_numrata.Visible = False

                    lbXx_anno.Visible = True
                    lbXx_numord.Visible = True
                    lbXx_serie.Visible = True
                    lbXx_vers.Visible = True
                    lbXx_descs.Visible = False
                    lbXx_codchia.Visible = False
                    lbXx_numcontr.Visible = False
                    lbXx_numrata.Visible = False
                    lbXx_offerta.Visible = True
                    pnDocu.Visible = True
                    pnCS.Visible = False
                    edEm_numord.NTSForzaVisZoom = False
                    edEm_vers.NTSForzaVisZoom = True
                    edEm_numrata.NTSForzaVisZoom = False

                ' Hides vers and shows the pnCS panel with numcontr and numrata. numcontr is
                ' relabelled and configured for a table lookup, so it reads as an account here
                ' rather than a contract.
                Case "@"
                    edEm_anno.Enabled = True
                    edEm_numord.Enabled = True
                    edEm_serie.Enabled = True
                    edEm_vers.Enabled = False
                    edEm_codchia.Enabled = False
                    edEm_numcontr.Enabled = True
                    edEm_numrata.Enabled = True

                    edEm_anno.Visible = True
                    edEm_numord.Visible = True
                    edEm_serie.Visible = True
                    edEm_vers.Visible = False
                    edEm_codchia.Visible = False
                    edEm_numcontr.Visible = True
                    edEm_numrata.Visible = True

                    lbXx_anno.Visible = True
                    lbXx_numord.Visible = True
                    lbXx_serie.Visible = True
                    lbXx_vers.Visible = False
                    lbXx_descs.Visible = False
                    lbXx_codchia.Visible = False
                    lbXx_numcontr.Visible = True
                    lbXx_numrata.Visible = True
                    lbXx_offerta.Visible = True
                    pnDocu.Visible = True
                    pnCS.Visible = True
                    edEm_numord.NTSForzaVisZoom = False
                    edEm_vers.NTSForzaVisZoom = False
                    edEm_numrata.NTSForzaVisZoom = True

                    ' The label text and the lookup set-up must both change, because the same
                    ' edNumcontr control is reused by the "§" branch with a different meaning.
                    lbXx_numcontr.Text = oApp.Tr(Me, 129048511648856347, "Conto")
                    edEm_numcontr.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048511686357307, "Conto"), 4)

                ' Only disables the edits and toggles pnCS and the numcontr label. Visibility of
                ' the other edits and labels is left as the previous selection set it, so the
                ' result depends on the earlier choice.
                Case "-"
                    edEm_vers.Enabled = False
                    edEm_anno.Enabled = False
                    edEm_numord.Enabled = False
                    edEm_serie.Enabled = False
                    edEm_codchia.Enabled = False
                    edEm_numcontr.Enabled = False
                    edEm_numrata.Enabled = False

                    pnCS.Visible = False
                    lbXx_numcontr.Visible = True
                    edEm_numord.NTSForzaVisZoom = False
                    edEm_vers.NTSForzaVisZoom = False
                    edEm_numrata.NTSForzaVisZoom = False

                ' Shows only the contract field: numcontr is enabled and set up through
                ' NTSSetParam with "0", unlike the table lookup used by "@". lbXx_descs becomes
                ' visible in place of the document labels.
                Case "§"
                    edEm_vers.Enabled = False
                    edEm_anno.Enabled = False
                    edEm_numord.Enabled = False
                    edEm_serie.Enabled = False
                    edEm_codchia.Enabled = False
                    edEm_numcontr.Enabled = True
                    edEm_numrata.Enabled = False
                    edEm_anno.Visible = False
                    edEm_numord.Visible = False
                    edEm_serie.Visible = False
                    edEm_vers.Visible = False
                    edEm_codchia.Visible = False
                    edEm_numcontr.Visible = True
                    edEm_numrata.Visible = False

                    lbXx_anno.Visible = False
                    lbXx_numord.Visible = False
                    lbXx_serie.Visible = False
                    lbXx_vers.Visible = False
                    lbXx_descs.Visible = True
                    lbXx_codchia.Visible = False
                    lbXx_numcontr.Visible = True
                    lbXx_numrata.Visible = False
                    lbXx_offerta.Visible = False
                    pnDocu.Visible = True
                    pnCS.Visible = True

                    lbXx_numcontr.Text = oApp.Tr(Me, 129048511666356795, "Contratto")
                    edEm_numcontr.NTSSetParam(oMenu, oApp.Tr(Me, 129048511677607083, "Contratto"), "0")

                ' Shows only the key field codchia. NTSForzaVisZoom is not touched, so the zoom
                ' flags keep whatever the previous branch set.
                Case "*"
                    edEm_vers.Enabled = False
                    edEm_anno.Enabled = False
                    edEm_numord.Enabled = False
                    edEm_serie.Enabled = False
                    edEm_codchia.Enabled = True
                    edEm_numcontr.Enabled = False
                    edEm_numrata.Enabled = False
                    edEm_anno.Visible = False
                    edEm_numord.Visible = False
                    edEm_serie.Visible = False
                    edEm_vers.Visible = False
                    edEm_codchia.Visible = True
                    edEm_numcontr.Visible = False
                    edEm_numrata.Visible = False

                    lbXx_anno.Visible = False
                    lbXx_numord.Visible = False
                    lbXx_serie.Visible = False
                    lbXx_vers.Visible = False
                    lbXx_descs.Visible = True
                    lbXx_codchia.Visible = True
                    lbXx_numcontr.Visible = False
                    lbXx_numrata.Visible = False
                    lbXx_offerta.Visible = False
                    pnDocu.Visible = True
                    pnCS.Visible = True

            End Select
        Catch ex As Exception
            ' Exceptions are handed to GestError with the application's error info and log file,
            ' so a failure never reaches the combo's event caller.
            Dim sMsg As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

#End Region
#Region "Allegati"

#Region "Private Sub cmdRiferimenti_Click(ByVal sender As Object, ByVal e As System.EventArgs)  "
    ''' <summary>
    ''' The two dialogs are mutually exclusive. Both form variables start as Nothing so the Finally
    ''' block can dispose whichever one was actually created, including after an early Exit Sub.
    ''' </summary>
    Public Overridable Sub cmdRiferimenti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRiferimenti.Click
        Dim frmForm As FRMXXCOC1 = Nothing
        Dim frmAlle As FRM__ALLE = Nothing
        Dim dttAllegati As New DataTable
        Try
            ' In this mode the attachment dialog receives a fresh, empty ALLEGATI table with an
            ' xx_alle string column and an xx_riga integer column. AcceptChanges is called before
            ' handing the table over, so the empty table starts with no pending changes.
            If CLN__STD.IsBis() Then
                frmAlle = NTSNewFormModal("FRM__ALLE")
                frmAlle.Init(oMenu, , strDitta)
                frmAlle.oCleWmai = oCleWmai
                frmAlle.bAllegati = False
                dttAllegati.Columns.Add("xx_alle", GetType(String))
                dttAllegati.Columns.Add("xx_riga", GetType(Integer))
                dttAllegati.TableName = "ALLEGATI"
                dttAllegati.AcceptChanges()
                frmAlle.dsAlle.Tables.Add(dttAllegati)
                frmAlle.ShowDialog()
                ' The dataset is disposed and cleared after the modal dialog closes. The refresh
                ' then runs unconditionally, whatever the user did in the dialog.
                frmAlle.dsAlle.Dispose()
                frmAlle.dsAlle = Nothing
                RicaricaFitt()
                AbilitaDisabilitaCambioDitta()
            Else
                frmForm = NTSNewFormModal("FRMXXCOC1")
                ' A failed Init aborts before the dialog is shown. Finally still disposes the
                ' form.
                If Not frmForm.Init(oMenu, , strDitta) Then Exit Sub
                frmForm.InitEntity(oCleWmai)
                frmForm.ShowDialog(Me)
                ' Unlike the other branch, the view is refreshed only when the dialog reports that
                ' it saved.
                If frmForm.bSalvato Then
                    RicaricaFitt()
                    AbilitaDisabilitaCambioDitta()
                End If
            End If
        Catch ex As Exception
            Dim sMsg As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            If Not frmForm Is Nothing Then frmForm.Dispose()
            frmForm = Nothing
            If Not frmAlle Is Nothing Then
                frmAlle.Dispose()
                frmAlle = Nothing
            End If
        End Try
    End Sub

#End Region

    Public Overridable Sub edCcn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edCcn.KeyDown
        Try
            ' The check compares Modifiers for equality with Control, so Ctrl+Shift+V or
            ' Ctrl+Alt+V falls through to normal handling.
            If e.KeyCode = Keys.V And e.Modifiers = Keys.Control Then
                ' The processed text is appended at the end of the box, wherever the caret is.
                edCcn.Text &= ElaboraDestCtrlV()
                ' Marking the key as handled suppresses the control's own paste, so the clipboard
                ' content is inserted only once, in the form produced by ElaboraDestCtrlV.
                e.Handled = True
            End If
        Catch ex As Exception
            Dim sMsg As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Same Ctrl+V interception as the other recipient boxes.
    ''' </summary>
    Public Overridable Sub edA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edA.KeyDown
        Try
            If e.KeyCode = Keys.V And e.Modifiers = Keys.Control Then
                edA.Text &= ElaboraDestCtrlV()
                e.Handled = True
            End If
        Catch ex As Exception
            Dim sMsg As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Same Ctrl+V interception as edCcn and edA.
    ''' </summary>
    Public Overridable Sub edCc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edCc.KeyDown
        Try
            If e.KeyCode = Keys.V And e.Modifiers = Keys.Control Then
                edCc.Text &= ElaboraDestCtrlV()
                e.Handled = True
            End If
        Catch ex As Exception
            Dim sMsg As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Acts as a delayed send: the send handler runs with Nothing as event args, and the timer is
    ''' then stopped. The sender must be a Windows Forms Timer for the cast to succeed. If the send
    ''' throws, the Stop call is skipped.
    ''' </summary>
    Public Overridable Sub tmWait_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            tlbInvia_ItemClick(Me, Nothing)
            CType(sender, System.Windows.Forms.Timer).Stop()
        Catch ex As Exception
            Dim sMsg As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' lRiga and strFolder are passed to DecodificaAllegato when bTrasc is True. Otherwise
    ''' strFolder is used as a plain directory prefix and must already end with a path separator.
    ''' </summary>
    Public Overridable Function AllegaFile(ByVal strFolder As String, ByVal lRiga As Integer, ByVal strNomeFile As String, Optional ByVal bTrasc As Boolean = True) As Boolean
        Dim lKBytes As Integer
        Dim infoReader As System.IO.FileInfo
        Dim pcbAllegati As New NTSPictureBox
        Dim lblNomeFile As New NTSLabel
        Dim strFileAlle As String
        Try
            ' Names carrying this marker refer to an attached e-mail, not a file. The number
            ' between the marker and the first ">" is taken as its row, assuming the marker starts
            ' the name. For "<BNET_EMAIL_ALLEGATA_12>", the marker is 21 characters long and ">"
            ' is at index 23, so Substring(21, 2) gives "12".
            If strNomeFile.IndexOf("<BNET_EMAIL_ALLEGATA_") > -1 Then
                Dim lRig As Integer = CLN__STD.NTSCInt(strNomeFile.Substring("<BNET_EMAIL_ALLEGATA_".Length, strNomeFile.IndexOf(">") - "<BNET_EMAIL_ALLEGATA_".Length))
                AggiungiEmailAllegata(lRig)
                AllegaFile = True
                Exit Function
            End If
            ' Every "?" in the name is replaced by a space before the name is used to build the
            ' path.
            strNomeFile = strNomeFile.Replace("?", " ")
            If bTrasc Then
                ' The path is built only after decoding succeeds, from oApp.Dir, the "allegati"
                ' folder and oCleWmai.strCartellaId. A failed decode returns False without
                ' touching the layout.
                If Not oCleWmai.DecodificaAllegato(strFolder, lRiga, strNomeFile) Then
                    AllegaFile = False
                    Exit Function
                Else
                    strFileAlle = oApp.Dir & "\allegati\" & oCleWmai.strCartellaId & "\" & strNomeFile
                End If
            Else
                strFileAlle = strFolder & strNomeFile
            End If
            ' A missing file returns False before any control is added or any entry goes into
            ' arAllegati.
            If Not System.IO.File.Exists(strFileAlle) Then
                AllegaFile = False
                Exit Function
            End If
            infoReader = New System.IO.FileInfo(strFileAlle)
            ' The size shown in the label is in kilobytes, converted through NTSCInt. For example,
            ' 2048 bytes gives 2.
            lKBytes = CLN__STD.NTSCInt(infoReader.Length / 1024)
            If Not CLN__STD.IsBis() Then
                Try
                    ' If the associated icon cannot be extracted, the picture box is still sized
                    ' 20x20 and added without an image, so the layout stays aligned.
                    Dim ico As System.Drawing.Icon = System.Drawing.Icon.ExtractAssociatedIcon(strFileAlle)
                    pcbAllegati.Image = ico.ToBitmap
                    ico.Dispose()
                    pcbAllegati.Size = New System.Drawing.Size(20, 20)
                Catch ex As Exception
                    pcbAllegati.Size = New System.Drawing.Size(20, 20)
                End Try
                ' Controls are placed on a flowing row. lDimAll is the next free x offset and
                ' lAltAll is the top of the current row; both persist across calls so that
                ' consecutive attachments line up.
                pnAllegati.Controls.Add(pcbAllegati)
                pcbAllegati.Top = lAltAll
                pcbAllegati.Tag = strFileAlle
                AddHandler pcbAllegati.DoubleClick, AddressOf Allegato_DoubleClick
                AddHandler pcbAllegati.MouseClick, AddressOf File_MouseClick
                AddHandler pcbAllegati.MouseMove, AddressOf File_MouseMove
                pcbAllegati.Left = lDimAll
                pnAllegati.Controls.Add(lblNomeFile)
                lblNomeFile.Text = strNomeFile & " (" & lKBytes & " KB)"
                ' AutoSize is set after adding the control and setting the text, so Width reflects
                ' the text before it is used in the wrap test.
                lblNomeFile.AutoSize = True
                ' The wrap test counts the label plus the 20-pixel icon. Example: with a panel 400
                ' wide, lDimAll 350 and a label 60 wide, 350+60+20 = 430, which exceeds 400. The
                ' icon therefore moves to x 0 on a new row 23 pixels lower.
                If lDimAll + lblNomeFile.Width + 20 > pnAllegati.Width Then
                    lDimAll = 0
                    pnAllegati.Height += 23
                    lAltAll = lAltAll + 23
                    pcbAllegati.Left = 0
                    pcbAllegati.Top = lAltAll
                    ' Each wrap grows the panel by 23 pixels, so SpostaControlli is asked to push
                    ' down, by the same amount, the controls positioned from the panel's top
                    ' onward.
                    SpostaControlli(pnAllegati.Top + 3, 23)
                End If
                ' The label sits just right of the 20-pixel icon, 3 pixels lower to align with it.
                ' Its Tag carries the full path, like the icon's, for the shared click,
                ' double-click and move handlers.
                lblNomeFile.Left = lDimAll + 20
                lblNomeFile.Top = lAltAll + 3
                lblNomeFile.Tag = strFileAlle
                AddHandler lblNomeFile.DoubleClick, AddressOf Allegato_DoubleClick
                AddHandler lblNomeFile.MouseClick, AddressOf File_MouseClick
                AddHandler lblNomeFile.MouseMove, AddressOf File_MouseMove
                ' The offset advances by icon width plus label width, ready for the next
                ' attachment on the same row.
                lDimAll = lDimAll + lblNomeFile.Width + 20
                arAllegati.Add(strFileAlle)
            Else
                ' In this mode no controls are created. The path is only recorded, and the label
                ' shows the running count of arAllegati.
                arAllegati.Add(strFileAlle)
                lbAllegati.Text = oApp.Tr(Me, 130518803288956946, "Allegati: ") & arAllegati.Count
            End If
        Catch ex As Exception
            Dim sMsg As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function

#End Region


End Class
