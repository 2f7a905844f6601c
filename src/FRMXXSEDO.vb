Imports SytaVan.CLN__STD

''' <summary>
''' Order lookup of the composer. It lists the orders of type params.strPar1 and year strPar3,
''' of series strPar2 when one is given (all series when it is blank). On Conferma it hands back
''' params.bPar1 = True with the series (strPar2) and the number (strPar4). Annulla, or closing the
''' window, leaves bPar1 False and the other values as they were.
''' </summary>
Public Class FRMXXSEDO
    Inherits FRM__CHIL

#Region "Dichiarazioni"
    Public oPar As CLE__CLDP
    Public oCleWmai As BEXXWMAI.CLEXXWMAI
    Public dttOrdini As New DataTable
    Public dcOrdini As New BindingSource
#End Region

#Region "Designer"
    Public WithEvents grOrdini As NTSGrid
    Public WithEvents grvOrdini As NTSGridView
    Public WithEvents or_anno As NTSGridColumn
    Public WithEvents or_serie As NTSGridColumn
    Public WithEvents or_numord As NTSGridColumn
    Public WithEvents xx_data As NTSGridColumn
    Public WithEvents xx_descr As NTSGridColumn
    Public WithEvents pnRight As NTSPanel
    Public WithEvents cmdConferma As NTSButton
    Public WithEvents cmdAnnulla As NTSButton

    Public Overridable Overloads Sub InitializeComponent()
        Me.grOrdini = New SytaVan.NTSGrid
        Me.grvOrdini = New SytaVan.NTSGridView
        Me.or_anno = New SytaVan.NTSGridColumn
        Me.or_serie = New SytaVan.NTSGridColumn
        Me.or_numord = New SytaVan.NTSGridColumn
        Me.xx_data = New SytaVan.NTSGridColumn
        Me.xx_descr = New SytaVan.NTSGridColumn
        Me.pnRight = New SytaVan.NTSPanel
        Me.cmdConferma = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.pnRight.SuspendLayout()
        Me.SuspendLayout()
        '
        'grOrdini
        '
        Me.grOrdini.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grOrdini.Location = New System.Drawing.Point(0, 0)
        Me.grOrdini.MainView = Me.grvOrdini
        Me.grOrdini.Name = "grOrdini"
        Me.grOrdini.Size = New System.Drawing.Size(462, 319)
        Me.grOrdini.TabIndex = 0
        '
        'grvOrdini
        '
        Me.grvOrdini.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.or_anno, Me.or_serie, Me.or_numord, Me.xx_data, Me.xx_descr})
        Me.grvOrdini.GridControl = Me.grOrdini
        Me.grvOrdini.Name = "grvOrdini"
        '
        'or_anno
        '
        Me.or_anno.Caption = "Anno"
        Me.or_anno.Enabled = False
        Me.or_anno.FieldName = "or_anno"
        Me.or_anno.Name = "or_anno"
        Me.or_anno.Visible = True
        Me.or_anno.Width = 50
        '
        'or_serie
        '
        Me.or_serie.Caption = "Serie"
        Me.or_serie.Enabled = False
        Me.or_serie.FieldName = "or_serie"
        Me.or_serie.Name = "or_serie"
        Me.or_serie.Visible = True
        Me.or_serie.Width = 40
        '
        'or_numord
        '
        Me.or_numord.Caption = "Numero"
        Me.or_numord.Enabled = False
        Me.or_numord.FieldName = "or_numord"
        Me.or_numord.Name = "or_numord"
        Me.or_numord.Visible = True
        Me.or_numord.Width = 70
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
        Me.xx_descr.Caption = "Conto"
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
        Me.pnRight.Location = New System.Drawing.Point(462, 0)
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
        'FRMXXSEDO
        '
        Me.ClientSize = New System.Drawing.Size(550, 319)
        Me.Controls.Add(Me.grOrdini)
        Me.Controls.Add(Me.pnRight)
        Me.MinimizeBox = False
        Me.Name = "FRMXXSEDO"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SELEZIONE ORDINI"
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
            grvOrdini.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000201, "Ordini"))
            or_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000202, "Anno"), "0", 4, 0, 9999)
            or_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000203, "Serie"), 3, True)
            or_numord.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000204, "Numero"), "0", 9, 0, 999999999)
            xx_data.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000205, "Data"), 0, True)
            xx_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000206, "Conto"), 0, True)
            cmdConferma.Text = oApp.Tr(Me, 130600000000000207, "Conferma")
            cmdAnnulla.Text = oApp.Tr(Me, 130600000000000208, "Annulla")

            grvOrdini.NTSAllowDelete = False
            grvOrdini.NTSAllowInsert = False
            grvOrdini.NTSAllowUpdate = False

            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMXXSEDO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            CaricaOrdini()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>Reads the orders of the type, year and (when not blank) series passed by the caller.</summary>
    Public Overridable Function CaricaOrdini() As Boolean
        Try
            dttOrdini = New DataTable
            Using cn As New Npgsql.NpgsqlConnection(oApp.ConnString)
                Dim cmd As New Npgsql.NpgsqlCommand("SELECT o.or_anno, o.or_serie, o.or_numord, " &
                    "to_char(o.or_datord, 'DD/MM/YYYY') AS xx_data, COALESCE(a.an_descr1, '') AS xx_descr " &
                    "FROM ordini o " &
                    "LEFT JOIN anagra a ON a.codditt = o.codditt AND a.an_conto = o.or_conto " &
                    "WHERE o.codditt = @ditta AND o.or_tipork = @tipork AND o.or_anno = @anno " &
                    "AND (@serie = '' OR o.or_serie = @serie) " &
                    "ORDER BY o.or_serie, o.or_numord", cn)
                cmd.Parameters.AddWithValue("ditta", DittaCorrente)
                cmd.Parameters.AddWithValue("tipork", NTSCStr(oPar.strPar1))
                cmd.Parameters.AddWithValue("anno", NTSCInt(oPar.strPar3))
                cmd.Parameters.AddWithValue("serie", NTSCStr(oPar.strPar2).Trim)
                Dim da As New Npgsql.NpgsqlDataAdapter(cmd)
                da.Fill(dttOrdini)
            End Using
            dcOrdini.DataSource = dttOrdini
            grOrdini.DataSource = dcOrdini
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return False
    End Function

    Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Dim dr As DataRow
        Try
            dr = grvOrdini.NTSGetCurrentDataRow()
            If dr Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130600000000000209, "Selezionare un ordine"))
                Exit Sub
            End If
            oPar.strPar2 = NTSCStr(dr("or_serie"))
            oPar.strPar4 = NTSCInt(dr("or_numord")).ToString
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

    Public Overridable Sub grvOrdini_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grvOrdini.DoubleClick
        cmdConferma_Click(sender, e)
    End Sub

End Class
