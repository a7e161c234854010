''' <summary>
''' Runs one statement on an open connection. Falhou and Mensagem tell whether the last Execute
''' failed and why.
''' </summary>
Public Class ComandoSQL

    Private m_Conn As SqlClient.SqlConnection
    Private m_TimeOut As Integer

    Public Falhou As Boolean
    Public Mensagem As String = ""

    Public Sub New(ByVal Conn As SqlClient.SqlConnection, ByVal TimeOut As Integer)
        m_Conn = Conn
        m_TimeOut = TimeOut
    End Sub

    ''' <summary>
    ''' Returns the number of rows the statement affected, or 0 when it failed.
    ''' </summary>
    Public Function Execute(ByVal SQL As String) As Integer
        Falhou = False
        Mensagem = ""
        Try
            Dim Cmd As SqlClient.SqlCommand = m_Conn.CreateCommand()
            Cmd.CommandText = SQL
            Cmd.CommandTimeout = m_TimeOut
            Return Cmd.ExecuteNonQuery()
        Catch ex As Exception
            Falhou = True
            Mensagem = ex.Message
            Return 0
        End Try
    End Function

End Class
