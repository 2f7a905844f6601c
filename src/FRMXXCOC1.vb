Imports SytaVan.CLN__STD

''' <summary>
''' Links a reference to the e-mail: an account, a lead, a contact or an operator of the company,
''' chosen from a list filtered by type and by a text. Conferma adds it to the entity's EMAILDES
''' table as a row of type "B" and sets bSalvato; Annulla, or closing the window, adds nothing.
''' The list, Conferma and Annulla come from the lookups' base FRMXXSELI; the callers pass no
''' parameters and read bSalvato and the new EMAILDES row.
''' </summary>
Public Class FRMXXCOC1
    Inherits FRMXXSELI

#Region "Dichiarazioni"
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
    Public WithEvents cmdRicerca As NTSButton

    ''' <summary>The base's list and buttons, with the search row above the list and Ricerca above Conferma.</summary>
    Public Overrides Sub InitializeComponent()
        Me.grRiferimenti = New SytaVan.NTSGrid With {.Name = "grRiferimenti"}
        Me.grvRiferimenti = New SytaVan.NTSGridView With {.Name = "grvRiferimenti"}
        Me.xx_codice = Colonna("xx_codice", "Codice", 80)
        Me.xx_descr = Colonna("xx_descr", "Descrizione", 200)
        Me.xx_email = Colonna("xx_email", "E-mail", 160)
        Componi(Me.grRiferimenti, Me.grvRiferimenti, "FRMXXCOC1", "COLLEGA RIFERIMENTO", 462, Me.xx_codice, Me.xx_descr, Me.xx_email)
        Me.grRiferimenti.TabIndex = 1
        Me.pnRight.TabIndex = 2
        Me.cmdRicerca = New SytaVan.NTSButton
        Pulsante(Me.cmdRicerca, "cmdRicerca", "Ricerca", 0)
        Pulsante(Me.cmdConferma, "cmdConferma", "Conferma", 1)
        Pulsante(Me.cmdAnnulla, "cmdAnnulla", "Annulla", 2)
        Me.pnRight.Controls.Add(Me.cmdRicerca)
        Me.pnRight.Controls.SetChildIndex(Me.cmdRicerca, 0)
        '
        'pnTop
        '
        Me.lbTipo = New SytaVan.NTSLabel With {.AutoSize = True, .Location = New System.Drawing.Point(4, 10), .Name = "lbTipo", .Size = New System.Drawing.Size(31, 13), .TabIndex = 0, .Text = "Tipo:"}
        Me.cbTipo = New SytaVan.NTSComboBox With {.Location = New System.Drawing.Point(40, 6), .Name = "cbTipo", .Size = New System.Drawing.Size(110, 21), .TabIndex = 1}
        Me.lbRicerca = New SytaVan.NTSLabel With {.AutoSize = True, .Location = New System.Drawing.Point(160, 10), .Name = "lbRicerca", .Size = New System.Drawing.Size(45, 13), .TabIndex = 2, .Text = "Ricerca:"}
        Me.edRicerca = New SytaVan.NTSTextBoxStr With {.Location = New System.Drawing.Point(212, 6), .Name = "edRicerca", .Size = New System.Drawing.Size(240, 20), .TabIndex = 3}
        Me.pnTop = New SytaVan.NTSPanel With {.Dock = System.Windows.Forms.DockStyle.Top, .Location = New System.Drawing.Point(0, 0), .Name = "pnTop", .Size = New System.Drawing.Size(462, 34), .TabIndex = 0}
        Me.pnTop.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbTipo, Me.cbTipo, Me.lbRicerca, Me.edRicerca})
        ' Between the list and the right panel in the docking order, so it spans the list only.
        Me.Controls.Add(Me.pnTop)
        Me.Controls.SetChildIndex(Me.pnTop, 1)
    End Sub
#End Region

    Protected Overrides ReadOnly Property Vista As NTSGridView
        Get
            Return grvRiferimenti
        End Get
    End Property

    ''' <summary>Captions of the search row and the list, and the reference types of the combo.</summary>
    Public Overrides Sub InitColonne()
        Dim dttTipo As New DataTable
        lbTipo.Text = oApp.Tr(Me, 130600000000000401, "Tipo:")
        lbRicerca.Text = oApp.Tr(Me, 130600000000000402, "Ricerca:")
        cmdRicerca.Text = oApp.Tr(Me, 130600000000000403, "Ricerca")
        cbTipo.NTSSetParam(oApp.Tr(Me, 130600000000000406, "Tipo riferimento"))
        edRicerca.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000407, "Ricerca"), 0, True)
        grvRiferimenti.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000408, "Riferimenti"))
        xx_codice.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000409, "Codice"), 0, True)
        xx_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000410, "Descrizione"), 0, True)
        xx_email.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000411, "E-mail"), 0, True)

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
    End Sub

    ''' <summary>After the first load the type combo reloads the list.</summary>
    Public Overrides Sub FRMXXSELI_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.FRMXXSELI_Load(sender, e)
        bSaltaEventi = False
    End Sub

    ''' <summary>
    ''' The references of the chosen type whose description contains the search text, or
    ''' whose code is the search text (an operator's code need only contain it). Every type gives
    ''' the same columns: xx_codice, xx_descr and xx_email to show, and the keys xx_conto, xx_lead,
    ''' xx_ogprogr and xx_opnome to link.
    ''' </summary>
    Protected Overrides Function Query() As String
        Select Case NTSCStr(cbTipo.SelectedValue)
            Case "L"
                Return "SELECT CAST(le_codlead AS TEXT) AS xx_codice, COALESCE(le_descr1, '') AS xx_descr, COALESCE(le_email, '') AS xx_email, " &
                    "0 AS xx_conto, le_codlead AS xx_lead, 0 AS xx_ogprogr, CAST(' ' AS TEXT) AS xx_opnome " &
                    "FROM leads WHERE codditt = @ditta " &
                    "AND (@testo = '' OR le_descr1 ILIKE @like OR CAST(le_codlead AS TEXT) = @testo) " &
                    "ORDER BY le_descr1, le_codlead"
            Case "G"
                Return "SELECT CAST(og_progr AS TEXT) AS xx_codice, " &
                    "TRIM(COALESCE(og_descont, '') || ' ' || COALESCE(og_descont2, '')) AS xx_descr, COALESCE(og_email, '') AS xx_email, " &
                    "COALESCE(og_conto, 0) AS xx_conto, COALESCE(og_lead, 0) AS xx_lead, og_progr AS xx_ogprogr, CAST(' ' AS TEXT) AS xx_opnome " &
                    "FROM organig WHERE codditt = @ditta " &
                    "AND (@testo = '' OR og_descont ILIKE @like OR og_descont2 ILIKE @like OR CAST(og_progr AS TEXT) = @testo) " &
                    "ORDER BY og_descont2, og_descont, og_progr"
            Case "O"
                Return "SELECT CAST(op_nome AS TEXT) AS xx_codice, COALESCE(op_descont, '') AS xx_descr, COALESCE(op_email, '') AS xx_email, " &
                    "0 AS xx_conto, 0 AS xx_lead, 0 AS xx_ogprogr, CAST(op_nome AS TEXT) AS xx_opnome " &
                    "FROM operat WHERE codditt = @ditta " &
                    "AND (@testo = '' OR op_descont ILIKE @like OR op_nome ILIKE @like) " &
                    "ORDER BY op_nome"
            Case Else
                Return "SELECT CAST(an_conto AS TEXT) AS xx_codice, COALESCE(an_descr1, '') AS xx_descr, COALESCE(an_email, '') AS xx_email, " &
                    "an_conto AS xx_conto, 0 AS xx_lead, 0 AS xx_ogprogr, CAST(' ' AS TEXT) AS xx_opnome " &
                    "FROM anagra WHERE codditt = @ditta " &
                    "AND (@testo = '' OR an_descr1 ILIKE @like OR CAST(an_conto AS TEXT) = @testo) " &
                    "ORDER BY an_descr1, an_conto"
        End Select
    End Function

    Protected Overrides Sub Parametri(ByVal cmd As Npgsql.NpgsqlCommand)
        cmd.Parameters.AddWithValue("testo", edRicerca.Text.Trim)
        cmd.Parameters.AddWithValue("like", "%" & edRicerca.Text.Trim & "%")
    End Sub

    ''' <summary>
    ''' Adds the reference to EMAILDES as a row of type "B" (emd_tipodest "E", shown among the
    ''' associated parties). A contact keeps the account or lead it belongs to. The same reference
    ''' is not linked twice. emd_riga is one past the highest row number in use.
    ''' </summary>
    Public Overridable Function AggiungiRiferimento(ByVal lConto As Integer, ByVal lLead As Integer, ByVal lOgprogr As Integer, ByVal strOpdest As String) As Boolean
        Dim dttDes As DataTable
        Dim drNew As DataRow
        Dim lRiga As Integer = 0
        Try
            dttDes = oCleWmai.dsShared.Tables("EMAILDES")
            If strOpdest.Trim = "" Then strOpdest = " "

            For Each drDes As DataRow In dttDes.Select()
                If NTSCInt(drDes("emd_riga")) >= lRiga Then lRiga = NTSCInt(drDes("emd_riga")) + 1
                If NTSCStr(drDes("emd_tipodes")) = "B" AndAlso NTSCInt(drDes("emd_contodest")) = lConto _
                   AndAlso NTSCInt(drDes("emd_leaddest")) = lLead AndAlso NTSCInt(drDes("emd_ogprogr")) = lOgprogr _
                   AndAlso NTSCStr(drDes("emd_opdest")).Trim = strOpdest.Trim Then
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
            drNew("emd_opdest") = strOpdest
            drNew("emd_dest") = " "
            drNew("emd_nomedest") = " "
            dttDes.Rows.Add(drNew)
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return False
    End Function

    Protected Overrides Function TestoNessunaRiga() As String
        Return oApp.Tr(Me, 130600000000000417, "Selezionare un riferimento")
    End Function

    ''' <summary>Links the chosen row; a reference already linked keeps the window open.</summary>
    Protected Overrides Function Accetta(ByVal dr As DataRow) As Boolean
        Return AggiungiRiferimento(NTSCInt(dr("xx_conto")), NTSCInt(dr("xx_lead")), NTSCInt(dr("xx_ogprogr")), NTSCStr(dr("xx_opnome"))) AndAlso MyBase.Accetta(dr)
    End Function

    Protected Overrides Sub Restituisci(ByVal dr As DataRow)
        bSalvato = True
    End Sub

    Public Overridable Sub cmdRicerca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRicerca.Click
        Try
            Carica()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbTipo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTipo.SelectedValueChanged
        Try
            If bSaltaEventi Then Exit Sub
            Carica()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
