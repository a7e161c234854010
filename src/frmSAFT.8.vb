Partial Public Class frmSAFT

    Private Function PreencherPlanoContas(ByRef Item() As Object) As Boolean
        Throw New NotImplementedException()
    End Function
    Private Function PreencherMovimentos(ByRef Item() As Object, ByRef Mov As AuditFileGeneralLedgerEntries) As Boolean
        Throw New NotImplementedException()
    End Function
    Private Function PreencherCTB_Cli_For(ByRef Item() As Object) As Boolean
        Throw New NotImplementedException()
    End Function

End Class
