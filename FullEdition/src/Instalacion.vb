' Runs the database install or update as one fixed sequence and reports progress through a
' caller-supplied bar, label and panel. Programar creates tables, drops views and then triggers,
' functions and stored procedures, recreates them in the same grouping, inserts seed records and
' builds reports. Whether FormActivo reports Form2 as "Activo" decides between two branches:
' registering a connection, cloud data and a licence, or switching the stored version. The run
' ends with directory setup, third-party queries, removal of older FullEdition_V_ folders and, for
' the Dominican Republic only, a desktop shortcut. CerrarEjecAct is shared by those last two steps
' and ends matching processes before a folder is deleted or a shortcut replaced.
Imports System.Data.SqlClient
Imports System.ServiceModel
Imports System.EventArgs
Imports System.IO

Module Instalacion

    ''' <summary>
    ''' Runs every install step in order inside one Try. Any exception ends the sequence at that
    ''' step, so later steps are skipped and the panel, label and bar stay visible because they are
    ''' only hidden near the end.
    ''' </summary>
    Public Sub Programar(ByRef ProgressBar As ProgressBar, ByVal Label As Label, ByVal Panel As Panel)

        Try

            ' The range is fixed at 0 to 100, so each percentage equals the bar's value. For
            ' example, Value 10 gives CLng(10 * 100 / 100) = 10 and the label shows "10 %".
            ProgressBar.Maximum = 100
            ProgressBar.Minimum = 0


            Label.Visible = True
            Panel.Visible = True
            ProgressBar.Visible = True

            ProgressBar.Value = 10
            Label.Refresh()

            Dim Porc As String = CLng(ProgressBar.Value * 100 / ProgressBar.Maximum) & " %"
            Label.Text = "Creando base de datos " & Porc
            Label.Refresh()

            'Crear base de datos SaintFE si no existe
            CrearBaseDatos()

            'Crear tabla de parametros
            CrearTablaParametros()

            'Crear tabla de Conexiones
            CrearDirectorioConexiones()

            'Crear tabla Licencia
            CrearTablaReg()

            'Crear tabla TipoAnulacion
            CrearTablaTipoAnul()

            'Crear Tabla de Modulos
            CrearTablaModulos()

            'Crear Tabla de PermisoModulos
            CrearTablaPermisoModulos()

            'Crear Tabla de Permisos
            CrearTablaPermisos()

            'Crear Tabla de ClavePermisos
            CrearTablaClavePermisos()

            'Crear tabla Instalaciones
            CrearTablaInstalaciones()

            'Crear tabla de Auditoria
            CrearTablaAuditoria()

            'Crear tabla de Redes sociales
            CrearTablaRedeSociales()

            'PaqVenezuela
            CrearTablasVZLA()

            'PAQRepubliDom
            CrearTablasRD()

            'Eventos Terceros
            CrearTablaCargosUser()

            'Paquete Factores
            CrearTablaTasasDia()

            'Tabla Confi.Wathsapp
            CrearTabla_Conf_WhatsApp()
            CrearTabla_Envi_WhatsApp()

            ProgressBar.Value = 20
            Label.Refresh()

            Porc = CLng(ProgressBar.Value * 100 / ProgressBar.Maximum) & " %"
            Label.Text = "Actualizando " & Porc
            Label.Refresh()

            'Crear CajadeActualizaciones
            CajaDeActualizaciones()

            'BORRAR VISTAS
            ProgressBar.Value = 30
            Label.Refresh()

            Porc = CLng(ProgressBar.Value * 100 / ProgressBar.Maximum) & " %"
            Label.Text = "Borrando Vistas " & Porc
            Label.Refresh()

            'Borrar vista Edo Cta Clientes
            Compras.BorrarVistaEdoCtasCxP()
            ' Every view-dropping call in this block runs before any view-creating call further
            ' down.
            DocumentosVentas.BorrarVistaEdoCtasCxC_DV()
            DocumentosCompra.BorrarVistaEdoCtasCxP_DC()
            Ventas.BorrarVistaEdoCtasCxC()
            DocumentosCompra.BorrarVistaDocumentCompras()
            DocumentosVentas.BorrarVistaDocumentVentas()
            Bancos.BorrarVistaConciliaciones()
            FormasPagos.Borrar_VW_ADM_TRANS_VENTAS_INST_PAGO_FE()
            FormasPagos.Borrar_VW_ADM_TRANS_COMPRA_INST_PAGO_FE()


            'Vista AppTerceros
            AppTerceros.BorrarVista_TurnosTerceros()

            'BorrarVistas PaqVenezuela
            BorrarVistaSaclieFE()
            BorrarVistasVZLA()


            'BorrarVistasPaqueteRD
            BorrarVistasRD()

            'BorrarFunction,Triggers,ProcAlmacenada
            ProgressBar.Value = 35
            Label.Refresh()

            Porc = CLng(ProgressBar.Value * 100 / ProgressBar.Maximum) & " %"
            Label.Text = "Borrando Trigger/Funciones " & Porc
            Label.Refresh()
            ' Triggers, functions and stored procedures are dropped here as a group and recreated
            ' as a group under the 45 % step.
            BorrarFuncionesTrigeerVZLA()
            Ventas.BorrarTriggerPagoCeroCXC()
            Compras.BorrarTriggerPagoCeroCXP()
            Compras.Borrar_TR_ADM_ACT_CODPROV_FE()
            Respaldos.Borrar_SP_Nomina()
            Respaldos.Borrar_SP_RespAdmin()
            Respaldos.Borrar_SP_RespContab()
            Clientes.Borrar_SP_CambioCodClie()
            Proveedores.Borrar_SP_CambioCodProv()
            Permisologia.Borrar_SP_FULLPERMOD()
            Permisologia.Borrar_SP_FULLPREMOD()
            Permisologia.Borrar_SP_FULLCLAMOD()
            Correlativos.BorrarSP_SOLDANEX_PROXCORREL()

            'Terceros
            AppTerceros.Borrar_SP_ReporConfCorreoAnnual()
            AppTerceros.Borrar_SP_EmailConfCorreoAnnual()


            'Crear Vistas 
            ProgressBar.Value = 40
            Label.Refresh()

            Porc = CLng(ProgressBar.Value * 100 / ProgressBar.Maximum) & " %"
            Label.Text = "Creando Vistas " & Porc
            Label.Refresh()

            ' Views are recreated only after every drop above has finished.
            Correlativos.CrearVistaCorrelativos()
            Ventas.CrearVistaEdoCtasCxC()

            'Doc Ventas y Compras Nuevos
            DocumentosVentas.CrearVistaEdoCtasCxC_DV()
            DocumentosCompra.CrearVistaEdoCtasCxP_DC()
            Compras.CrearVistaEdoCtasCxP()
            DocumentosCompra.CrearVistaDocumentCompras()
            DocumentosVentas.CrearVistaDocumentVentas()
            Bancos.CrearVistaConciliaciones()
            FormasPagos.Crear_VW_ADM_TRANS_VENTAS_INST_PAGO_FE()
            FormasPagos.Crear_VW_ADM_TRANS_COMPRA_INST_PAGO_FE()

            'CrearVistaTerceros
            AppTerceros.CrearVista_TurnosTerceros()

            'CrearVistas Paquete Venezuela
            CrearVistaSaclieFE()
            CrearVistasVZLA()

            'CrearVistaPaquete RD
            CrearVistasRD()


            'Crear Funciones,Triggers,ProcAlmacenadas 
            ProgressBar.Value = 45
            Label.Refresh()

            Porc = CLng(ProgressBar.Value * 100 / ProgressBar.Maximum) & " %"
            Label.Text = "Creando FN/TR/SP " & Porc
            Label.Refresh()
            Ventas.CrearTriggerPagoCeroCXC()
            Compras.CrearTriggerPagoCeroCXP()
            Compras.Crear_TR_ADM_ACT_CODPROV_FE()
            CrearFuncionesTrigeerVZLA()
            Respaldos.CrearSPRespaldoNomina()
            Respaldos.CrearSPRespaldoAdmin()
            Respaldos.CrearSPRespaldoContab()
            Clientes.CrearSPCambioCodClie()
            Proveedores.CrearSPCambioCodProv()
            Permisologia.Crear_SP_FULLPERMOD()
            Permisologia.Crear_SP_FULLPREMOD()
            Permisologia.Crear_SP_FULLCLAMOD()
            Correlativos.CrearSP_SOLDANEX_PROXCORREL()

            'CrearSP_Terceros
            AppTerceros.Crear_SP_ReporConfCorreoAnnual()
            AppTerceros.Crear_SP_EmailConfCorreoAnnual()


            'Insertar Registros 
            ProgressBar.Value = 50
            Label.Refresh()

            Porc = CLng(ProgressBar.Value * 100 / ProgressBar.Maximum) & " %"
            Label.Text = "Insertando Registros " & Porc
            Label.Refresh()
            InsertarRedeSocialesInicio()
            InsertarModulos()
            ' This Form2 check, and the three below it, decide whether the connection, cloud and
            ' licence steps run at all.
            If FormActivo(Form2) = "Activo" Then
                InsertarRegConex()
            Else
                'Cambiar la version anterior a la actual, inmediatamente despues de la actualizacion
                CambiarVersion()
            End If

            ' Runs on both branches above. It is called again under the 70 % step when the stored
            ' install status is 0.
            InsertarRegInstal()
            InsertarRegUserSOLDANEX()
            InsertarNivelSuperUsuario()
            InsertarRegTablasRD()

            ProgressBar.Value = 55
            Label.Refresh()

            Porc = CLng(ProgressBar.Value * 100 / ProgressBar.Maximum) & " %"
            Label.Text = "Creando Reportes " & Porc
            Label.Refresh()

            CrearReportes()

            'Actualizar Base de Datos SaintWeb Cloud
            ProgressBar.Value = 60
            Label.Refresh()

            Porc = CLng(ProgressBar.Value * 100 / ProgressBar.Maximum) & " %"
            Label.Text = "Conectando a la nube " & Porc
            Label.Refresh()
            ' The cloud registration runs only on the "Activo" branch. The licence setting is
            ' passed through ConsultarApiSaint and the local is written back to My.Settings before
            ' the cloud records are inserted.
            If FormActivo(Form2) = "Activo" Then

                Dim Apiweb As String

                Apiweb = My.Settings.LicenSaintClient
                ConsultarApiSaint(Apiweb)
                My.Settings.LicenSaintClient = Apiweb
                InsertarClienteNube()

                InsertarRegConexNube()

                'Insertar registro Licencia
                InsertarReg()

            End If

            'Modificar empresa seleccionada
            ProgressBar.Value = 65
            Label.Refresh()

            Porc = CLng(ProgressBar.Value * 100 / ProgressBar.Maximum) & " %"
            Label.Text = "Modificando Empresa " & Porc
            Label.Refresh()
            If FormActivo(Form2) = "Activo" Then
                ' Modified is True only when TextBox5's text was changed since it was last set, so
                ' an untouched company field skips ModificarEmpConex.
                If Form2.TextBox5.Modified = True Then
                    'modificar empresa
                    ModificarEmpConex()
                End If

            End If

            'Configurar Parametros
            ProgressBar.Value = 70
            Label.Refresh()

            Porc = CLng(ProgressBar.Value * 100 / ProgressBar.Maximum) & " %"
            Label.Text = "Configurando Parametros " & Porc
            Label.Refresh()
            If FormActivo(Form2) = "Activo" Then
                'consultar parametros
                If MostrarInstal(Estacion).Rows(0).Item("Estatus").ToString = 0 Then

                    Dim Apiweb As String

                    Apiweb = My.Settings.LicenSaintClient
                    ConsultarApiSaint(Apiweb)
                    My.Settings.LicenSaintClient = Apiweb

                    'envio correo Installer
                    Enviar_Correo_Installer()
                    ' This is the second InsertarRegInstal call in the run. It follows the licence
                    ' lookup and the installer e-mail.
                    InsertarRegInstal()
                End If
            End If

            ' CrearDirectorios calls CrearDirectorioConexiones again, although that routine
            ' already ran at the start of the table phase.
            CrearDirectorios()

            'Ejecutar query de terceros
            ProgressBar.Value = 75
            Label.Refresh()

            Porc = CLng(ProgressBar.Value * 100 / ProgressBar.Maximum) & " %"
            Label.Text = "Ejecutando querys de terceros " & Porc
            Label.Refresh()

            EjecutarQuerysTerceros()

            ProgressBar.Value = 80
            Label.Refresh()

            Porc = CLng(ProgressBar.Value * 100 / ProgressBar.Maximum) & " %"
            Label.Text = "Eliminando directorios versiones anteriores " & Porc
            Label.Refresh()


            'Eliminando directorios de versiones anteriores
            Eliminar_Directorios_Versiones_Ant()

            'Crear accesos directos
            CrearAccesoD_DGII(Label)
            ' The bar jumps straight from 80 to 100 once the shortcut step returns.
            ' CrearAccesoD_DGII may have overwritten the label text in the meantime.
            ProgressBar.Value = 100
            Label.Refresh()

            Porc = CLng(ProgressBar.Value * 100 / ProgressBar.Maximum) & " %"
            Label.Text = "Conexión Exitosa al " & Porc
            Label.Refresh()

            Panel.Visible = False
            Label.Visible = False
            ProgressBar.Visible = False

            ' These two calls run after the progress controls are hidden. An exception here still
            ' reaches the Catch below.
            ActualizarFullPerMod()

            MostrarImagenEmpresa()

        Catch ex As Exception
            ' Every failure from the sequence surfaces only through this message box. Programar
            ' returns nothing to its caller.
            MessageBox.Show(ex.Message, "Error Instalando", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Runs the connections directory routine and then the two report-directory routines, in that
    ''' order.
    ''' </summary>
    Sub CrearDirectorios()

        CrearDirectorioConexiones()


        'Creando Directorio para los reportes de full edition y dll
        CrearDierctDllReport()
        CrearDierctorioReportes()

    End Sub

    ''' <summary>
    ''' Deletes sibling FullEdition_V_* folders whose digit string is numerically lower than the
    ''' current version's. Any exception is swallowed, so a failure stops further deletions without
    ''' telling the caller.
    ''' </summary>
    Sub Eliminar_Directorios_Versiones_Ant()
        Try
            ' The dots are removed and the result is converted implicitly, so "1.3.0" becomes 130.
            ' A version string with other non-digits throws here, and nothing is deleted.
            Dim IdVersLong As Integer = Replace(IdVersion, ".", "")

            Dim Numero As String = ""

            ' Older folders are scanned only when the folder for the current version already
            ' exists under C:\SOLDANEX.
            If Directory.Exists("C:\SOLDANEX\FullEdition_V_" & IdVersion) = True Then
                ' Only the top level of C:\SOLDANEX is searched, and only folder names matching
                ' *FullEdition_V_* are returned.
                For Each Directories In My.Computer.FileSystem.GetDirectories("C:\SOLDANEX\", FileIO.SearchOption.SearchTopLevelOnly, "*FullEdition_V_*")

                    ' Collects every digit of the full path in order, e.g.
                    ' "C:\SOLDANEX\FullEdition_V_1.2.9" gives "129".
                    For i = 0 To Directories.Length - 1
                        Dim n As String = Directories(i)
                        If n = "" Then

                        Else
                            If IsNumeric(n) Then
                                Numero = Numero + n
                            End If
                        End If
                    Next

                    ' All collected digits are compared: 129 < 130 deletes that folder, and
                    ' the current folder (130) is kept.
                    If CLng(Numero) < IdVersLong Then

                        Dim Carpeta As String = System.IO.Path.GetFileName(Directories)

                        ' Running "Actualizador" processes, and any process named exactly like the
                        ' folder, are ended before the folder is deleted with all its contents.
                        CerrarEjecAct("Actualizador")

                        CerrarEjecAct(Carpeta)

                        My.Computer.FileSystem.DeleteDirectory(Directories, FileIO.DeleteDirectoryOption.DeleteAllContents)

                    End If
                    ' Resetting Numero per folder keeps digits from one path from being added to
                    ' the next one.
                    Numero = ""
                Next
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Ends every process with the given name except the current one. Returns "" on success, or an
    ''' error message on failure, which the callers in this module ignore.
    ''' </summary>
    Public Function CerrarEjecAct(ByRef NombreProces As String) As String
        Try
            Dim runingNow As Process()

            'Si esta corriendo se cierran los demas procesos con ese nombre
            runingNow = Process.GetProcessesByName(NombreProces)

            If runingNow.Length > 0 Then

                Dim thisP As Process = Process.GetCurrentProcess()
                For Each p As Process In runingNow

                    ' Comparing Ids lets a caller pass this program's own name without ending
                    ' itself.
                    If thisP.Id <> p.Id Then
                        ' The first Kill that throws stops the loop. Processes later in the array
                        ' keep running, and the message is returned.
                        p.Kill()

                    End If

                Next
            End If
            Return ""
        Catch ex As Exception
            Return "Error cerrando procesos" & vbCrLf & ex.Message
        End Try


    End Function


    ''' <summary>
    ''' Does nothing but return "" unless PaisAct is exactly "República Dominicana". Otherwise it
    ''' recreates the ConsultaRNC shortcut and writes progress or the error into the given label.
    ''' </summary>
    Public Function CrearAccesoD_DGII(ByRef Texto As Label) As String

        Try

            If PaisAct = "República Dominicana" Then

                Dim NombreArchivo As String = "ConsultaRNC"

                ' Running ConsultaRNC instances are ended before the shortcut is replaced.
                CerrarEjecAct(NombreArchivo)

                'Borrar el acceso directo del escritorio de la PC si existe
                Dim Archivo As String = "C:\Users\Public\Desktop\" & NombreArchivo & ".lnk"
                ' The old shortcut is removed from the all-users desktop. The new one is written
                ' to the current user's desktop below, so the two paths differ.
                If File.Exists(Archivo) = True Then
                    Kill(Archivo)
                End If

                'Creando Acceso directoConsulta
                Texto.Refresh()
                Texto.Text = "Creando accesos directos..."
                Texto.Refresh()

                Dim Nom_PC As String = Environment.UserName

                ' The desktop path is the current user's desktop folder as reported by the system.
                Dim NomEjecutable As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), NombreArchivo & ".lnk")
                ' Uses the WScript.Shell COM object late-bound to build the .lnk file. The
                ' shortcut is written to disk only when Save is called.
                Dim WshShell = CreateObject("WScript.Shell")
                Dim MiAcceso = WshShell.CreateShortcut(NomEjecutable)
                ' The ",0" suffix selects the first icon inside the executable. Both the icon and
                ' the target point at ConsultaRNC.exe in the application's startup folder.
                MiAcceso.IconLocation = Application.StartupPath & "\" & NombreArchivo & ".exe,0"
                MiAcceso.TargetPath = Application.StartupPath & "\" & NombreArchivo & ".exe"
                ' In a WScript shortcut, WindowStyle 1 opens the program in a normal window.
                MiAcceso.WindowStyle = 1
                MiAcceso.Description = NombreArchivo
                MiAcceso.Save()

                Texto.Refresh()
                Texto.Text = "Accesos directo creado con exito . . ."
                Texto.Refresh()

            End If

            Return ""
        Catch ex As Exception
            ' On failure the label shows the message, and the same text is returned to the caller.
            Texto.Text = "Error creando acceso directo . . ." & vbCrLf & ex.Message.ToString
            Texto.Refresh()

            Return "Error creando acceso directo . . ." & vbCrLf & ex.Message.ToString
        End Try
    End Function


End Module
