''' <summary>
''' "Verificar" and "Analizar" on the chosen file.
''' </summary>
Public Class VerificarTestes

    ''' <summary>
    ''' Shared setup: each test gets its own form, whose NomeFile holds a file just written for a
    ''' period ending 30 June 2026.
    ''' </summary>
    Private Shared Function Escrito() As SAFT.frmSAFT
        Dim Form As SAFT.frmSAFT = Abrir(NovaBase("contabilidade"), "CTB")
        Criar(Form, Form.DataInicial.Value, New Date(2026, 6, 30))
        Return Form
    End Function

    <Fact>
    Public Sub VerificaOFicheiro()
        Dim Form As SAFT.frmSAFT = Escrito()
        ' A valid file gives exactly one dialog and leaves Info empty.
        Assert.Equal({"O ficheiro SAF-T é válido."}, Dialogos(Sub() Form.btn_validar.PerformClick()))
        Assert.Equal("", Form.Info.Text)

        ' An element out of place and a value of the wrong type.
        Dim Texto As String = File.ReadAllText(Form.NomeFile.Text)
        ' Non-numeric text in FiscalYear gives a type error, and moving CompanyName after
        ' CurrencyCode puts it out of order, so at least two errors are expected.
        File.WriteAllText(Form.NomeFile.Text, Texto.Replace("<FiscalYear>2026</FiscalYear>", "<FiscalYear>dois mil</FiscalYear>") _
            .Replace("<CompanyName>Empresa Exemplo, Lda</CompanyName>", "").Replace("<CurrencyCode>EUR</CurrencyCode>", "<CurrencyCode>EUR</CurrencyCode><CompanyName>X</CompanyName>"))
        Dim Mensagem As String = Dialogos(Sub() Form.btn_validar.PerformClick()).Single()
        Dim Erros As String() = Form.Info.Lines.Where(Function(L) L.Length > 0).ToArray()
        Assert.True(Erros.Length >= 2)
        Assert.All(Erros, Sub(L) Assert.Matches("^Linha \d+: ", L))
        Assert.Contains("FiscalYear", String.Join(" ", Erros))
        ' The count in the dialog must equal the number of non-empty error lines in Info.
        Assert.Equal("O ficheiro SAF-T tem " & Erros.Length & " erro(s).", Mensagem)

        File.Delete(Form.NomeFile.Text)
        ' A missing file still gives one dialog, counted as one error, and Info names the file.
        Assert.Equal({"O ficheiro SAF-T tem 1 erro(s)."}, Dialogos(Sub() Form.btn_validar.PerformClick()))
        Assert.Contains("SAF-T_500000000.xml", Form.Info.Text)
        Form.Dispose()
    End Sub

    <Fact>
    Public Sub AnalisaOFicheiro()
        Dim Form As SAFT.frmSAFT = Escrito()
        Dim Texto As String = File.ReadAllText(Form.NomeFile.Text)
        ' Run twice so a reopened viewer behaves the same; closing it each time lets Single find
        ' exactly one frVer.
        For Vez As Integer = 1 To 2
            Assert.Empty(Dialogos(Sub() Form.btn_analizar.PerformClick()))
            Dim Ver As SAFT.frVer = Application.OpenForms.OfType(Of SAFT.frVer).Single()
            Assert.True(Ver.Visible AndAlso Ver.Texto.ReadOnly)
            Assert.Equal(Texto, Ver.Texto.Text)
            Ver.Close()
        Next
        Form.Dispose()
    End Sub

End Class
