' Stand-in for the host ERP framework (application, menu, call parameters, entity base, helpers).
' The real ERP hosts this module; this plain replacement only lets the module's code run.
Imports System.IO
Imports System.Reflection
Imports Npgsql

Namespace SytaVan

  Public Delegate Sub NTSEventHandler(ByVal sender As Object, ByRef e As NTSEventArgs)

  Public Class NTSEventArgs
    Inherits EventArgs
    Public TipoEvento As String
    Public Message As String
    Public Sub New(ByVal strTipo As String, ByVal strMessage As String)
      TipoEvento = strTipo
      Message = strMessage
    End Sub
  End Class

  ''' <summary>The logged-in user of the host.</summary>
  Public Class CLE__USER
    Public Nome As String = ""
  End Class

  ''' <summary>The host application: settings, folders, translations and message boxes.</summary>
  Public Class CLE__APP
    ''' <summary>Set by a test to answer message boxes without a window: gets the text, returns the answer.</summary>
    Public Shared RispostaTest As Func(Of String, MsgBoxResult)
    ''' <summary>Every message shown, newest last.</summary>
    Public Shared Messaggi As New List(Of String)

    Public Ditta As String = ""
    Public User As New CLE__USER
    Public Dir As String = ""
    Public ServerDir As String = ""
    Public NetDir As String = ""
    Public ChildImageDir As String = ""
    Public RptDir As String = ""
    Public InfoError As String = ""
    Public ErrorLogFile As String = ""
    Public bTouchScreen As Boolean = False
    Public bBigChar As Boolean = False
    ''' <summary>Database connection string (a host setting naming localhost).</summary>
    Public ConnString As String = ""
    ''' <summary>File where GetSettingBus / SaveSettingBus keep the settings.</summary>
    Public SettingsFile As String = ""

    ''' <summary>Reads a "name=value" settings file into a new application.</summary>
    Public Shared Function DaFile(ByVal strFile As String) As CLE__APP
      Dim o As New CLE__APP
      Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
      For Each l As String In File.ReadAllLines(strFile)
        Dim p As Integer = l.IndexOf("="c)
        If p > 0 AndAlso Not l.TrimStart.StartsWith("#") Then d(l.Substring(0, p).Trim) = l.Substring(p + 1).Trim
      Next
      Dim strBase As String = Path.GetDirectoryName(Path.GetFullPath(strFile))
      o.ConnString = Valore(d, "Connection", "")
      o.Ditta = Valore(d, "Ditta", "")
      o.User.Nome = Valore(d, "User", "")
      o.Dir = Path.GetFullPath(Path.Combine(strBase, Valore(d, "Dir", ".")))
      Directory.CreateDirectory(o.Dir)
      o.ServerDir = o.Dir
      o.NetDir = o.Dir
      o.ChildImageDir = Path.Combine(o.Dir, "Images")
      o.RptDir = Path.Combine(Path.GetDirectoryName(o.Dir), "rpt")
      o.ErrorLogFile = Path.Combine(o.Dir, "errors.log")
      o.SettingsFile = Path.Combine(o.Dir, "settings.txt")
      CLN__STD.bIsBis = Valore(d, "IsBis", "0") = "1"
      Return o
    End Function

    Private Shared Function Valore(ByVal d As Dictionary(Of String, String), ByVal k As String, ByVal strDef As String) As String
      If d.ContainsKey(k) Then Return d(k)
      Return strDef
    End Function

    Public Function Tr(ByVal oObj As Object, ByVal lId As Long, ByVal strText As String) As String
      Return strText.Replace("|", "")
    End Function

    Public Shared Function Mostra(ByVal strText As String, ByVal stile As MsgBoxStyle) As MsgBoxResult
      Messaggi.Add(strText)
      If RispostaTest IsNot Nothing Then Return RispostaTest(strText)
      Return MsgBox(strText, stile, "SytaVan")
    End Function

    Public Sub MsgBoxErr(ByVal strText As String)
      Mostra(strText, MsgBoxStyle.Critical)
    End Sub

    Public Sub MsgBoxInfo(ByVal strText As String)
      Mostra(strText, MsgBoxStyle.Information)
    End Sub

    Public Function MsgBoxInfoYesNo_DefYes(ByVal strText As String) As MsgBoxResult
      Return Mostra(strText, MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
    End Function

    Public Function MsgBoxInfoYesNoCancel_DefYes(ByVal strText As String) As MsgBoxResult
      Return Mostra(strText, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)
    End Function
  End Class

  ''' <summary>A request to open another program of the host, recorded by RunChild.</summary>
  Public Class CLE__RICHIESTA
    Public strProgramma As String
    Public strDitta As String
    Public oParam As CLE__CLDP
  End Class

  ''' <summary>The host menu: settings, licensed modules, lookups and other programs.</summary>
  Public Class CLE__MENU
    Public oApp As CLE__APP
    Public oCleComm As Object = Nothing
    ''' <summary>Licensed-module bits. The host answers 0 (not licensed): only a test's own call sets them.</summary>
    Public lModuliExt As Integer = 0
    Public lModuliSup As Integer = 0
    ''' <summary>What RunChild was asked to open, oldest first.</summary>
    Public RichiesteChild As New List(Of CLE__RICHIESTA)

    Public Sub New(ByVal app As CLE__APP)
      oApp = app
    End Sub

    Public ReadOnly Property App() As CLE__APP
      Get
        Return oApp
      End Get
    End Property

    Public Function ModuliExtDittaDitt(ByVal strDitta As String) As Integer
      Return lModuliExt
    End Function

    Public Function ModuliSupDittaDitt(ByVal strDitta As String) As Integer
      Return lModuliSup
    End Function

    Public Function Remoting(ByVal strNomeDll As String, ByRef strServer As String, ByRef strPort As String) As Boolean
      Return False
    End Function

    Public Function IsCrmUser(ByVal strDitta As String) As Boolean
      Return (lModuliExt And 32) <> 0
    End Function

    Public Function CercaAccessiCrmDaLead(ByVal strDitta As String, ByVal lLead As Integer) As Boolean
      Return (lModuliExt And 32) <> 0
    End Function

    Private Function Chiave(ByVal strChild As String, ByVal strSez As String, ByVal strSotto As String, ByVal strNome As String) As String
      Return strChild & "|" & strSez & "|" & strSotto & "|" & strNome
    End Function

    Private Function LeggiSettaggi() As Dictionary(Of String, String)
      Dim d As New Dictionary(Of String, String)
      If oApp.SettingsFile <> "" AndAlso File.Exists(oApp.SettingsFile) Then
        For Each l As String In File.ReadAllLines(oApp.SettingsFile)
          Dim p As Integer = l.IndexOf("="c)
          If p > 0 Then d(l.Substring(0, p)) = l.Substring(p + 1)
        Next
      End If
      Return d
    End Function

    Public Function GetSettingBus(ByVal strChild As String, ByVal strSez As String, ByVal strSotto As String, ByVal strNome As String, ByVal strDefault As String, ByVal strTipo As String, ByVal strDefault2 As String) As String
      Dim d As Dictionary(Of String, String) = LeggiSettaggi()
      Dim k As String = Chiave(strChild, strSez, strSotto, strNome)
      If d.ContainsKey(k) Then Return d(k)
      Return strDefault
    End Function

    Public Sub SaveSettingBus(ByVal strChild As String, ByVal strSez As String, ByVal strSotto As String, ByVal strNome As String, ByVal strValore As String, ByVal strTipo As String, ByVal s1 As String, ByVal s2 As String, ByVal s3 As String)
      Dim d As Dictionary(Of String, String) = LeggiSettaggi()
      d(Chiave(strChild, strSez, strSotto, strNome)) = strValore
      Dim l As New List(Of String)
      For Each kv As KeyValuePair(Of String, String) In d
        l.Add(kv.Key & "=" & kv.Value)
      Next
      File.WriteAllLines(oApp.SettingsFile, l.ToArray)
    End Sub

    ''' <summary>Tables the host can validate codes against: key column and description column.</summary>
    Private Shared ReadOnly TabelleCodici As New Dictionary(Of String, String()) From {
      {"LEADS", {"le_codlead", "le_descr1"}}, {"OPERAT", {"op_nome", "op_descont"}},
      {"ANAGRA", {"an_conto", "an_descr1"}}, {"TABRUAZ", {"tb_codruaz", "tb_desruaz"}},
      {"CRACT", {"ca_codcrac", "ca_descr"}}, {"TABTACO", {"tb_codtaco", "tb_destaco"}},
      {"TABCAMP", {"tb_codcamp", "tb_descamp"}}, {"OPPORT", {"op_codoppo", "op_descr"}}}

    ''' <summary>Looks the code up in the named table of the company: False when it is not there.
    ''' An empty text code means no code, as the host takes it: accepted with no description.</summary>
    Public Function ValCodiceDb(ByVal strCod As String, ByVal strDitta As String, ByVal strTabella As String, ByVal strTipo As String, Optional ByRef strDescr As String = "", Optional ByRef dttOut As DataTable = Nothing, Optional ByVal s1 As String = "", Optional ByVal s2 As String = "", Optional ByVal s3 As String = "") As Boolean
      If strTipo = "S" AndAlso CLN__STD.NTSCStr(strCod).Trim = "" Then strDescr = "" : Return True
      If Not TabelleCodici.ContainsKey(strTabella) Then Return False
      Dim col() As String = TabelleCodici(strTabella)
      Dim dt As New DataTable
      Using cn As New NpgsqlConnection(oApp.ConnString)
        Dim cmd As New NpgsqlCommand("SELECT * FROM " & strTabella.ToLower & " WHERE codditt = @ditta AND CAST(" & col(0) & " AS TEXT) = @cod", cn)
        cmd.Parameters.AddWithValue("ditta", strDitta)
        cmd.Parameters.AddWithValue("cod", If(strTipo = "N", CLN__STD.NTSCInt(strCod).ToString, strCod))
        Call New NpgsqlDataAdapter(cmd).Fill(dt)
      End Using
      dttOut = dt
      If dt.Rows.Count = 0 Then
        strDescr = ""
        Return False
      End If
      strDescr = CLN__STD.NTSCStr(dt.Rows(0)(col(1)))
      Return True
    End Function

    ''' <summary>Runs no other program: records the request and says so.</summary>
    Public Sub RunChild(ByVal strNamespace As String, ByVal strProgramma As String, ByVal strTitolo As String, ByVal strDitta As String, ByVal s1 As String, ByVal strDll As String, ByRef oParam As CLE__CLDP, ByVal s2 As String, ByVal bModale As Boolean, ByVal bNuovo As Boolean)
      RichiesteChild.Add(New CLE__RICHIESTA With {.strProgramma = strProgramma, .strDitta = strDitta, .oParam = oParam})
      oApp.MsgBoxInfo(strTitolo & ": " & strProgramma & " (" & strDitta & ") " & If(oParam Is Nothing, "", oParam.strParam))
    End Sub
  End Class

  ''' <summary>The call parameters that the host hands to a program.</summary>
  Public Class CLE__CLDP
    Public strParam As String = ""
    Public strNomProg As String = ""
    Public strPar1 As String = ""
    Public strPar2 As String = ""
    Public strPar3 As String = ""
    Public strPar4 As String = ""
    Public strPar5 As String = ""
    Public dPar1 As Decimal
    Public dPar2 As Decimal
    Public dPar3 As Decimal
    Public dPar4 As Decimal
    Public dPar5 As Decimal
    Public bPar1 As Boolean = True
    Public bPar2 As Boolean = True
    Public bPar3 As Boolean = True
    Public bPar4 As Boolean = True
    Public bPar5 As Boolean = True
    Public ctlPar1 As Object
    Public ctlPar2 As Object
    Public ctlPar3 As Object
    ''' <summary>What the called program hands back, by name.</summary>
    Public Ritorni As New Dictionary(Of String, Object)

    Public Sub Ritorno(ByVal strNome As String, ByVal oValore As Object)
      Ritorni(strNome) = oValore
    End Sub
  End Class

  ''' <summary>Parameters of the host's zoom (lookup) windows.</summary>
  Public Class CLE__PATB
    Public nTipologia As Integer
    Public strTipo As String = ""
    Public strAlfpar As String = ""
    Public nAnno As Integer
    Public lNumpar As Integer
  End Class

  ''' <summary>Shared controls handed between host forms.</summary>
  Public Class CLE__EVNT
  End Class

  ''' <summary>Base of the business entities: the application, the company and the remote events.</summary>
  Public Class CLE__BASN
    Public oApp As CLE__APP
    Public strDittaCorrente As String = ""
    Public Event RemoteEvent As NTSEventHandler

    Public Overridable Function Init(ByRef App As CLE__APP, ByRef oScript As Object, ByRef oCleComm As Object, ByVal strNomeApp As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
      oApp = App
      strDittaCorrente = App.Ditta
      Return True
    End Function

    Public Sub ThrowRemoteEvent(ByVal e As NTSEventArgs)
      RaiseEvent RemoteEvent(Me, e)
    End Sub
  End Class

  ''' <summary>Host helpers: conversions, error handling, the thin-client flag and creating classes by name.</summary>
  Public Class CLN__STD
    ''' <summary>The thin-client mode (a host setting).</summary>
    Public Shared bIsBis As Boolean = False

    Public Enum EVE__LID
      Nessuno = 0
    End Enum

    Public Shared Function IsBis() As Boolean
      Return bIsBis
    End Function

    Public Shared Function NTSCStr(ByVal o As Object) As String
      If o Is Nothing OrElse TypeOf o Is DBNull Then Return ""
      Return o.ToString
    End Function

    Public Shared Function NTSCInt(ByVal o As Object) As Integer
      Return CInt(Math.Truncate(NTSCDec(o)))
    End Function

    Public Shared Function NTSCDec(ByVal o As Object) As Decimal
      If o Is Nothing OrElse TypeOf o Is DBNull Then Return 0
      If TypeOf o Is Boolean Then Return If(CBool(o), -1, 0)
      Dim d As Decimal
      If Decimal.TryParse(o.ToString.Trim, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, d) Then Return d
      If Decimal.TryParse(o.ToString.Trim, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d) Then Return d
      Return 0
    End Function

    Public Shared Function NTSCDate(ByVal o As Object) As DateTime
      If o Is Nothing OrElse TypeOf o Is DBNull Then Return DateTime.MinValue
      Return CDate(o)
    End Function

    ''' <summary>Quotes a text for SQL: O'Brian gives 'O''Brian'.</summary>
    Public Shared Function CStrSQL(ByVal o As Object) As String
      Return "'" & NTSCStr(o).Replace("'", "''") & "'"
    End Function

    ''' <summary>Logs the error, shows it when asked, and returns its text.</summary>
    Public Shared Function GestError(ByVal ex As Exception, ByVal oObj As Object, Optional ByVal strMsg As String = "", Optional ByVal strInfoError As String = "", Optional ByVal strLogFile As String = "", Optional ByVal bShow As Boolean = True) As String
      Dim strText As String = If(strMsg <> "", strMsg & vbCrLf, "") & ex.Message
      Try
        If strLogFile <> "" Then File.AppendAllText(strLogFile, Now.ToString("s") & " " & ex.ToString & vbCrLf)
      Catch
      End Try
      If bShow Then CLE__APP.Mostra(strText, MsgBoxStyle.Critical)
      Return strText
    End Function

    ''' <summary>Finds a class of the loaded program by name (or by the end of its full name).</summary>
    Public Shared Function TrovaTipo(ByVal strNome As String) As Type
      For Each a As Assembly In AppDomain.CurrentDomain.GetAssemblies
        Dim tipi() As Type
        Try
          tipi = a.GetTypes
        Catch ex As ReflectionTypeLoadException
          Continue For
        End Try
        For Each t As Type In tipi
          If t.Name = strNome OrElse t.FullName.EndsWith("." & strNome) Then Return t
        Next
      Next
      Return Nothing
    End Function

    ''' <summary>Creates the entity of a module: BEXXWMAI gives the class BEXXWMAI.CLEXXWMAI.</summary>
    Public Shared Function NTSIstanziaDll(ByVal strServerDir As String, ByVal strNetDir As String, ByVal strNomeDll As String, ByVal strNomeEntity As String, ByRef oEntity As Object, ByRef strErr As String, ByVal bRemoting As Boolean, ByVal strServer As String, ByVal strPort As String) As Boolean
      Dim t As Type = TrovaTipo(strNomeEntity & ".CL" & strNomeEntity.Substring(1))
      If t Is Nothing Then
        strErr = strNomeEntity & " not found"
        Return False
      End If
      oEntity = Activator.CreateInstance(t)
      Return True
    End Function

    ''' <summary>Creates the named form of the program.</summary>
    Public Shared Function NTSNewFormModal(ByVal strNome As String) As Object
      Return Activator.CreateInstance(TrovaTipo(strNome))
    End Function

    ''' <summary>Custom classes: the host has none, so nothing is invoked.</summary>
    Public Shared Function CheckInvokeCustomFunction(ByVal bApplica As Boolean, ByVal oObj As Object, ByVal mi As MethodBase, ByVal args As ArrayList, ByRef oRet As Object) As Boolean
      Return False
    End Function
  End Class

End Namespace
