Partial Public Class frmSAFT

    Private Function ValidoCFGDocSAFT(ByVal a As Integer, ByVal b As Integer, ByVal c As Integer) As Boolean
        Throw New NotImplementedException()
    End Function
    Private Function GetDescritivoDocSAFT(ByVal c As Integer) As String
        Throw New NotImplementedException()
    End Function
    Private Function PreencherLinhas(ByRef Line() As AuditFileSalesInvoicesInvoiceLine, ByVal IdDocumento As Integer, ByVal Creditos As Boolean, ByVal DataDocumento As Date, ByRef TotalMercadoria As Decimal, ByRef Tirado As Boolean) As Boolean
        Throw New NotImplementedException()
    End Function
    Private Function PreencherLinhasCC(ByRef Line() As AuditFileSalesInvoicesInvoiceLine, ByVal IdCC As Integer, ByVal Creditos As Boolean, ByVal DataDocumento As Date, ByVal TotalDocumento As Decimal, ByRef TotalIvas As Decimal) As Boolean
        Throw New NotImplementedException()
    End Function

End Class
