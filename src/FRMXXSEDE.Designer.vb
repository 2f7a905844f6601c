Partial Class FRMXXSEDE
    Inherits SytaVan.FRM__CHIL

    Public Overridable Overloads Sub InitializeComponent()
        Me.pnGrid = New SytaVan.NTSPanel
        Me.tsControl = New SytaVan.NTSTabControl
        Me.tsOperat = New SytaVan.NTSTabPage
        Me.pnOperat = New SytaVan.NTSPanel
        Me.grOperat = New SytaVan.NTSGrid
        Me.grvOperat = New SytaVan.NTSGridView
        Me.xx_sel = New SytaVan.NTSGridColumn
        Me.og_email = New SytaVan.NTSGridColumn
        Me.og_descont = New SytaVan.NTSGridColumn
        Me.og_descont2 = New SytaVan.NTSGridColumn
        Me.og_coperat = New SytaVan.NTSGridColumn
        Me.xx_desruaz = New SytaVan.NTSGridColumn
        Me.og_codruaz = New SytaVan.NTSGridColumn
        Me.pnOperatTop = New SytaVan.NTSPanel
        Me.lbDesRuoloOp = New SytaVan.NTSLabel
        Me.lbOperat = New SytaVan.NTSLabel
        Me.edRuoloOp = New SytaVan.NTSTextBoxStr
        Me.lbNome = New SytaVan.NTSLabel
        Me.lbRuoloOp = New SytaVan.NTSLabel
        Me.lbCognome = New SytaVan.NTSLabel
        Me.edNome = New SytaVan.NTSTextBoxStr
        Me.edOperat = New SytaVan.NTSTextBoxStr
        Me.edCognome = New SytaVan.NTSTextBoxStr
        Me.tsConto = New SytaVan.NTSTabPage
        Me.pnConto = New SytaVan.NTSPanel
        Me.grConto = New SytaVan.NTSGrid
        Me.grvConto = New SytaVan.NTSGridView
        Me.xx_selan = New SytaVan.NTSGridColumn
        Me.xx_email = New SytaVan.NTSGridColumn
        Me.xx_descont = New SytaVan.NTSGridColumn
        Me.xx_descont2 = New SytaVan.NTSGridColumn
        Me.an_conto = New SytaVan.NTSGridColumn
        Me.an_descr1 = New SytaVan.NTSGridColumn
        Me.xx_desruazc = New SytaVan.NTSGridColumn
        Me.xx_codruaz = New SytaVan.NTSGridColumn
        Me.pnContoTop = New SytaVan.NTSPanel
        Me.lbDesRuoloCont = New SytaVan.NTSLabel
        Me.lbConto = New SytaVan.NTSLabel
        Me.edRuoloCont = New SytaVan.NTSTextBoxStr
        Me.edConto = New SytaVan.NTSTextBoxNum
        Me.lbRuoloCont = New SytaVan.NTSLabel
        Me.lbNomeConto = New SytaVan.NTSLabel
        Me.edNomeConto = New SytaVan.NTSTextBoxStr
        Me.lbDesconto = New SytaVan.NTSLabel
        Me.lbCognomeConto = New SytaVan.NTSLabel
        Me.edCognomeConto = New SytaVan.NTSTextBoxStr
        Me.tsLead = New SytaVan.NTSTabPage
        Me.pnLead = New SytaVan.NTSPanel
        Me.grLead = New SytaVan.NTSGrid
        Me.grvLead = New SytaVan.NTSGridView
        Me.xx_selle = New SytaVan.NTSGridColumn
        Me.xx_email1 = New SytaVan.NTSGridColumn
        Me.xx_descontle = New SytaVan.NTSGridColumn
        Me.xx_descont2le = New SytaVan.NTSGridColumn
        Me.le_codlead = New SytaVan.NTSGridColumn
        Me.le_descr1 = New SytaVan.NTSGridColumn
        Me.xx_desruazl = New SytaVan.NTSGridColumn
        Me.xx_codruaz2 = New SytaVan.NTSGridColumn
        Me.pnLeadTop = New SytaVan.NTSPanel
        Me.lbDesRuoloLead = New SytaVan.NTSLabel
        Me.lbLead = New SytaVan.NTSLabel
        Me.edRuoloLead = New SytaVan.NTSTextBoxStr
        Me.edLead = New SytaVan.NTSTextBoxNum
        Me.lbRuoloLead = New SytaVan.NTSLabel
        Me.lbNomeLead = New SytaVan.NTSLabel
        Me.edNomeLead = New SytaVan.NTSTextBoxStr
        Me.lbDesLead = New SytaVan.NTSLabel
        Me.lbCognomeLead = New SytaVan.NTSLabel
        Me.edCognomeLead = New SytaVan.NTSTextBoxStr
        Me.pnBottom = New SytaVan.NTSPanel
        Me.edAggiunti = New SytaVan.NTSTextBoxStr
        Me.lbAggiunti = New SytaVan.NTSLabel
        Me.pnRight = New SytaVan.NTSPanel
        Me.cmdDeseleziona = New SytaVan.NTSButton
        Me.cmdSeleziona = New SytaVan.NTSButton
        Me.ckOttimistico = New SytaVan.NTSCheckBox
        Me.cmdConferma = New SytaVan.NTSButton
        Me.cmdAggiungi = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.cmdRicerca = New SytaVan.NTSButton
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGrid.SuspendLayout()
        CType(Me.tsControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsControl.SuspendLayout()
        Me.tsOperat.SuspendLayout()
        CType(Me.pnOperat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnOperat.SuspendLayout()
        CType(Me.grOperat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvOperat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnOperatTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnOperatTop.SuspendLayout()
        CType(Me.edRuoloOp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNome.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edOperat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCognome.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsConto.SuspendLayout()
        CType(Me.pnConto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnConto.SuspendLayout()
        CType(Me.grConto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvConto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnContoTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnContoTop.SuspendLayout()
        CType(Me.edRuoloCont.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNomeConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCognomeConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsLead.SuspendLayout()
        CType(Me.pnLead, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnLead.SuspendLayout()
        CType(Me.grLead, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvLead, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnLeadTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnLeadTop.SuspendLayout()
        CType(Me.edRuoloLead.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edLead.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edNomeLead.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edCognomeLead.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
        CType(Me.edAggiunti.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRight.SuspendLayout()
        CType(Me.ckOttimistico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        '
        'frmAuto
        '
        Me.frmAuto.Appearance.BackColor = System.Drawing.Color.Black
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'pnGrid
        '
        Me.pnGrid.AllowDrop = True
        Me.pnGrid.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGrid.Appearance.Options.UseBackColor = True
        Me.pnGrid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGrid.Controls.Add(Me.tsControl)
        Me.pnGrid.Controls.Add(Me.pnBottom)
        Me.pnGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGrid.Location = New System.Drawing.Point(0, 0)
        Me.pnGrid.Name = "pnGrid"
        Me.pnGrid.NTSActiveTrasparency = True
        Me.pnGrid.Size = New System.Drawing.Size(445, 319)
        Me.pnGrid.TabIndex = 51
        '
        'tsControl
        '
        Me.tsControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsControl.Location = New System.Drawing.Point(0, 0)
        Me.tsControl.Name = "tsControl"
        Me.tsControl.SelectedTabPage = Me.tsOperat
        Me.tsControl.Size = New System.Drawing.Size(445, 287)
        Me.tsControl.TabIndex = 8
        Me.tsControl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tsOperat, Me.tsConto, Me.tsLead})
        Me.tsControl.Text = "NtsTabControl1"
        '
        'tsOperat
        '
        Me.tsOperat.AllowDrop = True
        Me.tsOperat.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.tsOperat.Appearance.Header.Options.UseFont = True
        Me.tsOperat.Controls.Add(Me.pnOperat)
        Me.tsOperat.Enable = True
        Me.tsOperat.Name = "tsOperat"
        Me.tsOperat.Size = New System.Drawing.Size(436, 257)
        Me.tsOperat.Text = "Operatori"
        '
        'pnOperat
        '
        Me.pnOperat.AllowDrop = True
        Me.pnOperat.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnOperat.Appearance.Options.UseBackColor = True
        Me.pnOperat.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnOperat.Controls.Add(Me.grOperat)
        Me.pnOperat.Controls.Add(Me.pnOperatTop)
        Me.pnOperat.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnOperat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnOperat.Location = New System.Drawing.Point(0, 0)
        Me.pnOperat.Name = "pnOperat"
        Me.pnOperat.NTSActiveTrasparency = True
        Me.pnOperat.Size = New System.Drawing.Size(436, 257)
        Me.pnOperat.TabIndex = 7
        Me.pnOperat.Text = "NtsPanel1"
        '
        'grOperat
        '
        Me.grOperat.Dock = System.Windows.Forms.DockStyle.Fill
        '
        '
        '
        Me.grOperat.EmbeddedNavigator.Name = ""
        Me.grOperat.Location = New System.Drawing.Point(0, 81)
        Me.grOperat.MainView = Me.grvOperat
        Me.grOperat.Name = "grOperat"
        Me.grOperat.Size = New System.Drawing.Size(436, 176)
        Me.grOperat.TabIndex = 6
        Me.grOperat.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvOperat})
        '
        'grvOperat
        '
        Me.grvOperat.ActiveFilterEnabled = False
        Me.grvOperat.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_sel, Me.og_email, Me.og_descont, Me.og_descont2, Me.og_coperat, Me.xx_desruaz, Me.og_codruaz})
        Me.grvOperat.Enabled = True
        Me.grvOperat.GridControl = Me.grOperat
        Me.grvOperat.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvOperat.MinRowHeight = 14
        Me.grvOperat.Name = "grvOperat"
        Me.grvOperat.NTSAllowDelete = True
        Me.grvOperat.NTSAllowInsert = True
        Me.grvOperat.NTSAllowUpdate = True
        Me.grvOperat.NTSMenuContext = Nothing
        Me.grvOperat.OptionsCustomization.AllowRowSizing = True
        Me.grvOperat.OptionsFilter.AllowFilterEditor = False
        Me.grvOperat.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvOperat.OptionsNavigation.UseTabKey = False
        Me.grvOperat.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvOperat.OptionsView.ColumnAutoWidth = False
        Me.grvOperat.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvOperat.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvOperat.OptionsView.ShowGroupPanel = False
        Me.grvOperat.RowHeight = 14
        '
        'xx_sel
        '
        Me.xx_sel.AppearanceCell.Options.UseBackColor = True
        Me.xx_sel.AppearanceCell.Options.UseTextOptions = True
        Me.xx_sel.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_sel.Caption = "Sel."
        Me.xx_sel.Enabled = True
        Me.xx_sel.FieldName = "xx_sel"
        Me.xx_sel.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_sel.Name = "xx_sel"
        Me.xx_sel.NTSRepositoryComboBox = Nothing
        Me.xx_sel.NTSRepositoryItemCheck = Nothing
        Me.xx_sel.NTSRepositoryItemMemo = Nothing
        Me.xx_sel.NTSRepositoryItemText = Nothing
        Me.xx_sel.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_sel.OptionsFilter.AllowFilter = False
        Me.xx_sel.Visible = True
        Me.xx_sel.VisibleIndex = 0
        Me.xx_sel.Width = 33
        '
        'og_email
        '
        Me.og_email.AppearanceCell.Options.UseBackColor = True
        Me.og_email.AppearanceCell.Options.UseTextOptions = True
        Me.og_email.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.og_email.Caption = "E-mail"
        Me.og_email.Enabled = False
        Me.og_email.FieldName = "og_email"
        Me.og_email.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.og_email.Name = "og_email"
        Me.og_email.NTSRepositoryComboBox = Nothing
        Me.og_email.NTSRepositoryItemCheck = Nothing
        Me.og_email.NTSRepositoryItemMemo = Nothing
        Me.og_email.NTSRepositoryItemText = Nothing
        Me.og_email.OptionsColumn.AllowEdit = False
        Me.og_email.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.og_email.OptionsColumn.ReadOnly = True
        Me.og_email.OptionsFilter.AllowFilter = False
        Me.og_email.Visible = True
        Me.og_email.VisibleIndex = 1
        Me.og_email.Width = 125
        '
        'og_descont
        '
        Me.og_descont.AppearanceCell.Options.UseBackColor = True
        Me.og_descont.AppearanceCell.Options.UseTextOptions = True
        Me.og_descont.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.og_descont.Caption = "Cognome"
        Me.og_descont.Enabled = False
        Me.og_descont.FieldName = "og_descont"
        Me.og_descont.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.og_descont.Name = "og_descont"
        Me.og_descont.NTSRepositoryComboBox = Nothing
        Me.og_descont.NTSRepositoryItemCheck = Nothing
        Me.og_descont.NTSRepositoryItemMemo = Nothing
        Me.og_descont.NTSRepositoryItemText = Nothing
        Me.og_descont.OptionsColumn.AllowEdit = False
        Me.og_descont.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.og_descont.OptionsColumn.ReadOnly = True
        Me.og_descont.OptionsFilter.AllowFilter = False
        Me.og_descont.Visible = True
        Me.og_descont.VisibleIndex = 2
        Me.og_descont.Width = 125
        '
        'og_descont2
        '
        Me.og_descont2.AppearanceCell.Options.UseBackColor = True
        Me.og_descont2.AppearanceCell.Options.UseTextOptions = True
        Me.og_descont2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.og_descont2.Caption = "Nome"
        Me.og_descont2.Enabled = False
        Me.og_descont2.FieldName = "og_descont2"
        Me.og_descont2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.og_descont2.Name = "og_descont2"
        Me.og_descont2.NTSRepositoryComboBox = Nothing
        Me.og_descont2.NTSRepositoryItemCheck = Nothing
        Me.og_descont2.NTSRepositoryItemMemo = Nothing
        Me.og_descont2.NTSRepositoryItemText = Nothing
        Me.og_descont2.OptionsColumn.AllowEdit = False
        Me.og_descont2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.og_descont2.OptionsColumn.ReadOnly = True
        Me.og_descont2.OptionsFilter.AllowFilter = False
        Me.og_descont2.Visible = True
        Me.og_descont2.VisibleIndex = 3
        Me.og_descont2.Width = 125
        '
        'og_coperat
        '
        Me.og_coperat.AppearanceCell.Options.UseBackColor = True
        Me.og_coperat.AppearanceCell.Options.UseTextOptions = True
        Me.og_coperat.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.og_coperat.Caption = "Operatore"
        Me.og_coperat.Enabled = False
        Me.og_coperat.FieldName = "og_coperat"
        Me.og_coperat.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.og_coperat.Name = "og_coperat"
        Me.og_coperat.NTSRepositoryComboBox = Nothing
        Me.og_coperat.NTSRepositoryItemCheck = Nothing
        Me.og_coperat.NTSRepositoryItemMemo = Nothing
        Me.og_coperat.NTSRepositoryItemText = Nothing
        Me.og_coperat.OptionsColumn.AllowEdit = False
        Me.og_coperat.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.og_coperat.OptionsColumn.ReadOnly = True
        Me.og_coperat.OptionsFilter.AllowFilter = False
        Me.og_coperat.Visible = True
        Me.og_coperat.VisibleIndex = 4
        Me.og_coperat.Width = 125
        '
        'xx_desruaz
        '
        Me.xx_desruaz.AppearanceCell.Options.UseBackColor = True
        Me.xx_desruaz.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desruaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desruaz.Caption = "Descr. Ruolo"
        Me.xx_desruaz.Enabled = False
        Me.xx_desruaz.FieldName = "xx_desruaz"
        Me.xx_desruaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desruaz.Name = "xx_desruaz"
        Me.xx_desruaz.NTSRepositoryComboBox = Nothing
        Me.xx_desruaz.NTSRepositoryItemCheck = Nothing
        Me.xx_desruaz.NTSRepositoryItemMemo = Nothing
        Me.xx_desruaz.NTSRepositoryItemText = Nothing
        Me.xx_desruaz.OptionsColumn.AllowEdit = False
        Me.xx_desruaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desruaz.OptionsColumn.ReadOnly = True
        Me.xx_desruaz.OptionsFilter.AllowFilter = False
        Me.xx_desruaz.Visible = True
        Me.xx_desruaz.VisibleIndex = 6
        Me.xx_desruaz.Width = 125
        '
        'og_codruaz
        '
        Me.og_codruaz.AppearanceCell.Options.UseBackColor = True
        Me.og_codruaz.AppearanceCell.Options.UseTextOptions = True
        Me.og_codruaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.og_codruaz.Caption = "Ruolo"
        Me.og_codruaz.Enabled = False
        Me.og_codruaz.FieldName = "og_codruaz"
        Me.og_codruaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.og_codruaz.Name = "og_codruaz"
        Me.og_codruaz.NTSRepositoryComboBox = Nothing
        Me.og_codruaz.NTSRepositoryItemCheck = Nothing
        Me.og_codruaz.NTSRepositoryItemMemo = Nothing
        Me.og_codruaz.NTSRepositoryItemText = Nothing
        Me.og_codruaz.OptionsColumn.AllowEdit = False
        Me.og_codruaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.og_codruaz.OptionsColumn.ReadOnly = True
        Me.og_codruaz.OptionsFilter.AllowFilter = False
        Me.og_codruaz.Visible = True
        Me.og_codruaz.VisibleIndex = 5
        Me.og_codruaz.Width = 125
        '
        'pnOperatTop
        '
        Me.pnOperatTop.AllowDrop = True
        Me.pnOperatTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnOperatTop.Appearance.Options.UseBackColor = True
        Me.pnOperatTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnOperatTop.Controls.Add(Me.lbDesRuoloOp)
        Me.pnOperatTop.Controls.Add(Me.lbOperat)
        Me.pnOperatTop.Controls.Add(Me.edRuoloOp)
        Me.pnOperatTop.Controls.Add(Me.lbNome)
        Me.pnOperatTop.Controls.Add(Me.lbRuoloOp)
        Me.pnOperatTop.Controls.Add(Me.lbCognome)
        Me.pnOperatTop.Controls.Add(Me.edNome)
        Me.pnOperatTop.Controls.Add(Me.edOperat)
        Me.pnOperatTop.Controls.Add(Me.edCognome)
        Me.pnOperatTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnOperatTop.Location = New System.Drawing.Point(0, 0)
        Me.pnOperatTop.Name = "pnOperatTop"
        Me.pnOperatTop.NTSActiveTrasparency = True
        Me.pnOperatTop.Size = New System.Drawing.Size(436, 81)
        Me.pnOperatTop.TabIndex = 7
        Me.pnOperatTop.Text = "NtsPanel1"
        '
        'lbDesRuoloOp
        '
        Me.lbDesRuoloOp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDesRuoloOp.BackColor = System.Drawing.Color.Transparent
        Me.lbDesRuoloOp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesRuoloOp.Location = New System.Drawing.Point(136, 57)
        Me.lbDesRuoloOp.Name = "lbDesRuoloOp"
        Me.lbDesRuoloOp.NTSDbField = ""
        Me.lbDesRuoloOp.Size = New System.Drawing.Size(297, 20)
        Me.lbDesRuoloOp.TabIndex = 21
        Me.lbDesRuoloOp.Tooltip = ""
        Me.lbDesRuoloOp.UseMnemonic = False
        '
        'lbOperat
        '
        Me.lbOperat.AutoSize = True
        Me.lbOperat.BackColor = System.Drawing.Color.Transparent
        Me.lbOperat.Location = New System.Drawing.Point(6, 9)
        Me.lbOperat.Name = "lbOperat"
        Me.lbOperat.NTSDbField = ""
        Me.lbOperat.Size = New System.Drawing.Size(44, 13)
        Me.lbOperat.TabIndex = 0
        Me.lbOperat.Text = "Utente:"
        Me.lbOperat.Tooltip = ""
        Me.lbOperat.UseMnemonic = False
        '
        'edRuoloOp
        '
        Me.edRuoloOp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edRuoloOp.EditValue = ""
        Me.edRuoloOp.Location = New System.Drawing.Point(64, 57)
        Me.edRuoloOp.Name = "edRuoloOp"
        Me.edRuoloOp.NTSDbField = ""
        Me.edRuoloOp.NTSForzaVisZoom = False
        Me.edRuoloOp.NTSOldValue = ""
        Me.edRuoloOp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRuoloOp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRuoloOp.Properties.AutoHeight = False
        Me.edRuoloOp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edRuoloOp.Properties.MaxLength = 65536
        Me.edRuoloOp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRuoloOp.Size = New System.Drawing.Size(66, 20)
        Me.edRuoloOp.TabIndex = 20
        Me.edRuoloOp.TextStr = ""
        '
        'lbNome
        '
        Me.lbNome.AutoSize = True
        Me.lbNome.BackColor = System.Drawing.Color.Transparent
        Me.lbNome.Location = New System.Drawing.Point(229, 34)
        Me.lbNome.Name = "lbNome"
        Me.lbNome.NTSDbField = ""
        Me.lbNome.Size = New System.Drawing.Size(38, 13)
        Me.lbNome.TabIndex = 3
        Me.lbNome.Text = "Nome:"
        Me.lbNome.Tooltip = ""
        Me.lbNome.UseMnemonic = False
        '
        'lbRuoloOp
        '
        Me.lbRuoloOp.AutoSize = True
        Me.lbRuoloOp.BackColor = System.Drawing.Color.Transparent
        Me.lbRuoloOp.Location = New System.Drawing.Point(7, 60)
        Me.lbRuoloOp.Name = "lbRuoloOp"
        Me.lbRuoloOp.NTSDbField = ""
        Me.lbRuoloOp.Size = New System.Drawing.Size(38, 13)
        Me.lbRuoloOp.TabIndex = 19
        Me.lbRuoloOp.Text = "Ruolo:"
        Me.lbRuoloOp.Tooltip = ""
        Me.lbRuoloOp.UseMnemonic = False
        '
        'lbCognome
        '
        Me.lbCognome.AutoSize = True
        Me.lbCognome.BackColor = System.Drawing.Color.Transparent
        Me.lbCognome.Location = New System.Drawing.Point(6, 34)
        Me.lbCognome.Name = "lbCognome"
        Me.lbCognome.NTSDbField = ""
        Me.lbCognome.Size = New System.Drawing.Size(56, 13)
        Me.lbCognome.TabIndex = 2
        Me.lbCognome.Text = "Cognome:"
        Me.lbCognome.Tooltip = ""
        Me.lbCognome.UseMnemonic = False
        '
        'edNome
        '
        Me.edNome.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edNome.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNome.EditValue = ""
        Me.edNome.Location = New System.Drawing.Point(273, 31)
        Me.edNome.Name = "edNome"
        Me.edNome.NTSDbField = ""
        Me.edNome.NTSForzaVisZoom = False
        Me.edNome.NTSOldValue = ""
        Me.edNome.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNome.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNome.Properties.AutoHeight = False
        Me.edNome.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNome.Properties.MaxLength = 65536
        Me.edNome.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNome.Size = New System.Drawing.Size(160, 20)
        Me.edNome.TabIndex = 9
        Me.edNome.TextStr = ""
        '
        'edOperat
        '
        Me.edOperat.Cursor = System.Windows.Forms.Cursors.Default
        Me.edOperat.EditValue = ""
        Me.edOperat.Location = New System.Drawing.Point(64, 5)
        Me.edOperat.Name = "edOperat"
        Me.edOperat.NTSDbField = ""
        Me.edOperat.NTSForzaVisZoom = False
        Me.edOperat.NTSOldValue = ""
        Me.edOperat.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edOperat.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edOperat.Properties.AutoHeight = False
        Me.edOperat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edOperat.Properties.MaxLength = 65536
        Me.edOperat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edOperat.Size = New System.Drawing.Size(160, 20)
        Me.edOperat.TabIndex = 7
        Me.edOperat.TextStr = ""
        '
        'edCognome
        '
        Me.edCognome.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCognome.EditValue = ""
        Me.edCognome.Location = New System.Drawing.Point(64, 31)
        Me.edCognome.Name = "edCognome"
        Me.edCognome.NTSDbField = ""
        Me.edCognome.NTSForzaVisZoom = False
        Me.edCognome.NTSOldValue = ""
        Me.edCognome.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCognome.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCognome.Properties.AutoHeight = False
        Me.edCognome.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCognome.Properties.MaxLength = 65536
        Me.edCognome.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCognome.Size = New System.Drawing.Size(160, 20)
        Me.edCognome.TabIndex = 8
        Me.edCognome.TextStr = ""
        '
        'tsConto
        '
        Me.tsConto.AllowDrop = True
        Me.tsConto.Controls.Add(Me.pnConto)
        Me.tsConto.Enable = True
        Me.tsConto.Name = "tsConto"
        Me.tsConto.Size = New System.Drawing.Size(436, 257)
        Me.tsConto.Text = "Conti"
        '
        'pnConto
        '
        Me.pnConto.AllowDrop = True
        Me.pnConto.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnConto.Appearance.Options.UseBackColor = True
        Me.pnConto.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnConto.Controls.Add(Me.grConto)
        Me.pnConto.Controls.Add(Me.pnContoTop)
        Me.pnConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnConto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnConto.Location = New System.Drawing.Point(0, 0)
        Me.pnConto.Name = "pnConto"
        Me.pnConto.NTSActiveTrasparency = True
        Me.pnConto.Size = New System.Drawing.Size(436, 257)
        Me.pnConto.TabIndex = 15
        Me.pnConto.Text = "NtsPanel1"
        '
        'grConto
        '
        Me.grConto.Dock = System.Windows.Forms.DockStyle.Fill
        '
        '
        '
        Me.grConto.EmbeddedNavigator.Name = ""
        Me.grConto.Location = New System.Drawing.Point(0, 83)
        Me.grConto.MainView = Me.grvConto
        Me.grConto.Name = "grConto"
        Me.grConto.Size = New System.Drawing.Size(436, 174)
        Me.grConto.TabIndex = 14
        Me.grConto.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvConto})
        '
        'grvConto
        '
        Me.grvConto.ActiveFilterEnabled = False
        Me.grvConto.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_selan, Me.xx_email, Me.xx_descont, Me.xx_descont2, Me.an_conto, Me.an_descr1, Me.xx_desruazc, Me.xx_codruaz})
        Me.grvConto.Enabled = True
        Me.grvConto.GridControl = Me.grConto
        Me.grvConto.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvConto.MinRowHeight = 14
        Me.grvConto.Name = "grvConto"
        Me.grvConto.NTSAllowDelete = True
        Me.grvConto.NTSAllowInsert = True
        Me.grvConto.NTSAllowUpdate = True
        Me.grvConto.NTSMenuContext = Nothing
        Me.grvConto.OptionsCustomization.AllowRowSizing = True
        Me.grvConto.OptionsFilter.AllowFilterEditor = False
        Me.grvConto.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvConto.OptionsNavigation.UseTabKey = False
        Me.grvConto.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvConto.OptionsView.ColumnAutoWidth = False
        Me.grvConto.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvConto.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvConto.OptionsView.ShowGroupPanel = False
        Me.grvConto.RowHeight = 14
        '
        'xx_selan
        '
        Me.xx_selan.AppearanceCell.Options.UseBackColor = True
        Me.xx_selan.AppearanceCell.Options.UseTextOptions = True
        Me.xx_selan.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_selan.Caption = "Sel."
        Me.xx_selan.Enabled = True
        Me.xx_selan.FieldName = "xx_selan"
        Me.xx_selan.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_selan.Name = "xx_selan"
        Me.xx_selan.NTSRepositoryComboBox = Nothing
        Me.xx_selan.NTSRepositoryItemCheck = Nothing
        Me.xx_selan.NTSRepositoryItemMemo = Nothing
        Me.xx_selan.NTSRepositoryItemText = Nothing
        Me.xx_selan.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_selan.OptionsFilter.AllowFilter = False
        Me.xx_selan.Visible = True
        Me.xx_selan.VisibleIndex = 0
        Me.xx_selan.Width = 34
        '
        'xx_email
        '
        Me.xx_email.AppearanceCell.Options.UseBackColor = True
        Me.xx_email.AppearanceCell.Options.UseTextOptions = True
        Me.xx_email.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_email.Caption = "E-mail"
        Me.xx_email.Enabled = False
        Me.xx_email.FieldName = "xx_email"
        Me.xx_email.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_email.Name = "xx_email"
        Me.xx_email.NTSRepositoryComboBox = Nothing
        Me.xx_email.NTSRepositoryItemCheck = Nothing
        Me.xx_email.NTSRepositoryItemMemo = Nothing
        Me.xx_email.NTSRepositoryItemText = Nothing
        Me.xx_email.OptionsColumn.AllowEdit = False
        Me.xx_email.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_email.OptionsColumn.ReadOnly = True
        Me.xx_email.OptionsFilter.AllowFilter = False
        Me.xx_email.Visible = True
        Me.xx_email.VisibleIndex = 1
        Me.xx_email.Width = 125
        '
        'xx_descont
        '
        Me.xx_descont.AppearanceCell.Options.UseBackColor = True
        Me.xx_descont.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descont.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_descont.Caption = "Cognome"
        Me.xx_descont.Enabled = False
        Me.xx_descont.FieldName = "xx_descont"
        Me.xx_descont.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descont.Name = "xx_descont"
        Me.xx_descont.NTSRepositoryComboBox = Nothing
        Me.xx_descont.NTSRepositoryItemCheck = Nothing
        Me.xx_descont.NTSRepositoryItemMemo = Nothing
        Me.xx_descont.NTSRepositoryItemText = Nothing
        Me.xx_descont.OptionsColumn.AllowEdit = False
        Me.xx_descont.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_descont.OptionsColumn.ReadOnly = True
        Me.xx_descont.OptionsFilter.AllowFilter = False
        Me.xx_descont.Visible = True
        Me.xx_descont.VisibleIndex = 2
        Me.xx_descont.Width = 125
        '
        'xx_descont2
        '
        Me.xx_descont2.AppearanceCell.Options.UseBackColor = True
        Me.xx_descont2.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descont2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_descont2.Caption = "Nome"
        Me.xx_descont2.Enabled = False
        Me.xx_descont2.FieldName = "xx_descont2"
        Me.xx_descont2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descont2.Name = "xx_descont2"
        Me.xx_descont2.NTSRepositoryComboBox = Nothing
        Me.xx_descont2.NTSRepositoryItemCheck = Nothing
        Me.xx_descont2.NTSRepositoryItemMemo = Nothing
        Me.xx_descont2.NTSRepositoryItemText = Nothing
        Me.xx_descont2.OptionsColumn.AllowEdit = False
        Me.xx_descont2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_descont2.OptionsColumn.ReadOnly = True
        Me.xx_descont2.OptionsFilter.AllowFilter = False
        Me.xx_descont2.Visible = True
        Me.xx_descont2.VisibleIndex = 3
        Me.xx_descont2.Width = 125
        '
        'an_conto
        '
        Me.an_conto.AppearanceCell.Options.UseBackColor = True
        Me.an_conto.AppearanceCell.Options.UseTextOptions = True
        Me.an_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_conto.Caption = "Conto"
        Me.an_conto.Enabled = False
        Me.an_conto.FieldName = "an_conto"
        Me.an_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_conto.Name = "an_conto"
        Me.an_conto.NTSRepositoryComboBox = Nothing
        Me.an_conto.NTSRepositoryItemCheck = Nothing
        Me.an_conto.NTSRepositoryItemMemo = Nothing
        Me.an_conto.NTSRepositoryItemText = Nothing
        Me.an_conto.OptionsColumn.AllowEdit = False
        Me.an_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_conto.OptionsColumn.ReadOnly = True
        Me.an_conto.OptionsFilter.AllowFilter = False
        Me.an_conto.Visible = True
        Me.an_conto.VisibleIndex = 4
        Me.an_conto.Width = 125
        '
        'an_descr1
        '
        Me.an_descr1.AppearanceCell.Options.UseBackColor = True
        Me.an_descr1.AppearanceCell.Options.UseTextOptions = True
        Me.an_descr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.an_descr1.Caption = "Descrizione"
        Me.an_descr1.Enabled = False
        Me.an_descr1.FieldName = "an_descr1"
        Me.an_descr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.an_descr1.Name = "an_descr1"
        Me.an_descr1.NTSRepositoryComboBox = Nothing
        Me.an_descr1.NTSRepositoryItemCheck = Nothing
        Me.an_descr1.NTSRepositoryItemMemo = Nothing
        Me.an_descr1.NTSRepositoryItemText = Nothing
        Me.an_descr1.OptionsColumn.AllowEdit = False
        Me.an_descr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.an_descr1.OptionsColumn.ReadOnly = True
        Me.an_descr1.OptionsFilter.AllowFilter = False
        Me.an_descr1.Visible = True
        Me.an_descr1.VisibleIndex = 5
        Me.an_descr1.Width = 125
        '
        'xx_desruazc
        '
        Me.xx_desruazc.AppearanceCell.Options.UseBackColor = True
        Me.xx_desruazc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desruazc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desruazc.Caption = "Descr. Ruolo"
        Me.xx_desruazc.Enabled = False
        Me.xx_desruazc.FieldName = "xx_desruazc"
        Me.xx_desruazc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desruazc.Name = "xx_desruazc"
        Me.xx_desruazc.NTSRepositoryComboBox = Nothing
        Me.xx_desruazc.NTSRepositoryItemCheck = Nothing
        Me.xx_desruazc.NTSRepositoryItemMemo = Nothing
        Me.xx_desruazc.NTSRepositoryItemText = Nothing
        Me.xx_desruazc.OptionsColumn.AllowEdit = False
        Me.xx_desruazc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desruazc.OptionsColumn.ReadOnly = True
        Me.xx_desruazc.OptionsFilter.AllowFilter = False
        Me.xx_desruazc.Visible = True
        Me.xx_desruazc.VisibleIndex = 7
        Me.xx_desruazc.Width = 125
        '
        'xx_codruaz
        '
        Me.xx_codruaz.AppearanceCell.Options.UseBackColor = True
        Me.xx_codruaz.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codruaz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codruaz.Caption = "Ruolo"
        Me.xx_codruaz.Enabled = False
        Me.xx_codruaz.FieldName = "xx_codruaz"
        Me.xx_codruaz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codruaz.Name = "xx_codruaz"
        Me.xx_codruaz.NTSRepositoryComboBox = Nothing
        Me.xx_codruaz.NTSRepositoryItemCheck = Nothing
        Me.xx_codruaz.NTSRepositoryItemMemo = Nothing
        Me.xx_codruaz.NTSRepositoryItemText = Nothing
        Me.xx_codruaz.OptionsColumn.AllowEdit = False
        Me.xx_codruaz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codruaz.OptionsColumn.ReadOnly = True
        Me.xx_codruaz.OptionsFilter.AllowFilter = False
        Me.xx_codruaz.Visible = True
        Me.xx_codruaz.VisibleIndex = 6
        Me.xx_codruaz.Width = 125
        '
        'pnContoTop
        '
        Me.pnContoTop.AllowDrop = True
        Me.pnContoTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnContoTop.Appearance.Options.UseBackColor = True
        Me.pnContoTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnContoTop.Controls.Add(Me.lbDesRuoloCont)
        Me.pnContoTop.Controls.Add(Me.lbConto)
        Me.pnContoTop.Controls.Add(Me.edRuoloCont)
        Me.pnContoTop.Controls.Add(Me.edConto)
        Me.pnContoTop.Controls.Add(Me.lbRuoloCont)
        Me.pnContoTop.Controls.Add(Me.lbNomeConto)
        Me.pnContoTop.Controls.Add(Me.edNomeConto)
        Me.pnContoTop.Controls.Add(Me.lbDesconto)
        Me.pnContoTop.Controls.Add(Me.lbCognomeConto)
        Me.pnContoTop.Controls.Add(Me.edCognomeConto)
        Me.pnContoTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnContoTop.Location = New System.Drawing.Point(0, 0)
        Me.pnContoTop.Name = "pnContoTop"
        Me.pnContoTop.NTSActiveTrasparency = True
        Me.pnContoTop.Size = New System.Drawing.Size(436, 83)
        Me.pnContoTop.TabIndex = 7
        Me.pnContoTop.Text = "NtsPanel1"
        '
        'lbDesRuoloCont
        '
        Me.lbDesRuoloCont.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDesRuoloCont.BackColor = System.Drawing.Color.Transparent
        Me.lbDesRuoloCont.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesRuoloCont.Location = New System.Drawing.Point(133, 57)
        Me.lbDesRuoloCont.Name = "lbDesRuoloCont"
        Me.lbDesRuoloCont.NTSDbField = ""
        Me.lbDesRuoloCont.Size = New System.Drawing.Size(296, 20)
        Me.lbDesRuoloCont.TabIndex = 21
        Me.lbDesRuoloCont.Tooltip = ""
        Me.lbDesRuoloCont.UseMnemonic = False
        '
        'lbConto
        '
        Me.lbConto.AutoSize = True
        Me.lbConto.BackColor = System.Drawing.Color.Transparent
        Me.lbConto.Location = New System.Drawing.Point(3, 9)
        Me.lbConto.Name = "lbConto"
        Me.lbConto.NTSDbField = ""
        Me.lbConto.Size = New System.Drawing.Size(40, 13)
        Me.lbConto.TabIndex = 6
        Me.lbConto.Text = "Conto:"
        Me.lbConto.Tooltip = ""
        Me.lbConto.UseMnemonic = False
        '
        'edRuoloCont
        '
        Me.edRuoloCont.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.edRuoloCont.EditValue = ""
        Me.edRuoloCont.Location = New System.Drawing.Point(61, 57)
        Me.edRuoloCont.Name = "edRuoloCont"
        Me.edRuoloCont.NTSDbField = ""
        Me.edRuoloCont.NTSForzaVisZoom = False
        Me.edRuoloCont.NTSOldValue = ""
        Me.edRuoloCont.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRuoloCont.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRuoloCont.Properties.AutoHeight = False
        Me.edRuoloCont.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edRuoloCont.Properties.MaxLength = 65536
        Me.edRuoloCont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRuoloCont.Size = New System.Drawing.Size(66, 20)
        Me.edRuoloCont.TabIndex = 20
        Me.edRuoloCont.TextStr = ""
        '
        'edConto
        '
        Me.edConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edConto.EditValue = "0"
        Me.edConto.Location = New System.Drawing.Point(61, 5)
        Me.edConto.Name = "edConto"
        Me.edConto.NTSDbField = ""
        Me.edConto.NTSFormat = "0"
        Me.edConto.NTSForzaVisZoom = False
        Me.edConto.NTSOldValue = ""
        Me.edConto.Properties.Appearance.Options.UseTextOptions = True
        Me.edConto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edConto.Properties.AutoHeight = False
        Me.edConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edConto.Properties.MaxLength = 65536
        Me.edConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edConto.Size = New System.Drawing.Size(114, 20)
        Me.edConto.TabIndex = 12
        Me.edConto.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edConto.TextInt = 0
        '
        'lbRuoloCont
        '
        Me.lbRuoloCont.AutoSize = True
        Me.lbRuoloCont.BackColor = System.Drawing.Color.Transparent
        Me.lbRuoloCont.Location = New System.Drawing.Point(4, 60)
        Me.lbRuoloCont.Name = "lbRuoloCont"
        Me.lbRuoloCont.NTSDbField = ""
        Me.lbRuoloCont.Size = New System.Drawing.Size(38, 13)
        Me.lbRuoloCont.TabIndex = 19
        Me.lbRuoloCont.Text = "Ruolo:"
        Me.lbRuoloCont.Tooltip = ""
        Me.lbRuoloCont.UseMnemonic = False
        '
        'lbNomeConto
        '
        Me.lbNomeConto.AutoSize = True
        Me.lbNomeConto.BackColor = System.Drawing.Color.Transparent
        Me.lbNomeConto.Location = New System.Drawing.Point(226, 34)
        Me.lbNomeConto.Name = "lbNomeConto"
        Me.lbNomeConto.NTSDbField = ""
        Me.lbNomeConto.Size = New System.Drawing.Size(38, 13)
        Me.lbNomeConto.TabIndex = 9
        Me.lbNomeConto.Text = "Nome:"
        Me.lbNomeConto.Tooltip = ""
        Me.lbNomeConto.UseMnemonic = False
        '
        'edNomeConto
        '
        Me.edNomeConto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edNomeConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNomeConto.EditValue = ""
        Me.edNomeConto.Location = New System.Drawing.Point(270, 31)
        Me.edNomeConto.Name = "edNomeConto"
        Me.edNomeConto.NTSDbField = ""
        Me.edNomeConto.NTSForzaVisZoom = False
        Me.edNomeConto.NTSOldValue = ""
        Me.edNomeConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNomeConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNomeConto.Properties.AutoHeight = False
        Me.edNomeConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNomeConto.Properties.MaxLength = 65536
        Me.edNomeConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNomeConto.Size = New System.Drawing.Size(159, 20)
        Me.edNomeConto.TabIndex = 11
        Me.edNomeConto.TextStr = ""
        '
        'lbDesconto
        '
        Me.lbDesconto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDesconto.BackColor = System.Drawing.Color.Transparent
        Me.lbDesconto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesconto.Location = New System.Drawing.Point(181, 5)
        Me.lbDesconto.Name = "lbDesconto"
        Me.lbDesconto.NTSDbField = ""
        Me.lbDesconto.Size = New System.Drawing.Size(248, 20)
        Me.lbDesconto.TabIndex = 13
        Me.lbDesconto.Tooltip = ""
        Me.lbDesconto.UseMnemonic = False
        '
        'lbCognomeConto
        '
        Me.lbCognomeConto.AutoSize = True
        Me.lbCognomeConto.BackColor = System.Drawing.Color.Transparent
        Me.lbCognomeConto.Location = New System.Drawing.Point(3, 34)
        Me.lbCognomeConto.Name = "lbCognomeConto"
        Me.lbCognomeConto.NTSDbField = ""
        Me.lbCognomeConto.Size = New System.Drawing.Size(56, 13)
        Me.lbCognomeConto.TabIndex = 8
        Me.lbCognomeConto.Text = "Cognome:"
        Me.lbCognomeConto.Tooltip = ""
        Me.lbCognomeConto.UseMnemonic = False
        '
        'edCognomeConto
        '
        Me.edCognomeConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCognomeConto.EditValue = ""
        Me.edCognomeConto.Location = New System.Drawing.Point(61, 31)
        Me.edCognomeConto.Name = "edCognomeConto"
        Me.edCognomeConto.NTSDbField = ""
        Me.edCognomeConto.NTSForzaVisZoom = False
        Me.edCognomeConto.NTSOldValue = ""
        Me.edCognomeConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCognomeConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCognomeConto.Properties.AutoHeight = False
        Me.edCognomeConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCognomeConto.Properties.MaxLength = 65536
        Me.edCognomeConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCognomeConto.Size = New System.Drawing.Size(160, 20)
        Me.edCognomeConto.TabIndex = 10
        Me.edCognomeConto.TextStr = ""
        '
        'tsLead
        '
        Me.tsLead.AllowDrop = True
        Me.tsLead.Controls.Add(Me.pnLead)
        Me.tsLead.Enable = True
        Me.tsLead.Name = "tsLead"
        Me.tsLead.Size = New System.Drawing.Size(436, 257)
        Me.tsLead.Text = "Leads"
        '
        'pnLead
        '
        Me.pnLead.AllowDrop = True
        Me.pnLead.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnLead.Appearance.Options.UseBackColor = True
        Me.pnLead.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnLead.Controls.Add(Me.grLead)
        Me.pnLead.Controls.Add(Me.pnLeadTop)
        Me.pnLead.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnLead.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnLead.Location = New System.Drawing.Point(0, 0)
        Me.pnLead.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnLead.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnLead.Name = "pnLead"
        Me.pnLead.NTSActiveTrasparency = True
        Me.pnLead.Size = New System.Drawing.Size(436, 257)
        Me.pnLead.TabIndex = 16
        Me.pnLead.Text = "NtsPanel1"
        '
        'grLead
        '
        Me.grLead.Dock = System.Windows.Forms.DockStyle.Fill
        '
        '
        '
        Me.grLead.EmbeddedNavigator.Name = ""
        Me.grLead.Location = New System.Drawing.Point(0, 80)
        Me.grLead.MainView = Me.grvLead
        Me.grLead.Name = "grLead"
        Me.grLead.Size = New System.Drawing.Size(436, 177)
        Me.grLead.TabIndex = 15
        Me.grLead.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvLead})
        '
        'grvLead
        '
        Me.grvLead.ActiveFilterEnabled = False
        Me.grvLead.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_selle, Me.xx_email1, Me.xx_descontle, Me.xx_descont2le, Me.le_codlead, Me.le_descr1, Me.xx_desruazl, Me.xx_codruaz2})
        Me.grvLead.Enabled = True
        Me.grvLead.GridControl = Me.grLead
        Me.grvLead.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvLead.MinRowHeight = 14
        Me.grvLead.Name = "grvLead"
        Me.grvLead.NTSAllowDelete = True
        Me.grvLead.NTSAllowInsert = True
        Me.grvLead.NTSAllowUpdate = True
        Me.grvLead.NTSMenuContext = Nothing
        Me.grvLead.OptionsCustomization.AllowRowSizing = True
        Me.grvLead.OptionsFilter.AllowFilterEditor = False
        Me.grvLead.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvLead.OptionsNavigation.UseTabKey = False
        Me.grvLead.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvLead.OptionsView.ColumnAutoWidth = False
        Me.grvLead.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvLead.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvLead.OptionsView.ShowGroupPanel = False
        Me.grvLead.RowHeight = 14
        '
        'xx_selle
        '
        Me.xx_selle.AppearanceCell.Options.UseBackColor = True
        Me.xx_selle.AppearanceCell.Options.UseTextOptions = True
        Me.xx_selle.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_selle.Caption = "Sel."
        Me.xx_selle.Enabled = True
        Me.xx_selle.FieldName = "xx_selle"
        Me.xx_selle.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_selle.Name = "xx_selle"
        Me.xx_selle.NTSRepositoryComboBox = Nothing
        Me.xx_selle.NTSRepositoryItemCheck = Nothing
        Me.xx_selle.NTSRepositoryItemMemo = Nothing
        Me.xx_selle.NTSRepositoryItemText = Nothing
        Me.xx_selle.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_selle.OptionsFilter.AllowFilter = False
        Me.xx_selle.Visible = True
        Me.xx_selle.VisibleIndex = 0
        Me.xx_selle.Width = 28
        '
        'xx_email1
        '
        Me.xx_email1.AppearanceCell.Options.UseBackColor = True
        Me.xx_email1.AppearanceCell.Options.UseTextOptions = True
        Me.xx_email1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_email1.Caption = "E-mail"
        Me.xx_email1.Enabled = False
        Me.xx_email1.FieldName = "xx_email1"
        Me.xx_email1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_email1.Name = "xx_email1"
        Me.xx_email1.NTSRepositoryComboBox = Nothing
        Me.xx_email1.NTSRepositoryItemCheck = Nothing
        Me.xx_email1.NTSRepositoryItemMemo = Nothing
        Me.xx_email1.NTSRepositoryItemText = Nothing
        Me.xx_email1.OptionsColumn.AllowEdit = False
        Me.xx_email1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_email1.OptionsColumn.ReadOnly = True
        Me.xx_email1.OptionsFilter.AllowFilter = False
        Me.xx_email1.Visible = True
        Me.xx_email1.VisibleIndex = 1
        Me.xx_email1.Width = 139
        '
        'xx_descontle
        '
        Me.xx_descontle.AppearanceCell.Options.UseBackColor = True
        Me.xx_descontle.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descontle.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_descontle.Caption = "Cognome"
        Me.xx_descontle.Enabled = False
        Me.xx_descontle.FieldName = "xx_descontle"
        Me.xx_descontle.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descontle.Name = "xx_descontle"
        Me.xx_descontle.NTSRepositoryComboBox = Nothing
        Me.xx_descontle.NTSRepositoryItemCheck = Nothing
        Me.xx_descontle.NTSRepositoryItemMemo = Nothing
        Me.xx_descontle.NTSRepositoryItemText = Nothing
        Me.xx_descontle.OptionsColumn.AllowEdit = False
        Me.xx_descontle.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_descontle.OptionsColumn.ReadOnly = True
        Me.xx_descontle.OptionsFilter.AllowFilter = False
        Me.xx_descontle.Visible = True
        Me.xx_descontle.VisibleIndex = 2
        Me.xx_descontle.Width = 117
        '
        'xx_descont2le
        '
        Me.xx_descont2le.AppearanceCell.Options.UseBackColor = True
        Me.xx_descont2le.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descont2le.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_descont2le.Caption = "Nome"
        Me.xx_descont2le.Enabled = False
        Me.xx_descont2le.FieldName = "xx_descont2le"
        Me.xx_descont2le.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descont2le.Name = "xx_descont2le"
        Me.xx_descont2le.NTSRepositoryComboBox = Nothing
        Me.xx_descont2le.NTSRepositoryItemCheck = Nothing
        Me.xx_descont2le.NTSRepositoryItemMemo = Nothing
        Me.xx_descont2le.NTSRepositoryItemText = Nothing
        Me.xx_descont2le.OptionsColumn.AllowEdit = False
        Me.xx_descont2le.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_descont2le.OptionsColumn.ReadOnly = True
        Me.xx_descont2le.OptionsFilter.AllowFilter = False
        Me.xx_descont2le.Visible = True
        Me.xx_descont2le.VisibleIndex = 3
        Me.xx_descont2le.Width = 109
        '
        'le_codlead
        '
        Me.le_codlead.AppearanceCell.Options.UseBackColor = True
        Me.le_codlead.AppearanceCell.Options.UseTextOptions = True
        Me.le_codlead.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.le_codlead.Caption = "Lead"
        Me.le_codlead.Enabled = False
        Me.le_codlead.FieldName = "le_codlead"
        Me.le_codlead.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.le_codlead.Name = "le_codlead"
        Me.le_codlead.NTSRepositoryComboBox = Nothing
        Me.le_codlead.NTSRepositoryItemCheck = Nothing
        Me.le_codlead.NTSRepositoryItemMemo = Nothing
        Me.le_codlead.NTSRepositoryItemText = Nothing
        Me.le_codlead.OptionsColumn.AllowEdit = False
        Me.le_codlead.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.le_codlead.OptionsColumn.ReadOnly = True
        Me.le_codlead.OptionsFilter.AllowFilter = False
        Me.le_codlead.Visible = True
        Me.le_codlead.VisibleIndex = 4
        Me.le_codlead.Width = 125
        '
        'le_descr1
        '
        Me.le_descr1.AppearanceCell.Options.UseBackColor = True
        Me.le_descr1.AppearanceCell.Options.UseTextOptions = True
        Me.le_descr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.le_descr1.Caption = "Descrizione"
        Me.le_descr1.Enabled = False
        Me.le_descr1.FieldName = "le_descr1"
        Me.le_descr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.le_descr1.Name = "le_descr1"
        Me.le_descr1.NTSRepositoryComboBox = Nothing
        Me.le_descr1.NTSRepositoryItemCheck = Nothing
        Me.le_descr1.NTSRepositoryItemMemo = Nothing
        Me.le_descr1.NTSRepositoryItemText = Nothing
        Me.le_descr1.OptionsColumn.AllowEdit = False
        Me.le_descr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.le_descr1.OptionsColumn.ReadOnly = True
        Me.le_descr1.OptionsFilter.AllowFilter = False
        Me.le_descr1.Visible = True
        Me.le_descr1.VisibleIndex = 5
        Me.le_descr1.Width = 125
        '
        'xx_desruazl
        '
        Me.xx_desruazl.AppearanceCell.Options.UseBackColor = True
        Me.xx_desruazl.AppearanceCell.Options.UseTextOptions = True
        Me.xx_desruazl.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_desruazl.Caption = "Descr. Ruolo"
        Me.xx_desruazl.Enabled = False
        Me.xx_desruazl.FieldName = "xx_desruazl"
        Me.xx_desruazl.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_desruazl.Name = "xx_desruazl"
        Me.xx_desruazl.NTSRepositoryComboBox = Nothing
        Me.xx_desruazl.NTSRepositoryItemCheck = Nothing
        Me.xx_desruazl.NTSRepositoryItemMemo = Nothing
        Me.xx_desruazl.NTSRepositoryItemText = Nothing
        Me.xx_desruazl.OptionsColumn.AllowEdit = False
        Me.xx_desruazl.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_desruazl.OptionsColumn.ReadOnly = True
        Me.xx_desruazl.OptionsFilter.AllowFilter = False
        Me.xx_desruazl.Visible = True
        Me.xx_desruazl.VisibleIndex = 7
        Me.xx_desruazl.Width = 125
        '
        'xx_codruaz2
        '
        Me.xx_codruaz2.AppearanceCell.Options.UseBackColor = True
        Me.xx_codruaz2.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codruaz2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codruaz2.Caption = "Ruolo"
        Me.xx_codruaz2.Enabled = False
        Me.xx_codruaz2.FieldName = "xx_codruaz2"
        Me.xx_codruaz2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codruaz2.Name = "xx_codruaz2"
        Me.xx_codruaz2.NTSRepositoryComboBox = Nothing
        Me.xx_codruaz2.NTSRepositoryItemCheck = Nothing
        Me.xx_codruaz2.NTSRepositoryItemMemo = Nothing
        Me.xx_codruaz2.NTSRepositoryItemText = Nothing
        Me.xx_codruaz2.OptionsColumn.AllowEdit = False
        Me.xx_codruaz2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codruaz2.OptionsColumn.ReadOnly = True
        Me.xx_codruaz2.OptionsFilter.AllowFilter = False
        Me.xx_codruaz2.Visible = True
        Me.xx_codruaz2.VisibleIndex = 6
        Me.xx_codruaz2.Width = 125
        '
        'pnLeadTop
        '
        Me.pnLeadTop.AllowDrop = True
        Me.pnLeadTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnLeadTop.Appearance.Options.UseBackColor = True
        Me.pnLeadTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnLeadTop.Controls.Add(Me.lbDesRuoloLead)
        Me.pnLeadTop.Controls.Add(Me.lbLead)
        Me.pnLeadTop.Controls.Add(Me.edRuoloLead)
        Me.pnLeadTop.Controls.Add(Me.edLead)
        Me.pnLeadTop.Controls.Add(Me.lbRuoloLead)
        Me.pnLeadTop.Controls.Add(Me.lbNomeLead)
        Me.pnLeadTop.Controls.Add(Me.edNomeLead)
        Me.pnLeadTop.Controls.Add(Me.lbDesLead)
        Me.pnLeadTop.Controls.Add(Me.lbCognomeLead)
        Me.pnLeadTop.Controls.Add(Me.edCognomeLead)
        Me.pnLeadTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnLeadTop.Location = New System.Drawing.Point(0, 0)
        Me.pnLeadTop.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnLeadTop.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnLeadTop.Name = "pnLeadTop"
        Me.pnLeadTop.NTSActiveTrasparency = True
        Me.pnLeadTop.Size = New System.Drawing.Size(436, 80)
        Me.pnLeadTop.TabIndex = 7
        Me.pnLeadTop.Text = "NtsPanel1"
        '
        'lbDesRuoloLead
        '
        Me.lbDesRuoloLead.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDesRuoloLead.BackColor = System.Drawing.Color.Transparent
        Me.lbDesRuoloLead.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesRuoloLead.Location = New System.Drawing.Point(132, 57)
        Me.lbDesRuoloLead.Name = "lbDesRuoloLead"
        Me.lbDesRuoloLead.NTSDbField = ""
        Me.lbDesRuoloLead.Size = New System.Drawing.Size(301, 20)
        Me.lbDesRuoloLead.TabIndex = 18
        Me.lbDesRuoloLead.Tooltip = ""
        Me.lbDesRuoloLead.UseMnemonic = False
        '
        'lbLead
        '
        Me.lbLead.AutoSize = True
        Me.lbLead.BackColor = System.Drawing.Color.Transparent
        Me.lbLead.Location = New System.Drawing.Point(3, 9)
        Me.lbLead.Name = "lbLead"
        Me.lbLead.NTSDbField = ""
        Me.lbLead.Size = New System.Drawing.Size(34, 13)
        Me.lbLead.TabIndex = 6
        Me.lbLead.Text = "Lead:"
        Me.lbLead.Tooltip = ""
        Me.lbLead.UseMnemonic = False
        '
        'edRuoloLead
        '
        Me.edRuoloLead.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.edRuoloLead.EditValue = ""
        Me.edRuoloLead.Location = New System.Drawing.Point(60, 57)
        Me.edRuoloLead.Name = "edRuoloLead"
        Me.edRuoloLead.NTSDbField = ""
        Me.edRuoloLead.NTSForzaVisZoom = False
        Me.edRuoloLead.NTSOldValue = ""
        Me.edRuoloLead.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edRuoloLead.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edRuoloLead.Properties.AutoHeight = False
        Me.edRuoloLead.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edRuoloLead.Properties.MaxLength = 65536
        Me.edRuoloLead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edRuoloLead.Size = New System.Drawing.Size(66, 20)
        Me.edRuoloLead.TabIndex = 17
        Me.edRuoloLead.TextStr = ""
        '
        'edLead
        '
        Me.edLead.Cursor = System.Windows.Forms.Cursors.Default
        Me.edLead.EditValue = "0"
        Me.edLead.Location = New System.Drawing.Point(61, 5)
        Me.edLead.Name = "edLead"
        Me.edLead.NTSDbField = ""
        Me.edLead.NTSFormat = "0"
        Me.edLead.NTSForzaVisZoom = False
        Me.edLead.NTSOldValue = ""
        Me.edLead.Properties.Appearance.Options.UseTextOptions = True
        Me.edLead.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edLead.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edLead.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edLead.Properties.AutoHeight = False
        Me.edLead.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edLead.Properties.MaxLength = 65536
        Me.edLead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edLead.Size = New System.Drawing.Size(114, 20)
        Me.edLead.TabIndex = 14
        Me.edLead.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edLead.TextInt = 0
        '
        'lbRuoloLead
        '
        Me.lbRuoloLead.AutoSize = True
        Me.lbRuoloLead.BackColor = System.Drawing.Color.Transparent
        Me.lbRuoloLead.Location = New System.Drawing.Point(3, 60)
        Me.lbRuoloLead.Name = "lbRuoloLead"
        Me.lbRuoloLead.NTSDbField = ""
        Me.lbRuoloLead.Size = New System.Drawing.Size(38, 13)
        Me.lbRuoloLead.TabIndex = 16
        Me.lbRuoloLead.Text = "Ruolo:"
        Me.lbRuoloLead.Tooltip = ""
        Me.lbRuoloLead.UseMnemonic = False
        '
        'lbNomeLead
        '
        Me.lbNomeLead.AutoSize = True
        Me.lbNomeLead.BackColor = System.Drawing.Color.Transparent
        Me.lbNomeLead.Location = New System.Drawing.Point(226, 34)
        Me.lbNomeLead.Name = "lbNomeLead"
        Me.lbNomeLead.NTSDbField = ""
        Me.lbNomeLead.Size = New System.Drawing.Size(38, 13)
        Me.lbNomeLead.TabIndex = 9
        Me.lbNomeLead.Text = "Nome:"
        Me.lbNomeLead.Tooltip = ""
        Me.lbNomeLead.UseMnemonic = False
        '
        'edNomeLead
        '
        Me.edNomeLead.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edNomeLead.Cursor = System.Windows.Forms.Cursors.Default
        Me.edNomeLead.EditValue = ""
        Me.edNomeLead.Location = New System.Drawing.Point(269, 31)
        Me.edNomeLead.Name = "edNomeLead"
        Me.edNomeLead.NTSDbField = ""
        Me.edNomeLead.NTSForzaVisZoom = False
        Me.edNomeLead.NTSOldValue = ""
        Me.edNomeLead.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edNomeLead.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edNomeLead.Properties.AutoHeight = False
        Me.edNomeLead.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edNomeLead.Properties.MaxLength = 65536
        Me.edNomeLead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edNomeLead.Size = New System.Drawing.Size(164, 20)
        Me.edNomeLead.TabIndex = 11
        Me.edNomeLead.TextStr = ""
        '
        'lbDesLead
        '
        Me.lbDesLead.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDesLead.BackColor = System.Drawing.Color.Transparent
        Me.lbDesLead.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesLead.Location = New System.Drawing.Point(181, 5)
        Me.lbDesLead.Name = "lbDesLead"
        Me.lbDesLead.NTSDbField = ""
        Me.lbDesLead.Size = New System.Drawing.Size(252, 20)
        Me.lbDesLead.TabIndex = 15
        Me.lbDesLead.Tooltip = ""
        Me.lbDesLead.UseMnemonic = False
        '
        'lbCognomeLead
        '
        Me.lbCognomeLead.AutoSize = True
        Me.lbCognomeLead.BackColor = System.Drawing.Color.Transparent
        Me.lbCognomeLead.Location = New System.Drawing.Point(3, 34)
        Me.lbCognomeLead.Name = "lbCognomeLead"
        Me.lbCognomeLead.NTSDbField = ""
        Me.lbCognomeLead.Size = New System.Drawing.Size(56, 13)
        Me.lbCognomeLead.TabIndex = 8
        Me.lbCognomeLead.Text = "Cognome:"
        Me.lbCognomeLead.Tooltip = ""
        Me.lbCognomeLead.UseMnemonic = False
        '
        'edCognomeLead
        '
        Me.edCognomeLead.Cursor = System.Windows.Forms.Cursors.Default
        Me.edCognomeLead.EditValue = ""
        Me.edCognomeLead.Location = New System.Drawing.Point(60, 31)
        Me.edCognomeLead.Name = "edCognomeLead"
        Me.edCognomeLead.NTSDbField = ""
        Me.edCognomeLead.NTSForzaVisZoom = False
        Me.edCognomeLead.NTSOldValue = ""
        Me.edCognomeLead.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edCognomeLead.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edCognomeLead.Properties.AutoHeight = False
        Me.edCognomeLead.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edCognomeLead.Properties.MaxLength = 65536
        Me.edCognomeLead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edCognomeLead.Size = New System.Drawing.Size(160, 20)
        Me.edCognomeLead.TabIndex = 10
        Me.edCognomeLead.TextStr = ""
        '
        'pnBottom
        '
        Me.pnBottom.AllowDrop = True
        Me.pnBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnBottom.Appearance.Options.UseBackColor = True
        Me.pnBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnBottom.Controls.Add(Me.edAggiunti)
        Me.pnBottom.Controls.Add(Me.lbAggiunti)
        Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(0, 287)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.NTSActiveTrasparency = True
        Me.pnBottom.Size = New System.Drawing.Size(445, 32)
        Me.pnBottom.TabIndex = 7
        Me.pnBottom.Text = "NtsPanel1"
        '
        'edAggiunti
        '
        Me.edAggiunti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edAggiunti.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAggiunti.EditValue = ""
        Me.edAggiunti.Location = New System.Drawing.Point(65, 6)
        Me.edAggiunti.Name = "edAggiunti"
        Me.edAggiunti.NTSDbField = ""
        Me.edAggiunti.NTSForzaVisZoom = False
        Me.edAggiunti.NTSOldValue = ""
        Me.edAggiunti.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAggiunti.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAggiunti.Properties.AutoHeight = False
        Me.edAggiunti.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAggiunti.Properties.MaxLength = 65536
        Me.edAggiunti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAggiunti.Size = New System.Drawing.Size(374, 20)
        Me.edAggiunti.TabIndex = 1
        Me.edAggiunti.TextStr = ""
        '
        'lbAggiunti
        '
        Me.lbAggiunti.AutoSize = True
        Me.lbAggiunti.BackColor = System.Drawing.Color.Transparent
        Me.lbAggiunti.Location = New System.Drawing.Point(4, 9)
        Me.lbAggiunti.Name = "lbAggiunti"
        Me.lbAggiunti.NTSDbField = ""
        Me.lbAggiunti.Size = New System.Drawing.Size(62, 13)
        Me.lbAggiunti.TabIndex = 0
        Me.lbAggiunti.Text = "Selezionati:"
        Me.lbAggiunti.Tooltip = ""
        Me.lbAggiunti.UseMnemonic = False
        '
        'pnRight
        '
        Me.pnRight.AllowDrop = True
        Me.pnRight.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnRight.Appearance.Options.UseBackColor = True
        Me.pnRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnRight.Controls.Add(Me.cmdDeseleziona)
        Me.pnRight.Controls.Add(Me.cmdSeleziona)
        Me.pnRight.Controls.Add(Me.ckOttimistico)
        Me.pnRight.Controls.Add(Me.cmdConferma)
        Me.pnRight.Controls.Add(Me.cmdAggiungi)
        Me.pnRight.Controls.Add(Me.cmdAnnulla)
        Me.pnRight.Controls.Add(Me.cmdRicerca)
        Me.pnRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnRight.Location = New System.Drawing.Point(445, 0)
        Me.pnRight.Name = "pnRight"
        Me.pnRight.NTSActiveTrasparency = True
        Me.pnRight.Size = New System.Drawing.Size(88, 319)
        Me.pnRight.TabIndex = 52
        Me.pnRight.Text = "NtsPanel1"
        '
        'cmdDeseleziona
        '
        Me.cmdDeseleziona.ImageText = ""
        Me.cmdDeseleziona.Location = New System.Drawing.Point(7, 134)
        Me.cmdDeseleziona.Name = "cmdDeseleziona"
        Me.cmdDeseleziona.NTSContextMenu = Nothing
        Me.cmdDeseleziona.Size = New System.Drawing.Size(75, 26)
        Me.cmdDeseleziona.TabIndex = 6
        Me.cmdDeseleziona.Text = "Desel. tutti"
        '
        'cmdSeleziona
        '
        Me.cmdSeleziona.ImageText = ""
        Me.cmdSeleziona.Location = New System.Drawing.Point(7, 105)
        Me.cmdSeleziona.Name = "cmdSeleziona"
        Me.cmdSeleziona.NTSContextMenu = Nothing
        Me.cmdSeleziona.Size = New System.Drawing.Size(75, 26)
        Me.cmdSeleziona.TabIndex = 5
        Me.cmdSeleziona.Text = "Sel. tutti"
        '
        'ckOttimistico
        '
        Me.ckOttimistico.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOttimistico.Location = New System.Drawing.Point(7, 70)
        Me.ckOttimistico.Name = "ckOttimistico"
        Me.ckOttimistico.NTSCheckValue = "S"
        Me.ckOttimistico.NTSUnCheckValue = "N"
        Me.ckOttimistico.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOttimistico.Properties.Appearance.Options.UseBackColor = True
        Me.ckOttimistico.Properties.AutoHeight = False
        Me.ckOttimistico.Properties.Caption = "Ottimistico"
        Me.ckOttimistico.Size = New System.Drawing.Size(75, 19)
        Me.ckOttimistico.TabIndex = 4
        '
        'cmdConferma
        '
        Me.cmdConferma.ImageText = ""
        Me.cmdConferma.Location = New System.Drawing.Point(7, 226)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.NTSContextMenu = Nothing
        Me.cmdConferma.Size = New System.Drawing.Size(75, 26)
        Me.cmdConferma.TabIndex = 3
        Me.cmdConferma.Text = "Conferma"
        '
        'cmdAggiungi
        '
        Me.cmdAggiungi.ImageText = ""
        Me.cmdAggiungi.Location = New System.Drawing.Point(7, 184)
        Me.cmdAggiungi.Name = "cmdAggiungi"
        Me.cmdAggiungi.NTSContextMenu = Nothing
        Me.cmdAggiungi.Size = New System.Drawing.Size(75, 26)
        Me.cmdAggiungi.TabIndex = 2
        Me.cmdAggiungi.Text = "Aggiungi"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.ImageText = ""
        Me.cmdAnnulla.Location = New System.Drawing.Point(7, 41)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.NTSContextMenu = Nothing
        Me.cmdAnnulla.Size = New System.Drawing.Size(75, 26)
        Me.cmdAnnulla.TabIndex = 1
        Me.cmdAnnulla.Text = "Annulla"
        '
        'cmdRicerca
        '
        Me.cmdRicerca.ImageText = ""
        Me.cmdRicerca.Location = New System.Drawing.Point(7, 12)
        Me.cmdRicerca.Name = "cmdRicerca"
        Me.cmdRicerca.NTSContextMenu = Nothing
        Me.cmdRicerca.Size = New System.Drawing.Size(75, 26)
        Me.cmdRicerca.TabIndex = 0
        Me.cmdRicerca.Text = "Ricerca"
        '
        'FRMXXSEDE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(533, 319)
        Me.Controls.Add(Me.pnGrid)
        Me.Controls.Add(Me.pnRight)
        Me.MinimizeBox = False
        Me.Name = "FRMXXSEDE"
        Me.Text = "SELEZIONE DESTINATARI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGrid.ResumeLayout(False)
        CType(Me.tsControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsControl.ResumeLayout(False)
        Me.tsOperat.ResumeLayout(False)
        CType(Me.pnOperat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnOperat.ResumeLayout(False)
        CType(Me.grOperat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvOperat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnOperatTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnOperatTop.ResumeLayout(False)
        Me.pnOperatTop.PerformLayout()
        CType(Me.edRuoloOp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNome.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edOperat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCognome.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsConto.ResumeLayout(False)
        CType(Me.pnConto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnConto.ResumeLayout(False)
        CType(Me.grConto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvConto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnContoTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnContoTop.ResumeLayout(False)
        Me.pnContoTop.PerformLayout()
        CType(Me.edRuoloCont.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNomeConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCognomeConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsLead.ResumeLayout(False)
        CType(Me.pnLead, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnLead.ResumeLayout(False)
        CType(Me.grLead, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvLead, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnLeadTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnLeadTop.ResumeLayout(False)
        Me.pnLeadTop.PerformLayout()
        CType(Me.edRuoloLead.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edLead.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edNomeLead.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edCognomeLead.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        Me.pnBottom.PerformLayout()
        CType(Me.edAggiunti.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnRight.ResumeLayout(False)
        Me.pnRight.PerformLayout()
        CType(Me.ckOttimistico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
