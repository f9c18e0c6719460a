' Administration screens (permissions, working month, factor, settings, positions, bank dialogs).
Public Class AdminTests
    Private Const Usuario As String = "ADM47" ' level 47: SData2 char 193 = "4", SData1 char 77 = "7"

    Sub New()
        Ambiente.UsarBaseDatos()
        Ambiente.Sql("INSERT INTO SACONF(CodSucu, MesCurso) SELECT '00000', '202401' WHERE NOT EXISTS (SELECT 1 FROM SACONF)")
        Ambiente.Sql("INSERT INTO SSUSRS(CodUsua, Descrip, SData1, SData2, SData3) SELECT @p0, 'Admin prueba', @p1, @p2, @p3 WHERE NOT EXISTS (SELECT 1 FROM SSUSRS WHERE CodUsua=@p0)",
                     Usuario, (New String("0"c, 76) & "7").PadRight(250), (New String("0"c, 192) & "4").PadRight(250), New String("0"c, 250))
        If Ambiente.Tabla("SELECT name FROM sysobjects WHERE name='SP_FULLPREMOD'").Rows.Count = 0 Then
            Ambiente.Dialogos(Sub() FullEdition.Permisologia.Crear_SP_FULLPREMOD())
        End If
        FullEdition.My.Settings.CodUsua = Usuario
    End Sub

    Private Sub Permitir(CodMod As Integer, CodPre As Integer, Optional Resp As Integer = 1)
        Ambiente.Sql("DELETE FROM FullPreMod WHERE CodNivel=47 AND CodMod=@p0 AND CodPre=@p1", CodMod, CodPre)
        Ambiente.Sql("INSERT INTO FullPreMod(CodNivel, CodMod, CodPre, Resp, Clave) VALUES (47, @p0, @p1, @p2, 0)", CodMod, CodPre, Resp)
    End Sub

    ' Clicks once the dialog's own loop runs again, so message boxes that the click opens are closed too.
    Private Shared Sub Pulsar(f As Form, Boton As Button, Optional Luego As Action = Nothing)
        f.BeginInvoke(Sub()
                          Boton.PerformClick()
                          If Luego IsNot Nothing Then Luego()
                          f.Close()
                      End Sub)
    End Sub

    <Fact>
    Public Sub Form20_guarda_las_respuestas_del_nivel_y_Form21_los_niveles_que_autorizan()
        Ambiente.Sql("INSERT INTO FullMod(Descrip, CodPadre) VALUES ('Modulo admin 20', 3)")
        Dim CodMod = Ambiente.Tabla("SELECT CodMod FROM FullMod WHERE Descrip='Modulo admin 20'").Rows(0)(0).ToString
        Ambiente.Sql("INSERT INTO FullPreMod(CodNivel, CodMod, CodPre, Resp, Clave) VALUES (52, @p0, 1, 1, 0), (52, @p0, 2, 0, 0)", CodMod)
        Ambiente.Sql("INSERT INTO SSNIVL(CodNivl, Descrip) SELECT 47, 'Administracion' WHERE NOT EXISTS (SELECT 1 FROM SSNIVL WHERE CodNivl=47)")
        Permitir(18, 1)
        FullEdition.Permisologia.CodMod = "18" ' as Form19, which opens Form20, sets it
        FullEdition.Usuarios.CodNivel = "52" : FullEdition.Usuarios.DesNivel = "Prueba"
        FullEdition.Permisologia.DesMod = "Modulo admin 20"
        Dim Marcas As New List(Of String)
        Ambiente.Dialogos(Sub() FullEdition.My.MyProject.Forms.Form20.ShowDialog(),
            Sub(f)
                If TypeOf f Is FullEdition.Form21 Then ' level 47 may authorize question 2
                    Dim F21 = CType(f, FullEdition.Form21)
                    F21.NivClaves.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells("CodNivl").Value.ToString = "47").Cells("Sel").Value = True
                    F21.Button1.PerformClick()
                    Return
                End If
                Dim Preguntas = CType(f, FullEdition.Form20).Preguntas
                For Each Fila As DataGridViewRow In Preguntas.Rows
                    Marcas.Add(Fila.Cells("CodPre").Value.ToString & "=" & Fila.Cells("SI/NO").Value.ToString)
                    Fila.Cells("SI/NO").Value = Not CBool(Fila.Cells("SI/NO").Value)
                Next
                CType(f, FullEdition.Form20).Button1.PerformClick()
                Preguntas.CurrentCell = Preguntas.Rows(1).Cells("CodPre")
                CType(f, FullEdition.Form20).Button2.PerformClick()
                f.Close()
            End Sub)
        Assert.Equal({"1=True", "2=False"}, Marcas.ToArray())
        Dim Filas = Ambiente.Tabla("SELECT CodPre, Resp, Clave FROM FullPreMod WHERE CodNivel=52 AND CodMod=@p0 ORDER BY CodPre", CodMod).Rows.Cast(Of DataRow)
        Assert.Equal({"1|0|0", "2|1|1"}, Filas.Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) CInt(v)))).ToArray())
        Assert.Equal("47", Ambiente.Tabla("SELECT CodNivAs FROM FullClavMod WHERE CodNivel=52 AND CodMod=@p0 AND CodPre=2", CodMod).Rows.Cast(Of DataRow).Single()(0).ToString)
    End Sub

    <Fact>
    Public Sub Form14_guarda_y_muestra_el_mes_de_trabajo()
        Dim Antes = Ambiente.Tabla("SELECT MesCurso FROM SACONF").Rows(0)(0)
        Permitir(13, 1)
        Dim Texto As String = ""
        Ambiente.Dialogos(Sub() FullEdition.My.MyProject.Forms.Form14.ShowDialog(),
            Sub(f)
                Dim F14 = CType(f, FullEdition.Form14)
                F14.DateTimePicker1.Value = New Date(2031, 7, 15)
                Pulsar(f, F14.Button1, Sub() Texto = F14.Label1.Text)
            End Sub)
        Assert.Equal("JULIO 2031", Texto)
        Assert.Equal("203107", Ambiente.Tabla("SELECT MesCurso FROM SACONF").Rows(0)(0).ToString)
        Assert.Equal("203107", FullEdition.My.Settings.MesCurso)
        Ambiente.Sql("UPDATE SACONF SET MesCurso=@p0", Antes)
    End Sub

    <Fact>
    Public Sub Form14_sin_permiso_no_cambia_el_mes()
        Permitir(13, 1, 0)
        Dim Antes = Ambiente.Tabla("SELECT MesCurso FROM SACONF").Rows(0)(0).ToString
        Dim Textos = Ambiente.Dialogos(Sub() FullEdition.My.MyProject.Forms.Form14.ShowDialog(),
            Sub(f)
                CType(f, FullEdition.Form14).DateTimePicker1.Value = New Date(2032, 1, 1)
                Pulsar(f, CType(f, FullEdition.Form14).Button1)
            End Sub)
        Assert.Contains("No tiene permiso para cambiar el mes de trabajo", Textos)
        Assert.Equal(Antes, Ambiente.Tabla("SELECT MesCurso FROM SACONF").Rows(0)(0).ToString)
    End Sub

    <Fact>
    Public Sub Form45_guarda_el_factor_con_su_historial_y_recalcula_los_precios()
        Ambiente.Sql("INSERT INTO SATARJ(CodTarj, Descrip, TipoIns, Activo, Monto) VALUES ('ADM45', 'Dolar prueba', 0, 1, 1)")
        Ambiente.Sql("INSERT INTO SAPROD(CodProd, Descrip, EsImport, Precio1, Precio2, PrecioI1, PrecioI2) VALUES ('ADM45P', 'Producto en divisas', 0, 1, 7, 10, 0)")
        Permitir(29, 1)
        FullEdition.My.Settings.CodSucu = "00000" ' as the sign-in sets it
        Dim Textos = Ambiente.Dialogos(Sub() FullEdition.My.MyProject.Forms.Form45.ShowDialog(),
            Sub(f)
                Dim F45 = CType(f, FullEdition.Form45)
                For Each Fila As DataGridViewRow In F45.Monedas.Rows
                    If Fila.Cells("CodTarj").Value.ToString = "ADM45" Then Fila.Cells("Monto").Value = 41.25D
                Next
                F45.TextBox1.Text = "41,25" : F45.TextBox3.Text = "41,25"
                F45.CheckBox1.Checked = True : F45.ComboBox3.SelectedValue = "x" ' product prices = prices in currency x factor
                Pulsar(f, F45.Button1)
            End Sub)
        Assert.Contains("Factor actualizado", Textos)
        Assert.Equal({41.25, 41.25}, Ambiente.Tabla("SELECT Factor, FactorM FROM SACONF").Rows(0).ItemArray.Select(Function(v) CDbl(v)).ToArray())
        Dim Tasa = Ambiente.Tabla("SELECT TasAct, CodUsua FROM FullTasasDia ORDER BY CodTas DESC").Rows(0)
        Assert.Equal(41.25, CDbl(Tasa("TasAct")))
        Assert.Equal(Usuario, Tasa("CodUsua"))
        Assert.Equal({412.5, 7.0}, Ambiente.Tabla("SELECT Precio1, Precio2 FROM SAPROD WHERE CodProd='ADM45P'").Rows(0).ItemArray.Select(Function(v) CDbl(v)).ToArray())
        Assert.Equal(41.25, CDbl(Ambiente.Tabla("SELECT Monto FROM SATARJ WHERE CodTarj='ADM45'").Rows(0)(0)))
        ' An empty factor goes as no value (Replace of "" is Nothing): SQL Server refuses the save and the factor stays.
        Textos = Ambiente.Dialogos(Sub() FullEdition.My.MyProject.Forms.Form45.ShowDialog(),
            Sub(f)
                CType(f, FullEdition.Form45).TextBox1.Text = "" : CType(f, FullEdition.Form45).TextBox3.Text = ""
                Pulsar(f, CType(f, FullEdition.Form45).Button1)
            End Sub)
        Assert.Contains(Textos, Function(T) T.StartsWith("The parameterized query expects the parameter '@pFactor', which was not supplied."))
        Assert.Equal({41.25, 41.25}, Ambiente.Tabla("SELECT Factor, FactorM FROM SACONF").Rows(0).ItemArray.Select(Function(v) CDbl(v)).ToArray())
    End Sub

    <Fact>
    Public Sub Form64_guarda_y_vuelve_a_mostrar_el_correo_de_la_empresa()
        Permitir(28, 1)
        Ambiente.Dialogos(Sub() FullEdition.My.MyProject.Forms.Form64.ShowDialog(),
            Sub(f)
                Dim F64 = CType(f, FullEdition.Form64)
                F64.TextBox1.Text = "127.0.0.1" : F64.TextBox2.Text = "2525" : F64.TextBox3.Text = "empresa@prueba.com"
                F64.TextBox4.Text = "clave1" : F64.TextBox5.Text = "Empresa" : F64.CheckBox1.Checked = True
                Pulsar(f, F64.Button1)
            End Sub)
        Dim Leido As String = ""
        Ambiente.Dialogos(Sub() FullEdition.My.MyProject.Forms.Form64.ShowDialog(),
            Sub(f)
                Dim F64 = CType(f, FullEdition.Form64)
                Leido = String.Join("|", F64.TextBox1.Text, F64.TextBox2.Text, F64.TextBox3.Text, F64.TextBox4.Text, F64.TextBox5.Text, F64.CheckBox1.Checked)
                f.Close()
            End Sub)
        Assert.Equal("127.0.0.1|2525|empresa@prueba.com|clave1|Empresa|True", Leido)
        Assert.NotEqual("clave1", Ambiente.Tabla("SELECT IMailPWD FROM SACONF").Rows(0)(0).ToString)
    End Sub

    <Fact>
    Public Sub Form29_guarda_las_redes_y_las_vuelve_a_mostrar()
        Dim Textos = Ambiente.Dialogos(Sub() FullEdition.My.MyProject.Forms.Form29.ShowDialog(),
            Sub(f)
                Dim F29 = CType(f, FullEdition.Form29)
                F29.TextBox1.Text = "fb/prueba" : F29.TextBox2.Text = "ig/prueba" : F29.TextBox3.Text = "tw/prueba" : F29.TextBox4.Text = "www.prueba.com"
                Pulsar(f, F29.Button1)
            End Sub)
        Assert.Contains("Redes Sociales actualizadas con Exito", Textos)
        Dim Fila = Ambiente.Tabla("SELECT FaceBook, Instagram, Twitter, PagWeb FROM FullRedSocial").Rows.Cast(Of DataRow).Single()
        Assert.Equal("fb/prueba|ig/prueba|tw/prueba|www.prueba.com", String.Join("|", Fila.ItemArray))
        Dim Leido As String = ""
        Ambiente.Dialogos(Sub() FullEdition.My.MyProject.Forms.Form29.ShowDialog(),
            Sub(f)
                Dim F29 = CType(f, FullEdition.Form29)
                Leido = String.Join("|", F29.TextBox1.Text, F29.TextBox2.Text, F29.TextBox3.Text, F29.TextBox4.Text)
                f.Close()
            End Sub)
        Assert.Equal("fb/prueba|ig/prueba|tw/prueba|www.prueba.com", Leido)
    End Sub

    <Fact>
    Public Sub Cargos_guarda_un_cargo_nuevo_y_cambia_uno_existente()
        Ambiente.Sql("INSERT INTO FullCargos(CodCargo, Descrip) VALUES ('ADM5', 'Nombre viejo')")
        Permitir(17, 2)
        FullEdition.Permisologia.CodMod = "17" ' as Form4, which opens it, sets it
        FullEdition.Utilitarios.BotonPres = "Cargos" : FullEdition.Utilitarios.FiltroBusq = ""
        Ambiente.Dialogos(Sub() FullEdition.My.MyProject.Forms.Cargos.ShowDialog(),
            Sub(f)
                Dim C = CType(f, FullEdition.Cargos)
                C.TextBox1.Text = "ADM5" : C.TextBox2.Text = "Nombre nuevo" : C.Button2.PerformClick()
                C.TextBox1.Text = "ADM6" : C.TextBox2.Text = "Cargo sexto" : C.Button2.PerformClick()
                f.Close()
            End Sub)
        Dim Filas = Ambiente.Tabla("SELECT CodCargo, Descrip FROM FullCargos WHERE CodCargo IN ('ADM5', 'ADM6') ORDER BY CodCargo").Rows.Cast(Of DataRow)
        Assert.Equal({"ADM5|Nombre nuevo", "ADM6|Cargo sexto"}, Filas.Select(Function(r) r(0) & "|" & r(1)).ToArray())
    End Sub

    <Fact>
    Public Sub Cargos_devuelve_el_cargo_buscado()
        Ambiente.Sql("INSERT INTO FullCargos(CodCargo, Descrip) VALUES ('ADM1', 'Primero'), ('ADM2', 'Cargo de prueba')")
        FullEdition.Utilitarios.BotonPres = "Cargos" : FullEdition.Utilitarios.FiltroBusq = "ADM2"
        Ambiente.Dialogos(Sub() FullEdition.My.MyProject.Forms.Cargos.ShowDialog(),
                          Sub(f) CType(f, FullEdition.Cargos).Button1.PerformClick())
        Assert.Equal("ADM2|Cargo de prueba", FullEdition.Clientes.Seleccion)
        FullEdition.Clientes.Seleccion = ""
    End Sub

    <Fact>
    Public Sub Form58_Aceptar_entrega_fecha_y_tipo_de_operacion()
        Ambiente.Dialogos(Sub() FullEdition.My.MyProject.Forms.Form58.ShowDialog(),
            Sub(f)
                Dim F58 = CType(f, FullEdition.Form58)
                F58.DateTimePicker1.Value = New Date(2030, 5, 9)
                F58.TextBox1.Text = "OPADM"
                F58.Button1.PerformClick()
            End Sub)
        Assert.Equal("SI", FullEdition.Utilitarios.BotonPres)
        Assert.Equal("20300509", FullEdition.Ventas.FechaE)
        Assert.Equal("OPADM", FullEdition.Maestro_SAOPER.CodOper)
        FullEdition.Utilitarios.BotonPres = ""
    End Sub

    <Fact>
    Public Sub RespPreguntaMesCurso_pregunta_la_siguiente_fuera_del_mes_en_curso()
        Permitir(90, 1, 1)
        Permitir(90, 2, 0)
        Dim Antes = FullEdition.My.Settings.MesCurso
        FullEdition.My.Settings.MesCurso = "203001"
        Assert.Equal("Si", FullEdition.Permisologia.RespPreguntaMesCurso(90, 1, "203001"))
        Assert.Equal("2", FullEdition.Permisologia.RespPreguntaMesCurso(90, 1, "202912"))
        FullEdition.My.Settings.MesCurso = Antes
    End Sub

    ' Form19 on the installed modules (FullMod): the levels with their users, the module tree, and "Permite Acceso"
    ' (the module's menu) gives the chosen level the module and its submodules.
    <Fact>
    Public Sub Form19_abre_con_los_niveles_sus_usuarios_y_los_modulos_que_da_al_nivel()
        Ambiente.Sql("INSERT INTO SSNIVL(CodNivl, Descrip) SELECT 47, 'Administracion' WHERE NOT EXISTS (SELECT 1 FROM SSNIVL WHERE CodNivl=47)")
        ' Level 19 is new to the modules: the Load gives it every module, not allowed.
        Ambiente.Sql("INSERT INTO SSNIVL(CodNivl, Descrip) SELECT 19, 'Modulos' WHERE NOT EXISTS (SELECT 1 FROM SSNIVL WHERE CodNivl=19)")
        Ambiente.Sql("DELETE FROM FullPerMod WHERE CodNivel=19")
        Ambiente.Sql("DELETE FROM FullPerMod WHERE CodNivel=47 AND CodMod=18")
        Ambiente.Sql("INSERT INTO FullPerMod(CodNivel, CodMod, Resp) VALUES (47, 18, 1)")
        FullEdition.My.Settings.ConxSQL = Ambiente.CadenaPrueba
        Dim F = FullEdition.My.MyProject.Forms.Form19
        Try
            ' As the menu's "Usuarios y Roles" (Form22) opens it.
            FullEdition.My.MyProject.Forms.Form22.Show()
            Ambiente.Dialogos(Sub() FullEdition.My.MyProject.Forms.Form22.Button2.PerformClick())
            Assert.True(F.Visible)
            Dim Nivel = F.TreeView1.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(N) N.Text = "47 Administracion")
            Assert.Contains(Nivel.Nodes.Cast(Of TreeNode), Function(N) N.Text = Usuario & " - Admin prueba")
            F.TreeView1.SelectedNode = F.TreeView1.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(N) N.Text = "19 Modulos")
            Dim Compras = F.TreeView2.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(N) N.Text = "Compras")
            Assert.NotEmpty(Compras.Nodes)
            F.TreeView2.SelectedNode = Compras
            GetType(TreeView).GetMethod("OnNodeMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F.TreeView2, {New TreeNodeMouseClickEventArgs(Compras, MouseButtons.Right, 1, 0, 0)})
            F.TreeView2.ContextMenuStrip.Items(0).PerformClick()
            Dim Dados = Ambiente.Tabla("SELECT M.Descrip FROM FullPerMod P JOIN FullMod M ON M.CodMod=P.CodMod WHERE P.CodNivel=19 AND P.Resp=1").Rows.Cast(Of DataRow).Select(Function(R) CStr(R(0))).ToList()
            Assert.Contains("Compras", Dados)
            Assert.Equal(Compras.Nodes.Count + 1, Dados.Count)
        Finally
            FullEdition.My.MyProject.Forms.Form19 = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub Form56_lista_los_correlativos_de_la_sucursal_con_su_descripcion()
        Ambiente.Sql("INSERT INTO SACORRELSIS(CodSucu, FieldName, ValueInt, Prefijo) VALUES ('00000', 'PrxFact', 125, 'F-'), ('00000', 'PrxCotiza', 7, NULL), ('00000', 'PrxOtro56', 3, NULL), ('00001', 'PrxPedido', 9, NULL)")
        FullEdition.Conex.PaisAct = "Venezuela" : FullEdition.My.Settings.CodSucu = "00000" ' as the sign-in sets them
        Dim Filas As New List(Of String)
        Ambiente.Dialogos(Sub() FullEdition.My.MyProject.Forms.Form56.ShowDialog(),
            Sub(f)
                For Each Fila As DataGridViewRow In CType(f, FullEdition.Form56).DataCorrel.Rows
                    Filas.Add(String.Join("|", Fila.Cells("FieldName").Value, Fila.Cells("Descrip").Value, Fila.Cells("Valor").Value, Fila.Cells("Prefijo").Value))
                Next
                f.Close()
            End Sub)
        ' Only the branch's correlatives that have a description, in the order of their descriptions.
        Assert.Equal({"PrxCotiza|Cotización|7|", "PrxFact|Fact Venta Normal|125|F-"},
                     Filas.Where(Function(x) {"PrxFact", "PrxCotiza", "PrxOtro56", "PrxPedido"}.Contains(x.Split("|"c)(0))).ToArray())
    End Sub

    <Fact>
    Public Sub Form63_desde_el_inicio_del_programa_guarda_valor_prefijo_y_fecha_tope_del_correlativo()
        Ambiente.Sql("DELETE FROM SACORRELSIS WHERE FieldName='PrxFact'")
        Ambiente.Sql("INSERT INTO SACORRELSIS(CodSucu, FieldName, ValueInt, Prefijo, ValHasta) VALUES ('00000', 'PrxFact', 40, 'A-', '20261231')")
        FullEdition.My.Settings.CodSucu = "00000"
        Permitir(12, 1)
        Dim Cultura = Threading.Thread.CurrentThread.CurrentCulture, CulturaUI = Threading.Thread.CurrentThread.CurrentUICulture
        Try
            Dim Programa As New FullEdition.My.MyApplication() ' the program's start (es-ES)
            Dim F63 = FullEdition.My.MyProject.Forms.Form63
            Ambiente.Dialogos(Sub() F63.Show())
            F63.Correl.CurrentCell = F63.Correl.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells("FieldName").Value.ToString = "PrxFact").Cells(0)
            Assert.Equal("31/12/2026", F63.TextBox5.Text)
            F63.TextBox1.Text = "41" : F63.TextBox4.Text = "B-" : F63.TextBox5.Text = "30/06/2027"
            Assert.Empty(Ambiente.Dialogos(Sub() F63.Button1.PerformClick())) ' Modificar
            Dim Fila = Ambiente.Tabla("SELECT ValueInt, Prefijo, ValHasta FROM SACORRELSIS WHERE FieldName='PrxFact'").Rows(0)
            Assert.Equal({"41", "B-", "20270630"}, {CStr(Fila(0)), CStr(Fila(1)), CDate(Fila(2)).ToString("yyyyMMdd")})
        Finally
            FullEdition.My.MyProject.Forms.Form63 = Nothing
            Ambiente.Sql("DELETE FROM SACORRELSIS WHERE FieldName='PrxFact'") ' Form56's test lays out its own
            Threading.Thread.CurrentThread.CurrentCulture = Cultura
            Threading.Thread.CurrentThread.CurrentUICulture = CulturaUI
        End Try
    End Sub

    <Fact>
    Public Sub Form40_cambia_el_codigo_del_cliente_en_sus_documentos()
        Ambiente.Sql("INSERT INTO SACLIE(CodClie, Descrip, ID3, TipoPVP, TipoCli, Activo, EsCredito, EsToleran, EsMoneda, LimiteCred, DiasCred, DiasTole, Descto, FechaE) VALUES ('ADM40', 'Cliente a renombrar', 'J-40', 0, 0, 1, 0, 0, 0, 0, 0, 0, 0, @p0)", Today)
        Ambiente.Sql("INSERT INTO SAACXC(CodClie, TipoCxc, NumeroD, FechaE, Monto, MontoNeto, Saldo) VALUES ('ADM40', 10, 'ADM40F', @p0, 50, 50, 50)", Today)
        Permitir(26, 1)
        FullEdition.ImpuestosRD.RNC_MOD = "ADM40" ' its first search, as Form30 opens it
        Dim F40 = FullEdition.My.MyProject.Forms.Form40
        Ambiente.Dialogos(Sub() F40.Show())
        Ambiente.Dialogos(Sub() F40.Button8.PerformClick()) ' Modificar
        F40.TextBox2.Text = "ADM40N"
        GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F40.TextBox2, {EventArgs.Empty})
        Ambiente.Dialogos(Sub() F40.Button6.PerformClick()) ' Guardar
        FullEdition.My.MyProject.Forms.Form40 = Nothing
        Assert.Equal({"ADM40N"}, Ambiente.Tabla("SELECT CodClie FROM SACLIE WHERE CodClie LIKE 'ADM40%'").Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray())
        Assert.Equal("ADM40N", Ambiente.Tabla("SELECT CodClie FROM SAACXC WHERE NumeroD='ADM40F'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub Form67_reabre_cierra_y_asigna_un_turno_del_punto_de_venta()
        Ambiente.Sql("INSERT INTO MPTurnos(CodEsta, CodUsua, CodVend, FechaE, FechaV, NroTurno, Tipo) VALUES ('EST1', @p0, 'V1', @p1, @p1, 'T67', 1)", Usuario, Today)
        Ambiente.Sql("INSERT INTO MPDesglose(CodEsta, CodUsua, CodVend, NroTurno, Tipo, TipoReg) VALUES ('EST1', @p0, 'V1', 'T67', 0, 2), ('EST1', @p0, 'V1', 'T67', 0, 1)", Usuario)
        Ambiente.Sql("INSERT INTO MPOperacionesCaja(CodEsta, CodUsua, NroTurno) VALUES ('EST1', @p0, 'T67')", Usuario)
        Permitir(36, 1) : Permitir(36, 2) : Permitir(36, 3)
        Dim Estados As New List(Of String)
        Ambiente.Dialogos(Sub() FullEdition.My.MyProject.Forms.Form67.ShowDialog(),
            Sub(f)
                Dim F67 = CType(f, FullEdition.Form67)
                Dim Turno = Function() F67.Turnos.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells("NroTurno").Value.ToString = "T67")
                For Each Boton In {F67.Button1, F67.Button2}
                    F67.Turnos.CurrentCell = Turno().Cells("NroTurno")
                    Boton.PerformClick()
                    Estados.Add(Turno().Cells("Estatus").Value.ToString)
                Next
                F67.Turnos.CurrentCell = Turno().Cells("NroTurno")
                F67.TextBox1.Text = "ADM67" : F67.TextBox2.Text = "V67" : F67.TextBox3.Text = "EST67"
                F67.Button3.PerformClick()
                f.Close()
            End Sub)
        ' Reopened (its detail rows but the kept one deleted, no closing date), then closed (put off, dated), then assigned.
        Assert.Equal({"Cerrado_Pend_Act_FechaV", "Pospuesto"}, Estados.ToArray())
        Dim T = Ambiente.Tabla("SELECT Tipo, FechaV, CodUsua, CodVend, CodEsta FROM MPTurnos WHERE NroTurno='T67'").Rows(0)
        Assert.Equal("1|True|ADM67|V67|EST67", String.Join("|", T("Tipo"), Not IsDBNull(T("FechaV")), T("CodUsua"), T("CodVend"), T("CodEsta")))
        Assert.Equal({"1|ADM67"}, Ambiente.Tabla("SELECT TipoReg, CodUsua FROM MPDesglose WHERE NroTurno='T67'").Rows.Cast(Of DataRow).Select(Function(r) r(0) & "|" & r(1)).ToArray())
        Assert.Equal("EST67", Ambiente.Tabla("SELECT CodEsta FROM MPOperacionesCaja WHERE NroTurno='T67'").Rows(0)(0))
    End Sub

    ''' <summary>The SQL stand-in's working folder, where its xp_cmdshell and BACKUP DATABASE write.</summary>
    Private Shared Function CarpetaServidor() As String
        For Each D In Directory.GetDirectories("/proc")
            Dim Cmd As String = ""
            Try
                Cmd = File.ReadAllText(D & "/cmdline").Replace(ChrW(0), " ").TrimEnd()
            Catch
            End Try
            If Cmd.Contains("SqlServer.exe") AndAlso Cmd.EndsWith(" " & Ambiente.PuertoSQL) Then Return D & "/cwd"
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub Form16_respalda_la_base_de_datos_de_la_empresa_firmada_y_lista_el_respaldo()
        InicioTests.GuardarUsuario("ADM16", "CLAVE16", "47")
        Ambiente.Sql("DELETE FROM DMXPARAM WHERE App='FULLEDITION'")
        Ambiente.Sql("INSERT INTO DMXPARAM(App, IdVersion) VALUES('FULLEDITION', 130)")
        Ambiente.Sql("UPDATE SACONF SET IdVersion=9000601 WHERE IdVersion IS NULL")
        InicioTests.GuardarConexion()
        Dim F1 = FullEdition.My.MyProject.Forms.Form1
        Ambiente.Dialogos(Sub() F1.Show())
        F1.TextBox1.Text = "ADM16" : F1.TextBox2.Text = "CLAVE16"
        Ambiente.Dialogos(Sub() F1.Acceder())
        FullEdition.My.MyProject.Forms.Form5.Close()
        Permitir(15, 1)
        Dim Carpeta = Path.Combine(CarpetaServidor(), "BACKUP_SQL")
        Dim Listados As New List(Of String)
        Try
            Ambiente.Dialogos(Sub() FullEdition.My.MyProject.Forms.Form16.ShowDialog(),
                Sub(f)
                    Dim F16 = CType(f, FullEdition.Form16)
                    F16.Button1.PerformClick() ' its BackgroundWorker backs up, then lists the folder
                    Dim Hasta = Now.AddMinutes(2)
                    While (F16.BackgroundWorker1.IsBusy OrElse F16.DataArch.DataSource Is Nothing) AndAlso Now < Hasta
                        Application.DoEvents()
                        Threading.Thread.Sleep(50)
                    End While
                    Listados.AddRange(F16.DataArch.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString))
                    f.Close()
                End Sub)
            Dim Bak = Listados.Single(Function(n) n.StartsWith("EMPRESA_" & Format(Today, "dd_MM_yyyy")) AndAlso n.EndsWith(".bak"))
            Assert.True(New FileInfo(Path.Combine(Carpeta, Bak)).Length > 0)
            ' The server's command shell is off again once the backup and its listing are done.
            Assert.Equal(15281, Assert.Throws(Of SqlException)(Sub() Ambiente.Sql("EXEC master..xp_cmdshell 'DIR C:\BACKUP_SQL /B'")).Number)
        Finally
            If Directory.Exists(Carpeta) Then Directory.Delete(Carpeta, True)
        End Try
    End Sub
End Class
