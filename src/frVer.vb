''' <summary>
''' Shows a SAF-T file's XML, read-only.
''' </summary>
Public Class frVer
    Inherits System.Windows.Forms.Form

    Friend WithEvents Texto As New TextBox

    Public Sub New()
        Me.Text = "Ficheiro SAF-T"
        Me.ClientSize = New System.Drawing.Size(760, 520)
        Texto.Multiline = True
        Texto.ReadOnly = True
        Texto.ScrollBars = ScrollBars.Both
        Texto.WordWrap = False
        Texto.Dock = DockStyle.Fill
        Me.Controls.Add(Texto)
    End Sub

    Public Sub Mostrar(ByVal Ficheiro As String)
        Me.Text = Ficheiro
        ' ReadAllText throws when the file can't be read, and the exception reaches the caller
        ' before Show.
        Texto.Text = System.IO.File.ReadAllText(Ficheiro)
        Me.Show()
        ' Caret at the start, nothing selected, after the text is in place.
        Texto.Select(0, 0)
        Me.Activate()
    End Sub

End Class
