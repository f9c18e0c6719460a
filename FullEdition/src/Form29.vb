Public Class Form29
    Private Sub Form29_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Redes As DataTable = MostrarRedeSociales()
        If Redes IsNot Nothing AndAlso Redes.Rows.Count > 0 Then
            TextBox1.Text = Redes.Rows(0)("FaceBook").ToString
            TextBox2.Text = Redes.Rows(0)("Instagram").ToString
            TextBox3.Text = Redes.Rows(0)("Twitter").ToString
            TextBox4.Text = Redes.Rows(0)("PagWeb").ToString
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        InsertarRedeSociales()
    End Sub

    Private Sub Form29_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
        Form5.Show()
    End Sub
End Class
