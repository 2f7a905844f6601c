Imports SytaVan.CLN__STD

''' <summary>
''' Due-date lookup of the composer (document type "@"). It lists the instalments due of the
''' company; on Conferma it hands back params.bPar1 = True with the account (strPar1), year
''' (strPar5), series (strPar2), number (strPar3) and instalment (strPar4). Annulla, or closing the
''' window, leaves bPar1 False.
''' </summary>
Public Class FRMXXSESC
    Inherits FRMXXSELI

#Region "Designer"
    ''' <summary>
    ''' Each name passed to Colonna matches a column of the Query result, and xx_descr and xx_datsca
    ''' are computed aliases.
    ''' </summary>
    Public WithEvents grScadenze As NTSGrid
    Public WithEvents grvScadenze As NTSGridView
    Public WithEvents sc_conto As NTSGridColumn
    Public WithEvents xx_descr As NTSGridColumn
    Public WithEvents sc_anno As NTSGridColumn
    Public WithEvents sc_serie As NTSGridColumn
    Public WithEvents sc_numero As NTSGridColumn
    Public WithEvents sc_rata As NTSGridColumn
    Public WithEvents xx_datsca As NTSGridColumn
    Public WithEvents sc_importo As NTSGridColumn

    Public Overrides Sub InitializeComponent()
        Me.grScadenze = New SytaVan.NTSGrid With {.Name = "grScadenze"}
        Me.grvScadenze = New SytaVan.NTSGridView With {.Name = "grvScadenze"}
        Me.sc_conto = Colonna("sc_conto", "Conto", 70)
        Me.xx_descr = Colonna("xx_descr", "Descrizione", 170)
        Me.sc_anno = Colonna("sc_anno", "Anno", 50)
        Me.sc_serie = Colonna("sc_serie", "Serie", 40)
        Me.sc_numero = Colonna("sc_numero", "Numero", 70)
        Me.sc_rata = Colonna("sc_rata", "Rata", 40)
        Me.xx_datsca = Colonna("xx_datsca", "Scadenza", 75)
        Me.sc_importo = Colonna("sc_importo", "Importo", 80)
        Componi(Me.grScadenze, Me.grvScadenze, "FRMXXSESC", "SELEZIONE SCADENZE", 632, Me.sc_conto, Me.xx_descr, Me.sc_anno, Me.sc_serie, Me.sc_numero, Me.sc_rata, Me.xx_datsca, Me.sc_importo)
    End Sub
#End Region

    ''' <summary>
    ''' Overrides Vista so the members of FRMXXSELI that use it work on grvScadenze.
    ''' </summary>
    Protected Overrides ReadOnly Property Vista As NTSGridView
        Get
            Return grvScadenze
        End Get
    End Property

    Public Overrides Sub InitColonne()
        grvScadenze.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000301, "Scadenze"))
        sc_conto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000302, "Conto"), "0", 9, 0, 999999999)
        xx_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000303, "Descrizione"), 0, True)
        sc_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000304, "Anno"), "0", 4, 0, 9999)
        sc_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000305, "Serie"), NTSXXWMAI.SerieMaxLen, True)
        sc_numero.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000306, "Numero"), "0", 9, 0, 999999999)
        sc_rata.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000307, "Rata"), "0", 9, 0, 999999999)
        ' Due date is a text column because Query formats sc_datsca with to_char as DD/MM/YYYY.
        xx_datsca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000308, "Scadenza"), 0, True)
        ' Amount accepts negative values down to -999999999999 and shows two decimals with group
        ' separators, so 1234.5 reads as 1,234.50 under an English number format.
        sc_importo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000309, "Importo"), "#,##0.00", 15, -999999999999D, 999999999999D)
    End Sub

    ''' <summary>The instalments of the company by due date, with the account description.</summary>
    Protected Overrides Function Query() As String
        ' COALESCE turns a missing anagra match into an empty description, and the LEFT JOIN keeps
        ' instalments whose account has no anagra row. Rows sort by due date first, then by
        ' account, year, series, number and instalment, so instalments due on the same day are
        ' grouped by account.
        Return "SELECT s.sc_conto, COALESCE(a.an_descr1, '') AS xx_descr, " &
            "s.sc_anno, s.sc_serie, s.sc_numero, s.sc_rata, " &
            "to_char(s.sc_datsca, 'DD/MM/YYYY') AS xx_datsca, s.sc_importo " &
            "FROM scadenze s " &
            "LEFT JOIN anagra a ON a.codditt = s.codditt AND a.an_conto = s.sc_conto " &
            "WHERE s.codditt = @ditta " &
            "ORDER BY s.sc_datsca, s.sc_conto, s.sc_anno, s.sc_serie, s.sc_numero, s.sc_rata"
    End Function

    Protected Overrides Function TestoNessunaRiga() As String
        Return oApp.Tr(Me, 130600000000000312, "Selezionare una scadenza")
    End Function

    Protected Overrides Sub Restituisci(ByVal dr As DataRow)
        ' Every part except the series goes through NTSCInt and ToString, so instalment 3 is
        ' handed back as "3" and the account as plain digits.
        oPar.strPar1 = NTSCInt(dr("sc_conto")).ToString
        oPar.strPar5 = NTSCInt(dr("sc_anno")).ToString
        oPar.strPar2 = NTSCStr(dr("sc_serie"))
        oPar.strPar3 = NTSCInt(dr("sc_numero")).ToString
        oPar.strPar4 = NTSCInt(dr("sc_rata")).ToString
    End Sub

End Class
