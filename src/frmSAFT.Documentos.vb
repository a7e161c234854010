' Builds the sales-invoice section of a SAF-T audit file from two SQL Server sources: billing
' documents in Documento and current-account entries in CCorrente. Each pass first lists the
' document types that have qualifying entries, then queries that type's rows between DataInicial
' and DataFinal. Each row becomes an invoice whose lines are filled by PreencherLinhas or
' PreencherLinhasCC, and the invoice is appended to Docs(0). A row whose tax number differs from
' the client record's also adds an extra Customer to Item. Credit and debit net totals build up
' across both passes and are written to Docs(0) at the end, while BarraV advances once per type
' and AddInfo logs each type and any line-total mismatch.
Imports System.Data.SqlClient

Partial Public Class frmSAFT

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when both passes finish. A rejected type configuration, a line-filling
    ''' failure, a Facturado of 0, a SituacaoCC above 20 or any exception yields False, with Docs
    ''' and Item left partly filled. Item must already be an array, because its Length is read
    ''' before each append. Docs is replaced by a new one-element array.
    ''' </summary>
    Private Function PreencherDocumentos(ByRef Item() As Object, ByRef Docs() As AuditFileSalesInvoices) As Boolean

        ' Lists the distinct document types found in CCORRENTE rows with IdDocumento above 0,
        ' entity type 1 and a SAFTTipoDoc code from 1 to 8. These types drive the first pass over
        ' Documento.
        Dim SQLTipos As String = "SELECT DISTINCT IdTipoDocCC as IdTipoDoc, T.TipoDoc, " _
             & " T.TipoCCDoc, T.SAFTTipoDoc AS SAFT " _
             & " FROM CCORRENTE AS R INNER JOIN TipoDocumento AS T ON R.IdTipoDocCC = T.IdTipoDoc " _
             & " WHERE IdDocumento > 0 " _
             & " AND TipoEntidadeCC = 1 AND SAFTTipoDoc IN ( 1,2,3,4,5,6,7,8) "
        ' The LEFT JOIN plus ISNULL(IdLinhaCC,-1) > 0 keeps only CCORRENTE rows that have at least
        ' one LINHACCORRENTE line, because an unmatched row yields NULL, which is mapped to -1.
        ' Unlike SQLTipos, the SAFT code set here leaves out 5 and 8.
        Dim SQLTiposCC As String = "SELECT DISTINCT IdTipoDocCC as IdTipoDoc, T.TipoDoc, " _
             & " T.TipoCCDoc, T.SAFTTipoDoc AS SAFT " _
             & " FROM CCORRENTE AS R INNER JOIN TipoDocumento AS T ON R.IdTipoDocCC = T.IdTipoDoc " _
             & " LEFT JOIN LINHACCORRENTE AS L ON R.IDCC = L.IDCC" _
             & " WHERE ISNULL(IdLinhaCC,-1) > 0 " _
             & " AND TipoEntidadeCC = 1 AND SAFTTipoDoc IN ( 1,2,3,4,6,7) "
        Dim SQL As String = ""
        Dim Cmd As SqlCommand
        Dim conStrBuilder As SqlConnectionStringBuilder

        Dim DataDocumento As DateTime

        Dim Creditos As Boolean
        Dim IdTipoDoc As Integer
        Dim IdDocumento As Integer
        Dim Fatura As AuditFileSalesInvoicesInvoice = Nothing
        Dim Situacao As Integer
        Dim LocalCarga As String
        Dim NIFDestino As String
        Dim NIFEmitente As String
        Dim LinhasPreenchidas As Boolean
        Dim SAFTTipoDoc As Integer
        Dim NumDocs As Integer
        Dim NumDocsCC As Integer
        Dim TotDebito As Decimal
        Dim TotCredito As Decimal
        Dim Docum As AuditFileSalesInvoicesInvoice()
        Dim Cliente As Customer
        Dim ClienteID As Integer
        Dim TotalDocumento As Decimal
        Dim TotalMercadoria As Decimal
        Dim TotalIvas As Decimal
        Dim TipoCCDoc As Integer
        Dim Lista As List(Of Integer)
        Dim ListaCC As List(Of Integer)
        Dim TotalConfere As Boolean

        PreencherDocumentos = True

        conStrBuilder = New SqlConnectionStringBuilder(m_Connect)
        ' The builder's indexer yields the default for Connect Timeout when m_Connect omits it.
        ' TempoLimite is then reused as the timeout of every command below.
        Dim TempoLimite As Integer = CInt("" & conStrBuilder("Connect Timeout"))

        NumDocs = 0
        NumDocsCC = 0
        TotDebito = 0
        TotCredito = 0

        IdDocumento = 0
        Situacao = 0
        IdTipoDoc = 0
        TipoCCDoc = 0
        SAFTTipoDoc = 0

        ' Only Docs(0) is ever used, and both passes append into its Invoice array.
        ReDim Docs(0)

        NIFEmitente = ""
        NIFDestino = ""

        Cliente = Nothing
        ClienteID = 0

        TotalDocumento = 0
        TotalIvas = 0
        TotalMercadoria = 0

        Lista = New List(Of Integer)
        ListaCC = New List(Of Integer)

        ' TotalConfere is set here once, not per document. From the first document on, the value
        ' checked after each PreencherLinhas call is whatever that call leaves in it.
        TotalConfere = False

        Dim Dr As SqlDataReader = Nothing
        ' One command serves every query. Each reader is closed before the next ExecuteReader, so
        ' readers never overlap on m_Conn.
        Cmd = m_Conn.CreateCommand
        Try

            SQL = SQLTipos
            Cmd.CommandText = SQL
            Cmd.CommandTimeout = TempoLimite
            Cmd.CommandType = CommandType.Text
            Dr = Cmd.ExecuteReader()

            While Dr.Read()
                ' The "" & value pattern turns the field into a string before CInt or CDec. A
                ' DBNull therefore becomes an empty string, which the conversion rejects, and the
                ' outer Catch turns that into a False result.
                Lista.Add(CInt("" & Dr.GetValue(Dr.GetOrdinal("IdTipoDoc"))))
            End While
            Dr.Close()

            Docs(0) = New AuditFileSalesInvoices
            With BarraV
                .Value = 0
                ' Maximum starts at the first-pass type count and is raised again before the
                ' second pass, so one tick per type fills the bar by the end.
                .Maximum = Lista.Count
            End With

            NumDocs = 0
            For I As Integer = 0 To Lista.Count - 1

                AddInfo("Passar (FT) TipoDocID = " & Lista(I).ToString)

                ' Fetches one type's Documento rows with their client data. Country falls back to
                ' PORTUGAL when no Paises row matches, DataEntrega uses DataDisp1Documento only
                ' when it is non-blank, and both date bounds, formatted yyyy-MM-dd, are inclusive.
                SQL = "SELECT TipoDoc, TipoCCDoc, SAFT, Serie, " _
                          & " IdDocumento, D.IdEntidade, TxtNumDocumento, NumDocumento as Numero, " _
                          & " ISNULL(NomePais,'PORTUGAL') AS Country, " _
                          & " TotDoc, TotIva, TotDoc - TotIva AS TotNET, " _
                          & " CONVERT(DateTime,DataEmiDocumento,120) as DataEmissao, " _
                          & " CONVERT(DateTime, CASE WHEN LEN(RTRIM(DataDisp1Documento)) > 0 " _
                          & " THEN DataDisp1Documento ELSE DataEmiDocumento END, 120) As DataEntrega, " _
                          & " InsertDate as RegistoSys, " _
                          & " CONVERT(DateTime,DataCarga,120) as DtCarga, " _
                          & " CONVERT(DateTime,DataDescarga,120) as DtDescarga, " _
                          & " LocalCarga, LocalDescarga, Facturado,  " _
                          & " NomeCliente, MoradaCliente, LocalidadeCliente, CPostalCliente, " _
                          & " REPLACE(NContribuinteCliente,' ','') AS NIFD, REPLACE(NCTREntidade,' ','') As NIFE " _
                          & " FROM ( SELECT  IdTipoDoc, TipoDoc, CodTipoDoc AS Serie, " _
                          & " TipoCCDoc, SAFTTipoDoc AS SAFT FROM TipoDocumento WHERE IdTipoDoc = " & Lista(I).ToString & " ) AS T " _
                          & " INNER JOIN Documento AS D ON T.IdTipoDoc = D.IdTipoDoc " _
                          & " INNER JOIN Cliente AS E ON D.IdEntidade = E.IdEntidade " _
                          & " LEFT JOIN Paises AS P ON CAST(E.PaisEntidade AS INTEGER) = P.IdPais " _
                          & " WHERE DataEmiDocumento >= '" & DataInicial.Value.ToString("yyyy-MM-dd") _
                          & "' AND DataEmiDocumento <= '" & DataFinal.Value.ToString("yyyy-MM-dd") & "'"

                Cmd.CommandText = SQL
                Cmd.CommandTimeout = TempoLimite
                Cmd.CommandType = CommandType.Text
                Dr = Cmd.ExecuteReader()
                BarraV.Value += 1
                While Dr.Read
                    NumDocs += 1
                    Fatura = New AuditFileSalesInvoicesInvoice
                    With Fatura
                        IdDocumento = CInt("" & Dr.GetValue(Dr.GetOrdinal("IdDocumento")))

                        IdTipoDoc = CInt("" & Dr.GetValue(Dr.GetOrdinal("TipoDoc")))
                        TipoCCDoc = CInt("" & Dr.GetValue(Dr.GetOrdinal("TipoCCDoc")))
                        ' Credit-side types are TipoCCDoc 1 and 3. For example, TipoCCDoc 3 gives
                        ' True and its net goes to TotCredito, while TipoCCDoc 2 gives False and
                        ' goes to TotDebito.
                        Creditos = (TipoCCDoc = 1) Or (TipoCCDoc = 3)

                        SAFTTipoDoc = CInt("" & Dr.GetValue(Dr.GetOrdinal("SAFT")))
                        NIFEmitente = "" & Dr.GetValue(Dr.GetOrdinal("NIFD"))
                        NIFDestino = "" & Dr.GetValue(Dr.GetOrdinal("NIFE"))

                        ClienteID = CInt("" & Dr.GetValue(Dr.GetOrdinal("IdEntidade")))

                        ' When the document's tax number differs from the client record's, the
                        ' document gets its own customer keyed by client and document. For
                        ' example, client 42 and document 1007 give "42_1007", so the exported
                        ' customer carries the tax number used on that document.
                        If Not NIFEmitente = NIFDestino Then
                            ' Cliente Diferente
                            .CustomerID = ClienteID.ToString & "_" & IdDocumento.ToString

                            Cliente = New Customer
                            With Cliente
                                .CustomerID = ClienteID.ToString & "_" & IdDocumento.ToString
                                .CompanyName = "" & Dr.GetValue(Dr.GetOrdinal("NomeCliente"))
                                .CustomerTaxID = NIFEmitente
                                With .BillingAddress
                                    .City = "" & Dr.GetValue(Dr.GetOrdinal("LocalidadeCliente"))
                                    .AddressDetail = "" & Dr.GetValue(Dr.GetOrdinal("MoradaCliente"))
                                    .PostalCode = "" & Dr.GetValue(Dr.GetOrdinal("CPostalCliente"))
                                    .Country = "" & Dr.GetValue(Dr.GetOrdinal("Country"))
                                End With
                            End With
                            ' Grows Item by one slot. With Length 3, ReDim Preserve Item(3) gives
                            ' Length 4, and the new customer lands at index 3.
                            ReDim Preserve Item(Item.Length)
                            Item(Item.Length - 1) = Cliente
                        Else
                            .CustomerID = ClienteID.ToString
                        End If

                        ' Checked before the remaining fields are built. When ValidoCFGDocSAFT
                        ' rejects the type's codes, the whole export stops with False.
                        If Not ValidoCFGDocSAFT(IdTipoDoc, TipoCCDoc, SAFTTipoDoc) Then
                            Return False
                        End If
                        .InvoiceType = GetDescritivoDocSAFT(SAFTTipoDoc)
                        ' The number joins the SAF-T type text, the series and the number. A type
                        ' text of FT, series A and number 15 would give "FT A/15".
                        .InvoiceNo = .InvoiceType & " " & Dr.GetValue(Dr.GetOrdinal("Serie")) _
                            & "/" & Dr.GetValue(Dr.GetOrdinal("Numero"))

                        .InvoiceDate = "" & Dr.GetValue(Dr.GetOrdinal("DataEmissao"))
                        ' In this pass, PreencherLinhas receives DataEntrega rather than the issue
                        ' date.
                        DataDocumento = "" & Dr.GetValue(Dr.GetOrdinal("DataEntrega"))

                        .SystemEntryDate = "" & Dr.GetValue(Dr.GetOrdinal("RegistoSys"))

                        LocalCarga = "" & Dr.GetValue(Dr.GetOrdinal("LocalDescarga"))

                        ' A ShipTo point is added only when the unloading place is non-blank after
                        ' trimming, and its date comes from DtDescarga.
                        If LocalCarga.Trim.Length > 0 Then
                            ReDim .ShipTo(0)
                            .ShipTo(0) = New ShippingPointStructure
                            With .ShipTo(0)
                                .DeliveryID = LocalCarga  ' Descarga
                                .DeliveryDateSpecified = True
                                .DeliveryDate = "" & Dr.GetValue(Dr.GetOrdinal("DtDescarga"))
                            End With
                        End If

                        ' LocalCarga is reused for the loading place, which feeds ShipFrom the
                        ' same way with DtCarga.
                        LocalCarga = "" & Dr.GetValue(Dr.GetOrdinal("LocalCarga"))

                        If LocalCarga.Trim.Length > 0 Then
                            ReDim .ShipFrom(0)
                            .ShipFrom(0) = New ShippingPointStructure
                            With .ShipFrom(0)
                                .DeliveryID = LocalCarga  ' Carga
                                .DeliveryDateSpecified = True
                                .DeliveryDate = "" & Dr.GetValue(Dr.GetOrdinal("DtCarga"))
                            End With
                        End If

                        TotalIvas = CDec("" & Dr.GetValue(Dr.GetOrdinal("TotIva")))
                        TotalDocumento = CDec("" & Dr.GetValue(Dr.GetOrdinal("TotDoc")))

                        ' TotalMercadoria starts as the header net; for example, TotDoc 123.00
                        ' minus TotIva 23.00 gives 100.00. It goes to PreencherLinhas together
                        ' with TotalConfere, and the error block below compares the header net
                        ' against what TotalMercadoria holds after that call.
                        TotalMercadoria = TotalDocumento - TotalIvas
                        LinhasPreenchidas = PreencherLinhas(.Line, IdDocumento, Creditos, DataDocumento, TotalMercadoria, TotalConfere)

                        If Not LinhasPreenchidas Then
                            Return False
                        End If

                        ' A False TotalConfere only logs an error block; the document is still exported.
                        If Not TotalConfere Then
                            AddInfo("<ERRO>")
                            AddInfo("    Documento  :" & .InvoiceNo)
                            AddInfo("    Mercadoria :" & (TotalDocumento - TotalIvas).ToString("#,##0.000") & "<>" & TotalMercadoria.ToString("#,##0.000"))
                            AddInfo("</ERRO>")
                        End If


                        With .DocumentTotals
                            .TaxPayable = TotalIvas
                            .NetTotal = TotalDocumento - TotalIvas
                            .GrossTotal = TotalDocumento
                        End With

                        ' A Facturado of 2 marks the document as cancelled and keeps it out of the
                        ' totals. A value of 0 stops the export, and any other value adds TotNet
                        ' to the credit or debit total.
                        Situacao = CInt("" & Dr.GetValue(Dr.GetOrdinal("Facturado")))
                        If Situacao = 2 Then
                            .TransactionID = "Anulado"
                        Else
                            If Situacao = 0 Then
                                MsgBox("O Documento " & .InvoiceNo & " está em aberto!" & vbNewLine & "Processo cancelado.")
                                Return False
                            End If
                            If Creditos Then
                                TotCredito += CDec("" & Dr.GetValue(Dr.GetOrdinal("TotNet")))
                            Else
                                TotDebito += CDec("" & Dr.GetValue(Dr.GetOrdinal("TotNet")))
                            End If
                        End If
                    End With

                    ' Appends by copying into an array one slot longer. An empty Invoice becomes a
                    ' one-element array; otherwise Length n grows to n+1, and Fatura goes into the
                    ' last slot.
                    If Docs(0).Invoice Is Nothing Then
                        ReDim Docum(0)
                        Docs(0).Invoice = Docum
                    Else
                        Docum = Docs(0).Invoice
                        ReDim Preserve Docum(Docs(0).Invoice.Length)
                        Docs(0).Invoice = Docum
                    End If
                    Docs(0).Invoice(Docs(0).Invoice.Length - 1) = Fatura

                End While

                Dr.Close()
            Next I

            ' Second pass: current-account documents, by the types listed from SQLTiposCC.
            SQL = SQLTiposCC
            Cmd.CommandText = SQL
            Cmd.CommandTimeout = TempoLimite
            Cmd.CommandType = CommandType.Text
            Dr = Cmd.ExecuteReader()

            While Dr.Read()
                ListaCC.Add(CInt("" & Dr.GetValue(Dr.GetOrdinal("IdTipoDoc"))))
            End While
            Dr.Close()

            With BarraV
                ' Adding rather than assigning keeps the ticks already counted by the first pass.
                .Maximum += ListaCC.Count
            End With
            NumDocsCC = 0
            For I As Integer = 0 To ListaCC.Count - 1

                AddInfo("Passar (CC) TipoDocID = " & ListaCC(I).ToString)

                ' CC rows have no TotIva column. TotDoc is the debit value when TipoLancCC is 1 or
                ' 3 and the credit value otherwise.
                SQL = "SELECT TipoDoc, TipoCCDoc, SAFT, Serie, " _
                          & " IdCC, D.IdEntidade, TxtNumDocCC, NumDocCC as Numero, " _
                          & " ISNULL(NomePais,'PORTUGAL') AS Country, " _
                          & " CASE WHEN TipoLancCC IN ( 1, 3) THEN ValorDebCC ELSE ValorCreCC END AS TotDoc, " _
                         & " CONVERT(DateTime,DatEmiDocCC,120) as DataEmissao, " _
                         & " InsertDate as RegistoSys, " _
                         & " SituacaoCC,  " _
                         & " D.NomeEntidade, D.MoraEntidade, D.LocaEntidade, D.CPostalEntidade, " _
                         & " REPLACE(D.NCTREntidade,' ','') AS NIFD, REPLACE(E.NCTREntidade,' ','') As NIFE " _
                         & " FROM ( SELECT  IdTipoDoc, TipoDoc, CodTipoDoc As Serie, " _
                         & " TipoCCDoc, SAFTTipoDoc AS SAFT FROM TipoDocumento WHERE IdTipoDoc = " & ListaCC(I).ToString & " ) AS T " _
                         & " INNER JOIN CCorrente AS D ON T.IdTipoDoc = D.IdTipoDocCC " _
                         & " INNER JOIN Cliente AS E ON D.IdEntidade = E.IdEntidade " _
                         & " LEFT JOIN Paises AS P ON CAST(E.PaisEntidade AS INTEGER) = P.IdPais " _
                         & " WHERE DatEmiDocCC >= '" & DataInicial.Value.ToString("yyyy-MM-dd") _
                         & "' AND DatEmiDocCC <= '" & DataFinal.Value.ToString("yyyy-MM-dd") & "'"

                Cmd.CommandText = SQL
                Cmd.CommandTimeout = TempoLimite
                Cmd.CommandType = CommandType.Text
                Dr = Cmd.ExecuteReader()
                BarraV.Value += 1
                While Dr.Read
                    NumDocsCC += 1
                    Fatura = New AuditFileSalesInvoicesInvoice
                    With Fatura
                        IdDocumento = CInt("" & Dr.GetValue(Dr.GetOrdinal("IdCC")))

                        IdTipoDoc = CInt("" & Dr.GetValue(Dr.GetOrdinal("TipoDoc")))
                        TipoCCDoc = CInt("" & Dr.GetValue(Dr.GetOrdinal("TipoCCDoc")))
                        Creditos = (TipoCCDoc = 1) Or (TipoCCDoc = 3)
                        SAFTTipoDoc = CInt("" & Dr.GetValue(Dr.GetOrdinal("SAFT")))
                        NIFEmitente = "" & Dr.GetValue(Dr.GetOrdinal("NIFD"))
                        NIFDestino = "" & Dr.GetValue(Dr.GetOrdinal("NIFE"))

                        ClienteID = CInt("" & Dr.GetValue(Dr.GetOrdinal("IdEntidade")))

                        ' The CC pass keys its separate customers with a hyphen, e.g. "42-1007",
                        ' so they cannot clash with "42_1007" from the first pass.
                        If Not NIFEmitente = NIFDestino Then
                            .CustomerID = ClienteID.ToString & "-" & IdDocumento.ToString
                            Cliente = New Customer
                            With Cliente
                                .CustomerID = ClienteID.ToString & "-" & IdDocumento.ToString
                                .CompanyName = "" & Dr.GetValue(Dr.GetOrdinal("NomeEntidade"))
                                .CustomerTaxID = NIFEmitente
                                With .BillingAddress
                                    .City = "" & Dr.GetValue(Dr.GetOrdinal("LocaEntidade"))
                                    .AddressDetail = "" & Dr.GetValue(Dr.GetOrdinal("MoraEntidade"))
                                    .PostalCode = "" & Dr.GetValue(Dr.GetOrdinal("CPostalEntidade"))
                                    .Country = "" & Dr.GetValue(Dr.GetOrdinal("Country"))
                                End With
                            End With
                            ReDim Preserve Item(Item.Length)
                            Item(Item.Length - 1) = Cliente
                        Else
                            .CustomerID = ClienteID.ToString
                        End If

                        If Not ValidoCFGDocSAFT(IdTipoDoc, TipoCCDoc, SAFTTipoDoc) Then
                            Return False
                        End If
                        .InvoiceType = GetDescritivoDocSAFT(SAFTTipoDoc)
                        .InvoiceNo = .InvoiceType & " " & Dr.GetValue(Dr.GetOrdinal("Serie")) _
                            & "/" & Dr.GetValue(Dr.GetOrdinal("Numero"))
                        .InvoiceDate = "" & Dr.GetValue(Dr.GetOrdinal("DataEmissao"))
                        ' Here the issue date also serves as the document date passed to the line
                        ' filler.
                        DataDocumento = "" & Dr.GetValue(Dr.GetOrdinal("DataEmissao"))

                        .SystemEntryDate = "" & Dr.GetValue(Dr.GetOrdinal("RegistoSys"))

                        TotalDocumento = CDec("" & Dr.GetValue(Dr.GetOrdinal("TotDoc")))
                        ' TotalIvas is not read from this query; the tax total used below is
                        ' whatever PreencherLinhasCC leaves in it. A failure with TotalIvas at -1
                        ' is reported as VAT and document values that disagree.
                        LinhasPreenchidas = Me.PreencherLinhasCC(.Line, IdDocumento, Creditos, DataDocumento, TotalDocumento, TotalIvas)
                        If Not LinhasPreenchidas Then
                            If TotalIvas = -1 Then
                                MsgBox("O Documento " & .InvoiceNo & " Tem valores de IVA e documento incoerentes.")
                            End If
                            Return False
                        End If


                        With .DocumentTotals
                            .TaxPayable = TotalIvas
                            .NetTotal = TotalDocumento - TotalIvas
                            .GrossTotal = TotalDocumento
                        End With

                        Situacao = CInt("" & Dr.GetValue(Dr.GetOrdinal("SituacaoCC")))
                        ' A SituacaoCC below 0 marks the entry as cancelled and skips the totals,
                        ' above 20 stops the export, and 0 to 20 counts it. For example, TotDoc
                        ' 61.50 with TotalIvas 11.50 adds 50.00 to TotCredito when Creditos is
                        ' True.
                        If Situacao < 0 Then
                            .TransactionID = "Anulado"
                        Else
                            If Situacao > 20 Then
                                MsgBox("O Documento " & .InvoiceNo & " está em aberto!" & vbNewLine & "Processo cancelado.")
                                Return False
                            End If
                            If Creditos Then
                                TotCredito = TotCredito + TotalDocumento - TotalIvas
                            Else
                                TotDebito = TotDebito + TotalDocumento - TotalIvas
                            End If
                        End If

                    End With

                    If Docs(0).Invoice Is Nothing Then
                        ReDim Docum(0)
                        Docs(0).Invoice = Docum
                    Else
                        Docum = Docs(0).Invoice
                        ReDim Preserve Docum(Docs(0).Invoice.Length)
                        Docs(0).Invoice = Docum
                    End If
                    Docs(0).Invoice(Docs(0).Invoice.Length - 1) = Fatura

                End While

                Dr.Close()

            Next I

            With Docs(0)
                ' The entry count includes cancelled rows, which the credit and debit totals leave
                ' out. For example, 10 Documento rows and 4 CC rows give "14".
                .NumberOfEntries = CStr(NumDocs + NumDocsCC)
                .TotalCredit = TotCredito
                .TotalDebit = TotDebito
            End With


        Catch expSQL As SqlException
            ' Each handler sets the result to False and shows the message. The exception is not
            ' rethrown, so callers see only the False result.
            PreencherDocumentos = False
            MsgBox("Erro SQL em Documentos:" & expSQL.Message)
        Catch expDADOS As DataException
            PreencherDocumentos = False
            MsgBox("Erro DATA em Documentos:" & expDADOS.Message)
        Catch ex As Exception
            PreencherDocumentos = False
            MsgBox("Erro em Documentos:" & ex.Message)
        Finally
            ' A failed check returns with its reader still open; closing it here leaves m_Conn free
            ' for the next command.
            If Dr IsNot Nothing Then Dr.Close()
        End Try

    End Function

End Class
