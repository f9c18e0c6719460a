Imports System.Net.Mail
Imports System.Data.SqlClient


Module Email_Installer


    Private EmSaint_Pass As String
    Private EmSaint_Mail As String
    Private EmSaint_Host As String
    Private EmSaint_Titu As String
    Private EmSaint_Port As String
    Private EmSaint_Prot As String
    Private EmSaint_Body As String
    Private EmSaint_EsBody As String
    Private EmUser_Pass As String
    Private EmUser_Mail As String
    Private EmUser_Host As String
    Private EmUser_Titu As String
    Private EmUser_Port As String
    Private EmUser_Prot As String

    Public RespCorreo As String
    Public EmailSaint As New DatosEmail
    Public CodProvClie As String
    Public EnvEmail As Integer
    Public EmailClient As String
    Public CCopia As String
    Public CopiaO As String
    Public Cuerpo As String
    Public Asunto As String
    Public Destinatario As String
    Public MultiCorreo As String

    Function MiIp() As String
        Dim Res_IP As System.Net.IPAddress = Nothing

        Dim Ip As String = ""
        Dim Ip_Bis As String = ""


        Dim IpTres() As System.Net.IPAddress = System.Net.Dns.GetHostEntry(My.Computer.Name).AddressList
        Ip = IpTres.FirstOrDefault(Function(i) i.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork).ToString


        Dim IpDos() As System.Net.IPAddress = System.Net.Dns.GetHostByName(My.Computer.Name).AddressList
        For BA As Integer = 0 To IpDos.LongCount - 1
            Ip_Bis = IpDos(BA).ToString
        Next
        Dim Ipx As String = ""
        If System.Net.IPAddress.TryParse(Ip_Bis, Res_IP) Then
            Ipx = Ip_Bis
        Else
            Ipx = Ip
        End If

        Return Ipx
    End Function

    Function ValidarCampo_Mail(ByVal sMail As String) As String

        Try
            If Not System.Text.RegularExpressions.Regex.IsMatch(sMail, "^[_a-z0-9-.]+(\.[_a-z0-9-]+)*@[a-z0-9-]+(\.[a-z0-9-]+)*(\.[a-z]{2,4})$") Then
                ValidarCampo_Mail = "Dirección de correo electronico no valida," & vbCrLf & "El correo debe tener el formato: nombre@dominio.com, " & vbCrLf & "Por favor seleccione un correo valido"
            Else
                ValidarCampo_Mail = "1"
            End If
        Catch ex As Exception
            ValidarCampo_Mail = ex.Message
        End Try
    End Function

    Function Pais() As String
        Dim enti As New Propiedades
        enti.Cadena = My.Settings.ConxSQL
        Dim TbPrais As DataTable = Conex.MostrarConeXActiva(enti)
        Pais = TbPrais.Rows(0).Item("Pais").ToString
        Return Pais
    End Function

    Function BodyDefault() As String
        Dim Email_Body As String
        Email_Body = "Un placer en saludarle a nombre de nuestra organización " & vbCrLf & My.Settings.EmpAct & vbCrLf & "Adjunto enviamos los siguientes documentos: "
        Return Email_Body
    End Function

    Public Sub MostrarConfEmailSaint(ByRef TipoCorreo_F As String)

        Try
            Conexion()
            Dim SqlConsulta As String
            SqlConsulta = "SELECT * FROM SACONF"
            Dim Comm1 As New SqlCommand(SqlConsulta, cnn)
            Dim Reader1 As SqlDataReader = Comm1.ExecuteReader

            If Reader1.Read = True Then

                EmSaint_Pass = DesTo64(Reader1("IMailPWD").ToString)
                EmSaint_Host = Reader1("IMailHost").ToString
                EmSaint_Mail = Reader1("IMailUser").ToString
                EmSaint_Titu = Reader1("IMailSender").ToString
                EmSaint_Port = Reader1("IMailPort").ToString
                EmSaint_Prot = Reader1("IMailSSL").ToString
                EmSaint_EsBody = Reader1("IMailEsBody").ToString
                If EmSaint_EsBody = "0" Then EmSaint_Body = BodyDefault() Else EmSaint_Body = Reader1("IMailBody").ToString

            End If


            Reader1.Close()

            Dim SentQuery1 As String
            SentQuery1 = "SELECT * FROM SSUSRS WHERE CodUsua=@CodUsua"
            Dim Comm2 As New SqlCommand(SentQuery1, cnn)
            Comm2.Parameters.AddWithValue("@CodUsua", If(My.Settings.CodUsua, ""))
            Dim Reader2 As SqlDataReader = Comm2.ExecuteReader

            If Reader2.Read = True Then

                EmUser_Pass = DesTo64(Reader2("EmailPWD").ToString)
                EmUser_Mail = Reader2("Email").ToString
                EmUser_Host = Reader2("EmailHost").ToString
                EmUser_Port = Reader2("EmailPort").ToString
                EmUser_Prot = Reader2("EmailSSL").ToString
                EmUser_Titu = My.Settings.EmpAct

            End If
            Reader2.Close()

            If TipoCorreo_F = "Mixto" Then
                If EmUser_Pass <> "" And EmUser_Mail <> "" And EmUser_Host <> "" And EmUser_Port <> "" Then
                    EmailSaint.Password = EmUser_Pass
                    EmailSaint.Host = EmUser_Host
                    EmailSaint.Email = EmUser_Mail
                    EmailSaint.Titulo = EmUser_Titu
                    EmailSaint.Puerto = EmUser_Port
                    EmailSaint.Protocolo = EmUser_Prot
                    EmailSaint.MailBody = EmSaint_Body
                    EmailSaint.EsBody = EmSaint_EsBody
                Else
                    EmailSaint.Password = EmSaint_Pass
                    EmailSaint.Host = EmSaint_Host
                    EmailSaint.Email = EmSaint_Mail
                    EmailSaint.Titulo = EmSaint_Titu
                    EmailSaint.Puerto = EmSaint_Port
                    EmailSaint.Protocolo = EmSaint_Prot
                    EmailSaint.MailBody = EmSaint_Body
                    EmailSaint.EsBody = EmSaint_EsBody
                End If
            ElseIf TipoCorreo_F = "Saint" Then
                EmailSaint.Password = EmSaint_Pass
                EmailSaint.Host = EmSaint_Host
                EmailSaint.Email = EmSaint_Mail
                EmailSaint.Titulo = EmSaint_Titu
                EmailSaint.Puerto = EmSaint_Port
                EmailSaint.Protocolo = EmSaint_Prot
                EmailSaint.MailBody = EmSaint_Body
                EmailSaint.EsBody = EmSaint_EsBody
            ElseIf TipoCorreo_F = "User" Then
                EmailSaint.Password = EmUser_Pass
                EmailSaint.Host = EmUser_Host
                EmailSaint.Email = EmUser_Mail
                EmailSaint.Titulo = EmUser_Titu
                EmailSaint.Puerto = EmUser_Port
                EmailSaint.Protocolo = EmUser_Prot
                EmailSaint.MailBody = EmSaint_Body
                EmailSaint.EsBody = EmSaint_EsBody
            End If
            Return

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al ver configuracion de email Saint", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Función para Enviar Estadisticas e Instalaciones
    ''' </summary>
    Public Sub Enviar_Correo_Installer()
        System.Net.ServicePointManager.Expect100Continue = False
        Dim Puerto As String
        If Form2.ComboBox1.Text = "Venezuela" Then
            Puerto = "587"
        Else
            Puerto = "25"
        End If
        Dim EmailS1 As String = "envios@proveedor.example"
        Dim PasswordS1 As String = "<ENCRYPTED_SMTP_PASSWORD>"
        Dim PuertoS1 As String = Puerto
        Dim SHost As String = "smtp.gmail.com"
        Dim EmailR As String = "mesa@proveedor.example"
        Dim EmailR2 As String = "consultor@socio.example"
        Dim EmailR3 As String = "contacto@distribuidor.example"

        Dim Password As String = Encriptacion.Desencriptar(PasswordS1)

        Dim TbSaconf As DataTable = Conex.MostrarSACONF
        Dim EmpRif As String = Api_DescripEmp, DirF1 As String = TbSaconf.Rows(0).Item("Direc1").ToString, DirF2 As String = TbSaconf.Rows(0).Item("Direc2").ToString
        Dim Telefono As String = TbSaconf.Rows(0).Item("Telef").ToString & " Api " & Api_Telefono, RifF As String = TbSaconf.Rows(0).Item("RIF").ToString & " Api " & Api_Rif, NumberSerial As String = TbSaconf.Rows(0).Item("NroSerial").ToString, KeySerial As String = TbSaconf.Rows(0).Item("KeySerial").ToString, IdVers As String = TbSaconf.Rows(0).Item("IdVersion").ToString, MesCurso As String = TbSaconf.Rows(0).Item("MesCurso").ToString, EmaiEmp As String = TbSaconf.Rows(0).Item("Email").ToString & " Api " & Api_Email
        Dim NamePC As String = My.Computer.Name
        Dim CartaMail As New Net.Mail.MailMessage
        Dim ClienteS As New Net.Mail.SmtpClient
        Try
            ClienteS.Credentials = New Net.NetworkCredential(EmailS1, Password)
            ClienteS.Host = SHost
            ClienteS.Port = PuertoS1
            ClienteS.EnableSsl = True

            CartaMail.To.Add(EmailR)
            CartaMail.CC.Add(EmailR2)
            CartaMail.CC.Add(EmailR3)
            CartaMail.From = New MailAddress(EmailR2, "FullEdition", System.Text.Encoding.UTF8)
            CartaMail.Subject = "Nueva Instalación"
            CartaMail.SubjectEncoding = System.Text.Encoding.UTF8
            CartaMail.Body = "La Aplicacón FullEdition a Registrado una nueva instalación al cliente:" & vbCrLf & EmpRif & vbCrLf & RifF & vbCrLf & DirF1 & " " & DirF2 & vbCrLf & Telefono & "  Email:  " & EmaiEmp & vbCrLf & "Licencia  " & NumberSerial & "  Key  " & KeySerial & vbCrLf & "Versión Saint  " & IdVers & "  Mes Curso Actual  " & MesCurso & "  Estación  " & NamePC & vbCrLf & "Pais " & Pais() & " Api " & Api_Pais & vbCrLf & "Versión de producto  " & IdVersion & vbCrLf & "Canal Integrador  " & Form2.Label12.Text & vbCrLf & "ID  " & Form2.TextBox6.Text & " Representante  " & Form2.Label20.Text & vbCrLf
            CartaMail.BodyEncoding = System.Text.Encoding.UTF8
            CartaMail.Priority = MailPriority.Normal
            CartaMail.IsBodyHtml = False
            CartaMail.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure

            ClienteS.Send(CartaMail)
        Catch ex As System.Net.Mail.SmtpException

        End Try
        CartaMail = Nothing
        ClienteS = Nothing
    End Sub


    Public Function ProbarCorreo(ByRef ServSMTP As String, ByVal Puerto As String, ByVal CorreoSal As String, ByVal Password As String, ByVal Titulo As String, ByVal CorreoEnt As String) As Boolean

        System.Net.ServicePointManager.Expect100Continue = False
        Dim CartaMail As New Net.Mail.MailMessage
        Dim ClienteS As New Net.Mail.SmtpClient
        Try
            ClienteS.Credentials = New Net.NetworkCredential(CorreoSal, Password)
            ClienteS.Host = ServSMTP
            ClienteS.Port = Puerto
            If LCase(ServSMTP) Like "*smtp*" Then ClienteS.EnableSsl = True Else ClienteS.EnableSsl = False


            CartaMail.From = New MailAddress(CorreoSal, Titulo, System.Text.Encoding.UTF8)
            CartaMail.To.Add(CorreoEnt)
            CartaMail.Subject = "Prueba"
            CartaMail.SubjectEncoding = System.Text.Encoding.UTF8
            CartaMail.Body = "La Aplicacón FullEdition a enviado un correo de prueba"
            CartaMail.BodyEncoding = System.Text.Encoding.UTF8
            CartaMail.Priority = MailPriority.Normal
            CartaMail.IsBodyHtml = False
            CartaMail.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure

            ClienteS.Send(CartaMail)
            Return True
        Catch ex As System.Net.Mail.SmtpException
            MessageBox.Show(ex.Message, "Error al comprobar correo", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Sub ModificarEmailSaint(ByRef Host As String, ByVal Puerto As String, ByVal Protocol As String, ByVal Correo As String, ByVal Password As String, ByVal Titulo As String, ByVal MailBody As String, ByVal EsBody As Integer)

        Conexion()
        Dim sql As String
        Dim Guardar As SqlCommand

        sql = "UPDATE SACONF SET IMailHost=@Host,
                                    IMailPort=@Puerto,
                                    IMailSSL=@Protocol,
			                        IMailUser=@Correo,
			                        IMailPwd=@Password,
			                        IMailSender=@Titulo,
                                    IMailBody=@MailBody,
                                    IMailEsBody=@EsBody"

        Guardar = New SqlCommand(sql, cnn)
        Guardar.Parameters.AddWithValue("@Host", If(Host, ""))
        Guardar.Parameters.AddWithValue("@Puerto", If(Puerto, ""))
        Guardar.Parameters.AddWithValue("@Protocol", If(Protocol, ""))
        Guardar.Parameters.AddWithValue("@Correo", If(Correo, ""))
        Guardar.Parameters.AddWithValue("@Password", If(Password, ""))
        Guardar.Parameters.AddWithValue("@Titulo", If(Titulo, ""))
        Guardar.Parameters.AddWithValue("@MailBody", If(MailBody, ""))
        Guardar.Parameters.AddWithValue("@EsBody", CStr(EsBody))
        Try
            Guardar.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al guardar cambios Email Saint", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            If (cnn.State = ConnectionState.Open) Then cnn.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Funcion Usando SMTP para enviar correo
    ''' </summary>
    ''' <param name="Correo"> Email del Destinatario</param>
    ''' <param name="Con_Copia">Direcciones de Correos con copia CC</param>
    ''' <param name="Con_CopiaO">Copia oculta</param>
    ''' <param name="Asunto_Email"> Asunto del Correo</param>
    ''' <param name="Cuerpo_Email">Cuerpo del Mensaje</param>
    ''' <param name="RutaAdjunto">Adjunto con / separados por |</param>
    Public Sub Enviar_Correo(ByRef Correo As String, ByVal Con_Copia As String, ByVal Con_CopiaO As String, ByVal Asunto_Email As String, ByVal Cuerpo_Email As String, ByVal RutaAdjunto As String)
        System.Net.ServicePointManager.Expect100Continue = False
        Dim DatosAdjuntos As String() = Split(RutaAdjunto, "|")
        Dim Correos As String() = Split(Correo, ";")
        Dim Correos_CC As String() = Split(Con_Copia, ";")
        Dim Correos_COC As String() = Split(Con_CopiaO, ";")

        Dim EmailSal As String
        Dim PasswordSal As String
        Dim Puerto As String
        Dim Protocol As String
        Dim Host As String
        Dim Titulo As String

        EmailSal = EmailSaint.Email
        PasswordSal = EmailSaint.Password
        Puerto = EmailSaint.Puerto
        Protocol = EmailSaint.Protocolo
        Host = EmailSaint.Host
        Titulo = EmailSaint.Titulo

        Dim CartaMail As New Net.Mail.MailMessage
        Dim ClienteS As New Net.Mail.SmtpClient
        Try
            ClienteS.Credentials = New Net.NetworkCredential(EmailSal, PasswordSal)
            ClienteS.Host = Host
            ClienteS.Port = Puerto
            If LCase(Host) Like "*smtp*" Then ClienteS.EnableSsl = True Else ClienteS.EnableSsl = False


            CartaMail.From = New MailAddress(EmailSal, Titulo, System.Text.Encoding.UTF8)

            For p As Integer = 0 To Correos.LongCount - 1
                Dim Correo_Receptores As New String(CStr(Correos(p)).ToCharArray)
                If Correo_Receptores <> "" Then CartaMail.To.Add(Correo_Receptores)
            Next

            For p As Integer = 0 To Correos_CC.LongCount - 1
                Dim Correo_ReceptoresCC As New String(CStr(Correos_CC(p)).ToCharArray)
                If Correo_ReceptoresCC <> "" Then CartaMail.CC.Add(Correo_ReceptoresCC)
            Next

            For p As Integer = 0 To Correos_COC.LongCount - 1
                Dim Correo_ReceptoresCCC As New String(CStr(Correos_COC(p)).ToCharArray)
                If Correo_ReceptoresCCC <> "" Then CartaMail.Bcc.Add(Correo_ReceptoresCCC)

            Next
            If RutaAdjunto <> "" Then
                For i As Integer = 0 To DatosAdjuntos.LongCount - 1
                    Dim Archivo As New Net.Mail.Attachment(DatosAdjuntos(i))
                    CartaMail.Attachments.Add(Archivo)
                Next
            End If

            CartaMail.Subject = Asunto_Email
            CartaMail.SubjectEncoding = System.Text.Encoding.UTF8
            CartaMail.Body = Cuerpo_Email
            CartaMail.BodyEncoding = System.Text.Encoding.UTF8
            CartaMail.Priority = MailPriority.Normal
            CartaMail.IsBodyHtml = False
            CartaMail.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure

            ClienteS.Send(CartaMail)
            CartaMail.Attachments.Dispose()
            RespCorreo = "1"
        Catch ex As System.Net.Mail.SmtpException
            CartaMail.Attachments.Dispose()
            RespCorreo = ex.Message
        End Try
        CartaMail = Nothing
        ClienteS = Nothing
    End Sub


End Module


Class DatosEmail
    Public Property Password As String
    Public Property Host As String
    Public Property Puerto As String
    Public Property Email As String
    Public Property Titulo As String
    Public Property MailBody As String
    Public Property EsBody As String
    Public Property Protocolo As String
End Class
