''' <summary>
''' Runs CaricaCartellaDefaultDocfa once when the form loads, and VerificaAggiornamenti on every
''' Button1 click.
''' </summary>
Public Class Form1
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CaricaCartellaDefaultDocfa()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        VerificaAggiornamenti()
    End Sub
End Class
