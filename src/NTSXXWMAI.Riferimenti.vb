' Lays out, for an e-mail user control, a strip of attachment icons and labels and a wrapped row
' of recipient labels, and handles the mouse actions on them. AggiungiEmailAllegata and
' PosizionaFitt both place controls with a running horizontal offset and row top, starting a new
' row and growing the panel when the next control would overflow its width. Each control's Tag
' carries what the handlers need: an "EMAIL:id" or file text for attachments, an EMAILDES row
' number for recipients. When IsBis returns True, no controls are built and only text summaries
' are updated.
Imports BEXXWMAI


Imports System
Imports MSHTML

Imports System.Data
Imports System.Math
Imports System.Data.SqlClient

Imports System.Collections
Imports System.Windows.Forms
Imports System.Drawing
Imports VB = Microsoft.VisualBasic

Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Imports System.Drawing.Text

Imports SytaVan.CLN__STD
Imports SytaVan.CLN_DATE
Imports SytaVan.CLN_FIND

Imports SytaVan.CLE__SESS
Imports SytaVan.CLN__CHIL
Imports SytaVan.CLN_PAINT
Imports SytaVan.CLN_VERS
Imports SytaVan.CLN_XML
Imports SytaVan.CLN_FINESTRE
Imports SytaVan.CLN_DIZ_ESS


Partial Public Class NTSXXWMAI
    Inherits NTSUserControl

#Region " Dichiarazioni "

#End Region

#Region " Controlli "

#End Region


    Public Overridable Sub AggiungiEmailAllegata(ByVal lIdMailAllegata As Integer)
        Dim dtEmailAllegata As New DataTable
        Dim lAltezza As Integer = 23
        Dim strMessaggio As String
        Dim dtr As DataRow
        Try
            'Cerco se ha un alegato a lui associata.
            dtr = dsWmai.Tables("EMAILS").Rows(0)
            ' Looks up the attached message by a key made from the origin server id, the literal
            ' "_rfc822_", the origin mail id and the attachment id; for example "ABC", 5 and 2
            ' give "ABC_rfc822_5_2". A False result or an empty table ends the method with nothing
            ' added.
            If oCleWmai.CercaEmailAllegata(CLN__STD.NTSCStr(dtr("codditt")), oCleWmai.strIdMsgSrvOrigine & _
                                "_rfc822_" & oCleWmai.lIdMailOrigine & "_" & lIdMailAllegata, dtEmailAllegata) = False Then
                Exit Sub
            End If
            dtr = Nothing
            If dtEmailAllegata.Rows.Count = 0 Then Exit Sub
            ' When IsBis returns False, a picture box and a label are added to pnAllegati; lDimAll
            ' and lAltAll persist between calls as the position for the next attachment.
            If IsBis() = False Then
                Try
                    Me.pnAllegati.Controls.Add(New NTSPictureBox)
                    CType(Me.pnAllegati.Controls(Me.pnAllegati.Controls.Count - 1), NTSPictureBox).Image = Image.FromFile(oApp.ChildImageDir & "\emailallegato.gif")
                    CType(Me.pnAllegati.Controls(Me.pnAllegati.Controls.Count - 1), NTSPictureBox).Size = New Size(20, 20)
                    CType(Me.pnAllegati.Controls(Me.pnAllegati.Controls.Count - 1), NTSPictureBox).Top = lAltAll
                Catch ex As Exception
                    Me.pnAllegati.Controls.Add(New NTSPictureBox)
                    CType(Me.pnAllegati.Controls(Me.pnAllegati.Controls.Count - 1), NTSPictureBox).Size = New Size(20, 20)
                    CType(Me.pnAllegati.Controls(Me.pnAllegati.Controls.Count - 1), NTSPictureBox).Top = lAltAll
                End Try
                ' The "EMAIL:" prefix lets Allegato_DoubleClick tell a message attachment from a
                ' file and split out the id after the colon.
                Me.pnAllegati.Controls(Me.pnAllegati.Controls.Count - 1).Tag = "EMAIL:" & CLN__STD.NTSCStr(dtEmailAllegata.Rows(0)("em_id"))
                AddHandler Me.pnAllegati.Controls(Me.pnAllegati.Controls.Count - 1).DoubleClick, AddressOf Allegato_DoubleClick
                Me.pnAllegati.Controls(Me.pnAllegati.Controls.Count - 1).Left = lDimAll

                Me.pnAllegati.Controls.Add(New NTSLabel)
                Me.pnAllegati.Controls(Me.pnAllegati.Controls.Count - 1).Text = CLN__STD.NTSCStr(dtEmailAllegata.Rows(0)("em_oggetto"))
                CType(Me.pnAllegati.Controls(Me.pnAllegati.Controls.Count - 1), NTSLabel).AutoSize = True

                ' Wrap test on the label's auto-sized width plus the 20-pixel icon slot; with a
                ' panel width of 400, lDimAll 300 and a label 90 wide, 300 + 90 + 20 = 410 exceeds
                ' 400, so the pair moves to a new row 23 pixels lower.
                If lDimAll + Me.pnAllegati.Controls.Item(Me.pnAllegati.Controls.Count - 1).Width + 20 > pnAllegati.Width Then
                    lDimAll = 0
                    Me.pnAllegati.Height = Me.pnAllegati.Height + lAltezza
                    lAltAll = lAltAll + lAltezza
                    ' Count - 2 is the picture box just added, moved to the start of the new row
                    ' so it stays beside its label.
                    Me.pnAllegati.Controls(Me.pnAllegati.Controls.Count - 2).Left = 0
                    Me.pnAllegati.Controls(Me.pnAllegati.Controls.Count - 2).Top = lAltAll
                    ' Gives SpostaControlli the panel's top plus 3 and the 23-pixel growth.
                    SpostaControlli(pnAllegati.Top + 3, lAltezza)
                End If
                'sposto la posizione di inserimento di 20 pixel per far vedere la foto
                Me.pnAllegati.Controls(Me.pnAllegati.Controls.Count - 1).Left = lDimAll + 20
                Me.pnAllegati.Controls(Me.pnAllegati.Controls.Count - 1).Top = lAltAll + 4

                Me.pnAllegati.Controls(Me.pnAllegati.Controls.Count - 1).Tag = "EMAIL:" & CLN__STD.NTSCStr(dtEmailAllegata.Rows(0)("em_id"))
                AddHandler Me.pnAllegati.Controls(Me.pnAllegati.Controls.Count - 1).DoubleClick, AddressOf Allegato_DoubleClick

                ' Only the label gets the right-click and mouse-move handlers; the picture box
                ' answers only to double click.
                AddHandler Me.pnAllegati.Controls(Me.pnAllegati.Controls.Count - 1).MouseClick, AddressOf File_MouseClick
                AddHandler Me.pnAllegati.Controls(Me.pnAllegati.Controls.Count - 1).MouseMove, AddressOf File_MouseMove

                lDimAll = lDimAll + Me.pnAllegati.Controls(Me.pnAllegati.Controls.Count - 1).Width + 20

                Me.arAllegati.Add("EMAIL:" & CLN__STD.NTSCStr(dtEmailAllegata.Rows(0)("em_id")))
            Else
                Me.arAllegati.Add("EMAIL:" & CLN__STD.NTSCStr(dtEmailAllegata.Rows(0)("em_id")))
                Me.lbAllegati.Text = oApp.Tr(Me, 130518735322020847, "Allegati: ") & arAllegati.Count
            End If

        Catch ex As Exception
            strMessaggio = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the rebuild completes; on an exception the error goes to GestError and the
    ''' function falls through to the default False.
    ''' </summary>
    Public Overridable Function RicaricaFitt() As Boolean
        Dim i, lAlt, lDim As Integer
        Dim strDestinatari As String = ""
        Dim lPos As Integer = 0
        Dim strMessaggio As String
        Dim dtr As DataRow

        Try
            ' With IsBis True, the recipients are summarised in lbCollega instead of being drawn
            ' as labels.
            If IsBis() = True Then
                Me.lbCollega.Text = ""
                For i = 0 To dsWmai.Tables("EMAILDES").Rows.Count - 1
                    dtr = dsWmai.Tables("EMAILDES").Rows(i)
                    If CLN__STD.NTSCStr(dtr("emd_tipodes")) = "B" Then
                        lPos += 1
                        ' At most three rows of type "B" are listed; a fourth appends ", ..." and
                        ' stops, so five such rows give "A, B, C, ...".
                        If lPos > 3 Then
                            Me.lbCollega.Text &= ", ..."
                            Exit For
                        End If
                        If CLN__STD.NTSCStr(dtr("emd_tipodes")) = "B" Then
                            ' Cleared before each description lookup so that text from the
                            ' previous row cannot carry over if the call does not set it.
                            strDestinatari = ""
                            oCleWmai.DescrizioneIndEmail(CLN__STD.NTSCInt(dtr("emd_contodest")), CLN__STD.NTSCInt(dtr("emd_leaddest")), CLN__STD.NTSCInt(dtr("emd_ogprogr")), CLN__STD.NTSCStr(dtr("emd_opdest")), strDestinatari)

                            ' A separator is prefixed from the second listed recipient on.
                            Me.lbCollega.Text &= IIf(lPos > 1, ", ", "").ToString & strDestinatari
                        End If
                    End If
                    dtr = Nothing
                Next
            Else

                ' The upper bound is evaluated once; disposing a control removes it from its
                ' parent's collection, so index 0 always refers to the next remaining label.
                For i = 0 To Me.pnFitt.Controls.Count - 1
                    Me.pnFitt.Controls(0).Dispose()
                Next i
                Me.pnFitt.Controls.Clear()
                ' lDim and lAlt start at 0 and are passed by reference, so each PosizionaFitt call
                ' continues from where the previous label ended.
                For i = 0 To dsWmai.Tables("EMAILDES").Rows.Count - 1
                    dtr = dsWmai.Tables("EMAILDES").Rows(i)
                    If CLN__STD.NTSCStr(dtr("emd_tipodes")) = "B" Then
                        strDestinatari = ""
                        oCleWmai.DescrizioneIndEmail(CLN__STD.NTSCInt(dtr("emd_contodest")), CLN__STD.NTSCInt(dtr("emd_leaddest")), CLN__STD.NTSCInt(dtr("emd_ogprogr")), CLN__STD.NTSCStr(dtr("emd_opdest")), strDestinatari)

                        ' Row height 15; the row number goes into the label's Tag for
                        ' Riferimenti_MouseClick.
                        Me.PosizionaFitt("", strDestinatari, 15, lDim, lAlt, CLN__STD.NTSCStr(dtr("emd_tipodest")), CLN__STD.NTSCInt(dtr("emd_riga")))
                    End If
                    dtr = Nothing
                Next

            End If
            Return True
        Catch ex As Exception
            strMessaggio = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
    ''' <summary>
    ''' Adds one auto-sized label to pnFitt and advances the caller's lDim and lAlt cursor; on an
    ''' exception it returns the default False.
    ''' </summary>
    Public Overridable Function PosizionaFitt(ByVal strEmail As String, ByVal strDest As String, ByVal lAltezza As Integer, ByRef lDim As Integer, ByRef lAlt As Integer, ByVal strTipoDest As String, ByVal lRiga As Integer) As Boolean
        Dim strMessaggio As String
        Try
            Me.pnFitt.Controls.Add(New NTSLabel)

            CType(Me.pnFitt.Controls(Me.pnFitt.Controls.Count - 1), NTSLabel).AutoSize = True

            ' The type sets the look: "I" white with a border, "E" pale green with a border, "X"
            ' borderless and transparent with ";" appended; any other value leaves the label's
            ' text unset.
            Select Case strTipoDest
                Case "I" 'destinatari
                    Me.pnFitt.Controls(Me.pnFitt.Controls.Count - 1).Text = strDest
                    CType(Me.pnFitt.Controls(Me.pnFitt.Controls.Count - 1), NTSLabel).BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                    CType(Me.pnFitt.Controls(Me.pnFitt.Controls.Count - 1), NTSLabel).BackColor = Color.White
                Case "E" 'Associati
                    Me.pnFitt.Controls(Me.pnFitt.Controls.Count - 1).Text = strDest
                    CType(Me.pnFitt.Controls(Me.pnFitt.Controls.Count - 1), NTSLabel).BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                    CType(Me.pnFitt.Controls(Me.pnFitt.Controls.Count - 1), NTSLabel).BackColor = Color.PaleGreen
                Case "X" 'Altri nomi
                    Me.pnFitt.Controls(Me.pnFitt.Controls.Count - 1).Text = strDest & ";"
                    CType(Me.pnFitt.Controls(Me.pnFitt.Controls.Count - 1), NTSLabel).BorderStyle = Windows.Forms.BorderStyle.None
                    CType(Me.pnFitt.Controls(Me.pnFitt.Controls.Count - 1), NTSLabel).BackColor = Color.Transparent

            End Select
            Me.pnFitt.Controls(Me.pnFitt.Controls.Count - 1).Tag = lRiga

            'se supera la larghezza lo sposto nella riga seguente
            If lDim + Me.pnFitt.Controls.Item(Me.pnFitt.Controls.Count - 1).Width > pnFitt.Width Then
                lDim = 0
                Me.pnFitt.Height = Me.pnFitt.Height + lAltezza
                lAlt = lAlt + lAltezza
                ' pnInfoBus grows by the same amount so that it keeps containing the taller
                ' pnFitt.
                Me.pnInfoBus.Height = Me.pnInfoBus.Height + lAltezza
            End If
            AddHandler Me.pnFitt.Controls(Me.pnFitt.Controls.Count - 1).MouseClick, AddressOf Riferimenti_MouseClick
            Me.pnFitt.Controls(Me.pnFitt.Controls.Count - 1).Left = lDim
            Me.pnFitt.Controls(Me.pnFitt.Controls.Count - 1).Top = lAlt
            lDim = lDim + Me.pnFitt.Controls(Me.pnFitt.Controls.Count - 1).Width
            Return True
        Catch ex As Exception
            strMessaggio = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
    ''' <summary>
    ''' Dispatches on the exact runtime type name, so only controls whose class is named NTSLabel or
    ''' NTSPictureBox are handled.
    ''' </summary>
    Public Overridable Sub Allegato_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim strMessaggio As String
        Try
            If sender.GetType.Name = "NTSLabel" Then
                ' The part before the colon selects the action; an "EMAIL" tag opens the message
                ' viewer child with the id after the colon, using the company code of the first
                ' EMAILS row.
                If CType(sender, NTSLabel).Tag.ToString.Split(":"c)(0) = "EMAIL" Then
                    oCallParams = New CLE__CLDP
                    oCallParams.dPar1 = CLN__STD.NTSCInt(CType(sender, NTSLabel).Tag.ToString.Split(":"c)(1))
                    oCallParams.bPar1 = True
                    oCallParams.bPar2 = True
                    oCallParams.bPar3 = True
                    oCallParams.bPar4 = True
                    oCallParams.bPar5 = True
                    oCallParams.strPar2 = "S"
                    oMenu.RunChild("SytaVan", "FRMEMVMAI", _
                                            oApp.Tr(Me, 128931504629843750, _
                                                        "Visualizza e-mail"), _
                                            CLN__STD.NTSCStr(Me.dsWmai.Tables("EMAILS").Rows(0)("codditt")), _
                                            "", "BNEMVMAI", oCallParams, "", False, True)
                Else
                    ' Any other tag is passed whole to AvviaFile.
                    oCleWmai.AvviaFile(CType(sender, NTSLabel).Tag.ToString)
                End If
            ElseIf sender.GetType.Name = "NTSPictureBox" Then
                If CType(sender, NTSPictureBox).Tag.ToString.Split(":"c)(0) = "EMAIL" Then
                    oCallParams = New CLE__CLDP
                    oCallParams.dPar1 = CLN__STD.NTSCInt(CType(sender, NTSPictureBox).Tag.ToString.Split(":"c)(1))
                    oCallParams.bPar1 = True
                    oCallParams.bPar2 = True
                    oCallParams.bPar3 = True
                    oCallParams.bPar4 = True
                    oCallParams.bPar5 = True
                    oCallParams.strPar2 = "S"
                    oMenu.RunChild("SytaVan", "FRMEMVMAI", _
                                                           oApp.Tr(Me, 129180596779218750, _
                                                                       "Visualizza e-mail"), _
                                                           CLN__STD.NTSCStr(Me.dsWmai.Tables("EMAILS").Rows(0)("codditt")), _
                                                           "", "BNEMVMAI", oCallParams, "", False, True)
                Else
                    ' Same fallback as for labels: the full tag goes to AvviaFile.
                    oCleWmai.AvviaFile(CType(sender, NTSPictureBox).Tag.ToString)
                End If
            End If
        Catch ex As Exception
            strMessaggio = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub Contatto_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim strMessaggio As String
        Try

        Catch ex As Exception
            strMessaggio = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#Region " Gestione del menu di contesto "
    ''' <summary>
    ''' The setter copies the sub item's Manager, or clears it when given Nothing, and assigns a
    ''' default name only when none is set, so an existing name is kept.
    ''' </summary>
    Public Property NTSMenuContextFile() As NTSBarSubItem
        Get
            Return mnuPopFile.NTSSubMenuItem
        End Get
        Set(ByVal value As NTSBarSubItem)
            mnuPopFile.NTSSubMenuItem = value
            If Not value Is Nothing Then mnuPopFile.Manager = value.Manager Else mnuPopFile.Manager = Nothing
            If mnuPopFile.Name = "" Then
                mnuPopFile.Name = "NTSContextMenuFile"
            End If
        End Set
    End Property
    ''' <summary>
    ''' Pops the file menu at the current screen position of the cursor.
    ''' </summary>
    Public Sub NTSShowContextMenuFile()
        If Not mnuPopFile Is Nothing Then mnuPopFile.ShowPopup(New Point(Windows.Forms.Cursor.Position.X, Windows.Forms.Cursor.Position.Y))
    End Sub
#End Region
    ''' <summary>
    ''' Right click stores the clicked control's Tag in strFilePath before the menu is shown, so
    ''' menu commands act on that attachment.
    ''' </summary>
    Public Overridable Sub File_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim strMessaggio As String
        Try
            If e.Button = MouseButtons.Right Then
                If sender.GetType.Name = "NTSLabel" Then
                    strFilePath = CType(sender, NTSLabel).Tag.ToString
                ElseIf sender.GetType.Name = "NTSPictureBox" Then
                    strFilePath = CType(sender, NTSPictureBox).Tag.ToString
                End If
                NTSShowContextMenuFile()
            End If
        Catch ex As Exception
            strMessaggio = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#Region " Gestione del menu di contesto "
    ''' <summary>
    ''' Same wiring as the file menu property, for the contacts menu and its default name.
    ''' </summary>
    Public Property NTSMenuContextContatti() As NTSBarSubItem
        Get
            Return mnuPopContatti.NTSSubMenuItem
        End Get
        Set(ByVal value As NTSBarSubItem)
            mnuPopContatti.NTSSubMenuItem = value
            If Not value Is Nothing Then mnuPopContatti.Manager = value.Manager Else mnuPopContatti.Manager = Nothing
            If mnuPopContatti.Name = "" Then
                mnuPopContatti.Name = "NTSContextMenuContatti"
            End If
        End Set
    End Property
    Public Sub NTSShowContextMenuContatti()
        If Not mnuPopContatti Is Nothing Then mnuPopContatti.ShowPopup(New Point(Windows.Forms.Cursor.Position.X, Windows.Forms.Cursor.Position.Y))
    End Sub
#End Region
    ''' <summary>
    ''' Any right click shows the contacts menu; no per-control value is stored first.
    ''' </summary>
    Public Overridable Sub Contatti_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim strMessaggio As String
        Try
            If e.Button = MouseButtons.Right Then
                If sender.GetType.Name = "NTSLabel" Then
                End If
                NTSShowContextMenuContatti()
            End If
        Catch ex As Exception
            strMessaggio = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#Region " Gestione del menu di contesto "
    ''' <summary>
    ''' Same wiring as the other two menu properties, for the references menu.
    ''' </summary>
    Public Property NTSMenuContextRiferimenti() As NTSBarSubItem
        Get
            Return mnuPopRiferimenti.NTSSubMenuItem
        End Get
        Set(ByVal value As NTSBarSubItem)
            mnuPopRiferimenti.NTSSubMenuItem = value
            If Not value Is Nothing Then mnuPopRiferimenti.Manager = value.Manager Else mnuPopRiferimenti.Manager = Nothing
            If mnuPopRiferimenti.Name = "" Then
                mnuPopRiferimenti.Name = "NTSContextMenuRiferimenti"
            End If
        End Set
    End Property
    Public Sub NTSShowContextMenuRiferimenti()
        If Not mnuPopRiferimenti Is Nothing Then mnuPopRiferimenti.ShowPopup(New Point(Windows.Forms.Cursor.Position.X, Windows.Forms.Cursor.Position.Y))
    End Sub
#End Region
    ''' <summary>
    ''' Right click on a recipient label stores its Tag, the EMAILDES row number set in
    ''' PosizionaFitt, in lContatto before the references menu opens.
    ''' </summary>
    Public Overridable Sub Riferimenti_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim strMessaggio As String
        Try
            If e.Button = MouseButtons.Right Then
                If sender.GetType.Name = "NTSLabel" Then
                    lContatto = CLN__STD.NTSCInt(CType(sender, NTSLabel).Tag)
                End If
                NTSShowContextMenuRiferimenti()
            End If
        Catch ex As Exception
            strMessaggio = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Hides the current hint first so that at most one hint is on screen; e.Link is Nothing when
    ''' the pointer leaves every link, and then nothing new is shown.
    ''' </summary>
    Public Overridable Sub NtsBarManager1_HighlightedLinkChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.HighlightedLinkChangedEventArgs) Handles NtsBarManager1.HighlightedLinkChanged
        Dim strMessaggio As String
        Try
            NtsBarManager1.GetToolTipController.HideHint()
            'Mostro il messaggio del tooltip solo se sto atterrando su una riga
            If Not e.Link Is Nothing Then
                ' Items with an empty Hint show nothing.
                If e.Link.Item.Hint.Length > 0 Then NtsBarManager1.GetToolTipController.ShowHint(e.Link.Item.Hint)
            End If
        Catch ex As Exception
            strMessaggio = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
