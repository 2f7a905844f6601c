Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid

Partial Public Class NTSXXWMAI
    Inherits SytaVan.NTSUserControl

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice. 
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim CeOpen As NTSOpenFileDialog = New NTSOpenFileDialog
        Dim CeSave As NTSSaveFileDialog = New NTSSaveFileDialog
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NTSXXWMAI))
        Me.pnTutto = New SytaVan.NTSPanel
        Me.lsbProposta = New SytaVan.NTSListBox
        Me.pnEmail = New SytaVan.NTSPanel
        Me.pnCorpo = New SytaVan.NTSPanel
        Me.pnMessaggio = New SytaVan.NTSPanel
        Me.wbTmp = New SytaVan.NTSWebBrowser
        Me.edTesto = New SytaVan.NTSMemoBox
        Me.ceEditor = New SytaVan.NTSXXEDEM
        Me.pnInvio = New SytaVan.NTSPanel
        Me.lbStatus = New SytaVan.NTSLabel
        Me.pnInfoBus = New SytaVan.NTSPanel
        Me.edEm_codcamp = New SytaVan.NTSTextBoxNum
        Me.cbCodditt = New SytaVan.NTSComboBox
        Me.lbDitta = New SytaVan.NTSLabel
        Me.cmdRiferimenti = New SytaVan.NTSButton
        Me.pnFitt = New SytaVan.NTSPanel
        Me.lbCollega = New SytaVan.NTSLabel
        Me.pnTipo = New SytaVan.NTSPanel
        Me.pnDocu = New SytaVan.NTSPanel
        Me.lbXx_anno = New SytaVan.NTSLabel
        Me.lbXx_serie = New SytaVan.NTSLabel
        Me.edEm_serie = New SytaVan.NTSTextBoxStr
        Me.edEm_numrata = New SytaVan.NTSTextBoxNum
        Me.lbXx_numrata = New SytaVan.NTSLabel
        Me.edEm_numord = New SytaVan.NTSTextBoxNum
        Me.lbXx_numord = New SytaVan.NTSLabel
        Me.lbXx_vers = New SytaVan.NTSLabel
        Me.edEm_vers = New SytaVan.NTSTextBoxNum
        Me.edEm_anno = New SytaVan.NTSTextBoxNum
        Me.lbXx_offerta = New SytaVan.NTSLabel
        Me.lbXx_descs = New SytaVan.NTSLabel
        Me.pnCS = New SytaVan.NTSPanel
        Me.edEm_numcontr = New SytaVan.NTSTextBoxNum
        Me.lbXx_codchia = New SytaVan.NTSLabel
        Me.lbXx_numcontr = New SytaVan.NTSLabel
        Me.edEm_codchia = New SytaVan.NTSTextBoxNum
        Me.cbEm_tipork = New SytaVan.NTSComboBox
        Me.lbXx_codcamp = New SytaVan.NTSLabel
        Me.lbXx_codoppo = New SytaVan.NTSLabel
        Me.lbCampagna = New SytaVan.NTSLabel
        Me.edEm_codoppo = New SytaVan.NTSTextBoxNum
        Me.lbOppo = New SytaVan.NTSLabel
        Me.lbXx_attivita = New SytaVan.NTSLabel
        Me.edEm_codcrac = New SytaVan.NTSTextBoxNum
        Me.lbAttivita = New SytaVan.NTSLabel
        Me.lbBarra = New SytaVan.NTSLabel
        Me.pnInfo = New SytaVan.NTSPanel
        Me.lbAutoComp = New SytaVan.NTSLabel
        Me.lbPerContoDi = New SytaVan.NTSLabel
        Me.cbEm_indrisp = New SytaVan.NTSComboBox
        Me.pnDest = New SytaVan.NTSPanel
        Me.edCcn = New SytaVan.NTSTextBoxStr
        Me.edEm_oggetto = New SytaVan.NTSTextBoxStr
        Me.edA = New SytaVan.NTSTextBoxStr
        Me.edCc = New SytaVan.NTSTextBoxStr
        Me.cmdCcn = New SytaVan.NTSButton
        Me.cmdCc = New SytaVan.NTSButton
        Me.cmdA = New SytaVan.NTSButton
        Me.lbNotifica = New SytaVan.NTSLabel
        Me.lbOggetto = New SytaVan.NTSLabel
        Me.cbEm_mitt = New SytaVan.NTSComboBox
        Me.cmdAllegati = New SytaVan.NTSButton
        Me.ckEm_richric = New SytaVan.NTSCheckBox
        Me.ckEm_prior = New SytaVan.NTSCheckBox
        Me.pnAllegati = New SytaVan.NTSPanel
        Me.lbAllegati = New SytaVan.NTSLabel
        Me.lbXx_nomemitt = New SytaVan.NTSLabel
        Me.pnToolbar = New SytaVan.NTSPanel
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.ttLabel = New System.Windows.Forms.ToolTip(Me.components)
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbInvia = New SytaVan.NTSBarButtonItem
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbHtml = New SytaVan.NTSBarMenuItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.tlbGestContatti = New SytaVan.NTSBarSubItem
        Me.tlbModificaContatto = New SytaVan.NTSBarButtonItem
        Me.tlbInviaAContatto = New SytaVan.NTSBarButtonItem
        Me.tlbGestFile = New SytaVan.NTSBarSubItem
        Me.tlbApriFile = New SytaVan.NTSBarButtonItem
        Me.tlbTogliFile = New SytaVan.NTSBarButtonItem
        Me.tlbGestRiferimenti = New SytaVan.NTSBarSubItem
        Me.tlbRimuovi = New SytaVan.NTSBarButtonItem
        Me.tlbCancella = New SytaVan.NTSBarButtonItem
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem
        Me.ttController = New SytaVan.NTSToolTipController
        CType(Me.pnTutto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTutto.SuspendLayout()
        CType(Me.lsbProposta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnEmail.SuspendLayout()
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCorpo.SuspendLayout()
        CType(Me.pnMessaggio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMessaggio.SuspendLayout()
        CType(Me.edTesto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnInvio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInvio.SuspendLayout()
        CType(Me.pnInfoBus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInfoBus.SuspendLayout()
        CType(Me.edEm_codcamp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbCodditt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnFitt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFitt.SuspendLayout()
        CType(Me.pnTipo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTipo.SuspendLayout()
        CType(Me.pnDocu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDocu.SuspendLayout()
        CType(Me.edEm_serie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEm_numrata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEm_numord.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEm_vers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEm_anno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnCS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCS.SuspendLayout()
        CType(Me.edEm_numcontr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEm_codchia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEm_tipork.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEm_codoppo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEm_codcrac.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInfo.SuspendLayout()
        CType(Me.cbEm_indrisp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDest.SuspendLayout()
        CType(Me.edCcn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEm_oggetto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEm_mitt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEm_richric.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEm_prior.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnAllegati, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnAllegati.SuspendLayout()
        CType(Me.pnToolbar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnTutto
        '
        Me.pnTutto.AllowDrop = True
        Me.pnTutto.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTutto.Appearance.Options.UseBackColor = True
        Me.pnTutto.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.pnTutto.Controls.Add(Me.lsbProposta)
        Me.pnTutto.Controls.Add(Me.pnEmail)
        Me.pnTutto.Controls.Add(Me.pnInfo)
        Me.pnTutto.Controls.Add(Me.pnToolbar)
        Me.pnTutto.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTutto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTutto.Location = New System.Drawing.Point(0, 30)
        Me.pnTutto.Name = "pnTutto"
        Me.pnTutto.NTSActiveTrasparency = True
        Me.pnTutto.Size = New System.Drawing.Size(800, 430)
        Me.pnTutto.TabIndex = 17
        Me.pnTutto.Text = "NtsPanel1"
        '
        'lsbProposta
        '
        Me.lsbProposta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lsbProposta.ItemHeight = 14
        Me.lsbProposta.Location = New System.Drawing.Point(30, 3)
        Me.lsbProposta.Name = "lsbProposta"
        Me.lsbProposta.NTSDbField = ""
        Me.lsbProposta.ShowToolTips = False
        Me.lsbProposta.Size = New System.Drawing.Size(10, 10)
        Me.lsbProposta.TabIndex = 32
        Me.lsbProposta.Visible = False
        '
        'pnEmail
        '
        Me.pnEmail.AllowDrop = True
        Me.pnEmail.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnEmail.Appearance.Options.UseBackColor = True
        Me.pnEmail.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnEmail.Controls.Add(Me.pnCorpo)
        Me.pnEmail.Controls.Add(Me.pnInfoBus)
        Me.pnEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnEmail.Location = New System.Drawing.Point(2, 172)
        Me.pnEmail.Name = "pnEmail"
        Me.pnEmail.NTSActiveTrasparency = True
        Me.pnEmail.Size = New System.Drawing.Size(796, 256)
        Me.pnEmail.TabIndex = 7
        Me.pnEmail.Text = "NtsPanel3"
        '
        'pnCorpo
        '
        Me.pnCorpo.AllowDrop = True
        Me.pnCorpo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCorpo.Appearance.Options.UseBackColor = True
        Me.pnCorpo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCorpo.Controls.Add(Me.pnMessaggio)
        Me.pnCorpo.Controls.Add(Me.pnInvio)
        Me.pnCorpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCorpo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnCorpo.Location = New System.Drawing.Point(0, 101)
        Me.pnCorpo.Name = "pnCorpo"
        Me.pnCorpo.NTSActiveTrasparency = True
        Me.pnCorpo.Size = New System.Drawing.Size(796, 155)
        Me.pnCorpo.TabIndex = 7
        Me.pnCorpo.Text = "NtsPanel1"
        '
        'pnMessaggio
        '
        Me.pnMessaggio.AllowDrop = True
        Me.pnMessaggio.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnMessaggio.Appearance.Options.UseBackColor = True
        Me.pnMessaggio.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnMessaggio.Controls.Add(Me.wbTmp)
        Me.pnMessaggio.Controls.Add(Me.edTesto)
        Me.pnMessaggio.Controls.Add(Me.ceEditor)
        Me.pnMessaggio.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnMessaggio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnMessaggio.Location = New System.Drawing.Point(0, 0)
        Me.pnMessaggio.Name = "pnMessaggio"
        Me.pnMessaggio.NTSActiveTrasparency = True
        Me.pnMessaggio.Size = New System.Drawing.Size(796, 132)
        Me.pnMessaggio.TabIndex = 3
        Me.pnMessaggio.Text = "NtsPanel1"
        '
        'wbTmp
        '
        Me.wbTmp.AllowNavigation = False
        Me.wbTmp.AllowWebBrowserDrop = False
        Me.wbTmp.DocumentHtml = ""
        Me.wbTmp.IsWebBrowserContextMenuEnabled = False
        Me.wbTmp.Location = New System.Drawing.Point(671, 53)
        Me.wbTmp.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbTmp.Name = "wbTmp"
        Me.wbTmp.ScriptErrorsSuppressed = True
        Me.wbTmp.Size = New System.Drawing.Size(110, 96)
        Me.wbTmp.TabIndex = 2
        Me.wbTmp.TabStop = False
        Me.wbTmp.Url = New System.Uri("about:blank", System.UriKind.Absolute)
        Me.wbTmp.Visible = False
        Me.wbTmp.WebBrowserShortcutsEnabled = False
        '
        'edTesto
        '
        Me.edTesto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edTesto.Location = New System.Drawing.Point(15, 53)
        Me.edTesto.Name = "edTesto"
        Me.edTesto.NTSDbField = ""
        Me.edTesto.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.edTesto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edTesto.Size = New System.Drawing.Size(100, 96)
        Me.edTesto.TabIndex = 1
        Me.edTesto.TabStop = False
        Me.edTesto.Visible = False
        '
        'ceEditor
        '
        Me.ceEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ceEditor.Location = New System.Drawing.Point(0, 0)
        Me.ceEditor.MinimumSize = New System.Drawing.Size(732, 80)
        Me.ceEditor.Name = "ceEditor"
        Me.ceEditor.NTSMenuContextWeb = Nothing
        CeOpen.AddExtension = True
        CeOpen.CheckFileExists = True
        CeOpen.DefaultExt = ""
        CeOpen.FileName = ""
        CeOpen.Filter = ""
        CeOpen.FilterIndex = 1
        CeOpen.InitialDirectory = ""
        CeOpen.Multiselect = False
        CeOpen.ShowHelp = False
        CeOpen.ShowReadOnly = False
        CeOpen.Tag = Nothing
        CeOpen.Title = ""
        CeOpen.ValidateNames = True
        Me.ceEditor.ofdImg = CeOpen
        CeSave.AddExtension = True
        CeSave.CheckFileExists = False
        CeSave.CheckPathExists = True
        CeSave.DefaultExt = ""
        CeSave.FileName = ""
        CeSave.Filter = ""
        CeSave.FilterIndex = 1
        CeSave.InitialDirectory = ""
        CeSave.OverwritePrompt = True
        CeSave.ShowHelp = False
        CeSave.Tag = Nothing
        CeSave.Title = ""
        CeSave.ValidateNames = True
        Me.ceEditor.sfdAllegato = CeSave
        Me.ceEditor.Size = New System.Drawing.Size(796, 132)
        Me.ceEditor.strNomeCampo = ""
        Me.ceEditor.TabIndex = 0
        '
        'pnInvio
        '
        Me.pnInvio.AllowDrop = True
        Me.pnInvio.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnInvio.Appearance.Options.UseBackColor = True
        Me.pnInvio.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnInvio.Controls.Add(Me.lbStatus)
        Me.pnInvio.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnInvio.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnInvio.Location = New System.Drawing.Point(0, 132)
        Me.pnInvio.Name = "pnInvio"
        Me.pnInvio.NTSActiveTrasparency = True
        Me.pnInvio.Size = New System.Drawing.Size(796, 23)
        Me.pnInvio.TabIndex = 4
        Me.pnInvio.Visible = False
        '
        'lbStatus
        '
        Me.lbStatus.AutoSize = True
        Me.lbStatus.BackColor = System.Drawing.Color.Transparent
        Me.lbStatus.Location = New System.Drawing.Point(4, 4)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.NTSDbField = ""
        Me.lbStatus.Size = New System.Drawing.Size(109, 13)
        Me.lbStatus.TabIndex = 0
        Me.lbStatus.Text = "Invio e-mail in corso..."
        Me.lbStatus.Tooltip = ""
        Me.lbStatus.UseMnemonic = False
        '
        'pnInfoBus
        '
        Me.pnInfoBus.AllowDrop = True
        Me.pnInfoBus.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnInfoBus.Appearance.Options.UseBackColor = True
        Me.pnInfoBus.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnInfoBus.Controls.Add(Me.edEm_codcamp)
        Me.pnInfoBus.Controls.Add(Me.cbCodditt)
        Me.pnInfoBus.Controls.Add(Me.lbDitta)
        Me.pnInfoBus.Controls.Add(Me.cmdRiferimenti)
        Me.pnInfoBus.Controls.Add(Me.pnFitt)
        Me.pnInfoBus.Controls.Add(Me.pnTipo)
        Me.pnInfoBus.Controls.Add(Me.cbEm_tipork)
        Me.pnInfoBus.Controls.Add(Me.lbXx_codcamp)
        Me.pnInfoBus.Controls.Add(Me.lbXx_codoppo)
        Me.pnInfoBus.Controls.Add(Me.lbCampagna)
        Me.pnInfoBus.Controls.Add(Me.edEm_codoppo)
        Me.pnInfoBus.Controls.Add(Me.lbOppo)
        Me.pnInfoBus.Controls.Add(Me.lbXx_attivita)
        Me.pnInfoBus.Controls.Add(Me.edEm_codcrac)
        Me.pnInfoBus.Controls.Add(Me.lbAttivita)
        Me.pnInfoBus.Controls.Add(Me.lbBarra)
        Me.pnInfoBus.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnInfoBus.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnInfoBus.Location = New System.Drawing.Point(0, 0)
        Me.pnInfoBus.Name = "pnInfoBus"
        Me.pnInfoBus.NTSActiveTrasparency = True
        Me.pnInfoBus.Size = New System.Drawing.Size(796, 101)
        Me.pnInfoBus.TabIndex = 6
        Me.pnInfoBus.Text = "NtsPanel1"
        '
        'edEm_codcamp
        '
        Me.edEm_codcamp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edEm_codcamp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_codcamp.EditValue = "0"
        Me.edEm_codcamp.Location = New System.Drawing.Point(485, 52)
        Me.edEm_codcamp.Name = "edEm_codcamp"
        Me.edEm_codcamp.NTSDbField = ""
        Me.edEm_codcamp.NTSFormat = "0"
        Me.edEm_codcamp.NTSForzaVisZoom = False
        Me.edEm_codcamp.NTSOldValue = ""
        Me.edEm_codcamp.Properties.Appearance.Options.UseTextOptions = True
        Me.edEm_codcamp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEm_codcamp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_codcamp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_codcamp.Properties.AutoHeight = False
        Me.edEm_codcamp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEm_codcamp.Properties.MaxLength = 65536
        Me.edEm_codcamp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_codcamp.Size = New System.Drawing.Size(82, 20)
        Me.edEm_codcamp.TabIndex = 32
        '
        'cbCodditt
        '
        Me.cbCodditt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbCodditt.DataSource = Nothing
        Me.cbCodditt.DisplayMember = ""
        Me.cbCodditt.Location = New System.Drawing.Point(84, 6)
        Me.cbCodditt.Name = "cbCodditt"
        Me.cbCodditt.NTSDbField = ""
        Me.cbCodditt.Properties.AutoHeight = False
        Me.cbCodditt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbCodditt.Properties.DropDownRows = 30
        Me.cbCodditt.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbCodditt.SelectedValue = ""
        Me.cbCodditt.Size = New System.Drawing.Size(110, 20)
        Me.cbCodditt.TabIndex = 59
        Me.cbCodditt.ValueMember = ""
        '
        'lbDitta
        '
        Me.lbDitta.AutoSize = True
        Me.lbDitta.BackColor = System.Drawing.Color.Transparent
        Me.lbDitta.Location = New System.Drawing.Point(12, 9)
        Me.lbDitta.Name = "lbDitta"
        Me.lbDitta.NTSDbField = ""
        Me.lbDitta.Size = New System.Drawing.Size(29, 13)
        Me.lbDitta.TabIndex = 58
        Me.lbDitta.Text = "Ditta"
        Me.lbDitta.Tooltip = ""
        Me.lbDitta.UseMnemonic = False
        '
        'cmdRiferimenti
        '
        Me.cmdRiferimenti.ImagePath = ""
        Me.cmdRiferimenti.ImageText = ""
        Me.cmdRiferimenti.Location = New System.Drawing.Point(13, 72)
        Me.cmdRiferimenti.Name = "cmdRiferimenti"
        Me.cmdRiferimenti.NTSContextMenu = Nothing
        Me.cmdRiferimenti.Size = New System.Drawing.Size(65, 23)
        Me.cmdRiferimenti.TabIndex = 57
        Me.cmdRiferimenti.Text = "Collega a"
        '
        'pnFitt
        '
        Me.pnFitt.AllowDrop = True
        Me.pnFitt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnFitt.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFitt.Appearance.Options.UseBackColor = True
        Me.pnFitt.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFitt.Controls.Add(Me.lbCollega)
        Me.pnFitt.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFitt.Location = New System.Drawing.Point(84, 76)
        Me.pnFitt.Name = "pnFitt"
        Me.pnFitt.NTSActiveTrasparency = True
        Me.pnFitt.Size = New System.Drawing.Size(695, 15)
        Me.pnFitt.TabIndex = 56
        Me.pnFitt.Text = "NtsPanel1"
        '
        'lbCollega
        '
        Me.lbCollega.BackColor = System.Drawing.Color.Transparent
        Me.lbCollega.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbCollega.Location = New System.Drawing.Point(0, 0)
        Me.lbCollega.Name = "lbCollega"
        Me.lbCollega.NTSDbField = ""
        Me.lbCollega.Size = New System.Drawing.Size(695, 15)
        Me.lbCollega.TabIndex = 58
        Me.lbCollega.Text = "lbCollega"
        Me.lbCollega.Tooltip = ""
        Me.lbCollega.UseMnemonic = False
        '
        'pnTipo
        '
        Me.pnTipo.AllowDrop = True
        Me.pnTipo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnTipo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTipo.Appearance.Options.UseBackColor = True
        Me.pnTipo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTipo.Controls.Add(Me.pnDocu)
        Me.pnTipo.Controls.Add(Me.pnCS)
        Me.pnTipo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTipo.Location = New System.Drawing.Point(311, 4)
        Me.pnTipo.Name = "pnTipo"
        Me.pnTipo.NTSActiveTrasparency = True
        Me.pnTipo.Size = New System.Drawing.Size(468, 24)
        Me.pnTipo.TabIndex = 51
        Me.pnTipo.Text = "NtsPanel1"
        '
        'pnDocu
        '
        Me.pnDocu.AllowDrop = True
        Me.pnDocu.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDocu.Appearance.Options.UseBackColor = True
        Me.pnDocu.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDocu.Controls.Add(Me.lbXx_anno)
        Me.pnDocu.Controls.Add(Me.lbXx_serie)
        Me.pnDocu.Controls.Add(Me.edEm_serie)
        Me.pnDocu.Controls.Add(Me.edEm_numrata)
        Me.pnDocu.Controls.Add(Me.lbXx_numrata)
        Me.pnDocu.Controls.Add(Me.edEm_numord)
        Me.pnDocu.Controls.Add(Me.lbXx_numord)
        Me.pnDocu.Controls.Add(Me.lbXx_vers)
        Me.pnDocu.Controls.Add(Me.edEm_vers)
        Me.pnDocu.Controls.Add(Me.edEm_anno)
        Me.pnDocu.Controls.Add(Me.lbXx_offerta)
        Me.pnDocu.Controls.Add(Me.lbXx_descs)
        Me.pnDocu.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDocu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnDocu.Location = New System.Drawing.Point(132, 0)
        Me.pnDocu.Name = "pnDocu"
        Me.pnDocu.NTSActiveTrasparency = True
        Me.pnDocu.Size = New System.Drawing.Size(336, 24)
        Me.pnDocu.TabIndex = 50
        Me.pnDocu.Text = "NtsPanel1"
        '
        'lbXx_anno
        '
        Me.lbXx_anno.AutoSize = True
        Me.lbXx_anno.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_anno.Location = New System.Drawing.Point(3, 5)
        Me.lbXx_anno.Name = "lbXx_anno"
        Me.lbXx_anno.NTSDbField = ""
        Me.lbXx_anno.Size = New System.Drawing.Size(32, 13)
        Me.lbXx_anno.TabIndex = 21
        Me.lbXx_anno.Text = "Anno"
        Me.lbXx_anno.Tooltip = ""
        Me.lbXx_anno.UseMnemonic = False
        '
        'lbXx_serie
        '
        Me.lbXx_serie.AutoSize = True
        Me.lbXx_serie.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_serie.Location = New System.Drawing.Point(87, 5)
        Me.lbXx_serie.Name = "lbXx_serie"
        Me.lbXx_serie.NTSDbField = ""
        Me.lbXx_serie.Size = New System.Drawing.Size(31, 13)
        Me.lbXx_serie.TabIndex = 23
        Me.lbXx_serie.Text = "Serie"
        Me.lbXx_serie.Tooltip = ""
        Me.lbXx_serie.UseMnemonic = False
        '
        'edEm_serie
        '
        Me.edEm_serie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_serie.EditValue = ""
        Me.edEm_serie.Location = New System.Drawing.Point(118, 2)
        Me.edEm_serie.Name = "edEm_serie"
        Me.edEm_serie.NTSDbField = ""
        Me.edEm_serie.NTSForzaVisZoom = False
        Me.edEm_serie.NTSOldValue = ""
        Me.edEm_serie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_serie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_serie.Properties.AutoHeight = False
        Me.edEm_serie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEm_serie.Properties.MaxLength = 65536
        Me.edEm_serie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_serie.Size = New System.Drawing.Size(45, 20)
        Me.edEm_serie.TabIndex = 17
        '
        'edEm_numrata
        '
        Me.edEm_numrata.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_numrata.EditValue = "0"
        Me.edEm_numrata.Location = New System.Drawing.Point(390, 2)
        Me.edEm_numrata.Name = "edEm_numrata"
        Me.edEm_numrata.NTSDbField = ""
        Me.edEm_numrata.NTSFormat = "0"
        Me.edEm_numrata.NTSForzaVisZoom = False
        Me.edEm_numrata.NTSOldValue = ""
        Me.edEm_numrata.Properties.Appearance.Options.UseTextOptions = True
        Me.edEm_numrata.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEm_numrata.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_numrata.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_numrata.Properties.AutoHeight = False
        Me.edEm_numrata.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEm_numrata.Properties.MaxLength = 65536
        Me.edEm_numrata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_numrata.Size = New System.Drawing.Size(50, 20)
        Me.edEm_numrata.TabIndex = 42
        '
        'lbXx_numrata
        '
        Me.lbXx_numrata.AutoSize = True
        Me.lbXx_numrata.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_numrata.Location = New System.Drawing.Point(357, 5)
        Me.lbXx_numrata.Name = "lbXx_numrata"
        Me.lbXx_numrata.NTSDbField = ""
        Me.lbXx_numrata.Size = New System.Drawing.Size(30, 13)
        Me.lbXx_numrata.TabIndex = 43
        Me.lbXx_numrata.Text = "Rata"
        Me.lbXx_numrata.Tooltip = ""
        Me.lbXx_numrata.UseMnemonic = False
        '
        'edEm_numord
        '
        Me.edEm_numord.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_numord.EditValue = "0"
        Me.edEm_numord.Location = New System.Drawing.Point(197, 2)
        Me.edEm_numord.Name = "edEm_numord"
        Me.edEm_numord.NTSDbField = ""
        Me.edEm_numord.NTSFormat = "0"
        Me.edEm_numord.NTSForzaVisZoom = False
        Me.edEm_numord.NTSOldValue = ""
        Me.edEm_numord.Properties.Appearance.Options.UseTextOptions = True
        Me.edEm_numord.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEm_numord.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_numord.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_numord.Properties.AutoHeight = False
        Me.edEm_numord.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEm_numord.Properties.MaxLength = 65536
        Me.edEm_numord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_numord.Size = New System.Drawing.Size(65, 20)
        Me.edEm_numord.TabIndex = 18
        '
        'lbXx_numord
        '
        Me.lbXx_numord.AutoSize = True
        Me.lbXx_numord.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_numord.Location = New System.Drawing.Point(163, 5)
        Me.lbXx_numord.Name = "lbXx_numord"
        Me.lbXx_numord.NTSDbField = ""
        Me.lbXx_numord.Size = New System.Drawing.Size(32, 13)
        Me.lbXx_numord.TabIndex = 22
        Me.lbXx_numord.Text = "Num."
        Me.lbXx_numord.Tooltip = ""
        Me.lbXx_numord.UseMnemonic = False
        '
        'lbXx_vers
        '
        Me.lbXx_vers.AutoSize = True
        Me.lbXx_vers.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_vers.Location = New System.Drawing.Point(266, 5)
        Me.lbXx_vers.Name = "lbXx_vers"
        Me.lbXx_vers.NTSDbField = ""
        Me.lbXx_vers.Size = New System.Drawing.Size(31, 13)
        Me.lbXx_vers.TabIndex = 24
        Me.lbXx_vers.Text = "Vers."
        Me.lbXx_vers.Tooltip = ""
        Me.lbXx_vers.UseMnemonic = False
        '
        'edEm_vers
        '
        Me.edEm_vers.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_vers.EditValue = "0"
        Me.edEm_vers.Location = New System.Drawing.Point(299, 2)
        Me.edEm_vers.Name = "edEm_vers"
        Me.edEm_vers.NTSDbField = ""
        Me.edEm_vers.NTSFormat = "0"
        Me.edEm_vers.NTSForzaVisZoom = False
        Me.edEm_vers.NTSOldValue = ""
        Me.edEm_vers.Properties.Appearance.Options.UseTextOptions = True
        Me.edEm_vers.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEm_vers.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_vers.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_vers.Properties.AutoHeight = False
        Me.edEm_vers.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEm_vers.Properties.MaxLength = 65536
        Me.edEm_vers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_vers.Size = New System.Drawing.Size(46, 20)
        Me.edEm_vers.TabIndex = 19
        '
        'edEm_anno
        '
        Me.edEm_anno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_anno.EditValue = "0"
        Me.edEm_anno.Location = New System.Drawing.Point(37, 2)
        Me.edEm_anno.Name = "edEm_anno"
        Me.edEm_anno.NTSDbField = ""
        Me.edEm_anno.NTSFormat = "0"
        Me.edEm_anno.NTSForzaVisZoom = False
        Me.edEm_anno.NTSOldValue = ""
        Me.edEm_anno.Properties.Appearance.Options.UseTextOptions = True
        Me.edEm_anno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEm_anno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_anno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_anno.Properties.AutoHeight = False
        Me.edEm_anno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEm_anno.Properties.MaxLength = 65536
        Me.edEm_anno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_anno.Size = New System.Drawing.Size(49, 20)
        Me.edEm_anno.TabIndex = 15
        '
        'lbXx_offerta
        '
        Me.lbXx_offerta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_offerta.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_offerta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_offerta.Location = New System.Drawing.Point(351, 2)
        Me.lbXx_offerta.Name = "lbXx_offerta"
        Me.lbXx_offerta.NTSDbField = ""
        Me.lbXx_offerta.Size = New System.Drawing.Size(0, 20)
        Me.lbXx_offerta.TabIndex = 26
        Me.lbXx_offerta.Tooltip = ""
        Me.lbXx_offerta.UseMnemonic = False
        '
        'lbXx_descs
        '
        Me.lbXx_descs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_descs.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_descs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_descs.Location = New System.Drawing.Point(6, 2)
        Me.lbXx_descs.Name = "lbXx_descs"
        Me.lbXx_descs.NTSDbField = ""
        Me.lbXx_descs.Size = New System.Drawing.Size(324, 20)
        Me.lbXx_descs.TabIndex = 48
        Me.lbXx_descs.Tooltip = ""
        Me.lbXx_descs.UseMnemonic = False
        '
        'pnCS
        '
        Me.pnCS.AllowDrop = True
        Me.pnCS.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCS.Appearance.Options.UseBackColor = True
        Me.pnCS.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCS.Controls.Add(Me.edEm_numcontr)
        Me.pnCS.Controls.Add(Me.lbXx_codchia)
        Me.pnCS.Controls.Add(Me.lbXx_numcontr)
        Me.pnCS.Controls.Add(Me.edEm_codchia)
        Me.pnCS.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCS.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnCS.Location = New System.Drawing.Point(0, 0)
        Me.pnCS.Name = "pnCS"
        Me.pnCS.NTSActiveTrasparency = True
        Me.pnCS.Size = New System.Drawing.Size(132, 24)
        Me.pnCS.TabIndex = 49
        Me.pnCS.Text = "NtsPanel1"
        '
        'edEm_numcontr
        '
        Me.edEm_numcontr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_numcontr.EditValue = "0"
        Me.edEm_numcontr.Location = New System.Drawing.Point(60, 2)
        Me.edEm_numcontr.Name = "edEm_numcontr"
        Me.edEm_numcontr.NTSDbField = ""
        Me.edEm_numcontr.NTSFormat = "0"
        Me.edEm_numcontr.NTSForzaVisZoom = False
        Me.edEm_numcontr.NTSOldValue = ""
        Me.edEm_numcontr.Properties.Appearance.Options.UseTextOptions = True
        Me.edEm_numcontr.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEm_numcontr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_numcontr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_numcontr.Properties.AutoHeight = False
        Me.edEm_numcontr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEm_numcontr.Properties.MaxLength = 65536
        Me.edEm_numcontr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_numcontr.Size = New System.Drawing.Size(70, 20)
        Me.edEm_numcontr.TabIndex = 46
        '
        'lbXx_codchia
        '
        Me.lbXx_codchia.AutoSize = True
        Me.lbXx_codchia.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codchia.Location = New System.Drawing.Point(3, 5)
        Me.lbXx_codchia.Name = "lbXx_codchia"
        Me.lbXx_codchia.NTSDbField = ""
        Me.lbXx_codchia.Size = New System.Drawing.Size(51, 13)
        Me.lbXx_codchia.TabIndex = 45
        Me.lbXx_codchia.Text = "Chiamata"
        Me.lbXx_codchia.Tooltip = ""
        Me.lbXx_codchia.UseMnemonic = False
        '
        'lbXx_numcontr
        '
        Me.lbXx_numcontr.AutoSize = True
        Me.lbXx_numcontr.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_numcontr.Location = New System.Drawing.Point(3, 5)
        Me.lbXx_numcontr.Name = "lbXx_numcontr"
        Me.lbXx_numcontr.NTSDbField = ""
        Me.lbXx_numcontr.Size = New System.Drawing.Size(50, 13)
        Me.lbXx_numcontr.TabIndex = 47
        Me.lbXx_numcontr.Text = "Contratto"
        Me.lbXx_numcontr.Tooltip = ""
        Me.lbXx_numcontr.UseMnemonic = False
        '
        'edEm_codchia
        '
        Me.edEm_codchia.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_codchia.EditValue = "0"
        Me.edEm_codchia.Location = New System.Drawing.Point(60, 2)
        Me.edEm_codchia.Name = "edEm_codchia"
        Me.edEm_codchia.NTSDbField = ""
        Me.edEm_codchia.NTSFormat = "0"
        Me.edEm_codchia.NTSForzaVisZoom = False
        Me.edEm_codchia.NTSOldValue = ""
        Me.edEm_codchia.Properties.Appearance.Options.UseTextOptions = True
        Me.edEm_codchia.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEm_codchia.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_codchia.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_codchia.Properties.AutoHeight = False
        Me.edEm_codchia.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEm_codchia.Properties.MaxLength = 65536
        Me.edEm_codchia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_codchia.Size = New System.Drawing.Size(70, 20)
        Me.edEm_codchia.TabIndex = 44
        '
        'cbEm_tipork
        '
        Me.cbEm_tipork.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEm_tipork.DataSource = Nothing
        Me.cbEm_tipork.DisplayMember = ""
        Me.cbEm_tipork.Location = New System.Drawing.Point(199, 6)
        Me.cbEm_tipork.Name = "cbEm_tipork"
        Me.cbEm_tipork.NTSDbField = ""
        Me.cbEm_tipork.Properties.AutoHeight = False
        Me.cbEm_tipork.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEm_tipork.Properties.DropDownRows = 30
        Me.cbEm_tipork.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEm_tipork.SelectedValue = ""
        Me.cbEm_tipork.Size = New System.Drawing.Size(110, 20)
        Me.cbEm_tipork.TabIndex = 34
        Me.cbEm_tipork.ValueMember = ""
        '
        'lbXx_codcamp
        '
        Me.lbXx_codcamp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_codcamp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcamp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcamp.Location = New System.Drawing.Point(569, 52)
        Me.lbXx_codcamp.Name = "lbXx_codcamp"
        Me.lbXx_codcamp.NTSDbField = ""
        Me.lbXx_codcamp.Size = New System.Drawing.Size(208, 20)
        Me.lbXx_codcamp.TabIndex = 33
        Me.lbXx_codcamp.Tooltip = ""
        Me.lbXx_codcamp.UseMnemonic = False
        '
        'lbXx_codoppo
        '
        Me.lbXx_codoppo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_codoppo.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codoppo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codoppo.Location = New System.Drawing.Point(169, 52)
        Me.lbXx_codoppo.Name = "lbXx_codoppo"
        Me.lbXx_codoppo.NTSDbField = ""
        Me.lbXx_codoppo.Size = New System.Drawing.Size(246, 20)
        Me.lbXx_codoppo.TabIndex = 33
        Me.lbXx_codoppo.Tooltip = ""
        Me.lbXx_codoppo.UseMnemonic = False
        '
        'lbCampagna
        '
        Me.lbCampagna.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCampagna.BackColor = System.Drawing.Color.Transparent
        Me.lbCampagna.Location = New System.Drawing.Point(421, 55)
        Me.lbCampagna.Name = "lbCampagna"
        Me.lbCampagna.NTSDbField = ""
        Me.lbCampagna.Size = New System.Drawing.Size(65, 13)
        Me.lbCampagna.TabIndex = 31
        Me.lbCampagna.Text = "Campagna"
        Me.lbCampagna.Tooltip = ""
        Me.lbCampagna.UseMnemonic = False
        '
        'edEm_codoppo
        '
        Me.edEm_codoppo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_codoppo.EditValue = "0"
        Me.edEm_codoppo.Location = New System.Drawing.Point(84, 52)
        Me.edEm_codoppo.Name = "edEm_codoppo"
        Me.edEm_codoppo.NTSDbField = ""
        Me.edEm_codoppo.NTSFormat = "0"
        Me.edEm_codoppo.NTSForzaVisZoom = False
        Me.edEm_codoppo.NTSOldValue = ""
        Me.edEm_codoppo.Properties.Appearance.Options.UseTextOptions = True
        Me.edEm_codoppo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEm_codoppo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_codoppo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_codoppo.Properties.AutoHeight = False
        Me.edEm_codoppo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEm_codoppo.Properties.MaxLength = 65536
        Me.edEm_codoppo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_codoppo.Size = New System.Drawing.Size(82, 20)
        Me.edEm_codoppo.TabIndex = 32
        '
        'lbOppo
        '
        Me.lbOppo.AutoSize = True
        Me.lbOppo.BackColor = System.Drawing.Color.Transparent
        Me.lbOppo.Location = New System.Drawing.Point(12, 55)
        Me.lbOppo.Name = "lbOppo"
        Me.lbOppo.NTSDbField = ""
        Me.lbOppo.Size = New System.Drawing.Size(62, 13)
        Me.lbOppo.TabIndex = 31
        Me.lbOppo.Text = "Opportunità"
        Me.lbOppo.Tooltip = ""
        Me.lbOppo.UseMnemonic = False
        '
        'lbXx_attivita
        '
        Me.lbXx_attivita.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_attivita.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_attivita.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_attivita.Location = New System.Drawing.Point(169, 29)
        Me.lbXx_attivita.Name = "lbXx_attivita"
        Me.lbXx_attivita.NTSDbField = ""
        Me.lbXx_attivita.Size = New System.Drawing.Size(608, 20)
        Me.lbXx_attivita.TabIndex = 29
        Me.lbXx_attivita.Tooltip = ""
        Me.lbXx_attivita.UseMnemonic = False
        '
        'edEm_codcrac
        '
        Me.edEm_codcrac.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_codcrac.EditValue = "0"
        Me.edEm_codcrac.Location = New System.Drawing.Point(84, 29)
        Me.edEm_codcrac.Name = "edEm_codcrac"
        Me.edEm_codcrac.NTSDbField = ""
        Me.edEm_codcrac.NTSFormat = "0"
        Me.edEm_codcrac.NTSForzaVisZoom = False
        Me.edEm_codcrac.NTSOldValue = ""
        Me.edEm_codcrac.Properties.Appearance.Options.UseTextOptions = True
        Me.edEm_codcrac.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEm_codcrac.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_codcrac.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_codcrac.Properties.AutoHeight = False
        Me.edEm_codcrac.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEm_codcrac.Properties.MaxLength = 65536
        Me.edEm_codcrac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_codcrac.Size = New System.Drawing.Size(82, 20)
        Me.edEm_codcrac.TabIndex = 28
        '
        'lbAttivita
        '
        Me.lbAttivita.AutoSize = True
        Me.lbAttivita.BackColor = System.Drawing.Color.Transparent
        Me.lbAttivita.Location = New System.Drawing.Point(12, 32)
        Me.lbAttivita.Name = "lbAttivita"
        Me.lbAttivita.NTSDbField = ""
        Me.lbAttivita.Size = New System.Drawing.Size(39, 13)
        Me.lbAttivita.TabIndex = 27
        Me.lbAttivita.Text = "Attività"
        Me.lbAttivita.Tooltip = ""
        Me.lbAttivita.UseMnemonic = False
        '
        'lbBarra
        '
        Me.lbBarra.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbBarra.BackColor = System.Drawing.Color.Transparent
        Me.lbBarra.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbBarra.Location = New System.Drawing.Point(9, 2)
        Me.lbBarra.Name = "lbBarra"
        Me.lbBarra.NTSDbField = ""
        Me.lbBarra.Size = New System.Drawing.Size(772, 97)
        Me.lbBarra.TabIndex = 30
        Me.lbBarra.Tooltip = ""
        Me.lbBarra.UseMnemonic = False
        '
        'pnInfo
        '
        Me.pnInfo.AllowDrop = True
        Me.pnInfo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnInfo.Appearance.Options.UseBackColor = True
        Me.pnInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnInfo.Controls.Add(Me.lbAutoComp)
        Me.pnInfo.Controls.Add(Me.lbPerContoDi)
        Me.pnInfo.Controls.Add(Me.cbEm_indrisp)
        Me.pnInfo.Controls.Add(Me.pnDest)
        Me.pnInfo.Controls.Add(Me.cmdCcn)
        Me.pnInfo.Controls.Add(Me.cmdCc)
        Me.pnInfo.Controls.Add(Me.cmdA)
        Me.pnInfo.Controls.Add(Me.lbNotifica)
        Me.pnInfo.Controls.Add(Me.lbOggetto)
        Me.pnInfo.Controls.Add(Me.cbEm_mitt)
        Me.pnInfo.Controls.Add(Me.cmdAllegati)
        Me.pnInfo.Controls.Add(Me.ckEm_richric)
        Me.pnInfo.Controls.Add(Me.ckEm_prior)
        Me.pnInfo.Controls.Add(Me.pnAllegati)
        Me.pnInfo.Controls.Add(Me.lbXx_nomemitt)
        Me.pnInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnInfo.Location = New System.Drawing.Point(2, 32)
        Me.pnInfo.Name = "pnInfo"
        Me.pnInfo.NTSActiveTrasparency = True
        Me.pnInfo.Size = New System.Drawing.Size(796, 140)
        Me.pnInfo.TabIndex = 6
        '
        'lbAutoComp
        '
        Me.lbAutoComp.AutoSize = True
        Me.lbAutoComp.BackColor = System.Drawing.Color.Transparent
        Me.lbAutoComp.Location = New System.Drawing.Point(4, 7)
        Me.lbAutoComp.Name = "lbAutoComp"
        Me.lbAutoComp.NTSDbField = ""
        Me.lbAutoComp.Size = New System.Drawing.Size(0, 13)
        Me.lbAutoComp.TabIndex = 0
        Me.lbAutoComp.Tooltip = ""
        Me.lbAutoComp.UseMnemonic = False
        Me.lbAutoComp.Visible = False
        '
        'lbPerContoDi
        '
        Me.lbPerContoDi.AutoSize = True
        Me.lbPerContoDi.BackColor = System.Drawing.Color.Transparent
        Me.lbPerContoDi.Location = New System.Drawing.Point(298, 9)
        Me.lbPerContoDi.Name = "lbPerContoDi"
        Me.lbPerContoDi.NTSDbField = ""
        Me.lbPerContoDi.Size = New System.Drawing.Size(64, 13)
        Me.lbPerContoDi.TabIndex = 30
        Me.lbPerContoDi.Text = "Per conto di"
        Me.lbPerContoDi.Tooltip = ""
        Me.lbPerContoDi.UseMnemonic = False
        '
        'cbEm_indrisp
        '
        Me.cbEm_indrisp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEm_indrisp.DataSource = Nothing
        Me.cbEm_indrisp.DisplayMember = ""
        Me.cbEm_indrisp.Location = New System.Drawing.Point(362, 6)
        Me.cbEm_indrisp.Name = "cbEm_indrisp"
        Me.cbEm_indrisp.NTSDbField = ""
        Me.cbEm_indrisp.Properties.AutoHeight = False
        Me.cbEm_indrisp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEm_indrisp.Properties.DropDownRows = 30
        Me.cbEm_indrisp.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEm_indrisp.SelectedValue = ""
        Me.cbEm_indrisp.Size = New System.Drawing.Size(156, 20)
        Me.cbEm_indrisp.TabIndex = 29
        Me.cbEm_indrisp.ValueMember = ""
        '
        'pnDest
        '
        Me.pnDest.AllowDrop = True
        Me.pnDest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnDest.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDest.Appearance.Options.UseBackColor = True
        Me.pnDest.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDest.Controls.Add(Me.edCcn)
        Me.pnDest.Controls.Add(Me.edEm_oggetto)
        Me.pnDest.Controls.Add(Me.edA)
        Me.pnDest.Controls.Add(Me.edCc)
        Me.pnDest.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDest.Location = New System.Drawing.Point(66, 27)
        Me.pnDest.Name = "pnDest"
        Me.pnDest.NTSActiveTrasparency = True
        Me.pnDest.Size = New System.Drawing.Size(716, 88)
        Me.pnDest.TabIndex = 27
        Me.pnDest.Text = "NtsPanel1"
        '
        'edCcn
        '
        Me.edCcn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edCcn.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCcn.EditValue = ""
        Me.edCcn.Location = New System.Drawing.Point(4, 45)
        Me.edCcn.Name = "edCcn"
        Me.edCcn.NTSDbField = ""
        Me.edCcn.NTSForzaVisZoom = False
        Me.edCcn.NTSOldValue = ""
        Me.edCcn.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCcn.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCcn.Properties.AutoHeight = False
        Me.edCcn.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCcn.Properties.MaxLength = 65536
        Me.edCcn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCcn.Size = New System.Drawing.Size(711, 20)
        Me.edCcn.TabIndex = 16
        '
        'edEm_oggetto
        '
        Me.edEm_oggetto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edEm_oggetto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_oggetto.EditValue = ""
        Me.edEm_oggetto.Location = New System.Drawing.Point(4, 67)
        Me.edEm_oggetto.Name = "edEm_oggetto"
        Me.edEm_oggetto.NTSDbField = ""
        Me.edEm_oggetto.NTSForzaVisZoom = False
        Me.edEm_oggetto.NTSOldValue = ""
        Me.edEm_oggetto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_oggetto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_oggetto.Properties.AutoHeight = False
        Me.edEm_oggetto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edEm_oggetto.Properties.MaxLength = 65536
        Me.edEm_oggetto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_oggetto.Size = New System.Drawing.Size(711, 20)
        Me.edEm_oggetto.TabIndex = 22
        '
        'edA
        '
        Me.edA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edA.Cursor = System.Windows.Forms.Cursors.Default
        Me.edA.EditValue = ""
        Me.edA.Location = New System.Drawing.Point(4, 1)
        Me.edA.Name = "edA"
        Me.edA.NTSDbField = ""
        Me.edA.NTSForzaVisZoom = False
        Me.edA.NTSOldValue = ""
        Me.edA.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edA.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edA.Properties.AutoHeight = False
        Me.edA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edA.Properties.MaxLength = 65536
        Me.edA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edA.Size = New System.Drawing.Size(711, 20)
        Me.edA.TabIndex = 14
        '
        'edCc
        '
        Me.edCc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edCc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCc.EditValue = ""
        Me.edCc.Location = New System.Drawing.Point(4, 23)
        Me.edCc.Name = "edCc"
        Me.edCc.NTSDbField = ""
        Me.edCc.NTSForzaVisZoom = False
        Me.edCc.NTSOldValue = ""
        Me.edCc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCc.Properties.AutoHeight = False
        Me.edCc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.edCc.Properties.MaxLength = 65536
        Me.edCc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCc.Size = New System.Drawing.Size(711, 20)
        Me.edCc.TabIndex = 15
        '
        'cmdCcn
        '
        Me.cmdCcn.ImagePath = ""
        Me.cmdCcn.ImageText = ""
        Me.cmdCcn.Location = New System.Drawing.Point(9, 73)
        Me.cmdCcn.Name = "cmdCcn"
        Me.cmdCcn.NTSContextMenu = Nothing
        Me.cmdCcn.Size = New System.Drawing.Size(55, 20)
        Me.cmdCcn.TabIndex = 26
        Me.cmdCcn.Text = "Ccn:"
        '
        'cmdCc
        '
        Me.cmdCc.ImagePath = ""
        Me.cmdCc.ImageText = ""
        Me.cmdCc.Location = New System.Drawing.Point(9, 51)
        Me.cmdCc.Name = "cmdCc"
        Me.cmdCc.NTSContextMenu = Nothing
        Me.cmdCc.Size = New System.Drawing.Size(55, 20)
        Me.cmdCc.TabIndex = 25
        Me.cmdCc.Text = "Cc:"
        '
        'cmdA
        '
        Me.cmdA.ImagePath = ""
        Me.cmdA.ImageText = ""
        Me.cmdA.Location = New System.Drawing.Point(9, 29)
        Me.cmdA.Name = "cmdA"
        Me.cmdA.NTSContextMenu = Nothing
        Me.cmdA.Size = New System.Drawing.Size(55, 20)
        Me.cmdA.TabIndex = 24
        Me.cmdA.Text = "A:"
        '
        'lbNotifica
        '
        Me.lbNotifica.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbNotifica.AutoSize = True
        Me.lbNotifica.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbNotifica.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbNotifica.Location = New System.Drawing.Point(510, 9)
        Me.lbNotifica.Name = "lbNotifica"
        Me.lbNotifica.NTSDbField = ""
        Me.lbNotifica.Size = New System.Drawing.Size(81, 15)
        Me.lbNotifica.TabIndex = 23
        Me.lbNotifica.Text = "Notifica evento"
        Me.lbNotifica.Tooltip = ""
        Me.lbNotifica.UseMnemonic = False
        Me.lbNotifica.Visible = False
        '
        'lbOggetto
        '
        Me.lbOggetto.AutoSize = True
        Me.lbOggetto.BackColor = System.Drawing.Color.Transparent
        Me.lbOggetto.Location = New System.Drawing.Point(12, 98)
        Me.lbOggetto.Name = "lbOggetto"
        Me.lbOggetto.NTSDbField = ""
        Me.lbOggetto.Size = New System.Drawing.Size(48, 13)
        Me.lbOggetto.TabIndex = 21
        Me.lbOggetto.Text = "Oggetto:"
        Me.lbOggetto.Tooltip = ""
        Me.lbOggetto.UseMnemonic = False
        '
        'cbEm_mitt
        '
        Me.cbEm_mitt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEm_mitt.DataSource = Nothing
        Me.cbEm_mitt.DisplayMember = ""
        Me.cbEm_mitt.Location = New System.Drawing.Point(70, 6)
        Me.cbEm_mitt.Name = "cbEm_mitt"
        Me.cbEm_mitt.NTSDbField = ""
        Me.cbEm_mitt.Properties.AutoHeight = False
        Me.cbEm_mitt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEm_mitt.Properties.DropDownRows = 30
        Me.cbEm_mitt.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEm_mitt.SelectedValue = ""
        Me.cbEm_mitt.Size = New System.Drawing.Size(228, 20)
        Me.cbEm_mitt.TabIndex = 20
        Me.cbEm_mitt.ValueMember = ""
        '
        'cmdAllegati
        '
        Me.cmdAllegati.ImagePath = ""
        Me.cmdAllegati.ImageText = ""
        Me.cmdAllegati.Location = New System.Drawing.Point(9, 116)
        Me.cmdAllegati.Name = "cmdAllegati"
        Me.cmdAllegati.NTSContextMenu = Nothing
        Me.cmdAllegati.Size = New System.Drawing.Size(60, 22)
        Me.cmdAllegati.TabIndex = 19
        Me.cmdAllegati.Text = "Allegati:"
        '
        'ckEm_richric
        '
        Me.ckEm_richric.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ckEm_richric.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEm_richric.Location = New System.Drawing.Point(678, 7)
        Me.ckEm_richric.Name = "ckEm_richric"
        Me.ckEm_richric.NTSCheckValue = "S"
        Me.ckEm_richric.NTSUnCheckValue = "N"
        Me.ckEm_richric.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEm_richric.Properties.Appearance.Options.UseBackColor = True
        Me.ckEm_richric.Properties.AutoHeight = False
        Me.ckEm_richric.Properties.Caption = "Notifica di lettura"
        Me.ckEm_richric.Size = New System.Drawing.Size(109, 19)
        Me.ckEm_richric.TabIndex = 18
        '
        'ckEm_prior
        '
        Me.ckEm_prior.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ckEm_prior.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEm_prior.Location = New System.Drawing.Point(592, 7)
        Me.ckEm_prior.Name = "ckEm_prior"
        Me.ckEm_prior.NTSCheckValue = "S"
        Me.ckEm_prior.NTSUnCheckValue = "N"
        Me.ckEm_prior.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEm_prior.Properties.Appearance.Options.UseBackColor = True
        Me.ckEm_prior.Properties.AutoHeight = False
        Me.ckEm_prior.Properties.Caption = "Priorità alta"
        Me.ckEm_prior.Size = New System.Drawing.Size(85, 19)
        Me.ckEm_prior.TabIndex = 17
        '
        'pnAllegati
        '
        Me.pnAllegati.AllowDrop = True
        Me.pnAllegati.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnAllegati.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAllegati.Appearance.Options.UseBackColor = True
        Me.pnAllegati.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAllegati.Controls.Add(Me.lbAllegati)
        Me.pnAllegati.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAllegati.Location = New System.Drawing.Point(70, 117)
        Me.pnAllegati.Name = "pnAllegati"
        Me.pnAllegati.NTSActiveTrasparency = True
        Me.pnAllegati.Size = New System.Drawing.Size(712, 20)
        Me.pnAllegati.TabIndex = 13
        Me.pnAllegati.Text = "NtsPanel1"
        '
        'lbAllegati
        '
        Me.lbAllegati.BackColor = System.Drawing.Color.Transparent
        Me.lbAllegati.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbAllegati.Location = New System.Drawing.Point(0, 0)
        Me.lbAllegati.Name = "lbAllegati"
        Me.lbAllegati.NTSDbField = ""
        Me.lbAllegati.Size = New System.Drawing.Size(712, 20)
        Me.lbAllegati.TabIndex = 59
        Me.lbAllegati.Text = "lbAllegati"
        Me.lbAllegati.Tooltip = ""
        Me.lbAllegati.UseMnemonic = False
        '
        'lbXx_nomemitt
        '
        Me.lbXx_nomemitt.AutoSize = True
        Me.lbXx_nomemitt.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_nomemitt.Location = New System.Drawing.Point(12, 9)
        Me.lbXx_nomemitt.Name = "lbXx_nomemitt"
        Me.lbXx_nomemitt.NTSDbField = ""
        Me.lbXx_nomemitt.Size = New System.Drawing.Size(24, 13)
        Me.lbXx_nomemitt.TabIndex = 0
        Me.lbXx_nomemitt.Text = "Da:"
        Me.lbXx_nomemitt.Tooltip = ""
        Me.lbXx_nomemitt.UseMnemonic = False
        '
        'pnToolbar
        '
        Me.pnToolbar.AllowDrop = True
        Me.pnToolbar.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnToolbar.Appearance.Options.UseBackColor = True
        Me.pnToolbar.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnToolbar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnToolbar.Location = New System.Drawing.Point(2, 2)
        Me.pnToolbar.Name = "pnToolbar"
        Me.pnToolbar.NTSActiveTrasparency = True
        Me.pnToolbar.Size = New System.Drawing.Size(796, 30)
        Me.pnToolbar.TabIndex = 31
        Me.pnToolbar.Text = "NtsPanel1"
        '
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me.pnToolbar
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbGuida, Me.tlbEsci, Me.tlbGestFile, Me.tlbGestContatti, Me.tlbApriFile, Me.tlbTogliFile, Me.tlbModificaContatto, Me.tlbInviaAContatto, Me.tlbZoom, Me.tlbInvia, Me.tlbStrumenti, Me.tlbHtml, Me.tlbSalva, Me.tlbGestRiferimenti, Me.tlbRimuovi})
        Me.NtsBarManager1.MaxItemId = 30
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInvia), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbGestContatti, False), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbGestFile, False), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbGestRiferimenti, False)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbInvia
        '
        Me.tlbInvia.Caption = "Invia"
        Me.tlbInvia.Glyph = CType(resources.GetObject("tlbInvia.Glyph"), System.Drawing.Image)
        Me.tlbInvia.GlyphPath = ""
        Me.tlbInvia.Hint = "Invia"
        Me.tlbInvia.Id = 24
        Me.tlbInvia.Name = "tlbInvia"
        Me.tlbInvia.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.GlyphPath = ""
        Me.tlbSalva.Hint = "Salva nelle bozze"
        Me.tlbSalva.Id = 27
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Hint = "Zoom"
        Me.tlbZoom.Id = 23
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Hint = "Opzioni"
        Me.tlbStrumenti.Id = 25
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbHtml)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbHtml
        '
        Me.tlbHtml.Caption = "Messaggio HTML"
        Me.tlbHtml.GlyphPath = ""
        Me.tlbHtml.Id = 26
        Me.tlbHtml.Name = "tlbHtml"
        Me.tlbHtml.NTSIsCheckBox = True
        Me.tlbHtml.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Hint = "Guida"
        Me.tlbGuida.Id = 8
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Hint = "Esci"
        Me.tlbEsci.Id = 9
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'tlbGestContatti
        '
        Me.tlbGestContatti.Caption = "Gestione Contatti"
        Me.tlbGestContatti.GlyphPath = ""
        Me.tlbGestContatti.Id = 16
        Me.tlbGestContatti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbModificaContatto), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInviaAContatto)})
        Me.tlbGestContatti.Name = "tlbGestContatti"
        Me.tlbGestContatti.Visible = False
        '
        'tlbModificaContatto
        '
        Me.tlbModificaContatto.Caption = "Modifica"
        Me.tlbModificaContatto.GlyphPath = ""
        Me.tlbModificaContatto.Id = 19
        Me.tlbModificaContatto.Name = "tlbModificaContatto"
        Me.tlbModificaContatto.Visible = True
        '
        'tlbInviaAContatto
        '
        Me.tlbInviaAContatto.Caption = "Invia e-mail"
        Me.tlbInviaAContatto.GlyphPath = ""
        Me.tlbInviaAContatto.Id = 20
        Me.tlbInviaAContatto.Name = "tlbInviaAContatto"
        Me.tlbInviaAContatto.Visible = True
        '
        'tlbGestFile
        '
        Me.tlbGestFile.Caption = "Gestione File"
        Me.tlbGestFile.GlyphPath = ""
        Me.tlbGestFile.Id = 15
        Me.tlbGestFile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriFile), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbTogliFile)})
        Me.tlbGestFile.Name = "tlbGestFile"
        Me.tlbGestFile.Visible = False
        '
        'tlbApriFile
        '
        Me.tlbApriFile.Caption = "Apri"
        Me.tlbApriFile.GlyphPath = ""
        Me.tlbApriFile.Id = 17
        Me.tlbApriFile.Name = "tlbApriFile"
        Me.tlbApriFile.Visible = True
        '
        'tlbTogliFile
        '
        Me.tlbTogliFile.Caption = "Cancella"
        Me.tlbTogliFile.GlyphPath = ""
        Me.tlbTogliFile.Id = 18
        Me.tlbTogliFile.Name = "tlbTogliFile"
        Me.tlbTogliFile.Visible = True
        '
        'tlbGestRiferimenti
        '
        Me.tlbGestRiferimenti.Caption = "Gestione Riferimenti"
        Me.tlbGestRiferimenti.GlyphPath = ""
        Me.tlbGestRiferimenti.Id = 28
        Me.tlbGestRiferimenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRimuovi)})
        Me.tlbGestRiferimenti.Name = "tlbGestRiferimenti"
        Me.tlbGestRiferimenti.Visible = False
        '
        'tlbRimuovi
        '
        Me.tlbRimuovi.Caption = "Rimuovi"
        Me.tlbRimuovi.GlyphPath = ""
        Me.tlbRimuovi.Id = 29
        Me.tlbRimuovi.Name = "tlbRimuovi"
        Me.tlbRimuovi.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.GlyphPath = ""
        Me.tlbCancella.Id = 0
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.GlyphPath = ""
        Me.tlbRipristina.Id = 22
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'NTSXXWMAI
        '
        Me.Controls.Add(Me.pnTutto)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "NTSXXWMAI"
        Me.Size = New System.Drawing.Size(800, 460)
        CType(Me.pnTutto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTutto.ResumeLayout(False)
        CType(Me.lsbProposta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnEmail.ResumeLayout(False)
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCorpo.ResumeLayout(False)
        CType(Me.pnMessaggio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMessaggio.ResumeLayout(False)
        CType(Me.edTesto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnInvio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInvio.ResumeLayout(False)
        Me.pnInvio.PerformLayout()
        CType(Me.pnInfoBus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInfoBus.ResumeLayout(False)
        Me.pnInfoBus.PerformLayout()
        CType(Me.edEm_codcamp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbCodditt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnFitt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFitt.ResumeLayout(False)
        CType(Me.pnTipo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTipo.ResumeLayout(False)
        CType(Me.pnDocu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDocu.ResumeLayout(False)
        Me.pnDocu.PerformLayout()
        CType(Me.edEm_serie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEm_numrata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEm_numord.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEm_vers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEm_anno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCS.ResumeLayout(False)
        Me.pnCS.PerformLayout()
        CType(Me.edEm_numcontr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEm_codchia.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEm_tipork.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEm_codoppo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEm_codcrac.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInfo.ResumeLayout(False)
        Me.pnInfo.PerformLayout()
        CType(Me.cbEm_indrisp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDest.ResumeLayout(False)
        CType(Me.edCcn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEm_oggetto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEm_mitt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEm_richric.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEm_prior.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnAllegati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnAllegati.ResumeLayout(False)
        CType(Me.pnToolbar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
