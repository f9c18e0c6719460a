''' <summary>Shows the taxpayer that Consultar_RNC left in API_RNC_DET; Aceptar returns "RNC|Nombre" in Seleccion.</summary>
Public Class Form38
    Private Sub Form38_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Seleccion = ""
        With API_RNC_DET
            Label2.Text = String.Join(vbNewLine, { .RNC, .NOMBRE_SOCIAL, .NOMBRE_COMERCIAL, .ACT_ECONOMICA, .FECHA_REG, .ESTADO, .TIPO_PAGO, .STATUS, .TIPO_CONS, .RESP_ASIG})
        End With
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Seleccion = API_RNC_DET.RNC & "|" & API_RNC_DET.NOMBRE_SOCIAL
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Seleccion = ""
        Me.Close()
    End Sub
End Class
