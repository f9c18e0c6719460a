Public Class Form45
    Private Sub Form45_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CodMod = "29"
        Autorizado = "2"
        ComboBox1.Items.AddRange({"No", "Sí"})
        ComboBox2.Items.AddRange({"No", "Sí"})
        For Each Combo As ComboBox In {ComboBox3, ComboBox4, ComboBox5}
            Dim Ops As New DataTable
            Ops.Columns.Add("Valor") : Ops.Columns.Add("Descrip")
            Ops.Rows.Add("x", "Multiplicar (x)") : Ops.Rows.Add("/", "Dividir (/)")
            Combo.DisplayMember = "Descrip"
            Combo.ValueMember = "Valor"
            Combo.DataSource = Ops
        Next
        Dim Conf As DataTable = MostrarSACONF()
        If Conf IsNot Nothing AndAlso Conf.Rows.Count > 0 Then
            With Conf.Rows(0)
                TextBox1.Text = .Item("Factor").ToString
                TextBox3.Text = .Item("FactorM").ToString
                TextBox2.Text = .Item("SimbFac").ToString
                ComboBox1.SelectedIndex = If(Val(.Item("EsMoneda").ToString) = 1, 1, 0)
                ComboBox2.SelectedIndex = If(Val(.Item("UsaFactorM").ToString) = 1, 1, 0)
            End With
        End If
        Monedas.DataSource = MostrarMonedasInstPagos("", "")
        For Each Col As DataGridViewColumn In Monedas.Columns
            Col.Visible = Col.Name = "CodTarj" Or Col.Name = "Descrip" Or Col.Name = "Monto"
            Col.ReadOnly = Col.Name <> "Monto"
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Monedas.EndEdit()
        Dim Resp As String = RespPreguntaOtros(1)
        If Resp = "Si" Then
            Autorizado = "2"
            ModificarConfgFactor()
            ModificarMonedasFactor(Monedas)
            MsgBox("Factor actualizado", MsgBoxStyle.Information)
        ElseIf Resp = "No" And Autorizado = "0" Then
            Autorizado = "2"
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
        Else
            MsgBox("No tiene permiso para cambiar el factor", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Form60.ShowDialog()
        Form60.Close()
    End Sub

    Private Sub Form45_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
        Form5.Show()
    End Sub
End Class
