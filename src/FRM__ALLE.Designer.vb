Partial Class FRM__ALLE
	Inherits SytaVan.FRM__CHIL

	'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Richiesto da Progettazione Windows Form
	Private components As System.ComponentModel.IContainer

	Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
	Public WithEvents tlbMain As SytaVan.NTSBar
	Public WithEvents tlbNuovo As SytaVan.NTSBarButtonItem
	Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
	Public WithEvents tlbApri As SytaVan.NTSBarButtonItem
	Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
	Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
	Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
	Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
	Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
	Public WithEvents grAlle As SytaVan.NTSGrid
	Public WithEvents grvAlle As SytaVan.NTSGridView
	Public WithEvents xx_alle As SytaVan.NTSGridColumn
	'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
	'Se modificata utilizzando l'editor di Windows Form.  
	'Non modificarla nell'editor del codice.
	Public Overridable Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM__ALLE))
		Me.NtsBarManager1 = New SytaVan.NTSBarManager()
		Me.tlbMain = New SytaVan.NTSBar()
		Me.tlbNuovo = New SytaVan.NTSBarButtonItem()
		Me.tlbCancella = New SytaVan.NTSBarButtonItem()
		Me.tlbApri = New SytaVan.NTSBarButtonItem()
		Me.tlbEsci = New SytaVan.NTSBarButtonItem()
		Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
		Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
		Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
		Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
		Me.grAlle = New SytaVan.NTSGrid()
		Me.grvAlle = New SytaVan.NTSGridView()
		Me.xx_alle = New SytaVan.NTSGridColumn()
		CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grAlle, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grvAlle, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'frmPopup
		'
		Me.frmPopup.Appearance.BackColor = System.Drawing.Color.Red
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
		'NtsBarManager1
		'
		Me.NtsBarManager1.AllowCustomization = False
		Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
		Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
		Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
		Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
		Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
		Me.NtsBarManager1.Form = Me
		Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbCancella, Me.tlbApri, Me.tlbEsci})
		Me.NtsBarManager1.MaxItemId = 17
		'
		'tlbMain
		'
		Me.tlbMain.BarName = "tlbMain"
		Me.tlbMain.DockCol = 0
		Me.tlbMain.DockRow = 0
		Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
		Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci, True)})
		Me.tlbMain.OptionsBar.AllowQuickCustomization = False
		Me.tlbMain.OptionsBar.DisableClose = True
		Me.tlbMain.OptionsBar.DrawDragBorder = False
		Me.tlbMain.OptionsBar.UseWholeRow = True
		Me.tlbMain.Text = "tlbMain"
		'
		'tlbNuovo
		'
		Me.tlbNuovo.Caption = "Nuovo"
		Me.tlbNuovo.Glyph = CType(resources.GetObject("tlbNuovo.Glyph"), System.Drawing.Image)
		Me.tlbNuovo.Id = 0
		Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
		Me.tlbNuovo.Name = "tlbNuovo"
		Me.tlbNuovo.Visible = True
		'
		'tlbCancella
		'
		Me.tlbCancella.Caption = "Cancella"
		Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
		Me.tlbCancella.Id = 2
		Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
		Me.tlbCancella.Name = "tlbCancella"
		Me.tlbCancella.Visible = True
		'
		'tlbApri
		'
		Me.tlbApri.Caption = "Visualizza"
		Me.tlbApri.Glyph = CType(resources.GetObject("tlbApri.Glyph"), System.Drawing.Image)
		Me.tlbApri.Id = 3
		Me.tlbApri.Name = "tlbApri"
		Me.tlbApri.Visible = True
		'
		'tlbEsci
		'
		Me.tlbEsci.Caption = "Esci"
		Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
		Me.tlbEsci.Id = 12
		Me.tlbEsci.Name = "tlbEsci"
		Me.tlbEsci.Visible = True
		'
		'grAlle
		'
		Me.grAlle.Dock = System.Windows.Forms.DockStyle.Fill
		Me.grAlle.EmbeddedNavigator.Name = ""
		Me.grAlle.Location = New System.Drawing.Point(0, 30)
		Me.grAlle.MainView = Me.grvAlle
		Me.grAlle.Name = "grAlle"
		Me.grAlle.Size = New System.Drawing.Size(648, 412)
		Me.grAlle.TabIndex = 5
		Me.grAlle.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvAlle})
		'
		'grvAlle
		'
		Me.grvAlle.ActiveFilterEnabled = False
		Me.grvAlle.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_alle})
		Me.grvAlle.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
		Me.grvAlle.Enabled = True
		Me.grvAlle.GridControl = Me.grAlle
		Me.grvAlle.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
		Me.grvAlle.MinRowHeight = 14
		Me.grvAlle.Name = "grvAlle"
		Me.grvAlle.NTSAllowDelete = True
		Me.grvAlle.NTSAllowInsert = True
		Me.grvAlle.NTSAllowUpdate = True
		Me.grvAlle.NTSMenuContext = Nothing
		Me.grvAlle.OptionsCustomization.AllowRowSizing = True
		Me.grvAlle.OptionsFilter.AllowFilterEditor = False
		Me.grvAlle.OptionsNavigation.EnterMoveNextColumn = True
		Me.grvAlle.OptionsNavigation.UseTabKey = False
		Me.grvAlle.OptionsSelection.EnableAppearanceFocusedRow = False
		Me.grvAlle.OptionsView.ColumnAutoWidth = False
		Me.grvAlle.OptionsView.EnableAppearanceEvenRow = True
		Me.grvAlle.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
		Me.grvAlle.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
		Me.grvAlle.OptionsView.ShowGroupPanel = False
		Me.grvAlle.RowHeight = 16
		'
		'xx_alle
		'
		Me.xx_alle.AppearanceCell.Options.UseBackColor = True
		Me.xx_alle.AppearanceCell.Options.UseTextOptions = True
		Me.xx_alle.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		Me.xx_alle.Caption = " "
		Me.xx_alle.Enabled = False
		Me.xx_alle.FieldName = "xx_alle"
		Me.xx_alle.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
		Me.xx_alle.Name = "xx_alle"
		Me.xx_alle.NTSRepositoryComboBox = Nothing
		Me.xx_alle.NTSRepositoryItemCheck = Nothing
		Me.xx_alle.NTSRepositoryItemMemo = Nothing
		Me.xx_alle.NTSRepositoryItemText = Nothing
		Me.xx_alle.OptionsColumn.AllowEdit = False
		Me.xx_alle.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
		Me.xx_alle.OptionsColumn.ReadOnly = True
		Me.xx_alle.OptionsFilter.AllowFilter = False
		Me.xx_alle.Visible = True
		Me.xx_alle.VisibleIndex = 0
		Me.xx_alle.Width = 70
		'
		'FRM__ALLE
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.ClientSize = New System.Drawing.Size(648, 442)
		Me.Controls.Add(Me.grAlle)
		Me.Controls.Add(Me.barDockControlLeft)
		Me.Controls.Add(Me.barDockControlRight)
		Me.Controls.Add(Me.barDockControlBottom)
		Me.Controls.Add(Me.barDockControlTop)
		Me.Name = "FRM__ALLE"
		Me.NTSLastControlFocussed = Me.grAlle
		Me.Text = "ALLEGATI"
		CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grAlle, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grvAlle, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

End Class
