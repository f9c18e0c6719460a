' Deletes receivable entries (retentions, instalments, drafts and adjustments) for the rows
' selected in the Form9.EdoCuenta grid. Every routine first calls Conexion so that the
' module-level cnn can run its command, then builds one T-SQL batch that runs under SERIALIZABLE
' isolation. That batch is executed once per selected row, with parameters read from the grid
' cells. Each routine calls ActualizarSaldosCXC after the loop and closes cnn in its Finally
' block.
Imports System.Data.SqlClient

Partial Module Ventas

    ''' <summary>
    ''' Undoes an IVA retention: the affected invoice and its type '10' receivable get the retained
    ''' amount back, then the retention row and the payment detail tied to it are removed.
    ''' </summary>
    Public Sub BorrarRetenIvaVenta()
        'tiro conexion
        Conexion()

        ' Both variables are read from the retention row before it is deleted, and a reorder would
        ' leave them NULL. @NumeroN is NumeroD only when NroRegi=0 and NumeroN is empty, and
        ' NumeroN in every other case; NroRegi 0, NumeroN '' and NumeroD F100 target F100. The
        ' type '10' balance then grows by @Monto, so Saldo 80 with Monto 20 becomes 100. @@ERROR
        ' resets after each statement, so each tally line must directly follow the statement it
        ' checks.
        Dim SqlInst = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
    BEGIN TRANSACTION OPERACIONCXC
        SET DATEFORMAT YMD
        DECLARE @NUMERRORS INT
        SET @NUMERRORS=0
        DECLARE @TipoFac VARCHAR(2)
        DECLARE @TipoCxC VARCHAR(2)
        DECLARE @NumeroN VARCHAR(20)
        DECLARE @Monto   DECIMAL(18,4)
        SET @TipoFac='A'
        SET @TipoCxC='10'
        SET @Monto=(SELECT Monto FROM SAACXC WHERE NroUnico=@NumReg AND CodClie=@CodClie)
        SET @NumeroN=(SELECT CASE WHEN NroRegi=0 AND NumeroN=''  THEN NumeroD 
                                  WHEN NroRegi>0 AND NumeroN<>'' THEN NumeroN 
                             ELSE NumeroN END FacAfect
                             FROM SAACXC WHERE NroUnico=@NumReg AND CodClie=@CodClie AND TIPOCXC=81)
        UPDATE SAFACT SET NumeroT=NULL, MtoTotal=TGravable+MtoTax, Credito=Credito+RetenIVA, RetenIVA=0 WHERE NumeroD=@NumeroN AND CodClie=@CodClie AND TipoFac=@TipoFac
        SET @NUMERRORS=@NUMERRORS+@@ERROR
        UPDATE SAACXC SET NumeroT=NULL, Saldo=Saldo+@Monto, RetenIVA=0 WHERE NumeroD=@NumeroN AND CodClie=@CodClie AND TipoCxC=@TipoCxC
        SET @NUMERRORS=@NUMERRORS+@@ERROR
        DELETE FROM SAACXC WHERE NumeroD=@NumDoc And NroUnico=@NumReg AND CodClie=@CodClie
        SET @NUMERRORS=@NUMERRORS+@@ERROR
		DELETE FROM SAPAGCXC WHERE NroPpal=@NumReg
        SET @NUMERRORS=@NUMERRORS+@@ERROR
        DELETE FROM SAIPACXC WHERE NroPpal=@NumReg
		SET @NUMERRORS=@NUMERRORS+@@ERROR
IF @NUMERRORS>0
    ROLLBACK TRANSACTION OPERACIONCXC;
ELSE
    COMMIT TRANSACTION OPERACIONCXC;"

        ' One SqlCommand is reused for all rows, and each execution commits or rolls back its own
        ' transaction.
        Dim cmd As New SqlCommand(SqlInst, cnn)
        Try

            ' If a row throws, the rows before it stay committed, and ActualizarSaldosCXC is
            ' skipped because control jumps to Catch.
            For i As Integer = 0 To Form9.EdoCuenta.SelectedRows.Count - 1
                Dim selectedrow As DataGridViewRow = Form9.EdoCuenta.SelectedRows(i)
                Form9.Panel1.Refresh()
                ' Without clearing, the parameters of the previous row would still be in the
                ' collection when the next row's values are added.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@NumDocO", Convert.ToString(selectedrow.Cells("NumeroN").Value))
                cmd.Parameters.AddWithValue("@NumDoc", Convert.ToString(selectedrow.Cells("NumeroD").Value))
                cmd.Parameters.AddWithValue("@CodClie", Convert.ToString(selectedrow.Cells("CodClie").Value))
                cmd.Parameters.AddWithValue("@NumReg", Convert.ToString(selectedrow.Cells("NroUnico").Value))
                cmd.ExecuteNonQuery()
            Next
            ' Runs once, after all selected rows have been processed.
            ActualizarSaldosCXC()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Retención", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The connection is closed on both success and error, so the next routine has to call
            ' Conexion again.
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Public Sub BorrarRetenISLRVenta()
        'tiro conexion
        Conexion()

        ' #TEMP_PAGO is a session temp table built by SELECT INTO and dropped at the end, so each
        ' session has its own copy. MtoOrig is the payment plus the current balance. For
        ' example, Monto 50 and Saldo 150 put the document back to Saldo 200. Rows are marked done
        ' by NumeroD, so every payment row of one document is closed after its first pass.
        Dim SqlInst = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
	BEGIN TRANSACTION OPERACIONCXC
		SET DATEFORMAT YMD
		DECLARE @NUMERRORS INT
		SET @NUMERRORS=0
		DECLARE @TipoFac  AS VARCHAR(2)
		DECLARE @TipoCxCO AS VARCHAR(2)
		DECLARE @TipoCxC  AS VARCHAR(2)
		DECLARE @NumeroD  AS VARCHAR(20)
		DECLARE @NroUnico AS VARCHAR(20)
		DECLARE @REG      AS VARCHAR(2)
		DECLARE @MtoOrig  AS DECIMAL(18,4)
			SET @TipoFac='A'
			SET @TipoCxCO='10'
			SET @TipoCxC='31'
			SELECT ROW_NUMBER() OVER(ORDER BY A.NroUnico DESC) AS Reg,
				   A.NumeroD,B.NroUnico NroUnicoCxC,A.NroPpal,A.NroUnico NroUnicoPag,
				   A.TipoCxc,A.MontoDocA,A.Monto,B.Saldo,A.Monto + B.Saldo MtoOrig,'' Hecho
				INTO #TEMP_PAGO
	     		FROM SAPAGCXC A
				INNER JOIN SAACXC B ON B.NumeroD=A.NumeroD AND B.CodClie=@CodClie AND B.TipoCxC=@TipoCxCO
				WHERE A.NroPpal = @NumReg AND A.TipoCxC=@TipoCxCO
                SET @NUMERRORS=@NUMERRORS+@@ERROR
		WHILE  EXISTS(SELECT TOP (1) REG FROM #TEMP_PAGO WHERE HECHO='')
			BEGIN
				SET @REG=(SELECT TOP (1) REG FROM #TEMP_PAGO WHERE HECHO='')
				SET @NumeroD=(SELECT NumeroD FROM #TEMP_PAGO WHERE Reg=@REG)
				SET @NroUnico=(SELECT NroUnicoCxC FROM #TEMP_PAGO WHERE Reg=@REG)
				SET @MtoOrig=(SELECT MtoOrig FROM #TEMP_PAGO WHERE Reg=@REG)
				UPDATE SAACXC SET Saldo=@MtoOrig WHERE NumeroD=@NumeroD AND NroUnico=@NroUnico AND CodClie=@CodClie;
                SET @NUMERRORS=@NUMERRORS+@@ERROR
	 			UPDATE #TEMP_PAGO SET Hecho='1' WHERE NumeroD=@NumeroD;
                SET @NUMERRORS=@NUMERRORS+@@ERROR
			END;
				DROP TABLE #TEMP_PAGO
                SET @NUMERRORS=@NUMERRORS+@@ERROR
				UPDATE SAFACT SET Credito=Credito+CancelI, CancelI=0 WHERE NumeroD=@NumDocO AND CodClie=@CodClie AND TipoFac=@TipoFac
                SET @NUMERRORS=@NUMERRORS+@@ERROR
                DELETE FROM SAACXC WHERE EsReten = 1 AND NumeroD=@NumDoc And TipoCxC=@TipoCxC And CodClie=@CodClie
                SET @NUMERRORS=@NUMERRORS+@@ERROR
                DELETE FROM SAACXC WHERE EsReten = 0 AND FromTran=0 AND EsUnPago=0 AND NumeroD=@NumDoc And TipoCxC=@TipoCxC And CodClie=@CodClie
                SET @NUMERRORS=@NUMERRORS+@@ERROR
				DELETE FROM SAPAGCXC WHERE NroPpal=@NumReg
                SET @NUMERRORS=@NUMERRORS+@@ERROR
                DELETE FROM SAIPACXC WHERE NroPpal=@NumReg
				SET @NUMERRORS=@NUMERRORS+@@ERROR
IF @NUMERRORS>0
	ROLLBACK TRANSACTION OPERACIONCXC;
ELSE
	COMMIT TRANSACTION OPERACIONCXC;"
        Dim cmd As New SqlCommand(SqlInst, cnn)
        Try

            For i As Integer = 0 To Form9.EdoCuenta.SelectedRows.Count - 1
                Dim selectedrow As DataGridViewRow = Form9.EdoCuenta.SelectedRows(i)
                Form9.Panel1.Refresh()
                cmd.Parameters.Clear()
                ' Here the grid's NumeroN selects the SAFACT invoice whose CancelI is restored,
                ' while NumeroD selects the type '31' rows to delete.
                cmd.Parameters.AddWithValue("@NumDocO", Convert.ToString(selectedrow.Cells("NumeroN").Value))
                cmd.Parameters.AddWithValue("@NumDoc", Convert.ToString(selectedrow.Cells("NumeroD").Value))
                cmd.Parameters.AddWithValue("@CodClie", Convert.ToString(selectedrow.Cells("CodClie").Value))
                cmd.Parameters.AddWithValue("@NumReg", Convert.ToString(selectedrow.Cells("NroUnico").Value))
                cmd.ExecuteNonQuery()
            Next
            ' Refreshes the receivable balances only after every row has run without an exception.
            ActualizarSaldosCXC()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Retención", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the type '70' receivable row that matches the selected document, client and
    ''' NroUnico, and touches no other table.
    ''' </summary>
    Public Sub BorrarCuoVenta()
        'tiro conexion
        Conexion()

        ' The NroUnico filter limits each execution to the single row picked in the grid, even if
        ' other rows share the same NumeroD.
        Dim SqlInst = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
    BEGIN TRANSACTION OPERACIONCXC
        SET DATEFORMAT YMD
        DECLARE @NUMERRORS INT
        SET @NUMERRORS=0
        DECLARE @TipoCxc VARCHAR(2)
        SET @TipoCxc='70'
            DELETE SAACXC WHERE NumeroD=@NumDoc And TipoCxc=@TipoCxc And CodClie=@CodClie AND NroUnico=@NumReg
            SET @NUMERRORS=@NUMERRORS+@@ERROR
IF @NUMERRORS>0
    ROLLBACK TRANSACTION OPERACIONCXC;
ELSE
    COMMIT TRANSACTION OPERACIONCXC"
        Dim cmd As New SqlCommand(SqlInst, cnn)
        Try

            ' Each selected row is deleted in its own transaction, so an error partway through
            ' leaves earlier deletions in place.
            For i As Integer = 0 To Form9.EdoCuenta.SelectedRows.Count - 1
                Dim selectedrow As DataGridViewRow = Form9.EdoCuenta.SelectedRows(i)
                Form9.Panel1.Refresh()
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@NumDoc", Convert.ToString(selectedrow.Cells("NumeroD").Value))
                cmd.Parameters.AddWithValue("@CodClie", Convert.ToString(selectedrow.Cells("CodClie").Value))
                cmd.Parameters.AddWithValue("@NumReg", Convert.ToString(selectedrow.Cells("NroUnico").Value))
                cmd.ExecuteNonQuery()
            Next
            ' Only reached when the loop finishes, and no success message is shown here, unlike
            ' the draft and adjustment routines.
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
    ''' Deletes the type '60' receivable row that matches the selected document, client and
    ''' NroUnico.
    ''' </summary>
    Public Sub BorrarGiroVenta()
        'tiro conexion
        Conexion()

        Dim SqlInst = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
    BEGIN TRANSACTION OPERACIONCXC
        SET DATEFORMAT YMD
        DECLARE @NUMERRORS INT
        SET @NUMERRORS=0
        DECLARE @TipoCxc VARCHAR(2)
        SET @TipoCxc='60'
            DELETE SAACXC WHERE NumeroD=@NumDoc And TipoCxc=@TipoCxc And CodClie=@CodClie AND NroUnico=@NumReg
            SET @NUMERRORS=@NUMERRORS+@@ERROR
IF @NUMERRORS>0
    ROLLBACK TRANSACTION OPERACIONCXC;
ELSE
    COMMIT TRANSACTION OPERACIONCXC"
        Dim cmd As New SqlCommand(SqlInst, cnn)
        Try

            For i As Integer = 0 To Form9.EdoCuenta.SelectedRows.Count - 1
                Dim selectedrow As DataGridViewRow = Form9.EdoCuenta.SelectedRows(i)
                Form9.Panel1.Refresh()
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@NumDoc", Convert.ToString(selectedrow.Cells("NumeroD").Value))
                cmd.Parameters.AddWithValue("@CodClie", Convert.ToString(selectedrow.Cells("CodClie").Value))
                cmd.Parameters.AddWithValue("@NumReg", Convert.ToString(selectedrow.Cells("NroUnico").Value))
                cmd.ExecuteNonQuery()
            Next
            ActualizarSaldosCXC()
            ' Shown once after all selected rows, not once per row.
            MsgBox("Giro Eliminado con Exito", vbInformation)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Adelanto", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the type '25' receivable row that matches the selected document, client and
    ''' NroUnico.
    ''' </summary>
    Public Sub BorrarAjusVenta()
        'tiro conexion
        Conexion()

        Dim SqlInst = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
    BEGIN TRANSACTION OPERACIONCXC
        SET DATEFORMAT YMD
        DECLARE @NUMERRORS INT
        SET @NUMERRORS=0
        DECLARE @TipoCxc VARCHAR(2)
        SET @TipoCxc='25'
            DELETE SAACXC WHERE NumeroD=@NumDoc And TipoCxc=@TipoCxc And CodClie=@CodClie AND NroUnico=@NumReg
            SET @NUMERRORS=@NUMERRORS+@@ERROR
IF @NUMERRORS>0
    ROLLBACK TRANSACTION OPERACIONCXC;
ELSE
    COMMIT TRANSACTION OPERACIONCXC"
        ' The batch holds a single DELETE, so the error tally only decides whether that one delete
        ' is committed.
        Dim cmd As New SqlCommand(SqlInst, cnn)
        Try

            For i As Integer = 0 To Form9.EdoCuenta.SelectedRows.Count - 1
                Dim selectedrow As DataGridViewRow = Form9.EdoCuenta.SelectedRows(i)
                Form9.Panel1.Refresh()
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@NumDoc", Convert.ToString(selectedrow.Cells("NumeroD").Value))
                cmd.Parameters.AddWithValue("@CodClie", Convert.ToString(selectedrow.Cells("CodClie").Value))
                cmd.Parameters.AddWithValue("@NumReg", Convert.ToString(selectedrow.Cells("NroUnico").Value))
                cmd.ExecuteNonQuery()
            Next
            ActualizarSaldosCXC()
            ' Shown only if every row ran and the balance refresh did not throw.
            MsgBox("Ajuste Eliminado con Exito", vbInformation)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Adelanto", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

End Module
