Partial Class NTSXXWMAI
    Inherits SytaVan.NTSUserControl

    Public WithEvents cbCodditt As SytaVan.NTSComboBox
    Public WithEvents lbDitta As SytaVan.NTSLabel
    Public WithEvents tlbInvia As SytaVan.NTSBarButtonItem
End Class
