''' <summary>
''' "Criar Ficheiro SAF-T" in accounting mode, on the sample accounting database, up to June 2026.
''' </summary>
Public Class ContabilidadeTestes

    ''' <summary>
    ''' Only the end date is set. The start comes from the form's locked DataInicial.
    ''' </summary>
    Private Shared ReadOnly Fim As New Date(2026, 6, 30)

    <Fact>
    Public Sub CriaOFicheiroDeContabilidade()
        Dim Form As SAFT.frmSAFT = Abrir(NovaBase("contabilidade"), "CTB")
        ' DataInicial is passed back unchanged because the form doesn't allow it to move.
        Assert.Equal({"Ficheiro SAF-T Gerado com sucesso."}, Criar(Form, Form.DataInicial.Value, Fim))
        ' The file is loaded before Dispose because its path is read from the form.
        Dim Doc As XDocument = XDocument.Load(Form.NomeFile.Text)
        Form.Dispose()

        Dim Cabecalho As XElement = Doc.Root.Element(NS + "Header")
        Assert.Equal({"Contabilidade", "2026", "2026-01-01", "2026-06-30"}, {"TaxAccountingBasis", "FiscalYear", "StartDate", "EndDate"}.Select(Function(N) Cabecalho.Element(NS + N).Value).ToArray())

        ' Account: opening debit and credit, closing debit and credit.
        Dim Contas = Doc.Descendants(NS + "GeneralLedger").ToDictionary(Function(C) C.Element(NS + "AccountID").Value, Function(C) Filhos(C).Skip(2).Select(Function(V) CDec(V)).ToArray())
        ' The keys follow document order. Account 31 is present, but its amounts aren't checked.
        Assert.Equal({"11", "21", "22", "31", "51", "71"}, Contas.Keys.ToArray())
        ' Skip(2) drops the first two children and leaves opening debit and credit, then closing
        ' debit and credit. Account 11 closes at 1123 = 1000 opening + the 123 cash sale traced
        ' below.
        Assert.Equal({1000D, 0D, 1123D, 0D}, Contas("11"))
        Assert.Equal({0D, 0D, 0D, 0D}, Contas("21"))
        Assert.Equal({0D, 0D, 0D, 80D}, Contas("22"))
        Assert.Equal({0D, 1000D, 0D, 1000D}, Contas("51"))
        ' The 123 credit is the other side of that cash sale.
        Assert.Equal({0D, 0D, 0D, 123D}, Contas("71"))

        Dim Movimentos As XElement = Doc.Root.Element(NS + "GeneralLedgerEntries")
        ' The first three children are the entry count and the total debit and credit, which must
        ' match: 3, 326, 326.
        Assert.Equal({3D, 326D, 326D}, Filhos(Movimentos).Take(3).Select(Function(V) CDec(V)).ToArray())
        Assert.Equal({"CMP", "VND"}, Movimentos.Elements(NS + "Journal").Select(Function(D) D.Element(NS + "JournalID").Value).ToArray())
        Dim Transaccoes = Movimentos.Descendants(NS + "Transaction").ToDictionary(Function(T) T.Element(NS + "TransactionID").Value)
        ' TransactionID joins date, journal and number. The order follows the journals, CMP before
        ' VND.
        Assert.Equal({"2026-03-05 CMP 1", "2026-02-10 VND 1", "2026-04-01 VND 2"}, Transaccoes.Keys.ToArray())
        Assert.Equal({"2026-02-10 VND 1", "2", "2026-02-10", "Venda a Ferragens Silva", "2026-02-10", "1"}, Filhos(Transaccoes("2026-02-10 VND 1")).Take(6).ToArray())
        ' A purchase puts SupplierID in the sixth position, the one where a sale puts its customer
        ' ("1" above).
        Assert.Equal("SupplierID", Transaccoes("2026-03-05 CMP 1").Elements().ElementAt(5).Name.LocalName)
        Assert.Equal("2", Transaccoes("2026-03-05 CMP 1").Element(NS + "SupplierID").Value)
        ' A transaction with no party leaves both elements out rather than writing them empty.
        Assert.Null(Transaccoes("2026-04-01 VND 2").Element(NS + "CustomerID"))
        Assert.Null(Transaccoes("2026-04-01 VND 2").Element(NS + "SupplierID"))
        Dim Linhas = Transaccoes("2026-04-01 VND 2").Elements(NS + "Line").ToArray()
        ' Removing ".00" lets two-decimal amounts such as "123.00" compare as "123".
        Assert.Equal({"5", "11", "2026-04-01T11:00:00", "Caixa", "123"}, Filhos(Linhas(0)).Select(Function(V) V.Replace(".00", "")).ToArray())
        ' Each line carries one side only, so its last child is either DebitAmount or
        ' CreditAmount.
        Assert.Equal({"DebitAmount", "CreditAmount"}, Linhas.Select(Function(L) L.Elements().Last().Name.LocalName).ToArray())

        ' Filhos takes each child's Value, so the address parts run together as one string.
        Assert.Equal({"1", "501234567", "Ferragens Silva, Lda", "Rua Direita 10Porto4000-001PORTUGAL"}, Filhos(Doc.Descendants(NS + "Customer").Single()))
        Assert.Equal({"2", "502345678", "Metais do Norte, SA", "Avenida Central 200Braga4700-001PORTUGAL"}, Filhos(Doc.Descendants(NS + "Supplier").Single()))
    End Sub

    <Fact>
    Public Sub ErrosInternosDaContabilidade()
        Dim Form As SAFT.frmSAFT = Abrir(NovaBase("contabilidade",
            "UPDATE LinhaLancamento SET ValorCreLanc = 100 WHERE IdLinhaLanc = 2",
            "UPDATE LinhaLancamento SET CodConta = '99' WHERE IdLinhaLanc = 3"), "CTB")
        Assert.Equal({"Verificar os erros internos da contabilidade."}, Criar(Form, Form.DataInicial.Value, Fim))
        ' Internal errors stop the run before the file is written, and the details appear in Info.
        Assert.False(File.Exists(Form.NomeFile.Text))
        Assert.Contains("<ERRO>" & vbCrLf & "    Lançamento :2026-03-05 CMP 1" & vbCrLf & "    Conta 99 não existe no plano de contas" & vbCrLf & "</ERRO>", Form.Info.Text)
        Assert.Contains("<ERRO>" & vbCrLf & "    Lançamento :2026-02-10 VND 1" & vbCrLf & "    Débito :123.00<> Crédito :100.00" & vbCrLf & "</ERRO>", Form.Info.Text)
        Form.Dispose()

        Form = Abrir(NovaBase("contabilidade", "DROP TABLE Diario"), "CTB")
        ' Single proves that one message box is shown. StartsWith allows for the SQL error text
        ' that follows the prefix.
        Assert.StartsWith("Erro SQL em Movimentos:", Criar(Form, Form.DataInicial.Value, Fim).Single())
        Assert.False(File.Exists(Form.NomeFile.Text))
        Form.Dispose()
    End Sub

End Class
