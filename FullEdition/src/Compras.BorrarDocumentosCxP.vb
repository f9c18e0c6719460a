' Deletes accounts-payable documents chosen in the Form7.EdoCuenta grid, one document kind per
' public Sub. Each Sub opens the shared cnn through Conexion() and builds a fixed T-SQL batch that
' runs inside a serializable transaction. It executes that batch once per selected row, with
' parameters read from the row's cells, then calls ActualizarSaldosCXP and shows a confirmation.
' Each batch adds @@ERROR after every statement and rolls back when the total is positive,
' otherwise it commits. Every Sub closes cnn in its Finally block, so callers get the connection
' back closed whatever the outcome.
Imports System.Data.SqlClient

Partial Module Compras
    ''' <summary>
    ''' Reverses an ISLR retention applied to a purchase by giving the retained amount back to the
    ''' purchase's payable and purchase record, then removing the retention's payment and payable
    ''' rows.
    ''' </summary>
    Public Sub BorrarRetenISLRCompra()
        Conexion()
        ' The batch reads CancelI from the 'H' purchase before the SACOMP update, because that
        ' update sets CancelI to 0 and a later read would restore nothing. For example, with
        ' CancelI 150, the type '10' payable's Saldo grows by 150 and the purchase's Credito goes
        ' from 500 to 650 with CancelI 0. It then deletes the retention payments whose NroPpal is
        ' the selected NroUnico, and the type '21' retention payable numbered by @NumDoc.
        Dim queryStr As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
                  BEGIN TRANSACTION OPERACIONCXP
                  SET DATEFORMAT YMD
				  DECLARE @NUMERRORS INT
                  SET @NUMERRORS=0
                  DECLARE @TipoCom  VARCHAR(2)
                  DECLARE @TipoCxPO VARCHAR(2)
                  DECLARE @TipoCxP  VARCHAR(2)
                  DECLARE @Monto    DECIMAL (18,2)
                  SET @TipoCom='H'
                  SET @TipoCxPO='10'
                  SET @TipoCxP='21'
                  SET @Monto=(SELECT CancelI FROM SACOMP WHERE NumeroD=@NumDocO AND TipoCom=@TipoCom AND CodProv=@CodProv)
				  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  UPDATE SAACXP SET Saldo=Saldo+@Monto WHERE NumeroD=@NumDocO AND CodProv=@CodProv AND TipoCxP=@TipoCxPO
				  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  UPDATE SACOMP SET Credito=Credito+CancelI, CancelI=0 WHERE NumeroD=@NumDocO AND CodProv=@CodProv AND TipoCom=@TipoCom
				  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAPAGCXP WHERE NroPpal=@NumReg AND EsReten = 1
				  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAACXP WHERE EsReten = 1 AND NumeroD=@NumDoc And TipoCxP=@TipoCxP And CodProv=@CodProv
				  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  IF @NUMERRORS>0
                  ROLLBACK TRANSACTION OPERACIONCXP;
                  ELSE
                  COMMIT TRANSACTION OPERACIONCXP;"
        ' One SqlCommand is built and reused for every selected row; only its parameter values
        ' change between executions.
        Dim update As SqlCommand = New SqlCommand(queryStr, cnn)
        Try
            ' Each ExecuteNonQuery runs its own batch and transaction, so rows are committed one
            ' at a time. If a row throws, the earlier rows stay committed, while the later rows
            ' and ActualizarSaldosCXP are skipped.
            For i As Integer = 0 To Form7.EdoCuenta.SelectedRows.Count - 1
                Dim Fila As DataGridViewRow
                Fila = Form7.EdoCuenta.SelectedRows(i)
                ' Clearing is required because the same command is reused; without it each pass
                ' would add a second set of parameters with the same names.
                update.Parameters.Clear()
                ' NumeroN supplies the number matched against the purchase and its type '10'
                ' payable. NumeroD on the next line matches the type '21' retention row being
                ' removed.
                update.Parameters.AddWithValue("@NumDocO", Convert.ToString(Fila.Cells("NumeroN").Value))
                update.Parameters.AddWithValue("@NumDoc", Convert.ToString(Fila.Cells("NumeroD").Value))
                update.Parameters.AddWithValue("@CodProv", Convert.ToString(Fila.Cells("CodProv").Value))
                ' NroUnico is matched against SAPAGCXP.NroPpal, so only the payment rows hanging
                ' from the selected entry are deleted.
                update.Parameters.AddWithValue("@NumReg", Convert.ToString(Fila.Cells("NroUnico").Value))
                update.ExecuteNonQuery()
            Next
            ' Balances are recalculated once after all selected rows, and only when no row raised
            ' an exception.
            ActualizarSaldosCXP()
            MsgBox("Retención de ISLR Eliminada Satisfactoriamente", MsgBoxStyle.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error al borrar Retención", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' cnn is the shared connection opened by Conexion(). It is closed here on success and
            ' failure alike; the state check avoids closing one that never opened.
            If cnn.State = Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Removes selected type '50' payable rows. No purchase, payment or other balance is adjusted
    ''' by the batch, so the change reaches other balances only through ActualizarSaldosCXP.
    ''' </summary>
    Public Sub BorrarADECompra()
        Conexion()
        Dim queryStr As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
                  BEGIN TRANSACTION OPERACIONCXP
                  SET DATEFORMAT YMD
				  DECLARE @NUMERRORS INT
                  SET @NUMERRORS=0
                  DECLARE @TipoCxP VARCHAR(2)
                  SET @TipoCxP='50'
                  DELETE SAACXP WHERE NumeroD=@NumDoc AND TipoCxP=@TipoCxP AND CodProv=@CodProv AND NroUnico=@NumReg
				  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  IF @NUMERRORS>0
                  ROLLBACK TRANSACTION OPERACIONCXP;
                  ELSE
                  COMMIT TRANSACTION OPERACIONCXP;"
        Dim update As SqlCommand = New SqlCommand(queryStr, cnn)
        Try
            For i As Integer = 0 To Form7.EdoCuenta.SelectedRows.Count - 1
                Dim Fila As DataGridViewRow
                Fila = Form7.EdoCuenta.SelectedRows(i)
                update.Parameters.Clear()
                ' The NroUnico filter in the batch narrows the delete to the exact selected entry,
                ' even when several type '50' rows share document number and supplier.
                update.Parameters.AddWithValue("@NumDoc", Convert.ToString(Fila.Cells("NumeroD").Value))
                update.Parameters.AddWithValue("@CodProv", Convert.ToString(Fila.Cells("CodProv").Value))
                update.Parameters.AddWithValue("@NumReg", Convert.ToString(Fila.Cells("NroUnico").Value))
                update.ExecuteNonQuery()
            Next
            ActualizarSaldosCXP()
            MsgBox("Adelanto Eliminado Satisfactoriamente", MsgBoxStyle.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error al borrar Adelanto", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the selected payable row when its type is '30', '31' or '35'. A row of any other
    ''' type is left untouched even though the loop still runs for it.
    ''' </summary>
    Public Sub BorrarNotaCreditoCompra()
        Conexion()
        Dim queryStr As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
                  BEGIN TRANSACTION OPERACIONCXP
                  SET DATEFORMAT YMD
				  DECLARE @NUMERRORS INT
                  SET @NUMERRORS=0
			      DELETE SAACXP WHERE NumeroD=@NumDoc AND CodProv=@CodProv AND TipoCxP IN ('30','31','35') AND NroUnico=@NumReg
				  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  IF @NUMERRORS>0
                  ROLLBACK TRANSACTION OPERACIONCXP;
                  ELSE
                  COMMIT TRANSACTION OPERACIONCXP;"
        Dim update As SqlCommand = New SqlCommand(queryStr, cnn)
        Try

            For i As Integer = 0 To Form7.EdoCuenta.SelectedRows.Count - 1
                Dim Fila As DataGridViewRow
                Fila = Form7.EdoCuenta.SelectedRows(i)
                update.Parameters.Clear()
                update.Parameters.AddWithValue("@NumDoc", Convert.ToString(Fila.Cells("NumeroD").Value))
                update.Parameters.AddWithValue("@CodProv", Convert.ToString(Fila.Cells("CodProv").Value))
                update.Parameters.AddWithValue("@NumReg", Convert.ToString(Fila.Cells("NroUnico").Value))
                update.ExecuteNonQuery()
            Next
            ActualizarSaldosCXP()
            MsgBox("Nota de Credito Eliminado Satisfactoriamente", MsgBoxStyle.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error al borrar nota de credito", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same single-row delete as BorrarADECompra, but restricted to payable type '60'.
    ''' </summary>
    Public Sub BorrarGiroCompra()
        Conexion()
        Dim queryStr As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
                  BEGIN TRANSACTION OPERACIONCXP
                  SET DATEFORMAT YMD
				  DECLARE @NUMERRORS INT
                  SET @NUMERRORS=0
                  DECLARE @TipoCxP VARCHAR(2)
                  SET @TipoCxP='60'
                  DELETE SAACXP WHERE NumeroD=@NumDoc AND TipoCxP=@TipoCxP AND CodProv=@CodProv AND NroUnico=@NumReg
				  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  IF @NUMERRORS>0
                  ROLLBACK TRANSACTION OPERACIONCXP;
                  ELSE
                  COMMIT TRANSACTION OPERACIONCXP;"
        Dim update As SqlCommand = New SqlCommand(queryStr, cnn)
        Try

            For i As Integer = 0 To Form7.EdoCuenta.SelectedRows.Count - 1
                Dim Fila As DataGridViewRow
                Fila = Form7.EdoCuenta.SelectedRows(i)
                update.Parameters.Clear()
                update.Parameters.AddWithValue("@NumDoc", Convert.ToString(Fila.Cells("NumeroD").Value))
                update.Parameters.AddWithValue("@CodProv", Convert.ToString(Fila.Cells("CodProv").Value))
                update.Parameters.AddWithValue("@NumReg", Convert.ToString(Fila.Cells("NroUnico").Value))
                update.ExecuteNonQuery()
            Next
            ActualizarSaldosCXP()
            MsgBox("Giro Eliminado Satisfactoriamente", MsgBoxStyle.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error al borrar Adelanto", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same single-row delete as BorrarADECompra, but restricted to payable type '70'.
    ''' </summary>
    Public Sub BorrarCuotaCompra()
        Conexion()
        Dim queryStr As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
                  BEGIN TRANSACTION OPERACIONCXP
                  SET DATEFORMAT YMD
				  DECLARE @NUMERRORS INT
                  SET @NUMERRORS=0
                  DECLARE @TipoCxP VARCHAR(2)
                  SET @TipoCxP='70'
                  DELETE SAACXP WHERE NumeroD=@NumDoc AND TipoCxP=@TipoCxP AND CodProv=@CodProv AND NroUnico=@NumReg
				  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  IF @NUMERRORS>0
                  ROLLBACK TRANSACTION OPERACIONCXP;
                  ELSE
                  COMMIT TRANSACTION OPERACIONCXP;"
        Dim update As SqlCommand = New SqlCommand(queryStr, cnn)
        Try

            For i As Integer = 0 To Form7.EdoCuenta.SelectedRows.Count - 1
                Dim Fila As DataGridViewRow
                Fila = Form7.EdoCuenta.SelectedRows(i)
                update.Parameters.Clear()
                update.Parameters.AddWithValue("@NumDoc", Convert.ToString(Fila.Cells("NumeroD").Value))
                update.Parameters.AddWithValue("@CodProv", Convert.ToString(Fila.Cells("CodProv").Value))
                update.Parameters.AddWithValue("@NumReg", Convert.ToString(Fila.Cells("NroUnico").Value))
                update.ExecuteNonQuery()
            Next
            ActualizarSaldosCXP()
            MsgBox("Cuota Eliminada Satisfactoriamente", MsgBoxStyle.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error al borrar Adelanto", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Undoes a debit note together with every payment recorded under it: balances paid by the note
    ''' are restored, and the note row itself is removed once no payments remain.
    ''' </summary>
    Public Sub BorrarNotaDebitoCompraAmin()
        ' When a restored payment points at a type '10' payable, the 'H' purchase with the
        ' payment's NumeroD is recalculated from that payable's new Saldo. For example, MtoTotal
        ' 1000 and Saldo 400 give Contado 600, Credito 400 and CancelE 600, with CancelC and
        ' CancelT zeroed. SAIPACOM rows for that purchase are deleted only when that table exists.
        ' SaldoMEx repeats Saldo + @MtoPago because the right side of an UPDATE still sees the old
        ' Saldo.
        Conexion()
        ' For each payment row under this debit note, the cursor adds the payment's Monto back to
        ' the Saldo of the SAACXP row whose NroUnico equals the payment's NroRegi, then deletes
        ' that payment. MontoMEx and SaldoMEx become Monto and the restored Saldo divided by Factor
        ' only when Factor exceeds 1, otherwise 0; for example Monto 1000, a restored Saldo of 200
        ' and Factor 4 give MontoMEx 250 and SaldoMEx 50.
        Dim queryStr As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
	BEGIN TRANSACTION OPERACIONCXP
	SET DATEFORMAT YMD
	DECLARE @NUMERRORS INT
	DECLARE @QUERY NVARCHAR(MAX)
	SET @NUMERRORS=0
IF EXISTS(SELECT TOP 1 * FROM SAPAGCXP WHERE NroPpal=@NumReg)
	BEGIN
		DECLARE @TipoCxP AS VARCHAR(10)
		DECLARE @MtoPago AS DECIMAL(28,4)
		DECLARE @NroUnico AS VARCHAR(10)
        DECLARE @NumeroD AS VARCHAR(20)
		DECLARE @NroRegiD SYSNAME
        DECLARE Cur_Sor CURSOR FOR
			SELECT A.NroRegi,A.TipoCxP,A.Monto,NroUnico,NumeroD FROM SAPAGCXP A WHERE A.NroPpal=@NumReg
        OPEN Cur_Sor  
			FETCH NEXT FROM Cur_Sor INTO @NroRegiD,@TipoCxP,@MtoPago,@NroUnico,@NumeroD
			WHILE @@fetch_status = 0 
				BEGIN
					UPDATE SAACXP SET 
									Saldo= Saldo + @MtoPago,
									MontoMEx= IIF(Factor>1,Monto/Factor,0),
									SaldoMEx= IIF(Factor>1,(Saldo + @MtoPago)/Factor,0)
								WHERE NroUnico=@NroRegiD AND TipoCxP=@TipoCxP AND CodProv=@CodProv
								SET @NUMERRORS=@NUMERRORS+@@ERROR
                    IF @TipoCxP= 10
                        BEGIN
					        UPDATE A SET 
                                        A.Contado = A.MtoTotal-(B.Saldo), 
                                        A.Credito = B.Saldo, 
                                        A.CancelE = A.MtoTotal-(B.Saldo), A.CancelC = 0, A.CancelT = 0 
                                    FROM SACOMP A 
                                    INNER JOIN SAACXP B ON B.NumeroD=A.NumeroD AND B.CodProv=A.CodProv AND B.TipoCxP=10
                                    WHERE A.CodProv=@CodProv AND A.NumeroD=@NumeroD AND A.TipoCom='H'
                                    SET @NUMERRORS=@NUMERRORS+@@ERROR
									IF OBJECT_ID (N'dbo.SAIPACOM', N'U') IS NOT NULL
										BEGIN
											SET @QUERY=N'DELETE SAIPACOM WHERE NumeroD=@NumeroD AND TipoCom=''H'''
											EXEC sp_executesql @QUERY, N'@NumeroD VARCHAR(20)', @NumeroD=@NumeroD
											SET @NUMERRORS=@NUMERRORS+@@ERROR
										END;
                        END;
					DELETE SAPAGCXP WHERE NroUnico=@NroUnico 
					SET @NUMERRORS=@NUMERRORS+@@ERROR
					FETCH NEXT FROM Cur_Sor INTO @NroRegiD,@TipoCxP,@MtoPago,@NroUnico,@NumeroD
				END;
		CLOSE Cur_Sor 
		DEALLOCATE Cur_Sor;
	END;
		UPDATE SAACXP SET 
			Monto = (SELECT ISNULL(SUM(Monto),0) FROM SAPAGCXP WHERE NroPpal = @NumReg) 
			WHERE NroUnico=@NumReg
			SET @NUMERRORS=@NUMERRORS+@@ERROR
		IF (SELECT ISNULL(Monto,0) FROM SAACXP WHERE NroUnico=@NumReg)=0
			BEGIN
				DELETE FROM SAACXP WHERE NroUnico=@NumReg 
				SET @NUMERRORS=@NUMERRORS+@@ERROR
				IF OBJECT_ID (N'dbo.SAIPACXP', N'U') IS NOT NULL
					BEGIN
						SET @QUERY=N'DELETE SAIPACXP WHERE NroPpal=@NumReg'
						EXEC sp_executesql @QUERY, N'@NumReg NVARCHAR(MAX)', @NumReg=@NumReg
						SET @NUMERRORS=@NUMERRORS+@@ERROR
					END
			END;
IF @NUMERRORS>0
	ROLLBACK TRANSACTION OPERACIONCXP;
ELSE
COMMIT TRANSACTION OPERACIONCXP;"
        ' After the cursor, the note's Monto is recomputed as the sum of payments still under it;
        ' ISNULL turns an empty sum into 0. When every payment was removed, or none existed, Monto
        ' becomes 0, so the note row is deleted, along with its SAIPACXP rows when that table
        ' exists.
        Dim update As SqlCommand = New SqlCommand(queryStr, cnn)
        Try
            ' Each selected row is handled in its own transaction, so a failure leaves earlier
            ' notes already undone.
            For i As Integer = 0 To Form7.EdoCuenta.SelectedRows.Count - 1
                Dim Fila As DataGridViewRow
                Fila = Form7.EdoCuenta.SelectedRows(i)
                update.Parameters.Clear()
                update.Parameters.AddWithValue("@NumDoc", Convert.ToString(Fila.Cells("NumeroD").Value))
                update.Parameters.AddWithValue("@CodProv", Convert.ToString(Fila.Cells("CodProv").Value))
                ' NroUnico becomes @NumReg, the key matched against both SAPAGCXP.NroPpal and the
                ' note's own SAACXP row.
                update.Parameters.AddWithValue("@NumReg", Convert.ToString(Fila.Cells("NroUnico").Value))
                update.ExecuteNonQuery()
            Next
            ' Run after the loop so the balances reflect every note removed.
            ActualizarSaldosCXP()
            MsgBox("Nota de debito Eliminado Satisfactoriamente", MsgBoxStyle.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error al borrar nota de Debito", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Works like BorrarNotaDebitoCompraAmin but is broader in which payments it restores and which
    ''' ones trigger a purchase recalculation.
    ''' </summary>
    Public Sub BorrarNotaDebitoCompraDev()
        ' Conexion() must run before the command is created, since the command is bound to the
        ' shared cnn.
        Conexion()
        ' Unlike BorrarNotaDebitoCompraAmin, the restore matches the target payable by NroUnico
        ' and CodProv alone, so the payment's TipoCxP does not have to equal the payable's. The
        ' purchase recalculation runs for payments of type 10 or 31, yet the join always reads
        ' Saldo from the purchase's type '10' payable. Recomputing the note's Monto and deleting
        ' the note at 0 follow the same steps as the other debit-note batch.
        Dim queryStr As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
	BEGIN TRANSACTION OPERACIONCXP
	SET DATEFORMAT YMD
	DECLARE @NUMERRORS INT
	DECLARE @QUERY NVARCHAR(MAX)
	SET @NUMERRORS=0
IF EXISTS(SELECT TOP 1 * FROM SAPAGCXP WHERE NroPpal=@NumReg)
	BEGIN
		DECLARE @TipoCxP AS VARCHAR(10)
		DECLARE @MtoPago AS DECIMAL(28,4)
		DECLARE @NroUnico AS VARCHAR(10)
        DECLARE @NumeroD AS VARCHAR(20)
		DECLARE @NroRegiD SYSNAME
        DECLARE Cur_Sor CURSOR FOR
			SELECT A.NroRegi,A.TipoCxP,A.Monto,NroUnico,NumeroD FROM SAPAGCXP A WHERE A.NroPpal=@NumReg
        OPEN Cur_Sor  
			FETCH NEXT FROM Cur_Sor INTO @NroRegiD,@TipoCxP,@MtoPago,@NroUnico,@NumeroD
			WHILE @@fetch_status = 0 
				BEGIN
					UPDATE SAACXP SET 
									Saldo= Saldo + @MtoPago,
									MontoMEx= IIF(Factor>1,Monto/Factor,0),
									SaldoMEx= IIF(Factor>1,(Saldo + @MtoPago)/Factor,0)
								WHERE NroUnico=@NroRegiD AND CodProv=@CodProv
								SET @NUMERRORS=@NUMERRORS+@@ERROR
                    IF @TipoCxP= 10 OR @TipoCxP= 31
                        BEGIN
					        UPDATE A SET 
                                        A.Contado = A.MtoTotal-(B.Saldo), 
                                        A.Credito = B.Saldo, 
                                        A.CancelE = A.MtoTotal-(B.Saldo), A.CancelC = 0, A.CancelT = 0 
                                    FROM SACOMP A 
                                    INNER JOIN SAACXP B ON B.NumeroD=A.NumeroD AND B.CodProv=A.CodProv AND B.TipoCxP=10
                                    WHERE A.CodProv=@CodProv AND A.NumeroD=@NumeroD AND A.TipoCom='H'
                                    SET @NUMERRORS=@NUMERRORS+@@ERROR
									IF OBJECT_ID (N'dbo.SAIPACOM', N'U') IS NOT NULL
										BEGIN
											SET @QUERY=N'DELETE SAIPACOM WHERE NumeroD=@NumeroD AND TipoCom=''H'''
											EXEC sp_executesql @QUERY, N'@NumeroD VARCHAR(20)', @NumeroD=@NumeroD
											SET @NUMERRORS=@NUMERRORS+@@ERROR
										END;
                        END;
					DELETE SAPAGCXP WHERE NroUnico=@NroUnico 
					SET @NUMERRORS=@NUMERRORS+@@ERROR
					FETCH NEXT FROM Cur_Sor INTO @NroRegiD,@TipoCxP,@MtoPago,@NroUnico,@NumeroD
				END;
		CLOSE Cur_Sor 
		DEALLOCATE Cur_Sor;
	END;
		UPDATE SAACXP SET 
			Monto = (SELECT ISNULL(SUM(Monto),0) FROM SAPAGCXP WHERE NroPpal = @NumReg) 
			WHERE NroUnico=@NumReg
			SET @NUMERRORS=@NUMERRORS+@@ERROR
		IF (SELECT ISNULL(Monto,0) FROM SAACXP WHERE NroUnico=@NumReg)=0
			BEGIN
				DELETE FROM SAACXP WHERE NroUnico=@NumReg 
				SET @NUMERRORS=@NUMERRORS+@@ERROR
				IF OBJECT_ID (N'dbo.SAIPACXP', N'U') IS NOT NULL
					BEGIN
						SET @QUERY=N'DELETE SAIPACXP WHERE NroPpal=@NumReg'
						EXEC sp_executesql @QUERY, N'@NumReg NVARCHAR(MAX)', @NumReg=@NumReg
						SET @NUMERRORS=@NUMERRORS+@@ERROR
					END
			END;
IF @NUMERRORS>0
	ROLLBACK TRANSACTION OPERACIONCXP;
ELSE
COMMIT TRANSACTION OPERACIONCXP;"
        ' The command is reused for each selected row, with its parameters cleared and re-added on
        ' every pass.
        Dim update As SqlCommand = New SqlCommand(queryStr, cnn)
        Try
            For i As Integer = 0 To Form7.EdoCuenta.SelectedRows.Count - 1
                Dim Fila As DataGridViewRow
                Fila = Form7.EdoCuenta.SelectedRows(i)
                update.Parameters.Clear()
                update.Parameters.AddWithValue("@NumDoc", Convert.ToString(Fila.Cells("NumeroD").Value))
                update.Parameters.AddWithValue("@CodProv", Convert.ToString(Fila.Cells("CodProv").Value))
                update.Parameters.AddWithValue("@NumReg", Convert.ToString(Fila.Cells("NroUnico").Value))
                update.ExecuteNonQuery()
            Next
            ' Skipped if any row's execution threw, in which case only the error message is shown.
            ActualizarSaldosCXP()
            MsgBox("Nota de debito Eliminado Satisfactoriamente", MsgBoxStyle.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error al borrar nota de Debito", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
End Module
