''' <summary>
''' Start-up in both modes, its failures, and choosing the output file.
''' </summary>
Public Class ArranqueTestes

    ''' <summary>
    ''' Each list item becomes its subitem texts joined with "|", for example "A|Factura|Factura",
    ''' so a whole list compares as one string array.
    ''' </summary>
    Private Shared Function Documentos(ByVal Form As SAFT.frmSAFT) As String()
        Return Form.ListaDocs.Items.Cast(Of ListViewItem).Select(Function(I) String.Join("|", I.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(S) S.Text))).ToArray()
    End Function

    <Fact>
    Public Sub ArrancaEmFacturacao()
        Dim Form As SAFT.frmSAFT = Abrir(NovaBase("facturacao"), "FACT")
        Assert.Matches("^Produzir Ficheiro SAF-T Facturação v\d+\.\d+\.\d+\.\d+$", Form.Text)
        ' The label's lines are separated by CrLf, and they are joined with "|" here so the
        ' expected text stays on one line.
        Assert.Equal("Empresa Exemplo, Lda|Rua do Exemplo 1|Lisboa|1000-001|PT|NIPC:500000000", Form.lblEmpresa.Text.Replace(vbCrLf, "|"))
        ' The items are compared in the order the list holds them.
        Assert.Equal({"A|Factura|Factura", "C|Nota de Crédito|Nota de Crédito", "V|Venda a Dinheiro|Venda a Dinheiro", "D|Nota de Débito|Nota de Débito"}, Documentos(Form))
        Assert.True(Form.DataInicial.Enabled AndAlso Form.DataFinal.Enabled AndAlso Form.btn_File.Enabled)
        ' Until an output file is chosen, the create, validate and analyse buttons stay off.
        Assert.False(Form.btn_Saft.Enabled OrElse Form.btn_validar.Enabled OrElse Form.btn_analizar.Enabled)
        Form.Dispose()
    End Sub

    <Fact>
    Public Sub ArrancaEmContabilidade()
        Dim Form As SAFT.frmSAFT = Abrir(NovaBase("contabilidade"), "CTB")
        Assert.Matches("^Produzir Ficheiro SAF-T Contabilidade v\d+\.\d+\.\d+\.\d+$", Form.Text)
        ' Accounting mode adds a final ANO line with the fiscal year after the tax number.
        Assert.EndsWith(vbCrLf & "NIPC:500000000" & vbCrLf & "ANO:2026", Form.lblEmpresa.Text)
        ' The start date is fixed at 1 January of that fiscal year and is locked, so the user can
        ' only move the end date.
        Assert.Equal(New Date(2026, 1, 1), Form.DataInicial.Value)
        Assert.False(Form.DataInicial.Enabled)
        ' The items are sorted before comparing, so list order doesn't matter. The DV type has an
        ' empty third column.
        Assert.Equal({"DV|Diversos|", "FF|Factura de Fornecedor|Anexo P", "FT|Factura de Cliente|Anexo I/O"}, Documentos(Form).OrderBy(Function(S) S).ToArray())
        Assert.True(Form.btn_File.Enabled)
        Form.Dispose()
    End Sub

    <Fact>
    Public Sub FalhasNoArranque()
        ' Abrir copies only DEMO.ini, so this company file is absent. The label names it, and the
        ' close button is enabled again, which is what ended Abrir's wait.
        Dim Form As SAFT.frmSAFT = Abrir(NovaBase("facturacao"), "FACT", "SEMFICHEIRO")
        Assert.Contains("SEMFICHEIRO.ini", Form.lblEmpresa.Text)
        Assert.False(Form.btn_File.Enabled)
        Assert.True(Form.btn_Close.Enabled)
        Form.Dispose()

        ' Nothing answers on port 1, and the two-second timeout makes the failure arrive well
        ' inside Abrir's 30-second wait.
        Form = Abrir("Data Source=127.0.0.1,1;Initial Catalog=X;User ID=a;Password=b;Connect Timeout=2", "FACT")
        Assert.StartsWith("Abrir Ligação:", Form.lblEmpresa.Text)
        Assert.False(Form.btn_File.Enabled)
        Form.Dispose()

        ' SqlClient rejects this keyword while parsing the string, so the failure comes before any
        ' connection is opened. The "Ligar:" prefix tells that stage apart from "Abrir Ligação:".
        Form = Abrir("Servidor=127.0.0.1", "CTB")
        Assert.StartsWith("Ligar:", Form.lblEmpresa.Text)
        Assert.False(Form.btn_File.Enabled)
        Form.Dispose()
    End Sub

    <Fact>
    Public Sub EscolheOFicheiro()
        Dim Form As SAFT.frmSAFT = Abrir(NovaBase("facturacao"), "FACT")
        Dim Nome As String = Escolher(Form)
        ' The suggested name is built from the company's tax number, 500000000.
        Assert.EndsWith(Path.DirectorySeparatorChar & "SAF-T_500000000.xml", Nome)
        Assert.True(Form.btn_Saft.Enabled AndAlso Form.btn_validar.Enabled AndAlso Form.btn_analizar.Enabled)

        ' Cancelling the dialog clears the name and turns the three buttons off again.
        Dialogos(Sub() Form.btn_File.PerformClick(), Cancelar:=True)
        Assert.Equal("", Form.NomeFile.Text)
        Assert.False(Form.btn_Saft.Enabled OrElse Form.btn_validar.Enabled OrElse Form.btn_analizar.Enabled)
        Form.Dispose()
    End Sub

End Class
