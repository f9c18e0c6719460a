''' <summary>
''' Maintains and reads a SQL Server view of VAT withholding vouchers (SAACXP rows of type 81 or
''' 82), joined to the documents they withhold against and to suppliers, purchases and tax totals.
''' BorrarVista_RETIVA must run before CrearVista_RETIVA, because CREATE VIEW fails when the view
''' already exists. MostrarVista_RETIVA needs the view to be in place. Each routine calls Conexion()
''' before using the shared connection cnn and closes cnn in its Finally block. Errors are shown in
''' a message box and are not rethrown.
''' </summary>
Module ImpuestosVZLA

#Region "Retencion de IVA - Archivo TXT"

    ''' <summary>
    ''' The IF EXISTS guard turns the drop into a no-op when the view is absent, so calling it
    ''' repeatedly raises no error.
    ''' </summary>
    Public Sub BorrarVista_RETIVA()
        Conexion()
        Dim Sql As String = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_RETIVA_TXT_SOLDANEX_FE') 
    BEGIN
        DROP VIEW [dbo].[VW_ADM_RETIVA_TXT_SOLDANEX_FE]
    END"
        Dim cmd As New SqlClient.SqlCommand(Sql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch es As Exception
            MessageBox.Show(es.Message, "Error al Borrar Vista Ret IVA_TXT", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            If cnn.State = ConnectionState.Open Then

                cnn.Close()

            End If
        End Try
    End Sub

    Public Sub CrearVista_RETIVA()
        Conexion()

        ' FechaR drops the time part by flooring the date's float value. AlicReten is the withheld
        ' amount as a percentage of the document tax, dividing by 1 when that tax is zero or null;
        ' for example, Monto 75 and MtoTax 100 give 75.00. Type 10 maps to '01-FAC', 30 to
        ' '02-N/D', and anything else to '03-N/C'. Reten takes characters 7 to 14 of a voucher
        ' number longer than 8 characters, so '12345600000078' yields 78. Signo is 1 for type 81
        ' and -1 for type 82.
        Dim Sql As String = "CREATE VIEW [dbo].[VW_ADM_RETIVA_TXT_SOLDANEX_FE] WITH ENCRYPTION AS
	SELECT 
		CAST(FLOOR(CAST(RETE.FechaE AS FLOAT)) AS DATETIME) FechaR,
		PROV.ID3,
		PROV.Descrip,
		RETE.NumeroD NroReten,
		ISNULL(DOCR.Monto,0) MtoReten,
		ROUND(CAST(ISNULL(DOCR.Monto,0) * 100 / IIF(ISNULL(FACT.MtoTax,0)=0,1,FACT.MtoTax) AS DECIMAL(28,2)),2) AlicReten,
		CASE 
			WHEN FACT.TipoCxP=10 THEN '01-FAC'
			WHEN FACT.TipoCxP=21 THEN '03-N/C'
			WHEN FACT.TipoCxP=30 THEN '02-N/D'
		ELSE '03-N/C'END TipoDoc,
		FACT.NumeroD Doc,
		CASE WHEN FACT.TIPOCXP=21 THEN ISNULL(FACT.NumeroN,COMP.NumeroN) ELSE '0' END  DocAfect,
		ISNULL(CASE WHEN FACT.TIPOCXP=21 THEN ISNULL(FACT.NroCtrol,COMP.NroCtrol) ELSE FACT.NroCtrol END,'')  NroCtrol,
		FACT.BaseImpo,
		FACT.MtoTax Impuesto,
		FACT.TExento Exento,
		FACT.BaseImpo + FACT.TExento +FACT.MtoTax MtoTotal,
		ISNULL(TAXV.AlicIVA,TAXC.AlicIVA) AlicIVA,
		CASE WHEN LEN(RETE.NumeroD)>8 THEN CAST(SUBSTRING(RETE.NumeroD,7,8) AS INT) ELSE RETE.NumeroD END Reten,
		FORMAT(RETE.FechaE,'yyyyMM') Periodo,
		RETE.NroUnico,
        RETE.CodProv,
        PROV.Email,
		IIF(RETE.TipoCxP=81,1,-1) Signo
	FROM  SAACXP RETE
		LEFT JOIN SAPAGCXP DOCR ON DOCR.NroPpal=RETE.NroUnico
		LEFT JOIN SAACXP   FACT ON FACT.NroUnico=DOCR.NroRegi
		LEFT JOIN SAPROV   PROV ON PROV.CodProv=RETE.CodProv
		LEFT JOIN SACOMP   COMP ON COMP.NumeroD=FACT.NumeroD AND COMP.CodProv=FACT.CodProv AND COMP.TipoCom IN('H','I')
		LEFT JOIN (SELECT NroPpal,SUM(MtoTax) AlicIVA FROM SATAXCXP GROUP BY NroPpal) TAXC 
					ON TAXC.NroPpal=FACT.NroUnico 
		LEFT JOIN (SELECT NumeroD,TipoCom,CodProv,SUM(MtoTax) AlicIVA FROM SATAXCOM GROUP BY NumeroD,TipoCom,CodProv) TAXV 
							ON TAXV.NumeroD=COMP.NumeroD AND TAXV.TipoCom=COMP.TipoCom AND TAXV.CodProv=COMP.CodProv
	WHERE	RETE.TipoCxP IN(81,82);"

        Dim cmd As New SqlClient.SqlCommand(Sql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch es As Exception
            MessageBox.Show(es.Message, "Error al Crear Vista Ret IVA TXT", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            If cnn.State = ConnectionState.Open Then

                cnn.Close()

            End If
        End Try
    End Sub

    ''' <summary>
    ''' Because FechaR carries no time, appending 00:00 and 23:59:59 makes both dates in the range
    ''' inclusive. The results are ordered by Reten.
    ''' </summary>
    Public Function MostrarVista_RETIVA(Fdesde As Propiedades, Fhasta As Propiedades) As DataTable
        Try
            Conexion()

            cmd = New SqlClient.SqlCommand("SELECT * FROM VW_ADM_RETIVA_TXT_SOLDANEX_FE 
							      WHERE FechaR BETWEEN @Fdesde AND @Fhasta
							      ORDER BY Reten")
            cmd.Parameters.AddWithValue("@Fdesde", Fdesde.Fdesde & " 00:00")
            cmd.Parameters.AddWithValue("@Fhasta", Fhasta.Fhasta & " 23:59:59")

            cmd.Connection = cnn

            ' For a SELECT, ExecuteNonQuery returns -1, which counts as True, so the adapter then
            ' runs the query again to fill the table.
            If cmd.ExecuteNonQuery() Then

                Using dt As New DataTable

                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        da.Fill(dt)
                        Return dt
                    End Using

                End Using

            Else
                Return Nothing
            End If

        Catch es As Exception
            MessageBox.Show(es.Message, "Error al MostrarVista Ret IVA_TXT", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally

            If cnn.State = ConnectionState.Open Then

                cnn.Close()

            End If
        End Try
    End Function

#End Region

End Module
