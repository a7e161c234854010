<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: databases on the SQL Server stand-in, the form started as Sub Main
''' starts it, and answers to its modal dialogs.
''' </summary>
Public Module Apoio

    Public ReadOnly Stubs As String = ProcurarStubs()
    Public ReadOnly Porta As String = If(Environment.GetEnvironmentVariable("SAFT_SQL_PORT"), "14330")

    Private Function ProcurarStubs() As String
        Dim Pasta As String = AppDomain.CurrentDomain.BaseDirectory
        While Not Directory.Exists(Path.Combine(Pasta, "stubs"))
            Pasta = Path.GetDirectoryName(Pasta.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Return Path.Combine(Pasta, "stubs")
    End Function

    ''' <summary>A new database on the stand-in: the script and its sample data, then Extra.</summary>
    Public Function NovaBase(ByVal Script As String, ByVal ParamArray Extra() As String) As String
        Dim Ligacao As String = "Data Source=127.0.0.1," & Porta & ";Initial Catalog=T" & Guid.NewGuid().ToString("N") _
            & ";User ID=teste;Password=teste"
        Executar(Ligacao, File.ReadAllText(Path.Combine(Stubs, Script & ".sql")))
        Executar(Ligacao, File.ReadAllText(Path.Combine(Stubs, Script & "-exemplo.sql")))
        For Each Sql As String In Extra
            Executar(Ligacao, Sql)
        Next
        Return Ligacao
    End Function

    Public Sub Executar(ByVal Ligacao As String, ByVal Sql As String)
        Using Conn As New Data.SqlClient.SqlConnection(Ligacao)
            Conn.Open()
            Dim Cmd As Data.SqlClient.SqlCommand = Conn.CreateCommand()
            Cmd.CommandText = Sql
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Starts frmSAFT with the sample company file, as Sub Main does, and waits for Iniciar.</summary>
    Public Function Abrir(ByVal Ligacao As String, ByVal Codigo As String, Optional ByVal Controlo As String = "DEMO") As SAFT.frmSAFT
        File.Copy(Path.Combine(Stubs, "DEMO.ini"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DEMO.ini"), True)
        Dim Form As New SAFT.frmSAFT(Ligacao, Codigo, Controlo)
        Form.Show()
        Dim Limite As Date = Now.AddSeconds(30)
        While Not Form.btn_Close.Enabled AndAlso Now < Limite
            Application.DoEvents()
        End While
        Return Form
    End Function

    ''' <summary>
    ''' Runs Accao, answering each modal dialog that it opens: a message box with OK, the file
    ''' dialog with Save (or Cancel). Returns the messages' texts.
    ''' </summary>
    Public Function Dialogos(ByVal Accao As Action, Optional ByVal Cancelar As Boolean = False) As List(Of String)
        Dim Mensagens As New List(Of String)
        Dim Relogio As New Timer With {.Interval = 100}
        AddHandler Relogio.Tick,
            Sub()
                For Each Janela As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    If Not Janela.Modal Then Continue For
                    Dim Texto = Janela.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    If Texto IsNot Nothing Then Mensagens.Add(CStr(Texto.GetValue(Janela)))
                    CType(If(Cancelar, Janela.CancelButton, Janela.AcceptButton), IButtonControl).PerformClick()
                Next
            End Sub
        Relogio.Start()
        Try
            Accao()
        Finally
            Relogio.Dispose()
        End Try
        Return Mensagens
    End Function

    ''' <summary>Chooses the output file in a new folder; returns its path.</summary>
    Public Function Escolher(ByVal Form As SAFT.frmSAFT) As String
        Dim Pasta As String = Path.Combine(Path.GetTempPath(), "saft-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Pasta)
        Form.oSaveFile.InitialDirectory = Pasta
        Dialogos(Sub() Form.btn_File.PerformClick())
        Return Form.NomeFile.Text
    End Function

    ''' <summary>Chooses the output file and creates it for the period; returns the messages.</summary>
    Public Function Criar(ByVal Form As SAFT.frmSAFT, ByVal Inicio As Date, ByVal Fim As Date) As List(Of String)
        Escolher(Form)
        Form.DataInicial.Value = Inicio
        Form.DataFinal.Value = Fim
        Return Dialogos(Sub() Form.btn_Saft.PerformClick())
    End Function

    Public ReadOnly NS As XNamespace = "urn:OECD:StandardAuditFile-Tax:PT_1.00_01"

    ''' <summary>The values of the elements called Nome under Pai, in order.</summary>
    Public Function Valores(ByVal Pai As XContainer, ByVal Nome As String) As String()
        Return Pai.Descendants(NS + Nome).Select(Function(E) E.Value).ToArray()
    End Function

    ''' <summary>The values of the element's children, in order.</summary>
    Public Function Filhos(ByVal Pai As XElement) As String()
        Return Pai.Elements().Select(Function(E) E.Value).ToArray()
    End Function

End Module
