' Small working replacement of the DevExpress WinForms members that the module calls
' (XtraBars, XtraEditors, XtraGrid, XtraTab, Utils, LookAndFeel), built over System.Windows.Forms.
' Properties that only dress a control are plain properties.
Imports System.ComponentModel

Namespace Global.DevExpress.Utils
  Public Enum DefaultBoolean
    [True] = 0
    [False] = 1
    [Default] = 2
  End Enum
  Public Enum WordWrap
    [Default] = 0
    Wrap = 1
    NoWrap = 2
  End Enum
  Public Enum HorzAlignment
    [Default] = 0
    Near = 1
    Center = 2
    Far = 3
  End Enum

  Public Class AppearanceOptions
    Public Property UseBackColor As Boolean
    Public Property UseImage As Boolean
    Public Property UseFont As Boolean
    Public Property UseForeColor As Boolean
    Public Property UseTextOptions As Boolean
  End Class

  Public Class TextOptions
    Public Property WordWrap As WordWrap
    Public Property HAlignment As HorzAlignment
  End Class

  Public Class GraphicsCache
    Public Graphics As Graphics
    Public Sub New(ByVal g As Graphics)
      Graphics = g
    End Sub
  End Class

  Public Class AppearanceObject
    ''' <summary>
    ''' Both colours start at the window system colours in this stub, while DevExpress leaves
    ''' BackColor and ForeColor empty so that the skin or the owning control decides.
    ''' </summary>
    Public Property BackColor As Color = SystemColors.Window
    Public Property ForeColor As Color = SystemColors.WindowText
    Public Property Font As Font
    Public Property GradientMode As Drawing2D.LinearGradientMode
    Public ReadOnly Property Options As New AppearanceOptions
    Public ReadOnly Property TextOptions As New TextOptions
    Public Sub DrawBackground(ByVal cache As GraphicsCache, ByVal bounds As Rectangle)
      Using b As New SolidBrush(BackColor)
        cache.Graphics.FillRectangle(b, bounds)
      End Using
    End Sub
  End Class

  ''' <summary>Shows hints through a tool tip.</summary>
  Public Class ToolTipController
    Inherits Component
    Private ReadOnly ttHint As New ToolTip
    Public Sub ShowHint(ByVal strText As String, ByVal ctl As Control)
      ttHint.SetToolTip(ctl, strText)
    End Sub
    Public Sub ShowHint(ByVal strText As String)
      If Form.ActiveForm IsNot Nothing Then ttHint.Show(strText, Form.ActiveForm, Form.ActiveForm.PointToClient(Cursor.Position), 3000)
    End Sub
    Public Sub HideHint()
      If Form.ActiveForm IsNot Nothing Then ttHint.Hide(Form.ActiveForm)
      ttHint.RemoveAll()
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.LookAndFeel
  Public Enum LookAndFeelStyle
    Flat = 0
    UltraFlat = 1
    Style3D = 2
    Skin = 3
  End Enum
  Public Class UserLookAndFeel
    Public Property Style As LookAndFeelStyle
    Public Property UseDefaultLookAndFeel As Boolean = True
  End Class
End Namespace

Namespace Global.DevExpress.XtraEditors.Controls
  Public Enum BorderStyles
    [Default] = 0
    NoBorder = 1
    Simple = 2
    Flat = 3
    Style3D = 4
  End Enum
  Public Enum ButtonPredefines
    Ellipsis = 0
    Combo = 1
  End Enum
  Public Enum TextEditStyles
    Standard = 0
    DisableTextEditor = 1
  End Enum

  Public Class EditorButton
    Public Property Kind As ButtonPredefines = ButtonPredefines.Ellipsis
    Public Sub New()
    End Sub
    Public Sub New(ByVal k As ButtonPredefines)
      Kind = k
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.XtraEditors.Repository
  ''' <summary>The editor's settings (Properties).</summary>
  Public Class RepositoryItem
    Implements ISupportInitialize
    ''' <summary>
    ''' BeginInit and EndInit do nothing here and in the other stub classes, except
    ''' BarManager.EndInit, while DevExpress holds back updates between the two calls.
    ''' </summary>
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
    ''' <summary>
    ''' MaxLength is only stored and the text box's own limit is never set from it, while in
    ''' DevExpress it stops input at this length.
    ''' </summary>
    Public Property MaxLength As Integer
    Public Property AutoHeight As Boolean = True
    ''' <summary>The check box whose text the caption is.</summary>
    Friend Owner As Control
    Private strCaption As String = ""
    Public Property Caption As String
      Get
        Return strCaption
      End Get
      Set(ByVal value As String)
        strCaption = value
        If Owner IsNot Nothing Then Owner.Text = value
      End Set
    End Property
    ''' <summary>
    ''' DropDownRows is only stored and no list reads it, while DevExpress sizes the drop-down by
    ''' this row count.
    ''' </summary>
    Public Property DropDownRows As Integer = 7
    Public Property TextEditStyle As Controls.TextEditStyles
    Public Property BorderStyle As Controls.BorderStyles
    Public ReadOnly Property Buttons As New List(Of Controls.EditorButton)
    Public ReadOnly Property Appearance As New Utils.AppearanceObject
    Public ReadOnly Property AppearanceDisabled As New Utils.AppearanceObject
  End Class
End Namespace

Namespace Global.DevExpress.XtraEditors
  Public Class PanelControl
    Inherits Panel
    Implements ISupportInitialize
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
    Public ReadOnly Property Appearance As New Utils.AppearanceObject
    Public ReadOnly Property LookAndFeel As New LookAndFeel.UserLookAndFeel
    Private bsBordo As DevExpress.XtraEditors.Controls.BorderStyles
    Public Shadows Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles
      Get
        Return bsBordo
      End Get
      Set(ByVal value As DevExpress.XtraEditors.Controls.BorderStyles)
        bsBordo = value
        MyBase.BorderStyle = If(value = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
      End Set
    End Property
  End Class

  Public Class LabelControl
    Inherits Label
  End Class

  Public Class SimpleButton
    Inherits Button
    Public Sub New()
      Padding = New Padding(0)
    End Sub
    ''' <summary>A low button's caption, which the base leaves out, is drawn centred.</summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
      MyBase.OnPaint(e)
      If Height < 22 Then TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, If(Enabled, ForeColor, SystemColors.GrayText), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub
  End Class

  ''' <summary>A text editor: Text and EditValue are the same value.</summary>
  Public Class TextEdit
    Inherits TextBox
    Public ReadOnly Property Properties As New Repository.RepositoryItem
    ''' <summary>
    ''' Reading EditValue always gives the Text string in this stub, so a number comes back as text
    ''' and a DBNull that was set comes back as an empty string; DevExpress gives back the value
    ''' that was assigned.
    ''' </summary>
    Public Overridable Property EditValue As Object
      Get
        Return Text
      End Get
      Set(ByVal value As Object)
        Text = If(value Is Nothing OrElse TypeOf value Is DBNull, "", value.ToString)
      End Set
    End Property
  End Class

  Public Class MemoEdit
    Inherits TextEdit
    Public Sub New()
      Multiline = True
      ScrollBars = System.Windows.Forms.ScrollBars.Vertical
      AcceptsReturn = True
    End Sub
  End Class

  Public Class CheckEdit
    Inherits CheckBox
    Public ReadOnly Property Properties As New Repository.RepositoryItem
    Public Sub New()
      Properties.Owner = Me
    End Sub
    ''' <summary>
    ''' EditValue is a plain Boolean through CBool in this stub, while DevExpress maps it through
    ''' ValueChecked and ValueUnchecked and also accepts DBNull.
    ''' </summary>
    Public Property EditValue As Object
      Get
        Return Checked
      End Get
      Set(ByVal value As Object)
        Checked = CBool(value)
      End Set
    End Property
  End Class

  Public Delegate Sub ListBoxDrawItemEventHandler(ByVal sender As Object, ByVal e As ListBoxDrawItemEventArgs)

  Public Class ListBoxDrawItemEventArgs
    Inherits EventArgs
    Public ReadOnly Item As Object
    Public ReadOnly Graphics As Graphics
    Public ReadOnly Bounds As Rectangle
    Public ReadOnly Cache As Utils.GraphicsCache
    Public ReadOnly Appearance As New Utils.AppearanceObject
    Public Handled As Boolean
    Public Sub New(ByVal oItem As Object, ByVal g As Graphics, ByVal r As Rectangle)
      Item = oItem
      Graphics = g
      Bounds = r
      Cache = New Utils.GraphicsCache(g)
    End Sub
  End Class

  ''' <summary>A drop-down list bound through DataSource, ValueMember and DisplayMember; EditValue is the selected value.</summary>
  Public Class ComboBoxEdit
    Inherits ComboBox
    Public ReadOnly Property Properties As New Repository.RepositoryItem
    Public Shadows Event DrawItem As ListBoxDrawItemEventHandler
    Public Sub New()
      DropDownStyle = ComboBoxStyle.DropDownList
      DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    End Sub
    ''' <summary>
    ''' EditValue is the SelectedValue of a list bound through ValueMember in this stub, while
    ''' DevExpress's ComboBoxEdit has no ValueMember and its EditValue is the chosen item itself.
    ''' </summary>
    Public Property EditValue As Object
      Get
        Return SelectedValue
      End Get
      Set(ByVal value As Object)
        SelectedValue = value
      End Set
    End Property
    ''' <summary>No change is reported while the list is bound but its ValueMember is not set yet.</summary>
    Protected Overrides Sub OnSelectedValueChanged(ByVal e As EventArgs)
      If TypeOf SelectedValue Is DataRowView Then Return
      MyBase.OnSelectedValueChanged(e)
    End Sub
    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
      If e.Index < 0 Then Return
      ' The event's Item is the item's display text in this stub, not the item object as in
      ' DevExpress. Changes a handler makes to Appearance are not used unless it also sets
      ' Handled.
      Dim a As New ListBoxDrawItemEventArgs(GetItemText(Items(e.Index)), e.Graphics, e.Bounds)
      RaiseEvent DrawItem(Me, a)
      If a.Handled Then Return
      e.DrawBackground()
      TextRenderer.DrawText(e.Graphics, GetItemText(Items(e.Index)), e.Font, e.Bounds, e.ForeColor, TextFormatFlags.Left)
    End Sub
  End Class

  Public Class ListBoxControl
    Inherits ListBox
    Implements ISupportInitialize
    ''' <summary>Rows at the ItemHeight that is set, in a thin border, the height not cut to whole rows.</summary>
    Public Sub New()
      IntegralHeight = False
      BorderStyle = BorderStyle.FixedSingle
    End Sub
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
  End Class

  Public Class XtraForm
    Inherits Form
  End Class

  Public Class XtraUserControl
    Inherits UserControl
  End Class
End Namespace

Namespace Global.DevExpress.XtraTab
  Public Class XtraTabPage
    Inherits TabPage
    Public Class HeaderAppearance
      Public ReadOnly Property Header As New Utils.AppearanceObject
    End Class
    Public ReadOnly Property Appearance As New HeaderAppearance
    Public Property Enable As Boolean = True
  End Class

  Public Class XtraTabPageCollection
    Private ReadOnly oTab As TabControl
    Public Sub New(ByVal t As TabControl)
      oTab = t
    End Sub
    Public Sub AddRange(ByVal pagine() As XtraTabPage)
      oTab.TabPages.AddRange(pagine)
    End Sub
    Default Public ReadOnly Property Item(ByVal i As Integer) As XtraTabPage
      Get
        Return CType(oTab.TabPages(i), XtraTabPage)
      End Get
    End Property
    Public ReadOnly Property Count As Integer
      Get
        Return oTab.TabPages.Count
      End Get
    End Property
  End Class

  Public Class XtraTabControl
    Inherits TabControl
    Implements ISupportInitialize
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
    Public Shadows ReadOnly Property TabPages As XtraTabPageCollection
      Get
        Return New XtraTabPageCollection(Me)
      End Get
    End Property
    Public Property SelectedTabPage As XtraTabPage
      Get
        Return CType(SelectedTab, XtraTabPage)
      End Get
      Set(ByVal value As XtraTabPage)
        SelectedTab = value
      End Set
    End Property
    Public Property SelectedTabPageIndex As Integer
      Get
        Return SelectedIndex
      End Get
      Set(ByVal value As Integer)
        SelectedIndex = value
      End Set
    End Property
  End Class
End Namespace

Namespace Global.DevExpress.XtraBars
  Public Enum BarDockStyle
    None = 0
    Left = 1
    Top = 2
    Right = 3
    Bottom = 4
  End Enum
  Public Enum BarLinkUserDefines
    None = 0
    PaintStyle = 1
  End Enum
  Public Enum BarItemPaintStyle
    Standard = 0
    Caption = 1
    CaptionInMenu = 2
    CaptionGlyph = 3
  End Enum

  Public Class BarShortcut
    Public ReadOnly Key As Keys
    Public Sub New(ByVal k As Keys)
      Key = k
    End Sub
  End Class

  Public Class ItemClickEventArgs
    Inherits EventArgs
    Public ReadOnly Item As BarItem
    Public Sub New(ByVal oItem As BarItem)
      Item = oItem
    End Sub
  End Class
  Public Delegate Sub ItemClickEventHandler(ByVal sender As Object, ByVal e As ItemClickEventArgs)

  Public Class BarItemLink
    Public ReadOnly Item As BarItem
    Public Sub New(ByVal oItem As BarItem)
      Item = oItem
    End Sub
  End Class

  Public Class HighlightedLinkChangedEventArgs
    Inherits EventArgs
    Public ReadOnly Link As BarItemLink
    Public ReadOnly PrevLink As BarItemLink
    Public Sub New(ByVal l As BarItemLink, ByVal p As BarItemLink)
      Link = l
      PrevLink = p
    End Sub
  End Class
  Public Delegate Sub HighlightedLinkChangedEventHandler(ByVal sender As Object, ByVal e As HighlightedLinkChangedEventArgs)

  ''' <summary>A link from a bar or menu to an item.</summary>
  Public Class LinkPersistInfo
    Public ReadOnly Item As BarItem
    Public ReadOnly BeginGroup As Boolean
    Public Sub New(ByVal oItem As BarItem)
      Item = oItem
    End Sub
    Public Sub New(ByVal oItem As BarItem, ByVal bBeginGroup As Boolean)
      Item = oItem
      BeginGroup = bBeginGroup
    End Sub
    ''' <summary>
    ''' The user-defined flags, caption, image and paint style passed to these overloads are
    ''' dropped, while DevExpress keeps them on the link, so they never show here.
    ''' </summary>
    Public Sub New(ByVal u As BarLinkUserDefines, ByVal b As Boolean, ByVal oItem As BarItem, ByVal bBeginGroup As Boolean)
      Item = oItem
      BeginGroup = bBeginGroup
    End Sub
    Public Sub New(ByVal u As BarLinkUserDefines, ByVal oItem As BarItem, ByVal strCaption As String, ByVal bBeginGroup As Boolean, ByVal b2 As Boolean, ByVal b3 As Boolean, ByVal i As Integer, ByVal img As Image, ByVal ps As BarItemPaintStyle)
      Item = oItem
      BeginGroup = bBeginGroup
    End Sub
  End Class

  Public Class LinksInfo
    Inherits List(Of LinkPersistInfo)
    Public Event Cambiati As EventHandler
    Public Shadows Sub AddRange(ByVal l() As LinkPersistInfo)
      MyBase.AddRange(l)
      RaiseEvent Cambiati(Me, EventArgs.Empty)
    End Sub
  End Class

  ''' <summary>An item of a bar or menu: a toolbar button when shown on a bar, a menu entry in a menu.</summary>
  Public Class BarItem
    Inherits Component
    Public Property Name As String = ""
    Public Property Id As Integer
    Public Property Hint As String = ""
    Public Property ItemShortcut As BarShortcut
    Public Property PaintStyle As BarItemPaintStyle
    Public Property Manager As BarManager
    Public Event ItemClick As ItemClickEventHandler
    Friend Event Cambiato As EventHandler
    Private strCaption As String = ""
    Private imgGlyph As Image
    Private bVisible As Boolean = True
    Private bEnabled As Boolean = True

    Public Property Caption As String
      Get
        Return strCaption
      End Get
      Set(ByVal value As String)
        strCaption = value
        RaiseEvent Cambiato(Me, EventArgs.Empty)
      End Set
    End Property
    Public Property Glyph As Image
      Get
        Return imgGlyph
      End Get
      Set(ByVal value As Image)
        imgGlyph = value
        RaiseEvent Cambiato(Me, EventArgs.Empty)
      End Set
    End Property
    Public Property Visible As Boolean
      Get
        Return bVisible
      End Get
      Set(ByVal value As Boolean)
        bVisible = value
        RaiseEvent Cambiato(Me, EventArgs.Empty)
      End Set
    End Property
    Public Property Enabled As Boolean
      Get
        Return bEnabled
      End Get
      Set(ByVal value As Boolean)
        bEnabled = value
        RaiseEvent Cambiato(Me, EventArgs.Empty)
      End Set
    End Property

    ''' <summary>The host's image file of the item: loaded where there is one.</summary>
    Private strGlyphPath As String = ""
    Public Property GlyphPath As String
      Get
        Return strGlyphPath
      End Get
      Set(ByVal value As String)
        strGlyphPath = value
        If value <> "" AndAlso IO.File.Exists(value) Then Glyph = Image.FromFile(value)
      End Set
    End Property

    ''' <summary>What a click on the item does: raises ItemClick.</summary>
    Public Overridable Sub PerformClick()
      If bEnabled Then RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me))
    End Sub

    ''' <summary>The menu entry that shows this item.</summary>
    Friend Overridable Function CreaVoceMenu() As ToolStripItem
      Dim v As New ToolStripMenuItem(Caption, Glyph)
      v.Visible = Visible
      v.Enabled = Enabled
      v.ToolTipText = Hint
      If ItemShortcut IsNot Nothing Then v.ShortcutKeys = ItemShortcut.Key
      AddHandler v.Click, Sub() PerformClick()
      Return v
    End Function

    ''' <summary>The toolbar button that shows this item.</summary>
    Friend Overridable Function CreaBottone() As ToolStripItem
      Dim b As New ToolStripButton(Caption, Glyph)
      b.Visible = Visible
      b.Enabled = Enabled
      b.ToolTipText = If(Hint <> "", Hint, Caption)
      b.DisplayStyle = If(Glyph Is Nothing, ToolStripItemDisplayStyle.Text, ToolStripItemDisplayStyle.ImageAndText)
      AddHandler b.Click, Sub() PerformClick()
      Return b
    End Function
  End Class

  Public Class BarButtonItem
    Inherits BarItem
  End Class

  Public Class BarCheckItem
    Inherits BarItem
    Private bChecked As Boolean
    Public Event CheckedChanged As ItemClickEventHandler
    Public Property Checked As Boolean
      Get
        Return bChecked
      End Get
      Set(ByVal value As Boolean)
        If bChecked = value Then Return
        bChecked = value
        RaiseEvent CheckedChanged(Me, New ItemClickEventArgs(Me))
      End Set
    End Property
    Public Overrides Sub PerformClick()
      If Not Enabled Then Return
      Checked = Not Checked
      MyBase.PerformClick()
    End Sub
    Friend Overrides Function CreaVoceMenu() As ToolStripItem
      Dim v As ToolStripMenuItem = CType(MyBase.CreaVoceMenu(), ToolStripMenuItem)
      v.Checked = Checked
      Return v
    End Function
  End Class

  ''' <summary>An item that opens a menu of its links.</summary>
  Public Class BarSubItem
    Inherits BarItem
    Public ReadOnly Property LinksPersistInfo As New LinksInfo
    Friend Overrides Function CreaVoceMenu() As ToolStripItem
      Dim v As New ToolStripMenuItem(Caption, Glyph)
      v.Visible = Visible
      v.Enabled = Enabled
      ' BeginGroup is ignored in every menu this stub builds, here and in PopupMenu, so no
      ' separator appears, while DevExpress draws one above such a link.
      For Each l As LinkPersistInfo In LinksPersistInfo
        v.DropDownItems.Add(l.Item.CreaVoceMenu())
      Next
      Return v
    End Function
    Friend Overrides Function CreaBottone() As ToolStripItem
      Dim b As New ToolStripDropDownButton(Caption, Glyph)
      b.Visible = Visible
      b.Enabled = Enabled
      b.ToolTipText = If(Hint <> "", Hint, Caption)
      For Each l As LinkPersistInfo In LinksPersistInfo
        b.DropDownItems.Add(l.Item.CreaVoceMenu())
      Next
      Return b
    End Function
  End Class

  Public Class BarOptions
    Public Property AllowQuickCustomization As Boolean
    Public Property DisableClose As Boolean
    Public Property DrawDragBorder As Boolean
    Public Property UseWholeRow As Boolean
  End Class

  ''' <summary>A toolbar: shows its links as buttons.</summary>
  Public Class Bar
    Public Property BarName As String = ""
    Public Property Visible As Boolean = True
    Public Property Text As String = ""
    Public Property DockCol As Integer
    Public Property DockRow As Integer
    Public Property DockStyle As BarDockStyle
    Public ReadOnly Property OptionsBar As New BarOptions
    Public ReadOnly Property LinksPersistInfo As New LinksInfo
  End Class

  Public Class BarDockControl
    Inherits Control
  End Class

  Public Class BarItems
    Inherits List(Of BarItem)
  End Class

  ''' <summary>Shows its bars as tool strips on its form or control, and raises the items' clicks.</summary>
  Public Class BarManager
    Inherits Component
    Implements ISupportInitialize
    Public Property AllowCustomization As Boolean
    Public Property MaxItemId As Integer
    Public ReadOnly Property Bars As New List(Of Bar)
    Public ReadOnly Property Items As New BarItems
    Public ReadOnly Property DockControls As New List(Of BarDockControl)
    Public Event HighlightedLinkChanged As HighlightedLinkChangedEventHandler
    Private ctlForm As Control
    Private ReadOnly tsBarre As New List(Of ToolStrip)
    Private ReadOnly ttController As New Utils.ToolTipController
    Private lnkEvidenziato As BarItemLink

    Public Sub New()
    End Sub
    Public Sub New(ByVal c As IContainer)
      c.Add(Me)
    End Sub

    Public Property Form As Control
      Get
        Return ctlForm
      End Get
      Set(ByVal value As Control)
        ctlForm = value
        Ridisegna()
      End Set
    End Property

    Public Function GetToolTipController() As Utils.ToolTipController
      Return ttController
    End Function

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
      For Each it As BarItem In Items
        it.Manager = Me
        RemoveHandler it.Cambiato, AddressOf ItemCambiato
        AddHandler it.Cambiato, AddressOf ItemCambiato
      Next
      Ridisegna()
    End Sub

    Private Sub ItemCambiato(ByVal sender As Object, ByVal e As EventArgs)
      Ridisegna()
    End Sub

    ''' <summary>Builds a tool strip for each bar on the form.</summary>
    Public Sub Ridisegna()
      If ctlForm Is Nothing Then Return
      For Each ts As ToolStrip In tsBarre
        ctlForm.Controls.Remove(ts)
        ts.Dispose()
      Next
      tsBarre.Clear()
      For Each b As Bar In Bars
        If Not b.Visible Then Continue For
        Dim ts As New ToolStrip
        ts.Name = b.BarName
        ' Bars docked Left, Right or None are all put at the top in this stub, while DevExpress
        ' docks them at their own side or lets them float.
        ts.Dock = If(b.DockStyle = BarDockStyle.Bottom, DockStyle.Bottom, DockStyle.Top)
        ts.ShowItemToolTips = True
        For Each l As LinkPersistInfo In b.LinksPersistInfo
          If l.BeginGroup Then ts.Items.Add(New ToolStripSeparator)
          Dim bt As ToolStripItem = l.Item.CreaBottone()
          Dim it As BarItem = l.Item
          AddHandler bt.MouseEnter, Sub() Evidenzia(New BarItemLink(it))
          AddHandler bt.MouseLeave, Sub() Evidenzia(Nothing)
          ts.Items.Add(bt)
        Next
        tsBarre.Add(ts)
        ctlForm.Controls.Add(ts)
      Next
    End Sub

    Private Sub Evidenzia(ByVal l As BarItemLink)
      Dim p As BarItemLink = lnkEvidenziato
      lnkEvidenziato = l
      RaiseEvent HighlightedLinkChanged(Me, New HighlightedLinkChangedEventArgs(l, p))
    End Sub
  End Class

  ''' <summary>A context menu that shows its links.</summary>
  Public Class PopupMenu
    Inherits Component
    Public Property Name As String = ""
    Public Property Manager As BarManager
    Public ReadOnly Property LinksPersistInfo As New LinksInfo
    Public Overridable Sub ShowPopup(ByVal pt As Point)
      Dim m As New ContextMenuStrip
      For Each l As LinkPersistInfo In LinksPersistInfo
        m.Items.Add(l.Item.CreaVoceMenu())
      Next
      m.Show(pt)
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.XtraGrid
  Public Enum ColumnFilterMode
    Value = 0
    DisplayText = 1
  End Enum
End Namespace

Namespace Global.DevExpress.XtraGrid.Columns
  Public Class OptionsColumn
    Public Property AllowEdit As Boolean = True
    Public Property AllowSort As DevExpress.Utils.DefaultBoolean
    Public Property [ReadOnly] As Boolean
  End Class
  Public Class OptionsColumnFilter
    Public Property AllowFilter As Boolean = True
  End Class

  ''' <summary>A grid column: the field it shows, its caption and whether it is shown and editable.</summary>
  Public Class GridColumn
    Inherits Component
    Public Property Name As String = ""
    Public Property FieldName As String = ""
    Public Property Caption As String = ""
    Public Property Visible As Boolean = True
    Public Property VisibleIndex As Integer
    Public Property Width As Integer = 75
    Public Property Enabled As Boolean = True
    Public Property FilterMode As ColumnFilterMode
    Public ReadOnly Property AppearanceCell As New DevExpress.Utils.AppearanceObject
    Public ReadOnly Property OptionsColumn As New OptionsColumn
    Public ReadOnly Property OptionsFilter As New OptionsColumnFilter
  End Class

  Public Class GridColumnCollection
    Inherits List(Of GridColumn)
    Public Overloads ReadOnly Property Item(ByVal strField As String) As GridColumn
      Get
        Return Find(Function(c) c.FieldName = strField OrElse c.Name = strField)
      End Get
    End Property
  End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Views.Base
  Public Enum ShowFilterPanelMode
    [Default] = 0
    ShowAlways = 1
    Never = 2
  End Enum

  Public Class RowAllowEventArgs
    Inherits EventArgs
    Public RowHandle As Integer
    Public Allow As Boolean = True
    Public Sub New(ByVal r As Integer, ByVal a As Boolean)
      RowHandle = r
      Allow = a
    End Sub
  End Class
  Public Delegate Sub RowAllowEventHandler(ByVal sender As Object, ByVal e As RowAllowEventArgs)

  Public Class BaseView
    Inherits Component
    Implements ISupportInitialize
    Public Property Name As String = ""
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Views.Grid
  Public Enum NewItemRowPosition
    None = 0
    Top = 1
    Bottom = 2
  End Enum
  Public Enum GroupFooterShowMode
    Hidden = 0
    VisibleIfExpanded = 1
    VisibleAlways = 2
  End Enum

  Public Class OptionsCustomization
    Public Property AllowRowSizing As Boolean
  End Class
  Public Class OptionsFilter
    Public Property AllowFilterEditor As Boolean
  End Class
  Public Class OptionsNavigation
    Public Property EnterMoveNextColumn As Boolean
    Public Property UseTabKey As Boolean
  End Class
  Public Class OptionsSelection
    Public Property EnableAppearanceFocusedRow As Boolean
  End Class
  Public Class OptionsView
    Public Property ColumnAutoWidth As Boolean
    Public Property EnableAppearanceEvenRow As Boolean
    Public Property NewItemRowPosition As NewItemRowPosition
    Public Property ShowFilterPanelMode As Base.ShowFilterPanelMode
    Public Property ShowGroupPanel As Boolean
  End Class

  ''' <summary>The view of a grid: its columns over the rows of the grid's data source.</summary>
  Public Class GridView
    Inherits Base.BaseView
    Public Property ActiveFilterEnabled As Boolean
    Public Property CustomizationFormBounds As Rectangle
    Public Property Enabled As Boolean = True
    Public Property GroupFooterShowMode As GroupFooterShowMode
    Public Property MinRowHeight As Integer
    Public Property RowHeight As Integer
    Public ReadOnly Property OptionsCustomization As New OptionsCustomization
    Public ReadOnly Property OptionsFilter As New OptionsFilter
    Public ReadOnly Property OptionsNavigation As New OptionsNavigation
    Public ReadOnly Property OptionsSelection As New OptionsSelection
    Public ReadOnly Property OptionsView As New OptionsView
    Public ReadOnly Property Columns As New Columns.GridColumnCollection
    Public Event DoubleClick As EventHandler
    Private grGrid As GridControl

    Public Property GridControl As GridControl
      Get
        Return grGrid
      End Get
      Set(ByVal value As GridControl)
        grGrid = value
      End Set
    End Property

    Friend Sub OnDoubleClick()
      RaiseEvent DoubleClick(Me, EventArgs.Empty)
    End Sub

    Private ReadOnly Property Tabella As DataGridView
      Get
        Return grGrid.dgvRighe
      End Get
    End Property

    Public ReadOnly Property RowCount As Integer
      Get
        Return Tabella.Rows.Count - If(Tabella.AllowUserToAddRows, 1, 0)
      End Get
    End Property

    Public Property FocusedRowHandle As Integer
      Get
        ' The stub gives -1 when no row has focus, while DevExpress gives
        ' GridControl.InvalidRowHandle.
        If Tabella.CurrentCell Is Nothing Then Return -1
        Return Tabella.CurrentCell.RowIndex
      End Get
      Set(ByVal value As Integer)
        If value >= 0 AndAlso value < Tabella.Rows.Count Then Tabella.CurrentCell = Tabella.Rows(value).Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
      End Set
    End Property

    Public Function GetDataRow(ByVal lRow As Integer) As DataRow
      If lRow < 0 OrElse lRow >= RowCount Then Return Nothing
      Dim drv As DataRowView = TryCast(Tabella.Rows(lRow).DataBoundItem, DataRowView)
      If drv Is Nothing Then Return Nothing
      Return drv.Row
    End Function

    Public Function GetFocusedDataRow() As DataRow
      Return GetDataRow(FocusedRowHandle)
    End Function

    Public Function GetRowCellValue(ByVal lRow As Integer, ByVal strField As String) As Object
      ' For a row out of range, GetDataRow gives Nothing and the indexing throws, while DevExpress
      ' returns null for the cell value.
      Return GetDataRow(lRow)(strField)
    End Function

    Public Sub SetRowCellValue(ByVal lRow As Integer, ByVal strField As String, ByVal oValue As Object)
      GetDataRow(lRow)(strField) = oValue
      Tabella.InvalidateRow(lRow)
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.XtraGrid
  Public Class EmbeddedNavigator
    Public Property Name As String = ""
  End Class

  ''' <summary>A grid: shows the rows of its data source in the columns of its main view, and lets the user edit them.</summary>
  Public Class GridControl
    Inherits UserControl
    Implements ISupportInitialize
    Friend ReadOnly dgvRighe As New DataGridView
    Public ReadOnly Property EmbeddedNavigator As New EmbeddedNavigator
    Public ReadOnly Property ViewCollection As New List(Of Views.Base.BaseView)
    Private oDataSource As Object
    Private grvMain As Views.Grid.GridView

    Public Sub New()
      dgvRighe.Dock = DockStyle.Fill
      dgvRighe.AutoGenerateColumns = False
      ' OptionsView.NewItemRowPosition is never read, so the table never shows a new-item row
      ' whatever that option says.
      dgvRighe.AllowUserToAddRows = False
      dgvRighe.AllowUserToDeleteRows = False
      dgvRighe.RowHeadersVisible = False
      dgvRighe.SelectionMode = DataGridViewSelectionMode.FullRowSelect
      Controls.Add(dgvRighe)
      AddHandler dgvRighe.CellDoubleClick, Sub(s, e) If grvMain IsNot Nothing Then grvMain.OnDoubleClick()
      AddHandler dgvRighe.CurrentCellDirtyStateChanged, Sub(s, e) If TypeOf dgvRighe.CurrentCell Is DataGridViewCheckBoxCell Then dgvRighe.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Public Property MainView As Views.Base.BaseView
      Get
        Return grvMain
      End Get
      Set(ByVal value As Views.Base.BaseView)
        grvMain = CType(value, Views.Grid.GridView)
        grvMain.GridControl = Me
      End Set
    End Property

    Public Property DataSource As Object
      Get
        Return oDataSource
      End Get
      Set(ByVal value As Object)
        oDataSource = value
        ' Columns are built only when DataSource is set, so a MainView, or columns added after
        ' this, show nothing until DataSource is set again; DevExpress updates the columns as they
        ' change.
        CreaColonne()
        dgvRighe.DataSource = value
      End Set
    End Property

    ''' <summary>Makes a column of the table for each visible column of the view.</summary>
    Protected Overridable Sub CreaColonne()
      dgvRighe.Columns.Clear()
      If grvMain Is Nothing Then Return
      ' Columns keep their list order and VisibleIndex is ignored, while DevExpress orders visible
      ' columns by VisibleIndex and hides a column whose index is -1.
      For Each c As Columns.GridColumn In grvMain.Columns
        Dim dc As DataGridViewColumn
        If TypeOf c Is IColonnaCheck AndAlso CType(c, IColonnaCheck).ValoreSi IsNot Nothing Then
          Dim ck As New DataGridViewCheckBoxColumn
          ck.TrueValue = CType(c, IColonnaCheck).ValoreSi
          ck.FalseValue = CType(c, IColonnaCheck).ValoreNo
          dc = ck
        Else
          dc = New DataGridViewTextBoxColumn
        End If
        dc.DataPropertyName = c.FieldName
        dc.Name = c.FieldName
        dc.HeaderText = c.Caption
        dc.Visible = c.Visible
        dc.Width = c.Width
        dc.ReadOnly = Not c.Enabled OrElse c.OptionsColumn.ReadOnly OrElse Not c.OptionsColumn.AllowEdit
        dgvRighe.Columns.Add(dc)
      Next
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
  End Class

  ''' <summary>A column that shows a check box storing the two given values.</summary>
  Public Interface IColonnaCheck
    ReadOnly Property ValoreSi As Object
    ReadOnly Property ValoreNo As Object
  End Interface
End Namespace
