Imports System.IO
Imports System.Text
Imports System.Net
Imports System.Net.Mail
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Collections.Generic
Imports Npgsql

Namespace BEXXWMAI

  Partial Public Class CLEXXWMAI
    Inherits CLE__BASN

    Private Const MARCA_IFIRM As String = "<!-- IFIRM -->"
    Private Const MARCA_FFIRM As String = "<!-- FFIRM -->"

    ''' <summary>A message ready to be sent and stored: built on the caller's thread, used by the sending thread.</summary>
    Private Class Invio
      Public oMessaggio As MailMessage
      Public strSmtp As String = ""
      Public lPorta As Integer = 25
      Public bSsl As Boolean = False
      Public lId As Integer
      Public dicEmail As New Dictionary(Of String, Object)
      Public lstDes As New List(Of Dictionary(Of String, Object))
      ''' <summary>Attachments: name, folder, content.</summary>
      Public lstAll As New List(Of Object())
    End Class

#Region "Testo"
    ''' <summary>A plain text becomes an HTML page (characters escaped, lines as br); an HTML text stays as it is.</summary>
    Public Overridable Function CreaHtml(ByRef strTesto As String) As Boolean
      Try
        strTesto = CLN__STD.NTSCStr(strTesto)
        If Regex.IsMatch(strTesto, "<!--|</?[a-z][a-z0-9]*(\s[^>]*)?/?>", RegexOptions.IgnoreCase) Then Return True
        strTesto = "<html><body>" & WebUtility.HtmlEncode(strTesto).Replace(vbCrLf, "<br>").Replace(vbLf, "<br>").Replace(vbCr, "<br>") & "</body></html>"
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>What stands inside the body of an HTML page.</summary>
    Private Function CorpoHtml(ByVal strHtml As String) As String
      Dim m As Match = Regex.Match(strHtml, "<body[^>]*>(.*)</body>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
      If m.Success Then Return m.Groups(1).Value
      Return Regex.Replace(strHtml, "<head.*?</head>|</?html[^>]*>|</?body[^>]*>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    End Function

    ''' <summary>The addresses of the loaded message's recipients of one type, as "a; b; ".</summary>
    Private Function Destinatari(ByVal strTipoDes As String) As String
      Dim strRis As String = ""
      For Each dr As DataRow In dsShared.Tables("EMAILDES").Select("emd_tipodes = '" & strTipoDes & "'", "emd_riga")
        If CLN__STD.NTSCStr(dr("emd_dest")).Trim <> "" Then strRis &= CLN__STD.NTSCStr(dr("emd_dest")).Trim & "; "
      Next
      Return strRis
    End Function

    ''' <summary>
    ''' The body of a reply or forward of the loaded message: the signature between the IFIRM and
    ''' FFIRM markers, then the original's sender, date, recipients and subject, then its body
    ''' (strTesto, without its own signature markers). The page goes in stmMemo (system encoding,
    ''' from the start); strA and strCc get the original's other recipients, for a reply to all.
    ''' </summary>
    Public Overridable Function PreparaCorpo(ByVal strFirma As String, ByRef strA As String, ByRef strCc As String, ByVal strTesto As String, ByRef stmMemo As MemoryStream) As Boolean
      Dim dr As DataRow
      Dim strPagina As String
      Dim strData As String = ""
      Dim bytPagina() As Byte
      Try
        dr = dttDati.Rows(0)
        strA = Destinatari("T")
        strCc = Destinatari("C")
        If Not IsDBNull(dr("em_data")) Then strData = CDate(dr("em_data")).ToString("dd/MM/yyyy HH:mm")

        strPagina = "<html><body><br>" & BloccoFirma(strFirma) & "<br><br><hr>" &
          "<b>" & oApp.Tr(Me, 131100000000000101, "Da:") & "</b> " & WebUtility.HtmlEncode(CLN__STD.NTSCStr(dr("em_mitt"))) & "<br>" &
          "<b>" & oApp.Tr(Me, 131100000000000102, "Inviato:") & "</b> " & strData & "<br>" &
          "<b>" & oApp.Tr(Me, 131100000000000103, "A:") & "</b> " & WebUtility.HtmlEncode(strA.TrimEnd(" "c, ";"c)) & "<br>" &
          If(strCc <> "", "<b>" & oApp.Tr(Me, 131100000000000104, "Cc:") & "</b> " & WebUtility.HtmlEncode(strCc.TrimEnd(" "c, ";"c)) & "<br>", "") &
          "<b>" & oApp.Tr(Me, 131100000000000105, "Oggetto:") & "</b> " & WebUtility.HtmlEncode(CLN__STD.NTSCStr(dr("em_oggetto"))) & "<br><br>" &
          CorpoHtml(CLN__STD.NTSCStr(strTesto)).Replace(MARCA_IFIRM, "").Replace(MARCA_FFIRM, "") & "</body></html>"

        bytPagina = Encoding.Default.GetBytes(strPagina)
        If stmMemo Is Nothing Then stmMemo = New MemoryStream
        stmMemo.SetLength(0)
        stmMemo.Write(bytPagina, 0, bytPagina.Length)
        stmMemo.Position = 0
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>The signature with its markers, as the composer writes it.</summary>
    Private Function BloccoFirma(ByVal strFirma As String) As String
      If CLN__STD.NTSCStr(strFirma) = "" Then Return MARCA_IFIRM & MARCA_FFIRM
      Return MARCA_IFIRM & "<br><br>" & vbCrLf & strFirma & MARCA_FFIRM
    End Function

    ''' <summary>
    ''' Puts strFirma in place of what stands between the IFIRM and FFIRM markers of strHtml; without
    ''' markers the signature is added at the end of the body.
    ''' </summary>
    Public Overridable Function CambiaFirma(ByVal strHtml As String, ByVal strFirma As String, ByRef strRisultato As String) As Boolean
      Dim lInizio, lFine As Integer
      Try
        strHtml = CLN__STD.NTSCStr(strHtml)
        lInizio = strHtml.IndexOf(MARCA_IFIRM, StringComparison.OrdinalIgnoreCase)
        lFine = If(lInizio < 0, -1, strHtml.IndexOf(MARCA_FFIRM, lInizio, StringComparison.OrdinalIgnoreCase))
        If lFine > lInizio Then
          strRisultato = strHtml.Substring(0, lInizio) & BloccoFirma(strFirma) & strHtml.Substring(lFine + MARCA_FFIRM.Length)
        ElseIf CLN__STD.NTSCStr(strFirma) = "" Then
          strRisultato = strHtml
        Else
          strRisultato = InserisciInFondo(strHtml, "<br>" & BloccoFirma(strFirma))
        End If
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>Adds the text before the end of the body (or at the end).</summary>
    Private Function InserisciInFondo(ByVal strHtml As String, ByVal strAggiunta As String) As String
      Dim i As Integer = strHtml.LastIndexOf("</body>", StringComparison.OrdinalIgnoreCase)
      If i < 0 Then Return strHtml & strAggiunta
      Return strHtml.Substring(0, i) & strAggiunta & strHtml.Substring(i)
    End Function
#End Region

#Region "Allegati"
    ''' <summary>
    ''' Writes the stored attachment lRiga of the loaded message as Dir\allegati\strCartellaId\strNomeFile,
    ''' where the composer looks for it.
    ''' </summary>
    Public Overridable Function DecodificaAllegato(ByVal strFolder As String, ByVal lRiga As Integer, ByVal strNomeFile As String) As Boolean
      Dim dr() As DataRow
      Dim bytFile() As Byte
      Dim strCartella As String = oApp.Dir & "\allegati\" & strCartellaId
      Try
        dr = dsShared.Tables("EMAILALL").Select("ema_riga = " & lRiga)
        If dr.Length = 0 OrElse IsDBNull(dr(0)("ema_file")) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 131100000000000201, "Allegato |" & strNomeFile & "| non trovato"))
          Return False
        End If
        bytFile = CType(dr(0)("ema_file"), Byte())
        Directory.CreateDirectory(strCartella)
        File.WriteAllBytes(strCartella & "\" & strNomeFile, bytFile)
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>Has the composer open the file with its program (event CALL_PROCESSSTART).</summary>
    Public Overridable Function AvviaFile(ByVal strFile As String) As Boolean
      Try
        ThrowRemoteEvent(New NTSEventArgs("CALL_PROCESSSTART", strFile))
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>The stored e-mail lId as an .eml file (its name goes in strNome).</summary>
    Private Function EmailComeFile(ByVal cn As NpgsqlConnection, ByVal lId As Integer, ByRef strNome As String) As Byte()
      Dim dtt As DataTable = ApriTabella(cn, "SELECT * FROM emails WHERE em_id = @p0", lId)
      Dim dttDes As DataTable = ApriTabella(cn, "SELECT emd_tipodes, emd_dest FROM emaildes WHERE emd_id = @p0 AND emd_tipodes IN ('T', 'C') ORDER BY emd_riga", lId)
      Dim sb As New StringBuilder
      Dim strA As String = ""
      Dim strCc As String = ""
      If dtt.Rows.Count = 0 Then Throw New Exception(oApp.Tr(Me, 131100000000000202, "E-mail allegata |" & lId & "| inesistente"))
      Dim dr As DataRow = dtt.Rows(0)
      For Each drDes As DataRow In dttDes.Rows
        If CLN__STD.NTSCStr(drDes("emd_tipodes")) = "T" Then strA &= If(strA = "", "", ", ") & CLN__STD.NTSCStr(drDes("emd_dest")).Trim
        If CLN__STD.NTSCStr(drDes("emd_tipodes")) = "C" Then strCc &= If(strCc = "", "", ", ") & CLN__STD.NTSCStr(drDes("emd_dest")).Trim
      Next
      sb.Append("From: " & CLN__STD.NTSCStr(dr("em_mitt")).Trim & vbCrLf)
      If strA <> "" Then sb.Append("To: " & strA & vbCrLf)
      If strCc <> "" Then sb.Append("Cc: " & strCc & vbCrLf)
      sb.Append("Subject: =?utf-8?B?" & Convert.ToBase64String(Encoding.UTF8.GetBytes(CLN__STD.NTSCStr(dr("em_oggetto")))) & "?=" & vbCrLf)
      If Not IsDBNull(dr("em_data")) Then sb.Append("Date: " & CDate(dr("em_data")).ToUniversalTime.ToString("r") & vbCrLf)
      If CLN__STD.NTSCStr(dr("em_idmsgest")).Trim <> "" Then sb.Append("Message-ID: " & CLN__STD.NTSCStr(dr("em_idmsgest")).Trim & vbCrLf)
      sb.Append("MIME-Version: 1.0" & vbCrLf & "Content-Type: text/html; charset=utf-8" & vbCrLf & "Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf)
      Dim strCorpo As String = CLN__STD.NTSCStr(dr("em_testomsg"))
      CreaHtml(strCorpo)
      sb.Append(Convert.ToBase64String(Encoding.UTF8.GetBytes(strCorpo), Base64FormattingOptions.InsertLineBreaks) & vbCrLf)
      strNome = Regex.Replace(CLN__STD.NTSCStr(dr("em_oggetto")).Trim, "[\\/:*?""<>|]", "_")
      If strNome = "" Then strNome = "email" & lId
      strNome &= ".eml"
      Return Encoding.UTF8.GetBytes(sb.ToString)
    End Function
#End Region

#Region "Spedizione"
    ''' <summary>
    ''' Sends the message from the sender account strMitt to the addresses of A, Cc and Ccn, with
    ''' the HTML (or, without it, the plain) body and the attachments (file paths, or "EMAIL:id" for
    ''' a stored e-mail), and stores it. With bSendMSG it has sent when it returns; otherwise it
    ''' sends on a thread and reports in lFineThread (0 sending, 2 sent, 1 failed: strLastError).
    ''' </summary>
    Public Overridable Function SpedisciEmail(ByVal strMitt As String, ByVal strA As String, ByVal strCc As String, ByVal strCcn As String, ByVal strHtml As String, ByVal strTesto As String, ByVal arAllegati As ArrayList, ByVal strNotifica As String, ByVal bSendMSG As Boolean) As Boolean
      Dim oInvio As Invio = Nothing
      Dim bAttivitGenerate As Boolean = False
      Dim thrInvio As Thread
      Try
        strLastError = ""
        If Not PreparaInvio(strMitt, strA, strCc, strCcn, strHtml, strTesto, arAllegati, strNotifica, False, oInvio) Then Return False

        ' Activities generated before sending: they write em_codcrac, which is then stored.
        If bGeneraAttivitPreInvioEmail AndAlso CLN__STD.NTSCStr(dttDati.Rows(0)("em_useimap")) <> "N" Then
          ThrowRemoteEvent(New NTSEventArgs("GeneraAttivit", ""))
          oInvio.dicEmail("em_codcrac") = CLN__STD.NTSCInt(dttDati.Rows(0)("em_codcrac"))
          bAttivitGenerate = True
        End If

        If Not bSendMSG Then
          lFineThread = 0
          thrInvio = New Thread(AddressOf ThreadInvio)
          thrInvio.IsBackground = True
          thrInvio.Start(oInvio)
          Return True
        End If

        Try
          Spedisci(oInvio)
        Catch ex As Exception
          strLastError = TestoErrore(ex)
          oApp.MsgBoxErr(oApp.Tr(Me, 131100000000000301, "Invio e-mail fallito:") & vbCrLf & strLastError)
          Return False
        End Try
        Try
          SalvaEmail(oInvio)
          lBozza = 0
        Catch ex As Exception
          CLN__STD.GestError(ex, Me, oApp.Tr(Me, 131100000000000302, "E-mail inviata ma non salvata"), oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        ' The composer does not go through Chiudi in this mode, so its activities are generated here.
        If Not bAttivitGenerate Then ThrowRemoteEvent(New NTSEventArgs("GeneraAttivit", ""))
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>Stores the message as a draft (it replaces the draft being edited, lBozza).</summary>
    Public Overridable Function SalvaBozze(ByVal strMitt As String, ByVal strA As String, ByVal strCc As String, ByVal strCcn As String, ByVal strHtml As String, ByVal strTesto As String, ByVal arAllegati As ArrayList, ByVal strNotifica As String) As Boolean
      Dim oInvio As Invio = Nothing
      Try
        If Not PreparaInvio(strMitt, strA, strCc, strCcn, strHtml, strTesto, arAllegati, strNotifica, True, oInvio) Then Return False
        SalvaEmail(oInvio)
        lBozza = oInvio.lId
        Return True
      Catch ex As Exception
        GestErrore(ex)
      End Try
      Return False
    End Function

    ''' <summary>The sending thread: SMTP, then the message is stored; errors in storing are queued.</summary>
    Private Sub ThreadInvio(ByVal oParam As Object)
      Dim oInvio As Invio = CType(oParam, Invio)
      Try
        Spedisci(oInvio)
      Catch ex As Exception
        strLastError = TestoErrore(ex)
        lFineThread = 1
        Return
      End Try
      Try
        SalvaEmail(oInvio)
        lBozza = 0
      Catch ex As Exception
        oException.Add(ex)
        strInfoError.Add(oApp.Tr(Me, 131100000000000302, "E-mail inviata ma non salvata"))
        ' The composer shows the queued errors only while the sending runs.
        For i As Integer = 0 To 300
          If oException.Count = 0 Then Exit For
          Thread.Sleep(10)
        Next
      End Try
      lFineThread = 2
    End Sub

    Private Function TestoErrore(ByVal ex As Exception) As String
      Dim strRis As String = ex.Message
      Dim exInt As Exception = ex.InnerException
      While exInt IsNot Nothing
        If Not strRis.Contains(exInt.Message) Then strRis &= vbCrLf & exInt.Message
        exInt = exInt.InnerException
      End While
      Return strRis
    End Function

    Private Sub Spedisci(ByVal oInvio As Invio)
      Try
        Using oSmtp As New SmtpClient(oInvio.strSmtp, oInvio.lPorta)
          oSmtp.EnableSsl = oInvio.bSsl
          oSmtp.DeliveryMethod = SmtpDeliveryMethod.Network
          oSmtp.UseDefaultCredentials = False
          oSmtp.Send(oInvio.oMessaggio)
        End Using
      Finally
        oInvio.oMessaggio.Dispose()
      End Try
    End Sub

    ''' <summary>
    ''' Checks the sender and the addresses, builds the message (unless it is a draft), reads the
    ''' attachments, rebuilds the recipients of EMAILDES and takes the id the message is stored with.
    ''' "Per conto di" (em_indrisp): the message is from that address, sent by strMitt; it is stored
    ''' with em_mitt the "per conto di" address and em_indrisp the sender.
    ''' </summary>
    Private Function PreparaInvio(ByVal strMitt As String, ByVal strA As String, ByVal strCc As String, ByVal strCcn As String, ByVal strHtml As String, ByVal strTesto As String, ByVal arAllegati As ArrayList, ByVal strNotifica As String, ByVal bBozza As Boolean, ByRef oInvio As Invio) As Boolean
      Dim dsNuovo As DataSet = Nothing
      If dttDati Is Nothing OrElse dttDati.Rows.Count = 0 Then
        If Not LeggiStrutturaDB(dsNuovo) Then Return False
      End If
      Dim dr As DataRow = dttDati.Rows(0)
      Dim strDitta As String = DittaEmail()
      Dim strPerConto As String = CLN__STD.NTSCStr(dr("em_indrisp")).Trim
      Dim lstA As List(Of String) = SeparaIndirizzi(strA)
      Dim lstCc As List(Of String) = SeparaIndirizzi(strCc)
      Dim lstCcn As List(Of String) = SeparaIndirizzi(strCcn)
      Dim dttAcc As DataTable
      Dim oMsg As MailMessage = Nothing
      Dim strVoce As String = ""
      Dim strNome As String = ""
      Dim bytFile() As Byte
      Dim i As Integer

      strMitt = CLN__STD.NTSCStr(strMitt).Trim
      strHtml = CLN__STD.NTSCStr(strHtml)
      strTesto = CLN__STD.NTSCStr(strTesto)
      If strMitt = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 131100000000000303, "Indicare il mittente"))
        Return False
      End If
      If String.Equals(strPerConto, strMitt, StringComparison.OrdinalIgnoreCase) Then strPerConto = ""
      oInvio = New Invio

      Using cn As NpgsqlConnection = Connessione()
        If Not bBozza Then
          dttAcc = ApriTabella(cn, "SELECT eda_smtp, eda_porta, eda_ssl FROM emailda WHERE eda_mailserver = @p0 " &
                                   "ORDER BY (eda_utente = @p1) DESC, (codditt = @p2) DESC LIMIT 1", strMitt, oApp.User.Nome, strDitta)
          If dttAcc.Rows.Count = 0 OrElse CLN__STD.NTSCStr(dttAcc.Rows(0)("eda_smtp")).Trim = "" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 131100000000000304, "Il mittente |" & strMitt & "| non ha un server SMTP"))
            Return False
          End If
          oInvio.strSmtp = CLN__STD.NTSCStr(dttAcc.Rows(0)("eda_smtp")).Trim
          oInvio.lPorta = CLN__STD.NTSCInt(dttAcc.Rows(0)("eda_porta"))
          oInvio.bSsl = CLN__STD.NTSCStr(dttAcc.Rows(0)("eda_ssl")) = "S"
          If lstA.Count + lstCc.Count + lstCcn.Count = 0 Then
            oApp.MsgBoxErr(oApp.Tr(Me, 131100000000000305, "Specificare almeno un destinatario"))
            Return False
          End If

          ' Footer of the unlicensed module.
          If Not bModEma AndAlso strFirmaAggiuntiva.Trim <> "" Then
            If strHtml.Trim <> "" Then strHtml = InserisciInFondo(strHtml, "<br><br><span style=""font-size:8pt"">" & WebUtility.HtmlEncode(strFirmaAggiuntiva) & "</span>")
            strTesto &= vbCrLf & vbCrLf & strFirmaAggiuntiva
          End If

          oMsg = New MailMessage
          Try
            oMsg.From = New MailAddress(If(strPerConto <> "", strPerConto, strMitt))
            If strPerConto <> "" Then oMsg.Sender = New MailAddress(strMitt)
            For Each strVoce In lstA
              oMsg.To.Add(New MailAddress(strVoce))
            Next
            For Each strVoce In lstCc
              oMsg.CC.Add(New MailAddress(strVoce))
            Next
            For Each strVoce In lstCcn
              oMsg.Bcc.Add(New MailAddress(strVoce))
            Next
          Catch ex As FormatException
            oMsg.Dispose()
            oApp.MsgBoxErr(oApp.Tr(Me, 131100000000000306, "Indirizzo e-mail non valido: |" & If(strVoce = "", strMitt, strVoce) & "|"))
            Return False
          End Try
          oMsg.Subject = CLN__STD.NTSCStr(dr("em_oggetto")).Replace(vbCr, " ").Replace(vbLf, " ")
          ' UTF-8 without the byte order mark, which would otherwise open the body.
          oMsg.SubjectEncoding = New UTF8Encoding(False)
          oMsg.BodyEncoding = New UTF8Encoding(False)
          Select Case CLN__STD.NTSCStr(dr("em_prior")).Trim
            Case "1" : oMsg.Priority = MailPriority.High
            Case "5" : oMsg.Priority = MailPriority.Low
            Case Else : oMsg.Priority = MailPriority.Normal
          End Select
          If CLN__STD.NTSCStr(dr("em_richric")).Trim = "S" Then oMsg.Headers.Add("Disposition-Notification-To", oMsg.From.Address)
          oInvio.dicEmail("em_idmsgest") = "<" & Guid.NewGuid.ToString("N") & "@" & oMsg.From.Host & ">"
          oMsg.Headers.Add("Message-ID", CStr(oInvio.dicEmail("em_idmsgest")))
          If strTipo = "R" AndAlso strIDMsgEst.Trim <> "" Then
            oMsg.Headers.Add("In-Reply-To", strIDMsgEst.Trim)
            oMsg.Headers.Add("References", strIDMsgEst.Trim)
          End If
          If strHtml.Trim <> "" Then
            oMsg.Body = strHtml
            oMsg.IsBodyHtml = True
          Else
            oMsg.Body = strTesto
            oMsg.IsBodyHtml = False
          End If
          oInvio.oMessaggio = oMsg
        End If

        ' Attachments: files, or "EMAIL:id" for a stored e-mail.
        If arAllegati IsNot Nothing Then
          For Each oAll As Object In arAllegati
            strVoce = CLN__STD.NTSCStr(oAll).Trim
            If strVoce = "" Then Continue For
            If strVoce.StartsWith("EMAIL:") Then
              bytFile = EmailComeFile(cn, CLN__STD.NTSCInt(strVoce.Substring(6)), strNome)
              oInvio.lstAll.Add(New Object() {strNome, "", bytFile})
            Else
              If Not File.Exists(strVoce) Then
                If oMsg IsNot Nothing Then oMsg.Dispose()
                oApp.MsgBoxErr(oApp.Tr(Me, 131100000000000307, "Allegato |" & strVoce & "| inesistente"))
                Return False
              End If
              i = strVoce.LastIndexOfAny(New Char() {"\"c, "/"c})
              bytFile = File.ReadAllBytes(strVoce)
              oInvio.lstAll.Add(New Object() {strVoce.Substring(i + 1), strVoce.Substring(0, i + 1), bytFile})
            End If
            If oMsg IsNot Nothing Then oMsg.Attachments.Add(New Attachment(New MemoryStream(bytFile), CStr(oInvio.lstAll(oInvio.lstAll.Count - 1)(0))))
          Next
        End If

        ' The id: the draft being edited keeps its own.
        If lBozza <> 0 Then
          oInvio.lId = lBozza
        Else
          oInvio.lId = CInt(Scalare(cn, "SELECT nextval(pg_get_serial_sequence('emails', 'em_id'))"))
        End If
        dr("em_id") = oInvio.lId
        RicostruisciDestinatari(cn, strDitta, lstA, lstCc, lstCcn)
      End Using

      ' What is stored.
      For Each strCol As String In dicColonne("EMAILS")
        If Not oInvio.dicEmail.ContainsKey(strCol) Then oInvio.dicEmail(strCol) = dr(strCol)
      Next
      oInvio.dicEmail("em_id") = oInvio.lId
      oInvio.dicEmail("codditt") = strDitta
      oInvio.dicEmail("em_utente") = oApp.User.Nome
      oInvio.dicEmail("em_mitt") = If(strPerConto <> "", strPerConto, strMitt)
      oInvio.dicEmail("em_indrisp") = If(strPerConto <> "", strMitt, " ")
      oInvio.dicEmail("em_bozza") = If(bBozza, "S", "N")
      oInvio.dicEmail("em_data") = Now
      oInvio.dicEmail("em_testomsg") = strHtml
      oInvio.dicEmail("em_testotxt") = strTesto
      oInvio.dicEmail("em_notifica") = If(CLN__STD.NTSCStr(strNotifica) = "I", "I", "N")
      oInvio.dicEmail("em_idmsgserver") = ""
      oInvio.dicEmail("em_mailserver") = strMitt
      If bBozza Then oInvio.dicEmail("em_idmsgest") = ""
      For Each drDes As DataRow In dsShared.Tables("EMAILDES").Select("", "emd_riga")
        Dim dicDes As New Dictionary(Of String, Object)
        For Each strCol As String In dicColonne("EMAILDES")
          dicDes(strCol) = drDes(strCol)
        Next
        dicDes("codditt") = strDitta
        oInvio.lstDes.Add(dicDes)
      Next
      Return True
    End Function

    ''' <summary>Stores the message with its recipients, references and attachments (replacing one with the same id).</summary>
    Private Sub SalvaEmail(ByVal oInvio As Invio)
      Using cn As NpgsqlConnection = Connessione()
        Using tr As NpgsqlTransaction = cn.BeginTransaction()
          For Each strSql As String In New String() {"DELETE FROM emailall WHERE ema_id = @p0", "DELETE FROM emaildes WHERE emd_id = @p0", "DELETE FROM emails WHERE em_id = @p0"}
            Dim cmd As NpgsqlCommand = Comando(cn, strSql, New Object() {oInvio.lId})
            cmd.Transaction = tr
            cmd.ExecuteNonQuery()
          Next
          InserisciRiga(cn, tr, "emails", oInvio.dicEmail)
          For i As Integer = 0 To oInvio.lstDes.Count - 1
            oInvio.lstDes(i)("emd_id") = oInvio.lId
            oInvio.lstDes(i)("emd_riga") = i + 1
            InserisciRiga(cn, tr, "emaildes", oInvio.lstDes(i))
          Next
          For i As Integer = 0 To oInvio.lstAll.Count - 1
            Dim dicAll As New Dictionary(Of String, Object)
            dicAll("ema_id") = oInvio.lId
            dicAll("ema_riga") = i + 1
            dicAll("codditt") = oInvio.dicEmail("codditt")
            dicAll("ema_nomf") = oInvio.lstAll(i)(0)
            dicAll("ema_folder") = oInvio.lstAll(i)(1)
            dicAll("ema_cid") = ""
            dicAll("ema_file") = oInvio.lstAll(i)(2)
            InserisciRiga(cn, tr, "emailall", dicAll)
          Next
          tr.Commit()
        End Using
      End Using
    End Sub

    ''' <summary>INSERT of the given columns (the table's own); empty values take the column's default.</summary>
    Private Sub InserisciRiga(ByVal cn As NpgsqlConnection, ByVal tr As NpgsqlTransaction, ByVal strTabella As String, ByVal dicValori As Dictionary(Of String, Object))
      Dim cmd As New NpgsqlCommand("", cn, tr)
      Dim strColonne As String = ""
      Dim strValori As String = ""
      For Each kv As KeyValuePair(Of String, Object) In dicValori
        If kv.Value Is Nothing OrElse IsDBNull(kv.Value) Then Continue For
        strColonne &= If(strColonne = "", "", ", ") & kv.Key
        strValori &= If(strValori = "", "", ", ") & "@p" & cmd.Parameters.Count
        cmd.Parameters.AddWithValue("p" & cmd.Parameters.Count, kv.Value)
      Next
      cmd.CommandText = "INSERT INTO " & strTabella & " (" & strColonne & ") VALUES (" & strValori & ")"
      cmd.ExecuteNonQuery()
    End Sub
#End Region

  End Class

End Namespace
