Imports System.ComponentModel
''' <summary>
''' Purchase documents (module 9): quotes, orders, delivery notes, their returns and held documents
''' of SACOMP. The delete/modify/change-supplier subs of module DocumentosCompra read this form's
''' grid and boxes. Questions of module 9: 1 delete, 2 modify, 3 change supplier; the working-month
''' rule asks 4 for documents of the working month and 5 for other months.
''' </summary>
Public Class Form17

    Private Sub Form17_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CodMod = "9"
        Autorizado = "2"
        ComboBox1.SelectedIndex = 0
    End Sub

    Sub MostrarDocumentos()
        Dim Desde As String = ""
        Dim Hasta As String = ""
        If CheckBox1.Checked Then
            Desde = DateTimePicker1.Value.ToString("yyyyMMdd")
            Hasta = DateTimePicker2.Value.ToString("yyyyMMdd")
        End If
        Label2.Text = If(TextBox1.Text = "", "", VerCampoProveedor(TextBox1.Text, "Descrip"))
        ' The view has no NumeroR column, so that filter stays empty.
        EdoCuenta.DataSource = MostrarEdoCuentaProvDC(TextBox1.Text, ComboBox1.Text, "", "", TextBox2.Text, Desde, Hasta)
    End Sub

    Function Elegir(ByVal Lista As String) As String()
        Seleccion = ""
        BotonPres = Lista
        Form32.ShowDialog()
        Form32.Close()
        BotonPres = ""
        If Seleccion = "" Then Return Nothing
        Return Split(Seleccion, "|")
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Datos() As String = Elegir("Proveedores")
        If Datos IsNot Nothing Then
            TextBox1.Text = Datos(0)
            MostrarDocumentos()
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        MostrarDocumentos()
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress, TextBox2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            MostrarDocumentos()
        End If
    End Sub

    ''' <summary>The edit boxes follow the current row; FechaE pairs with pickers 4+5, FechaV with 3+6.</summary>
    Private Sub EdoCuenta_CurrentCellChanged(sender As Object, e As EventArgs) Handles EdoCuenta.CurrentCellChanged
        Dim Fila As DataGridViewRow = EdoCuenta.CurrentRow
        If Fila Is Nothing Then Exit Sub
        TextBox3.Text = CStr(Fila.Cells("Document").FormattedValue)
        TextBox4.Text = CStr(Fila.Cells("NumeroD").FormattedValue)
        TextBox5.Text = CStr(Fila.Cells("NroCtrol").FormattedValue)
        TextBox6.Text = CStr(Fila.Cells("OrdenC").FormattedValue)
        TextBox7.Text = CStr(Fila.Cells("CodOper").FormattedValue)
        TextBox8.Text = CStr(Fila.Cells("CodUsua").FormattedValue)
        Dim FechaE As Object = Fila.Cells("FechaE").Value
        Dim FechaV As Object = Fila.Cells("FechaV").Value
        If IsDate(FechaE) Then DateTimePicker4.Value = CDate(FechaE) : DateTimePicker5.Value = CDate(FechaE)
        If IsDate(FechaV) Then DateTimePicker3.Value = CDate(FechaV) : DateTimePicker6.Value = CDate(FechaV)
    End Sub

    Private Sub TextBox7_DoubleClick(sender As Object, e As EventArgs) Handles TextBox7.DoubleClick
        Dim Datos() As String = Elegir("Tipos de Operación")
        If Datos IsNot Nothing Then TextBox7.Text = Datos(0)
    End Sub

    ''' <summary>The delete sub of module DocumentosCompra for a document type; Nothing for others.</summary>
    Function SubEliminar(ByVal TipoDoc As String) As Action
        Select Case TipoDoc
            Case "COTZ" : Return AddressOf BorrarCotizacion
            Case "O/C" : Return AddressOf BorrarOrdenCompra
            Case "N/E" : Return AddressOf BorrarNotaEntrega
            Case "DEV N/E" : Return AddressOf BorrarDevNotaEntrega
            Case "ESP" : Return AddressOf BorrarEspera
        End Select
        Return Nothing
    End Function

    ''' <summary>BorrarDocEspera takes one document at a time.</summary>
    Sub BorrarEspera()
        For Each Fila As DataGridViewRow In EdoCuenta.SelectedRows
            BorrarDocEspera(CStr(Fila.Cells("NumeroD").Value), CStr(Fila.Cells("CodProv").Value))
        Next
    End Sub


    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim Fila As DataGridViewRow = EdoCuenta.CurrentRow
        If Fila Is Nothing Then Exit Sub
        Dim Borrar As Action = SubEliminar(CStr(Fila.Cells("TipoDoc").Value))
        If Borrar Is Nothing Then
            MsgBox("Este tipo de documento no se puede eliminar", MsgBoxStyle.Exclamation)
        ElseIf PermitidoDocumentos(EdoCuenta, 1, "eliminar documentos") Then
            If MsgBox("¿Eliminar los documentos seleccionados?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
            Borrar()
            MostrarDocumentos()
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If EdoCuenta.CurrentRow IsNot Nothing AndAlso PermitidoDocumentos(EdoCuenta, 2, "modificar documentos") Then
            ModificarDocCompra()
            MostrarDocumentos()
        End If
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim Fila As DataGridViewRow = EdoCuenta.CurrentRow
        If Fila Is Nothing OrElse Not PermitidoDocumentos(EdoCuenta, 3, "cambiar el proveedor de documentos") Then Exit Sub
        Dim Datos() As String = Elegir("Proveedores")
        If Datos IsNot Nothing Then
            CambiarProveedorDocCompras(CStr(Fila.Cells("CodProv").Value), Datos(0), CStr(Fila.Cells("NumeroD").Value), CStr(Fila.Cells("TipoCom").Value))
            MostrarDocumentos()
        End If
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim Fila As DataGridViewRow = EdoCuenta.CurrentRow
        If Fila Is Nothing Then Exit Sub
        Dim Titulo As String = ""
        Select Case CStr(Fila.Cells("TipoDoc").Value)
            Case "COTZ" : Titulo = "Cotizacion a proveedor"
            Case "O/C" : Titulo = "Orden de compra"
            Case "N/E" : Titulo = "Nota de entrega compra"
            Case "DEV N/E" : Titulo = "Devolución nota de entrega compra"
            Case "ESP" : Titulo = "Compra en espera"
        End Select
        RepNombre = If(Titulo = "", "", ReportName(Titulo))
        If RepNombre = "" Then
            MsgBox("No hay formato de reporte para este tipo de documento", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        RepTipoCom = CStr(Fila.Cells("TipoCom").FormattedValue)
        RepTipoCxP = ""
        RepTipoCxC = ""
        RepTipoFac = ""
        RepNumeroD = CStr(Fila.Cells("NumeroD").FormattedValue)
        RepNroUnico = CStr(Fila.Cells("NroUnico").FormattedValue)
        RepCodProv = CStr(Fila.Cells("CodProv").FormattedValue)
        RepCodClie = ""
        CodProvClie = RepCodProv
        RepEmail = VerCampoProveedor(RepCodProv, "Email")
        FiltroBusq2 = "Proveedores"
        ReportesTip1.ShowDialog()
        ReportesTip1.Close()
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Me.Close()
    End Sub

    Private Sub Form17_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        Form5.Show()
    End Sub
End Class
