Module Programa
    ' Arguments: connection string, application code ("CTB" for accounting) and control code.
    Sub Main(ByVal Args() As String)
        Application.Run(New frmSAFT(Args(0), Args(1), Args(2)))
    End Sub
End Module
