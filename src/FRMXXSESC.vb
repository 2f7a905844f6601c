Imports SytaVan.CLN__STD

''' <summary>
''' Due-date lookup of the composer (document type "@"). It lists the instalments due of the
''' company; on Conferma it hands back params.bPar1 = True with the account (strPar1), year
''' (strPar5), series (strPar2), number (strPar3) and instalment (strPar4). Annulla, or closing the
''' window, leaves bPar1 False.
''' </summary>
Public Class FRMXXSESC
    Inherits FRM__CHIL

#Region "Dichiarazioni"
    Public oPar As CLE__CLDP
    Public oCleWmai As BEXXWMAI.CLEXXWMAI
    Public dttScadenze As New DataTable
    Public dcScadenze As New BindingSource
#End Region

#Region "Designer"
    Public WithEvents grScadenze As NTSGrid
    Public WithEvents grvScadenze As NTSGridView
    Public WithEvents sc_conto As NTSGridColumn
    Public WithEvents xx_descr As NTSGridColumn
    Public WithEvents sc_anno As NTSGridColumn
    Public WithEvents sc_serie As NTSGridColumn
    Public WithEvents sc_numero As NTSGridColumn
    Public WithEvents sc_rata As NTSGridColumn
    Public WithEvents xx_datsca As NTSGridColumn
    Public WithEvents sc_importo As NTSGridColumn
    Public WithEvents pnRight As NTSPanel
    Public WithEvents cmdConferma As NTSButton
    Public WithEvents cmdAnnulla As NTSButton

    Public Overridable Overloads Sub InitializeComponent()
        Me.grScadenze = New SytaVan.NTSGrid
        Me.grvScadenze = New SytaVan.NTSGridView
        Me.sc_conto = New SytaVan.NTSGridColumn
        Me.xx_descr = New SytaVan.NTSGridColumn
        Me.sc_anno = New SytaVan.NTSGridColumn
        Me.sc_serie = New SytaVan.NTSGridColumn
        Me.sc_numero = New SytaVan.NTSGridColumn
        Me.sc_rata = New SytaVan.NTSGridColumn
        Me.xx_datsca = New SytaVan.NTSGridColumn
        Me.sc_importo = New SytaVan.NTSGridColumn
        Me.pnRight = New SytaVan.NTSPanel
        Me.cmdConferma = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.pnRight.SuspendLayout()
        Me.SuspendLayout()
        '
        'grScadenze
        '
        Me.grScadenze.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grScadenze.Location = New System.Drawing.Point(0, 0)
        Me.grScadenze.MainView = Me.grvScadenze
        Me.grScadenze.Name = "grScadenze"
        Me.grScadenze.Size = New System.Drawing.Size(632, 319)
        Me.grScadenze.TabIndex = 0
        '
        'grvScadenze
        '
        Me.grvScadenze.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.sc_conto, Me.xx_descr, Me.sc_anno, Me.sc_serie, Me.sc_numero, Me.sc_rata, Me.xx_datsca, Me.sc_importo})
        Me.grvScadenze.GridControl = Me.grScadenze
        Me.grvScadenze.Name = "grvScadenze"
        '
        'sc_conto
        '
        Me.sc_conto.Caption = "Conto"
        Me.sc_conto.Enabled = False
        Me.sc_conto.FieldName = "sc_conto"
        Me.sc_conto.Name = "sc_conto"
        Me.sc_conto.Visible = True
        Me.sc_conto.Width = 70
        '
        'xx_descr
        '
        Me.xx_descr.Caption = "Descrizione"
        Me.xx_descr.Enabled = False
        Me.xx_descr.FieldName = "xx_descr"
        Me.xx_descr.Name = "xx_descr"
        Me.xx_descr.Visible = True
        Me.xx_descr.Width = 170
        '
        'sc_anno
        '
        Me.sc_anno.Caption = "Anno"
        Me.sc_anno.Enabled = False
        Me.sc_anno.FieldName = "sc_anno"
        Me.sc_anno.Name = "sc_anno"
        Me.sc_anno.Visible = True
        Me.sc_anno.Width = 50
        '
        'sc_serie
        '
        Me.sc_serie.Caption = "Serie"
        Me.sc_serie.Enabled = False
        Me.sc_serie.FieldName = "sc_serie"
        Me.sc_serie.Name = "sc_serie"
        Me.sc_serie.Visible = True
        Me.sc_serie.Width = 40
        '
        'sc_numero
        '
        Me.sc_numero.Caption = "Numero"
        Me.sc_numero.Enabled = False
        Me.sc_numero.FieldName = "sc_numero"
        Me.sc_numero.Name = "sc_numero"
        Me.sc_numero.Visible = True
        Me.sc_numero.Width = 70
        '
        'sc_rata
        '
        Me.sc_rata.Caption = "Rata"
        Me.sc_rata.Enabled = False
        Me.sc_rata.FieldName = "sc_rata"
        Me.sc_rata.Name = "sc_rata"
        Me.sc_rata.Visible = True
        Me.sc_rata.Width = 40
        '
        'xx_datsca
        '
        Me.xx_datsca.Caption = "Scadenza"
        Me.xx_datsca.Enabled = False
        Me.xx_datsca.FieldName = "xx_datsca"
        Me.xx_datsca.Name = "xx_datsca"
        Me.xx_datsca.Visible = True
        Me.xx_datsca.Width = 75
        '
        'sc_importo
        '
        Me.sc_importo.Caption = "Importo"
        Me.sc_importo.Enabled = False
        Me.sc_importo.FieldName = "sc_importo"
        Me.sc_importo.Name = "sc_importo"
        Me.sc_importo.Visible = True
        Me.sc_importo.Width = 80
        '
        'pnRight
        '
        Me.pnRight.Controls.Add(Me.cmdConferma)
        Me.pnRight.Controls.Add(Me.cmdAnnulla)
        Me.pnRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnRight.Location = New System.Drawing.Point(632, 0)
        Me.pnRight.Name = "pnRight"
        Me.pnRight.Size = New System.Drawing.Size(88, 319)
        Me.pnRight.TabIndex = 1
        '
        'cmdConferma
        '
        Me.cmdConferma.Location = New System.Drawing.Point(7, 12)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(75, 26)
        Me.cmdConferma.TabIndex = 0
        Me.cmdConferma.Text = "Conferma"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Location = New System.Drawing.Point(7, 41)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(75, 26)
        Me.cmdAnnulla.TabIndex = 1
        Me.cmdAnnulla.Text = "Annulla"
        '
        'FRMXXSESC
        '
        Me.ClientSize = New System.Drawing.Size(720, 319)
        Me.Controls.Add(Me.grScadenze)
        Me.Controls.Add(Me.pnRight)
        Me.MinimizeBox = False
        Me.Name = "FRMXXSESC"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SELEZIONE SCADENZE"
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

            ' The caller reads bPar1 after the window closes: it is True only after Conferma.
            If Param Is Nothing Then Param = New CLE__CLDP
            oPar = Param
            oPar.bPar1 = False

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
        Me.InitControlsBeginEndInit(Me, False)
        Try
            grvScadenze.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000301, "Scadenze"))
            sc_conto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000302, "Conto"), "0", 9, 0, 999999999)
            xx_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000303, "Descrizione"), 0, True)
            sc_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000304, "Anno"), "0", 4, 0, 9999)
            sc_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000305, "Serie"), 3, True)
            sc_numero.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000306, "Numero"), "0", 9, 0, 999999999)
            sc_rata.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000307, "Rata"), "0", 9, 0, 999999999)
            xx_datsca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000308, "Scadenza"), 0, True)
            sc_importo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000309, "Importo"), "#,##0.00", 15, -999999999999D, 999999999999D)
            cmdConferma.Text = oApp.Tr(Me, 130600000000000310, "Conferma")
            cmdAnnulla.Text = oApp.Tr(Me, 130600000000000311, "Annulla")

            grvScadenze.NTSAllowDelete = False
            grvScadenze.NTSAllowInsert = False
            grvScadenze.NTSAllowUpdate = False

            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMXXSESC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            CaricaScadenze()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>Reads the instalments of the company by due date, with the account description.</summary>
    Public Overridable Function CaricaScadenze() As Boolean
        Try
            dttScadenze = New DataTable
            Using cn As New Npgsql.NpgsqlConnection(oApp.ConnString)
                Dim cmd As New Npgsql.NpgsqlCommand("SELECT s.sc_conto, COALESCE(a.an_descr1, '') AS xx_descr, " &
                    "s.sc_anno, s.sc_serie, s.sc_numero, s.sc_rata, " &
                    "to_char(s.sc_datsca, 'DD/MM/YYYY') AS xx_datsca, s.sc_importo " &
                    "FROM scadenze s " &
                    "LEFT JOIN anagra a ON a.codditt = s.codditt AND a.an_conto = s.sc_conto " &
                    "WHERE s.codditt = @ditta " &
                    "ORDER BY s.sc_datsca, s.sc_conto, s.sc_anno, s.sc_serie, s.sc_numero, s.sc_rata", cn)
                cmd.Parameters.AddWithValue("ditta", DittaCorrente)
                Dim da As New Npgsql.NpgsqlDataAdapter(cmd)
                da.Fill(dttScadenze)
            End Using
            dcScadenze.DataSource = dttScadenze
            grScadenze.DataSource = dcScadenze
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return False
    End Function

    Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Dim dr As DataRow
        Try
            dr = grvScadenze.NTSGetCurrentDataRow()
            If dr Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130600000000000312, "Selezionare una scadenza"))
                Exit Sub
            End If
            oPar.strPar1 = NTSCInt(dr("sc_conto")).ToString
            oPar.strPar5 = NTSCInt(dr("sc_anno")).ToString
            oPar.strPar2 = NTSCStr(dr("sc_serie"))
            oPar.strPar3 = NTSCInt(dr("sc_numero")).ToString
            oPar.strPar4 = NTSCInt(dr("sc_rata")).ToString
            oPar.bPar1 = True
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

    Public Overridable Sub grvScadenze_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grvScadenze.DoubleClick
        cmdConferma_Click(sender, e)
    End Sub

End Class
