Imports SytaVan.CLN__STD

''' <summary>
''' Base of the composer's lookups FRMXXSEOF (offers), FRMXXSEDO (orders) and FRMXXSESC (due
''' dates), and of the reference picker FRMXXCOC1: a read-only list of the company's rows that fills
''' the window, with Conferma and Annulla on the right. Conferma, or a double click, hands the chosen
''' row back through params (Restituisci) with bPar1 = True; Annulla, or closing the window, leaves
''' bPar1 False.
''' </summary>
Public MustInherit Class FRMXXSELI
    Inherits FRM__CHIL

#Region "Dichiarazioni"
    Public oPar As CLE__CLDP
    Public oCleWmai As BEXXWMAI.CLEXXWMAI
    Public dttElenco As New DataTable
    Public dcElenco As New BindingSource
#End Region

#Region "Designer"
    Public WithEvents pnRight As NTSPanel
    Public WithEvents cmdConferma As NTSButton
    Public WithEvents cmdAnnulla As NTSButton

    ''' <summary>Creates the list and its columns and lays them out with Componi.</summary>
    Public MustOverride Overloads Sub InitializeComponent()

    ''' <summary>A read-only column of the list.</summary>
    Protected Function Colonna(ByVal strCampo As String, ByVal strTitolo As String, ByVal lLarghezza As Integer) As NTSGridColumn
        Return New NTSGridColumn With {.Caption = strTitolo, .Enabled = False, .FieldName = strCampo, .Name = strCampo, .Visible = True, .Width = lLarghezza}
    End Function

    ''' <summary>The list (lLarghezza pixels wide) with its columns, the buttons on its right, and the window.</summary>
    Protected Sub Componi(ByVal gr As NTSGrid, ByVal grv As NTSGridView, ByVal strNome As String, ByVal strTitolo As String, ByVal lLarghezza As Integer, ByVal ParamArray colonne() As NTSGridColumn)
        Me.pnRight = New SytaVan.NTSPanel
        Me.cmdConferma = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.pnRight.SuspendLayout()
        Me.SuspendLayout()
        gr.Dock = System.Windows.Forms.DockStyle.Fill
        gr.Location = New System.Drawing.Point(0, 0)
        gr.MainView = grv
        gr.Size = New System.Drawing.Size(lLarghezza, 319)
        gr.TabIndex = 0
        grv.Columns.AddRange(colonne)
        grv.GridControl = gr
        AddHandler grv.DoubleClick, AddressOf Elenco_DoubleClick
        '
        'pnRight
        '
        Me.pnRight.Controls.Add(Me.cmdConferma)
        Me.pnRight.Controls.Add(Me.cmdAnnulla)
        Me.pnRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnRight.Location = New System.Drawing.Point(lLarghezza, 0)
        Me.pnRight.Name = "pnRight"
        Me.pnRight.Size = New System.Drawing.Size(88, 319)
        Me.pnRight.TabIndex = 1
        Pulsante(Me.cmdConferma, "cmdConferma", "Conferma", 0)
        Pulsante(Me.cmdAnnulla, "cmdAnnulla", "Annulla", 1)
        '
        'Form
        '
        Me.ClientSize = New System.Drawing.Size(lLarghezza + 88, 319)
        Me.Controls.Add(gr)
        Me.Controls.Add(Me.pnRight)
        Me.MinimizeBox = False
        Me.Name = strNome
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = strTitolo
        Me.pnRight.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>A button of the right panel on row lRiga, counted from 0 at the top.</summary>
    Protected Sub Pulsante(ByVal cmd As NTSButton, ByVal strNome As String, ByVal strTesto As String, ByVal lRiga As Integer)
        cmd.Location = New System.Drawing.Point(7, 12 + 29 * lRiga)
        cmd.Name = strNome
        cmd.Size = New System.Drawing.Size(75, 26)
        cmd.TabIndex = lRiga
        cmd.Text = strTesto
    End Sub
#End Region

#Region "Quello che ogni ricerca dice"
    ''' <summary>The view of the list.</summary>
    Protected MustOverride ReadOnly Property Vista As NTSGridView

    ''' <summary>Captions and formats of the list and its columns.</summary>
    Public MustOverride Sub InitColonne()

    ''' <summary>The query of the rows; @ditta is the company.</summary>
    Protected MustOverride Function Query() As String

    ''' <summary>The query's parameters other than the company.</summary>
    Protected Overridable Sub Parametri(ByVal cmd As Npgsql.NpgsqlCommand)
    End Sub

    ''' <summary>The message when Conferma finds no row chosen.</summary>
    Protected MustOverride Function TestoNessunaRiga() As String

    ''' <summary>Puts the chosen row's key into oPar.</summary>
    Protected MustOverride Sub Restituisci(ByVal dr As DataRow)

    ''' <summary>Takes the chosen row on Conferma (by default Restituisci); False keeps the window open.</summary>
    Protected Overridable Function Accetta(ByVal dr As DataRow) As Boolean
        Restituisci(dr)
        Return True
    End Function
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
            InitColonne()
            cmdConferma.Text = oApp.Tr(Me, 130600000000000108, "Conferma")
            cmdAnnulla.Text = oApp.Tr(Me, 130600000000000109, "Annulla")

            Vista.NTSAllowDelete = False
            Vista.NTSAllowInsert = False
            Vista.NTSAllowUpdate = False

            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMXXSELI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Carica()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>Reads the rows of the list.</summary>
    Public Overridable Function Carica() As Boolean
        Try
            dttElenco = New DataTable
            Using cn As New Npgsql.NpgsqlConnection(oApp.ConnString)
                Dim cmd As New Npgsql.NpgsqlCommand(Query(), cn)
                cmd.Parameters.AddWithValue("ditta", DittaCorrente)
                Parametri(cmd)
                Dim da As New Npgsql.NpgsqlDataAdapter(cmd)
                da.Fill(dttElenco)
            End Using
            dcElenco.DataSource = dttElenco
            Vista.GridControl.DataSource = dcElenco
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return False
    End Function

    Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Dim dr As DataRow
        Try
            dr = Vista.NTSGetCurrentDataRow()
            If dr Is Nothing Then
                oApp.MsgBoxErr(TestoNessunaRiga())
                Exit Sub
            End If
            If Not Accetta(dr) Then Exit Sub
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

    Public Overridable Sub Elenco_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdConferma_Click(sender, e)
    End Sub

End Class
