Public Class Form58
    ' Confirmation asked by Form57.EjecutarRegistros before posting to the bank: Aceptar leaves
    ' BotonPres = "SI" with the bank date in Ventas.FechaE and the operation type in Maestro_SAOPER.CodOper.
    Private Sub Form58_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BotonPres = ""
        Label1.Text = "Banco: " & Bancos.CodBanc & " " & Bancos.DesBanc
        If FormasPagos.TipoTabla = "VENTAS" Then
            Label2.Text = "Cuenta: " & Bancos.CodCtaCr & " " & Bancos.DesCtaCr
        Else
            Label2.Text = "Cuenta: " & Bancos.CodCtaDb & " " & Bancos.DesCtaDb
        End If
        DateTimePicker1.Value = Now
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Seleccion = ""
        BotonPres = "Tipos de Operación"
        FiltroBusq = TextBox1.Text
        Form32.ShowDialog()
        Form32.Close()
        If Seleccion <> "" Then
            Dim Oper() As String = Split(Seleccion, "|")
            TextBox1.Text = Oper(0)
            Label5.Text = Oper(1)
        End If
        Seleccion = ""
        BotonPres = ""
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TextBox1.Text = "" Then
            MsgBox("Debe seleccionar el tipo de operación", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Ventas.FechaE = Format(DateTimePicker1.Value, "yyyyMMdd")
        Maestro_SAOPER.CodOper = TextBox1.Text
        BotonPres = "SI"
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        BotonPres = ""
        Me.Close()
    End Sub
End Class
