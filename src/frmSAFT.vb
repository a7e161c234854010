' Drives the export of a SAF-T audit file, either for accounting or for billing, from company data
' read by ClsRead and document types read from a SQL Server database. The constructor picks the
' file type, and Load starts a timer whose tick runs Iniciar, which reads the company file, opens
' the connection kept in m_Conn and fills the document-type list. The user then chooses a target
' path, which enables generation. GerarFicheiroXML builds an AuditFile header and master tables,
' hands the arrays to the Preencher* routines, and serialises the result through WriteXML only
' when all of them succeed with no counted errors. Two progress bars are reset and advanced along
' the way: BarraP counts stages and BarraV counts steps within a stage.
Imports System
Imports System.Windows.Forms
Imports System.IO

Partial Public Class frmSAFT
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal sConnect As String, ByVal CodSAFT As String, ByVal Controlo As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        m_Connect = sConnect
        m_Code = Controlo


        Dim txt As String = ""

        With My.Application.Info.Version
            txt = .Major & "." & .Minor & "." & .Build & "." & .Revision
        End With




        Me.m_CodAPP = CodSAFT
        If CodSAFT = "CTB" Then
            Me.Text = "Produzir Ficheiro SAF-T Contabilidade v" & txt
            Me.TypeFile = TipoDeFicheiroSAFT.Contabilidade
        Else
            Me.Text = "Produzir Ficheiro SAF-T Facturação v" & txt
            Me.TypeFile = TipoDeFicheiroSAFT.Facturacao
        End If


        m_ver = Nothing
    End Sub

    ''' <summary>
    ''' Buttons stay disabled until Iniciar has run. Enabling the timer defers that work to its
    ''' tick, after the Load event has returned.
    ''' </summary>
    Private Sub frmSAFT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        btn_Close.Enabled = False
        btn_File.Enabled = False
        btn_Saft.Enabled = False


        Tm_Load.Enabled = True
    End Sub

    Private Sub Iniciar()



        ' Disabled first so the timer cannot fire Iniciar a second time and open another
        ' connection.
        Tm_Load.Enabled = False

        Dim TodosFoi As Boolean = True
        dados = New ClsRead(My.Application.Info.DirectoryPath, m_Code)
        ' The default period runs from 1 January of the current year to now; the accounting branch
        ' later moves the start to 1 January of dados.AnoCTB.
        DataInicial.Value = DateSerial(Now.Year, 1, 1)
        DataFinal.Value = Now


        With dados
            If .ReadFile Then
                lblEmpresa.Text = .Empresa
                lblEmpresa.Text = lblEmpresa.Text & vbCrLf & .Morada
                lblEmpresa.Text = lblEmpresa.Text & vbCrLf & .Cidade
                lblEmpresa.Text = lblEmpresa.Text & vbCrLf & .CPostal
                lblEmpresa.Text = lblEmpresa.Text & vbCrLf & .Pais
                lblEmpresa.Text = lblEmpresa.Text & vbCrLf & "NIPC:" & .NIF
                Try
                    Dim coluna As ColumnHeader
                    ' The connection stays open in m_Conn after this method returns, and
                    ' LoadDocumentosFact and LoadDocumentosCTB both build their commands from it.
                    m_Conn = New SqlClient.SqlConnection(m_Connect)
                    m_Conn.Open()
                    With ListaDocs
                        .Clear()
                        coluna = New ColumnHeader()
                        coluna.Text = "Código"
                        coluna.Width = 50
                        coluna.TextAlign = HorizontalAlignment.Left
                        .Columns.Add(coluna)
                        coluna = New ColumnHeader()
                        coluna.Text = "Designação"
                        coluna.Width = 170
                        coluna.TextAlign = HorizontalAlignment.Left
                        .Columns.Add(coluna)
                        coluna = New ColumnHeader()
                        coluna.Text = "SAFT"
                        coluna.Width = 80
                        coluna.TextAlign = HorizontalAlignment.Left
                        .Columns.Add(coluna)

                        ' Only the accounting file adds an "ANO:" line with dados.AnoCTB and moves
                        ' the start date to the first day of that year before the list is filled.
                        If TypeFile = TipoDeFicheiroSAFT.Contabilidade Then
                            lblEmpresa.Text = lblEmpresa.Text & vbCrLf & "ANO:" & dados.AnoCTB
                            DataInicial.Value = DateSerial(dados.AnoCTB, 1, 1)
                            LoadDocumentosCTB()
                        Else
                            LoadDocumentosFact()
                        End If
                    End With


                Catch ex As System.Data.SqlClient.SqlException
                    ' A failure while connecting replaces the company text rather than appending
                    ' to it, so the error message is the only thing shown.
                    lblEmpresa.Text = "Abrir Ligação:" & ex.Message
                    TodosFoi = False
                Catch ex As System.Exception
                    lblEmpresa.Text = "Ligar:" & ex.Message
                    TodosFoi = False
                End Try
            Else
                lblEmpresa.Text = .Mensagem
                TodosFoi = False
            End If
        End With


        btn_File.Enabled = True
        btn_Close.Enabled = True

        If TodosFoi = False Then
            btn_File.Enabled = False
        Else
            ' The start date is editable only for billing. For accounting it stays on the first
            ' day of AnoCTB, which also fixes the FiscalYear written in the header.
            DataInicial.Enabled = (Me.TypeFile = TipoDeFicheiroSAFT.Facturacao)
            DataFinal.Enabled = True
            btn_File.Enabled = True
        End If
        ' Analyse and validate stay off until an output file name is chosen in btn_File_Click.
        btn_analizar.Enabled = False
        btn_validar.Enabled = False
    End Sub


    ''' <summary>
    ''' Lists billing document types from TipoDocumento through the open m_Conn, one ListView row
    ''' per type, holding the code, the designation and a SAF-T label.
    ''' </summary>
    Private Sub LoadDocumentosFact()
        Dim myCmd As SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader = Nothing
        Dim conStrBuilder As New System.Data.SqlClient.SqlConnectionStringBuilder(m_Connect)
        ' The connection string's Connect Timeout is reused as the command timeout. Concatenation
        ' turns it into text, which VB then converts implicitly to Integer.
        Dim dbTimeout As Integer = "" & conStrBuilder("Connect Timeout")


        myCmd = m_Conn.CreateCommand()

        Dim cod As String = ""
        Dim nome As String = ""
        Dim tipoSaft As String = ""


        ' Keeps only types with DestTipoDoc = 1, TipoCCDoc above zero and a SAFTTipoDoc from 1 to
        ' 8. The CASE turns the numeric kind into a label, so SAFTTipoDoc 4 shows "Nota de
        ' Crédito".
        Dim sSQL As String = "SELECT CodTipoDoc as Codigo, DesTipoDoc as Designacao, " _
        & " CASE T.SAFTTipoDoc " _
        & " WHEN 1 THEN 'Factura' " _
        & " WHEN 2 THEN 'Nota de Débito' " _
        & " WHEN 3 THEN 'Ali.Imobilizado' " _
        & " WHEN 4 THEN 'Nota de Crédito' " _
        & " WHEN 5 THEN 'Talão de Devolução' " _
        & " WHEN 6 THEN 'Devolução Imobilizado' " _
        & " WHEN 7 THEN 'Venda a Dinheiro' " _
        & " WHEN 8 THEN 'Talão de Venda' ELSE '' END AS SAFT " _
        & " FROM TipoDocumento AS T " _
        & " WHERE DestTipoDoc = 1 AND ( " _
        & " TipoCCDoc > 0 " _
    & " AND SAFTTipoDoc IN ( 1,2,3,4,5,6,7,8) ) "


        Try
            With myCmd
                .CommandText = sSQL
                .CommandTimeout = dbTimeout
                .CommandType = Data.CommandType.Text
                myReader = .ExecuteReader()
            End With

            Dim item As ListViewItem = Nothing
            Dim subItem As ListViewItem.ListViewSubItem = Nothing

            While myReader.Read = True
                ' Concatenating onto "" turns a NULL column into an empty string before it is
                ' stored in the String.
                cod = "" & myReader.GetValue(myReader.GetOrdinal("Codigo"))
                nome = "" & myReader.GetValue(myReader.GetOrdinal("Designacao"))
                tipoSaft = "" & myReader.GetValue(myReader.GetOrdinal("SAFT"))
                item = New ListViewItem
                item.Text = cod
                subItem = New ListViewItem.ListViewSubItem
                subItem.Text = nome
                item.SubItems.Add(subItem)

                subItem = New ListViewItem.ListViewSubItem
                subItem.Text = tipoSaft
                item.SubItems.Add(subItem)
                Me.ListaDocs.Items.Add(item)

            End While

            myReader.Close()

        Catch ex As Exception
            ' Any failure, in the query or while reading, is appended below the company details,
            ' and the rows already added stay in the list.
            lblEmpresa.Text = lblEmpresa.Text & vbCrLf & "ERRO: " & ex.Message
        End Try


    End Sub

    ''' <summary>
    ''' Builds the rows the same way as LoadDocumentosFact, but for accounting, and lists every row
    ''' of TipoDocumento without a filter.
    ''' </summary>
    Private Sub LoadDocumentosCTB()
        Dim myCmd As SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader = Nothing
        Dim conStrBuilder As New System.Data.SqlClient.SqlConnectionStringBuilder(m_Connect)
        Dim dbTimeout As Integer = "" & conStrBuilder("Connect Timeout")


        myCmd = m_Conn.CreateCommand()

        Dim cod As String = ""
        Dim nome As String = ""
        Dim tipoSaft As String = ""


        ' SaftTipoDoc 1 shows "Anexo I/O" and 2 shows "Anexo P"; any other value, including NULL,
        ' leaves the SAFT column empty.
        Dim sSQL As String = "SELECT CodTipoDoc as Codigo, DescTipoDoc as Designacao, " _
        & " CASE SaftTipoDoc " _
        & " WHEN 1 THEN 'Anexo I/O' " _
        & " WHEN 2 THEN 'Anexo P' " _
        & " ELSE '' END AS SAFT " _
        & " FROM TipoDocumento AS T "


        Try
            With myCmd
                .CommandText = sSQL
                .CommandTimeout = dbTimeout
                .CommandType = Data.CommandType.Text
                myReader = .ExecuteReader()
            End With

            Dim item As ListViewItem = Nothing
            Dim subItem As ListViewItem.ListViewSubItem = Nothing

            While myReader.Read = True
                cod = "" & myReader.GetValue(myReader.GetOrdinal("Codigo"))
                nome = "" & myReader.GetValue(myReader.GetOrdinal("Designacao"))
                tipoSaft = "" & myReader.GetValue(myReader.GetOrdinal("SAFT"))
                item = New ListViewItem
                item.Text = cod
                subItem = New ListViewItem.ListViewSubItem
                subItem.Text = nome
                item.SubItems.Add(subItem)

                subItem = New ListViewItem.ListViewSubItem
                subItem.Text = tipoSaft
                item.SubItems.Add(subItem)
                Me.ListaDocs.Items.Add(item)

            End While

            myReader.Close()

        Catch ex As Exception
            lblEmpresa.Text = lblEmpresa.Text & vbCrLf & "ERRO: " & ex.Message
        End Try


    End Sub


    ''' <summary>
    ''' Serialises Ficheiro to FullNameXml with XmlSerializer and reports any failure in a message
    ''' box. It returns False on failure, so GerarFicheiroXML skips the success message and returns
    ''' False.
    ''' </summary>
    Private Function WriteXML(ByVal FullNameXml As String, ByVal Ficheiro As AuditFile) As Boolean

        Dim Res As Boolean = True
        ' The outer handler covers building the serializer and opening the StreamWriter, for
        ' instance on a path that cannot be written, before any writer exists to close.
        Try
            ' Creates a Serializer

            Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(AuditFile))

            ' Creates a Stream to write to
            Dim writer As New System.IO.StreamWriter(FullNameXml)

            ' Each inner handler closes the writer before setting False, so the target file is
            ' released whatever error stopped serialisation. The handlers are matched in order,
            ' with Exception last as the catch-all.
            Try
                ' Serializes the audit file
                serializer.Serialize(writer, Ficheiro)
                ' Close the stream
                writer.Close()
            Catch exIO As System.IO.IOException
                MsgBox("Erro IO:" & exIO.Message)
                writer.Close()
                Res = False
            Catch exXML As System.Xml.XmlException
                MsgBox("Erro XML:" & exXML.Message)
                writer.Close()
                Res = False
            Catch exSchema As System.Xml.Schema.XmlSchemaValidationException
                MsgBox("Erro Esquema:" & exSchema.Message)
                writer.Close()
                Res = False
            Catch exe As Exception
                MsgBox("Erro Geral:" & exe.Message)
                writer.Close()
                Res = False
            End Try

        Catch exp As Exception
            MsgBox("Erro de Serialização:" & exp.Message)
            Res = False
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' Suggests "SAF-T_" plus the company NIF as the file name, so NIF 123456789 proposes
    ''' "SAF-T_123456789.xml". Choosing a file enables generation, analysis and validation, while
    ''' cancelling clears the name and disables all three, so btn_Saft is only reachable with a
    ''' target path set.
    ''' </summary>
    Private Sub btn_File_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_File.Click
        With oSaveFile
            .FileName = "SAF-T_" & dados.NIF & ".xml"
            .Filter = "Ficheiros XML(*.xml)|*.xml"

            If (.ShowDialog() = DialogResult.OK) Then
                Me.NomeFile.Text = .FileName
                Me.btn_Saft.Enabled = True
                btn_analizar.Enabled = True
                btn_validar.Enabled = True
            Else
                Me.NomeFile.Text = ""
                Me.btn_Saft.Enabled = False
                btn_analizar.Enabled = False
                btn_validar.Enabled = False
            End If
        End With

    End Sub

    ''' <summary>
    ''' Analysis and validation are re-enabled only when the file was both generated and written.
    ''' </summary>
    Private Sub btn_Saft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Saft.Click
        If GerarFicheiroXML() Then
            btn_analizar.Enabled = True
            btn_validar.Enabled = True
        End If
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        ' The End after Close stops the whole application at once, not just this form.
        Me.Close()
        End
    End Sub

    ''' <summary>
    ''' Builds the complete AuditFile in memory and writes it to NomeFile.Text. The header is filled
    ''' here for both types. Billing then adds a fixed tax table and fills products, customers and
    ''' documents, while accounting fills the chart of accounts, ledger entries and suppliers and
    ''' customers. Any Preencher* call that returns False jumps to Erro, which hides the bars and
    ''' returns False without writing.
    ''' </summary>
    Private Function GerarFicheiroXML() As Boolean
        Dim doc As New AuditFile
        Dim Masters As New MasterFilesTaxTable

        Dim Customers() As Customer = Nothing
        Dim Products() As Product = Nothing

        IniciarInfo()

        'completar o ficheiro


        With Me.BarraP
            ' Value is moved to the current Minimum before the bounds change, so it never lies
            ' outside the bar's range while the bounds are being reset.
            .Value = .Minimum
            .Minimum = 0
            .Value = 0
            ' Billing gets five stages and accounting six, plus one for the final step. In
            ' billing, the six BarraP increments below bring the bar exactly to its maximum of 6.
            .Maximum = IIf(TypeFile = TipoDeFicheiroSAFT.Facturacao, 5, 6) + 1
            .Visible = True

        End With

        ' Reset before the filling routines run; a positive count at the end blocks writing the
        ' file.
        TotalErros = 0

        With Me.BarraP
            .Value += 1
        End With
        ' Three steps for the header, one for each BarraV increment inside it.
        With Me.BarraV
            .Value = .Minimum
            .Minimum = 0
            .Value = 0
            .Maximum = 3
            .Visible = True
        End With


        'Header
        With doc.Header
            With Me.BarraV
                .Value += 1
            End With
            ' These header values are fixed, and the basis and product identification depend only
            ' on the file type.
            .AuditFileVersion = "PT_1.00_01"
            .ProductVersion = "1.1.1"
            If TypeFile = TipoDeFicheiroSAFT.Facturacao Then
                .TaxAccountingBasis = "Facturação"
                .ProductID = "Gestão Comercial/Cyraren, Lda"
            Else
                .TaxAccountingBasis = "Contabilidade"
                .ProductID = "Contabilidade/Cyraren, Lda"
            End If
            With Me.BarraV
                .Value += 1
            End With

            .CompanyName = dados.Empresa
            ' CompanyID joins two ClsRead values with a slash, so city "Lisboa" and number "1234"
            ' give "Lisboa/1234".
            .CompanyID = dados.CSCity & "/" & dados.CSNumero
            .TaxRegistrationNumber = dados.NIF
            With .CompanyAddress
                .Country = dados.Pais
                .City = dados.Cidade
                .AddressDetail = dados.Morada
                .PostalCode = dados.CPostal


            End With

            With Me.BarraV
                .Value += 1
            End With
            ' The fiscal year is taken from the start date only, so the start of the period
            ' decides it even when the end date falls in a later year.
            .FiscalYear = CStr(Year(Me.DataInicial.Value))
            .StartDate = Me.DataInicial.Value
            .EndDate = Me.DataFinal.Value
            .CurrencyCode = "EUR"
            .DateCreated = Now
        End With

        If TypeFile = TipoDeFicheiroSAFT.Facturacao Then
            'Tabelas

            With Me.BarraP
                .Value += 1
            End With
            ' BarraV is reused for the tax table, with a maximum of 5 and one increment per tax
            ' code, so after code 5 it reads 5 of 5.
            With Me.BarraV
                .Value = 0
                .Maximum = 5
                .Visible = True
            End With

            'preencher tabela
            With Masters
                ' Creates one tax type, "IVACON", whose five codes sit in TaxCodeDetails indexes 0
                ' to 4. On these fresh objects, ReDim Preserve simply allocates the arrays.
                ReDim Preserve .TaxType(0)
                .TaxType(0) = New MasterFilesTaxTableTaxType
            End With
            With Masters.TaxType(0)
                .Description = "IVACON"
                ' Five slots, indexes 0 to 4.
                ReDim Preserve .TaxCodeDetails(4)

                With Me.BarraV
                    .Value += 1
                End With
                .TaxCodeDetails(0) = New MasterFilesTaxTableTaxTypeTaxCodeDetails
                With .TaxCodeDetails(0)
                    .TaxCode = "1"
                    .Description = "Intermedia"
                    .TaxPercentage = 12
                    .TaxPercentageSpecified = True

                End With
                With Me.BarraV
                    .Value += 1
                End With
                .TaxCodeDetails(1) = New MasterFilesTaxTableTaxTypeTaxCodeDetails
                With .TaxCodeDetails(1)
                    .TaxCode = "2"
                    .Description = "Normal"
                    .TaxPercentage = 21
                    .TaxPercentageSpecified = True

                End With

                With Me.BarraV
                    .Value += 1
                End With

                .TaxCodeDetails(2) = New MasterFilesTaxTableTaxTypeTaxCodeDetails
                With .TaxCodeDetails(2)
                    .TaxCode = "3"
                    .Description = "Reduzida"
                    .TaxPercentage = 5
                    .TaxPercentageSpecified = True

                End With

                With Me.BarraV
                    .Value += 1
                End With
                .TaxCodeDetails(3) = New MasterFilesTaxTableTaxTypeTaxCodeDetails
                With .TaxCodeDetails(3)
                    .TaxCode = "4"
                    .Description = "Isenta"
                    .TaxPercentage = 0
                    .TaxPercentageSpecified = True

                End With


                With Me.BarraV
                    .Value += 1
                End With
                ' Code 5 has no rate: with TaxPercentageSpecified False, XmlSerializer leaves the
                ' TaxPercentage element out of the output.
                .TaxCodeDetails(4) = New MasterFilesTaxTableTaxTypeTaxCodeDetails
                With .TaxCodeDetails(4)
                    .TaxCode = "5"
                    .Description = "Outras"
                    .TaxPercentageSpecified = False
                End With

            End With
            ' MasterFiles becomes a one-element array holding this Masters object, and each later
            ' Preencher* routine receives that array.
            ReDim doc.MasterFiles(0)
            doc.MasterFiles(0) = Masters


            'produtos
            With Me.BarraP
                .Value += 1
            End With

            ' From here each stage advances BarraP and stops the whole build on the first routine
            ' that returns False.
            If (Not PreencherProdutos(doc.MasterFiles)) Then GoTo Erro

            'Clientes
            With Me.BarraP
                .Value += 1
            End With
            If (Not PreencherClientes(doc.MasterFiles)) Then GoTo Erro


            'Movimentos

            With Me.BarraP
                .Value += 1
            End With
            If (Not PreencherDocumentos(doc.MasterFiles, doc.SourceDocuments)) Then GoTo Erro

        Else 'Contabilidade
            With Me.BarraP
                .Value += 1
            End With
            If (Not PreencherPlanoContas(doc.MasterFiles)) Then GoTo Erro


            'Movimentos
            With Me.BarraP
                .Value += 1
            End With
            If (Not PreencherMovimentos(doc.MasterFiles, doc.GeneralLedgerEntries)) Then GoTo Erro

            'Fornecedores e Clientes
            With Me.BarraP
                .Value += 1
            End With
            If (Not PreencherCTB_Cli_For(doc.MasterFiles)) Then GoTo Erro

        End If

' Both branches reach this point after their last step succeeds. The step bar is forced to full
' and the stage bar is advanced once more.
Fim:

        Me.BarraV.Value = Me.BarraV.Maximum
        'FIM
        With Me.BarraP
            .Value += 1
        End With

        ' With counted errors the file is not written; after the message, execution runs on into
        ' Erro and returns False.
        If (Me.TotalErros > 0) Then
            MsgBox("Verificar os erros internos da contabilidade.", MsgBoxStyle.Critical)
        Else
            If (WriteXML(Me.NomeFile.Text, doc)) Then
                MsgBox("Ficheiro SAF-T Gerado com sucesso.")
                Return True
            Else
                Return False
            End If

        End If
' Reached by a failed Preencher* step or by the error count above, and both bars are hidden. A
' failed write returns False earlier, leaving the bars visible.
Erro:
        Me.BarraV.Visible = False
        Me.BarraP.Visible = False

        Return False

    End Function

    ''' <summary>
    ''' The timer exists only to start Iniciar once the form has finished loading.
    ''' </summary>
    Private Sub Tm_Load_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tm_Load.Tick
        Iniciar()
    End Sub


End Class
