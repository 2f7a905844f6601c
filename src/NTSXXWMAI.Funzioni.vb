Partial Public Class NTSXXWMAI
    Inherits NTSUserControl

    Public strNomeCampo As String = ""
    ''' <summary>Longest series key of a linked document.</summary>
    Public Const SerieMaxLen As Integer = 3

    Public Delegate Sub TDelegate()
    Public Delegate Sub ParamDelegate(ByVal oParams As Object)

    ''' <summary>
    ''' The company chosen in cbCodditt becomes the company of the message, of the entity and of
    ''' the lists that depend on it.
    ''' </summary>
    Public Overridable Sub cbCodditt_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCodditt.SelectedValueChanged
        Try
            If cbCodditt.SelectedValue Is Nothing Then Exit Sub
            strDitta = NTSCStr(cbCodditt.SelectedValue)
            oCleWmai.strDittaCorrente = strDitta
            oParent.DittaCorrente = strDitta
            If dsWmai.Tables.Contains("EMAILS") AndAlso dsWmai.Tables("EMAILS").Rows.Count <> 0 Then
                If NTSCStr(dsWmai.Tables("EMAILS").Rows(0).Item("codditt")) <> strDitta Then dsWmai.Tables("EMAILS").Rows(0).Item("codditt") = strDitta
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>The series is a key field of the linked document: it is kept in upper case, as the other keys are read with it.</summary>
    Public Overridable Sub edEm_serie_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEm_serie.Validated
        Try
            If edEm_serie.Text <> edEm_serie.Text.ToUpper Then edEm_serie.NTSTextDB = edEm_serie.Text.ToUpper
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>The company can change only while no reference (EMAILDES row of type "B") is linked.</summary>
    Public Overridable Sub AbilitaDisabilitaCambioDitta()
        Try
            cbCodditt.Enabled = dsWmai.Tables("EMAILDES").Select("emd_tipodes = 'B'").Length = 0
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>The addresses on the clipboard as "a; b; ", to append to a recipient field.</summary>
    Public Overridable Function ElaboraDestCtrlV() As String
        Dim strRis As String = ""
        Try
            If Not Clipboard.ContainsText Then Return ""
            For Each strInd As String In Clipboard.GetText.Split(New Char() {";"c, ","c, ControlChars.Cr, ControlChars.Lf, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                If strInd.Trim <> "" Then strRis &= strInd.Trim & "; "
            Next
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return strRis
    End Function

    ''' <summary>Runs the validation of a numeric field, so its description label fills.</summary>
    Public Overridable Sub ForzaValidazioneCampoNumerico(ByVal edCampo As NTSTextBoxNum)
        Try
            edCampo.NTSValida()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>The text of an HTML page: line breaks for br, p and div, tags and comments removed.</summary>
    Public Overridable Function HtmlToText(ByVal strHtml As String) As String
        Dim strTesto As String = System.Text.RegularExpressions.Regex.Replace(NTSCStr(strHtml), "<!--.*?-->|<head.*?</head>|[\r\n]+", "", System.Text.RegularExpressions.RegexOptions.Singleline Or System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        strTesto = System.Text.RegularExpressions.Regex.Replace(strTesto, "<(br|/p|/div)[^>]*>", vbCrLf, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Return System.Net.WebUtility.HtmlDecode(System.Text.RegularExpressions.Regex.Replace(strTesto, "<[^>]+>", ""))
    End Function

    ''' <summary>The HTML page of a plain text, as the entity builds it.</summary>
    Public Overridable Function TextToHtml(ByVal strTesto As String) As String
        If Not oCleWmai.CreaHtml(strTesto) Then Return ""
        Return strTesto
    End Function

    ''' <summary>Shows the attachment's path as the hint of its icon and label.</summary>
    Public Overridable Sub File_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim ctl As Control = CType(sender, Control)
            If ttLabel.GetToolTip(ctl) <> NTSCStr(ctl.Tag) Then ttLabel.SetToolTip(ctl, NTSCStr(ctl.Tag))
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
