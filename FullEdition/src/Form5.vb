Public Class Form5
    ' Main menu: one entry per module of Permisologia.InsertarModulos, each checked with
    ' MostraPermisosMod; the module forms bring the menu back (Form5.Show) when they close.

    Private Sub Form5_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Entrada(MenuCompras, "Compras CXP", 8, Sub() Abrir(Form7))
        Entrada(MenuCompras, "Documentos de Compras", 9, Sub() Abrir(Form17))
        Entrada(MenuCompras, "Proveedores", 27, Sub() Abrir(Form42))
        Entrada(MenuVentas, "Ventas CXC", 10, Sub() Abrir(Form9))
        Entrada(MenuVentas, "Formas de Pago", 11, Sub() Abrir(Form10))
        Entrada(MenuVentas, "Clientes", 26, Sub() Abrir(Form40))
        Entrada(MenuVentas, "Documentos de Ventas", 30, Sub() Abrir(Form48))
        Entrada(MenuVentas, "Turnos Annual Res-Pos", 36, Sub() Abrir(Form67))
        Entrada(MenuConfig, "Correlativos", 12, Sub() Abrir(Form63))
        Entrada(MenuConfig, "Mes de Trabajo", 13, Sub() Abrir(Form14))
        Entrada(MenuConfig, "Auditoria", 14, Sub() AbrirAuditoria())
        Entrada(MenuConfig, "Respaldos", 15, Sub() Abrir(Form16))
        Entrada(MenuConfig, "Correo de la empresa", 28, Sub() Abrir(Form64))
        Entrada(MenuConfig, "Configuración WhatsApp", 28, Sub() Abrir(Form68))
        Entrada(MenuConfig, "Factor", 29, Sub() Abrir(Form45))
        Entrada(MenuConfig, "Imágenes de la empresa", 32, Sub() Abrir(Form65))
        Entrada(MenuConfig, "Rutas de reportes", 33, Sub() Abrir(Form66))
        Entrada(MenuConfig, "Redes sociales", 3, Sub() Abrir(Form29))
        Entrada(MenuBancos, "Conciliaciones", 16, Sub() Abrir(Form24))
        Entrada(MenuBancos, "Registro de Formas de Pago", 37, Sub() Abrir(Form57))
        Entrada(MenuUsuarios, "Usuarios y Roles", 5, Sub() Abrir(Form22))
        Entrada(MenuImpuestos, "IVA", 20, Sub() Abrir(Form34))
        Entrada(MenuImpuestos, "ISLR", 21, Sub() Abrir(Form25))
        Entrada(MenuImpuestos, "Impuestos RD (DGII)", 19, Sub() Abrir(Form31))
        Entrada(MenuImpuestos, "Consultar RNC", 31, Sub() ConsultarRNC())
        Entrada(MenuSistema, "Conexiones", 6, Sub() Abrir(Form3))
        MenuSistema.DropDownItems.Add("Salir", Nothing, Sub() Me.Close())
        FiltrarPais()
    End Sub

    Sub Entrada(Menu As ToolStripMenuItem, Texto As String, CodMod_F As Integer, Accion As Action)
        Dim Item As New ToolStripMenuItem(Texto) With {.Tag = CodMod_F}
        AddHandler Item.Click,
            Sub()
                If Permisologia.MostraPermisosMod(My.Settings.CodUsua, CodMod_F) = "1" Then
                    Accion()
                Else
                    MsgBox("Permiso no autorizado a este modulo consulte a su Supervisor", vbCritical)
                End If
            End Sub
        Menu.DropDownItems.Add(Item)
    End Sub

    ''' <summary>Hides the caller (the menu or a submenu) and shows Hijo; when Hijo closes the menu comes back.</summary>
    Public Sub Abrir(Hijo As Form, Optional Submenu As Form = Nothing)
        Dim Padre As Form = If(Submenu, Me)
        Padre.Hide()
        AddHandler Hijo.FormClosed,
            Sub()
                If Padre.IsDisposed Then Exit Sub
                If Padre Is Me Then Me.Show() Else Padre.Close()
            End Sub
        Hijo.Show()
    End Sub

    Sub AbrirAuditoria()
        Reportes.RepNombre = "Auditoria"
        Reportes.Descripcion = "Auditoria"
        Reportes.RepNumeroD_D = ""
        Reportes.RepNumeroD_H = ""
        Abrir(ReportesTip2)
    End Sub

    Sub ConsultarRNC()
        Dim Ruta As String = IO.Path.Combine(Application.StartupPath, "ConsultaRNC.exe")
        If IO.File.Exists(Ruta) Then
            Process.Start(Ruta)
        Else
            MsgBox("ConsultaRNC no se encuentra instalado en la raiz!!!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>Country filter of Form19's module tree; also refreshes company, user and logo.</summary>
    Private Sub Form5_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then FiltrarPais()
    End Sub

    Sub FiltrarPais()
        For Each Item As ToolStripItem In MenuImpuestos.DropDownItems
            Select Case CInt(Item.Tag)
                Case 19, 31
                    Item.Available = PaisAct <> "Venezuela"
                Case 20, 21
                    Item.Available = PaisAct = "Venezuela"
            End Select
        Next
        Label1.Text = My.Settings.EmpAct & "   Usuario: " & My.Settings.DesUsua
        PictureBox1.Image = ImagEmp
    End Sub

    Private Sub Form5_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Form1 (hidden) is the main form: closing it ends the program.
        Form1.Close()
    End Sub
End Class
