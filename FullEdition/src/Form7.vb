Imports System.ComponentModel
''' <summary>
''' Supplier statement (module 8 "Compras CXP"). The grid EdoCuenta and the edit boxes are read by
''' the Borrar*/Modificar* subs of module Compras, which correct the selected documents and then
''' recalculate the balances themselves (ActualizarSaldosCXP), so this form only refreshes.
''' Questions of module 8: 1 delete, 2 modify, 3 change supplier; the working-month rule asks 4 for
''' documents of the working month and 5 for documents of other months.
''' </summary>
Public Class Form7

    Private Sub Form7_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CodMod = "8"
        Autorizado = "2"
        ComboBox1.SelectedIndex = 0
        ' The unused withholdings come from a view of the Venezuelan package (as Form5.FiltrarPais).
        Button11.Visible = PaisAct = "Venezuela"
    End Sub

    Sub MostrarEdoCuenta()
        Dim Desde As String = ""
        Dim Hasta As String = ""
        ' The dates filter only when "Desde" is checked; yyyyMMdd is read alike by any server setting.
        If CheckBox1.Checked Then
            Desde = DateTimePicker1.Value.ToString("yyyyMMdd")
            Hasta = DateTimePicker2.Value.ToString("yyyyMMdd")
        End If
        Label2.Text = If(TextBox1.Text = "", "", VerCampoProveedor(TextBox1.Text, "Descrip"))
        ' The view has no NumeroR column, so that filter stays empty.
        EdoCuenta.DataSource = MostrarEdoCuentaProv(TextBox1.Text, ComboBox1.Text, "", "", TextBox2.Text, Desde, Hasta)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Datos() As String = Elegir("Proveedores")
        If Datos IsNot Nothing Then
            TextBox1.Text = Datos(0)
            MostrarEdoCuenta()
        End If
    End Sub

    ''' <summary>Opens Form32 on the given list; returns "code|descr" split, or Nothing on cancel.</summary>
    Function Elegir(ByVal Lista As String) As String()
        Seleccion = ""
        BotonPres = Lista
        Form32.ShowDialog()
        Form32.Close()
        BotonPres = ""
        If Seleccion = "" Then Return Nothing
        Return Split(Seleccion, "|")
    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        MostrarEdoCuenta()
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress, TextBox2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            MostrarEdoCuenta()
        End If
    End Sub

    ''' <summary>The edit boxes follow the current row; FechaE pairs with pickers 3+6, FechaI with 4+5.</summary>
    Private Sub EdoCuenta_CurrentCellChanged(sender As Object, e As EventArgs) Handles EdoCuenta.CurrentCellChanged
        Dim Fila As DataGridViewRow = EdoCuenta.CurrentRow
        If Fila Is Nothing Then Exit Sub
        TextBox3.Text = CStr(Fila.Cells("Document").FormattedValue)
        TextBox4.Text = CStr(Fila.Cells("NumeroD").FormattedValue)
        TextBox5.Text = CStr(Fila.Cells("NroCtrol").FormattedValue)
        TextBox6.Text = CStr(Fila.Cells("OrdenC").FormattedValue)
        TextBox7.Text = CStr(Fila.Cells("CodOper").FormattedValue)
        TextBox8.Text = CStr(Fila.Cells("CodUsua").FormattedValue)
        TextBox9.Text = CStr(Fila.Cells("TipoTraE").FormattedValue)
        Label15.Text = VerTiposCompra(TextBox9.Text)
        Dim FechaE As Object = Fila.Cells("FechaE").Value
        Dim FechaI As Object = Fila.Cells("FechaI").Value
        If IsDate(FechaE) Then DateTimePicker3.Value = CDate(FechaE) : DateTimePicker6.Value = CDate(FechaE)
        If Not IsDate(FechaI) Then FechaI = FechaE
        If IsDate(FechaI) Then DateTimePicker4.Value = CDate(FechaI) : DateTimePicker5.Value = CDate(FechaI)
    End Sub

    Private Sub TextBox7_DoubleClick(sender As Object, e As EventArgs) Handles TextBox7.DoubleClick
        Dim Datos() As String = Elegir("Tipos de Operación")
        If Datos IsNot Nothing Then TextBox7.Text = Datos(0)
    End Sub

    Private Sub TextBox9_DoubleClick(sender As Object, e As EventArgs) Handles TextBox9.DoubleClick
        Dim Datos() As String = Elegir("Tipos de Compra")
        If Datos IsNot Nothing Then TextBox9.Text = Datos(0) : Label15.Text = VerTiposCompra(TextBox9.Text)
    End Sub

    ''' <summary>
    ''' The correction that module Compras holds for an action ("Eliminar"/"Modificar") on a
    ''' document type of the view; Nothing when there is none (AJU, OTR).
    ''' </summary>
    Function SubCorreccion(ByVal Accion As String, ByVal TipoDoc As String) As Action
        Select Case Accion & " " & TipoDoc
            Case "Eliminar FAC" : Return AddressOf BorrarCompra
            Case "Eliminar DEV" : Return AddressOf BorrarDevCompra
            Case "Eliminar PAG" : Return AddressOf BorrarPag
            Case "Eliminar RetIVA" : Return AddressOf BorrarRetenIvaCompra
            Case "Eliminar RetISLR" : Return AddressOf BorrarRetenISLRCompra
            Case "Eliminar ADE" : Return AddressOf BorrarADECompra
            Case "Eliminar N/C" : Return AddressOf BorrarNotaCreditoCompra
            Case "Eliminar GIR" : Return AddressOf BorrarGiroCompra
            Case "Eliminar CUO" : Return AddressOf BorrarCuotaCompra
            Case "Eliminar N/D ADM" : Return AddressOf BorrarNotaDebitoCompraAmin
            Case "Eliminar N/D DEV" : Return AddressOf BorrarNotaDebitoCompraDev
            Case "Modificar FAC" : Return AddressOf ModificarFacCompra
            Case "Modificar DEV" : Return AddressOf ModificarDEVCompra
            Case "Modificar PAG" : Return AddressOf ModificarPagCompra
            Case "Modificar RetIVA" : Return AddressOf ModificarRetIVACompra
            Case "Modificar RetISLR" : Return AddressOf ModificarRetISLRCompra
            Case "Modificar ADE" : Return AddressOf ModificarAdeCompra
            Case "Modificar N/C" : Return AddressOf ModificarNotaCreditoCompra
            Case "Modificar GIR" : Return AddressOf ModificarGiroCompra
            Case "Modificar CUO" : Return AddressOf ModificarCuotaCompra
            Case "Modificar N/D ADM", "Modificar N/D DEV" : Return AddressOf ModificarNotaDebitoCompra
        End Select
        Return Nothing
    End Function


    Sub Corregir(ByVal Accion As String, ByVal Pregunta As Integer)
        Dim Fila As DataGridViewRow = EdoCuenta.CurrentRow
        If Fila Is Nothing Then Exit Sub
        Dim Correccion As Action = SubCorreccion(Accion, CStr(Fila.Cells("TipoDoc").Value))
        If Correccion Is Nothing Then
            MsgBox("Este tipo de documento no se puede " & LCase(Accion), MsgBoxStyle.Exclamation)
        ElseIf PermitidoDocumentos(EdoCuenta, Pregunta, LCase(Accion) & " documentos") Then
            If Accion = "Eliminar" AndAlso MsgBox("¿Eliminar los documentos seleccionados?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
            Correccion()
            MostrarEdoCuenta()
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Corregir("Eliminar", 1)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Corregir("Modificar", 2)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim Fila As DataGridViewRow = EdoCuenta.CurrentRow
        If Fila Is Nothing OrElse Not PermitidoDocumentos(EdoCuenta, 3, "cambiar el proveedor de documentos") Then Exit Sub
        Dim Datos() As String = Elegir("Proveedores")
        If Datos IsNot Nothing Then
            CambiarProveedor(CStr(Fila.Cells("CodProv").Value), Datos(0), CStr(Fila.Cells("NumeroD").Value))
            MostrarEdoCuenta()
        End If
    End Sub

    ''' <summary>Report title of each type, as DocumentosCompra.MostrarSAACXP names them in SSFMTS.</summary>
    Function TituloReporte(ByVal TipoDoc As String) As String
        Select Case TipoDoc
            Case "FAC" : Return "Compra"
            Case "DEV" : Return "Devolución de compra"
            Case "RetIVA" : Return "Retención de I.V.A."
            Case "RetISLR" : Return "Retención de impuesto"
            Case "N/C" : Return "Nota de crédito proveedores"
            Case "PAG", "ADE", "N/D ADM", "N/D DEV" : Return "Nota de débito proveedores"
        End Select
        Return ""
    End Function

    ''' <summary>Print, PDF, e-mail or WhatsApp of the current document through ReportesTip1.</summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim Fila As DataGridViewRow = EdoCuenta.CurrentRow
        If Fila Is Nothing Then Exit Sub
        Dim TipoDoc As String = CStr(Fila.Cells("TipoDoc").Value)
        RepNombre = If(TituloReporte(TipoDoc) = "", "", ReportName(TituloReporte(TipoDoc)))
        If RepNombre = "" Then
            MsgBox("No hay formato de reporte para este tipo de documento", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' In DEV rows (SACOMP) the view's TipoCxP column holds the TipoCom.
        RepTipoCxP = If(TipoDoc = "DEV", "", CStr(Fila.Cells("TipoCxP").FormattedValue))
        RepTipoCom = If(TipoDoc = "DEV", CStr(Fila.Cells("TipoCxP").FormattedValue), "")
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

    ''' <summary>Supplier reports; they start from the chosen supplier (RepCodProv/RepDescrip).</summary>
    Sub ReporteProveedor(ByVal Nombre As String, ByVal Reporte As Form)
        RepCodProv = TextBox1.Text
        RepDescrip = Label2.Text
        RepNombre = Nombre
        Reporte.ShowDialog()
        Reporte.Close()
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ReporteProveedor("Saldos de Proveedores", ReportesTip3)
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ReporteProveedor("Estado de Cuenta de Proveedores", ReportesTip4)
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        ReporteProveedor("Listado de Proveedores", ReportesTip5)
    End Sub

    ''' <summary>Unused purchase withholding numbers (Compras.MostrarCorrelFalt), on request.</summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim Faltantes As DataTable = MostrarCorrelFalt()
        If Faltantes Is Nothing Then Exit Sub
        MsgBox("Retenciones sin usar: " & String.Join(", ", Faltantes.Rows.Cast(Of DataRow).Select(Function(R) R("NumeroD").ToString)), MsgBoxStyle.Information)
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Me.Close()
    End Sub

    Private Sub Form7_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        Form5.Show()
    End Sub
End Class
