''' <summary>
''' The start program: does the host's part. It reads the host settings, creates the host objects
''' and a child form holding the composer, and calls NTSSetParam with the call parameters given as
''' name=value arguments (settings=FILE names another settings file).
''' </summary>
Public Module Program

  <STAThread>
  Public Sub Main(ByVal args() As String)
    Application.EnableVisualStyles()
    Dim strIni As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SytaVan.ini")
    For Each strArg As String In args
      If strArg.StartsWith("settings=", StringComparison.OrdinalIgnoreCase) Then strIni = strArg.Substring(9)
    Next
    Dim oMenu As New CLE__MENU(CLE__APP.DaFile(strIni))
    Application.Run(ApriComposizione(oMenu, LeggiParametri(args)))
  End Sub

  ''' <summary>The call parameters from name=value arguments; bPar1..5 stay True unless given.
  ''' ctlPar1 names an XML file holding the prepared message's table.</summary>
  Public Function LeggiParametri(ByVal args() As String) As CLE__CLDP
    Dim oPar As New CLE__CLDP
    For Each strArg As String In args
      Dim p As Integer = strArg.IndexOf("="c)
      If p < 0 Then Continue For
      Dim strNome As String = strArg.Substring(0, p)
      Dim strVal As String = strArg.Substring(p + 1)
      Select Case strNome
        Case "settings"
        Case "ctlPar1"
          Dim dt As New DataTable
          dt.ReadXml(strVal)
          oPar.ctlPar1 = dt
        Case "dPar1", "dPar2", "dPar3", "dPar4", "dPar5"
          CallByName(oPar, strNome, CallType.Let, CDec(Val(strVal)))
        Case "bPar1", "bPar2", "bPar3", "bPar4", "bPar5"
          CallByName(oPar, strNome, CallType.Let, strVal = "1" OrElse strVal.ToLower = "true")
        Case Else
          CallByName(oPar, strNome, CallType.Let, strVal)
      End Select
    Next
    Return oPar
  End Function

  ''' <summary>A child form holding the composer, which NTSSetParam sets up when the form loads.</summary>
  Public Function ApriComposizione(ByVal oMenu As CLE__MENU, ByVal oPar As CLE__CLDP) As FRM__CHIL
    Dim frm As New FRM__CHIL
    frm.oMenu = oMenu
    frm.oApp = oMenu.oApp
    frm.DittaCorrente = oMenu.oApp.Ditta
    frm.Text = "Composizione e-mail"
    Dim ctl As New NTSXXWMAI
    ctl.Dock = DockStyle.Fill
    frm.ClientSize = ctl.Size
    frm.Controls.Add(ctl)
    AddHandler frm.Load, Sub() ctl.NTSSetParam(oMenu, "", oPar.strNomProg, oPar)
    AddHandler frm.Shown, Sub() ctl.ActivatedFirst()
    Return frm
  End Function

End Module
