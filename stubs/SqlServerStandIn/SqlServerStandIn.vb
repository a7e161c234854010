' SQL Server stand-in: NOT SQL Server. A small TDS 7.4 server on 127.0.0.1 for development and
' tests, which hands each statement to SQLite (Mono.Data.Sqlite over libsqlite3). One in-memory
' SQLite database for each Initial Catalog, made empty at its first login.
'
' Start: mono SqlServerStandIn.exe <port> [<catalog>=<script>[+<script>...]] ...
' Each script is run in that catalog before the first connection is taken.
'
' It serves what the program sends: PRELOGIN (no TLS), LOGIN7 (any user and password), SQL
' batches and sp_executesql over RPC. The T-SQL that SQLite lacks is translated: ISNULL(a, b),
' LEN(x) and CONVERT(DateTime, x, 120). Result columns are typed as SQL Server would type them:
' integers, decimals, dates and text.
Imports System.Net
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

''' <summary>
''' Main runs each catalog's scripts, then serves each TCP client on a thread of its own. Atender
''' reads whole TDS messages and answers each by its type. Statements pass through Instrucoes,
''' Traduzir and SQLite, and Resultado turns the rows into TDS tokens. Each catalog is one SQLite
''' connection shared by every client and locked per statement, unlike SQL Server, which gives each
''' login a session of its own.
''' </summary>
Module StandIn

    Private Const TamanhoPacote As Integer = 4096
    Private Bases As New Dictionary(Of String, SqliteConnection)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Collation() As Byte = {&H9, &H4, &HD0, &H0, &H34}

    Private Enum TipoColuna
        Inteiro
        Grande
        Numero
        Data
        Texto
    End Enum

    Sub Main(ByVal Args() As String)
        For Each Carga As String In Args.Skip(1)
            Dim Partes() As String = Carga.Split("="c)
            For Each Script As String In Partes(1).Split("+"c)
                Dim Erro As String = Executar(Base(Partes(0)), File.ReadAllText(Script), Nothing, New BinaryWriter(New MemoryStream), False)
                If Erro IsNot Nothing Then
                    Console.Error.WriteLine(Script & ": " & Erro)
                    Environment.Exit(1)
                End If
            Next
        Next
        Dim Escuta As New TcpListener(IPAddress.Loopback, CInt(Args(0)))
        Escuta.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1," & Args(0))
        Do
            Dim Cliente As TcpClient = Escuta.AcceptTcpClient()
            Dim Fio As New Threading.Thread(Sub() Atender(Cliente))
            Fio.IsBackground = True
            Fio.Start()
        Loop
    End Sub

    Private Function Base(ByVal Nome As String) As SqliteConnection
        SyncLock Bases
            If Not Bases.ContainsKey(Nome) Then
                Dim Ligacao As New SqliteConnection("Data Source=:memory:")
                Ligacao.Open()
                Bases(Nome) = Ligacao
            End If
            Return Bases(Nome)
        End SyncLock
    End Function

    Private Sub Atender(ByVal Cliente As TcpClient)
        Dim Canal As NetworkStream = Cliente.GetStream()
        Dim Db As SqliteConnection = Nothing
        Try
            Do
                Dim Tipo As Byte
                Dim Dados() As Byte = LerMensagem(Canal, Tipo)
                If Dados Is Nothing Then Exit Do
                Dim Saida As New MemoryStream
                Dim W As New BinaryWriter(Saida)
                Select Case Tipo
                    Case &H12 ' PRELOGIN
                        W.Write(New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 3, 0, 29, 0, 0, 255, _
                                            15, 0, 7, 208, 0, 0, 2, 0})
                    Case &H10 ' LOGIN7
                        Dim Posicao As Integer = BitConverter.ToUInt16(Dados, 68)
                        Dim Nome As String = Encoding.Unicode.GetString(Dados, Posicao, 2 * BitConverter.ToUInt16(Dados, 70))
                        Db = Base(Nome)
                        EnvChange(W, 1, Encoding.Unicode.GetBytes(Nome), True)
                        EnvChange(W, 7, Collation, False)
                        ' The packet size is fixed at 4096 and the size the client asks for is
                        ' never read, unlike SQL Server, which takes the packet size requested at
                        ' login.
                        EnvChange(W, 4, Encoding.Unicode.GetBytes(CStr(TamanhoPacote)), True)
                        Dim Prog() As Byte = Encoding.Unicode.GetBytes("Stand-in")
                        W.Write(CByte(&HAD))
                        W.Write(CUShort(10 + Prog.Length))
                        W.Write(New Byte() {1, &H74, 0, 0, 4, CByte(Prog.Length \ 2)})
                        W.Write(Prog)
                        W.Write(New Byte() {16, 0, 0, 0})
                        Done(W, &HFD, 0, 0, 0)
                    Case &H1 ' SQL batch
                        Dim Inicio As Integer = BitConverter.ToInt32(Dados, 0)
                        Executar(Db, Encoding.Unicode.GetString(Dados, Inicio, Dados.Length - Inicio), Nothing, W, False)
                    Case &H3 ' RPC: sp_executesql
                        Dim Sql As String = ""
                        Dim Parametros As New List(Of SqliteParameter)
                        Dim Erro As String = Nothing
                        Try
                            Sql = LerRpc(Dados, Parametros)
                        Catch ex As Exception
                            Erro = ex.Message
                        End Try
                        If Erro Is Nothing Then
                            Erro = Executar(Db, Sql, Parametros, W, True)
                        Else
                            Falha(W, Erro)
                        End If
                        W.Write(CByte(&H79))
                        W.Write(0)
                        Done(W, &HFE, If(Erro Is Nothing, 0, 2), &HE0, 0)
                    Case &H6 ' attention
                        ' Attention gets a DONE at once and nothing is cancelled, because each
                        ' statement has already run to its end before the next message is read;
                        ' SQL Server stops the running request.
                        Done(W, &HFD, &H20, 0, 0)
                    Case Else
                        Exit Do
                End Select
                EnviarMensagem(Canal, Saida.ToArray())
            Loop
        Catch ex As IOException
        Finally
            Cliente.Close()
        End Try
    End Sub

    Private Function LerMensagem(ByVal Canal As Stream, ByRef Tipo As Byte) As Byte()
        Dim Mensagem As New MemoryStream
        Dim Cabecalho(7) As Byte
        Do
            If Not LerTudo(Canal, Cabecalho, 8) Then Return Nothing
            Tipo = Cabecalho(0)
            Dim Corpo(Cabecalho(2) * 256 + Cabecalho(3) - 9) As Byte
            If Not LerTudo(Canal, Corpo, Corpo.Length) Then Return Nothing
            Mensagem.Write(Corpo, 0, Corpo.Length)
        Loop Until (Cabecalho(1) And 1) = 1
        Return Mensagem.ToArray()
    End Function

    Private Function LerTudo(ByVal Canal As Stream, ByVal Buffer() As Byte, ByVal Total As Integer) As Boolean
        Dim Lidos As Integer = 0
        While Lidos < Total
            Dim N As Integer = Canal.Read(Buffer, Lidos, Total - Lidos)
            If N <= 0 Then Return False
            Lidos += N
        End While
        Return True
    End Function

    Private Sub EnviarMensagem(ByVal Canal As Stream, ByVal Dados() As Byte)
        Dim Posicao As Integer = 0
        Dim Numero As Byte = 1
        Do
            Dim Parte As Integer = Math.Min(TamanhoPacote - 8, Dados.Length - Posicao)
            Dim Ultimo As Boolean = Posicao + Parte >= Dados.Length
            Dim Total As Integer = Parte + 8
            Canal.Write(New Byte() {4, If(Ultimo, CByte(1), CByte(0)), CByte(Total >> 8), CByte(Total And 255), 0, 0, Numero, 0}, 0, 8)
            Canal.Write(Dados, Posicao, Parte)
            Posicao += Parte
            Numero = CByte((Numero + 1) Mod 256)
            If Ultimo Then Exit Do
        Loop
        Canal.Flush()
    End Sub

    Private Sub EnvChange(ByVal W As BinaryWriter, ByVal Tipo As Byte, ByVal Valor() As Byte, ByVal Texto As Boolean)
        W.Write(CByte(&HE3))
        W.Write(CUShort(3 + Valor.Length))
        W.Write(Tipo)
        W.Write(CByte(If(Texto, Valor.Length \ 2, Valor.Length)))
        W.Write(Valor)
        W.Write(CByte(0))
    End Sub

    Private Sub Done(ByVal W As BinaryWriter, ByVal Token As Byte, ByVal Estado As Integer, ByVal Comando As Integer, ByVal Linhas As Long)
        W.Write(Token)
        W.Write(CUShort(Estado))
        W.Write(CUShort(Comando))
        W.Write(Linhas)
    End Sub

    Private Sub Falha(ByVal W As BinaryWriter, ByVal Mensagem As String)
        Dim Texto() As Byte = Encoding.Unicode.GetBytes(Mensagem)
        Dim Servidor() As Byte = Encoding.Unicode.GetBytes("standin")
        W.Write(CByte(&HAA))
        W.Write(CUShort(4 + 1 + 1 + 2 + Texto.Length + 1 + Servidor.Length + 1 + 4))
        ' Every error goes out as number 50000, state 1 and severity 16, unlike SQL Server, which
        ' sends each error with its own number, state and severity.
        W.Write(50000)
        W.Write(CByte(1))
        W.Write(CByte(16))
        W.Write(CUShort(Texto.Length \ 2))
        W.Write(Texto)
        W.Write(CByte(Servidor.Length \ 2))
        W.Write(Servidor)
        W.Write(CByte(0))
        W.Write(1)
    End Sub

    ' ---------------------------------------------------------------- RPC

    ''' <summary>
    ''' Reads an sp_executesql call: returns its statement and fills the parameters that follow
    ''' @stmt and @params.
    ''' </summary>
    Private Function LerRpc(ByVal Dados() As Byte, ByVal Parametros As List(Of SqliteParameter)) As String
        Dim R As New BinaryReader(New MemoryStream(Dados))
        R.BaseStream.Position = R.ReadInt32()
        Dim Nome As Integer = R.ReadUInt16()
        If Nome = &HFFFF Then
            If R.ReadUInt16() <> 10 Then Throw New NotSupportedException("Only sp_executesql is served.")
        ElseIf Encoding.Unicode.GetString(R.ReadBytes(2 * Nome)).ToLower() <> "sp_executesql" Then
            Throw New NotSupportedException("Only sp_executesql is served.")
        End If
        R.ReadUInt16()
        Dim Sql As String = Nothing
        Dim Indice As Integer = 0
        While R.BaseStream.Position < R.BaseStream.Length
            Dim NomeParametro As String = Encoding.Unicode.GetString(R.ReadBytes(2 * R.ReadByte()))
            R.ReadByte()
            Dim Valor As Object = LerValor(R)
            If Indice = 0 Then
                Sql = CStr(Valor)
            ElseIf Indice > 1 Then
                Parametros.Add(New SqliteParameter(NomeParametro, Valor))
            End If
            Indice += 1
        End While
        Return Sql
    End Function

    Private Function LerValor(ByVal R As BinaryReader) As Object
        Dim Tipo As Byte = R.ReadByte()
        Select Case Tipo
            Case &H26, &H68, &H6D, &H6E, &H6F ' INTN, BITN, FLTN, MONEYN, DATETIMN
                R.ReadByte()
                Dim Tamanho As Integer = R.ReadByte()
                If Tamanho = 0 Then Return DBNull.Value
                Dim B() As Byte = R.ReadBytes(Tamanho)
                Select Case Tipo
                    Case &H26, &H68
                        Select Case Tamanho
                            Case 1 : Return CLng(B(0))
                            Case 2 : Return CLng(BitConverter.ToInt16(B, 0))
                            Case 4 : Return CLng(BitConverter.ToInt32(B, 0))
                            Case Else : Return BitConverter.ToInt64(B, 0)
                        End Select
                    Case &H6D
                        Return If(Tamanho = 4, BitConverter.ToSingle(B, 0), BitConverter.ToDouble(B, 0))
                    Case &H6E
                        Dim Centimos As Long = If(Tamanho = 4, BitConverter.ToInt32(B, 0), (CLng(BitConverter.ToInt32(B, 0)) << 32) Or BitConverter.ToUInt32(B, 4))
                        Return CDbl(Centimos / 10000D)
                    Case Else
                        If Tamanho = 4 Then Return DataParametro(New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(B, 0)).AddMinutes(BitConverter.ToUInt16(B, 2)))
                        Return DataParametro(New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(B, 0)).AddMilliseconds(BitConverter.ToUInt32(B, 4) * 10 / 3))
                End Select
            Case &H6A, &H6C ' DECIMALN, NUMERICN
                R.ReadByte()
                R.ReadByte()
                Dim Escala As Integer = R.ReadByte()
                Dim Tamanho As Integer = R.ReadByte()
                If Tamanho = 0 Then Return DBNull.Value
                Dim Sinal As Byte = R.ReadByte()
                Dim Magnitude() As Byte = R.ReadBytes(Tamanho - 1)
                ReDim Preserve Magnitude(Magnitude.Length)
                Dim Valor As Decimal = CDec(New BigInteger(Magnitude)) / CDec(BigInteger.Pow(10, Escala))
                ' Decimal and numeric parameters, like money ones, reach SQLite as Double, so
                ' digits beyond what a Double holds are lost, unlike SQL Server, which keeps them
                ' exact as decimals.
                Return CDbl(If(Sinal = 0, -Valor, Valor))
            Case &HE7, &HEF, &HA7, &HAF ' NVARCHAR, NCHAR, VARCHAR, CHAR
                Dim Maximo As Integer = R.ReadUInt16()
                R.ReadBytes(5)
                Dim B() As Byte
                If Maximo = &HFFFF Then
                    If R.ReadUInt64() = &HFFFFFFFFFFFFFFFFUL Then Return DBNull.Value
                    Dim Partes As New MemoryStream
                    Do
                        Dim Parte As Integer = R.ReadInt32()
                        If Parte = 0 Then Exit Do
                        Partes.Write(R.ReadBytes(Parte), 0, Parte)
                    Loop
                    B = Partes.ToArray()
                Else
                    Dim Tamanho As Integer = R.ReadUInt16()
                    If Tamanho = &HFFFF Then Return DBNull.Value
                    B = R.ReadBytes(Tamanho)
                End If
                Return If(Tipo = &HE7 OrElse Tipo = &HEF, Encoding.Unicode.GetString(B), Encoding.Default.GetString(B))
            Case Else
                Throw New NotSupportedException("Parameter type 0x" & Tipo.ToString("X2") & " is not served.")
        End Select
    End Function

    ' ---------------------------------------------------------------- statements

    ''' <summary>
    ''' Runs each statement of the batch, writing its result set or its row count. Stops at the
    ''' first error, which it writes as an ERROR token and returns.
    ''' </summary>
    Private Function Executar(ByVal Db As SqliteConnection, ByVal Lote As String, ByVal Parametros As List(Of SqliteParameter), _
                              ByVal W As BinaryWriter, ByVal EmProcedimento As Boolean) As String
        Dim Token As Byte = If(EmProcedimento, CByte(&HFF), CByte(&HFD))
        Dim Lista As List(Of String) = Instrucoes(Lote)
        For i As Integer = 0 To Lista.Count - 1
            Dim Mais As Integer = If(i < Lista.Count - 1 OrElse EmProcedimento, 1, 0)
            Dim Palavra As String = Regex.Match(Lista(i), "^\s*(\w+)").Groups(1).Value.ToUpper()
            Dim Comando As Integer = If(Palavra = "SELECT", &HC1, If(Palavra = "INSERT", &HC3, If(Palavra = "DELETE", &HC4, If(Palavra = "UPDATE", &HC5, 0))))
            Try
                SyncLock Db
                    Using Cmd As New SqliteCommand(Traduzir(Lista(i)), Db)
                        If Parametros IsNot Nothing Then
                            For Each P As SqliteParameter In Parametros
                                Cmd.Parameters.Add(New SqliteParameter(P.ParameterName, P.Value))
                            Next
                        End If
                        Using Leitor As SqliteDataReader = Cmd.ExecuteReader()
                            If Leitor.FieldCount > 0 Then
                                Done(W, Token, Mais Or &H10, &HC1, Resultado(Leitor, W))
                            ElseIf Comando = 0 Then
                                Done(W, Token, Mais, Comando, 0)
                            Else
                                Done(W, Token, Mais Or &H10, Comando, Leitor.RecordsAffected)
                            End If
                        End Using
                    End Using
                End SyncLock
            Catch ex As Exception
                Falha(W, ex.Message)
                Done(W, Token, &H2, Comando, 0)
                Return ex.Message
            End Try
        Next
        If Lista.Count = 0 AndAlso Not EmProcedimento Then Done(W, Token, 0, 0, 0)
        Return Nothing
    End Function

    ''' <summary>
    ''' Splits a batch at the semicolons that stand outside quotes, leaving out comment-only parts.
    ''' </summary>
    Private Function Instrucoes(ByVal Lote As String) As List(Of String)
        Dim Lista As New List(Of String)
        Dim Dentro As Boolean = False
        Dim Inicio As Integer = 0
        For i As Integer = 0 To Lote.Length
            ' Only a semicolon ends a statement here, unlike SQL Server, which needs none, so two
            ' statements without one between them reach SQLite as one command; a semicolon inside
            ' a -- comment also splits, since only single quotes are tracked.
            If i = Lote.Length OrElse (Lote(i) = ";"c AndAlso Not Dentro) Then
                Dim Parte As String = Lote.Substring(Inicio, i - Inicio)
                If Regex.Replace(Parte, "--[^\n]*", "").Trim().Length > 0 Then Lista.Add(Parte)
                Inicio = i + 1
            ElseIf Lote(i) = "'"c Then
                Dentro = Not Dentro
            End If
        Next
        Return Lista
    End Function

    ''' <summary>
    ''' Rewrites the T-SQL that SQLite lacks: ISNULL(a, b), LEN(x), CONVERT(DateTime, x, style).
    ''' </summary>
    Private Function Traduzir(ByVal Sql As String) As String
        Sql = Regex.Replace(Sql, "\bISNULL\s*\(", "IFNULL(", RegexOptions.IgnoreCase)
        ' SQLite LENGTH counts trailing spaces, unlike SQL Server LEN, which ignores them, so 'AB
        ' ' gives 4 here and 2 on SQL Server.
        Sql = Regex.Replace(Sql, "\bLEN\s*\(", "LENGTH(", RegexOptions.IgnoreCase)
        Do
            Dim Achado As Match = Regex.Match(Sql, "\bCONVERT\s*\(\s*DateTime\s*,", RegexOptions.IgnoreCase)
            If Not Achado.Success Then Exit Do
            Dim Nivel As Integer = 0
            Dim Virgula As Integer = -1
            Dim Fim As Integer = Achado.Index + Achado.Length
            Do
                Select Case Sql(Fim)
                    Case "("c : Nivel += 1
                    Case ")"c : Nivel -= 1
                    Case ","c : If Nivel = 0 Then Virgula = Fim
                End Select
                If Nivel < 0 Then Exit Do
                Fim += 1
            Loop
            ' The style argument after the comma is dropped and the expression goes to SQLite
            ' DATETIME, which reads only the date forms it knows, unlike SQL Server CONVERT, which
            ' parses by the style given.
            If Virgula < 0 Then Virgula = Fim
            Dim Expressao As String = Sql.Substring(Achado.Index + Achado.Length, Virgula - Achado.Index - Achado.Length)
            Sql = Sql.Substring(0, Achado.Index) & "DATETIME(" & Expressao & ")" & Sql.Substring(Fim + 1)
        Loop
        Return Sql
    End Function

    ' ---------------------------------------------------------------- result sets

    ''' <summary>
    ''' Writes the reader's rows as COLMETADATA and ROW tokens and returns how many there were.
    ''' </summary>
    Private Function Resultado(ByVal Leitor As SqliteDataReader, ByVal W As BinaryWriter) As Long
        Dim Colunas As Integer = Leitor.FieldCount
        Dim Linhas As New List(Of Object())
        While Leitor.Read()
            Dim Valores(Colunas - 1) As Object
            Leitor.GetValues(Valores)
            Linhas.Add(Valores)
        End While
        Dim Tipos(Colunas - 1) As TipoColuna
        Dim Escalas(Colunas - 1) As Integer
        W.Write(CByte(&H81))
        W.Write(CUShort(Colunas))
        For c As Integer = 0 To Colunas - 1
            Tipos(c) = Tipo(Leitor.GetDataTypeName(c), Linhas, c, Escalas(c))
            W.Write(0)
            W.Write(CUShort(1))
            Select Case Tipos(c)
                Case TipoColuna.Inteiro : W.Write(New Byte() {&H26, 4})
                Case TipoColuna.Grande : W.Write(New Byte() {&H26, 8})
                ' Decimal columns always go out with precision 38, unlike SQL Server, which sends
                ' the precision the column was declared with.
                Case TipoColuna.Numero : W.Write(New Byte() {&H6A, 17, 38, CByte(Escalas(c))})
                Case TipoColuna.Data : W.Write(New Byte() {&H6F, 8})
                Case Else
                    W.Write(CByte(&HE7))
                    W.Write(CUShort(8000))
                    W.Write(Collation)
            End Select
            Dim Nome() As Byte = Encoding.Unicode.GetBytes(Leitor.GetName(c))
            W.Write(CByte(Nome.Length \ 2))
            W.Write(Nome)
        Next
        For Each Valores As Object() In Linhas
            W.Write(CByte(&HD1))
            For c As Integer = 0 To Colunas - 1
                Dim V As Object = Valores(c)
                If TypeOf V Is DBNull OrElse V Is Nothing Then
                    If Tipos(c) = TipoColuna.Texto Then W.Write(CUShort(&HFFFF)) Else W.Write(CByte(0))
                    Continue For
                End If
                Select Case Tipos(c)
                    Case TipoColuna.Inteiro
                        W.Write(CByte(4))
                        W.Write(Convert.ToInt32(V))
                    Case TipoColuna.Grande
                        W.Write(CByte(8))
                        W.Write(Convert.ToInt64(V))
                    Case TipoColuna.Numero
                        Dim Valor As Decimal = Decimal.Round(Convert.ToDecimal(V), Escalas(c))
                        Dim Magnitude() As Byte = New BigInteger(Math.Abs(Valor) * CDec(BigInteger.Pow(10, Escalas(c)))).ToByteArray()
                        ReDim Preserve Magnitude(15)
                        W.Write(CByte(17))
                        W.Write(CByte(If(Valor < 0, 0, 1)))
                        W.Write(Magnitude)
                    Case TipoColuna.Data
                        Dim Data As Date = If(TypeOf V Is Date, CDate(V), Date.Parse(CStr(V), Globalization.CultureInfo.InvariantCulture))
                        W.Write(CByte(8))
                        W.Write(CInt((Data.Date - New Date(1900, 1, 1)).TotalDays))
                        W.Write(CUInt(Math.Round(Data.TimeOfDay.TotalMilliseconds * 3 / 10)))
                    Case Else
                        Dim Texto() As Byte = Encoding.Unicode.GetBytes(If(TypeOf V Is Date, TextoData(CDate(V)), Convert.ToString(V, Globalization.CultureInfo.InvariantCulture)))
                        W.Write(CUShort(Texto.Length))
                        W.Write(Texto)
                End Select
            Next
        Next
        Return Linhas.Count
    End Function

    ''' <summary>
    ''' A table column takes the type that it was declared with; an expression takes the type of
    ''' its values, text in the form yyyy-mm-dd[ hh:mm:ss] being a date.
    ''' </summary>
    Private Function Tipo(ByVal Declarado As String, ByVal Linhas As List(Of Object()), ByVal Coluna As Integer, ByRef Escala As Integer) As TipoColuna
        Declarado = If(Declarado, "").ToUpper()
        Dim Resultado As TipoColuna
        If Declarado.Contains("BIGINT") Then
            Return TipoColuna.Grande
        ElseIf Declarado.Contains("INT") OrElse Declarado.Contains("BIT") Then
            Return TipoColuna.Inteiro
        ElseIf Declarado.Contains("DATE") OrElse Declarado.Contains("TIME") Then
            Return TipoColuna.Data
        ElseIf Declarado.Contains("CHAR") OrElse Declarado.Contains("TEXT") Then
            Return TipoColuna.Texto
        ElseIf Declarado.Length > 0 Then
            Dim Medida As Match = Regex.Match(Declarado, ",\s*(\d+)")
            Escala = If(Medida.Success, CInt(Medida.Groups(1).Value), If(Declarado.Contains("MONEY"), 4, 0))
            Return TipoColuna.Numero
        End If
        ' An expression column is typed by the values in the rows returned, so with no rows, or
        ' only NULLs, it is sent as text, unlike SQL Server, which types an expression from the
        ' query whatever rows come back.
        Dim Visto As Boolean = False
        For Each Valores As Object() In Linhas
            Dim V As Object = Valores(Coluna)
            Dim Este As TipoColuna
            If TypeOf V Is DBNull OrElse V Is Nothing Then
                Continue For
            ElseIf TypeOf V Is String Then
                Este = If(Regex.IsMatch(CStr(V), "^\d{4}-\d{2}-\d{2}( \d{2}:\d{2}:\d{2}(\.\d+)?)?$"), TipoColuna.Data, TipoColuna.Texto)
            ElseIf TypeOf V Is Date Then
                Este = TipoColuna.Data
            ElseIf TypeOf V Is Double OrElse TypeOf V Is Decimal OrElse TypeOf V Is Single Then
                Este = TipoColuna.Numero
                Escala = Math.Max(Escala, (Decimal.GetBits(Convert.ToDecimal(V))(3) >> 16) And 255)
            Else
                Dim N As Long = Convert.ToInt64(V)
                Este = If(N >= Integer.MinValue AndAlso N <= Integer.MaxValue, TipoColuna.Inteiro, TipoColuna.Grande)
            End If
            If Not Visto Then
                Resultado = Este
            ElseIf Resultado <> Este Then
                If Este = TipoColuna.Texto OrElse Resultado = TipoColuna.Texto OrElse Este = TipoColuna.Data OrElse Resultado = TipoColuna.Data Then
                    Resultado = TipoColuna.Texto
                Else
                    Resultado = CType(Math.Max(CInt(Resultado), CInt(Este)), TipoColuna)
                End If
            End If
            Visto = True
        Next
        Return If(Visto, Resultado, TipoColuna.Texto)
    End Function

    ''' <summary>
    ''' Dates are kept as text, so a date parameter is compared as text: yyyy-mm-dd at midnight,
    ''' as the scripts write dates, else yyyy-mm-dd hh:mm:ss.
    ''' </summary>
    Private Function DataParametro(ByVal Data As Date) As String
        Return If(Data.TimeOfDay = TimeSpan.Zero, Data.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture), TextoData(Data))
    End Function

    Private Function TextoData(ByVal Data As Date) As String
        Return Data.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
    End Function

End Module
