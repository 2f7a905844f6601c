' Stand-in for the host ERP's NTS* controls and its web browser control NTSWebBrowser.
' Plain replacements over the DevExpress replacement, doing what the module needs of them.
Imports System.IO
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors

Namespace Global.mshtml
  ''' <summary>COM interop of the HTML document: only declared by the module.</summary>
  Public Interface IHTMLDocument2
  End Interface
End Namespace

Namespace SytaVan

  ''' <summary>A control bound by NTSFormAddDataBinding to the column "TABLE.column" of its NTSDbField.</summary>
  Public Interface INTSDbField
    Property NTSDbField As String
    ReadOnly Property NTSProprietaBinding As String
  End Interface

  ''' <summary>Writes a control's value into its bound row at once: the binding is not active
  ''' before the form is shown, and the code sets fields before that.</summary>
  Public Module NTSBinding
    ''' <summary>The control the binding is showing the data in: as in a real binding, what that
    ''' control does meanwhile is not written back.</summary>
    Public ctlMostrato As Control
    Public Sub ScriviNelDato(ByVal ctl As Control, ByVal oValore As Object)
      If ctl Is ctlMostrato Then Return
      For Each b As Binding In ctl.DataBindings
        Dim bs As BindingSource = TryCast(b.DataSource, BindingSource)
        If bs Is Nothing OrElse Not TypeOf bs.Current Is DataRowView Then Continue For
        Dim dr As DataRow = CType(bs.Current, DataRowView).Row
        Dim col As DataColumn = dr.Table.Columns(b.BindingMemberInfo.BindingField)
        If col Is Nothing Then Continue For
        Dim o As Object = If(oValore, DBNull.Value)
        If col.DataType IsNot GetType(String) AndAlso CLN__STD.NTSCStr(o).Trim = "" Then o = DBNull.Value
        Try
          If Not dr(col).Equals(o) AndAlso CLN__STD.NTSCStr(dr(col)) <> CLN__STD.NTSCStr(o) Then dr(col) = o
        Catch ex As Exception
        End Try
      Next
    End Sub
  End Module

  Public Class NTSPanel
    Inherits PanelControl
    Public Property NTSActiveTrasparency As Boolean
  End Class

  Public Class NTSLabel
    Inherits LabelControl
    Implements INTSDbField
    Public Property NTSDbField As String = "" Implements INTSDbField.NTSDbField
    Public Property Tooltip As String = ""
    Public ReadOnly Property NTSProprietaBinding As String = "Text" Implements INTSDbField.NTSProprietaBinding
  End Class

  Public Class NTSButton
    Inherits SimpleButton
    Public Property ImagePath As String = ""
    Public Property ImageText As String = ""
    Public Property NTSContextMenu As Object
  End Class

  Public Class NTSPictureBox
    Inherits PictureBox
  End Class

  ''' <summary>Base of the host's text fields: binding, caption, the code table and zoom of the field.</summary>
  Public Class NTSTextBoxBase
    Inherits TextEdit
    Implements INTSDbField
    Public Property NTSDbField As String = "" Implements INTSDbField.NTSDbField
    Public ReadOnly Property NTSProprietaBinding As String = "Text" Implements INTSDbField.NTSProprietaBinding
    Public Property NTSForzaVisZoom As Boolean
    Public Property NTSOldValue As String = ""
    Public oMenu As CLE__MENU
    Public strCaption As String = ""
    ''' <summary>The code table that the field is validated against, and its zoom.</summary>
    Public strTabella As String = ""
    Public strZoom As String = ""

    ''' <summary>Host table numbers of the code fields.</summary>
    Private Shared ReadOnly TabelleHost As New Dictionary(Of Integer, String) From {
      {4, "ANAGRA"}, {14, "LEADS"}, {74, "TABCAMP"}, {249, "TABRUAZ"}, {312, "OPPORT"}, {317, "CRACT"}}

    Public Sub NTSSetParamTabe(ByRef Menu As CLE__MENU, ByVal strCapt As String, ByVal nTabella As Integer, Optional ByVal bAmmettiVuoto As Boolean = False)
      oMenu = Menu
      strCaption = strCapt
      If TabelleHost.ContainsKey(nTabella) Then strTabella = TabelleHost(nTabella)
      strZoom = strTabella
    End Sub

    Public Sub NTSSetParamZoom(ByVal strNomeZoom As String)
      strZoom = strNomeZoom
      If strNomeZoom.StartsWith("ZOOM") Then strTabella = strNomeZoom.Substring(4)
    End Sub

    ''' <summary>Sets the text and writes it to the bound data at once.</summary>
    Public Property NTSTextDB As String
      Get
        Return Text
      End Get
      Set(ByVal value As String)
        Text = value
        ScriviNelDato(Me, value)
        NTSValida()
      End Set
    End Property

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
      MyBase.OnTextChanged(e)
      ScriviNelDato(Me, Text)
    End Sub

    ''' <summary>The company of the form that holds the field.</summary>
    Public Function DittaCampo() As String
      Dim f As FRM__CHIL = TryCast(FindForm(), FRM__CHIL)
      If f IsNot Nothing AndAlso f.DittaCorrente <> "" Then Return f.DittaCorrente
      If oMenu IsNot Nothing Then Return oMenu.oApp.Ditta
      Return ""
    End Function

    ''' <summary>A coded field looks its code up and writes the description into the bound row's
    ''' "xx_" column (EMAILS.em_codcrac gives EMAILS.xx_codcrac); an unknown code is refused.</summary>
    Public Overridable Sub NTSValida()
      If strTabella = "" OrElse oMenu Is Nothing OrElse DataBindings.Count = 0 Then Return
      Dim bs As BindingSource = TryCast(DataBindings(0).DataSource, BindingSource)
      If bs Is Nothing OrElse bs.Current Is Nothing Then Return
      Dim drv As DataRowView = CType(bs.Current, DataRowView)
      Dim strCol As String = "xx_" & NTSDbField.Substring(NTSDbField.IndexOf("_"c) + 1)
      If Not drv.Row.Table.Columns.Contains(strCol) Then Return
      Dim strDescr As String = ""
      If CLN__STD.NTSCDec(Text) <> 0 AndAlso Not oMenu.ValCodiceDb(Text, DittaCampo(), strTabella, "N", strDescr) Then
        oMenu.oApp.MsgBoxErr(strCaption & ": " & oMenu.oApp.Tr(Me, 0, "codice inesistente"))
      End If
      drv.Row(strCol) = strDescr
    End Sub

    Protected Overrides Sub OnValidated(ByVal e As EventArgs)
      NTSValida()
      MyBase.OnValidated(e)
    End Sub
  End Class

  Public Class NTSTextBoxStr
    Inherits NTSTextBoxBase
    Public Sub NTSSetParam(ByRef Menu As CLE__MENU, ByVal strCapt As String, ByVal nMaxLen As Integer, Optional ByVal bAmmettiVuoto As Boolean = False)
      oMenu = Menu
      strCaption = strCapt
      If nMaxLen > 0 Then MaxLength = nMaxLen
    End Sub
    Public Property TextStr As String
      Get
        Return Text
      End Get
      Set(ByVal value As String)
        Text = value
      End Set
    End Property
  End Class

  Public Class NTSTextBoxNum
    Inherits NTSTextBoxBase
    Public Property NTSFormat As String = "0"
    Public Sub New()
      Text = "0"
      TextAlign = HorizontalAlignment.Right
    End Sub
    Public Sub NTSSetParam(ByRef Menu As CLE__MENU, ByVal strCapt As String, ByVal strFormat As String, Optional ByVal nCifre As Integer = 9, Optional ByVal dMin As Decimal = 0, Optional ByVal dMax As Decimal = 999999999)
      oMenu = Menu
      strCaption = strCapt
      NTSFormat = strFormat
    End Sub
    Public Property TextInt As Integer
      Get
        Return CLN__STD.NTSCInt(Text)
      End Get
      Set(ByVal value As Integer)
        Text = value.ToString
      End Set
    End Property
    Public Property TextDec As Decimal
      Get
        Return CLN__STD.NTSCDec(Text)
      End Get
      Set(ByVal value As Decimal)
        Text = value.ToString
      End Set
    End Property
  End Class

  Public Class NTSMemoBox
    Inherits MemoEdit
    Implements INTSDbField
    Public Property NTSDbField As String = "" Implements INTSDbField.NTSDbField
    Public ReadOnly Property NTSProprietaBinding As String = "Text" Implements INTSDbField.NTSProprietaBinding
    Public Sub NTSSetParam(ByRef Menu As CLE__MENU, ByVal strCapt As String, ByVal nMaxLen As Integer)
    End Sub
  End Class

  ''' <summary>A check box that stores one of two codes in its hidden text field NTSText.</summary>
  Public Class NTSCheckBox
    Inherits CheckEdit
    Public Property NTSCheckValue As String = "S"
    Public Property NTSUnCheckValue As String = "N"
    Public ReadOnly NTSText As New NTSTextBoxStr

    Public Sub New()
      AddHandler NTSText.TextChanged, Sub() Checked = (NTSText.Text = NTSCheckValue)
    End Sub

    Public Sub NTSSetParam(ByRef Menu As CLE__MENU, ByVal strCapt As String, ByVal strCheck As String, ByVal strUnCheck As String)
      NTSCheckValue = strCheck
      NTSUnCheckValue = strUnCheck
      If Properties.Caption = "" Then Text = strCapt
    End Sub

    Protected Overrides Sub OnCheckedChanged(ByVal e As EventArgs)
      Dim strVal As String = If(Checked, NTSCheckValue, NTSUnCheckValue)
      If NTSText.Text <> strVal Then NTSText.NTSTextDB = strVal
      MyBase.OnCheckedChanged(e)
    End Sub

  End Class

  Public Class NTSComboBox
    Inherits ComboBoxEdit
    Implements INTSDbField
    Public Property NTSDbField As String = "" Implements INTSDbField.NTSDbField
    Public ReadOnly Property NTSProprietaBinding As String = "SelectedValue" Implements INTSDbField.NTSProprietaBinding
    Public Sub NTSSetParam(ByVal strCapt As String)
    End Sub
    Protected Overrides Sub OnSelectedValueChanged(ByVal e As EventArgs)
      MyBase.OnSelectedValueChanged(e)
      If SelectedValue IsNot Nothing AndAlso Not TypeOf SelectedValue Is DataRowView Then ScriviNelDato(Me, SelectedValue)
    End Sub
  End Class

  ''' <summary>A list box whose SelectedValue is the selected item when it has no data source.</summary>
  Public Class NTSListBox
    Inherits ListBoxControl
    Public Property NTSDbField As String = ""
    Public Property ShowToolTips As Boolean
    ''' <summary>Focused also once the list is its container's active control, as the host's list reports it.</summary>
    Public Overrides ReadOnly Property Focused As Boolean
      Get
        ' Unlike the WinForms Focused property, which is true only for the control that holds
        ' input focus, this is also true while the list is only its container's ActiveControl, so
        ' it stays true after input focus moves to another window.
        Return MyBase.Focused OrElse (Parent IsNot Nothing AndAlso Parent.GetContainerControl().ActiveControl Is Me)
      End Get
    End Property
    Public Shadows ReadOnly Property SelectedValue As Object
      Get
        If DataSource Is Nothing Then Return SelectedItem
        Return MyBase.SelectedValue
      End Get
    End Property
  End Class

  Public Class NTSTabControl
    Inherits DevExpress.XtraTab.XtraTabControl
  End Class

  Public Class NTSTabPage
    Inherits DevExpress.XtraTab.XtraTabPage
  End Class

  Public Class NTSToolTipController
    Inherits DevExpress.Utils.ToolTipController
  End Class

  Public Class NTSBarManager
    Inherits BarManager
  End Class

  Public Class NTSBar
    Inherits Bar
    ''' <summary>Uses each item's caption as its hint where it has none.</summary>
    Public Sub NTSSetToolTip()
      For Each l As LinkPersistInfo In LinksPersistInfo
        If l.Item.Hint = "" Then l.Item.Hint = l.Item.Caption
      Next
    End Sub
  End Class

  Public Class NTSBarButtonItem
    Inherits BarButtonItem
  End Class

  Public Class NTSBarSubItem
    Inherits BarSubItem
  End Class

  Public Class NTSBarMenuItem
    Inherits BarCheckItem
    Public Property NTSIsCheckBox As Boolean
  End Class

  ''' <summary>A context menu that shows the links of its sub item.</summary>
  Public Class NTSPopupMenu
    Inherits PopupMenu
    Public Property NTSSubMenuItem As BarSubItem
    Public Overrides Sub ShowPopup(ByVal pt As Point)
      LinksPersistInfo.Clear()
      ' Unlike the DevExpress PopupMenu, which shows the links it holds, each call throws away the
      ' menu's own links and shows a copy of the sub item's links. When NTSSubMenuItem is Nothing
      ' it shows none.
      If NTSSubMenuItem IsNot Nothing Then LinksPersistInfo.AddRange(NTSSubMenuItem.LinksPersistInfo.ToArray)
      MyBase.ShowPopup(pt)
    End Sub
  End Class

  ''' <summary>The host's file dialogs. A test answers them through RispostaTest (the chosen files, or Nothing for Cancel).</summary>
  ''' <summary>Settings of the host's file dialogs that only dress them.</summary>
  Public Class NTSFileDialogBase
    Inherits System.ComponentModel.Component
    Public Property AddExtension As Boolean
    Public Property CheckFileExists As Boolean
    Public Property CheckPathExists As Boolean
    Public Property DefaultExt As String = ""
    Public Property FilterIndex As Integer
    Public Property InitialDirectory As String = ""
    Public Property OverwritePrompt As Boolean
    Public Property ShowHelp As Boolean
    Public Property ShowReadOnly As Boolean
    Public Property Tag As Object
    Public Property Title As String = ""
    Public Property ValidateNames As Boolean
  End Class

  Public Class NTSOpenFileDialog
    Inherits NTSFileDialogBase
    Public Shared RispostaTest As Func(Of String())
    Public oMenu As CLE__MENU
    Public Property Filter As String = ""
    Public Property Multiselect As Boolean = True
    Public Property FileNames As String() = New String() {}
    Public Property FileName As String = ""

    Public Function ShowDialog() As DialogResult
      Dim astr() As String
      If RispostaTest IsNot Nothing Then
        astr = RispostaTest()
      Else
        ' Only Multiselect, Title and a non-empty Filter reach the real dialog. InitialDirectory,
        ' FilterIndex, DefaultExt and the Check* settings are stored but never passed on, whereas
        ' the WinForms OpenFileDialog applies them. Multiselect also starts True here, where the
        ' WinForms one starts False.
        Using d As New OpenFileDialog With {.Multiselect = Multiselect, .Title = Title}
          If Filter <> "" Then d.Filter = Filter
          astr = If(d.ShowDialog = DialogResult.OK, d.FileNames, Nothing)
        End Using
      End If
      If astr Is Nothing OrElse astr.Length = 0 Then Return DialogResult.Cancel
      FileNames = astr
      FileName = astr(0)
      Return DialogResult.OK
    End Function
  End Class

  Public Class NTSSaveFileDialog
    Inherits NTSFileDialogBase
    Public Shared RispostaTest As Func(Of String)
    Public oMenu As CLE__MENU
    Public Property Filter As String = ""
    Public Property FileName As String = ""

    Public Function ShowDialog() As DialogResult
      Dim strFile As String
      If RispostaTest IsNot Nothing Then
        strFile = RispostaTest()
      Else
        ' Only FileName and a non-empty Filter reach the real dialog. Title, OverwritePrompt,
        ' InitialDirectory and DefaultExt are stored but not passed on, whereas the WinForms
        ' SaveFileDialog applies them.
        Using d As New SaveFileDialog With {.FileName = FileName}
          If Filter <> "" Then d.Filter = Filter
          strFile = If(d.ShowDialog = DialogResult.OK, d.FileName, Nothing)
        End Using
      End If
      If strFile Is Nothing Then Return DialogResult.Cancel
      FileName = strFile
      Return DialogResult.OK
    End Function
  End Class

  Public Class NTSGrid
    Inherits DevExpress.XtraGrid.GridControl
  End Class

  Public Class NTSGridView
    Inherits DevExpress.XtraGrid.Views.Grid.GridView
    Public Property NTSAllowDelete As Boolean = True
    Public Property NTSAllowInsert As Boolean = True
    Public Property NTSAllowUpdate As Boolean = True
    Public Property NTSMenuContext As Object
    Public Event NTSBeforeRowUpdate As DevExpress.XtraGrid.Views.Base.RowAllowEventHandler

    Public Sub NTSSetParam(ByRef Menu As CLE__MENU, ByVal strCapt As String)
    End Sub

    Public Function NTSGetCurrentDataRow() As DataRow
      Return GetFocusedDataRow()
    End Function

    ''' <summary>Removes the focused row from the data.</summary>
    Public Function NTSDeleteRigaCorrente(ByVal dc As BindingSource, ByVal bChiedi As Boolean, ByVal o As Object) As Boolean
      Dim dr As DataRow = GetFocusedDataRow()
      If dr Is Nothing Then Return False
      dr.Delete()
      dr.Table.AcceptChanges()
      Return True
    End Function
  End Class

  Public Class NTSGridColumn
    Inherits DevExpress.XtraGrid.Columns.GridColumn
    Implements DevExpress.XtraGrid.IColonnaCheck
    Public Property NTSRepositoryComboBox As Object
    Public Property NTSRepositoryItemCheck As Object
    Public Property NTSRepositoryItemMemo As Object
    Public Property NTSRepositoryItemText As Object
    Private oSi As Object = Nothing
    Private oNo As Object = Nothing

    Public ReadOnly Property ValoreSi As Object Implements DevExpress.XtraGrid.IColonnaCheck.ValoreSi
      Get
        Return oSi
      End Get
    End Property
    Public ReadOnly Property ValoreNo As Object Implements DevExpress.XtraGrid.IColonnaCheck.ValoreNo
      Get
        Return oNo
      End Get
    End Property
    Public ReadOnly Property ColonnaCheck As Boolean
      Get
        Return oSi IsNot Nothing
      End Get
    End Property

    Public Sub NTSSetParamSTR(ByRef Menu As CLE__MENU, ByVal strCapt As String, ByVal nMaxLen As Integer, Optional ByVal bAmmettiVuoto As Boolean = True)
      Caption = strCapt
    End Sub
    Public Sub NTSSetParamNUM(ByRef Menu As CLE__MENU, ByVal strCapt As String, ByVal strFormat As String, Optional ByVal nCifre As Integer = 9, Optional ByVal dMin As Decimal = 0, Optional ByVal dMax As Decimal = 999999999)
      Caption = strCapt
    End Sub
    Public Sub NTSSetParamCHK(ByRef Menu As CLE__MENU, ByVal strCapt As String, ByVal strSi As String, ByVal strNo As String)
      Caption = strCapt
      oSi = strSi
      oNo = strNo
    End Sub
  End Class

  ''' <summary>
  ''' The host's browser control. Mono's WebBrowser has no engine here, so this keeps its own
  ''' document: DocumentText / DocumentStream set the page, Document.Body reads and writes the body,
  ''' DocumentCompleted is raised (posted on the UI thread) after each load, and the body's HTML is
  ''' shown in an editable text box.
  ''' </summary>
  Public Class NTSWebBrowser
    Inherits Control
    Public Event DocumentCompleted As WebBrowserDocumentCompletedEventHandler
    ''' <summary>
    ''' These settings are only stored. Setting Url loads nothing, unlike the WinForms WebBrowser,
    ''' which navigates when Url is set. Pages come only from DocumentText or DocumentStream.
    ''' </summary>
    Public Property AllowNavigation As Boolean = True
    Public Property AllowWebBrowserDrop As Boolean = True
    Public Property DocumentHtml As String = ""
    Public Property IsWebBrowserContextMenuEnabled As Boolean = True
    Public Property ScriptErrorsSuppressed As Boolean
    Public Property Url As Uri
    Public Property WebBrowserShortcutsEnabled As Boolean = True
    Public ReadOnly Document As NTSHtmlDocument
    Friend ReadOnly edVista As New TextBox With {.Multiline = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Both, .AcceptsReturn = True}
    Private strPagina As String = ""
    Friend bAggiorna As Boolean

    Public Sub New()
      Document = New NTSHtmlDocument(Me)
      Controls.Add(edVista)
      AddHandler edVista.TextChanged, Sub() If Not bAggiorna AndAlso Document.Body IsNot Nothing Then Document.Body.InnerHtml = edVista.Text
    End Sub

    Public Property DocumentText As String
      Get
        Return strPagina
      End Get
      Set(ByVal value As String)
        Carica(If(value, ""))
      End Set
    End Property

    Public WriteOnly Property DocumentStream As Stream
      Set(ByVal value As Stream)
        Using r As New StreamReader(value, System.Text.Encoding.Default)
          Carica(r.ReadToEnd)
        End Using
      End Set
    End Property

    Private Sub Carica(ByVal strHtml As String)
      strPagina = strHtml
      Document.Body = New NTSHtmlElement(Me)
      Mostra()
      Dim a As New WebBrowserDocumentCompletedEventArgs(New Uri("about:blank"))
      Dim sc As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
      ' With no SynchronizationContext, as in a test with no message loop, DocumentCompleted is
      ' raised inside the DocumentText or DocumentStream setter, before it returns. The WinForms
      ' WebBrowser raises it only later, once the load has completed.
      If sc Is Nothing Then
        RaiseEvent DocumentCompleted(Me, a)
      Else
        sc.Post(Sub() RaiseEvent DocumentCompleted(Me, a), Nothing)
      End If
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
      MyBase.OnVisibleChanged(e)
      If Visible Then PerformLayout()
    End Sub

    Friend Sub Mostra()
      bAggiorna = True
      edVista.Text = Document.Body.InnerHtml
      bAggiorna = False
    End Sub

    Private Function PosBody(ByRef lFine As Integer) As Integer
      Dim lIni As Integer = strPagina.IndexOf("<body", StringComparison.OrdinalIgnoreCase)
      If lIni < 0 Then
        lFine = strPagina.Length
        Return 0
      End If
      lIni = strPagina.IndexOf(">"c, lIni) + 1
      lFine = strPagina.LastIndexOf("</body>", StringComparison.OrdinalIgnoreCase)
      If lFine < lIni Then lFine = strPagina.Length
      Return lIni
    End Function

    Friend Property Corpo As String
      Get
        Dim lFine As Integer
        Dim lIni As Integer = PosBody(lFine)
        Return strPagina.Substring(lIni, lFine - lIni)
      End Get
      Set(ByVal value As String)
        Dim lFine As Integer
        Dim lIni As Integer = PosBody(lFine)
        strPagina = strPagina.Substring(0, lIni) & value & strPagina.Substring(lFine)
      End Set
    End Property
  End Class

  Public Class NTSHtmlDocument
    Private ReadOnly wb As NTSWebBrowser
    ''' <summary>
    ''' A settable field, left Nothing until the first load and replaced by a new element on each
    ''' load. The WinForms HtmlDocument.Body is read-only, so code that holds an old element still
    ''' edits the current page, because every element reads through the same browser.
    ''' </summary>
    Public Body As NTSHtmlElement
    Friend Sub New(ByVal w As NTSWebBrowser)
      wb = w
    End Sub
    Public Sub Focus()
      wb.edVista.Focus()
    End Sub
  End Class

  ''' <summary>The body of the page: its HTML, and its text with line breaks for br and p.</summary>
  Public Class NTSHtmlElement
    Private ReadOnly wb As NTSWebBrowser
    Friend Sub New(ByVal w As NTSWebBrowser)
      wb = w
    End Sub

    Public Property InnerHtml As String
      Get
        Return wb.Corpo
      End Get
      Set(ByVal value As String)
        wb.Corpo = value
        If Not wb.bAggiorna Then wb.Mostra()
      End Set
    End Property

    Public Property InnerText As String
      Get
        Dim s As String = Text.RegularExpressions.Regex.Replace(InnerHtml, "<!--.*?-->", "", Text.RegularExpressions.RegexOptions.Singleline)
        s = Text.RegularExpressions.Regex.Replace(s, "[\r\n]+", "")
        s = Text.RegularExpressions.Regex.Replace(s, "<(br|/p|/div)[^>]*>", vbCrLf, Text.RegularExpressions.RegexOptions.IgnoreCase)
        s = Text.RegularExpressions.Regex.Replace(s, "<[^>]+>", "")
        Return System.Net.WebUtility.HtmlDecode(s)
      End Get
      Set(ByVal value As String)
        InnerHtml = System.Net.WebUtility.HtmlEncode(If(value, "")).Replace(vbCrLf, "<br>").Replace(vbLf, "<br>")
      End Set
    End Property
  End Class

End Namespace
