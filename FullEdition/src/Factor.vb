''' <summary>
''' Keeps an exchange-rate factor in the database. It creates a history table for rate changes,
''' saves a new factor into SACONF and logs the change, and can reprice products, services and costs
''' from that factor. It also writes per-row amounts into SATARJ and reads the rate history back
''' with optional text and date filters. Every routine calls Conexion, works on the shared cnn,
''' shows errors in a MessageBox instead of throwing, and closes cnn in Finally. FullTasasDia must
''' exist before ModificarConfgFactor or MostrarHistorialTasas run, because both read it.
''' </summary>
Module Factor
    Public Sub CrearTablaTasasDia()
        Conexion()
        ' The OBJECT_ID check makes the script safe to repeat, so a second call does nothing.
        ' CodTas numbers rows in insert order, and FechaTasa is stamped with the server time when
        ' a row is inserted.
        Dim Consultar As String =
        "SET DATEFORMAT YMD;
    IF OBJECT_ID (N'dbo.FullTasasDia', N'U') IS NULL
        BEGIN
            CREATE TABLE FullTasasDia( 
                CodTas INT IDENTITY (1, 1) PRIMARY KEY NOT NULL,
                FechaTasa DATETIME DEFAULT((GETDATE())) NOT NULL,
                TasAnt    DECIMAL(28,4),
                TasAct    DECIMAL(28,4),
                CodUsua   VARCHAR(40),
                CodEsta   VARCHAR(40))
        END;"
        Dim Orden As New SqlClient.SqlCommand(Consultar, cnn)
        Try
            Orden.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Tabla FullTasasDia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    Public Sub ModificarConfgFactor()
        Conexion()
        Dim Consultar As String
        ' Commas become periods so a decimal-comma entry such as "36,5" arrives as "36.5", which
        ' SQL Server can convert to DECIMAL when the parameter is assigned.
        Dim Factor As String = Replace(Form45.TextBox1.Text, ",", ".")
        Dim FactorM As String = Replace(Form45.TextBox3.Text, ",", ".")
        Dim UsaFactorM As String = Form45.ComboBox2.SelectedIndex
        Dim SimbFac As String = Form45.TextBox2.Text
        Dim EsMoneda As String = Form45.ComboBox1.SelectedIndex
        ' These 1/0 flags are spliced into the script and select which repricing blocks run.
        Dim xActProd As String = If(Form45.CheckBox1.Checked = True, 1, 0)
        Dim xActServ As String = If(Form45.CheckBox2.Checked = True, 1, 0)
        Dim xActCost As String = If(Form45.CheckBox3.Checked = True, 1, 0)
        ' A combo value of "x" yields the multiply operator and anything else yields divide; the
        ' operator is pasted between a price column and @FACTOR.
        Dim PreAct As String = If(Form45.ComboBox3.SelectedValue = "x", "*", "/")
        Dim SerAct As String = If(Form45.ComboBox4.SelectedValue = "x", "*", "/")

        ' PreAnt is applied to imported products priced from SAPRIM, and SerAnt to the three cost
        ' columns.
        Dim PreAnt As String = If(Form45.ComboBox3.SelectedValue = "x", "/", "*")
        Dim SerAnt As String = If(Form45.ComboBox5.SelectedValue = "x", "*", "/")


        ' @FACTOR takes FactorM, not Factor. @FACTANT is read before SACONF is updated, so it
        ' still holds the old factor. @TASAANT is TasAct of the highest CodTas, or 0 when the
        ' table is empty. A history row is added only when the new rate differs: if the last
        ' TasAct is 36.5, saving 36.5 again logs nothing, while saving 37 logs TasAnt = old factor
        ' and TasAct = 37. For a non-imported product with PrecioI1 = 10, multiplying by 36.5
        ' gives Precio1 = 365. Prices whose PrecioI is 0 keep their current value.
        Consultar =
        "SET DATEFORMAT YMD;
DECLARE @FACTOR  AS DECIMAL(28,4)
DECLARE @FACTANT AS DECIMAL(28,4)
DECLARE @TASAANT AS DECIMAL(28,4)
DECLARE @ACTPROD AS INT
DECLARE @ACTSERV AS INT
DECLARE @ACTCOST AS INT
DECLARE @CODTASA AS INT
DECLARE @CODSUCU AS VARCHAR(10)
    SET @ACTPROD=" & xActProd & "
    SET @ACTCOST=" & xActCost & "
    SET @ACTSERV=" & xActServ & "
    SET @FACTOR=@pFactorM
    SET @CODSUCU='" & My.Settings.CodSucu & "'
    SET @FACTANT=(SELECT Factor FROM SACONF WHERE CodSucu=@CODSUCU)
    SET @CODTASA=ISNULL((SELECT TOP 1 MAX(CodTas) FROM FullTasasDia),0)
    SET @TASAANT=ISNULL((SELECT TasAct FROM FullTasasDia WHERE CodTas=@CODTASA),0)
        UPDATE SACONF SET
                Factor=@pFactor,
                FactorM=@pFactorM,
                UsaFactorM='" & UsaFactorM & "',
                SimbFac=@pSimbFac,
                EsMoneda='" & EsMoneda & "'
        WHERE CodSucu=@CODSUCU
        IF @TASAANT<>@FACTOR 
            BEGIN
                INSERT INTO FullTasasDia(TasAnt,TasAct,CodUsua,CodEsta)
                                  VALUES(@FACTANT,@FACTOR,'" & My.Settings.CodUsua & "','" & Estacion & "');
            END;
        IF EXISTS (SELECT * FROM sysobjects WHERE name='TaSpMultiCurrency')
            UPDATE TaSpMultiCurrency SET Factor=@pFactor,RegDate=GETDATE() WHERE IdCurrency=7
    -----------------------------------------------------------------------------------------------------------------------
    IF @ACTPROD=1
        BEGIN
	        UPDATE SAPROD SET  
				        PRECIO1=PI.PRECIO1" & PreAnt & "@FACTOR, 
				        PRECIO2=PI.PRECIO2" & PreAnt & "@FACTOR, 
				        PRECIO3=PI.PRECIO3" & PreAnt & "@FACTOR
	        FROM (SELECT CODPROD, PRECIO1, PRECIO2, PRECIO3, ROW_NUMBER() OVER (PARTITION BY CODPROD ORDER BY FECHAE DESC) AS ROWNUM
                  FROM SAPRIM ) PI
	        WHERE	(SAPROD.ESIMPORT>0) 
			        AND (SAPROD.CODPROD=PI.CODPROD) AND (PI.ROWNUM=1)
	        UPDATE SAPROD SET  
				        Precio1=IIF(PrecioI1>0,PrecioI1" & PreAct & "@FACTOR,Precio1), 
				        Precio2=IIF(PrecioI2>0,PrecioI2" & PreAct & "@FACTOR,Precio2), 
				        Precio3=IIF(PrecioI3>0,PrecioI3" & PreAct & "@FACTOR,Precio3)
	        WHERE SAPROD.ESIMPORT=0  
        END;
    -----------------------------------------------------------------------------------------------------------------------
    IF @ACTSERV=1
        BEGIN
	        UPDATE SASERV SET  
				        Precio1=IIF(PrecioI1>0,PrecioI1" & SerAct & "@FACTOR,Precio1), 
				        Precio2=IIF(PrecioI2>0,PrecioI2" & SerAct & "@FACTOR,Precio2), 
				        Precio3=IIF(PrecioI3>0,PrecioI3" & SerAct & "@FACTOR,Precio3)
	        WHERE EsImport=0
        END;
    -----------------------------------------------------------------------------------------------------------------------
    IF @ACTCOST=1
        BEGIN
	        UPDATE SAPROD SET  
				        CostAct=IIF(CostActI>0,CostActI" & SerAnt & "@FACTOR,CostAct), 
				        CostPro=IIF(CostProI>0,CostProI" & SerAnt & "@FACTOR,CostPro), 
				        CostAnt=IIF(CostAntI>0,CostAntI" & SerAnt & "@FACTOR,CostAnt)
	        WHERE EsImport=0  
        END;"
        ' Imported products take their prices from their newest SAPRIM row, chosen by ROW_NUMBER
        ' over FECHAE descending. Only the factors and symbol go in as parameters; the other
        ' values are already in the text.
        Dim Orden As New SqlClient.SqlCommand(Consultar, cnn)
        Orden.Parameters.AddWithValue("@pFactor", Factor)
        Orden.Parameters.AddWithValue("@pFactorM", FactorM)
        Orden.Parameters.AddWithValue("@pSimbFac", SimbFac)
        Try
            Orden.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar factor en saconf", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reuses one command for every row, so the parameters are cleared before each row. Rows whose
    ''' Monto is 0 or less are skipped. Because there is no transaction, an error part-way through
    ''' stops the loop but keeps the rows already updated.
    ''' </summary>
    Public Sub ModificarMonedasFactor(ByRef DGV As DataGridView)
        Conexion()
        Dim Consultar As String =
        "SET DATEFORMAT YMD;
    UPDATE SATARJ SET MONTO=@Monto WHERE CodTarj=@CodTarj; "
        Dim CMD As New SqlClient.SqlCommand(Consultar, cnn)
        Try
            For i = 0 To DGV.Rows.Count - 1
                With DGV.Rows(i)
                    If CDec(.Cells("Monto").Value) > 0 Then
                        CMD.Parameters.Clear()
                        CMD.Parameters.AddWithValue("@CodTarj", Convert.ToString(.Cells("CodTarj").FormattedValue))
                        CMD.Parameters.AddWithValue("@Monto", Convert.ToDecimal(.Cells("Monto").FormattedValue))
                        CMD.ExecuteNonQuery()
                    End If
                End With
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al actulizar factor en monedas", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' A filter clause is added only when its input is non-empty. The date range needs both ends.
    ''' Text matches as a prefix of the user description or the station code.
    ''' </summary>
    Public Function MostrarHistorialTasas(ByRef Filtro_F As String, FechaDesde As String, FechaHasta As String) As DataTable
        Dim sqlFec As String = ""
        Dim sqlTab As String = ""
        If Filtro_F <> "" Then
            sqlTab = "AND (B.Descrip LIKE @Filtro + '%' OR A.CodEsta LIKE @Filtro + '%') "
        End If
        If FechaDesde <> "" And FechaHasta <> "" Then
            sqlFec = "AND A.FechaTasa BETWEEN @FechaDesde AND @FechaHasta "
        End If
        Try
            Conexion()
            ' WHERE (1=1) lets each optional fragment start with AND. The LEFT JOIN keeps rows
            ' whose user is missing from SSUSRS, leaving Usuario null.
            cmd = New SqlClient.SqlCommand("SET DATEFORMAT YMD;
    SELECT A.*,B.Descrip Usuario FROM FullTasasDia A
    LEFT JOIN SSUSRS B ON B.CodUsua=A.CodUsua
    WHERE (1=1) " & sqlFec & sqlTab & "
    ORDER BY A.FechaTasa DESC")
            cmd.Connection = cnn
            If sqlTab <> "" Then
                cmd.Parameters.AddWithValue("@Filtro", Filtro_F)
            End If
            If sqlFec <> "" Then
                ' Adding 00:00:00 and 23:59:59 makes BETWEEN cover both whole days. DATEFORMAT YMD
                ' lets year-month-day strings parse.
                cmd.Parameters.AddWithValue("@FechaDesde", FechaDesde & " 00:00:00")
                cmd.Parameters.AddWithValue("@FechaHasta", FechaHasta & " 23:59:59")
            End If
            Dim Orden As Integer = 0
            ' The SELECT runs once here, and its returned count, treated as a Boolean, decides
            ' whether the adapter runs it again to fill the table.
            Orden = cmd.ExecuteNonQuery
            If Orden Then
                Using tablaPrin As New DataTable
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        da.Fill(tablaPrin)
                        MostrarHistorialTasas = tablaPrin
                    End Using
                End Using
            Else
                ' Callers receive Nothing both for a zero count and for an error, so they must
                ' check for it.
                MostrarHistorialTasas = Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar FullTasasDia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MostrarHistorialTasas = Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function
End Module
