''' <summary>
''' Reads the company's data file, "&lt;control code&gt;.ini" in the given folder: plain text with
''' one Name=value line for each member below.
''' </summary>
Public Class ClsRead

    Private m_Ficheiro As String

    Public Mensagem As String = ""
    Public Empresa As String = ""
    Public Morada As String = ""
    Public Cidade As String = ""
    Public CPostal As String = ""
    Public Pais As String = ""
    Public NIF As String = ""
    Public CSCity As String = ""
    Public CSNumero As String = ""
    Public AnoCTB As Integer

    Public Sub New(ByVal Pasta As String, ByVal Controlo As String)
        m_Ficheiro = System.IO.Path.Combine(Pasta, Controlo & ".ini")
    End Sub

    ''' <summary>
    ''' True when the file was read. Otherwise Mensagem names the file and the reason.
    ''' </summary>
    Public Function ReadFile() As Boolean
        Try
            For Each Linha As String In System.IO.File.ReadAllLines(m_Ficheiro)
                Dim Igual As Integer = Linha.IndexOf("="c)
                If Igual < 0 Then Continue For
                Dim Valor As String = Linha.Substring(Igual + 1).Trim
                Select Case Linha.Substring(0, Igual).Trim
                    Case "Empresa" : Empresa = Valor
                    Case "Morada" : Morada = Valor
                    Case "Cidade" : Cidade = Valor
                    Case "CPostal" : CPostal = Valor
                    Case "Pais" : Pais = Valor
                    Case "NIF" : NIF = Valor
                    Case "CSCity" : CSCity = Valor
                    Case "CSNumero" : CSNumero = Valor
                    Case "AnoCTB" : AnoCTB = CInt(Valor)
                End Select
            Next
            Return True
        Catch ex As Exception
            Mensagem = "Erro ao ler o ficheiro " & m_Ficheiro & ": " & ex.Message
            Return False
        End Try
    End Function

End Class
