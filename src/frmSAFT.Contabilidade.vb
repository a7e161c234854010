Partial Public Class frmSAFT

    ''' <summary>
    ''' One GeneralLedger entry in MasterFiles for each account of PlanoContas, with the year's
    ''' opening balances. The closing balances start from them; PreencherMovimentos moves them.
    ''' </summary>
    Private Function PreencherPlanoContas(ByRef Item() As Object) As Boolean
        ' Both commands below reuse the connection string's Connect Timeout as their command
        ' timeout; the builder supplies its default when the string does not set it.
        Dim conStrBuilder As New SqlClient.SqlConnectionStringBuilder(m_Connect)
        Dim TimeOut As Integer = CInt("" & conStrBuilder("Connect Timeout"))
        Dim Cmd As New ComandoSQL(m_Conn, TimeOut)
        Dim Cmd2 As SqlClient.SqlCommand = m_Conn.CreateCommand()
        Dim reader As SqlClient.SqlDataReader
        Dim Conta As GeneralLedger
        Dim SQLResultado As Boolean = True
        AddInfo("Passar Plano de Contas...")
        ' Setting Registo to itself changes no data but makes the server report how many rows
        ' PlanoContas holds, which sizes the progress bar; on failure nothing is added to Item.
        Dim Registo1 As Integer = Cmd.Execute("UPDATE PlanoContas SET Registo = Registo")
        If Cmd.Falhou Then
            MsgBox("FALHA AO GERAR PLANO DE CONTAS:" & Cmd.Mensagem)
            Return False
        End If
        With BarraV
            .Value = 0
            .Maximum = Registo1
        End With
        ' A caller may pass Nothing; an empty array lets Item.Length and the ReDim Preserve below
        ' put the first account at index 0.
        If Item Is Nothing Then ReDim Item(-1)
        Try
            ' ISNULL turns a missing opening balance into 0, so the CDec conversions below never
            ' see an empty string; ordering by CodConta fixes the order of the accounts in Item.
            Cmd2.CommandText = "SELECT CodConta, DescConta, ISNULL(SaldoDebAbertura, 0) AS Debito, " _
                & " ISNULL(SaldoCreAbertura, 0) AS Credito FROM PlanoContas ORDER BY CodConta "
            Cmd2.CommandTimeout = TimeOut
            reader = Cmd2.ExecuteReader()
            Do While reader.Read()
                BarraV.Value += 1
                Conta = New GeneralLedger
                With Conta
                    .AccountID = "" & reader.GetValue(reader.GetOrdinal("CodConta"))
                    .AccountDescription = "" & reader.GetValue(reader.GetOrdinal("DescConta"))
                    .OpeningDebitBalance = CDec("" & reader.GetValue(reader.GetOrdinal("Debito")))
                    .OpeningCreditBalance = CDec("" & reader.GetValue(reader.GetOrdinal("Credito")))
                    ' The closing pair starts as a copy of the opening pair, e.g. opening debit
                    ' 200 and credit 0 give closing 200 and 0 until movements arrive.
                    .ClosingDebitBalance = .OpeningDebitBalance
                    .ClosingCreditBalance = .OpeningCreditBalance
                End With
                ' Grows the array by one per row and puts the account last, so whatever Item
                ' already held stays ahead of the chart.
                ReDim Preserve Item(Item.Length)
                Item(Item.Length - 1) = Conta
            Loop
            reader.Close()
        Catch SQLEX As SqlClient.SqlException
            ' An error stops the read with a message and False; accounts appended before it stay
            ' in Item.
            SQLResultado = False
            MsgBox("Erro SQL em Plano de Contas:" & SQLEX.Message)
        Catch EX As Exception
            SQLResultado = False
            MsgBox("Erro em Plano de Contas:" & EX.Message)
        End Try
        ' The bar is reset whatever the outcome, so the next step starts from zero.
        BarraV.Value = 0
        Return SQLResultado
    End Function

    ''' <summary>
    ''' Fills GeneralLedgerEntries with one Journal for each Diario, holding its entries from
    ''' DataInicial to DataFinal. Each line moves its account's closing balance in MasterFiles.
    ''' An unbalanced entry and a line on an account that is not in the chart are listed in the
    ''' Info box and counted in TotalErros.
    ''' </summary>
    Private Function PreencherMovimentos(ByRef Item() As Object, ByRef Movimentos As AuditFileGeneralLedgerEntries) As Boolean
        Dim conStrBuilder As New SqlClient.SqlConnectionStringBuilder(m_Connect)
        Dim Cmd As SqlClient.SqlCommand = m_Conn.CreateCommand()
        Dim reader As SqlClient.SqlDataReader
        ' Maps each account code to its GeneralLedger from Item, so every movement line can find
        ' the account whose closing balance it moves.
        Dim Contas As New Dictionary(Of String, GeneralLedger)
        Dim Conta As GeneralLedger = Nothing
        Dim Diarios As New List(Of AuditFileGeneralLedgerEntriesJournal)
        Dim Diario As AuditFileGeneralLedgerEntriesJournal
        Dim Transaccoes As List(Of AuditFileGeneralLedgerEntriesJournalTransaction)
        Dim Transaccao As AuditFileGeneralLedgerEntriesJournalTransaction = Nothing
        Dim Linha As AuditFileGeneralLedgerEntriesJournalTransactionLine
        Dim IdLancamento As Integer
        Dim IdAnterior As Integer
        Dim DataLanc As Date
        Dim Debito As Decimal
        Dim Credito As Decimal
        Dim Saldo As Decimal
        Dim Entidade As String
        Dim Entradas As Integer = 0
        Dim SQLResultado As Boolean = True

        ' Only GeneralLedger entries are indexed; if two share an AccountID, the later one in Item
        ' is the one that gets moved.
        For Each Registo As Object In Item
            If TypeOf Registo Is GeneralLedger Then Contas(CType(Registo, GeneralLedger).AccountID) = CType(Registo, GeneralLedger)
        Next
        ' Movimentos is always replaced, so anything the caller passed in is discarded.
        Movimentos = New AuditFileGeneralLedgerEntries
        AddInfo("Passar Movimentos...")
        Try
            Cmd.CommandTimeout = CInt("" & conStrBuilder("Connect Timeout"))
            Cmd.CommandText = "SELECT CodDiario, DescDiario FROM Diario ORDER BY CodDiario "
            reader = Cmd.ExecuteReader()
            ' All journals are read and this reader closed before the entries query runs, since
            ' SqlClient allows only one open reader per connection unless MARS is on.
            Do While reader.Read()
                Diario = New AuditFileGeneralLedgerEntriesJournal
                Diario.JournalID = "" & reader.GetValue(reader.GetOrdinal("CodDiario"))
                Diario.Description = "" & reader.GetValue(reader.GetOrdinal("DescDiario"))
                Diarios.Add(Diario)
            Loop
            reader.Close()
            With BarraV
                .Value = 0
                ' The bar advances once per journal, not per entry.
                .Maximum = Diarios.Count
            End With

            ' The entry's document type says whether its entity is a customer (1) or a supplier (2).
            Cmd.CommandText = "SELECT L.IdLancamento, L.NumDocLanc, L.DataLanc, L.DescLanc, L.IdEntidade, " _
                & " ISNULL(L.InsertDate, L.DataLanc) AS Registo, ISNULL(T.SaftTipoDoc, 0) AS SAFT, " _
                & " LL.IdLinhaLanc, LL.CodConta, LL.DescLinhaLanc, " _
                & " ISNULL(LL.ValorDebLanc, 0) AS Debito, ISNULL(LL.ValorCreLanc, 0) AS Credito " _
                & " FROM Lancamento AS L INNER JOIN LinhaLancamento AS LL ON L.IdLancamento = LL.IdLancamento " _
                & " LEFT JOIN TipoDocumento AS T ON L.CodTipoDoc = T.CodTipoDoc " _
                & " WHERE L.CodDiario = @CodDiario AND L.DataLanc >= @DataInicial AND L.DataLanc <= @DataFinal " _
                & " ORDER BY L.DataLanc, L.IdLancamento, LL.IdLinhaLanc "
            ' The three parameters are added once; only @CodDiario changes per journal, starting
            ' from a placeholder, and both dates keep only their day part.
            Cmd.Parameters.AddWithValue("@CodDiario", "")
            Cmd.Parameters.AddWithValue("@DataInicial", DataInicial.Value.Date)
            Cmd.Parameters.AddWithValue("@DataFinal", DataFinal.Value.Date)
            For Each Diario In Diarios
                AddInfo("Passar Diário " & Diario.JournalID)
                BarraV.Value += 1
                Transaccoes = New List(Of AuditFileGeneralLedgerEntriesJournalTransaction)
                Cmd.Parameters("@CodDiario").Value = Diario.JournalID
                reader = Cmd.ExecuteReader()
                ' IdAnterior restarts for each journal; the Count = 0 test opens the first
                ' transaction even when the first IdLancamento equals the reset value 0.
                IdAnterior = 0
                Do While reader.Read()
                    IdLancamento = CInt("" & reader.GetValue(reader.GetOrdinal("IdLancamento")))
                    ' Rows come sorted by date, entry and line, so an entry's lines are
                    ' consecutive: IdLancamento values 7, 7, 9 give two transactions, the first
                    ' with two lines.
                    If Transaccoes.Count = 0 OrElse IdLancamento <> IdAnterior Then
                        IdAnterior = IdLancamento
                        DataLanc = CDate(reader.GetValue(reader.GetOrdinal("DataLanc")))
                        Transaccao = New AuditFileGeneralLedgerEntriesJournalTransaction
                        With Transaccao
                            ' e.g. "2026-02-10 VND 1": date, journal and document number.
                            .TransactionID = DataLanc.ToString("yyyy-MM-dd") & " " & Diario.JournalID & " " _
                                & reader.GetValue(reader.GetOrdinal("NumDocLanc"))
                            ' Period is the month number as text, e.g. "2" for February;
                            ' TransactionDate keeps the full DataLanc.
                            .Period = CStr(DataLanc.Month)
                            .TransactionDate = DataLanc
                            .Description = "" & reader.GetValue(reader.GetOrdinal("DescLanc"))
                            ' GLPostingDate is the insert date, or DataLanc when that is NULL, cut
                            ' to the day; each line's SystemEntryDate comes from the same column
                            ' but keeps the time.
                            .GLPostingDate = CDate(reader.GetValue(reader.GetOrdinal("Registo"))).Date
                            .GLPostingDateSpecified = True
                            Entidade = "" & reader.GetValue(reader.GetOrdinal("IdEntidade"))
                            ' SAFT is 0 when the document type has no matching row, and then
                            ' neither ID is set; a blank IdEntidade also leaves both unset.
                            Select Case CInt("" & reader.GetValue(reader.GetOrdinal("SAFT")))
                                Case 1 : If Entidade.Length > 0 Then .CustomerID = Entidade
                                Case 2 : If Entidade.Length > 0 Then .SupplierID = Entidade
                            End Select
                            ' An empty Line array lets each row's line be appended with ReDim
                            ' Preserve further down.
                            ReDim .Line(-1)
                        End With
                        Transaccoes.Add(Transaccao)
                    End If

                    ' A line exports only one side: a non-zero debit wins and its credit is
                    ' dropped, e.g. debit 50 with credit 10 gives DebitAmount 50, debit 0 with
                    ' credit 30 gives CreditAmount 30, and two zeros give CreditAmount 0.
                    Debito = CDec("" & reader.GetValue(reader.GetOrdinal("Debito")))
                    Credito = If(Debito <> 0, 0, CDec("" & reader.GetValue(reader.GetOrdinal("Credito"))))
                    Linha = New AuditFileGeneralLedgerEntriesJournalTransactionLine
                    With Linha
                        .RecordID = "" & reader.GetValue(reader.GetOrdinal("IdLinhaLanc"))
                        .AccountID = "" & reader.GetValue(reader.GetOrdinal("CodConta"))
                        .SystemEntryDate = CDate(reader.GetValue(reader.GetOrdinal("Registo")))
                        .Description = "" & reader.GetValue(reader.GetOrdinal("DescLinhaLanc"))
                        .Item = Debito + Credito
                        .ItemElementName = If(Debito <> 0, ItemChoiceType.DebitAmount, ItemChoiceType.CreditAmount)
                    End With
                    ReDim Preserve Transaccao.Line(Transaccao.Line.Length)
                    Transaccao.Line(Transaccao.Line.Length - 1) = Linha
                    ' The file totals add every line, including those whose account is missing
                    ' from the chart.
                    Movimentos.TotalDebit += Debito
                    Movimentos.TotalCredit += Credito

                    ' Worked case: closing debit 100, credit 0 and a line crediting 150 give Saldo
                    ' -50, so the account closes at debit 0, credit 50.
                    If Contas.TryGetValue(Linha.AccountID, Conta) Then
                        ' The closing balance stands on one side: debit when positive, credit when negative.
                        Saldo = Conta.ClosingDebitBalance - Conta.ClosingCreditBalance + Debito - Credito
                        Conta.ClosingDebitBalance = Math.Max(Saldo, 0)
                        Conta.ClosingCreditBalance = Math.Max(-Saldo, 0)
                    Else
                        ' A line on an unknown account is still exported and counted in the
                        ' totals; only the balance update is skipped.
                        TotalErros += 1
                        AddInfo("<ERRO>")
                        AddInfo("    Lançamento :" & Transaccao.TransactionID)
                        AddInfo("    Conta " & Linha.AccountID & " não existe no plano de contas")
                        AddInfo("</ERRO>")
                    End If
                Loop
                reader.Close()

                ' Balances are checked after the reader closes, summing each transaction's
                ' exported amounts by side; a mismatch is logged and counted but the transaction
                ' is kept.
                For Each Transaccao In Transaccoes
                    Debito = 0
                    Credito = 0
                    For Each Linha In Transaccao.Line
                        If Linha.ItemElementName = ItemChoiceType.DebitAmount Then Debito += Linha.Item Else Credito += Linha.Item
                    Next
                    If Debito <> Credito Then
                        TotalErros += 1
                        AddInfo("<ERRO>")
                        AddInfo("    Lançamento :" & Transaccao.TransactionID)
                        AddInfo("    Débito :" & Debito.ToString("#,##0.00") & "<>" & " Crédito :" & Credito.ToString("#,##0.00"))
                        AddInfo("</ERRO>")
                    End If
                Next
                ' A journal with no entries in the period gets an empty Transaction array.
                Diario.Transaction = Transaccoes.ToArray()
                Entradas += Transaccoes.Count
            Next
            ' NumberOfEntries counts transactions, not lines, over all journals; Journal is set
            ' only when every journal finished without an exception.
            Movimentos.NumberOfEntries = CStr(Entradas)
            Movimentos.Journal = Diarios.ToArray()
        Catch SQLEX As SqlClient.SqlException
            ' An exception keeps whatever was already added to the totals of Movimentos and
            ' returns False after the message.
            SQLResultado = False
            MsgBox("Erro SQL em Movimentos:" & SQLEX.Message)
        Catch EX As Exception
            SQLResultado = False
            MsgBox("Erro em Movimentos:" & EX.Message)
        End Try
        BarraV.Value = 0
        Return SQLResultado
    End Function

    ''' <summary>
    ''' A Customer for each entity that a customers' document (SaftTipoDoc 1) of the period names,
    ''' and a Supplier for each that a suppliers' document (SaftTipoDoc 2) names.
    ''' </summary>
    Private Function PreencherCTB_Cli_For(ByRef Item() As Object) As Boolean
        Dim conStrBuilder As New SqlClient.SqlConnectionStringBuilder(m_Connect)
        ' Same timeout source as the other fillers, taken from the connection string.
        Dim TimeOut As Integer = CInt("" & conStrBuilder("Connect Timeout"))
        Dim Cmd As New ComandoSQL(m_Conn, TimeOut)
        Dim Cmd2 As SqlClient.SqlCommand = m_Conn.CreateCommand()
        Dim reader As SqlClient.SqlDataReader
        Dim Morada As AddressStructure
        Dim Cliente As Customer
        Dim Fornecedor As Supplier
        Dim SQLResultado As Boolean = True
        AddInfo("Passar Clientes e Fornecedores...")
        ' The no-op update counts the rows of Entidade; doubled below, it bounds the rows the
        ' query can return, one per entity and document kind.
        Dim Registo1 As Integer = Cmd.Execute("UPDATE Entidade SET Registo = Registo")
        If Cmd.Falhou Then
            MsgBox("FALHA AO GERAR TABELA DE CLIENTES E FORNECEDORES:" & Cmd.Mensagem)
            Return False
        End If
        With BarraV
            .Value = 0
            ' An entity can be both a customer and a supplier.
            .Maximum = 2 * Registo1
        End With
        Try
            ' DISTINCT leaves one row per document kind and entity, so an entity named in many
            ' entries appears once and one named by both kinds appears twice; entities with no
            ' country row get PORTUGAL.
            Cmd2.CommandText = "SELECT DISTINCT T.SaftTipoDoc AS SAFT, E.IdEntidade, NomeEntidade, " _
                & " REPLACE(NCTREntidade,' ','') AS NIF, ISNULL(NomePais,'PORTUGAL') AS Country, " _
                & " MoraEntidade, LocaEntidade, CPostalEntidade " _
                & " FROM Lancamento AS L INNER JOIN TipoDocumento AS T ON L.CodTipoDoc = T.CodTipoDoc " _
                & " INNER JOIN Entidade AS E ON L.IdEntidade = E.IdEntidade " _
                & " LEFT JOIN Paises AS P ON CAST(E.PaisEntidade AS INTEGER) = P.IdPais " _
                & " WHERE T.SaftTipoDoc IN (1, 2) AND L.DataLanc >= @DataInicial AND L.DataLanc <= @DataFinal " _
                & " ORDER BY T.SaftTipoDoc, E.IdEntidade "
            Cmd2.CommandTimeout = TimeOut
            ' The period is passed as parameters holding only the day part of each date.
            Cmd2.Parameters.AddWithValue("@DataInicial", DataInicial.Value.Date)
            Cmd2.Parameters.AddWithValue("@DataFinal", DataFinal.Value.Date)
            reader = Cmd2.ExecuteReader()
            Do While reader.Read()
                BarraV.Value += 1
                ' The WHERE clause limits SAFT to 1 or 2, so any row that is not 1 becomes a
                ' supplier.
                If CInt("" & reader.GetValue(reader.GetOrdinal("SAFT"))) = 1 Then
                    Cliente = New Customer
                    Cliente.CustomerID = "" & reader.GetValue(reader.GetOrdinal("IdEntidade"))
                    Cliente.CustomerTaxID = "" & reader.GetValue(reader.GetOrdinal("NIF"))
                    Cliente.CompanyName = "" & reader.GetValue(reader.GetOrdinal("NomeEntidade"))
                    ' Morada holds the new record's BillingAddress, so the shared With block after
                    ' the branch fills the address of whichever record was made.
                    Morada = Cliente.BillingAddress
                    ' Item must already be an array here; each record is appended after what
                    ' earlier fillers put in.
                    ReDim Preserve Item(Item.Length)
                    Item(Item.Length - 1) = Cliente
                Else
                    Fornecedor = New Supplier
                    Fornecedor.SupplierID = "" & reader.GetValue(reader.GetOrdinal("IdEntidade"))
                    Fornecedor.SupplierTaxID = "" & reader.GetValue(reader.GetOrdinal("NIF"))
                    Fornecedor.CompanyName = "" & reader.GetValue(reader.GetOrdinal("NomeEntidade"))
                    Morada = Fornecedor.BillingAddress
                    ReDim Preserve Item(Item.Length)
                    Item(Item.Length - 1) = Fornecedor
                End If
                With Morada
                    .AddressDetail = "" & reader.GetValue(reader.GetOrdinal("MoraEntidade"))
                    .City = "" & reader.GetValue(reader.GetOrdinal("LocaEntidade"))
                    .PostalCode = "" & reader.GetValue(reader.GetOrdinal("CPostalEntidade"))
                    .Country = "" & reader.GetValue(reader.GetOrdinal("Country"))
                End With
            Loop
            reader.Close()
        Catch SQLEX As SqlClient.SqlException
            ' On an error the records appended so far stay in Item and False is returned after the
            ' message.
            SQLResultado = False
            MsgBox("Erro SQL em Clientes e Fornecedores:" & SQLEX.Message)
        Catch EX As Exception
            SQLResultado = False
            MsgBox("Erro em Clientes e Fornecedores:" & EX.Message)
        End Try
        BarraV.Value = 0
        Return SQLResultado
    End Function

End Class
