''' <summary>
''' Documentos de ventas (module 30): quotes, orders, delivery notes, their returns and held documents.
''' DocumentosVentas.ModificarDocVenta reads TextBox3-9 and DateTimePicker3-6. Questions of module 30:
''' 1 Modificar, 2 Eliminar, 3 Cambiar cliente, 4 Pagar N/E, 5 Eliminar documento en espera.
''' </summary>
Public Class Form48
    Private Sub Form48_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CodMod = "30"
        Autorizado = "2"
        ComboBox1.Items.AddRange(New String() {"", "PRE", "PED", "N/E", "DEV N/E", "ESP"})
        DateTimePicker1.Value = DateSerial(Now.Year, Now.Month, 1)
    End Sub

    Sub CargarDocumentos()
        Dim Desde As String = "", Hasta As String = ""
        If CheckBox1.Checked Then Desde = DateTimePicker1.Value.ToString("yyyyMMdd") : Hasta = DateTimePicker2.Value.ToString("yyyyMMdd")
        EdoCuenta.DataSource = MostrarEdoCuentaClieDV(Trim(TextBox1.Text), ComboBox1.Text, "", "", Trim(TextBox2.Text), Desde, Hasta)
    End Sub

    Function ElegirCliente(Filtro As String) As String
        BotonPres = "Clientes"
        FiltroBusq = Filtro
        Seleccion = ""
        Form32.ShowDialog()
        Form32.Close()
        Return Seleccion
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If ElegirCliente(TextBox1.Text) <> "" Then
            TextBox1.Text = Split(Seleccion, "|")(0)
            Label2.Text = Split(Seleccion, "|")(1)
            CargarDocumentos()
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        CargarDocumentos()
    End Sub

    Private Sub EdoCuenta_SelectionChanged(sender As Object, e As EventArgs) Handles EdoCuenta.SelectionChanged
        Dim Fila As DataGridViewRow = EdoCuenta.CurrentRow
        If Fila Is Nothing Then Exit Sub
        TextBox3.Text = Convert.ToString(Fila.Cells("Document").Value)
        TextBox4.Text = Convert.ToString(Fila.Cells("NumeroD").Value)
        TextBox5.Text = Convert.ToString(Fila.Cells("NroCtrol").Value)
        TextBox6.Text = Convert.ToString(Fila.Cells("CodOper").Value)
        TextBox7.Text = Convert.ToString(Fila.Cells("CodVend").Value)
        TextBox8.Text = Convert.ToString(Fila.Cells("CodUsua").Value)
        TextBox9.Text = Convert.ToString(Fila.Cells("OrdenC").Value)
        If IsDate(Fila.Cells("FechaE").Value) Then DateTimePicker3.Value = Fila.Cells("FechaE").Value : DateTimePicker5.Value = Fila.Cells("FechaE").Value
        If IsDate(Fila.Cells("FechaV").Value) Then DateTimePicker4.Value = Fila.Cells("FechaV").Value : DateTimePicker6.Value = Fila.Cells("FechaV").Value
    End Sub

    ''' <summary>True when a row is current and question CodPre of module 30 answers "Si"; shows the refusal otherwise.</summary>
    Function Permiso(CodPre As Integer) As Boolean
        If EdoCuenta.CurrentRow Is Nothing Then Return False
        Dim Resp As String = RespPreguntaOtros(CodPre)
        If Resp = "Si" Then
            Autorizado = "2"
            Return True
        ElseIf Resp = "No" And Autorizado = "0" Then
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
        Else
            MsgBox("No tiene permiso para esta operación", MsgBoxStyle.Critical)
        End If
        Autorizado = "2"
        Return False
    End Function

    Function TipoActual() As String
        If EdoCuenta.CurrentRow Is Nothing Then Return ""
        Return Convert.ToString(EdoCuenta.CurrentRow.Cells("TipoDoc").Value)
    End Function

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If Permiso(1) Then
            ModificarDocVenta(EdoCuenta)
            CargarDocumentos()
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim Fila As DataGridViewRow = EdoCuenta.CurrentRow
        If Permiso(If(TipoActual() = "ESP", 5, 2)) Then
            If MsgBox("¿Eliminar " & Convert.ToString(Fila.Cells("Document").Value) & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If TipoActual() = "ESP" Then BorrarDocEsperaSAFACT(Convert.ToString(Fila.Cells("NumeroD").Value), Convert.ToString(Fila.Cells("TipoFac").Value)) Else BorrarDocumentoVentas(EdoCuenta)
                CargarDocumentos()
            End If
        End If
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If Permiso(3) Then
            If ElegirCliente("") <> "" Then
                CambiarClienteDocVentas(Split(Seleccion, "|")(0), EdoCuenta)
                CargarDocumentos()
            End If
        End If
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If EdoCuenta.CurrentRow IsNot Nothing And TipoActual() <> "N/E" Then
            MsgBox("Solo se pagan notas de entrega", MsgBoxStyle.Exclamation)
        ElseIf Permiso(4) Then
            PagarNotasEntregas(EdoCuenta)
            CargarDocumentos()
        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim Fila As DataGridViewRow = EdoCuenta.CurrentRow
        If Fila Is Nothing Then Exit Sub
        Dim Titulo As String = ""
        Select Case TipoActual()
            Case "PRE" : Titulo = "Presupuesto"
            Case "PED" : Titulo = "Pedido de clientes"
            Case "N/E" : Titulo = "Nota de entrega a cliente"
            Case "DEV N/E" : Titulo = "Devolución nota de entrega cliente"
            Case Else : Titulo = "Factura en espera"
        End Select
        RepNombre = ReportName(Titulo)
        RepNumeroD = Convert.ToString(Fila.Cells("NumeroD").Value)
        RepNroUnico = Convert.ToString(Fila.Cells("NroUnico").Value)
        RepTipoFac = Convert.ToString(Fila.Cells("TipoFac").Value)
        RepTipoCxC = ""
        RepTipoCom = ""
        RepTipoCxP = ""
        CodProvClie = Convert.ToString(Fila.Cells("CodClie").Value)
        RepEmail = VerCampoClientes(CodProvClie, "Email")
        FiltroBusq2 = "Clientes"
        ReportesTip1.ShowDialog()
        ReportesTip1.Close()
    End Sub

    Private Sub Form48_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Form5.Show()
    End Sub
End Class
