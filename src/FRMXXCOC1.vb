Imports SytaVan.CLN__STD

''' <summary>
''' Links a reference to the e-mail: an account, a lead, a contact or an operator of the company,
''' chosen from a list filtered by type and by a text. Conferma adds it to the entity's EMAILDES
''' table as a row of type "B" and sets bSalvato; Annulla, or closing the window, adds nothing.
''' </summary>
Public Class FRMXXCOC1
    Inherits FRM__CHIL

#Region "Dichiarazioni"
    Public oPar As CLE__CLDP
    Public oCleWmai As BEXXWMAI.CLEXXWMAI
    Public dttRiferimenti As New DataTable
    Public dcRiferimenti As New BindingSource
    ''' <summary>True only after Conferma has added a reference to EMAILDES.</summary>
    Public bSalvato As Boolean = False
    ''' <summary>Keeps the type combo from reloading the list while the form is being set up.</summary>
    Public bSaltaEventi As Boolean = True
#End Region

#Region "Designer"
    Public WithEvents pnTop As NTSPanel
    Public WithEvents lbTipo As NTSLabel
    Public WithEvents cbTipo As NTSComboBox
    Public WithEvents lbRicerca As NTSLabel
    Public WithEvents edRicerca As NTSTextBoxStr
    Public WithEvents grRiferimenti As NTSGrid
    Public WithEvents grvRiferimenti As NTSGridView
    Public WithEvents xx_codice As NTSGridColumn
    Public WithEvents xx_descr As NTSGridColumn
    Public WithEvents xx_email As NTSGridColumn
    Public WithEvents pnRight As NTSPanel
    Public WithEvents cmdRicerca As NTSButton
    Public WithEvents cmdConferma As NTSButton
    Public WithEvents cmdAnnulla As NTSButton

    Public Overridable Overloads Sub InitializeComponent()
        Me.pnTop = New SytaVan.NTSPanel
        Me.lbTipo = New SytaVan.NTSLabel
        Me.cbTipo = New SytaVan.NTSComboBox
        Me.lbRicerca = New SytaVan.NTSLabel
        Me.edRicerca = New SytaVan.NTSTextBoxStr
        Me.grRiferimenti = New SytaVan.NTSGrid
        Me.grvRiferimenti = New SytaVan.NTSGridView
        Me.xx_codice = New SytaVan.NTSGridColumn
        Me.xx_descr = New SytaVan.NTSGridColumn
        Me.xx_email = New SytaVan.NTSGridColumn
        Me.pnRight = New SytaVan.NTSPanel
        Me.cmdRicerca = New SytaVan.NTSButton
        Me.cmdConferma = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.pnTop.SuspendLayout()
        Me.pnRight.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnTop
        '
        Me.pnTop.Controls.Add(Me.lbTipo)
        Me.pnTop.Controls.Add(Me.cbTipo)
        Me.pnTop.Controls.Add(Me.lbRicerca)
        Me.pnTop.Controls.Add(Me.edRicerca)
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 0)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.Size = New System.Drawing.Size(462, 34)
        Me.pnTop.TabIndex = 0
        '
        'lbTipo
        '
        Me.lbTipo.AutoSize = True
        Me.lbTipo.Location = New System.Drawing.Point(4, 10)
        Me.lbTipo.Name = "lbTipo"
        Me.lbTipo.Size = New System.Drawing.Size(31, 13)
        Me.lbTipo.TabIndex = 0
        Me.lbTipo.Text = "Tipo:"
        '
        'cbTipo
        '
        Me.cbTipo.Location = New System.Drawing.Point(40, 6)
        Me.cbTipo.Name = "cbTipo"
        Me.cbTipo.Size = New System.Drawing.Size(110, 21)
        Me.cbTipo.TabIndex = 1
        '
        'lbRicerca
        '
        Me.lbRicerca.AutoSize = True
        Me.lbRicerca.Location = New System.Drawing.Point(160, 10)
        Me.lbRicerca.Name = "lbRicerca"
        Me.lbRicerca.Size = New System.Drawing.Size(45, 13)
        Me.lbRicerca.TabIndex = 2
        Me.lbRicerca.Text = "Ricerca:"
        '
        'edRicerca
        '
        Me.edRicerca.Location = New System.Drawing.Point(212, 6)
        Me.edRicerca.Name = "edRicerca"
        Me.edRicerca.Size = New System.Drawing.Size(240, 20)
        Me.edRicerca.TabIndex = 3
        '
        'grRiferimenti
        '
        Me.grRiferimenti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grRiferimenti.Location = New System.Drawing.Point(0, 34)
        Me.grRiferimenti.MainView = Me.grvRiferimenti
        Me.grRiferimenti.Name = "grRiferimenti"
        Me.grRiferimenti.Size = New System.Drawing.Size(462, 285)
        Me.grRiferimenti.TabIndex = 1
        '
        'grvRiferimenti
        '
        Me.grvRiferimenti.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_codice, Me.xx_descr, Me.xx_email})
        Me.grvRiferimenti.GridControl = Me.grRiferimenti
        Me.grvRiferimenti.Name = "grvRiferimenti"
        '
        'xx_codice
        '
        Me.xx_codice.Caption = "Codice"
        Me.xx_codice.Enabled = False
        Me.xx_codice.FieldName = "xx_codice"
        Me.xx_codice.Name = "xx_codice"
        Me.xx_codice.Visible = True
        Me.xx_codice.Width = 80
        '
        'xx_descr
        '
        Me.xx_descr.Caption = "Descrizione"
        Me.xx_descr.Enabled = False
        Me.xx_descr.FieldName = "xx_descr"
        Me.xx_descr.Name = "xx_descr"
        Me.xx_descr.Visible = True
        Me.xx_descr.Width = 200
        '
        'xx_email
        '
        Me.xx_email.Caption = "E-mail"
        Me.xx_email.Enabled = False
        Me.xx_email.FieldName = "xx_email"
        Me.xx_email.Name = "xx_email"
        Me.xx_email.Visible = True
        Me.xx_email.Width = 160
        '
        'pnRight
        '
        Me.pnRight.Controls.Add(Me.cmdRicerca)
        Me.pnRight.Controls.Add(Me.cmdConferma)
        Me.pnRight.Controls.Add(Me.cmdAnnulla)
        Me.pnRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnRight.Location = New System.Drawing.Point(462, 0)
        Me.pnRight.Name = "pnRight"
        Me.pnRight.Size = New System.Drawing.Size(88, 319)
        Me.pnRight.TabIndex = 2
        '
        'cmdRicerca
        '
        Me.cmdRicerca.Location = New System.Drawing.Point(7, 12)
        Me.cmdRicerca.Name = "cmdRicerca"
        Me.cmdRicerca.Size = New System.Drawing.Size(75, 26)
        Me.cmdRicerca.TabIndex = 0
        Me.cmdRicerca.Text = "Ricerca"
        '
        'cmdConferma
        '
        Me.cmdConferma.Location = New System.Drawing.Point(7, 41)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(75, 26)
        Me.cmdConferma.TabIndex = 1
        Me.cmdConferma.Text = "Conferma"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Location = New System.Drawing.Point(7, 70)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(75, 26)
        Me.cmdAnnulla.TabIndex = 2
        Me.cmdAnnulla.Text = "Annulla"
        '
        'FRMXXCOC1
        '
        Me.ClientSize = New System.Drawing.Size(550, 319)
        Me.Controls.Add(Me.grRiferimenti)
        Me.Controls.Add(Me.pnTop)
        Me.Controls.Add(Me.pnRight)
        Me.MinimizeBox = False
        Me.Name = "FRMXXCOC1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "COLLEGA RIFERIMENTO"
        Me.pnTop.ResumeLayout(False)
        Me.pnTop.PerformLayout()
        Me.pnRight.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
#End Region

    Public Function Init(ByRef Menu As CLE__MENU, Optional ByRef Param As CLE__CLDP = Nothing, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If
            InitializeComponent()
            Me.MinimumSize = Me.Size

            ' The callers pass no parameters: the result is bSalvato and the new EMAILDES row.
            oPar = Param
            bSalvato = False

            InitControls()
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return False
    End Function

    Public Overridable Sub InitEntity(ByRef cleWmai As BEXXWMAI.CLEXXWMAI)
        Me.oCleWmai = cleWmai
        AddHandler oCleWmai.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()
        Dim dttTipo As New DataTable
        Me.InitControlsBeginEndInit(Me, False)
        Try
            lbTipo.Text = oApp.Tr(Me, 130600000000000401, "Tipo:")
            lbRicerca.Text = oApp.Tr(Me, 130600000000000402, "Ricerca:")
            cmdRicerca.Text = oApp.Tr(Me, 130600000000000403, "Ricerca")
            cmdConferma.Text = oApp.Tr(Me, 130600000000000404, "Conferma")
            cmdAnnulla.Text = oApp.Tr(Me, 130600000000000405, "Annulla")
            cbTipo.NTSSetParam(oApp.Tr(Me, 130600000000000406, "Tipo riferimento"))
            edRicerca.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000407, "Ricerca"), 0, True)
            grvRiferimenti.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000408, "Riferimenti"))
            xx_codice.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000409, "Codice"), 0, True)
            xx_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000410, "Descrizione"), 0, True)
            xx_email.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000411, "E-mail"), 0, True)

            grvRiferimenti.NTSAllowDelete = False
            grvRiferimenti.NTSAllowInsert = False
            grvRiferimenti.NTSAllowUpdate = False

            ' C accounts, L leads, G contacts (organigram), O operators.
            dttTipo.Columns.Add("cod", GetType(String))
            dttTipo.Columns.Add("val", GetType(String))
            dttTipo.Rows.Add("C", oApp.Tr(Me, 130600000000000412, "Conto"))
            dttTipo.Rows.Add("L", oApp.Tr(Me, 130600000000000413, "Lead"))
            dttTipo.Rows.Add("G", oApp.Tr(Me, 130600000000000414, "Contatto"))
            dttTipo.Rows.Add("O", oApp.Tr(Me, 130600000000000415, "Operatore"))
            cbTipo.DataSource = dttTipo
            cbTipo.ValueMember = "cod"
            cbTipo.DisplayMember = "val"

            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMXXCOC1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            CaricaRiferimenti()
            bSaltaEventi = False
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the references of the chosen type whose description contains the search text, or
    ''' whose code is the search text. Every type gives the same columns: xx_codice, xx_descr and
    ''' xx_email to show, and the keys xx_conto, xx_lead, xx_ogprogr and xx_opnome to link.
    ''' </summary>
    Public Overridable Function CaricaRiferimenti() As Boolean
        Dim strSql As String = ""
        Try
            Select Case NTSCStr(cbTipo.SelectedValue)
                Case "L"
                    strSql = "SELECT CAST(le_codlead AS TEXT) AS xx_codice, COALESCE(le_descr1, '') AS xx_descr, COALESCE(le_email, '') AS xx_email, " &
                        "0 AS xx_conto, le_codlead AS xx_lead, 0 AS xx_ogprogr, CAST(' ' AS TEXT) AS xx_opnome " &
                        "FROM leads WHERE codditt = @ditta " &
                        "AND (@testo = '' OR le_descr1 ILIKE @like OR CAST(le_codlead AS TEXT) = @testo) " &
                        "ORDER BY le_descr1, le_codlead"
                Case "G"
                    strSql = "SELECT CAST(og_progr AS TEXT) AS xx_codice, " &
                        "TRIM(COALESCE(og_descont, '') || ' ' || COALESCE(og_descont2, '')) AS xx_descr, COALESCE(og_email, '') AS xx_email, " &
                        "COALESCE(og_conto, 0) AS xx_conto, COALESCE(og_lead, 0) AS xx_lead, og_progr AS xx_ogprogr, CAST(' ' AS TEXT) AS xx_opnome " &
                        "FROM organig WHERE codditt = @ditta " &
                        "AND (@testo = '' OR og_descont ILIKE @like OR og_descont2 ILIKE @like OR CAST(og_progr AS TEXT) = @testo) " &
                        "ORDER BY og_descont2, og_descont, og_progr"
                Case "O"
                    strSql = "SELECT CAST(op_nome AS TEXT) AS xx_codice, COALESCE(op_descont, '') AS xx_descr, COALESCE(op_email, '') AS xx_email, " &
                        "0 AS xx_conto, 0 AS xx_lead, 0 AS xx_ogprogr, CAST(op_nome AS TEXT) AS xx_opnome " &
                        "FROM operat WHERE codditt = @ditta " &
                        "AND (@testo = '' OR op_descont ILIKE @like OR op_nome ILIKE @like) " &
                        "ORDER BY op_nome"
                Case Else
                    strSql = "SELECT CAST(an_conto AS TEXT) AS xx_codice, COALESCE(an_descr1, '') AS xx_descr, COALESCE(an_email, '') AS xx_email, " &
                        "an_conto AS xx_conto, 0 AS xx_lead, 0 AS xx_ogprogr, CAST(' ' AS TEXT) AS xx_opnome " &
                        "FROM anagra WHERE codditt = @ditta " &
                        "AND (@testo = '' OR an_descr1 ILIKE @like OR CAST(an_conto AS TEXT) = @testo) " &
                        "ORDER BY an_descr1, an_conto"
            End Select

            dttRiferimenti = New DataTable
            Using cn As New Npgsql.NpgsqlConnection(oApp.ConnString)
                Dim cmd As New Npgsql.NpgsqlCommand(strSql, cn)
                cmd.Parameters.AddWithValue("ditta", DittaCorrente)
                cmd.Parameters.AddWithValue("testo", edRicerca.Text.Trim)
                cmd.Parameters.AddWithValue("like", "%" & edRicerca.Text.Trim & "%")
                Dim da As New Npgsql.NpgsqlDataAdapter(cmd)
                da.Fill(dttRiferimenti)
            End Using
            dcRiferimenti.DataSource = dttRiferimenti
            grRiferimenti.DataSource = dcRiferimenti
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Adds the reference to EMAILDES as a row of type "B" (emd_tipodest "E", shown among the
    ''' associated parties). A contact keeps the account or lead it belongs to. The same reference
    ''' is not linked twice. emd_riga is one past the highest row number in use.
    ''' </summary>
    Public Overridable Function AggiungiRiferimento(ByVal lConto As Integer, ByVal lLead As Integer, ByVal lOgprogr As Integer, ByVal strOpnome As String) As Boolean
        Dim dttDes As DataTable
        Dim drNew As DataRow
        Dim lRiga As Integer = 0
        Try
            dttDes = oCleWmai.dsShared.Tables("EMAILDES")
            If strOpnome.Trim = "" Then strOpnome = " "

            For Each drDes As DataRow In dttDes.Select()
                If NTSCInt(drDes("emd_riga")) >= lRiga Then lRiga = NTSCInt(drDes("emd_riga")) + 1
                If NTSCStr(drDes("emd_tipodes")) = "B" AndAlso NTSCInt(drDes("emd_contodest")) = lConto _
                   AndAlso NTSCInt(drDes("emd_leaddest")) = lLead AndAlso NTSCInt(drDes("emd_ogprogr")) = lOgprogr _
                   AndAlso NTSCStr(drDes("emd_opdest")).Trim = strOpnome.Trim Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 130600000000000416, "Riferimento gia' collegato all'e-mail"))
                    Return False
                End If
            Next

            drNew = dttDes.NewRow
            drNew("codditt") = DittaCorrente
            drNew("emd_id") = 0
            drNew("emd_riga") = lRiga
            drNew("emd_tipodes") = "B"
            drNew("emd_tipodest") = "E"
            drNew("emd_contodest") = lConto
            drNew("emd_leaddest") = lLead
            drNew("emd_ogprogr") = lOgprogr
            drNew("emd_opdest") = strOpnome
            drNew("emd_dest") = " "
            drNew("emd_nomedest") = " "
            dttDes.Rows.Add(drNew)
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return False
    End Function

    Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Dim dr As DataRow
        Try
            dr = grvRiferimenti.NTSGetCurrentDataRow()
            If dr Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130600000000000417, "Selezionare un riferimento"))
                Exit Sub
            End If
            If Not AggiungiRiferimento(NTSCInt(dr("xx_conto")), NTSCInt(dr("xx_lead")), NTSCInt(dr("xx_ogprogr")), NTSCStr(dr("xx_opnome"))) Then Exit Sub
            bSalvato = True
            Me.Close()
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

    Public Overridable Sub cmdRicerca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRicerca.Click
        Try
            CaricaRiferimenti()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbTipo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTipo.SelectedValueChanged
        Try
            If bSaltaEventi Then Exit Sub
            CaricaRiferimenti()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvRiferimenti_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grvRiferimenti.DoubleClick
        cmdConferma_Click(sender, e)
    End Sub

End Class
