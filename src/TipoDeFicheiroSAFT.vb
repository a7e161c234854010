''' <summary>
''' Which SAF-T file the form produces: the accounting file (application code "CTB") or the
''' invoicing file.
''' </summary>
Public Enum TipoDeFicheiroSAFT
    Contabilidade
    Facturacao
End Enum
