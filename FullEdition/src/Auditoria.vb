Module Auditoria
    Public Caso, Modulo, FechaDoc As String
    Public Sub CrearTablaAuditoria()
        Call Conexion()
        ' Creates FullAudi only when it is missing. On that first creation it copies the rows from
        ' FULLEDITION.dbo.FullAudi, if that table exists. NroCaso is an identity, so copied rows
        ' get new case numbers, and FechaDoc is not copied, so those rows have it NULL.
        Dim Str As String = "IF OBJECT_ID (N'dbo.FullAudi', N'U') IS NULL
    BEGIN
        Create Table FullAudi( 
        NroCaso int IDENTITY (1, 1) PRIMARY KEY NOT NULL,
        Usuario Varchar(20),
        Estacion Varchar(40),
        FechaCaso Datetime,
        Caso Varchar(MAX),
        NroDocument Varchar(40),
        NroDocAfect Varchar(40),
        FechaDoc Datetime,
        Modulo Varchar(20),
        Empresa Varchar(60))
		IF OBJECT_ID (N'FULLEDITION.dbo.FullAudi', N'U') IS NOT NULL
			BEGIN
				INSERT INTO FullAudi(Usuario,Estacion,FechaCaso,Caso,NroDocument,NroDocAfect,Modulo,Empresa)
				SELECT Usuario,Estacion,FechaCaso,Caso,NroDocument,NroDocAfect,Modulo,Empresa FROM FULLEDITION.dbo.FullAudI
			END;
    END;"
        Dim cmd As New SqlClient.SqlCommand(Str, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Tabla FullAudi", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    Public Sub InsertarRegAudi(Caso_F As String, NumeroD_F As String, NumeroN_F As String, FechaE_F As String, Modulo_F As String)
        '               NroCASO     Usuario    Estacion   FechaCaso   Caso    NumeroDoc  NumeroDocAfec   Modulo
        Call Conexion()
        ' An empty document date defaults to today as an 8-digit year-month-day string, which SET
        ' DATEFORMAT YMD reads correctly.
        If FechaE_F = "" Then FechaE_F = Format(Now, "yyyyMMdd")
        ' Quotes in the case text are turned into '*', so stored Caso text never contains a single
        ' quote. FechaCaso comes from the server clock, not the workstation.
        Dim Str As String = "SET DATEFORMAT YMD;
    Insert Into FullAudi (Usuario,Estacion,FechaCaso,Caso,NroDocument,NroDocAfect,FechaDoc,Modulo,Empresa) 
                   Values(@Usuario,
                          '" + CadSQL(Estacion) + "', 
                          GETDATE(),
                          '" + Replace(CadSQL(Caso_F), "'", "*") + "',
                          @NroDocument,
                          @NroDocAfect,
                          @FechaDoc,
                          @Modulo,
                          '" + CadSQL(My.Settings.EmpAct) + "')"
        Dim cmd As New SqlClient.SqlCommand(Str, cnn)
        ' Nothing is replaced by an empty string so that every parameter carries a value when the
        ' command is sent.
        cmd.Parameters.AddWithValue("@Usuario", If(My.Settings.CodUsua, ""))
        cmd.Parameters.AddWithValue("@NroDocument", If(NumeroD_F, ""))
        cmd.Parameters.AddWithValue("@NroDocAfect", If(NumeroN_F, ""))
        cmd.Parameters.AddWithValue("@FechaDoc", FechaE_F)
        cmd.Parameters.AddWithValue("@Modulo", If(Modulo_F, ""))
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Registro de Auditoria", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    Public Function MostrarAuditoria(Fdesde_F As String, Fhasta_F As String, Filtro_F As String) As DataTable
        Dim FiltroTmp_F As String = ""
        Dim FechasTmp_F As String = ""
        ' The date filter applies only when both dates are given. The appended times make the
        ' range cover whole days at both ends.
        If Fdesde_F <> "" And Fhasta_F <> "" Then
            FechasTmp_F = "AND A.FechaCaso BETWEEN @Fdesde + ' 00:00:00' AND @Fhasta + ' 23:59:59.997' "
        End If
        If Filtro_F <> "" Then
            ' NroCaso is an int matched with LIKE, so it is compared as text. A filter of 12
            ' matches cases 12, 120, 1200 and so on.
            FiltroTmp_F = " AND (A.NroCaso LIKE @Filtro + '%' OR A.Usuario LIKE @Filtro + '%' OR A.Estacion LIKE @Filtro + '%' OR A.Modulo LIKE @Filtro + '%') "
        End If
        Try
            Call Conexion()
            cmd = New SqlClient.SqlCommand("SET DATEFORMAT YMD;
    SELECT A.* FROM FullAudi A
    WHERE (1=1) " + FechasTmp_F + FiltroTmp_F + "
    ORDER BY A.FechaCaso DESC")
            cmd.Connection = cnn
            cmd.Parameters.AddWithValue("@Fdesde", If(Fdesde_F, ""))
            cmd.Parameters.AddWithValue("@Fhasta", If(Fhasta_F, ""))
            cmd.Parameters.AddWithValue("@Filtro", If(Filtro_F, ""))
            If cmd.ExecuteNonQuery Then
                Using tblAdmin As New DataTable
                    Using adaptador As New SqlClient.SqlDataAdapter(cmd)
                        adaptador.Fill(tblAdmin)
                        Return tblAdmin
                    End Using
                End Using
            End If
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al ejecutar Query Mostrar Auditoria!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function

End Module
