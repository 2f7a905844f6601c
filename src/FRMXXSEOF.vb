Imports SytaVan.CLN__STD

''' <summary>
''' Offer lookup of the composer (document type "!"). It lists the offers of the company; on
''' Conferma it hands back params.bPar1 = True with year (strPar5), series (strPar2), number
''' (strPar3) and version (strPar4). Annulla, or closing the window, leaves bPar1 False.
''' </summary>
Public Class FRMXXSEOF
    Inherits FRMXXSELI

#Region "Designer"
    ''' <summary>
    ''' Each name passed to Colonna matches a column of the Query result; the xx_ columns are
    ''' computed aliases rather than table fields.
    ''' </summary>
    Public WithEvents grOfferte As NTSGrid
    Public WithEvents grvOfferte As NTSGridView
    Public WithEvents of_anno As NTSGridColumn
    Public WithEvents of_serie As NTSGridColumn
    Public WithEvents of_numero As NTSGridColumn
    Public WithEvents of_vers As NTSGridColumn
    Public WithEvents xx_data As NTSGridColumn
    Public WithEvents xx_descr As NTSGridColumn

    Public Overrides Sub InitializeComponent()
        Me.grOfferte = New SytaVan.NTSGrid With {.Name = "grOfferte"}
        Me.grvOfferte = New SytaVan.NTSGridView With {.Name = "grvOfferte"}
        Me.of_anno = Colonna("of_anno", "Anno", 50)
        Me.of_serie = Colonna("of_serie", "Serie", 40)
        Me.of_numero = Colonna("of_numero", "Numero", 70)
        Me.of_vers = Colonna("of_vers", "Versione", 55)
        Me.xx_data = Colonna("xx_data", "Data", 75)
        Me.xx_descr = Colonna("xx_descr", "Cliente / Lead", 200)
        Componi(Me.grOfferte, Me.grvOfferte, "FRMXXSEOF", "SELEZIONE OFFERTE", 512, Me.of_anno, Me.of_serie, Me.of_numero, Me.of_vers, Me.xx_data, Me.xx_descr)
    End Sub
#End Region

    ''' <summary>
    ''' Overrides Vista so the members of FRMXXSELI that use it work on grvOfferte.
    ''' </summary>
    Protected Overrides ReadOnly Property Vista As NTSGridView
        Get
            Return grvOfferte
        End Get
    End Property

    Public Overrides Sub InitColonne()
        grvOfferte.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000101, "Offerte"))
        of_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000102, "Anno"), "0", 4, 0, 9999)
        of_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000103, "Serie"), NTSXXWMAI.SerieMaxLen, True)
        of_numero.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000104, "Numero"), "0", 9, 0, 999999999)
        of_vers.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000105, "Versione"), "0", 9, 0, 999999999)
        ' Date is set up as a text column because Query already formats of_data with to_char as
        ' DD/MM/YYYY, so it arrives as a string rather than a date.
        xx_data.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000106, "Data"), 0, True)
        xx_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000107, "Cliente / Lead"), 0, True)
    End Sub

    ''' <summary>The offers of the company, newest year first, with the account or lead they are for.</summary>
    Protected Overrides Function Query() As String
        ' COALESCE takes the account name when of_conto matches an anagra row, else the lead name,
        ' else an empty string, and the LEFT JOINs keep offers that match neither. Rows sort by
        ' year descending, then by series, number and version ascending, and the company comes in
        ' through the @ditta parameter.
        Return "SELECT o.of_anno, o.of_serie, o.of_numero, o.of_vers, " &
            "to_char(o.of_data, 'DD/MM/YYYY') AS xx_data, COALESCE(a.an_descr1, l.le_descr1, '') AS xx_descr " &
            "FROM offerte o " &
            "LEFT JOIN anagra a ON a.codditt = o.codditt AND a.an_conto = o.of_conto " &
            "LEFT JOIN leads l ON l.codditt = o.codditt AND l.le_codlead = o.of_lead " &
            "WHERE o.codditt = @ditta " &
            "ORDER BY o.of_anno DESC, o.of_serie, o.of_numero, o.of_vers"
    End Function

    Protected Overrides Function TestoNessunaRiga() As String
        Return oApp.Tr(Me, 130600000000000110, "Selezionare un'offerta")
    End Function

    Protected Overrides Sub Restituisci(ByVal dr As DataRow)
        ' Numeric fields go through NTSCInt and then ToString, so a number of 42 is handed back as
        ' the text "42"; the series stays a string.
        oPar.strPar5 = NTSCInt(dr("of_anno")).ToString
        oPar.strPar2 = NTSCStr(dr("of_serie"))
        oPar.strPar3 = NTSCInt(dr("of_numero")).ToString
        oPar.strPar4 = NTSCInt(dr("of_vers")).ToString
    End Sub

End Class
