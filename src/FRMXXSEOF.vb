Imports SytaVan.CLN__STD

''' <summary>
''' Offer lookup of the composer (document type "!"). It lists the offers of the company; on
''' Conferma it hands back params.bPar1 = True with year (strPar5), series (strPar2), number
''' (strPar3) and version (strPar4). Annulla, or closing the window, leaves bPar1 False.
''' </summary>
Public Class FRMXXSEOF
    Inherits FRM__CHIL

#Region "Dichiarazioni"
    Public oPar As CLE__CLDP
    Public oCleWmai As BEXXWMAI.CLEXXWMAI
    Public dttOfferte As New DataTable
    Public dcOfferte As New BindingSource
#End Region

#Region "Designer"
    Public WithEvents grOfferte As NTSGrid
    Public WithEvents grvOfferte As NTSGridView
    Public WithEvents of_anno As NTSGridColumn
    Public WithEvents of_serie As NTSGridColumn
    Public WithEvents of_numero As NTSGridColumn
    Public WithEvents of_vers As NTSGridColumn
    Public WithEvents xx_data As NTSGridColumn
    Public WithEvents xx_descr As NTSGridColumn
    Public WithEvents pnRight As NTSPanel
    Public WithEvents cmdConferma As NTSButton
    Public WithEvents cmdAnnulla As NTSButton

    Public Overridable Overloads Sub InitializeComponent()
        Me.grOfferte = New SytaVan.NTSGrid
        Me.grvOfferte = New SytaVan.NTSGridView
        Me.of_anno = New SytaVan.NTSGridColumn
        Me.of_serie = New SytaVan.NTSGridColumn
        Me.of_numero = New SytaVan.NTSGridColumn
        Me.of_vers = New SytaVan.NTSGridColumn
        Me.xx_data = New SytaVan.NTSGridColumn
        Me.xx_descr = New SytaVan.NTSGridColumn
        Me.pnRight = New SytaVan.NTSPanel
        Me.cmdConferma = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.pnRight.SuspendLayout()
        Me.SuspendLayout()
        '
        'grOfferte
        '
        Me.grOfferte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grOfferte.Location = New System.Drawing.Point(0, 0)
        Me.grOfferte.MainView = Me.grvOfferte
        Me.grOfferte.Name = "grOfferte"
        Me.grOfferte.Size = New System.Drawing.Size(512, 319)
        Me.grOfferte.TabIndex = 0
        '
        'grvOfferte
        '
        Me.grvOfferte.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.of_anno, Me.of_serie, Me.of_numero, Me.of_vers, Me.xx_data, Me.xx_descr})
        Me.grvOfferte.GridControl = Me.grOfferte
        Me.grvOfferte.Name = "grvOfferte"
        '
        'of_anno
        '
        Me.of_anno.Caption = "Anno"
        Me.of_anno.Enabled = False
        Me.of_anno.FieldName = "of_anno"
        Me.of_anno.Name = "of_anno"
        Me.of_anno.Visible = True
        Me.of_anno.Width = 50
        '
        'of_serie
        '
        Me.of_serie.Caption = "Serie"
        Me.of_serie.Enabled = False
        Me.of_serie.FieldName = "of_serie"
        Me.of_serie.Name = "of_serie"
        Me.of_serie.Visible = True
        Me.of_serie.Width = 40
        '
        'of_numero
        '
        Me.of_numero.Caption = "Numero"
        Me.of_numero.Enabled = False
        Me.of_numero.FieldName = "of_numero"
        Me.of_numero.Name = "of_numero"
        Me.of_numero.Visible = True
        Me.of_numero.Width = 70
        '
        'of_vers
        '
        Me.of_vers.Caption = "Versione"
        Me.of_vers.Enabled = False
        Me.of_vers.FieldName = "of_vers"
        Me.of_vers.Name = "of_vers"
        Me.of_vers.Visible = True
        Me.of_vers.Width = 55
        '
        'xx_data
        '
        Me.xx_data.Caption = "Data"
        Me.xx_data.Enabled = False
        Me.xx_data.FieldName = "xx_data"
        Me.xx_data.Name = "xx_data"
        Me.xx_data.Visible = True
        Me.xx_data.Width = 75
        '
        'xx_descr
        '
        Me.xx_descr.Caption = "Cliente / Lead"
        Me.xx_descr.Enabled = False
        Me.xx_descr.FieldName = "xx_descr"
        Me.xx_descr.Name = "xx_descr"
        Me.xx_descr.Visible = True
        Me.xx_descr.Width = 200
        '
        'pnRight
        '
        Me.pnRight.Controls.Add(Me.cmdConferma)
        Me.pnRight.Controls.Add(Me.cmdAnnulla)
        Me.pnRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnRight.Location = New System.Drawing.Point(512, 0)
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
        'FRMXXSEOF
        '
        Me.ClientSize = New System.Drawing.Size(600, 319)
        Me.Controls.Add(Me.grOfferte)
        Me.Controls.Add(Me.pnRight)
        Me.MinimizeBox = False
        Me.Name = "FRMXXSEOF"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SELEZIONE OFFERTE"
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
            grvOfferte.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000101, "Offerte"))
            of_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000102, "Anno"), "0", 4, 0, 9999)
            of_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000103, "Serie"), 3, True)
            of_numero.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000104, "Numero"), "0", 9, 0, 999999999)
            of_vers.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000105, "Versione"), "0", 9, 0, 999999999)
            xx_data.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000106, "Data"), 0, True)
            xx_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000107, "Cliente / Lead"), 0, True)
            cmdConferma.Text = oApp.Tr(Me, 130600000000000108, "Conferma")
            cmdAnnulla.Text = oApp.Tr(Me, 130600000000000109, "Annulla")

            grvOfferte.NTSAllowDelete = False
            grvOfferte.NTSAllowInsert = False
            grvOfferte.NTSAllowUpdate = False

            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMXXSEOF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            CaricaOfferte()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>Reads the offers of the company, newest year first, with the account or lead they are for.</summary>
    Public Overridable Function CaricaOfferte() As Boolean
        Try
            dttOfferte = New DataTable
            Using cn As New Npgsql.NpgsqlConnection(oApp.ConnString)
                Dim cmd As New Npgsql.NpgsqlCommand("SELECT o.of_anno, o.of_serie, o.of_numero, o.of_vers, " &
                    "to_char(o.of_data, 'DD/MM/YYYY') AS xx_data, COALESCE(a.an_descr1, l.le_descr1, '') AS xx_descr " &
                    "FROM offerte o " &
                    "LEFT JOIN anagra a ON a.codditt = o.codditt AND a.an_conto = o.of_conto " &
                    "LEFT JOIN leads l ON l.codditt = o.codditt AND l.le_codlead = o.of_lead " &
                    "WHERE o.codditt = @ditta " &
                    "ORDER BY o.of_anno DESC, o.of_serie, o.of_numero, o.of_vers", cn)
                cmd.Parameters.AddWithValue("ditta", DittaCorrente)
                Dim da As New Npgsql.NpgsqlDataAdapter(cmd)
                da.Fill(dttOfferte)
            End Using
            dcOfferte.DataSource = dttOfferte
            grOfferte.DataSource = dcOfferte
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return False
    End Function

    Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Dim dr As DataRow
        Try
            dr = grvOfferte.NTSGetCurrentDataRow()
            If dr Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130600000000000110, "Selezionare un'offerta"))
                Exit Sub
            End If
            oPar.strPar5 = NTSCInt(dr("of_anno")).ToString
            oPar.strPar2 = NTSCStr(dr("of_serie"))
            oPar.strPar3 = NTSCInt(dr("of_numero")).ToString
            oPar.strPar4 = NTSCInt(dr("of_vers")).ToString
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

    Public Overridable Sub grvOfferte_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grvOfferte.DoubleClick
        cmdConferma_Click(sender, e)
    End Sub

End Class
