''' <summary>
''' Estado de cuenta de clientes (module 10). The Borrar*, Modificar*, Anular* and LiberarFacturaNC subs of
''' Ventas read EdoCuenta, Panel1 and the edit boxes of this form. Questions of module 10: 1/2 Eliminar,
''' 3/4 Modificar, 5/6 Anular (the first for a document of the working month, the second for any other month,
''' as RespPreguntaMesCurso asks), 7 Liberar factura.
''' </summary>
Public Class Form9
    Private Sub Form9_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CodMod = "10"
        Autorizado = "2"
        ComboBox1.Items.AddRange(New String() {"", "FAC", "PAG", "vPAG", "N/C DEV", "N/C ADM", "RetISLR VTA", "RetISLR", "RetIVA",
                                               "DevRetIVA", "N/D", "AJU", "ADE", "CUO", "GIR", "DEV", "OTR"})
        DateTimePicker1.Value = DateSerial(Now.Year, Now.Month, 1)
        With ComboBox2
            .DataSource = MostrarTipoAnulaciones()
            .ValueMember = "TipoAnul"
            .DisplayMember = "Descrip"
        End With
    End Sub

    Sub CargarEdoCuenta()
        Dim Desde As String = "", Hasta As String = ""
        If CheckBox1.Checked Then Desde = DateTimePicker1.Value.ToString("yyyyMMdd") : Hasta = DateTimePicker2.Value.ToString("yyyyMMdd")
        EdoCuenta.DataSource = MostrarEdoCuentaClie(Trim(TextBox1.Text), ComboBox1.Text, "", "", Trim(TextBox2.Text), Desde, Hasta)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        BotonPres = "Clientes"
        FiltroBusq = TextBox1.Text
        Seleccion = ""
        Form32.ShowDialog()
        Form32.Close()
        If Seleccion <> "" Then
            Dim Datos As String() = Split(Seleccion, "|")
            TextBox1.Text = Datos(0)
            Label2.Text = Datos(1)
            CargarEdoCuenta()
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        CargarEdoCuenta()
    End Sub

    Private Sub EdoCuenta_SelectionChanged(sender As Object, e As EventArgs) Handles EdoCuenta.SelectionChanged
        Dim Fila As DataGridViewRow = EdoCuenta.CurrentRow
        If Fila Is Nothing Then Exit Sub
        TextBox3.Text = Convert.ToString(Fila.Cells("Document").Value)
        TextBox4.Text = Convert.ToString(Fila.Cells("NumeroD").Value)
        TextBox5.Text = Convert.ToString(Fila.Cells("NroCtrol").Value)
        TextBox6.Text = Convert.ToString(Fila.Cells("OrdenC").Value)
        TextBox7.Text = Convert.ToString(Fila.Cells("CodOper").Value)
        TextBox8.Text = Convert.ToString(Fila.Cells("CodVend").Value)
        TextBox9.Text = Convert.ToString(Fila.Cells("CodUsua").Value)
        TextBox10.Text = Convert.ToString(Fila.Cells("TipoAnul").Value)
        PonerFecha(Fila.Cells("FechaE").Value, DateTimePicker3, DateTimePicker5)
        PonerFecha(Fila.Cells("FechaI").Value, DateTimePicker4, DateTimePicker6)
        PonerFecha(Fila.Cells("FechaV").Value, DateTimePicker8, DateTimePicker7)
    End Sub

    Sub PonerFecha(Valor As Object, Dia As DateTimePicker, Hora As DateTimePicker)
        If IsDate(Valor) Then Dia.Value = CDate(Valor) : Hora.Value = CDate(Valor)
    End Sub

    Private Sub ComboBox2_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBox2.SelectionChangeCommitted
        TextBox10.Text = Convert.ToString(ComboBox2.SelectedValue)
    End Sub

    Function SubBorrar(Tipo As String) As Action
        Select Case Tipo
            Case "FAC" : Return AddressOf BorrarFacVenta
            Case "DEV" : Return AddressOf BorrarDevVenta
            Case "PAG" : Return AddressOf BorrarPagVenta
            Case "ADE" : Return AddressOf BorrarADEVenta
            Case "N/C ADM" : Return AddressOf BorrarNotaCreditoVentaAdm
            Case "N/C DEV" : Return AddressOf BorrarNotaCreditoVentaDev
            Case "N/D" : Return AddressOf BorrarNotaDebitoVenta
            Case "RetIVA" : Return AddressOf BorrarRetenIvaVenta
            Case "RetISLR" : Return AddressOf BorrarRetenISLRVenta
            Case "CUO" : Return AddressOf BorrarCuoVenta
            Case "GIR" : Return AddressOf BorrarGiroVenta
            Case "AJU" : Return AddressOf BorrarAjusVenta
        End Select
        Return Nothing
    End Function

    Function SubModificar(Tipo As String) As Action
        Select Case Tipo
            Case "FAC" : Return AddressOf ModificarFacVenta
            Case "PAG" : Return AddressOf ModificarPagVenta
            Case "DEV" : Return AddressOf ModificarDEVVenta
            Case "N/C ADM" : Return AddressOf ModificarNotaCreditoAdminVenta
            Case "N/C DEV" : Return AddressOf ModificarNotaCreditoDevVenta
            Case "N/D" : Return AddressOf ModificarNotaDVenta
            Case "RetIVA" : Return AddressOf ModificarRetIVAVenta
            Case "RetISLR" : Return AddressOf ModificarRetISLRVenta
            Case "ADE" : Return AddressOf ModificarAdeVenta
            Case "CUO" : Return AddressOf ModificarCuotasVenta
            Case "GIR" : Return AddressOf ModificarGirosVenta
            Case "AJU" : Return AddressOf ModificarAjustesVenta
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Asks question CodPre (or CodPre + 1 when one of the rows is outside the working month); with Filas
    ''' Nothing it asks RespPreguntaOtros(CodPre). Shows the refusal and returns False unless the answer is "Si".
    ''' </summary>
    Function Permiso(CodPre As Integer, Filas As IEnumerable) As Boolean
        Dim Resp As String
        If Filas Is Nothing Then
            Resp = RespPreguntaOtros(CodPre)
        Else
            Dim Mes As String = My.Settings.MesCurso
            For Each R As DataGridViewRow In Filas
                If Format(R.Cells("FechaE").Value, "yyyyMM") <> My.Settings.MesCurso Then Mes = Format(R.Cells("FechaE").Value, "yyyyMM")
            Next
            Resp = RespPreguntaMesCurso(10, CodPre, Mes)
        End If
        If Resp = "Si" Then
            Autorizado = "2"
            Return True
        ElseIf Autorizado = "0" Then
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
        Else
            MsgBox("No tiene permiso para esta operación", MsgBoxStyle.Critical)
        End If
        Autorizado = "2"
        Return False
    End Function

    ''' <summary>The type of the current row, or "" when there is none or the selected rows mix types.</summary>
    Function TipoSeleccion() As String
        If EdoCuenta.CurrentRow Is Nothing Then Return ""
        Dim Tipo As String = Convert.ToString(EdoCuenta.CurrentRow.Cells("TipoDoc").Value)
        For Each R As DataGridViewRow In EdoCuenta.SelectedRows
            If Convert.ToString(R.Cells("TipoDoc").Value) <> Tipo Then
                MsgBox("Seleccione documentos de un mismo tipo", MsgBoxStyle.Exclamation)
                Return ""
            End If
        Next
        Return Tipo
    End Function

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim Tipo As String = TipoSeleccion()
        If Tipo = "" Then Exit Sub
        Dim Accion As Action = SubBorrar(Tipo)
        If Accion Is Nothing Then
            MsgBox("Los documentos " & Tipo & " no se eliminan desde aquí", MsgBoxStyle.Exclamation)
        ElseIf Permiso(1, EdoCuenta.SelectedRows) Then
            If MsgBox("¿Eliminar " & EdoCuenta.SelectedRows.Count & " documento(s) " & Tipo & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Accion()
                CargarEdoCuenta()
            End If
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim Tipo As String = TipoSeleccion()
        If Tipo = "" Then Exit Sub
        Dim Accion As Action = SubModificar(Tipo)
        If Accion Is Nothing Then
            MsgBox("Los documentos " & Tipo & " no se modifican desde aquí", MsgBoxStyle.Exclamation)
        ElseIf Permiso(3, {EdoCuenta.CurrentRow}) Then
            Accion()
            CargarEdoCuenta()
        End If
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim Tipo As String = TipoSeleccion()
        If Tipo = "" Then Exit Sub
        If Tipo <> "FAC" And Tipo <> "DEV" Then
            MsgBox("Solo se anulan facturas y devoluciones", MsgBoxStyle.Exclamation)
        ElseIf Trim(TextBox10.Text) = "" Then
            MsgBox("Indique el motivo de la anulación", MsgBoxStyle.Exclamation)
        ElseIf Permiso(5, {EdoCuenta.CurrentRow}) Then
            If MsgBox("¿Anular el documento " & Tipo & " " & TextBox4.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If Tipo = "FAC" Then AnularFacVenta(Trim(TextBox10.Text)) Else AnularDevolucion(Trim(TextBox10.Text))
                ActualizarSaldosCXC()
                CargarEdoCuenta()
            End If
        End If
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim Tipo As String = TipoSeleccion()
        If Tipo = "" Then Exit Sub
        If Tipo <> "FAC" Then
            MsgBox("Solo se liberan facturas", MsgBoxStyle.Exclamation)
        ElseIf Permiso(7, Nothing) Then
            LiberarFacturaNC()
            CargarEdoCuenta()
        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim Fila As DataGridViewRow = EdoCuenta.CurrentRow
        If Fila Is Nothing Then Exit Sub
        Dim Titulo As String = ""
        Select Case Convert.ToString(Fila.Cells("TipoDoc").Value)
            Case "FAC" : Titulo = "Factura"
            Case "PAG" : Titulo = "Recibo de ingreso"
            Case "DEV" : Titulo = "Devolución de venta"
            Case "N/D", "CUO", "AJU" : Titulo = "Nota de débito clientes"
            Case "GIR" : Titulo = "Giros de clientes"
            Case Else : Titulo = "Nota de crédito clientes"
        End Select
        RepNombre = ReportName(Titulo)
        RepNumeroD = Convert.ToString(Fila.Cells("NumeroD").Value)
        RepNroUnico = Convert.ToString(Fila.Cells("NroUnico").Value)
        RepTipoCxC = Convert.ToString(Fila.Cells("TipoCxc").Value)
        RepTipoFac = Convert.ToString(Fila.Cells("TipoFac").Value)
        RepTipoCom = ""
        RepTipoCxP = ""
        RepEmail = Convert.ToString(Fila.Cells("Email").Value)
        CodProvClie = Convert.ToString(Fila.Cells("CodClie").Value)
        FiltroBusq2 = "Clientes"
        ReportesTip1.ShowDialog()
        ReportesTip1.Close()
    End Sub

    Private Sub Form9_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Form5.Show()
    End Sub
End Class
