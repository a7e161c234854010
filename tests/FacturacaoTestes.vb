''' <summary>
''' "Criar Ficheiro SAF-T" in invoicing mode, on the sample invoicing database.
''' </summary>
Public Class FacturacaoTestes

    ''' <summary>
    ''' The period covers the whole sample year.
    ''' </summary>
    Private Shared ReadOnly Inicio As New Date(2026, 1, 1)
    Private Shared ReadOnly Fim As New Date(2026, 12, 31)

    <Fact>
    Public Sub CriaOFicheiroDeFacturacao()
        Dim Form As SAFT.frmSAFT = Abrir(NovaBase("facturacao"), "FACT")
        Assert.Equal({"Ficheiro SAF-T Gerado com sucesso."}, Criar(Form, Inicio, Fim))
        Dim Doc As XDocument = XDocument.Load(Form.NomeFile.Text)
        Form.Dispose()

        Dim Cabecalho As XElement = Doc.Root.Element(NS + "Header")
        Assert.Equal("Facturação", Cabecalho.Element(NS + "TaxAccountingBasis").Value)
        ' CompanyID joins the registry city and number with "/".
        Assert.Equal("Lisboa/12345", Cabecalho.Element(NS + "CompanyID").Value)
        Assert.Equal("2026", Cabecalho.Element(NS + "FiscalYear").Value)
        Assert.Equal({"1", "2", "3", "4", "5"}, Valores(Doc.Root.Element(NS + "MasterFiles").Element(NS + "TaxTable"), "TaxCode"))
        ' The first Description in the tax table is left out of the comparison.
        Assert.Equal({"Intermedia", "Normal", "Reduzida", "Isenta", "Outras"}, Valores(Doc.Root.Element(NS + "MasterFiles").Element(NS + "TaxTable"), "Description").Skip(1).ToArray())

        Dim Produtos = Doc.Descendants(NS + "Product").ToDictionary(Function(P) P.Element(NS + "ProductCode").Value)
        ' Codes are a prefix and an id. The -1 entries stand in for lines without a catalogue item
        ' under each prefix.
        Assert.Equal({"P:1", "P:2", "P:-1", "R:1", "R:2", "R:-1"}, Produtos.Keys.ToArray())
        ' The children in order are type, code, group, description and number code.
        Assert.Equal({"P", "P:1", "Ferragens", "Parafuso 6mm", "5601234567890"}, Filhos(Produtos("P:1")))
        ' A service with no group gets the "#Não Preenchida#" placeholder.
        Assert.Equal({"S", "P:2", "#Não Preenchida#", "Montagem", "SRV01"}, Filhos(Produtos("P:2")))
        ' The free-text item has type O, and its code doubles as its number code.
        Assert.Equal({"O", "R:-1", "TEXTO LIVRE", "TEXTO LIVRE", "R:-1"}, Filhos(Produtos("R:-1")))
        Assert.Equal("#Não Preenchida#", Produtos("R:2").Element(NS + "ProductGroup").Value)

        Dim Clientes = Doc.Descendants(NS + "Customer").ToDictionary(Function(C) C.Element(NS + "CustomerID").Value)
        ' "2_2" is a second record for customer 2, carrying a Spanish address and tax ID, and FT
        ' A/2 refers to it.
        Assert.Equal({"1", "2", "3", "2_2"}, Clientes.Keys.ToArray())
        Assert.Equal("501234567", Clientes("1").Element(NS + "CustomerTaxID").Value)
        Assert.Equal("www.silva.pt", Clientes("1").Element(NS + "Website").Value)
        Assert.Null(Clientes("2").Element(NS + "Website"))
        Assert.Equal({"Calle Sol 1", "Sevilla", "41001", "ESPANHA"}, Filhos(Clientes("2_2").Element(NS + "BillingAddress")))
        Assert.Equal("ESB87654321", Clientes("2_2").Element(NS + "CustomerTaxID").Value)

        Dim Vendas As XElement = Doc.Descendants(NS + "SalesInvoices").Single()
        Assert.Equal("5", Vendas.Element(NS + "NumberOfEntries").Value)
        ' The debit total is the 50 from NC C/1's line. Of the 82 credited, 65 comes from FT A/1
        ' and 15 from ND D/1.
        Assert.Equal(50D, CDec(Vendas.Element(NS + "TotalDebit")))
        Assert.Equal(82D, CDec(Vendas.Element(NS + "TotalCredit")))
        Dim Facturas = Vendas.Elements(NS + "Invoice").ToDictionary(Function(F) F.Element(NS + "InvoiceNo").Value)
        Assert.Equal({"FT A/1", "FT A/2", "FT A/3", "NC C/1", "ND D/1"}, Facturas.Keys.ToArray())
        Assert.Equal("2_2", Facturas("FT A/2").Element(NS + "CustomerID").Value)
        ' A cancelled invoice shows "Anulado" in place of a transaction ID.
        Assert.Equal("Anulado", Facturas("FT A/3").Element(NS + "TransactionID").Value)
        Assert.Equal("Obra Gaia", Facturas("FT A/1").Element(NS + "ShipTo").Element(NS + "DeliveryID").Value)

        Dim Linhas = Facturas("FT A/1").Elements(NS + "Line").ToArray()
        Assert.Equal({"P:1", "P:2", "P:-1"}, Linhas.Select(Function(L) L.Element(NS + "ProductCode").Value).ToArray())
        Assert.Equal({"Parafuso 6mm", "Montagem", "TEXTO LIVRE"}, Linhas.Select(Function(L) L.Element(NS + "ProductDescription").Value).ToArray())
        ' ProductDescription comes from the catalogue, but Description keeps the line's own text,
        ' so the free-text line reads "Deslocacao".
        Assert.Equal({"Parafuso 6mm", "Montagem em obra", "Deslocacao"}, Linhas.Select(Function(L) L.Element(NS + "Description").Value).ToArray())
        ' These lines sum to 10 + 50 + 5 = 65, the net total checked below.
        Assert.Equal({10D, 50D, 5D}, Linhas.Select(Function(L) CDec(L.Element(NS + "CreditAmount"))).ToArray())
        Assert.Equal({"2", "1", "2"}, Linhas.Select(Function(L) L.Element(NS + "Tax").Element(NS + "TaxCode").Value).ToArray())
        Assert.Equal({1D, 10D, 1D}, {"LineNumber", "Quantity", "UnitPrice"}.Select(Function(N) CDec(Linhas(0).Element(NS + N))).ToArray())
        Assert.Equal({"UN", "2026-03-02"}, {Linhas(0).Element(NS + "UnitOfMeasure").Value, Linhas(0).Element(NS + "TaxPointDate").Value})
        ' The totals are tax, net and gross: 65 + 9.15 = 74.15.
        Assert.Equal({9.15D, 65D, 74.15D}, Facturas("FT A/1").Element(NS + "DocumentTotals").Elements().Select(Function(E) CDec(E)).ToArray())
        Assert.Equal("4", Facturas("FT A/2").Element(NS + "Line").Element(NS + "Tax").Element(NS + "TaxCode").Value)
        Assert.Equal("2026-03-06", Facturas("FT A/2").Element(NS + "Line").Element(NS + "TaxPointDate").Value)
        ' A credit note puts its line on the debit side.
        Assert.Equal(50D, CDec(Facturas("NC C/1").Element(NS + "Line").Element(NS + "DebitAmount")))

        Dim Debito = Facturas("ND D/1").Elements(NS + "Line").ToArray()
        Assert.Equal({"R:1", "R:-1"}, Debito.Select(Function(L) L.Element(NS + "ProductCode").Value).ToArray())
        Assert.Equal({"Juros de mora", "TEXTO LIVRE"}, Debito.Select(Function(L) L.Element(NS + "ProductDescription").Value).ToArray())
        ' The ND total is 15 net + 1.05 tax = 16.05.
        Assert.Equal({1.05D, 15D, 16.05D}, Facturas("ND D/1").Element(NS + "DocumentTotals").Elements().Select(Function(E) CDec(E)).ToArray())
    End Sub

    <Fact>
    Public Sub FalhasDaFacturacao()
        ' Each case: a change to the sample data, the message it gives, whether the file is written.
        Dim Casos = {
            ({"UPDATE Documento SET Facturado = 0 WHERE IdDocumento = 2"}, "O Documento FT A/2 está em aberto!" & vbNewLine & "Processo cancelado.", False),
            ({"UPDATE LinhaCCorrente SET IvaLinhaCC = 2 WHERE IdLinhaCC = 2"}, "O Documento ND D/1 Tem valores de IVA e documento incoerentes.", False),
            ({"UPDATE TipoDocumento SET TipoCCDoc = 3 WHERE IdTipoDoc = 2"}, "O tipo de documento 2 (NC) está no lado do crédito da conta corrente.", False),
            ({"UPDATE TipoDocumento SET TipoCCDoc = 2 WHERE IdTipoDoc = 4"}, "O tipo de documento 4 (ND) está no lado do débito da conta corrente.", False),
            ({"UPDATE LinhaDocumento SET TotLinhaDoc = 11 WHERE IdLinhaDoc = 1"}, "Ficheiro SAF-T Gerado com sucesso.", True),
            ({"DROP TABLE LinhaDocumento"}, "Erro SQL em Linhas:", False),
            ({"UPDATE TipoLinhaCC SET DescTipoCC = NULL WHERE IdTipoCC = 2"}, "Erro em Produtos:", False)}
        ' Each case gets a fresh database, so one case's edit never carries into the next.
        For Each Caso In Casos
            Dim Form As SAFT.frmSAFT = Abrir(NovaBase("facturacao", Caso.Item1), "FACT")
            Dim Mensagens As List(Of String) = Criar(Form, Inicio, Fim)
            ' Single proves that one message box appears. StartsWith allows for the detail after
            ' an error prefix.
            Assert.StartsWith(Caso.Item2, Mensagens.Single())
            Assert.Equal(Caso.Item3, File.Exists(Form.NomeFile.Text))
            If Caso.Item3 Then
                ' Changing the line total only logs the mismatch between the two sums in Info, and
                ' the file is still written.
                Assert.Contains("<ERRO>" & vbCrLf & "    Documento  :FT A/1" & vbCrLf & "    Mercadoria :65.000<>66.000" & vbCrLf & "</ERRO>", Form.Info.Text)
            End If
            ' Trying again gives the same message: the failed try left the connection free.
            Assert.StartsWith(Caso.Item2, Dialogos(Sub() Form.btn_Saft.PerformClick()).Single())
            ' Disposing each form inside the loop leaves the next case with only its own form
            ' open.
            Form.Dispose()
        Next
    End Sub

End Class
