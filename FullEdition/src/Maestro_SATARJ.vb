' Declares module-level payment values and lists instrument definitions from SATARJ for display.
' MostrarSATARJ joins each SATARJ row with its optional bank and account setup and builds up to
' three independent filters, each adding its parameter only when its argument is non-empty. Like
' the other lookups it runs through the shared cnn and cmd, reports any exception in a message box
' and returns Nothing, and closes cnn in Finally.
Imports System.Data
Imports System.Data.SqlClient

Module Maestro_SATARJ
    Public SaldoPag As Decimal
    Public CodTarj As String
    ''' <summary>
    ''' The query in MostrarSATARJ labels TipoIns codes 0 through 10, including 0 as EFECTIVO and 8
    ''' to 10; any other code gets a NULL TipoTarj.
    ''' </summary>
    Public TipoIns As Integer 'TIPO DE INSTRUMENTO 1- CREDITO, 2- DEBITO, 3- TRANSFERENCIA, 4- CONSIGNACION, 5- CHEQUE, 6- ANTICIPO, 7- RET-IVA
    Public Referencia As String
    Public MontoInst As Decimal
    Public TipoPago As Integer
    Public FechaPag As DateTime
    Public ImpuestoD As Decimal
    Public DT_FORMASPAGOS As DataTable
    Public DT_TOTSAIPAVTA As DataTable
    Public Function MostrarSATARJ(ByRef CodTarj_F As String, TipoIns_F As String, Filtro_F As String) As DataTable
        Dim Filtro_CodTarj As String = ""
        Dim Filtro_TipoInst As String = ""
        Dim Filtro_D As String = ""
        ' The filters are combined with AND, so TipoIns_F "1" with Filtro_F "VI" returns only
        ' type-1 rows whose code or description starts with VI.
        If CodTarj_F <> "" Then
            Filtro_CodTarj = "AND A.CodTarj=@CodTarj "
        End If
        If TipoIns_F <> "" Then
            Filtro_TipoInst = "AND A.TipoIns=@TipoIns "
        End If
        If Filtro_F <> "" Then
            Filtro_D = "AND (A.CodTarj LIKE @Filtro + '%' OR A.Descrip LIKE @Filtro + '%') "
        End If
        Try
            Conexion()
            ' Monto is rounded to two decimals and returned as text (12.345 becomes "12.35").
            ' Simbolo is MULTIPLICA only when TipoTra is 0. The LEFT JOINs keep cards without a
            ' SATARJ_50 entry, with NULL bank and account columns.
            cmd = New SqlCommand("SELECT  
	A.CodTarj,A.Descrip,
	CASE A.TipoIns
		WHEN 0 THEN 'EFECTIVO'
		WHEN 1 THEN 'TARJETA DE CREDITO' 
		WHEN 2 THEN 'TARJETA DE DEBITO'
		WHEN 3 THEN 'TRANSFERENCIAS'
		WHEN 4 THEN 'CONSIGNACION'
		WHEN 5 THEN 'CHEQUE'
		WHEN 6 THEN 'ANTICIPO'
		WHEN 7 THEN 'RET-IVA'
		WHEN 8 THEN 'RET-ISLR'
		WHEN 9 THEN 'FIDELIDAD'
		WHEN 10 THEN 'GIRO'
	END TipoTarj,
	CONVERT(VARCHAR,CAST(A.Monto AS DECIMAL(28,2))) Monto,
	IIF(A.TipoTra=0,'MULTIPLICA','DIVIDE') Simbolo,
	A.Clase,A.Activo,A.TipoIns,A.Impuesto,A.RetenIVA,
    B.CodBanc,C.Descripcion DesBanc,B.CtaCr,D.Descripcion DesCtaCr,B.CtaDb,E.Descripcion DesCtaDb
FROM SATARJ A
    LEFT JOIN SATARJ_50 B ON B.CodTarj=A.CodTarj
    LEFT JOIN SBBANC    C ON C.CodBanc=B.CodBanc
    LEFT JOIN SBCTAS    D ON D.CodCta=B.CtaCr
    LEFT JOIN SBCTAS    E ON E.CodCta=B.CtaDb
WHERE (1=1) " & Filtro_CodTarj & Filtro_TipoInst & Filtro_D & "
ORDER BY A.TipoIns")
            cmd.Connection = cnn
            If CodTarj_F <> "" Then
                cmd.Parameters.AddWithValue("@CodTarj", CodTarj_F)
            End If
            If TipoIns_F <> "" Then
                cmd.Parameters.AddWithValue("@TipoIns", TipoIns_F)
            End If
            If Filtro_F <> "" Then
                cmd.Parameters.AddWithValue("@Filtro", Filtro_F)
            End If
            If cmd.ExecuteNonQuery Then
                Using DT As New DataTable
                    Using Adap As New SqlDataAdapter(cmd)
                        Adap.Fill(DT)
                        Return DT
                    End Using
                End Using
            Else
                Return Nothing
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar SATARJ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
End Module
