Imports SytaVan.CLN__STD

''' <summary>
''' Order lookup of the composer. It lists the orders of type params.strPar1 and year strPar3,
''' of series strPar2 when one is given (all series when it is blank). On Conferma it hands back
''' params.bPar1 = True with the series (strPar2) and the number (strPar4). Annulla, or closing the
''' window, leaves bPar1 False and the other values as they were.
''' </summary>
Public Class FRMXXSEDO
    Inherits FRMXXSELI

#Region "Designer"
    Public WithEvents grOrdini As NTSGrid
    Public WithEvents grvOrdini As NTSGridView
    Public WithEvents or_anno As NTSGridColumn
    Public WithEvents or_serie As NTSGridColumn
    Public WithEvents or_numord As NTSGridColumn
    Public WithEvents xx_data As NTSGridColumn
    Public WithEvents xx_descr As NTSGridColumn

    Public Overrides Sub InitializeComponent()
        Me.grOrdini = New SytaVan.NTSGrid With {.Name = "grOrdini"}
        Me.grvOrdini = New SytaVan.NTSGridView With {.Name = "grvOrdini"}
        Me.or_anno = Colonna("or_anno", "Anno", 50)
        Me.or_serie = Colonna("or_serie", "Serie", 40)
        Me.or_numord = Colonna("or_numord", "Numero", 70)
        Me.xx_data = Colonna("xx_data", "Data", 75)
        Me.xx_descr = Colonna("xx_descr", "Conto", 200)
        Componi(Me.grOrdini, Me.grvOrdini, "FRMXXSEDO", "SELEZIONE ORDINI", 462, Me.or_anno, Me.or_serie, Me.or_numord, Me.xx_data, Me.xx_descr)
    End Sub
#End Region

    Protected Overrides ReadOnly Property Vista As NTSGridView
        Get
            Return grvOrdini
        End Get
    End Property

    Public Overrides Sub InitColonne()
        grvOrdini.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000201, "Ordini"))
        or_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000202, "Anno"), "0", 4, 0, 9999)
        or_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000203, "Serie"), NTSXXWMAI.SerieMaxLen, True)
        or_numord.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130600000000000204, "Numero"), "0", 9, 0, 999999999)
        xx_data.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000205, "Data"), 0, True)
        xx_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000206, "Conto"), 0, True)
    End Sub

    ''' <summary>The orders of the type, year and (when not blank) series passed by the caller.</summary>
    Protected Overrides Function Query() As String
        Return "SELECT o.or_anno, o.or_serie, o.or_numord, " &
            "to_char(o.or_datord, 'DD/MM/YYYY') AS xx_data, COALESCE(a.an_descr1, '') AS xx_descr " &
            "FROM ordini o " &
            "LEFT JOIN anagra a ON a.codditt = o.codditt AND a.an_conto = o.or_conto " &
            "WHERE o.codditt = @ditta AND o.or_tipork = @tipork AND o.or_anno = @anno " &
            "AND (@serie = '' OR o.or_serie = @serie) " &
            "ORDER BY o.or_serie, o.or_numord"
    End Function

    Protected Overrides Sub Parametri(ByVal cmd As Npgsql.NpgsqlCommand)
        cmd.Parameters.AddWithValue("tipork", NTSCStr(oPar.strPar1))
        cmd.Parameters.AddWithValue("anno", NTSCInt(oPar.strPar3))
        cmd.Parameters.AddWithValue("serie", NTSCStr(oPar.strPar2).Trim)
    End Sub

    Protected Overrides Function TestoNessunaRiga() As String
        Return oApp.Tr(Me, 130600000000000209, "Selezionare un ordine")
    End Function

    Protected Overrides Sub Restituisci(ByVal dr As DataRow)
        oPar.strPar2 = NTSCStr(dr("or_serie"))
        oPar.strPar4 = NTSCInt(dr("or_numord")).ToString
    End Sub

End Class
