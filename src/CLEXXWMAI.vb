Imports System.IO
Imports System.Collections.Generic
Imports Npgsql

Namespace BEXXWMAI

  ''' <summary>
  ''' Entity of the e-mail composer: reads and writes the message (EMAILS, its recipients and
  ''' references EMAILDES, its attachments EMAILALL), the sender accounts and the address book, and
  ''' sends the message (see CLEXXWMAI.Spedizione.vb for the text and the sending).
  ''' </summary>
  Partial Public Class CLEXXWMAI
    Inherits CLE__BASN

#Region "Variabili"
    ''' <summary>The message being composed: EMAILS (one row, dttDati), EMAILDES and EMAILALL.</summary>
    Public dsShared As New DataSet
    Public dttDati As DataTable

    Public bGeneraAttivitPreInvioEmail As Boolean = False
    Public bModCrm As Boolean = False
    ''' <summary>Licensed e-mail module: while it is off the footer strFirmaAggiuntiva is added to what is sent.</summary>
    Public bModEma As Boolean = False
    ''' <summary>An address that is both an operator's and an external one is taken as the external one.</summary>
    Public bPrecedenzaEsterno As Boolean = False
    ''' <summary>Id of the draft being edited (0 none): saving replaces it, sending turns it into the sent message.</summary>
    Public lBozza As Integer = 0
    Public lIdMailOrigine As Integer = 0
    Public strAllegatiDir As String = ""
    ''' <summary>Subfolder of the application folder's "allegati" where the stored attachments are written.</summary>
    Public strCartellaId As String = ""
    Public strChildParent As String = ""
    ''' <summary>"N" stops the automatic closing of the activity after sending.</summary>
    Public strCracMod As String = "S"
    Public strFirmaAggiuntiva As String = ""
    ''' <summary>Message-ID of the message being answered or forwarded.</summary>
    Public strIDMsgEst As String = ""
    Public strIdMsgSrvOrigine As String = ""
    ''' <summary>"R" reply, "I" forward, "" new message.</summary>
    Public strTipo As String = ""

    ''' <summary>Background sending: 0 running, 2 sent, 1 failed (strLastError).</summary>
    Public lFineThread As Integer = 2
    Public strLastError As String = ""
    ''' <summary>Errors of the background sending, with the text in strInfoError at the same index.</summary>
    Public oException As ArrayList = ArrayList.Synchronized(New ArrayList)
    Public strInfoError As ArrayList = ArrayList.Synchronized(New ArrayList)

    ''' <summary>Database columns of each table of dsShared (the callers add their own xx_ columns).</summary>
    Private dicColonne As New Dictionary(Of String, List(Of String))
#End Region

#Region "Accesso al database"
    Private Function Connessione() As NpgsqlConnection
      Dim cn As New NpgsqlConnection(oApp.ConnString)
      cn.Open()
      Return cn
    End Function

    ''' <summary>A command whose parameters @p0, @p1 ... take the given values.</summary>
    Private Function Comando(ByVal cn As NpgsqlConnection, ByVal strSql As String, ByVal oPar() As Object) As NpgsqlCommand
      Dim cmd As New NpgsqlCommand(strSql, cn)
      For i As Integer = 0 To oPar.Length - 1
        cmd.Parameters.AddWithValue("p" & i, If(oPar(i), DBNull.Value))
      Next
      Return cmd
    End Function

    Private Function ApriTabella(ByVal cn As NpgsqlConnection, ByVal strSql As String, ByVal ParamArray oPar() As Object) As DataTable
      Dim dtt As New DataTable
      Using da As New NpgsqlDataAdapter(Comando(cn, strSql, oPar))
        da.Fill(dtt)
      End Using
      Return dtt
    End Function

    Private Function ApriTabella(ByVal strSql As String, ByVal ParamArray oPar() As Object) As DataTable
      Using cn As NpgsqlConnection = Connessione()
        Return ApriTabella(cn, strSql, oPar)
      End Using
    End Function

    Private Function Scalare(ByVal cn As NpgsqlConnection, ByVal strSql As String, ByVal ParamArray oPar() As Object) As Object
      Return Comando(cn, strSql, oPar).ExecuteScalar()
    End Function

    ''' <summary>Reads a table of the message into dsShared and remembers its database columns.</summary>
    Private Sub RiempiTabella(ByVal cn As NpgsqlConnection, ByVal strNome As String, ByVal strSql As String, ByVal lId As Integer)
      Dim dtt As DataTable = ApriTabella(cn, strSql, lId)
      Dim lstColonne As New List(Of String)
      dtt.TableName = strNome
      For Each dc As DataColumn In dtt.Columns
        lstColonne.Add(dc.ColumnName)
      Next
      dicColonne(strNome) = lstColonne
      dsShared.Tables.Add(dtt)
    End Sub

    Private Sub LeggiMessaggio(ByVal lId As Integer)
      dsShared = New DataSet
      Using cn As NpgsqlConnection = Connessione()
        RiempiTabella(cn, "EMAILS", "SELECT * FROM emails WHERE em_id = @p0", lId)
        RiempiTabella(cn, "EMAILDES", "SELECT * FROM emaildes WHERE emd_id = @p0 ORDER BY emd_riga", lId)
        RiempiTabella(cn, "EMAILALL", "SELECT * FROM emailall WHERE ema_id = @p0 ORDER BY ema_riga", lId)
      End Using
      dttDati = dsShared.Tables("EMAILS")
    End Sub

    ''' <summary>Empty texts and zero numbers in every column of a new row.</summary>
    Private Sub ValoriPredefiniti(ByVal dr As DataRow)
      For Each dc As DataColumn In dr.Table.Columns
        If dc.DataType Is GetType(String) Then
          dr(dc) = ""
        ElseIf dc.DataType Is GetType(Integer) OrElse dc.DataType Is GetType(Short) OrElse dc.DataType Is GetType(Long) OrElse dc.DataType Is GetType(Decimal) Then
          dr(dc) = 0
        End If
      Next
    End Sub

    ''' <summary>The company of the message, or the current one.</summary>
    Private Function DittaEmail() As String
      If dttDati IsNot Nothing AndAlso dttDati.Rows.Count <> 0 AndAlso dttDati.Columns.Contains("codditt") Then
        If CLN__STD.NTSCStr(dttDati.Rows(0)("codditt")).Trim <> "" Then Return CLN__STD.NTSCStr(dttDati.Rows(0)("codditt")).Trim
      End If
      Return strDittaCorrente
    End Function

    Private Function GestErrore(ByVal ex As Exception) As String
      Return CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Function
#End Region

#Region "Dati dell'e-mail"
    ''' <summary>A new message: one EMAILS row with the defaults, no recipients or attachments.</summary>
    Public Overridable Function LeggiStrutturaDB(ByRef dsOut As DataSet) As Boolean
      Dim dr As DataRow
      Try
        LeggiMessaggio(0)
        dr = dttDati.NewRow
        ValoriPredefiniti(dr)
        dr("codditt") = strDittaCorrente
        dr("em_utente") = oApp.User.Nome
        dr("em_indrisp") = " "
        dr("em_prior") = "3"
        dr("em_richric") = " "
        dr("em_notifica") = "N"
        dr("em_bozza") = "N"
        dr("em_meeting") = "N"
        dr("em_useimap") = "N"
        dr("em_tipork") = "-"
        dr("em_serie") = " "
        dttDati.Rows.Add(dr)
        lBozza = 0
        dsOut = dsShared
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>The stored message lId with its recipients, references and attachments.</summary>
    Public Overridable Function LeggiDatiEmail(ByVal lId As Integer, ByRef dsOut As DataSet) As Boolean
      Try
        LeggiMessaggio(lId)
        dsOut = dsShared
        If dttDati.Rows.Count = 0 Then
          oApp.MsgBoxErr(oApp.Tr(Me, 131100000000000001, "E-mail |" & lId & "| inesistente"))
          Return False
        End If
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>The user's sender addresses: em_email, and codditt shown as "address - company".</summary>
    Public Overridable Function CaricaMittenti(ByVal strUtente As String, ByRef dttMitt As DataTable) As Boolean
      Try
        dttMitt = ApriTabella("SELECT DISTINCT eda_mailserver AS em_email, eda_mailserver || ' - ' || codditt AS codditt " &
                              "FROM emailda WHERE eda_utente = @p0 OR eda_utente = '' ORDER BY 2", CLN__STD.NTSCStr(strUtente))
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>The "per conto di" addresses (eda_mailserver, value xx_cod), after an empty first entry " ".</summary>
    Public Overridable Function CaricaPerContoDi(ByVal strUtente As String, ByRef dttPerContoDi As DataTable) As Boolean
      Dim dr As DataRow
      Try
        dttPerContoDi = ApriTabella("SELECT DISTINCT eda_mailserver, eda_mailserver AS xx_cod FROM emailda " &
                                    "WHERE eda_percontodi = 'S' AND eda_utente <> @p0 ORDER BY 1", CLN__STD.NTSCStr(strUtente))
        dr = dttPerContoDi.NewRow
        dr("eda_mailserver") = " "
        dr("xx_cod") = " "
        dttPerContoDi.Rows.InsertAt(dr, 0)
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>The current company first, then the others the user has a sender account in (codditt).</summary>
    Public Overridable Function DittePossibili(ByRef dttDitte As DataTable) As Boolean
      Try
        ' The composer's company combo starts on the first row: the current company.
        dttDitte = ApriTabella("SELECT codditt FROM (SELECT codditt FROM emailda WHERE eda_utente = @p0 OR eda_utente = '' " &
                               "UNION SELECT CAST(@p1 AS VARCHAR) WHERE @p1 <> '') x ORDER BY (codditt = @p1) DESC, codditt", oApp.User.Nome, strDittaCorrente)
        Return True
      Catch ex As Exception
        dttDitte = New DataTable
        dttDitte.Columns.Add("codditt", GetType(String))
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>The HTML signature of the sender address ("" when it has none).</summary>
    Public Overridable Function LeggiFirma(ByVal strMitt As String, ByRef strFirma As String) As Boolean
      Dim dtt As DataTable
      Try
        strFirma = ""
        If CLN__STD.NTSCStr(strMitt).Trim = "" Then Return True
        dtt = ApriTabella("SELECT eda_firma FROM emailda WHERE eda_mailserver = @p0 " &
                          "ORDER BY (eda_utente = @p1) DESC, (codditt = @p2) DESC LIMIT 1", strMitt.Trim, oApp.User.Nome, strDittaCorrente)
        If dtt.Rows.Count <> 0 Then strFirma = CLN__STD.NTSCStr(dtt.Rows(0)("eda_firma"))
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>The e-mail that came attached to another one, by its key on the mail server (em_id, em_oggetto).</summary>
    Public Overridable Function CercaEmailAllegata(ByVal strDitta As String, ByVal strChiave As String, ByRef dttEmail As DataTable) As Boolean
      Try
        dttEmail = ApriTabella("SELECT em_id, em_oggetto FROM emails WHERE codditt = @p0 AND em_idmsgserver = @p1", strDitta, strChiave)
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function
#End Region

#Region "Destinatari"
    ''' <summary>
    ''' The addresses of one tab of the recipient picker: "O" operators, "C" accounts' contacts and
    ''' accounts, "L" leads' contacts and leads. Name and surname match from their start, or
    ''' anywhere when bOttimistico; code and role match exactly. The columns are those of the grids.
    ''' </summary>
    Public Overridable Function CercaDest(ByVal strDitta As String, ByVal strNome As String, ByVal strCognome As String, ByVal strCodice As String, ByVal strRuolo As String, ByVal strTipoDest As String, ByVal bOttimistico As Boolean, ByRef dttDest As DataTable) As Boolean
      Dim strSql As String
      Dim strInizio As String = If(bOttimistico, "%", "")
      Dim strWhere As String = ""
      Dim strTab, strCod, strDes, strEmail, strOg As String
      Dim strCol() As String
      Try
        strNome = CLN__STD.NTSCStr(strNome).Trim
        strCognome = CLN__STD.NTSCStr(strCognome).Trim
        strCodice = CLN__STD.NTSCStr(strCodice).Trim
        strRuolo = CLN__STD.NTSCStr(strRuolo).Trim

        If strTipoDest = "O" Then
          ' An operator has one description: name and surname match the start of any of its words.
          If strNome <> "" Then strWhere &= " AND (o.op_descont ILIKE @p1 OR o.op_descont ILIKE '% ' || @p1)"
          If strCognome <> "" Then strWhere &= " AND (o.op_descont ILIKE @p2 OR o.op_descont ILIKE '% ' || @p2)"
          If strCodice <> "" Then strWhere &= " AND UPPER(o.op_nome) = UPPER(@p3)"
          If strRuolo <> "" Then strWhere &= " AND o.op_codruaz = @p4"
          strSql = "SELECT CAST('N' AS VARCHAR) AS xx_sel, o.op_email AS og_email, COALESCE(o.op_descont, '') AS og_descont, " &
                   "CAST('' AS VARCHAR) AS og_descont2, o.op_nome AS og_coperat, o.op_codruaz AS og_codruaz, COALESCE(r.tb_desruaz, '') AS xx_desruaz " &
                   "FROM operat o LEFT JOIN tabruaz r ON r.codditt = o.codditt AND r.tb_codruaz = o.op_codruaz " &
                   "WHERE o.codditt = @p0 AND COALESCE(o.op_email, '') <> ''" & strWhere & " ORDER BY o.op_descont, o.op_nome"
          dttDest = ApriTabella(strSql, strDitta, strInizio & strNome & "%", strInizio & strCognome & "%", strCodice, strRuolo)
          Return True
        End If

        ' Accounts and leads: their contacts, and their own address while no name or role is asked.
        If strTipoDest = "L" Then
          strTab = "leads" : strCod = "le_codlead" : strDes = "le_descr1" : strEmail = "le_email" : strOg = "og_lead"
          strCol = New String() {"xx_selle", "xx_email1", "xx_descontle", "xx_descont2le", "xx_codruaz2", "xx_desruazl"}
        Else
          strTab = "anagra" : strCod = "an_conto" : strDes = "an_descr1" : strEmail = "an_email" : strOg = "og_conto"
          strCol = New String() {"xx_selan", "xx_email", "xx_descont", "xx_descont2", "xx_codruaz", "xx_desruazc"}
        End If
        If strNome <> "" Then strWhere &= " AND g.og_descont ILIKE @p1"
        If strCognome <> "" Then strWhere &= " AND g.og_descont2 ILIKE @p2"
        If CLN__STD.NTSCInt(strCodice) <> 0 Then strWhere &= " AND a." & strCod & " = @p3"
        If strRuolo <> "" Then strWhere &= " AND g.og_codruaz = @p4"
        strSql = "SELECT CAST('N' AS VARCHAR) AS " & strCol(0) & ", g.og_email AS " & strCol(1) & ", " &
                 "COALESCE(g.og_descont, '') AS " & strCol(2) & ", COALESCE(g.og_descont2, '') AS " & strCol(3) & ", " &
                 "a." & strCod & ", COALESCE(a." & strDes & ", '') AS " & strDes & ", g.og_codruaz AS " & strCol(4) & ", " &
                 "COALESCE(r.tb_desruaz, '') AS " & strCol(5) & " " &
                 "FROM organig g JOIN " & strTab & " a ON a.codditt = g.codditt AND a." & strCod & " = g." & strOg & " " &
                 "LEFT JOIN tabruaz r ON r.codditt = g.codditt AND r.tb_codruaz = g.og_codruaz " &
                 "WHERE g.codditt = @p0 AND COALESCE(g.og_email, '') <> ''" & strWhere
        If strNome = "" AndAlso strCognome = "" AndAlso strRuolo = "" Then
          strSql &= " UNION ALL SELECT 'N', a." & strEmail & ", '', '', a." & strCod & ", COALESCE(a." & strDes & ", ''), '', '' " &
                    "FROM " & strTab & " a WHERE a.codditt = @p0 AND COALESCE(a." & strEmail & ", '') <> ''" &
                    If(CLN__STD.NTSCInt(strCodice) <> 0, " AND a." & strCod & " = @p3", "")
        End If
        strSql &= " ORDER BY 6, 5, 4, 3"
        dttDest = ApriTabella(strSql, strDitta, strInizio & strNome & "%", strInizio & strCognome & "%", CLN__STD.NTSCInt(strCodice), strRuolo)
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>True when the address is not yet in the list (so it can be added); False for an empty address.</summary>
    Public Overridable Function IndirizzoPresente(ByVal strIndirizzo As String, ByVal strLista() As String) As Boolean
      Try
        strIndirizzo = SoloIndirizzo(strIndirizzo)
        If strIndirizzo = "" Then Return False
        If strLista Is Nothing Then Return True
        For Each strVoce As String In strLista
          If String.Equals(SoloIndirizzo(strVoce), strIndirizzo, StringComparison.OrdinalIgnoreCase) Then Return False
        Next
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>Leaves each address of the list once, without the sender, as "a; b; ".</summary>
    Public Overridable Function TogliDoppi(ByRef strLista As String, ByVal strMitt As String) As Boolean
      Dim hsVisti As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
      Dim strRis As String = ""
      Try
        If SoloIndirizzo(strMitt) <> "" Then hsVisti.Add(SoloIndirizzo(strMitt))
        For Each strVoce As String In SeparaIndirizzi(strLista)
          If hsVisti.Add(SoloIndirizzo(strVoce)) Then strRis &= strVoce & "; "
        Next
        strLista = strRis
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>The addresses of a recipient field ("a; b, c"), trimmed, without empty ones.</summary>
    Private Function SeparaIndirizzi(ByVal strLista As String) As List(Of String)
      Dim lst As New List(Of String)
      For Each strVoce As String In CLN__STD.NTSCStr(strLista).Split(New Char() {";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
        If strVoce.Trim <> "" Then lst.Add(strVoce.Trim)
      Next
      Return lst
    End Function

    ''' <summary>The bare address of "Name &lt;address&gt;" or of an address.</summary>
    Private Function SoloIndirizzo(ByVal strVoce As String) As String
      Dim strInd As String = CLN__STD.NTSCStr(strVoce).Trim
      Dim i As Integer = strInd.LastIndexOf("<"c)
      If i >= 0 AndAlso strInd.EndsWith(">") Then strInd = strInd.Substring(i + 1, strInd.Length - i - 2).Trim
      Return strInd
    End Function

    ''' <summary>
    ''' Addresses proposed while typing a recipient (xx_proposto address, xx_descr name, xx_descr2
    ''' company or code): operators, contacts, accounts and leads of the message's company whose
    ''' address, name or code contains the text. strEmail and strSoggetto get the first proposal.
    ''' </summary>
    Public Overridable Function AutoComposizione(ByVal strMitt As String, ByVal strTesto As String, ByVal lTipo As Integer, ByVal lPosCarattere As Integer, ByRef strCarattere As String, ByRef strSoggetto As String, ByRef strEmail As String, ByRef dttProposto As DataTable) As Boolean
      Try
        strTesto = CLN__STD.NTSCStr(strTesto).Trim
        dttProposto = ApriTabella("SELECT xx_proposto, xx_descr, xx_descr2 FROM (" &
          "SELECT op_email AS xx_proposto, COALESCE(op_descont, '') AS xx_descr, CAST(op_nome AS VARCHAR) AS xx_descr2, CAST('' AS VARCHAR) AS xx_cod " &
          "FROM operat WHERE codditt = @p0 " &
          "UNION ALL SELECT g.og_email, TRIM(COALESCE(g.og_descont, '') || ' ' || COALESCE(g.og_descont2, '')), COALESCE(a.an_descr1, l.le_descr1, ''), " &
          "CAST(CASE WHEN g.og_conto <> 0 THEN g.og_conto ELSE g.og_lead END AS VARCHAR) " &
          "FROM organig g LEFT JOIN anagra a ON a.codditt = g.codditt AND a.an_conto = g.og_conto AND g.og_conto <> 0 " &
          "LEFT JOIN leads l ON l.codditt = g.codditt AND l.le_codlead = g.og_lead AND g.og_lead <> 0 WHERE g.codditt = @p0 " &
          "UNION ALL SELECT an_email, COALESCE(an_descr1, ''), CAST(an_conto AS VARCHAR), CAST(an_conto AS VARCHAR) FROM anagra WHERE codditt = @p0 " &
          "UNION ALL SELECT le_email, COALESCE(le_descr1, ''), CAST(le_codlead AS VARCHAR), CAST(le_codlead AS VARCHAR) FROM leads WHERE codditt = @p0" &
          ") x WHERE COALESCE(xx_proposto, '') <> '' AND (xx_cod = @p1 OR xx_proposto ILIKE @p2 OR xx_descr ILIKE @p2 OR xx_descr2 ILIKE @p2) " &
          "ORDER BY xx_proposto LIMIT 200", DittaEmail(), strTesto, "%" & strTesto & "%")
        strCarattere = strTesto
        strEmail = ""
        strSoggetto = ""
        If dttProposto.Rows.Count <> 0 Then
          strEmail = CLN__STD.NTSCStr(dttProposto.Rows(0)("xx_proposto"))
          strSoggetto = CLN__STD.NTSCStr(dttProposto.Rows(0)("xx_descr"))
        End If
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>
    ''' Fills the account, lead, contact, operator and name of a recipient row from its address
    ''' (emd_dest), looking among the external people first when bPrecedenzaEsterno.
    ''' </summary>
    Private Sub RisolviIndirizzo(ByVal cn As NpgsqlConnection, ByVal strDitta As String, ByVal dr As DataRow)
      Dim strInd As String = CLN__STD.NTSCStr(dr("emd_dest")).Trim
      Dim dtt As DataTable = Nothing
      Dim strOrdine() As String = If(bPrecedenzaEsterno, New String() {"G", "L", "C", "O"}, New String() {"O", "G", "L", "C"})
      For Each strDove As String In strOrdine
        Select Case strDove
          Case "O"
            dtt = ApriTabella(cn, "SELECT op_nome, COALESCE(op_descont, '') AS xx_nome FROM operat WHERE codditt = @p0 AND LOWER(op_email) = LOWER(@p1) LIMIT 1", strDitta, strInd)
            If dtt.Rows.Count <> 0 Then dr("emd_opdest") = dtt.Rows(0)("op_nome")
          Case "G"
            dtt = ApriTabella(cn, "SELECT og_progr, og_conto, og_lead, TRIM(COALESCE(og_descont, '') || ' ' || COALESCE(og_descont2, '')) AS xx_nome " &
                                  "FROM organig WHERE codditt = @p0 AND LOWER(og_email) = LOWER(@p1) LIMIT 1", strDitta, strInd)
            If dtt.Rows.Count <> 0 Then
              dr("emd_ogprogr") = dtt.Rows(0)("og_progr")
              dr("emd_contodest") = dtt.Rows(0)("og_conto")
              dr("emd_leaddest") = dtt.Rows(0)("og_lead")
            End If
          Case "L"
            dtt = ApriTabella(cn, "SELECT le_codlead, COALESCE(le_descr1, '') AS xx_nome FROM leads WHERE codditt = @p0 AND LOWER(le_email) = LOWER(@p1) LIMIT 1", strDitta, strInd)
            If dtt.Rows.Count <> 0 Then dr("emd_leaddest") = dtt.Rows(0)("le_codlead")
          Case Else
            dtt = ApriTabella(cn, "SELECT an_conto, COALESCE(an_descr1, '') AS xx_nome FROM anagra WHERE codditt = @p0 AND LOWER(an_email) = LOWER(@p1) LIMIT 1", strDitta, strInd)
            If dtt.Rows.Count <> 0 Then dr("emd_contodest") = dtt.Rows(0)("an_conto")
        End Select
        If dtt.Rows.Count <> 0 Then
          If CLN__STD.NTSCStr(dtt.Rows(0)("xx_nome")).Trim <> "" Then dr("emd_nomedest") = dtt.Rows(0)("xx_nome")
          Exit For
        End If
      Next
    End Sub

    ''' <summary>
    ''' Replaces the recipient rows of EMAILDES (T to, C cc, D bcc) with the addresses of the three
    ''' fields; the references (B) stay. Each address gets its account, lead, contact or operator.
    ''' </summary>
    Private Sub RicostruisciDestinatari(ByVal cn As NpgsqlConnection, ByVal strDitta As String, ByVal lstA As List(Of String), ByVal lstCc As List(Of String), ByVal lstCcn As List(Of String))
      Dim dttDes As DataTable = dsShared.Tables("EMAILDES")
      Dim lRiga As Integer = 0
      Dim dr As DataRow
      Dim strTipi() As String = {"T", "C", "D"}
      Dim lstListe() As List(Of String) = {lstA, lstCc, lstCcn}
      For i As Integer = dttDes.Rows.Count - 1 To 0 Step -1
        If dttDes.Rows(i).RowState <> DataRowState.Deleted AndAlso Array.IndexOf(strTipi, CLN__STD.NTSCStr(dttDes.Rows(i)("emd_tipodes"))) >= 0 Then dttDes.Rows.RemoveAt(i)
      Next
      For Each drDes As DataRow In dttDes.Select()
        If CLN__STD.NTSCInt(drDes("emd_riga")) >= lRiga Then lRiga = CLN__STD.NTSCInt(drDes("emd_riga")) + 1
      Next
      For k As Integer = 0 To 2
        For Each strVoce As String In lstListe(k)
          dr = dttDes.NewRow
          ValoriPredefiniti(dr)
          dr("codditt") = strDitta
          dr("emd_id") = CLN__STD.NTSCInt(dttDati.Rows(0)("em_id"))
          dr("emd_riga") = lRiga
          dr("emd_tipodes") = strTipi(k)
          dr("emd_tipodest") = "I"
          dr("emd_dest") = SoloIndirizzo(strVoce)
          dr("emd_nomedest") = " "
          dr("emd_opdest") = " "
          RisolviIndirizzo(cn, strDitta, dr)
          dttDes.Rows.Add(dr)
          lRiga += 1
        Next
      Next
    End Sub
#End Region

#Region "Riferimenti"
    ''' <summary>How a reference (account, lead, contact or operator) is shown: "Name Surname (Company)".</summary>
    Public Overridable Function DescrizioneIndEmail(ByVal lConto As Integer, ByVal lLead As Integer, ByVal lOgprogr As Integer, ByVal strOpdest As String, ByRef strDescr As String) As Boolean
      Dim strDitta As String = DittaEmail()
      Dim strProprietario As String = ""
      Dim strContatto As String = ""
      Try
        strOpdest = CLN__STD.NTSCStr(strOpdest).Trim
        Using cn As NpgsqlConnection = Connessione()
          If lOgprogr <> 0 Then strContatto = CLN__STD.NTSCStr(Scalare(cn, "SELECT TRIM(COALESCE(og_descont, '') || ' ' || COALESCE(og_descont2, '')) FROM organig WHERE codditt = @p0 AND og_progr = @p1", strDitta, lOgprogr))
          If lConto <> 0 Then
            strProprietario = CLN__STD.NTSCStr(Scalare(cn, "SELECT an_descr1 FROM anagra WHERE codditt = @p0 AND an_conto = @p1", strDitta, lConto))
            If strProprietario.Trim = "" Then strProprietario = oApp.Tr(Me, 131100000000000002, "Conto |" & lConto & "|")
          ElseIf lLead <> 0 Then
            strProprietario = CLN__STD.NTSCStr(Scalare(cn, "SELECT le_descr1 FROM leads WHERE codditt = @p0 AND le_codlead = @p1", strDitta, lLead))
            If strProprietario.Trim = "" Then strProprietario = oApp.Tr(Me, 131100000000000003, "Lead |" & lLead & "|")
          ElseIf strOpdest <> "" Then
            strProprietario = CLN__STD.NTSCStr(Scalare(cn, "SELECT op_descont FROM operat WHERE codditt = @p0 AND op_nome = @p1", strDitta, strOpdest))
            If strProprietario.Trim = "" Then strProprietario = strOpdest
          End If
        End Using
        If strContatto.Trim <> "" Then
          strDescr = strContatto.Trim & If(strProprietario.Trim <> "", " (" & strProprietario.Trim & ")", "")
        Else
          strDescr = strProprietario.Trim
        End If
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>Unlinks the reference (EMAILDES row of type B) with row number lRiga: False when there is none.</summary>
    Public Overridable Function RimuoviRiferimento(ByVal lRiga As Integer) As Boolean
      Dim bTrovato As Boolean = False
      Try
        For Each dr As DataRow In dsShared.Tables("EMAILDES").Select("emd_tipodes = 'B' AND emd_riga = " & lRiga)
          dsShared.Tables("EMAILDES").Rows.Remove(dr)
          bTrovato = True
        Next
        ' The form re-enables the company choice once no reference is left.
        If bTrovato Then ThrowRemoteEvent(New NTSEventArgs("CHECKCAMBIODITTA", ""))
        Return bTrovato
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function
#End Region

#Region "Attività"
    ''' <summary>Reserves the number of a new activity.</summary>
    Public Overridable Function CractNuma(ByRef lNumAttivita As Integer) As Boolean
      Try
        Using cn As NpgsqlConnection = Connessione()
          lNumAttivita = CInt(Scalare(cn, "SELECT nextval(pg_get_serial_sequence('cract', 'ca_codcrac'))"))
        End Using
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>Links the activity to the message, in the row and in the stored message.</summary>
    Public Overridable Function AggiornaAttivit(ByVal drEmail As DataRow, ByVal lNumAttivita As Integer) As Boolean
      Try
        drEmail("em_codcrac") = lNumAttivita
        If CLN__STD.NTSCInt(drEmail("em_id")) <> 0 Then
          Using cn As NpgsqlConnection = Connessione()
            Comando(cn, "UPDATE emails SET em_codcrac = @p0 WHERE em_id = @p1", New Object() {lNumAttivita, CLN__STD.NTSCInt(drEmail("em_id"))}).ExecuteNonQuery()
          End Using
        End If
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>Links the proposed activity to the message only if it was created.</summary>
    Public Overridable Function VerificaAttivit(ByVal drEmail As DataRow, ByVal lNumAttivita As Integer) As Boolean
      Dim lConta As Integer
      Try
        Using cn As NpgsqlConnection = Connessione()
          lConta = CInt(Scalare(cn, "SELECT COUNT(*) FROM cract WHERE codditt = @p0 AND ca_codcrac = @p1", CLN__STD.NTSCStr(drEmail("codditt")), lNumAttivita))
        End Using
        If lConta = 0 Then Return True
        Return AggiornaAttivit(drEmail, lNumAttivita)
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function
#End Region

  End Class

End Namespace
