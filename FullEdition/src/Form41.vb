''' <summary>
''' List picker of Form40 and Form56. BotonPres chooses the list; Aceptar returns "code|descr" in Seleccion
''' ("FieldName|Prefijo|ValueInt" for Correlativos), clears BotonPres and closes; Cancelar returns "".
''' </summary>
Public Class Form41
    Private Sub Form41_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Seleccion = ""
        Label1.Text = BotonPres
        TextBox1.Text = ""
        Filtrar()
        TextBox1.Focus()
    End Sub

    Sub Filtrar()
        Dim Filtro As String = Trim(TextBox1.Text)
        Select Case BotonPres
            Case "Zonas" : DataGridView1.DataSource = MostrarZonas(Filtro)
            Case "Convenios" : DataGridView1.DataSource = If(Filtro = "", MostrarConvenios(), FiltrarConvenios(Filtro))
            Case "Vendedores" : DataGridView1.DataSource = MostrarVendedores(Filtro)
            Case "Clientes" : DataGridView1.DataSource = MostrarClientes("", Filtro)
            Case "Correlativos" : DataGridView1.DataSource = MostrarSACORRELSIS(Filtro)
        End Select
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        Filtrar()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click, DataGridView1.DoubleClick
        Dim Fila As DataGridViewRow = DataGridView1.CurrentRow
        If Fila Is Nothing Then Exit Sub
        Select Case BotonPres
            Case "Zonas" : Seleccion = Fila.Cells("CodZona").Value & "|" & Fila.Cells("Descrip").Value
            Case "Convenios" : Seleccion = Fila.Cells("CodConv").Value & "|" & Fila.Cells("Descrip").Value
            Case "Vendedores" : Seleccion = Fila.Cells("CodVend").Value & "|" & Fila.Cells("Descrip").Value
            Case "Clientes" : Seleccion = Fila.Cells("CodClie").Value & "|" & Fila.Cells("Descrip").Value
            Case "Correlativos" : Seleccion = Fila.Cells("FieldName").Value & "|" & Fila.Cells("Prefijo").Value & "|" & Fila.Cells("ValueInt").Value
        End Select
        BotonPres = ""
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Seleccion = ""
        BotonPres = ""
        Me.Close()
    End Sub
End Class
