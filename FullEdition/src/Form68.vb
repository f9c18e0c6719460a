Public Class Form68
    ' WhatsApp API settings (FullConfWhatsApp row 1); the token is stored encrypted, as the report
    ' forms decrypt it.
    Private Sub Form68_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Combos() As ComboBox = {ComboBox1, ComboBox2, ComboBox3, ComboBox4, ComboBox5}
        For Each Combo As ComboBox In Combos
            Combo.DisplayMember = "Descrip"
            Combo.ValueMember = "ID"
            Combo.DataSource = Mostrar_Parametros_WhatsApp()
        Next
        Dim Conf As DataTable = Mostrar_Conf_WhatsApp()
        If Conf IsNot Nothing AndAlso Conf.Rows.Count > 0 Then
            With Conf.Rows(0)
                TextBox1.Text = .Item("ApiPhone").ToString
                TextBox2.Text = Desencriptar(.Item("ApiToken").ToString)
                TextBox3.Text = .Item("ApiPlant").ToString
                For I = 0 To 4
                    Combos(I).SelectedValue = .Item("ApiParam" & (I + 1)).ToString
                Next
                CheckBox1.Checked = .Item("Activo").ToString = "1"
            End With
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Mens As String = Modificar_Conf_WhatsApp(TextBox1.Text, Encriptar(TextBox2.Text), TextBox3.Text, ComboBox1.SelectedValue, ComboBox2.SelectedValue,
                                                     ComboBox3.SelectedValue, ComboBox4.SelectedValue, ComboBox5.SelectedValue, If(CheckBox1.Checked, 1, 0))
        If Mens = "" Then MsgBox("Configuración de WhatsApp guardada", MsgBoxStyle.Information) Else MsgBox(Mens, MsgBoxStyle.Exclamation)
    End Sub

    Private Sub Form68_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
        Form5.Show()
    End Sub
End Class
