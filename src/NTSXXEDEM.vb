Imports System.IO
Imports SytaVan.CLN__STD

''' <summary>
''' HTML editor of the e-mail body. The body is edited in wbEmail, which fills the control; above
''' it is the strip lbSfondo, coloured by the composer after the message priority, holding the
''' button cmdWinword (hidden until the composer shows it) that opens the page in the program
''' associated with .htm files.
''' </summary>
Public Class NTSXXEDEM
    Inherits NTSUserControl

#Region "Dichiarazioni"
    Public WithEvents wbEmail As NTSWebBrowser
    Public WithEvents lbSfondo As NTSLabel
    Public WithEvents cmdWinword As NTSButton

    ''' <summary>Set by the designer of the control that holds the editor.</summary>
    Public ofdImg As NTSOpenFileDialog
    Public sfdAllegato As NTSSaveFileDialog
    Public NTSMenuContextWeb As NTSBarSubItem
    Public strNomeCampo As String = ""
    Public strChildChiamante As String = ""
    Public oCallParams As CLE__CLDP
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Overridable Sub InitializeComponent()
        Me.wbEmail = New SytaVan.NTSWebBrowser
        Me.lbSfondo = New SytaVan.NTSLabel
        Me.cmdWinword = New SytaVan.NTSButton
        Me.SuspendLayout()
        '
        'wbEmail
        '
        Me.wbEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbEmail.Location = New System.Drawing.Point(0, 26)
        Me.wbEmail.Name = "wbEmail"
        Me.wbEmail.Size = New System.Drawing.Size(796, 106)
        Me.wbEmail.TabIndex = 0
        '
        'lbSfondo
        '
        Me.lbSfondo.AutoSize = False
        Me.lbSfondo.BackColor = System.Drawing.Color.Black
        Me.lbSfondo.Controls.Add(Me.cmdWinword)
        Me.lbSfondo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbSfondo.Location = New System.Drawing.Point(0, 0)
        Me.lbSfondo.Name = "lbSfondo"
        Me.lbSfondo.Size = New System.Drawing.Size(796, 26)
        Me.lbSfondo.TabIndex = 1
        Me.lbSfondo.Text = ""
        '
        'cmdWinword
        '
        Me.cmdWinword.Dock = System.Windows.Forms.DockStyle.Right
        Me.cmdWinword.Location = New System.Drawing.Point(676, 0)
        Me.cmdWinword.Name = "cmdWinword"
        Me.cmdWinword.Size = New System.Drawing.Size(120, 26)
        Me.cmdWinword.TabIndex = 0
        Me.cmdWinword.Text = "Apri con Word"
        Me.cmdWinword.Visible = False
        '
        'NTSXXEDEM
        '
        Me.Controls.Add(Me.wbEmail)
        Me.Controls.Add(Me.lbSfondo)
        Me.Name = "NTSXXEDEM"
        Me.Size = New System.Drawing.Size(796, 132)
        Me.ResumeLayout(False)
    End Sub

    Public Overridable Sub NTSSetParam(ByRef Menu As CLE__MENU, ByVal NomeCampo As String, ByVal ChildChiamante As String, ByRef Param As CLE__CLDP)
        Try
            oMenu = Menu
            oApp = oMenu.App
            strNomeCampo = NomeCampo
            strChildChiamante = ChildChiamante
            oCallParams = Param

            cmdWinword.Text = oApp.Tr(Me, 130600000000000001, "Apri con Word")
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>The whole HTML of the page, with the edits made in the body.</summary>
    Public Overridable Sub TestoEmailHtml(ByRef strHtml As String)
        Try
            strHtml = NTSCStr(wbEmail.DocumentText)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>The plain text of the body; empty until a page has been loaded.</summary>
    Public Overridable Sub TestoEmailSemplice(ByRef strTesto As String)
        Try
            If wbEmail.Document Is Nothing OrElse wbEmail.Document.Body Is Nothing Then
                strTesto = ""
            Else
                strTesto = NTSCStr(wbEmail.Document.Body.InnerText)
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the page to a temporary .htm file (a new one at each click, so a file still open in
    ''' the other program does not block the write) and has the parent form open it.
    ''' </summary>
    Public Overridable Sub cmdWinword_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdWinword.Click
        Dim strHtml As String = ""
        Dim strFile As String = ""
        Try
            TestoEmailHtml(strHtml)
            strFile = Path.Combine(Path.GetTempPath(), "BNXXEDEM_" & Guid.NewGuid.ToString("N") & ".htm")
            File.WriteAllText(strFile, strHtml, System.Text.Encoding.UTF8)
            CType(Me.FindForm, FRM__CHIL).NTSProcessStart(strFile, "")
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
