Partial Public Class frmSAFT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds a line to the "Evolução do Processo" box.
    ''' </summary>
    Private Sub AddInfo(ByVal Texto As String)
        Info.AppendText(Texto & vbCrLf)
    End Sub

    ''' <summary>
    ''' Clears the "Evolução do Processo" box.
    ''' </summary>
    Private Sub IniciarInfo()
        Info.Clear()
    End Sub

    ''' <summary>
    ''' Verificar: checks the file in NomeFile against the SAF-T structure that the program's own
    ''' classes define, lists each error in the Info box and says whether the file is valid.
    ''' </summary>
    Private Sub btn_validar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_validar.Click
        Dim Erros As Integer = 0
        IniciarInfo()
        Try
            Dim Esquemas As New System.Xml.Serialization.XmlSchemas
            Dim Exportador As New System.Xml.Serialization.XmlSchemaExporter(Esquemas)
            Exportador.ExportTypeMapping(New System.Xml.Serialization.XmlReflectionImporter().ImportTypeMapping(GetType(AuditFile)))
            Dim Definicoes As New System.Xml.XmlReaderSettings
            Definicoes.ValidationType = System.Xml.ValidationType.Schema
            For Each Esquema As System.Xml.Schema.XmlSchema In Esquemas
                Definicoes.Schemas.Add(Esquema)
            Next
            AddHandler Definicoes.ValidationEventHandler, _
                Sub(Origem As Object, Erro As System.Xml.Schema.ValidationEventArgs)
                    Erros += 1
                    AddInfo("Linha " & Erro.Exception.LineNumber & ": " & Erro.Message)
                End Sub
            Using Leitor As System.Xml.XmlReader = System.Xml.XmlReader.Create(NomeFile.Text, Definicoes)
                While Leitor.Read()
                End While
            End Using
        Catch ex As Exception
            Erros += 1
            AddInfo(ex.Message)
        End Try
        If Erros = 0 Then
            MsgBox("O ficheiro SAF-T é válido.")
        Else
            MsgBox("O ficheiro SAF-T tem " & Erros & " erro(s).", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Analizar: shows the file in NomeFile in frVer, made anew once it has been closed.
    ''' </summary>
    Private Sub btn_analizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_analizar.Click
        If m_ver Is Nothing OrElse m_ver.IsDisposed Then m_ver = New frVer
        Try
            m_ver.Mostrar(NomeFile.Text)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
