' Fills caller-supplied arrays with Product and Customer objects read over the shared connection
' m_Conn. Product entries come from two tables, Produto and TipoLinhaCC, with codes prefixed "P:"
' and "R:" respectively, and each table's rows are followed by one "TEXTO LIVRE" entry. Before
' each read, a no-op UPDATE supplies the row count that becomes the BarraV progress bar maximum.
' Each read then advances the bar by one per row and resets it to zero at the end. Both methods
' return False after showing a message box if the count or the read fails.
Imports System.Data
Imports System.Data.SqlClient
Partial Public Class frmSAFT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends to Item rather than replacing it, so Item must already be an array; an empty array
    ''' works. Returns True unless the read phase throws, and rows appended before a failure remain
    ''' in Item.
    ''' </summary>
    Private Function PreencherProdutos(ByRef Item() As Object) As Boolean
        Dim SQL As String
        Dim conStrBuilder As New SqlClient.SqlConnectionStringBuilder(m_Connect)
        Dim TimeOut As Integer
        ' The connection's "Connect Timeout" is reused as the command timeout for the updates and
        ' both SELECTs; concatenating with "" turns the value into a string for CInt.
        TimeOut = CInt("" & conStrBuilder("Connect Timeout"))
        Dim Cmd As ComandoSQL
        Cmd = New ComandoSQL(m_Conn, TimeOut)
        Dim Registo1 As Integer
        Dim Registo2 As Integer
        Registo1 = 0
        Registo2 = 0
        Dim SQLResultado As Boolean
        SQLResultado = True
        SQL = ""
        Dim ProductItem As Product
        Dim Cmd2 As SqlClient.SqlCommand
        AddInfo("Passar Produtos...")
        ' Setting Registo to itself changes nothing but returns the affected row count, used as
        ' the number of rows the product SELECT will read. The second UPDATE uses the same
        ' TipoEntidadeCC < 2 filter as the second SELECT so the counts match.
        Registo1 = Cmd.Execute("UPDATE PRODUTO SET Registo = Registo")
        ' The second count runs only if the first succeeded, so the single Falhou check below
        ' covers both.
        If Not Cmd.Falhou Then
            Registo2 = Cmd.Execute("UPDATE TipoLinhaCC SET Registo = Registo WHERE TipoEntidadeCC < 2 ")
        End If
        If Cmd.Falhou Then
            MsgBox("FALHA AO GERAR TABELA DE PRODUTOS:" & Cmd.Mensagem)
            Return False
        End If
        Dim reader As SqlClient.SqlDataReader
        With BarraV
            .Value = 0
            ' Maximum is the sum of both counts; the two free-text entries are not counted and do
            ' not advance the bar.
            .Maximum = Registo2 + Registo1
        End With
        reader = Nothing
        Cmd2 = m_Conn.CreateCommand()
        Try
            ' Missing families become '#Não Preenchida#', a blank barcode falls back to
            ' RefProduto, and SAFTProduto maps 0 to 'P', 1 to 'S' and anything else to 'O'.
            SQL = " SELECT IdProduto, RefProduto, DescProduto, " & _
                               " ISNULL(DescFamilia,'#Não Preenchida#') as Grupo, " & _
                               " CASE WHEN LEN(LTRIM(RTRIM(CodBarraProduto))) = 0 THEN RefProduto ELSE CodBarraProduto END AS EAN, " & _
                               " CASE SAFTProduto WHEN 0 THEN 'P' WHEN 1 THEN 'S' ELSE 'O' END AS SAFT " & _
                               " FROM Produto AS P " & _
                               " LEFT JOIN Familia AS T ON P.IdFamilia = T.IdFamilia " & _
                               " ORDER BY IdProduto "
            With Cmd2
                .CommandText = SQL
                .CommandTimeout = TimeOut
                .CommandType = Data.CommandType.Text
                reader = .ExecuteReader
            End With

            Do While reader.Read()
                BarraV.Value += 1
                ProductItem = New Product
                With ProductItem
                    ' IdProduto 42 gives "P:42"; the prefix keeps these codes apart from the "R:"
                    ' codes of TipoLinhaCC, whose ids can repeat the same numbers.
                    .ProductCode = "P:" & CInt("" & reader.GetValue(reader.GetOrdinal("IdProduto"))).ToString
                    .ProductDescription = "" & reader.GetValue(reader.GetOrdinal("DescProduto"))
                    .ProductGroup = "" & reader.GetValue(reader.GetOrdinal("Grupo"))
                    .ProductNumberCode = "" & reader.GetValue(reader.GetOrdinal("EAN"))
                    .ProductType = "" & reader.GetValue(reader.GetOrdinal("SAFT"))
                End With
                ' Grows the array by one: a length of 3 becomes upper bound 3, length 4, and the
                ' new row goes into index 3. Each row copies the whole array.
                ReDim Preserve Item(Item.Length)
                Item(Item.Length - 1) = ProductItem
            Loop
            '----------------------------------------
            ' ADICIONAR TEXTO LIVRE
            '----------------------------------------
            reader.Close()
            ' The reader was closed above before Cmd2 is executed again on the same connection;
            ' this free-text entry closes the Produto part with code "P:-1".
            ProductItem = New Product
            With ProductItem
                .ProductCode = "P:-1"
                .ProductDescription = "TEXTO LIVRE"
                .ProductGroup = "TEXTO LIVRE"
                .ProductNumberCode = "P:-1"
                .ProductType = "O"
            End With
            ReDim Preserve Item(Item.Length)
            Item(Item.Length - 1) = ProductItem
            SQL = " SELECT IdTipoCC, CodTipoCC, DescTipoCC, " & _
                               " ISNULL(DescGrupoRefCC,'#Não Preenchida#') as Grupo, " & _
                               " CodTipoCC AS EAN, " & _
                               " CASE SAFTTipoCC WHEN 0 THEN 'P' WHEN 1 THEN 'S' ELSE 'O' END AS SAFT " & _
                               " FROM TipoLinhaCC AS P " & _
                               " LEFT JOIN GrupoRefCC AS T ON P.IdGrupoRefCC = T.IdGrupoRefCC " & _
                               " WHERE TipoEntidadeCC < 2 " & _
                               " ORDER BY IdTipoCC "
            With Cmd2
                .CommandText = SQL
                .CommandTimeout = TimeOut
                .CommandType = Data.CommandType.Text
                reader = .ExecuteReader
            End With
            Do While reader.Read()
                BarraV.Value += 1
                ProductItem = New Product
                With ProductItem
                    ' Unlike the Produto loop, these columns go through CInt and CStr directly, so
                    ' a NULL value raises a cast error that the generic Catch turns into a False
                    ' result.
                    .ProductCode = "R:" & CInt(reader.GetValue(reader.GetOrdinal("IdTipoCC"))).ToString
                    .ProductDescription = CStr(reader.GetValue(reader.GetOrdinal("DescTipoCC")))
                    .ProductGroup = CStr(reader.GetValue(reader.GetOrdinal("Grupo")))
                    .ProductNumberCode = CStr(reader.GetValue(reader.GetOrdinal("EAN")))
                    .ProductType = CStr(reader.GetValue(reader.GetOrdinal("SAFT")))
                End With
                ReDim Preserve Item(Item.Length)
                Item(Item.Length - 1) = ProductItem
            Loop
            reader.Close()

            '----------------------------------------
            ' ADICIONAR TEXTO LIVRE
            '----------------------------------------
            ProductItem = New Product
            With ProductItem
                ' Free-text counterpart for TipoLinhaCC, placed after all "R:" rows.
                .ProductCode = "R:-1"
                .ProductDescription = "TEXTO LIVRE"
                .ProductGroup = "TEXTO LIVRE"
                .ProductNumberCode = "R:-1"
                .ProductType = "O"
            End With
            ReDim Preserve Item(Item.Length)
            Item(Item.Length - 1) = ProductItem
        Catch SQLEX As SqlException
            ' Each Catch only records failure and shows a message; the Finally block still closes
            ' the reader and disposes Cmd2.
            SQLResultado = False
            MsgBox("Erro SQL em Produtos:" & SQLEX.Message)
        Catch EX As DataException
            SQLResultado = False
            MsgBox("Erro DATA em Produtos:" & EX.Message)
        Catch EX As Exception
            SQLResultado = False
            MsgBox("Erro em Produtos:" & EX.Message)
        Finally
            ' Closes the reader on every path, so that a failed read leaves m_Conn free for the
            ' next command.
            If reader IsNot Nothing Then reader.Close()
            Cmd2.Dispose()
        End Try
        ' Resets the bar so the next fill starts from an empty display.
        BarraV.Value = 0
        Return SQLResultado
    End Function

    ''' <summary>
    ''' Same pattern as PreencherProdutos for the single Cliente table; rows are appended to Item,
    ''' and a failure leaves the already appended customers in place.
    ''' </summary>
    Private Function PreencherClientes(ByRef Item() As Object) As Boolean
        Dim SQL As String
        Dim conStrBuilder As New SqlClient.SqlConnectionStringBuilder(m_Connect)
        Dim TimeOut As Integer
        TimeOut = CInt("" & conStrBuilder("Connect Timeout"))
        Dim Cmd As ComandoSQL
        Cmd = New ComandoSQL(m_Conn, TimeOut)
        Dim Registo1 As Integer
        Registo1 = 0
        Dim SQLResultado As Boolean
        SQLResultado = True
        SQL = ""
        ' The no-op update again yields the row count for the progress bar; if it fails, nothing
        ' is read.
        Registo1 = Cmd.Execute("UPDATE Cliente SET Registo = Registo")
        If Cmd.Falhou Then
            MsgBox("FALHA AO GERAR TABELA DE CLIENTES:" & Cmd.Mensagem)
            Return False
        End If

        Dim NomeSite As String

        Dim reader As SqlClient.SqlDataReader
        With BarraV
            .Value = 0
            .Maximum = Registo1
        End With
        AddInfo("Passar Clientes...")
        reader = Nothing
        Dim CustomerItem As Customer
        Dim Cmd2 As SqlClient.SqlCommand
        Cmd2 = m_Conn.CreateCommand()
        Try
            ' Spaces are stripped from the tax number, a missing or unmatched country becomes
            ' 'PORTUGAL', PaisEntidade is cast to integer to match IdPais, and rows come ordered
            ' by CodEntidade rather than by id.
            SQL = " SELECT IdEntidade, NomeEntidade, " & _
                                   " REPLACE(NCTREntidade,' ', '') as NIF, " & _
                                   " ISNULL(NomePais,'PORTUGAL') AS Country, " & _
                                   " MoraEntidade, LocaEntidade, CPostalEntidade, " & _
                                   " TeleEntidade, FaxEntidade, EMailEntidade, PaginaWebEntidade " & _
                                   " FROM Cliente AS E " & _
                                   " LEFT JOIN Paises AS P ON CAST(E.PaisEntidade AS INTEGER) = P.IdPais " & _
                                   " ORDER BY CodEntidade "
            With Cmd2
                .CommandText = SQL
                .CommandTimeout = TimeOut
                .CommandType = Data.CommandType.Text
                reader = .ExecuteReader
            End With

            Do While reader.Read()
                BarraV.Value += 1
                CustomerItem = New Customer
                With CustomerItem
                    ' The id is passed as plain text with no prefix, and every field goes through
                    ' "" & so NULL columns become empty strings.
                    .CustomerID = "" & reader.GetValue(reader.GetOrdinal("IdEntidade"))
                    .CompanyName = "" & reader.GetValue(reader.GetOrdinal("NomeEntidade"))
                    .CustomerTaxID = "" & reader.GetValue(reader.GetOrdinal("NIF"))
                    .Telephone = "" & reader.GetValue(reader.GetOrdinal("TeleEntidade"))
                    .Email = "" & reader.GetValue(reader.GetOrdinal("EMailEntidade"))
                    NomeSite = "" & reader.GetValue(reader.GetOrdinal("PaginaWebEntidade"))
                    ' Website is assigned only when the page has non-blank text; otherwise the
                    ' property keeps whatever value the new Customer gave it.
                    If NomeSite.Trim.Length > 0 Then .Website = NomeSite
                    With .BillingAddress
                        .City = "" & reader.GetValue(reader.GetOrdinal("LocaEntidade"))
                        .AddressDetail = "" & reader.GetValue(reader.GetOrdinal("MoraEntidade"))
                        .PostalCode = "" & reader.GetValue(reader.GetOrdinal("CPostalEntidade"))
                        .Country = "" & reader.GetValue(reader.GetOrdinal("Country"))
                    End With
                End With
                ReDim Preserve Item(Item.Length)
                Item(Item.Length - 1) = CustomerItem
            Loop
            reader.Close()
        Catch SQLEX As SqlException
            ' As in PreencherProdutos, errors are shown and reported through the return value
            ' rather than rethrown.
            SQLResultado = False
            MsgBox("Erro SQL em Clientes:" & SQLEX.Message)
        Catch EX As DataException
            SQLResultado = False
            MsgBox("Erro DATA em Clientes:" & EX.Message)
        Catch EX As Exception
            SQLResultado = False
            MsgBox("Erro em Clientes:" & EX.Message)
        Finally
            ' Closes the reader on every path, so that a failed read leaves m_Conn free for the
            ' next command.
            If reader IsNot Nothing Then reader.Close()
            Cmd2.Dispose()
        End Try
        BarraV.Value = 0
        Return SQLResultado
    End Function
End Class
