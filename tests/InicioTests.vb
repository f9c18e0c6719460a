' FullEdition's start: sign-in (Form1), main menu (Form5), connections (Form2/Form3),
' supervisor prompt (Form28) and the Usuarios module.
Imports FullEdition

Public Class InicioTests

    ''' <summary>Stores a user as Form4's Guardar does: its boxes filled, then ModificarInsertRegUser.</summary>
    Friend Shared Sub GuardarUsuario(Cod As String, Clave As String, Optional Nivel As String = "")
        Ambiente.UsarBaseDatos()
        Dim F = FullEdition.My.MyProject.Forms.Form4
        F.TextB_User.Text = Cod
        F.TextB_Nomb.Text = "Usuario " & Cod
        F.TextB_Clav1.Text = Clave
        F.TextB_Clav2.Text = Clave
        F.TextB_Preg1.Text = "Color favorito"
        F.TextB_Preg2.Text = "azul"
        F.TextB_Telf.Text = "0414-555"
        F.CheckBox1.Checked = True
        Usuarios.ModificarInsertRegUser()
        If Nivel <> "" Then Usuarios.ModificarNivelUser(Cod, Nivel)
    End Sub

    ''' <summary>A fresh connections file holding the stand-in, saved as Programar does while Form2 is open.</summary>
    Friend Shared Sub GuardarConexion()
        Ambiente.UsarBaseDatos()
        Ambiente.Sql("INSERT INTO SACONF(CodSucu, NroSerial, IdVersion) SELECT '00000', 'S-1', 9000601 WHERE NOT EXISTS (SELECT 1 FROM SACONF)")
        If File.Exists(Conex.Dir_ConexApp) Then File.Delete(Conex.Dir_ConexApp)
        Conex.CrearDirectorioConexiones()
        Dim F2 = FullEdition.My.MyProject.Forms.Form2
        F2.Show()
        F2.TextBox1.Text = "127.0.0.1," & Ambiente.PuertoSQL
        F2.TextBox2.Text = "EMPRESA"
        F2.TextBox3.Text = "sa"
        F2.TextBox4.Text = "sa"
        F2.TextBox5.Text = "Empresa Inicio"
        F2.ComboBox1.Text = "República Dominicana"
        Conex.InsertarRegConex()
        F2.Close()
    End Sub

    <Fact>
    Public Sub Instalacion_crea_sus_objetos_y_la_actualizacion_los_deja_funcionando()
        ' The fixture installed the program twice on the accounting system's database (Venezuela, then, as an update,
        ' República Dominicana): no box was shown, and what each run created answers.
        Ambiente.UsarBaseDatos()
        Assert.Empty(Ambiente.Instalacion)
        Assert.Equal(1, Ambiente.Tabla("SELECT * FROM sysdatabases WHERE name='FULLEDITION'").Rows.Count)
        Dim Objetos = Ambiente.Tabla("SELECT name FROM sysobjects").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToList()
        Assert.Superset(New HashSet(Of String)({"FullMod", "FullPerMod", "VW_ADM_SAACXC_SOLDANEX_FE", "VW_ADM_607_SOLDANEX_FE", "SP_FULLPERMOD", "FN_SoloNum_SOLDANEX", "TR_ADM_PAGOCERO_SOLDANEX_FE"}, StringComparer.OrdinalIgnoreCase), New HashSet(Of String)(Objetos, StringComparer.OrdinalIgnoreCase))
        ' The receivables view reads a new invoice; the trigger removes a payment of 0 as soon as it is written.
        Ambiente.Sql("INSERT INTO SAACXC (CodClie,TipoCxc,NumeroD,FechaE,Monto,MontoNeto,Saldo) VALUES ('INSC1',10,'INSF1',@p0,100,100,100)", Now)
        Ambiente.Sql("INSERT INTO SAACXC (CodClie,TipoCxc,NumeroD,FechaE,Monto,MontoNeto,Saldo) VALUES ('INSC1',41,'INSP1',@p0,0,0,0)", Now)
        Dim Vista = Ambiente.Tabla("SELECT TipoDoc, Saldo FROM VW_ADM_SAACXC_SOLDANEX_FE WHERE CodClie='INSC1'")
        Assert.Equal(1, Vista.Rows.Count)
        Assert.Equal("FAC", Vista.Rows(0)("TipoDoc"))
        Assert.Equal("0123", Ambiente.Tabla("SELECT dbo.FN_SoloNum_SOLDANEX('B01-2x3') N").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub Usuario_guardado_se_lee_en_Form4_y_firma_en_Form1()
        GuardarUsuario("INI1", "clave1")
        ' Where Form4 reads them back (0-based SData3[174], SData1[32] = first letters of the password; SData3[156] "0" = active).
        Dim R = Ambiente.Tabla("SELECT SUBSTRING(SData3,175,1) || SUBSTRING(SData1,33,1) || SUBSTRING(SData3,157,1) FROM SSUSRS WHERE CodUsua='INI1'")
        Assert.Equal("cl0", R.Rows(0)(0))
        ' Form4 reads the user back from the grid row (SData packing, inactive flag inverted into CheckBox1).
        Dim F4 = FullEdition.My.MyProject.Forms.Form4
        F4.Show()
        F4.TextBox1.Text = "INI1"
        F4.FiltrarUsuarios()
        F4.DataUser.CurrentCell = F4.DataUser.Rows(0).Cells(0)
        Assert.Equal({"INI1", "clave1", "Color favorito", "azul"}, {F4.TextB_User.Text, F4.TextB_Clav1.Text, F4.TextB_Preg1.Text, F4.TextB_Preg2.Text})
        Assert.True(F4.CheckBox1.Checked)
        F4.Hide()

        Ambiente.Sql("DELETE FROM DMXPARAM WHERE App='FULLEDITION'")
        Ambiente.Sql("INSERT INTO DMXPARAM(App, IdVersion) VALUES('FULLEDITION', 130)")
        GuardarConexion()
        Dim F1 = FullEdition.My.MyProject.Forms.Form1
        F1.Show()
        Assert.Equal("Empresa Inicio", F1.Label4.Text)
        F1.TextBox1.Text = "INI1" : F1.TextBox2.Text = "mala"
        Assert.Equal({"Contraseña Invalida"}, Ambiente.Dialogos(Sub() F1.Acceder()))
        F1.TextBox1.Text = "NOEXISTE" : F1.TextBox2.Text = "clave1"
        Assert.Equal({"Usuario No Existe"}, Ambiente.Dialogos(Sub() F1.Acceder()))
        F1.TextBox1.Text = "INI1" : F1.TextBox2.Text = "clave1"
        Assert.Empty(Ambiente.Dialogos(Sub() F1.Acceder()))
        Assert.Equal("INI1", FullEdition.My.Settings.CodUsua)
        Assert.Equal("Usuario INI1", FullEdition.My.Settings.DesUsua)
        Assert.Equal("0414-555", FullEdition.My.Settings.TlfUsua)
        Assert.True(FullEdition.My.MyProject.Forms.Form5.Visible)
        FullEdition.My.MyProject.Forms.Form5.Close()
    End Sub

    <Fact>
    Public Sub Usuario_inactivo_no_firma()
        GuardarUsuario("INI5", "clave5")
        FullEdition.My.MyProject.Forms.Form4.CheckBox1.Checked = False
        Usuarios.ModificarInsertRegUser()
        Assert.Equal(3, Usuarios.ConsultarUsuario("INI5", "clave5"))
    End Sub

    <Fact>
    Public Sub Entrada_del_menu_se_niega_sin_permiso_y_abre_con_el()
        GuardarUsuario("INI2", "clave2", "47")
        Ambiente.Sql("INSERT INTO FullMod(CodMod, Descrip, CodPadre) SELECT 6, 'Conexión', 0 WHERE NOT EXISTS (SELECT 1 FROM FullMod WHERE CodMod=6)")
        Ambiente.Sql("INSERT INTO FullPerMod(CodNivel, CodMod, Resp) VALUES(47, 6, 0)")
        FullEdition.My.Settings.CodUsua = "INI2"
        Dim F5 = FullEdition.My.MyProject.Forms.Form5
        F5.Show()
        Dim Item = F5.MenuSistema.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "Conexiones")

        Assert.Equal({"Permiso no autorizado a este modulo consulte a su Supervisor"}, Ambiente.Dialogos(Sub() Item.PerformClick()))
        Assert.True(F5.Visible)

        Ambiente.Sql("UPDATE FullPerMod SET Resp=1 WHERE CodNivel=47 AND CodMod=6")
        Ambiente.Dialogos(Sub() Item.PerformClick())
        Dim F3 = FullEdition.My.MyProject.Forms.Form3
        Assert.True(F3.Visible)
        Assert.False(F5.Visible)
        F3.Close()
        Assert.True(F5.Visible)
        F5.Close()
    End Sub

    <Fact>
    Public Sub Conexion_de_Form2_aparece_en_Form3_y_se_selecciona()
        GuardarConexion()
        Dim F2 = FullEdition.My.MyProject.Forms.Form2
        F2.Show()
        F2.TextBox1.Text = "127.0.0.1" : F2.TextBox2.Text = "OTRA" : F2.TextBox3.Text = "sa" : F2.TextBox5.Text = "Otra"
        ' Without a validated channel nothing is installed.
        Assert.Equal({"Debe validar el ID del Canal Integrador"}, Ambiente.Dialogos(Sub() F2.Button2.PerformClick()))
        F2.Close()

        Dim F3 = FullEdition.My.MyProject.Forms.Form3
        F3.Show()
        Assert.Equal(1, F3.Conexiones.Rows.Count)
        Assert.Equal("Empresa Inicio", F3.Conexiones.Rows(0).Cells("Descrip").Value)
        Assert.Equal("República Dominicana", F3.Conexiones.Rows(0).Cells("Pais").Value)
        Assert.False(F3.Conexiones.Columns("CadConex").Visible)

        F3.Conexiones.Rows(0).Selected = True
        Ambiente.Dialogos(Sub() F3.Button1.PerformClick())
        Assert.Equal(Ambiente.CadenaPrueba, Conex.ConxSQL)
        Assert.Equal("República Dominicana", Conex.PaisAct)
        Dim F1 = FullEdition.My.MyProject.Forms.Form1
        Assert.True(F1.Visible)
        Assert.Equal("Empresa Inicio", F1.Label4.Text)
        F1.Close()

        ' Deleting the only connection leaves none, in Form3 and in the file.
        F3 = FullEdition.My.MyProject.Forms.Form3
        F3.Show()
        F3.Conexiones.Rows(0).Selected = True
        Ambiente.Dialogos(Sub() F3.Button2.PerformClick(), Si:=True)
        Assert.Equal(0, F3.Conexiones.Rows.Count)
        Assert.Equal(0, Conex.MostrarConexiones().Rows.Count)
        F3.Close()
    End Sub

    <Fact>
    Public Sub Form28_autoriza_con_la_clave_de_un_supervisor()
        GuardarUsuario("INI3", "clave3", "48")
        GuardarUsuario("INI4", "clave4", "49")
        Ambiente.Sql("INSERT INTO FullPreMod(CodNivel, CodMod, CodPre, Resp, Clave) VALUES(48, 17, 1, 1, 1)")
        Ambiente.Sql("INSERT INTO FullClavMod(CodNivel, CodMod, CodPre, CodNivAs) VALUES(48, 17, 1, 49)")
        FullEdition.My.Settings.CodUsua = "INI3"
        Permisologia.CodMod = "17"
        Dim Resp As String = ""
        Dim Responder = Sub(Usuario As String, Clave As String)
                            Ambiente.Dialogos(Sub() Resp = Permisologia.RespPreguntaOtros(1),
                                Sub(f)
                                    CType(f, Form28).TextBox1.Text = Usuario
                                    CType(f, Form28).TextBox2.Text = Clave
                                    CType(f, Form28).Button1.PerformClick()
                                End Sub)
                        End Sub
        Responder("INI4", "clave4")
        Assert.Equal("Si", Resp)
        ' A valid user whose level may not authorize: "0".
        Responder("INI3", "clave3")
        Assert.Equal("No", Resp)
        Assert.Equal("0", Permisologia.Autorizado)
    End Sub

    <Fact>
    Public Sub Actualizacion_al_firmar_llega_al_final()
        ' The update (Programar from Form1, database older than the program) runs to the end.
        GuardarUsuario("INI6", "CLAVE6")
        Ambiente.Sql("DELETE FROM DMXPARAM WHERE App='FULLEDITION'")
        Ambiente.Sql("INSERT INTO DMXPARAM(App, IdVersion) VALUES('FULLEDITION', 120)")
        GuardarConexion()
        Dim F1 = FullEdition.My.MyProject.Forms.Form1
        Ambiente.Dialogos(Sub() F1.Show())
        F1.TextBox1.Text = "INI6" : F1.TextBox2.Text = "CLAVE6"
        ' Any box the update shows is closed; it must still reach its end.
        Ambiente.Dialogos(Sub() F1.Acceder())
        Assert.Equal("Conexión Exitosa al 100 %", F1.Label5.Text)
        Assert.True(File.Exists(Reportes.RutReportRTM_FE & "Factura.rtm"))
        FullEdition.My.MyProject.Forms.Form5.Close()
    End Sub

    ''' <summary>Types Texto into Caja key by key (WM_CHAR), as the user does.</summary>
    Private Shared Sub Teclear(Caja As TextBox, Texto As String)
        Dim WndProc = GetType(TextBox).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each C In Texto
            WndProc.Invoke(Caja, {Message.Create(Caja.Handle, &H102, New IntPtr(AscW(C)), IntPtr.Zero)})
        Next
    End Sub

    <Fact>
    Public Sub Sin_conexion_activa_se_elige_la_empresa_y_firma_con_la_clave_en_minusculas()
        GuardarUsuario("INI9", "CLAVE9") ' Form4 keeps codes and passwords in capitals
        Ambiente.Sql("DELETE FROM DMXPARAM WHERE App='FULLEDITION'")
        Ambiente.Sql("INSERT INTO DMXPARAM(App, IdVersion) VALUES('FULLEDITION', 130)")
        GuardarConexion()
        Conex.ModificarStatus() ' rows left, none active (as after deleting the active one in Form3)
        FullEdition.My.MyProject.Forms.Form1 = Nothing
        Dim F1 = FullEdition.My.MyProject.Forms.Form1
        Ambiente.Dialogos(Sub() F1.Show())
        Assert.True(F1.ComboBox1.Visible)
        F1.ComboBox1.SelectedIndex = 0
        Ambiente.Dialogos(Sub() GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F1.ComboBox1, {EventArgs.Empty}))
        Assert.True(F1.Button1.Enabled)
        Teclear(F1.TextBox1, "ini9")
        Teclear(F1.TextBox2, "clave9")
        Assert.Empty(Ambiente.Dialogos(Sub() F1.Acceder()))
        Assert.Equal("INI9", FullEdition.My.Settings.CodUsua)
        FullEdition.My.MyProject.Forms.Form5.Close()
    End Sub

    ''' <summary>A fresh Form4 of a signed-in level-5 user (Supervisor) whose level may do question CodPre of
    ''' module 17, showing the user Buscado.</summary>
    Private Shared Function AbrirForm4(Supervisor As String, CodPre As Integer, Buscado As String) As FullEdition.Form4
        Ambiente.UsarBaseDatos()
        Ambiente.Sql("INSERT INTO SSNIVL(CodNivl, Descrip) SELECT 5, 'Nivel cinco' WHERE NOT EXISTS (SELECT 1 FROM SSNIVL WHERE CodNivl=5)")
        Ambiente.Sql("INSERT INTO FullPreMod(CodNivel, CodMod, CodPre, Resp, Clave) VALUES(5, 17, @p0, 1, 0)", CodPre)
        FullEdition.My.MyProject.Forms.Form4 = Nothing
        GuardarUsuario(Supervisor, "CLAVE" & Supervisor, "5")
        FullEdition.My.Settings.CodUsua = Supervisor
        Dim F4 = FullEdition.My.MyProject.Forms.Form4
        F4.Show()
        F4.TextBox1.Text = Buscado
        F4.FiltrarUsuarios()
        F4.DataUser.CurrentCell = F4.DataUser.Rows(0).Cells(0)
        Return F4
    End Function

    <Fact>
    Public Sub Form4_Modificar_conserva_el_nivel_del_usuario()
        Dim F4 = AbrirForm4("INI7", 2, "INI7")
        Assert.Equal("Nivel cinco", F4.ComboBox1.Text)
        Ambiente.Dialogos(Sub() F4.Button3.PerformClick()) ' Modificar
        F4.TextB_Nomb.Text = "Usuario INI7 modificado"
        Ambiente.Dialogos(Sub() F4.Button4.PerformClick()) ' Guardar
        Dim R = Ambiente.Tabla("SELECT Descrip, SUBSTRING(SData2,193,1) || SUBSTRING(SData1,77,1) FROM SSUSRS WHERE CodUsua='INI7'").Rows(0)
        Assert.Equal({"Usuario INI7 modificado", "05"}, {CStr(R(0)), CStr(R(1))})
        F4.Hide()
    End Sub

    <Fact>
    Public Sub Form4_no_elimina_un_usuario_con_ventas_aunque_no_tenga_compras()
        GuardarUsuario("INI3", "CLAVE3") ' a cashier with one sale and no purchases
        Ambiente.Sql("INSERT INTO SAFACT(CodSucu, TipoFac, NumeroD, CodUsua) VALUES ('00000', 'A', 'INI3F', 'INI3')")
        Dim F4 = AbrirForm4("INI6", 3, "INI3")
        Try
            Assert.Equal({"El Usuario posee: " & vbCrLf & "(1) Ventas y (0) Compras" & vbCrLf & "en sus movimientos no se puede eliminar!"},
                         Ambiente.Dialogos(Sub() F4.Button2.PerformClick(), Si:=True)) ' Eliminar, any question answered Yes
            Assert.Equal(1, Ambiente.Tabla("SELECT CodUsua FROM SSUSRS WHERE CodUsua='INI3'").Rows.Count)
        Finally
            F4.Hide()
            Ambiente.Sql("DELETE FROM SAFACT WHERE NumeroD='INI3F'")
        End Try
    End Sub

    <Fact>
    Public Sub Desde_el_inicio_del_programa_Form23_lee_sus_fechas_dia_primero()
        Ambiente.UsarBaseDatos()
        Ambiente.Sql("INSERT INTO SBBANC(CodBanc, Descripcion, NoCuenta) VALUES ('INI23', 'Banco 23', '')")
        Ambiente.Sql("INSERT INTO SBCONC(CodBanc, Descripcion, FechaF, NoConc) VALUES ('INI23', 'Mes pasado', @p0, 22), ('INI23', 'De hoy', @p1, 23)", New Date(Today.Year, Today.Month, 1).AddDays(-1), Today)
        Dim Cultura = Threading.Thread.CurrentThread.CurrentCulture, CulturaUI = Threading.Thread.CurrentThread.CurrentUICulture
        Try
            Dim Programa As New FullEdition.My.MyApplication() ' the program's start
            ' Form23 lists the reconciliations from "01/MM/yyyy" to "dd/MM/yyyy" of today, both read as text, day first.
            Dim F23 = FullEdition.My.MyProject.Forms.Form23
            Ambiente.Dialogos(Sub() F23.Show())
            Assert.Equal({New Date(Today.Year, Today.Month, 1), Today}, {F23.DateTimePicker1.Value.Date, F23.DateTimePicker2.Value.Date})
            Assert.Equal({"23"}, F23.EdoConc.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Cells("CodBanc").Value.ToString = "INI23").Select(Function(r) r.Cells("NoConc").Value.ToString).ToArray())
        Finally
            FullEdition.My.MyProject.Forms.Form23 = Nothing
            Threading.Thread.CurrentThread.CurrentCulture = Cultura
            Threading.Thread.CurrentThread.CurrentUICulture = CulturaUI
        End Try
    End Sub
End Class
