Module Bancos

    Public CodBanc, DesBanc, CodCtaCr, DesCtaCr, CodCtaDb, DesCtaDb, NOpe, ResultOPe As String

    ''' <summary>
    ''' Must run before CrearVistaConciliaciones, because CREATE VIEW fails if the view already
    ''' exists.
    ''' </summary>
    Public Sub BorrarVistaConciliaciones()
        Call Conexion()
        Dim Str As String = "IF OBJECT_ID('dbo.VW_ADM_SBCONC_DMX_FE') IS NOT NULL 
    BEGIN
        DROP VIEW [dbo].[VW_ADM_SBCONC_DMX_FE];
    END;"
        Dim cmd As New SqlClient.SqlCommand(Str, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Vista VW_ADM_SBCONC_DMX_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    Public Sub CrearVistaConciliaciones()
        Call Conexion()
        ' CREATE VIEW has to be the only statement in its batch, so the existence check lives in
        ' BorrarVistaConciliaciones. Descrip is built from FechaF: a month-3 date in year Y gives
        ' 'CONCILIACION DEL MES DE MARZO DE Y'. The inner join leaves out reconciliations whose
        ' CodBanc has no SBBANC row.
        Dim Str As String = "CREATE VIEW [dbo].[VW_ADM_SBCONC_DMX_FE] AS
                 SELECT A.NoConc,  'CONCILIACION DEL MES DE '+ 
                 CASE WHEN MONTH(FechaF)=01 THEN 'ENERO'
                 WHEN MONTH(FechaF)=02 THEN 'FEBRERO'
	             WHEN MONTH(FechaF)=03 THEN 'MARZO'
	             WHEN MONTH(FechaF)=04 THEN 'ABRIL'
	             WHEN MONTH(FechaF)=05 THEN 'MAYO'
	             WHEN MONTH(FechaF)=06 THEN 'JUNIO'
	             WHEN MONTH(FechaF)=07 THEN 'JULIO'
	             WHEN MONTH(FechaF)=08 THEN 'AGOSTO'
	             WHEN MONTH(FechaF)=09 THEN 'SEPTIEMBRE'
	             WHEN MONTH(FechaF)=10 THEN 'OCTUBRE'
	             WHEN MONTH(FechaF)=11 THEN 'NOVIEMBRE'
	             WHEN MONTH(FechaF)=12 THEN 'DICIEMBRE'  ELSE 'MES ERRADO' END +' DE ' + CONVERT(VARCHAR,YEAR(FechaF)) AS Descrip, 
                 A.FechaF,A.CodBanc,B.Descripcion Banco,A.Descripcion
                 FROM SBCONC A
                 INNER JOIN SBBANC B ON A.CodBanc= B.CodBanc"
        Dim cmd As New SqlClient.SqlCommand(Str, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Vista VW_ADM_SBCONC_DMX_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    Public Function MostrarBancos(ByRef Filtro_F As String, EsConcilia_F As Boolean) As DataTable
        Dim FiltroTmp_F As String = ""
        If Filtro_F <> "" Then
            FiltroTmp_F = "AND (CodBanc LIKE @Filtro + '%' OR Descripcion LIKE @Filtro + '%') "
        End If
        Try
            ' Uses its own connection, disposed by Using, rather than the shared cnn.
            Using Con As New SqlClient.SqlConnection(ConxSQL)
                Con.Open()
                ' Descrip is the bare description when NoCuenta is empty, otherwise 'Descripcion -
                ' NoCuenta'.
                cmd = New SqlClient.SqlCommand("SELECT *,IIF(NoCuenta='',Descripcion,Descripcion +' - '+ NoCuenta) Descrip FROM SBBANC WHERE (1=1) " + FiltroTmp_F)
                cmd.Connection = Con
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
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar SBBANC ! ! !", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function

    Public Function MostrarConciliaciones(ByRef CodBanc_F As String, FechaDesde As String, FechaHasta As String) As DataTable
        Dim FiltroTmp_F As String = ""
        Dim FechaTmp_F As String = ""
        If CodBanc_F <> "" Then
            FiltroTmp_F = "AND CodBanc=@CodBanc "
        End If
        If FechaDesde <> "" And FechaHasta <> "" Then
            FechaTmp_F = "AND FechaF BETWEEN @FechaDesde + ' 00:00:00' AND @FechaHasta + ' 23:59:59' "
        End If
        Try
            Call Conexion()
            cmd = New SqlClient.SqlCommand("SET DATEFORMAT YMD;
    SELECT * FROM VW_ADM_SBCONC_DMX_FE WHERE (1=1) " + FiltroTmp_F + FechaTmp_F + "Order By CodBanc,Descrip")
            cmd.Connection = cnn
            cmd.Parameters.AddWithValue("@CodBanc", If(CodBanc_F, ""))
            cmd.Parameters.AddWithValue("@FechaDesde", If(FechaDesde, ""))
            cmd.Parameters.AddWithValue("@FechaHasta", If(FechaHasta, ""))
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
            MessageBox.Show(ex.Message, "Error al ejecutar Query Mostrar conciliaciones!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn IsNot Nothing AndAlso cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function

    Public Function MostrarPlanCtasBancos(ByRef Filtro_F As String) As DataTable
        Dim FiltroTmp_F As String = ""
        If Filtro_F <> "" Then
            FiltroTmp_F = "AND (CodCta LIKE @Filtro + '%' OR Descripcion LIKE @Filtro + '%') "
        End If
        Try
            Using Con As New SqlClient.SqlConnection(ConxSQL)
                Con.Open()
                cmd = New SqlClient.SqlCommand("SET DATEFORMAT YMD;
SELECT 
	CodCta,Descripcion,IIF(CtaMov=1,'SI','')CtaMov,IIF(CtaTer=1,'SI','')CtaTer 
FROM SBCTAS WHERE (1=1) " + FiltroTmp_F)
                cmd.Connection = Con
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
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar SBCTAS ! ! !", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function
    Public Sub BorrarConciliaciones()
        Call Conexion()
        ' Deletes the reconciliation header and frees its transactions: Estado goes back to '1'
        ' and NoConc to 0, so they can be reconciled again.
        Dim Str As String = "DELETE FROM SBCONC WHERE CodBanc= @CodBanc AND NoConc= @NoConc
                  UPDATE SBTRAN SET Estado='1', NOCONC=0 WHERE CodBanc= @CodBanc AND NoConc= @NoConc"
        Dim cmd As New SqlClient.SqlCommand(Str, cnn)
        Try
            ' Only grid rows whose first cell is checked are reversed. The same command is reused,
            ' with its parameters cleared for each row. An error stops the loop, leaves the rows
            ' already reversed as they are, and skips the success message.
            For I = 0 To Form23.EdoConc.Rows.Count - 1
                With Form23.EdoConc.Rows(I)
                    If Form23.EdoConc.Rows(I).Cells(0).Value Then
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@NoConc", Convert.ToString(.Cells("NoConc").FormattedValue))
                        cmd.Parameters.AddWithValue("@CodBanc", Convert.ToString(.Cells("CodBanc").FormattedValue))
                        cmd.ExecuteNonQuery()
                    End If
                End With
            Next I
            MsgBox("Operación reversada con Exito", vbInformation)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al reversar conciliaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    Public Function MostrarTransaccionesBanco(ByRef CodBanc_F As String, Filtro_F As String, FechaDesde As String, FechaHasta As String) As DataTable
        Dim FiltroTmp_F As String = ""
        Dim FechaTmp_F As String = ""
        Dim FiltroTmp2_F As String = ""
        If CodBanc_F <> "" Then
            FiltroTmp_F = "AND CodBanc=@CodBanc "
        End If
        If Filtro_F <> "" Then
            FiltroTmp2_F = "AND (Descripcion LIKE @Filtro + '%' OR Documento LIKE @Filtro + '%' OR NumeroT LIKE @Filtro + '%') "
        End If
        If FechaDesde <> "" And FechaHasta <> "" Then
            FechaTmp_F = "AND Fecha BETWEEN @FechaDesde + ' 00:00:00' AND @FechaHasta + ' 23:59:59' "
        End If
        Try
            Call Conexion()
            ' Transactions with Estado 2 and those without a NumeroT are never listed. Newest
            ' NumeroT comes first.
            cmd = New SqlClient.SqlCommand("SET DATEFORMAT YMD;
    SELECT * FROM SBTRAN WHERE (Estado<>2) AND (ISNULL(NumeroT,'')<>'') " + FiltroTmp_F + FechaTmp_F + FiltroTmp2_F + "ORDER BY NumeroT DESC,Documento")
            cmd.Connection = cnn
            cmd.Parameters.AddWithValue("@CodBanc", If(CodBanc_F, ""))
            cmd.Parameters.AddWithValue("@Filtro", If(Filtro_F, ""))
            cmd.Parameters.AddWithValue("@FechaDesde", If(FechaDesde, ""))
            cmd.Parameters.AddWithValue("@FechaHasta", If(FechaHasta, ""))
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
            MessageBox.Show(ex.Message, "Error al mostrar SBTRAN ! ! !", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn IsNot Nothing AndAlso cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function

    Public Function BorrarTransaccionesBancosFE(ByRef DGV As DataGridView) As String
        Dim Mens_F As String = ""
        ResultOPe = ""
        Try
            Call Conexion()
            Dim Str As String = ""
            ' Each statement adds @@ERROR to the counter, and any nonzero total rolls back all
            ' four statements for that operation. SERIALIZABLE holds the rows read until commit or
            ' rollback.
            Str = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
	BEGIN TRANSACTION PORLOTE
		SET DATEFORMAT YMD;
		DECLARE
			@NUMEROT VARCHAR(20),
			@NUMERRORS INT;
		SET @NUMERRORS=0;
			DELETE FROM SBTRAN WHERE (CodBanc=@CodBanc) AND (NOpe=@NOpe)
				SET @NUMERRORS=@NUMERRORS+@@ERROR;
			DELETE FROM SBDIFE WHERE (CodBanc=@CodBanc) AND (NOpe=@NOpe)
				SET @NUMERRORS=@NUMERRORS+@@ERROR;
			DELETE FROM SBDTRN WHERE (CodBanc=@CodBanc) AND (NOpe=@NOpe) 
				SET @NUMERRORS=@NUMERRORS+@@ERROR;
			UPDATE SBBANC SET SaldoAct=SaldoAct + @Monto WHERE (CodBanc=@CodBanc) 
				SET @NUMERRORS=@NUMERRORS+@@ERROR;
	IF @NUMERRORS>0
		ROLLBACK TRANSACTION PORLOTE;
	ELSE
		COMMIT TRANSACTION PORLOTE;"
            Dim cmd As New SqlClient.SqlCommand(Str, cnn)
            ' 30 * 60 = 1800 seconds, which is thirty minutes per batch.
            Dim to_F As Integer = 30 * 60
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = to_F
            ' Each selected row runs as its own batch and its own transaction. An exception on one
            ' row ends the loop, and rows already processed stay deleted.
            For I = 0 To DGV.SelectedRows.Count - 1
                With DGV.SelectedRows(I)
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CodBanc", Convert.ToString(.Cells("CodBanc").FormattedValue))
                    cmd.Parameters.AddWithValue("@NOpe", Convert.ToString(.Cells("NOpe").FormattedValue))
                    ' The grid amount is negated to undo its effect on the balance. A Monto of 150
                    ' lowers SaldoAct by 150, and a Monto of -40 raises it by 40.
                    cmd.Parameters.AddWithValue("@Monto", Convert.ToDecimal(.Cells("Monto").Value) * -1)
                    cmd.ExecuteNonQuery()
                    ' ResultOPe collects a summary of each row whose command returned without an
                    ' exception. The caller reads it alongside the returned message.
                    ResultOPe = ResultOPe + " Documento: " & .Cells("Documento").FormattedValue & vbCrLf & " Descripción: " & .Cells("Descripcion").FormattedValue & vbCrLf & " NOpe: " & .Cells("NOpe").FormattedValue & vbCrLf & " NumeroT: " & .Cells("NumeroT").FormattedValue & vbCrLf & " Tipo: " & .Cells("AOD").FormattedValue & vbCrLf & " Monto: " & .Cells("Monto").FormattedValue & vbCrLf
                End With
            Next I
            ' An empty return means no exception occurred.
            Return Mens_F
        Catch ex As Exception
            ' Unlike the other routines, this one returns the error text instead of showing a
            ' message box.
            Mens_F = "Error al enviar registros" + vbCrLf + ex.Message
            Return Mens_F
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function

End Module
