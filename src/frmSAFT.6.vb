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

End Class
