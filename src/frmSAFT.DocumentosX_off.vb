' Builds the sales-invoice section of a SAF-T audit export from two SQL sources: Documento rows
' and current-account (CCorrente) rows, each limited to certain document types and to the
' DataInicial–DataFinal issue-date range. Two UPDATEs that leave the data unchanged are run first,
' and their counts size the progress bar. Each source is then read row by row on m_Conn, and every
' row becomes an AuditFileSalesInvoicesInvoice appended to Docs(0).Invoice, with its lines filled
' by PreencherLinhas or PreencherLinhasCC. Rows whose document tax ID differs from the entity's
' also append a Customer to Item. Debit and credit totals and the entry count are written to
' Docs(0) at the end, and any failed check or exception makes the function return False.
Imports System.Data.SqlClient
Partial Public Class frmSAFT
    Inherits System.Windows.Forms.Form

#Region "ESTA"

    '     PreencherDocumentosX_off
    '     As faturas geradas do lado do SQL

    Private Function PreencherDocumentosX_off(ByRef Item() As Object, ByRef Docs() As AuditFileSalesInvoices) As Boolean
        ' The result starts as True. Every failure path either sets it to False or returns False,
        ' so True comes back only after both readers finish and the totals are written.
        PreencherDocumentosX_off = True


        Dim Comando As SqlCommand

        ' Both type filters are reused as derived tables, first by the counting UPDATEs and then
        ' by the reading SELECTs. A change to either one therefore changes both the progress
        ' estimate and the exported rows.
        Dim SQLBase, SQLBaseCCorrente As String

        ' SQLBase lists the distinct document types used on customer current-account rows
        ' (TipoEntidadeCC = 1) with SAFT codes 1 to 8. The CCorrente filter below drops codes 5
        ' and 8. Its LEFT JOIN plus ISNULL(IdLinhaCC,-1) > 0 keeps only types appearing on rows
        ' that have at least one LINHACCORRENTE line.
        SQLBase = "SELECT DISTINCT IdTipoDocCC as IdTipoDoc, T.TipoDoc,  T.TipoCCDoc, T.SAFTTipoDoc AS SAFT " & _
                   " FROM CCORRENTE AS R INNER JOIN TipoDocumento AS T ON R.IdTipoDocCC = T.IdTipoDoc " & _
                   " WHERE IdDocumento > 0 " & _
                   " AND TipoEntidadeCC = 1 AND SAFTTipoDoc IN ( 1,2,3,4,5,6,7,8) "

        ' ANTES Tipo Doc, pode ser emitida. Se ja contiver linhas e qd contem somente Data odnde eest no cabeçalho?
        SQLBaseCCorrente = "SELECT DISTINCT IdTipoDocCC as IdTipoDoc, T.TipoDoc,  T.TipoCCDoc, T.SAFTTipoDoc AS SAFT " & _
                   " FROM CCORRENTE AS R INNER JOIN TipoDocumento AS T ON R.IdTipoDocCC = T.IdTipoDoc " & _
                    " LEFT JOIN LINHACCORRENTE AS L ON R.IDCC = L.IDCC" & _
                   " WHERE ISNULL(IdLinhaCC,-1) > 0 " & _
                   " AND TipoEntidadeCC = 1 AND SAFTTipoDoc IN ( 1,2,3,4,6,7) "


        Dim SQL As String


        ' Marca Lidos nas collections. Faz contagem de canceladas, debitos e creditos, lidos e totais
        Dim CntDocFa As Integer
        ' Both counters first hold the UPDATE row counts for the progress bar. They are then reset
        ' and recounted from the rows actually read, and those final counts become
        ' NumberOfEntries.
        Dim CntDocCC As Integer

        ' Documents with NCC set add to TotalDebit, and all others add to TotalCredit, across both
        ' sources.
        Dim TotalDebit As Decimal
        Dim TotalCredit As Decimal
        Dim SituacaoDoc As Integer

        Dim Fatura As AuditFileSalesInvoicesInvoice
        Dim Reader As SqlDataReader
        Dim TipoDoc, TipoCCDoc As Integer

        ' NCC is True when TipoCCDoc is 1 or 3. It picks the debit or credit total and is passed
        ' to the line fillers.
        Dim NCC As Boolean
        Dim SAFTDoc As Integer

        Fatura = Nothing

        SQL = ""


        Dim conStrBuilder As SqlConnectionStringBuilder = New SqlConnectionStringBuilder(m_Connect)

        ' The timeout comes from the connection string's Connect Timeout, joined to "" and
        ' converted to Integer; "Connect Timeout=30" gives 30. The same value is used for
        ' ComandoSQL and for both readers.
        Dim TimeOut As Integer = "" & conStrBuilder("Connect Timeout")

        Dim Cmm As ComandoSQL = New ComandoSQL(m_Conn, TimeOut)


        CntDocFa = 0
        CntDocCC = 0
        TotalCredit = 0
        TotalDebit = 0
        SituacaoDoc = 0
        SAFTDoc = 0
        TipoCCDoc = 0
        ' Docs gets exactly one element, and every invoice from both sources is appended inside
        ' Docs(0).
        ReDim Docs(0)
        Dim NIF As String = ""
        Dim NIFEF As String = ""
        Dim Cliente As Customer = Nothing
        Dim IdCliente As Integer = 0
        Dim IdDocumento As Integer
        Dim TotalDoc As Decimal = 0
        Dim TotIVA As Decimal = 0
        Dim DataDoc As Date


        ' Marcar Fatura Passadas para lidos
        SQL = "UPDATE Documento SET Registo = Registo " &
                "FROM ( " & SQLBase & " ) AS T " &
                " INNER JOIN Documento AS D ON T.IdTipoDoc = D.IdTipoDoc " &
                " WHERE DataEmiDocumento >= '" & DataInicial.Value.ToString("yyyy-MM-dd") & "' AND DataEmiDocumento <= '" & DataFinal.Value.ToString("yyyy-MM-dd") & "'"

        ' The UPDATE sets Registo to itself, so no data changes. Its return value is taken as the
        ' number of Documento rows in the range, and the DataEmiDocumento bounds are inclusive, in
        ' yyyy-MM-dd form.
        CntDocFa = Cmm.Execute(SQL)

        ' A failed count stops the export before any reader is opened, so Docs(0) never receives
        ' invoices.
        If Cmm.Falhou Then
            MsgBox("FALHA AO GERAR TABELA DE DOCUMENTOS/FACT:" & Cmm.Mensagem)
            PreencherDocumentosX_off = False
            Exit Function
        End If

        ' Marcar Doc CC passadas para lidos
        SQL = "UPDATE CCorrente SET Registo = Registo " &
                "FROM ( " & SQLBaseCCorrente & " ) AS T " &
                " INNER JOIN CCOrrente AS D ON T.IdTipoDoc = D.IdTipoDocCC " &
                " WHERE DatEmiDocCC >= '" & DataInicial.Value.ToString("yyyy-MM-dd") & "' AND DatEmiDocCC <= '" & DataFinal.Value.ToString("yyyy-MM-dd") & "'"

        ' This counts CCorrente rows the same way, joining on IdTipoDocCC and filtering by
        ' DatEmiDocCC.
        CntDocCC = Cmm.Execute(SQL)

        If Cmm.Falhou Then
            MsgBox("FALHA AO GERAR TABELA DE DOCUMENTOS/CC:" & Cmm.Mensagem)
            PreencherDocumentosX_off = False
            Exit Function
        End If

        BarraV.Value = 0
        ' Maximum starts as the sum of both counts. The loops raise it whenever more rows arrive,
        ' so Value += 1 never exceeds it. For example, with counts 10 + 5 = 15, the 16th row lifts
        ' Maximum to 16 before the increment.
        BarraV.Maximum = CntDocFa + CntDocCC
        Reader = Nothing

        ' One SqlCommand on m_Conn serves both SELECTs. The first reader is closed before the
        ' second ExecuteReader runs on the same connection.
        Comando = m_Conn.CreateCommand

        ' LER FATURAS
        Try

            'FATURAS Registos Sys

            Docs(0) = New AuditFileSalesInvoices

            ' Country falls back to 'PORTUGAL' when Paises has no match, and TotNET is TotDoc
            ' minus TotIva. DataEntrega uses DataDisp1Documento when it is non-blank, otherwise
            ' the issue date. Spaces are stripped from both tax IDs, so "501 234 567" and
            ' "501234567" compare equal below.
            SQL = "SELECT TipoDoc, TipoCCDoc, SAFT, " &
                        " IdDocumento, D.IdEntidade, TxtNumDocumento, " &
                        " ISNULL(NomePais,'PORTUGAL') AS Country, " &
                        " TotDoc, TotIva, TotDoc - TotIva AS TotNET, " &
                        " CONVERT(DateTime,DataEmiDocumento,120) as DataEmissao, " &
                        " CONVERT(DateTime, CASE WHEN LEN(RTRIM(DataDisp1Documento)) > 0 " &
                        " THEN DataDisp1Documento ELSE DataEmiDocumento END, 120) As DataEntrega, " &
                        " InsertDate as RegistoSys, " &
                        " CONVERT(DateTime,DataCarga,120) as DtCarga, " &
                        " CONVERT(DateTime,DataDescarga,120) as DtDescarga, " &
                        " LocalCarga, LocalDescarga, Facturado,  " &
                        " NomeCliente, MoradaCliente, LocalidadeCliente, CPostalCliente, " &
                        " REPLACE(NContribuinteCliente,' ','') AS NIFD, REPLACE(NCTREntidade,' ','') As NIFE " &
                        " FROM ( " & SQLBase & " ) AS T " &
                        " INNER JOIN Documento AS D ON T.IdTipoDoc = D.IdTipoDoc " &
                        " INNER JOIN Cliente AS E ON D.IdEntidade = E.IdEntidade " &
                         " LEFT JOIN Paises AS P ON CAST(E.PaisEntidade AS INTEGER) = P.IdPais " &
                        " WHERE DataEmiDocumento >= '" & DataInicial.Value.ToString("yyyy-MM-dd") &
                            "' AND DataEmiDocumento <= '" & DataFinal.Value.ToString("yyyy-MM-dd") & "'"

            With Comando
                .CommandText = SQL
                .CommandTimeout = TimeOut
                .CommandType = CommandType.Text
                Reader = .ExecuteReader
            End With

            ' The count is reset so that it reflects the rows read rather than the UPDATE
            ' estimate.
            CntDocFa = 0

            Do While Reader.Read

                CntDocFa += 1


                If CntDocFa > BarraV.Maximum Then
                    BarraV.Maximum = CntDocFa
                End If

                BarraV.Value += 1

                Fatura = New AuditFileSalesInvoicesInvoice

                With Fatura
                    'Numero de identificação da factura segundo modelo X 
                    'Ver de facturas concent
                    ' manter conjunto de factre em memoria para a puder juntar.
                    IdDocumento = "" & Reader.GetValue(Reader.GetOrdinal("IdDocumento"))
                    ' Values are read as "" & GetValue and converted implicitly to Integer. A NULL
                    ' gives "", the conversion throws, and the general Catch turns that into
                    ' False.
                    TipoDoc = "" & Reader.GetValue(Reader.GetOrdinal("TipoDoc"))
                    TipoCCDoc = "" & Reader.GetValue(Reader.GetOrdinal("TipoCCDoc"))
                    NCC = (TipoCCDoc = 1 Or TipoCCDoc = 3)

                    SAFTDoc = "" & Reader.GetValue(Reader.GetOrdinal("SAFT"))

                    NIF = "" & Reader.GetValue(Reader.GetOrdinal("NIFD"))
                    NIFEF = "" & Reader.GetValue(Reader.GetOrdinal("NIFE"))
                    IdCliente = "" & Reader.GetValue(Reader.GetOrdinal("IdEntidade"))

                    ' When the document's tax ID differs from the entity's, CustomerID becomes
                    ' "Id/NIF", for example 42 with 501234567 gives "42/501234567". A Customer
                    ' built from the document's name and address is then appended to Item, once
                    ' per such row even if the pair repeats.
                    If NIF <> NIFEF Then

                        .CustomerID = IdCliente.ToString & "/" & NIF
                        Cliente = New Customer

                        With Cliente
                            .CustomerID = IdCliente.ToString & "/" & NIF
                            .CompanyName = "" & Reader.GetValue(Reader.GetOrdinal("NomeCliente"))
                            .CustomerTaxID = NIF
                            .BillingAddress.City = "" & Reader.GetValue(Reader.GetOrdinal("LocalidadeCliente"))
                            .BillingAddress.AddressDetail = "" & Reader.GetValue(Reader.GetOrdinal("MoradaCliente"))
                            .BillingAddress.PostalCode = "" & Reader.GetValue(Reader.GetOrdinal("CPostalCliente"))
                            .BillingAddress.Country = "" & Reader.GetValue(Reader.GetOrdinal("Country"))
                        End With
                        ' Item grows by one slot per customer, which requires Item to be an
                        ' existing array on entry.
                        ReDim Preserve Item(Item.Length)
                        Item(Item.Length - 1) = Cliente

                    Else
                        .CustomerID = IdCliente.ToString
                    End If

                    'Numero da factura
                    .InvoiceNo = "" & Reader.GetValue(Reader.GetOrdinal("TxtNumDocumento"))

                    ' An unaccepted combination of TipoDoc, TipoCCDoc and SAFT code ends the
                    ' export with False.
                    If Not ValidoCFGDocSAFT(TipoDoc, TipoCCDoc, SAFTDoc) Then
                        Return False
                    End If

                    ' The invoice type text is derived from the SAFT code alone.
                    .InvoiceType = GetDescritivoDocSAFT(SAFTDoc)

                    ' Data de emissão
                    .InvoiceDate = "" & Reader.GetValue(Reader.GetOrdinal("DataEmissao"))

                    ' Data de entrega 
                    ' SO PARA INVT E VALORIZAR
                    DataDoc = "" & Reader.GetValue(Reader.GetOrdinal("DataEntrega"))

                    'Data de registo 
                    .SystemEntryDate = "" & Reader.GetValue(Reader.GetOrdinal("RegistoSys"))


                    ' ShipTo is created only when LocalDescarga is non-blank, and its date comes
                    ' from DtDescarga. ShipFrom below uses LocalCarga and DtCarga in the same way.
                    Dim LocalEntrega As String = "" & Reader.GetValue(Reader.GetOrdinal("LocalDescarga"))
                    If LocalEntrega.Trim.Length > 0 Then
                        ReDim .ShipTo(0)
                        .ShipTo(0) = New ShippingPointStructure
                        With .ShipTo(0)
                            .DeliveryID = LocalEntrega
                            .DeliveryDateSpecified = True
                            ' SO PARA INVT E VALORIZAR
                            .DeliveryDate = "" & Reader.GetValue(Reader.GetOrdinal("DtDescarga"))
                        End With
                    End If


                    LocalEntrega = "" & Reader.GetValue(Reader.GetOrdinal("LocalCarga"))
                    If LocalEntrega.Trim.Length > 0 Then
                        ReDim .ShipFrom(0)
                        .ShipFrom(0) = New ShippingPointStructure
                        With .ShipFrom(0)
                            .DeliveryID = LocalEntrega
                            .DeliveryDateSpecified = True
                            ' SO PARA INVT E VALORIZAR
                            .DeliveryDate = "" & Reader.GetValue(Reader.GetOrdinal("DtCarga"))
                        End With
                    End If

                    ' Detalhe de cada linha
                    If Not PreencherLinhas(.Line, IdDocumento, NCC, DataDoc, 0, False) Then
                        ' PreencherLinhas fills .Line from IdDocumento, NCC and the delivery date.
                        ' A failure there ends the export with False.
                        Return False
                    End If

                    ' Header totals come straight from the Documento columns rather than from
                    ' summing the filled lines.
                    With .DocumentTotals
                        TotIVA = "" & Reader.GetValue(Reader.GetOrdinal("TotIva"))
                        .TaxPayable = TotIVA

                        .NetTotal = "" & Reader.GetValue(Reader.GetOrdinal("TotNet"))
                        TotalDoc = "" & Reader.GetValue(Reader.GetOrdinal("TotDoc"))

                        .GrossTotal = TotalDoc
                    End With

                    If NCC Then
                        ' TotDoc is read again and converted with CDec, so the debit and credit
                        ' totals match GrossTotal.
                        TotalDebit = TotalDebit + CDec("" & Reader.GetValue(Reader.GetOrdinal("TotDoc")))
                    Else
                        TotalCredit = TotalCredit + CDec("" & Reader.GetValue(Reader.GetOrdinal("TotDoc")))
                    End If

                    ' The Facturado value selects the status. A value of 2 means cancelled, 0
                    ' means the document is still open and aborts the export, and any other value
                    ' exports it as invoiced.
                    SituacaoDoc = "" & Reader.GetValue(Reader.GetOrdinal("Facturado"))

                    'Anulado: Identificação da transacção foi anulada. 
                    If SituacaoDoc = 2 Then
                        .TransactionID = "Anulado"
                    Else
                        If SituacaoDoc = 0 Then
                            MsgBox("O Documento " & .InvoiceNo & " está em aberto!" & vbNewLine & _
                                   "Processo cancelado.")
                            ' Returning here leaves the reader open until the Finally block closes
                            ' it.
                            Return False
                        End If
                        ' Facturada 
                        .TransactionID = "Facturado"
                    End If

                End With


                ' The invoice array is created on the first row and then grown by one per row.
                If Docs(0).Invoice Is Nothing Then
                    ReDim Docs(0).Invoice(0)
                Else
                    ReDim Preserve Docs(0).Invoice(Docs(0).Invoice.Length)
                End If

                ' Vai copiando
                Docs(0).Invoice(Docs(0).Invoice.Length - 1) = Fatura
            Loop

            ' This reader must be closed before the same command runs the second SELECT.
            Reader.Close()

            'CREDITOS EF SISTEMA
            SQL = "SELECT TipoDoc, TipoCCDoc, SAFT, " & _
                        " IdCC, D.IdEntidade, TxtNumDocCC, " & _
                        " ISNULL(NomePais,'PORTUGAL') AS Country, " & _
                        " CASE WHEN TipoLancCC IN ( 1, 3) THEN ValorDebCC ELSE ValorCreCC END AS TotDoc, " & _
                        " CONVERT(DateTime,DatEmiDocCC,120) as DataEmissao, " & _
                        " InsertDate as RegistoSys, " & _
                        " SituacaoCC, " & _
                        "  D.NomeEntidade, D.MoraEntidade, D.LocaEntidade, D.CPostalEntidade, " & _
                        " REPLACE(D.NCTREntidade,' ','') AS NIFD, REPLACE(E.NCTREntidade,' ','') As NIFE " & _
                        " FROM ( " & SQLBaseCCorrente & " ) AS T " & _
                        " INNER JOIN CCorrente AS D ON T.IdTipoDoc = D.IdTipoDocCC " & _
                        " INNER JOIN Cliente AS E ON D.IdEntidade = E.IdEntidade " & _
                        " LEFT JOIN Paises AS P ON CAST(E.PaisEntidade AS INTEGER) = P.IdPais " & _
                        " WHERE DatEmiDocCC >= '" & DataInicial.Value.ToString("yyyy-MM-dd") & _
                            "' AND DatEmiDocCC <= '" & DataFinal.Value.ToString("yyyy-MM-dd") & "'"


            ' The second SELECT reads CCorrente rows. TotDoc is ValorDebCC when TipoLancCC is 1 or
            ' 3, otherwise ValorCreCC. Name and address come from the CCorrente row and the
            ' comparison tax ID from Cliente. There are no tax or delivery columns, so tax comes
            ' from the lines.
            With Comando
                .CommandText = SQL
                .CommandTimeout = TimeOut
                .CommandType = CommandType.Text
                Reader = .ExecuteReader
            End With

            ' This count starts again at zero, so NumberOfEntries adds rows read from each source.
            CntDocCC = 0
            Do While Reader.Read
                CntDocCC += 1

                ' PORQUE O TOTAL NÃO SAI AO LONGO DE DOIS SELECTS SEPARADOS?
                If CntDocFa + CntDocCC > BarraV.Maximum Then
                    ' The combined count guards the progress bar because Value already includes
                    ' the first loop's rows.
                    BarraV.Maximum = CntDocFa + CntDocCC
                End If

                BarraV.Value += 1
                Fatura = New AuditFileSalesInvoicesInvoice

                With Fatura
                    ' manter conjunto de factre em memoria para a puder juntar.
                    IdDocumento = "" & Reader.GetValue(Reader.GetOrdinal("IdCC"))
                    TipoDoc = "" & Reader.GetValue(Reader.GetOrdinal("TipoDoc"))
                    TipoCCDoc = "" & Reader.GetValue(Reader.GetOrdinal("TipoCCDoc"))
                    NCC = (TipoCCDoc = 1 Or TipoCCDoc = 3)

                    SAFTDoc = "" & Reader.GetValue(Reader.GetOrdinal("SAFT"))

                    NIF = "" & Reader.GetValue(Reader.GetOrdinal("NIFD"))
                    NIFEF = "" & Reader.GetValue(Reader.GetOrdinal("NIFE"))
                    IdCliente = "" & Reader.GetValue(Reader.GetOrdinal("IdEntidade"))

                    ' The same tax-ID rule as in the first loop decides whether a separate
                    ' Customer is added.
                    If NIF <> NIFEF Then

                        .CustomerID = IdCliente.ToString & "/" & NIF
                        Cliente = New Customer


                        With Cliente
                            .CustomerID = IdCliente.ToString & "/" & NIF
                            .CompanyName = "" & Reader.GetValue(Reader.GetOrdinal("NomeEntidade"))
                            .CustomerTaxID = NIF
                            .BillingAddress.City = "" & Reader.GetValue(Reader.GetOrdinal("LocaEntidade"))
                            .BillingAddress.AddressDetail = "" & Reader.GetValue(Reader.GetOrdinal("MoraEntidade"))
                            .BillingAddress.PostalCode = "" & Reader.GetValue(Reader.GetOrdinal("CPostalEntidade"))
                            .BillingAddress.Country = "" & Reader.GetValue(Reader.GetOrdinal("Country"))
                        End With
                        ReDim Preserve Item(Item.Length)
                        Item(Item.Length - 1) = Cliente

                    Else
                        .CustomerID = IdCliente.ToString
                    End If

                    'Numero da factura
                    .InvoiceNo = "" & Reader.GetValue(Reader.GetOrdinal("TxtNumDocCC"))

                    If Not ValidoCFGDocSAFT(TipoDoc, TipoCCDoc, SAFTDoc) Then
                        Return False
                    End If

                    .InvoiceType = GetDescritivoDocSAFT(SAFTDoc)

                    'Data 
                    .InvoiceDate = "" & Reader.GetValue(Reader.GetOrdinal("DataEmissao"))
                    ' With no delivery date in this source, the issue date is passed to the line
                    ' filler.
                    DataDoc = "" & Reader.GetValue(Reader.GetOrdinal("DataEmissao"))

                    'Data de registo 
                    .SystemEntryDate = "" & Reader.GetValue(Reader.GetOrdinal("RegistoSys"))

                    TotalDoc = "" & Reader.GetValue(Reader.GetOrdinal("TotDoc"))

                    ' TotalCCDoc is handed to PreencherLinhasCC, and its value after the call
                    ' becomes GrossTotal and feeds the debit or credit total.
                    Dim TotalCCDoc As Decimal = TotalDoc

                    Dim IvaCc As Decimal

                    ' After the call, IvaCc is read as the document's tax. If the call fails with
                    ' IvaCc equal to -1, the tax and document totals did not agree, and a message
                    ' names the document.
                    If Not PreencherLinhasCC(.Line, IdDocumento, NCC, DataDoc, TotalCCDoc, IvaCc) Then
                        If IvaCc = -1 Then
                            MsgBox("O Documento " & .InvoiceNo & " Tem valores de IVA e documento incoerentes.")
                        End If
                        Return False
                    End If

                    With .DocumentTotals

                        TotIVA = IvaCc
                        .TaxPayable = IvaCc


                        ' Net is derived from gross minus tax; for example, 123.00 gross with
                        ' 23.00 tax gives 100.00 net.
                        .NetTotal = TotalCCDoc - IvaCc
                        .GrossTotal = TotalCCDoc

                    End With


                    If NCC Then
                        TotalDebit = TotalDebit + TotalCCDoc
                    Else
                        TotalCredit = TotalCredit + TotalCCDoc
                    End If

                    ' For SituacaoCC, a negative value means cancelled and a value above 20 aborts
                    ' the export as open. Any value from 0 to 20 is exported as invoiced.
                    SituacaoDoc = "" & Reader.GetValue(Reader.GetOrdinal("SituacaoCC"))

                    'Anulado: Identificação da transacção foi anulada. 
                    If SituacaoDoc < 0 Then
                        .TransactionID = "Anulado"
                    Else
                        If SituacaoDoc > 20 Then
                            MsgBox("O Documento " & .InvoiceNo & " está em aberto!" & vbNewLine & _
                                   "Processo cancelado.")
                            Return False
                        End If
                        ' Facturada 
                        .TransactionID = "Facturado"
                    End If

                End With


                If Docs(0).Invoice Is Nothing Then
                    ReDim Docs(0).Invoice(0)
                Else
                    ReDim Preserve Docs(0).Invoice(Docs(0).Invoice.Length)
                End If

                ' Vai copiando
                Docs(0).Invoice(Docs(0).Invoice.Length - 1) = Fatura
            Loop

            Reader.Close()




            With Docs(0)
                ' The entry count covers rows from both sources, including cancelled ones.
                .NumberOfEntries = CntDocFa + CntDocCC
                .TotalCredit = TotalCredit
                .TotalDebit = TotalDebit
            End With


        Catch exSQL As SqlException
            ' Every Catch sets the result to False and shows the message, and the Finally block
            ' then closes any open reader.
            PreencherDocumentosX_off = False
            MsgBox("Erro SQL em Documentos:" & exSQL.Message)

        Catch exData As DataException
            PreencherDocumentosX_off = False
            MsgBox("Erro DATA em Documentos:" & exData.Message)

        Catch ex As Exception
            PreencherDocumentosX_off = False
            MsgBox("Erro em Documentos:" & ex.Message)
        Finally
            ' A failed check returns with its reader still open; closing it here leaves m_Conn free
            ' for the next command.
            If Reader IsNot Nothing Then Reader.Close()
        End Try
    End Function

#End Region

End Class
