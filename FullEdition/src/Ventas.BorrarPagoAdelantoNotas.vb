' Deletes customer receivables documents chosen in the Form9.EdoCuenta grid, one sub per document
' kind, keyed by the SAACXC type code each one removes (41, 50, 31 or 20). Every sub follows the
' same path: Conexion prepares cnn, a T-SQL batch is built as one string, and the batch runs once
' per selected row with parameters taken from that row's cells. ActualizarSaldosCXC then runs, and
' cnn is closed in Finally. Where a document was applied to others through SAPAGCXC rows, the
' batch walks those rows and gives back the applied amounts inside a serializable transaction.
' That transaction rolls back if any statement raised @@ERROR.
Imports System.Web.Script
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.Data
Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Bunifu.Framework.UI
Imports WinSCP

Partial Module Ventas

    '****************************************************************************************************************************
    '*** DOCUMENTOS CLIENTES
    '****************************************************************************************************************************

    Public Sub BorrarPagVenta()
        ' cnn must be usable before the command below is built on it; the Finally block closes it
        ' only if it is still open.
        Conexion()
        ' When no SAPAGCXC row has NroPpal = @NumReg, the branch below handles a type 'A' SAFACT
        ' invoice that has no type 10 SAACXC entry yet. It copies the invoice into SAACXC as type
        ' 10 and sets Saldo to the sum of its cancel columns: CancelE 60 + CancelT 40 gives Saldo
        ' 100. With Factor 4 that gives MontoMEx 25 and SaldoMEx 25; with Factor 1 both are 0. It
        ' then marks the invoice fully on credit and deletes its SAIPAVTA rows.
        Dim updateSqlPagVen As String =
            "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
	BEGIN TRANSACTION OPERACIONCXC
	SET DATEFORMAT YMD
	DECLARE @NUMERRORS INT
	SET @NUMERRORS=0
IF NOT EXISTS(SELECT TOP 1 * FROM SAPAGCXC WHERE NroPpal=@NumReg)
	BEGIN
		IF NOT EXISTS(SELECT * FROM SAACXC WHERE CodClie=@CodClie AND NumeroD=@NumeroN AND TipoCxc=10) AND
		       EXISTS(SELECT * FROM SAFACT WHERE CodClie=@CodClie AND NumeroD=@NumeroN AND TipoFac='A')
			BEGIN
				INSERT INTO SAACXC 
					(CodSucu,CodClie,FechaI,FechaE,FechaV,FechaT,FechaR,CodEsta,CodUsua,CodOper,CodVend,NumeroD,NumeroT,NroCtrol,
					TipoCxc,Document,Notas1,Notas2,Notas3,Notas4,Notas5,Notas6,Notas7,Notas8,Notas9,Notas10,
					Monto,MontoNeto,MtoTax,RetenIVA,OrgTax,Saldo,SaldoOrg,MontoMEx,SaldoMEx,
					BaseImpo,TExento,CancelI,CancelA,CancelE,CancelC,CancelT,CancelG,CancelP,Factor)
					SELECT 
						CodSucu,CodClie,FechaI,FechaE,FechaV,FechaT,FechaR,CodEsta,CodUsua,CodOper,CodVend,NumeroD,NumeroT,NroCtrol,
						10,'FACT. ' + NumeroD,Notas1,Notas2,Notas3,Notas4,Notas5,Notas6,Notas7,Notas8,Notas9,Notas10,
						MtoTotal,Monto,MtoTax,RetenIVA,MtoTax,CancelE+CancelC+CancelT+CancelA+CancelG,MtoTotal,IIF(Factor>1,MtoTotal/Factor,0),IIF(Factor>1,(CancelE+CancelC+CancelT+CancelA+CancelG)/Factor,0),
						TGravable,TExento,CancelI,CancelA,CancelE,CancelC,CancelT,CancelG,CancelP,Factor
						FROM SAFACT WHERE TipoFac='A' AND CodClie=@CodClie AND NumeroD=@NumeroN
						SET @NUMERRORS=@NUMERRORS+@@ERROR
                UPDATE SAFACT SET FromTran=0, Credito = MtoTotal, Contado = 0, CancelE = 0, CancelC = 0, CancelT = 0 WHERE CodClie=@CodClie AND NumeroD=@NumeroN AND TipoFac='A'
                SET @NUMERRORS=@NUMERRORS+@@ERROR
                DELETE SAIPAVTA WHERE NumeroD=@NumeroN AND TipoFac='A'
                SET @NUMERRORS=@NUMERRORS+@@ERROR
			END
	END
ELSE
	BEGIN
		DECLARE @TipoCxC AS VARCHAR(10)
		DECLARE @MtoPago AS DECIMAL(28,4)
		DECLARE @NroUnico AS VARCHAR(10)
        DECLARE @NumeroD AS VARCHAR(20)
		DECLARE @NroRegiD "
        ' The string is split inside the @NroRegiD declaration, so the two pieces must stay joined
        ' with nothing in between. The ELSE branch walks every application of @NumReg. It adds
        ' each applied Monto back to the Saldo of the target SAACXC row, matched by NroRegi, type
        ' and client. For example, Saldo 30 plus 70 with Factor 2 gives Saldo 100 and SaldoMEx 50.
        ' After the loop the header's Monto becomes the sum of the remaining applications, which
        ' is 0 once all are deleted. A zero Monto deletes the type 41 header and its SAIPACXC
        ' rows.
        updateSqlPagVen = updateSqlPagVen & "SYSNAME
        DECLARE Cur_Sor CURSOR FOR
			SELECT A.NroRegi,A.TipoCxc,A.Monto,NroUnico,NumeroD FROM SAPAGCXC A WHERE A.NroPpal=@NumReg
        OPEN Cur_Sor  
			FETCH NEXT FROM Cur_Sor INTO @NroRegiD,@TipoCxC,@MtoPago,@NroUnico,@NumeroD
			WHILE @@fetch_status = 0 
				BEGIN
					UPDATE SAACXC SET 
									Saldo= Saldo + @MtoPago,
									MontoMEx= IIF(Factor>1,Monto/Factor,0),
									SaldoMEx= IIF(Factor>1,(Saldo + @MtoPago)/Factor,0)
								WHERE NroUnico=@NroRegiD AND TipoCxc=@TipoCxC AND CodClie=@CodClie
								SET @NUMERRORS=@NUMERRORS+@@ERROR
                    IF @TipoCxC= 10
                        BEGIN
					        UPDATE A SET 
                                        A.Contado = A.MtoTotal-(B.Saldo), 
                                        A.Credito = B.Saldo, 
                                        A.CancelE = A.MtoTotal-(B.Saldo), A.CancelC = 0, A.CancelT = 0 
                                    FROM SAFACT A 
                                    INNER JOIN SAACXC B ON B.NumeroD=A.NumeroD AND B.CodClie=A.CodClie AND B.TipoCxc=10
                                    WHERE A.CodClie=@CodClie AND A.NumeroD=@NumeroD AND A.TipoFac='A'
                                    SET @NUMERRORS=@NUMERRORS+@@ERROR
					                DELETE SAIPAVTA WHERE NumeroD=@NumeroD AND TipoFac='A'
					                SET @NUMERRORS=@NUMERRORS+@@ERROR
                        END;
					DELETE SAPAGCXC WHERE NroUnico=@NroUnico 
					SET @NUMERRORS=@NUMERRORS+@@ERROR
					FETCH NEXT FROM Cur_Sor INTO @NroRegiD,@TipoCxC,@MtoPago,@NroUnico,@NumeroD
				END;
		CLOSE Cur_Sor 
		DEALLOCATE Cur_Sor;
		UPDATE SAACXC SET 
			Monto = (SELECT ISNULL(SUM(Monto),0) FROM SAPAGCXC WHERE NroPpal = @NumReg) 
			WHERE NroUnico=@NumReg
			SET @NUMERRORS=@NUMERRORS+@@ERROR
		IF (SELECT ISNULL(Monto,0) FROM SAACXC WHERE NroUnico=@NumReg)=0
			BEGIN
				DELETE FROM SAACXC WHERE NroUnico=@NumReg AND TipoCxc = 41
				SET @NUMERRORS=@NUMERRORS+@@ERROR
				DELETE SAIPACXC WHERE NroPpal=@NumReg
				SET @NUMERRORS=@NUMERRORS+@@ERROR
			END;
	END;
IF @NUMERRORS>0
	ROLLBACK TRANSACTION OPERACIONCXC;
ELSE
COMMIT TRANSACTION OPERACIONCXC;"
        ' One command object is reused for every selected row; its parameters are cleared before
        ' each run so values from the previous row never carry over.
        Dim cmdPagVen As New SqlCommand(updateSqlPagVen, cnn)

        Try
            ' Each selected row runs as its own batch and its own transaction. An exception stops
            ' the loop: rows already processed stay committed, and the later rows are left
            ' untouched.
            For i As Integer = 0 To Form9.EdoCuenta.SelectedRows.Count - 1
                Dim row As DataGridViewRow = Form9.EdoCuenta.SelectedRows(i)
                ' Redraws the panel between rows so the form keeps painting while the loop holds
                ' the UI thread.
                Form9.Panel1.Refresh()
                cmdPagVen.Parameters.Clear()
                cmdPagVen.Parameters.AddWithValue("@NumDoc", (Convert.ToString(row.Cells("NumeroD").Value)))
                ' @NumeroN is the invoice number that the first branch of the batch uses to find
                ' the SAFACT and SAACXC rows.
                cmdPagVen.Parameters.AddWithValue("@NumeroN", (Convert.ToString(row.Cells("NumeroN").Value)))
                cmdPagVen.Parameters.AddWithValue("@CodClie", (Convert.ToString(row.Cells("CodClie").Value)))
                ' The grid's NroUnico becomes @NumReg. It identifies the header SAACXC row and is
                ' the NroPpal value of its SAPAGCXC applications.
                cmdPagVen.Parameters.AddWithValue("@NumReg", (Convert.ToString(row.Cells("NroUnico").Value)))
                cmdPagVen.ExecuteNonQuery()
            Next
            ' Reached only when every selected row ran without an exception.
            ActualizarSaldosCXC()
        Catch ex As Exception
            ' The error is shown and swallowed, so callers get no signal that the delete failed.
            MessageBox.Show(ex.Message, "Error al borrar Pago", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the type 50 SAACXC row matching number, client and NroUnico, plus the SAIPACXC rows
    ''' of that NroUnico. This batch has no transaction and no cursor, so no other document's Saldo
    ''' is restored here.
    ''' </summary>
    Public Sub BorrarADEVenta()
        Conexion()
        ' The type is held in a VARCHAR(2) variable, '50', and compared directly against TipoCxc.
        Dim updateSqlADEVen As String = "DECLARE @TipoCxc VARCHAR(2)
    SET @TipoCxc='50'
    DELETE SAACXC WHERE NumeroD=@NumDoc And TipoCxc=@TipoCxc And CodClie=@CodClie AND NroUnico=@NumReg
    DELETE SAIPACXC WHERE NroPpal=@NumReg"
        Dim cmdADEVen As New SqlCommand(updateSqlADEVen, cnn)
        Try
            ' Same per-row loop as above: cleared parameters, one execution per selected row, and
            ' a stop at the first exception.
            For i As Integer = 0 To Form9.EdoCuenta.SelectedRows.Count - 1
                Dim row As DataGridViewRow = Form9.EdoCuenta.SelectedRows(i)
                Form9.Panel1.Refresh()
                cmdADEVen.Parameters.Clear()
                cmdADEVen.Parameters.AddWithValue("@NumDoc", (Convert.ToString(row.Cells("NumeroD").Value)))
                cmdADEVen.Parameters.AddWithValue("@CodClie", (Convert.ToString(row.Cells("CodClie").Value)))
                cmdADEVen.Parameters.AddWithValue("@NumReg", (Convert.ToString(row.Cells("NroUnico").Value)))
                cmdADEVen.ExecuteNonQuery()
            Next
            ActualizarSaldosCXC()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Adelanto", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same cursor logic as the payment delete, minus the branch that creates type 10
    ''' entries from invoices. The type 31 header is removed once its Monto recalculates to zero.
    ''' </summary>
    Public Sub BorrarNotaCreditoVentaAdm()
        Conexion()
        ' The END after DEALLOCATE closes the IF, so the Monto recalculation always runs. A note
        ' with no applications gets SUM over no rows, which ISNULL turns into 0, and so its type
        ' 31 header and SAIPACXC rows are deleted directly.
        Dim updateSqlNCA As String =
            "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
	BEGIN TRANSACTION OPERACIONCXC
	SET DATEFORMAT YMD
	DECLARE @NUMERRORS INT
	SET @NUMERRORS=0
IF EXISTS(SELECT TOP 1 * FROM SAPAGCXC WHERE NroPpal=@NumReg)
	BEGIN
		DECLARE @TipoCxC AS VARCHAR(10)
		DECLARE @MtoPago AS DECIMAL(28,4)
		DECLARE @NroUnico AS VARCHAR(10)
        DECLARE @NumeroD AS VARCHAR(20)
		DECLARE @NroRegiD SYSNAME
        DECLARE Cur_Sor CURSOR FOR
			SELECT A.NroRegi,A.TipoCxc,A.Monto,NroUnico,NumeroD FROM SAPAGCXC A WHERE A.NroPpal=@NumReg
        OPEN Cur_Sor  
			FETCH NEXT FROM Cur_Sor INTO @NroRegiD,@TipoCxC,@MtoPago,@NroUnico,@NumeroD
			WHILE @@fetch_status = 0 
				BEGIN
					UPDATE SAACXC SET 
									Saldo= Saldo + @MtoPago,
									MontoMEx= IIF(Factor>1,Monto/Factor,0),
									SaldoMEx= IIF(Factor>1,(Saldo + @MtoPago)/Factor,0)
								WHERE NroUnico=@NroRegiD AND TipoCxc=@TipoCxC AND CodClie=@CodClie
								SET @NUMERRORS=@NUMERRORS+@@ERROR
                    IF @TipoCxC= 10
                        BEGIN
					        UPDATE A SET 
                                        A.Contado = A.MtoTotal-(B.Saldo), 
                                        A.Credito = B.Saldo, 
                                        A.CancelE = A.MtoTotal-(B.Saldo), A.CancelC = 0, A.CancelT = 0 
                                    FROM SAFACT A 
                                    INNER JOIN SAACXC B ON B.NumeroD=A.NumeroD AND B.CodClie=A.CodClie AND B.TipoCxc=10
                                    WHERE A.CodClie=@CodClie AND A.NumeroD=@NumeroD AND A.TipoFac='A'
                                    SET @NUMERRORS=@NUMERRORS+@@ERROR
					                DELETE SAIPAVTA WHERE NumeroD=@NumeroD AND TipoFac='A'
					                SET @NUMERRORS=@NUMERRORS+@@ERROR
                        END;
					DELETE SAPAGCXC WHERE NroUnico=@NroUnico 
					SET @NUMERRORS=@NUMERRORS+@@ERROR
					FETCH NEXT FROM Cur_Sor INTO @NroRegiD,@TipoCxC,@MtoPago,@NroUnico,@NumeroD
				END;
		CLOSE Cur_Sor 
		DEALLOCATE Cur_Sor;
	END;
		UPDATE SAACXC SET 
			Monto = (SELECT ISNULL(SUM(Monto),0) FROM SAPAGCXC WHERE NroPpal = @NumReg) 
			WHERE NroUnico=@NumReg
			SET @NUMERRORS=@NUMERRORS+@@ERROR
		IF (SELECT ISNULL(Monto,0) FROM SAACXC WHERE NroUnico=@NumReg)=0
			BEGIN
				DELETE FROM SAACXC WHERE NroUnico=@NumReg AND TipoCxc = 31
				SET @NUMERRORS=@NUMERRORS+@@ERROR
				DELETE SAIPACXC WHERE NroPpal=@NumReg
				SET @NUMERRORS=@NUMERRORS+@@ERROR
			END;
IF @NUMERRORS>0
	ROLLBACK TRANSACTION OPERACIONCXC;
ELSE
COMMIT TRANSACTION OPERACIONCXC;"
        Dim cmdNCA As New SqlCommand(updateSqlNCA, cnn)

        Try
            ' Each selected row passes its own NroUnico as @NumReg; @NumDoc is sent as well but is
            ' not referenced by this batch.
            For i As Integer = 0 To Form9.EdoCuenta.SelectedRows.Count - 1
                Dim row As DataGridViewRow = Form9.EdoCuenta.SelectedRows(i)
                Form9.Panel1.Refresh()
                cmdNCA.Parameters.Clear()
                cmdNCA.Parameters.AddWithValue("@NumDoc", (Convert.ToString(row.Cells("NumeroD").Value)))
                cmdNCA.Parameters.AddWithValue("@CodClie", (Convert.ToString(row.Cells("CodClie").Value)))
                cmdNCA.Parameters.AddWithValue("@NumReg", (Convert.ToString(row.Cells("NroUnico").Value)))
                cmdNCA.ExecuteNonQuery()
            Next
            ActualizarSaldosCXC()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar N/C Administrativa", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Differs from the administrative variant in two places. The balance restore matches the
    ''' target only by NroUnico and client, whatever its type. The invoice rewrite also runs when
    ''' the application's type is 31.
    ''' </summary>
    Public Sub BorrarNotaCreditoVentaDev()
        Conexion()
        ' For a type 31 application the SAFACT update still joins on a type 10 SAACXC row. The
        ' invoice is rewritten only if an entry with the same NumeroD and client exists as type
        ' 10. Contado becomes MtoTotal minus that Saldo: MtoTotal 100 with Saldo 100 gives Contado
        ' 0 and Credito 100.
        Dim strSqlNCD As String =
            "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
	BEGIN TRANSACTION OPERACIONCXC
	SET DATEFORMAT YMD
	DECLARE @NUMERRORS INT
	SET @NUMERRORS=0
IF EXISTS(SELECT TOP 1 * FROM SAPAGCXC WHERE NroPpal=@NumReg)
	BEGIN
		DECLARE @TipoCxC AS VARCHAR(10)
		DECLARE @MtoPago AS DECIMAL(28,4)
		DECLARE @NroUnico AS VARCHAR(10)
        DECLARE @NumeroD AS VARCHAR(20)
		DECLARE @NroRegiD SYSNAME
        DECLARE Cur_Sor CURSOR FOR
			SELECT A.NroRegi,A.TipoCxc,A.Monto,NroUnico,NumeroD FROM SAPAGCXC A WHERE A.NroPpal=@NumReg
        OPEN Cur_Sor  
			FETCH NEXT FROM Cur_Sor INTO @NroRegiD,@TipoCxC,@MtoPago,@NroUnico,@NumeroD
			WHILE @@fetch_status = 0 
				BEGIN
					UPDATE SAACXC SET 
									Saldo= Saldo + @MtoPago,
									MontoMEx= IIF(Factor>1,Monto/Factor,0),
									SaldoMEx= IIF(Factor>1,(Saldo + @MtoPago)/Factor,0)
								WHERE NroUnico=@NroRegiD AND CodClie=@CodClie 
								SET @NUMERRORS=@NUMERRORS+@@ERROR
                    IF @TipoCxC= 10 OR @TipoCxC= 31
                        BEGIN
					        UPDATE A SET 
                                        A.Contado = A.MtoTotal-(B.Saldo), 
                                        A.Credito = B.Saldo, 
                                        A.CancelE = A.MtoTotal-(B.Saldo), A.CancelC = 0, A.CancelT = 0 
                                    FROM SAFACT A 
                                    INNER JOIN SAACXC B ON B.NumeroD=A.NumeroD AND B.CodClie=A.CodClie AND B.TipoCxc=10
                                    WHERE A.CodClie=@CodClie AND A.NumeroD=@NumeroD AND A.TipoFac='A'
                                    SET @NUMERRORS=@NUMERRORS+@@ERROR
					                DELETE SAIPAVTA WHERE NumeroD=@NumeroD AND TipoFac='A'
					                SET @NUMERRORS=@NUMERRORS+@@ERROR
                        END;
					DELETE SAPAGCXC WHERE NroUnico=@NroUnico 
					SET @NUMERRORS=@NUMERRORS+@@ERROR
					FETCH NEXT FROM Cur_Sor INTO @NroRegiD,@TipoCxC,@MtoPago,@NroUnico,@NumeroD
				END;
		CLOSE Cur_Sor 
		DEALLOCATE Cur_Sor;
	END;
		UPDATE SAACXC SET 
			Monto = (SELECT ISNULL(SUM(Monto),0) FROM SAPAGCXC WHERE NroPpal = @NumReg) 
			WHERE NroUnico=@NumReg
			SET @NUMERRORS=@NUMERRORS+@@ERROR
		IF (SELECT ISNULL(Monto,0) FROM SAACXC WHERE NroUnico=@NumReg)=0
			BEGIN
				DELETE FROM SAACXC WHERE NroUnico=@NumReg AND TipoCxc = 31
				SET @NUMERRORS=@NUMERRORS+@@ERROR
				DELETE SAIPACXC WHERE NroPpal=@NumReg
				SET @NUMERRORS=@NUMERRORS+@@ERROR
			END;
IF @NUMERRORS>0
	ROLLBACK TRANSACTION OPERACIONCXC;
ELSE
COMMIT TRANSACTION OPERACIONCXC;"
        ' Built once here and reused for every selected row in the loop below.
        Dim cmdNCD As New SqlCommand(strSqlNCD, cnn)
        Try
            ' Balances are refreshed by ActualizarSaldosCXC only after the whole selection has
            ' been processed.
            For i As Integer = 0 To Form9.EdoCuenta.SelectedRows.Count - 1
                Dim row As DataGridViewRow = Form9.EdoCuenta.SelectedRows(i)
                Form9.Panel1.Refresh()
                cmdNCD.Parameters.Clear()
                cmdNCD.Parameters.AddWithValue("@NumDoc", (Convert.ToString(row.Cells("NumeroD").Value)))
                cmdNCD.Parameters.AddWithValue("@CodClie", (Convert.ToString(row.Cells("CodClie").Value)))
                cmdNCD.Parameters.AddWithValue("@NumReg", (Convert.ToString(row.Cells("NroUnico").Value)))
                cmdNCD.ExecuteNonQuery()
            Next
            ActualizarSaldosCXC()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar N/C Ventas", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Deletes only the type 20 SAACXC row for number, client and NroUnico. It touches no SAPAGCXC
    ''' or SAIPACXC rows, so balances elsewhere are left to ActualizarSaldosCXC.
    ''' </summary>
    Public Sub BorrarNotaDebitoVenta()
        Conexion()
        ' A single DELETE sits in the transaction; @@ERROR decides between commit and rollback, so
        ' a failed delete leaves the row in place.
        Dim updateSqlVF As String =
            "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
    BEGIN TRANSACTION OPERACIONCXC
        SET DATEFORMAT YMD
        DECLARE @NUMERRORS INT
        SET @NUMERRORS=0
        DECLARE @TipoCxc VARCHAR(2)
        SET @TipoCxc='20'
            DELETE SAACXC WHERE NumeroD=@NumDoc And TipoCxc=@TipoCxc AND CodClie=@CodClie AND NroUnico=@NumReg
            SET @NUMERRORS=@NUMERRORS+@@ERROR
IF @NUMERRORS>0
    ROLLBACK TRANSACTION OPERACIONCXC;
ELSE
    COMMIT TRANSACTION OPERACIONCXC"
        ' Parameters are filled per row in the loop that follows.
        Dim cmdVF As New SqlCommand(updateSqlVF, cnn)

        Try
            ' Each selected row is deleted in its own transaction.
            For i As Integer = 0 To Form9.EdoCuenta.SelectedRows.Count - 1
                Dim row As DataGridViewRow = Form9.EdoCuenta.SelectedRows(i)
                Form9.Panel1.Refresh()
                cmdVF.Parameters.Clear()
                cmdVF.Parameters.AddWithValue("@NumDoc", (Convert.ToString(row.Cells("NumeroD").Value)))
                cmdVF.Parameters.AddWithValue("@CodClie", (Convert.ToString(row.Cells("CodClie").Value)))
                cmdVF.Parameters.AddWithValue("@NumReg", (Convert.ToString(row.Cells("NroUnico").Value)))
                cmdVF.ExecuteNonQuery()
            Next
            ' Runs once after the loop rather than per row.
            ActualizarSaldosCXC()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar N/C Ventas", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
End Module
