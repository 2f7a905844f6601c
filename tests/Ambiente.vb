Imports Npgsql

''' <summary>
''' What the tests share: the test database made anew from src/schema.sql with a few rows, the host
''' objects the start program makes, the local SMTP server's mailbox, and helpers that run the
''' composer in a child form as the start program does.
''' </summary>
Public Class Ambiente
  Public Shared ReadOnly ConnString As String = If(Environment.GetEnvironmentVariable("SYTAVAN_TEST_DB"), "Host=localhost;Username=sytavan;Password=sytavan;Database=sytavan_test")
  Public Shared ReadOnly SmtpPort As Integer = CInt(If(Environment.GetEnvironmentVariable("SYTAVAN_SMTP_PORT"), "8025"))
  Public Shared ReadOnly MailDir As String = If(Environment.GetEnvironmentVariable("SYTAVAN_MAILDIR"), "")
  Public Shared ReadOnly Risposte As New Queue(Of MsgBoxResult)

  ''' <summary>The project's root folder.</summary>
  Public Shared Function Radice() As String
    Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
    While Not File.Exists(Path.Combine(d.FullName, "SytaVan.slnx"))
      d = d.Parent
    End While
    Return d.FullName
  End Function

  Public Shared Sub Esegui(ByVal strSql As String, ByVal ParamArray par() As Object)
    Using cn As New NpgsqlConnection(ConnString)
      cn.Open()
      Dim cmd As New NpgsqlCommand(strSql, cn)
      For i As Integer = 0 To par.Length - 1
        cmd.Parameters.AddWithValue("p" & i, par(i))
      Next
      cmd.ExecuteNonQuery()
    End Using
  End Sub

  Public Shared Function Leggi(ByVal strSql As String, ByVal ParamArray par() As Object) As DataTable
    Dim dt As New DataTable
    Using cn As New NpgsqlConnection(ConnString)
      Dim cmd As New NpgsqlCommand(strSql, cn)
      For i As Integer = 0 To par.Length - 1
        cmd.Parameters.AddWithValue("p" & i, par(i))
      Next
      Call New NpgsqlDataAdapter(cmd).Fill(dt)
    End Using
    Return dt
  End Function

  ''' <summary>A new database from the schema, with the rows every test starts from.</summary>
  Public Shared Sub NuovoDatabase()
    Esegui("DROP SCHEMA public CASCADE; CREATE SCHEMA public;")
    Esegui(File.ReadAllText(Path.Combine(Radice(), "src", "schema.sql")))
    Esegui(File.ReadAllText(Path.Combine(Radice(), "tests", "dati.sql")).Replace("@porta", SmtpPort.ToString))
  End Sub

  ''' <summary>The host objects the start program makes, over a new database and application folder.</summary>
  Public Shared Function NuovoMenu(Optional ByVal bIsBis As Boolean = False) As CLE__MENU
    NuovoDatabase()
    Dim strDir As String = Path.Combine(Path.GetTempPath(), "sytavan-test-" & Guid.NewGuid.ToString("N"))
    Directory.CreateDirectory(Path.Combine(strDir, "asc"))
    File.WriteAllText(Path.Combine(strDir, "SytaVan.ini"), "Connection=" & ConnString & vbLf & "User=admin" & vbLf & "Ditta=PROVA" & vbLf & "IsBis=" & If(bIsBis, "1", "0") & vbLf & "Dir=asc" & vbLf)
    CLE__APP.Messaggi.Clear()
    Risposte.Clear()
    CLE__APP.RispostaTest = Function(s) If(Risposte.Count > 0, Risposte.Dequeue, MsgBoxResult.Yes)
    Return New CLE__MENU(CLE__APP.DaFile(Path.Combine(strDir, "SytaVan.ini")))
  End Function

  ''' <summary>Opens the composer with the call parameters as the start program does, and shows it.</summary>
  Public Shared Function Apri(ByVal oMenu As CLE__MENU, ByVal ParamArray args() As String) As NTSXXWMAI
    Dim frm As FRM__CHIL = Program.ApriComposizione(oMenu, Program.LeggiParametri(args))
    Dim ctl As NTSXXWMAI = CType(frm.Controls(0), NTSXXWMAI)
    frm.Show()
    Attendi(300)
    Return ctl
  End Function

  ''' <summary>Lets the UI thread work for the given time.</summary>
  Public Shared Sub Attendi(ByVal lMs As Integer)
    Dim t As DateTime = Now.AddMilliseconds(lMs)
    While Now < t
      Application.DoEvents()
      Threading.Thread.Sleep(10)
    End While
  End Sub

  ''' <summary>Waits until the condition holds, at most 15 seconds.</summary>
  Public Shared Function AttendiChe(ByVal cond As Func(Of Boolean)) As Boolean
    Dim t As DateTime = Now.AddSeconds(15)
    While Now < t
      If cond() Then Return True
      Application.DoEvents()
      Threading.Thread.Sleep(20)
    End While
    Return cond()
  End Function

  ''' <summary>Runs the action on the next modal form that opens (a dialog the code shows).</summary>
  Public Shared Sub SulProssimoDialogo(Of T As Form)(ByVal azione As Action(Of T))
    Dim tm As New Timer With {.Interval = 100}
    AddHandler tm.Tick, Sub()
                          Dim f As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible)
                          If f Is Nothing Then Return
                          tm.Stop()
                          azione(f)
                        End Sub
    tm.Start()
  End Sub

  ''' <summary>The messages that reached the SMTP server.</summary>
  Public Shared Function Posta() As String()
    If MailDir = "" Then Return New String() {}
    Return Directory.GetFiles(Path.Combine(MailDir, "new")).OrderBy(Function(f) File.GetLastWriteTime(f)).Select(Function(f) Decodifica(File.ReadAllText(f))).ToArray
  End Function

  ''' <summary>The message with its base64 parts decoded after it.</summary>
  Private Shared Function Decodifica(ByVal strMail As String) As String
    Dim sb As New Text.StringBuilder(strMail)
    For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(strMail, "base64\r?\n(?:[^\r\n]+\r?\n)*?\r?\n((?:[A-Za-z0-9+/=]+\r?\n)+)", Text.RegularExpressions.RegexOptions.IgnoreCase)
      sb.AppendLine(Text.Encoding.UTF8.GetString(Convert.FromBase64String(m.Groups(1).Value.Replace(vbCr, "").Replace(vbLf, ""))))
    Next
    Return sb.ToString
  End Function
End Class
