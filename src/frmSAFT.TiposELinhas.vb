Partial Public Class frmSAFT

    ''' <summary>
    ''' The SAF-T document type code of the SAFT types 1 to 8 that LoadDocumentosFact labels. It
    ''' is the invoice's InvoiceType and starts its InvoiceNo.
    ''' </summary>
    Private Function GetDescritivoDocSAFT(ByVal SAFTTipoDoc As Integer) As String
        Select Case SAFTTipoDoc
            Case 1 : Return "FT"
            Case 2 : Return "ND"
            Case 3 : Return "AA"
            Case 4 : Return "NC"
            Case 5 : Return "TD"
            Case 6 : Return "DA"
            Case 7 : Return "VD"
            Case 8 : Return "TV"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Checks a document type's set-up and tells the user what is wrong before returning False:
    ''' a SAFT type outside 1 to 8, or one on the wrong side. Sales (FT, ND, AA, VD, TV) belong on
    ''' the credit side, TipoCCDoc 1 or 3; returns (NC, TD, DA) on the other.
    ''' </summary>
    Private Function ValidoCFGDocSAFT(ByVal TipoDoc As Integer, ByVal TipoCCDoc As Integer, ByVal SAFTTipoDoc As Integer) As Boolean
        If SAFTTipoDoc < 1 Or SAFTTipoDoc > 8 Then
            MsgBox("O tipo de documento " & TipoDoc & " tem o tipo SAF-T " & SAFTTipoDoc & ", que não existe.", MsgBoxStyle.Critical)
            Return False
        End If
        Dim Devolucao As Boolean = (SAFTTipoDoc = 4 Or SAFTTipoDoc = 5 Or SAFTTipoDoc = 6)
        Dim Credito As Boolean = (TipoCCDoc = 1 Or TipoCCDoc = 3)
        If Devolucao = Credito Then
            MsgBox("O tipo de documento " & TipoDoc & " (" & GetDescritivoDocSAFT(SAFTTipoDoc) & ") está no lado " _
                   & IIf(Credito, "do crédito", "do débito") & " da conta corrente.", MsgBoxStyle.Critical)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Fills an invoice's lines from LinhaDocumento. On return TotalMercadoria holds the lines' net
    ''' sum and TotalConfere says whether it equals the net total passed in.
    ''' </summary>
    Private Function PreencherLinhas(ByRef Line() As AuditFileSalesInvoicesInvoiceLine, ByVal IdDocumento As Integer, _
                                     ByVal Creditos As Boolean, ByVal DataDocumento As Date, _
                                     ByRef TotalMercadoria As Decimal, ByRef TotalConfere As Boolean) As Boolean
        Dim Liquido As Decimal
        Dim Iva As Decimal
        Dim SQL As String = "SELECT ISNULL(L.IdProduto, -1) AS Codigo, ISNULL(DescProduto, 'TEXTO LIVRE') AS Produto, " _
            & " DescLinhaDoc AS Descricao, QtdLinhaDoc AS Quantidade, UnidLinhaDoc AS Unidade, PrecoLinhaDoc AS Preco, " _
            & " TotLinhaDoc AS Liquido, TaxaIvaLinhaDoc AS Taxa, 0 AS Iva " _
            & " FROM LinhaDocumento AS L LEFT JOIN Produto AS P ON L.IdProduto = P.IdProduto " _
            & " WHERE L.IdDocumento = @Id ORDER BY L.IdLinhaDoc "
        If Not LerLinhas(SQL, IdDocumento, "P:", Line, Creditos, DataDocumento, Liquido, Iva) Then Return False
        TotalConfere = (Liquido = TotalMercadoria)
        TotalMercadoria = Liquido
        Return True
    End Function

    ''' <summary>
    ''' Fills a current-account document's lines from LinhaCCorrente; TotalIvas returns their VAT.
    ''' When their net plus VAT is not TotalDocumento, TotalIvas is -1 and the result False.
    ''' </summary>
    Private Function PreencherLinhasCC(ByRef Line() As AuditFileSalesInvoicesInvoiceLine, ByVal IdCC As Integer, _
                                       ByVal Creditos As Boolean, ByVal DataDocumento As Date, _
                                       ByVal TotalDocumento As Decimal, ByRef TotalIvas As Decimal) As Boolean
        Dim Liquido As Decimal
        Dim SQL As String = "SELECT ISNULL(L.IdTipoCC, -1) AS Codigo, ISNULL(DescTipoCC, 'TEXTO LIVRE') AS Produto, " _
            & " DescLinhaCC AS Descricao, QtdLinhaCC AS Quantidade, UnidLinhaCC AS Unidade, PrecoLinhaCC AS Preco, " _
            & " TotLinhaCC AS Liquido, TaxaIvaLinhaCC AS Taxa, IvaLinhaCC AS Iva " _
            & " FROM LinhaCCorrente AS L LEFT JOIN TipoLinhaCC AS T ON L.IdTipoCC = T.IdTipoCC " _
            & " WHERE L.IDCC = @Id ORDER BY L.IdLinhaCC "
        If Not LerLinhas(SQL, IdCC, "R:", Line, Creditos, DataDocumento, Liquido, TotalIvas) Then Return False
        If Liquido + TotalIvas <> TotalDocumento Then
            TotalIvas = -1
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reads the lines that SQL selects for the document @Id. A line's net amount is its
    ''' CreditAmount when Creditos, else its DebitAmount; Liquido and Iva return the sums. The
    ''' caller is still reading its documents on m_Conn, so the lines come on a connection of their
    ''' own.
    ''' </summary>
    Private Function LerLinhas(ByVal SQL As String, ByVal Id As Integer, ByVal Prefixo As String, _
                               ByRef Line() As AuditFileSalesInvoicesInvoiceLine, ByVal Creditos As Boolean, _
                               ByVal DataDocumento As Date, ByRef Liquido As Decimal, ByRef Iva As Decimal) As Boolean
        Dim conStrBuilder As New SqlClient.SqlConnectionStringBuilder(m_Connect)
        Dim Ligacao As New SqlClient.SqlConnection(m_Connect)
        Dim Cmd As SqlClient.SqlCommand = Ligacao.CreateCommand()
        Dim Linhas As New List(Of AuditFileSalesInvoicesInvoiceLine)
        Dim Linha As AuditFileSalesInvoicesInvoiceLine
        Dim Valor As Decimal
        Dim Taxa As Decimal
        Liquido = 0
        Iva = 0
        Try
            Cmd.CommandText = SQL
            Cmd.CommandTimeout = CInt("" & conStrBuilder("Connect Timeout"))
            Cmd.Parameters.AddWithValue("@Id", Id)
            Ligacao.Open()
            Using reader As SqlClient.SqlDataReader = Cmd.ExecuteReader()
                Do While reader.Read()
                    Valor = CDec("" & reader.GetValue(reader.GetOrdinal("Liquido")))
                    Taxa = CDec("" & reader.GetValue(reader.GetOrdinal("Taxa")))
                    Linha = New AuditFileSalesInvoicesInvoiceLine
                    With Linha
                        .LineNumber = CStr(Linhas.Count + 1)
                        .ProductCode = Prefixo & CInt("" & reader.GetValue(reader.GetOrdinal("Codigo"))).ToString
                        .ProductDescription = "" & reader.GetValue(reader.GetOrdinal("Produto"))
                        .Quantity = Convert.ToString(reader.GetValue(reader.GetOrdinal("Quantidade")), Globalization.CultureInfo.InvariantCulture)
                        .UnitOfMeasure = "" & reader.GetValue(reader.GetOrdinal("Unidade"))
                        .UnitPrice = CDec("" & reader.GetValue(reader.GetOrdinal("Preco")))
                        .TaxPointDate = DataDocumento
                        .Description = "" & reader.GetValue(reader.GetOrdinal("Descricao"))
                        If Creditos Then .CreditAmount = Valor Else .DebitAmount = Valor
                        ReDim .Tax(0)
                        .Tax(0) = New Tax
                        .Tax(0).TaxType = "IVA"
                        .Tax(0).TaxCode = CodigoIVA(Taxa)
                        .Tax(0).TaxPercentage = Taxa
                    End With
                    Liquido += Valor
                    Iva += CDec("" & reader.GetValue(reader.GetOrdinal("Iva")))
                    Linhas.Add(Linha)
                Loop
            End Using
        Catch SQLEX As SqlClient.SqlException
            MsgBox("Erro SQL em Linhas:" & SQLEX.Message)
            Return False
        Catch EX As Exception
            MsgBox("Erro em Linhas:" & EX.Message)
            Return False
        Finally
            Ligacao.Close()
        End Try
        Line = Linhas.ToArray()
        Return True
    End Function

    ''' <summary>
    ''' The TaxCode that the tax table of GerarFicheiroXML gives a VAT percentage.
    ''' </summary>
    Private Function CodigoIVA(ByVal Taxa As Decimal) As String
        Select Case Taxa
            Case 12 : Return "1"
            Case 21 : Return "2"
            Case 5 : Return "3"
            Case 0 : Return "4"
        End Select
        Return "5"
    End Function

End Class
