' Stand-in for the host ERP's child form FRM__CHIL, its user-control base NTSUserControl and its
' zoom (lookup) windows. Plain replacements that let the module's code run.
Imports Npgsql

Namespace SytaVan

  ''' <summary>Base of the host's user controls placed in a child form.</summary>
  Public Class NTSUserControl
    Inherits DevExpress.XtraEditors.XtraUserControl
    Public oMenu As CLE__MENU
    Public oApp As CLE__APP
  End Class

  ''' <summary>A lookup window: lists rows and hands back the chosen one.</summary>
  Public Class NTSZOOM
    Public strIn As String = ""
    Public oMenu As CLE__MENU
    ''' <summary>The form the zoom belongs to: its menu when none is set.</summary>
    Public frmPadre As FRM__CHIL
    ''' <summary>Set by a test to choose without a window: gets the rows, returns the chosen index or -1.</summary>
    Public Shared RispostaTest As Func(Of DataTable, Integer)

    Public Function Leggi(ByVal strSql As String, ByVal ParamArray par() As Object) As DataTable
      Dim dt As New DataTable
      Using cn As New NpgsqlConnection(If(oMenu, frmPadre.oMenu).oApp.ConnString)
        Dim cmd As New NpgsqlCommand(strSql, cn)
        For i As Integer = 0 To par.Length - 1
          cmd.Parameters.AddWithValue("p" & i, par(i))
        Next
        Call New NpgsqlDataAdapter(cmd).Fill(dt)
      End Using
      Return dt
    End Function

    ''' <summary>Shows the rows and returns the chosen row, or Nothing.</summary>
    Public Function Scegli(ByVal strTitolo As String, ByVal dt As DataTable) As DataRow
      Dim i As Integer = -1
      If RispostaTest IsNot Nothing Then
        i = RispostaTest(dt)
      Else
        Using f As New Form With {.Text = strTitolo, .Width = 600, .Height = 400, .StartPosition = FormStartPosition.CenterParent}
          Dim g As New DataGridView With {.Dock = DockStyle.Fill, .DataSource = dt, .ReadOnly = True, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AllowUserToAddRows = False}
          Dim p As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
          Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
          Dim ann As New Button With {.Text = "Annulla", .DialogResult = DialogResult.Cancel}
          p.Controls.AddRange(New Control() {ann, ok})
          f.Controls.Add(g)
          f.Controls.Add(p)
          f.AcceptButton = ok
          f.CancelButton = ann
          AddHandler g.CellDoubleClick, Sub() f.DialogResult = DialogResult.OK
          If f.ShowDialog = DialogResult.OK AndAlso g.CurrentRow IsNot Nothing Then i = g.CurrentRow.Index
        End Using
      End If
      If i < 0 OrElse i >= dt.Rows.Count Then Return Nothing
      Return dt.Rows(i)
    End Function

    ''' <summary>ZOOMDOCUMENTI: the documents of type strTipo, year nAnno and series strAlfpar; the choice goes back in strIn, strAlfpar and lNumpar.</summary>
    Public Sub ZoomStrIn(ByVal strZoom As String, ByVal strDitta As String, ByRef oPar As CLE__PATB)
      strIn = ""
      If strZoom <> "ZOOMDOCUMENTI" Then Return
      Dim dt As DataTable = Leggi("SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto FROM testmag WHERE codditt = @p0 AND tm_tipork = @p1 AND tm_anno = @p2 AND (@p3 = '' OR tm_serie = @p3) ORDER BY tm_serie, tm_numdoc", strDitta, oPar.strTipo, oPar.nAnno, oPar.strAlfpar.Trim)
      Dim dr As DataRow = Scegli(strZoom, dt)
      If dr Is Nothing Then Return
      oPar.strAlfpar = CLN__STD.NTSCStr(dr("tm_serie"))
      oPar.lNumpar = CLN__STD.NTSCInt(dr("tm_numdoc"))
      strIn = oPar.lNumpar.ToString
    End Sub
  End Class

  ''' <summary>The look of the host's alert windows.</summary>
  Public Class NTSFormAlert
    Public ReadOnly Appearance As New DevExpress.Utils.AppearanceObject
  End Class

  ''' <summary>The host's child form.</summary>
  Public Class FRM__CHIL
    Inherits DevExpress.XtraEditors.XtraForm
    Public oMenu As CLE__MENU
    Public oApp As CLE__APP
    Public DittaCorrente As String = ""
    Public bRemoting As Boolean
    Public strRemoteServer As String = ""
    Public strRemotePort As String = ""
    Public NTSScript As Object = Nothing
    Public CustomClass As Boolean = False
    Public GctlTipoDoc As String = ""
    Public NTSLastControlFocussed As Control
    Public ReadOnly NTSZOOM As New NTSZOOM With {.frmPadre = Me}
    Public ReadOnly frmPopup As New NTSFormAlert
    Public ReadOnly frmAuto As New NTSFormAlert
    Public ReadOnly dttSmartArt As New DataTable
    ''' <summary>Files the form asked the system to open.</summary>
    Public Shared FileAperti As New List(Of String)
    Private bEnterComeTab As Boolean = True
    Private ReadOnly lstBinding As New List(Of Binding)

    Public Sub New()
      KeyPreview = True
    End Sub

    Public Sub InitControlsBeginEndInit(ByVal ctl As Control, ByVal bFine As Boolean)
      If bFine Then ctl.ResumeLayout() Else ctl.SuspendLayout()
    End Sub

    Public Sub NTSScriptExec(ByVal strNome As String, ByVal oObj As Object, ByVal oArgs As Object)
    End Sub

    Public Overridable Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
    End Sub

    Public Sub GctlSetRoules()
    End Sub

    Public Function NTSNewFormModal(ByVal strNome As String) As Object
      Return CLN__STD.NTSNewFormModal(strNome)
    End Function

    ''' <summary>Opens the file with the program the system associates with it.</summary>
    Public Sub NTSProcessStart(ByVal strFile As String, ByVal strArgs As String)
      FileAperti.Add(strFile)
      If CLE__APP.RispostaTest IsNot Nothing Then Return
      Process.Start(New ProcessStartInfo(strFile, strArgs) With {.UseShellExecute = True})
    End Sub

    ''' <summary>In the thin client the file is shown on the client: here it is opened in place.</summary>
    Public Sub IS_ShowFileOnSbc(ByVal strFile As String)
      NTSProcessStart(strFile, "")
    End Sub

    Public Sub NTSBigBox(ByVal strTesto As String, ByVal strTitolo As String)
      CLE__APP.Mostra(strTitolo & vbCrLf & strTesto, MsgBoxStyle.Critical)
    End Sub

    ''' <summary>The innermost control that has the focus.</summary>
    Private Function ControlloAttivo() As Control
      Dim c As Control = ActiveControl
      While TypeOf c Is ContainerControl AndAlso CType(c, ContainerControl).ActiveControl IsNot Nothing
        c = CType(c, ContainerControl).ActiveControl
      End While
      Return c
    End Function

    ''' <summary>Validates the control that has the focus, so its value reaches the data.</summary>
    Public Sub ValidaLastControl()
      Dim c As Control = ControlloAttivo()
      If c Is Nothing Then Return
      For Each b As Binding In c.DataBindings
        b.WriteValue()
      Next
      If TypeOf c Is NTSTextBoxBase Then CType(c, NTSTextBoxBase).NTSValida()
    End Sub

    Public Sub NTSEnableEnterComeTab()
      bEnterComeTab = True
    End Sub

    Public Sub NTSDisableEnterComeTab()
      bEnterComeTab = False
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
      MyBase.OnKeyDown(e)
      ' F1 opens the host's help on the program's page: the stand-in says so.
      If e.KeyCode = Keys.F1 Then CLE__APP.Mostra("Guida: " & Text, MsgBoxStyle.Information)
      If bEnterComeTab AndAlso e.KeyCode = Keys.Enter AndAlso e.Modifiers = Keys.None AndAlso Not (TypeOf ActiveControl Is TextBoxBase AndAlso CType(ActiveControl, TextBoxBase).Multiline) AndAlso Not (TypeOf ActiveControl Is Button) Then
        SelectNextControl(ActiveControl, True, True, True, True)
        e.Handled = True
      End If
    End Sub

    ''' <summary>Opens the zoom of the focused field where it has one, and puts the chosen code in it.</summary>
    Public Sub NTSCallStandardZoom()
      Dim c As Control = ControlloAttivo()
      Dim ed As NTSTextBoxBase = TryCast(c, NTSTextBoxBase)
      If ed Is Nothing OrElse ed.strTabella = "" OrElse ed.oMenu Is Nothing Then Return
      NTSZOOM.oMenu = ed.oMenu
      Dim dt As DataTable = NTSZOOM.Leggi("SELECT * FROM " & ed.strTabella.ToLower & " WHERE codditt = @p0", ed.DittaCampo())
      Dim dr As DataRow = NTSZOOM.Scegli(ed.strCaption, dt)
      If dr Is Nothing Then Return
      ed.NTSTextDB = CLN__STD.NTSCStr(dr(1))
    End Sub

    Public Sub NTSFormClearDataBinding(ByVal ctl As Control)
      lstBinding.Clear()
      For Each c As Control In ctl.Controls
        c.DataBindings.Clear()
        If TypeOf c Is NTSCheckBox Then CType(c, NTSCheckBox).NTSText.DataBindings.Clear()
        NTSFormClearDataBinding(c)
      Next
    End Sub

    ''' <summary>Binds each control's NTSDbField ("TABLE.column") to the binding source; a change of
    ''' the data is shown in the controls at once.</summary>
    Public Sub NTSFormAddDataBinding(ByVal dc As BindingSource, ByVal ctl As Control)
      Dim dt As DataTable = TryCast(dc.DataSource, DataTable)
      If dt IsNot Nothing Then AddHandler dt.ColumnChanged, Sub() DatiCambiati(dc, Nothing)
      AggiungiBinding(dc, ctl)
      DatiCambiati(dc, Nothing)
    End Sub

    ''' <summary>Shows the current row's values in the bound controls.</summary>
    Private Sub DatiCambiati(ByVal sender As Object, ByVal e As EventArgs)
      Dim drv As DataRowView = TryCast(CType(sender, BindingSource).Current, DataRowView)
      If drv Is Nothing Then Return
      For Each b As Binding In lstBinding
        If b.DataSource IsNot sender OrElse Not drv.Row.Table.Columns.Contains(b.BindingMemberInfo.BindingField) Then Continue For
        Dim p As Reflection.PropertyInfo = b.Control.GetType.GetProperty(b.PropertyName, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.DeclaredOnly)
        If p Is Nothing Then p = GetType(Control).GetProperty(b.PropertyName)
        If p Is Nothing Then p = GetType(ListControl).GetProperty(b.PropertyName)
        Dim v As Object = drv(b.BindingMemberInfo.BindingField)
        If p.PropertyType Is GetType(String) Then v = CLN__STD.NTSCStr(v) Else If TypeOf v Is DBNull Then v = Nothing
        If Object.Equals(p.GetValue(b.Control, Nothing), v) Then Continue For
        Dim ctlPrima As Control = NTSBinding.ctlMostrato
        Dim modo As DataSourceUpdateMode = b.DataSourceUpdateMode
        NTSBinding.ctlMostrato = b.Control
        b.DataSourceUpdateMode = DataSourceUpdateMode.Never
        Try
          p.SetValue(b.Control, v, Nothing)
        Finally
          b.DataSourceUpdateMode = modo
          NTSBinding.ctlMostrato = ctlPrima
        End Try
      Next
    End Sub

    Private Sub AggiungiBinding(ByVal dc As BindingSource, ByVal ctl As Control)
      For Each c As Control In ctl.Controls
        Dim oCampo As INTSDbField = TryCast(c, INTSDbField)
        If TypeOf c Is NTSCheckBox Then
          oCampo = CType(c, NTSCheckBox).NTSText
          CType(oCampo, Control).BindingContext = BindingContext
        End If
        If oCampo IsNot Nothing AndAlso oCampo.NTSDbField.Contains(".") Then
          Dim strCol As String = oCampo.NTSDbField.Substring(oCampo.NTSDbField.IndexOf("."c) + 1)
          CType(oCampo, Control).DataBindings.Clear()
          ' The binding shows the value as it is added: nothing is written back meanwhile.
          NTSBinding.ctlMostrato = CType(oCampo, Control)
          Dim bnd As Binding = CType(oCampo, Control).DataBindings.Add(oCampo.NTSProprietaBinding, dc, strCol, True, DataSourceUpdateMode.Never, "")
          NTSBinding.ctlMostrato = Nothing
          bnd.DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
          lstBinding.Add(bnd)
        End If
        AggiungiBinding(dc, c)
      Next
    End Sub
  End Class

End Namespace
