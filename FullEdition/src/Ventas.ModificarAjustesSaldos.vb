' Edits an accounts-receivable adjustment of type '25' chosen in Form9's statement grid, frees
' invoices tied to the selected rows, and recomputes the running balances stored in SAACXC.
' ModificarAjustesVenta and LiberarFacturaNC both end by calling ActualizarSaldosCXC, which reads
' the client code from the grid's selected rows rather than from its caller. Each routine calls
' Conexion() before building a command on the shared cnn and closes cnn in its Finally, so the
' nested balance call has already closed the connection when its caller's Finally runs.
Imports System.Data.SqlClient

Partial Module Ventas
    ''' <summary>
    ''' Reads the edited header fields from Form9's text boxes and date pickers and rewrites one
    ''' SAACXC row, identified by the old document number, client code and NroUnico of the grid's
    ''' current row; nothing runs when the grid has no current row.
    ''' </summary>
    Sub ModificarAjustesVenta()
        Conexion()
        ' Takes the calendar day from one picker and the clock time from another and joins them as
        ' 'yyyyMMdd HH:mm:ss', the order that SET DATEFORMAT YMD in the batch reads back; FecI and
        ' FecV follow the same pattern with their own picker pairs.
        Dim FecE As String = Form9.DateTimePicker3.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker5.Value.ToString("HH:mm:ss")
        Dim FecI As String = Form9.DateTimePicker4.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker6.Value.ToString("HH:mm:ss")
        Dim FecV As String = Form9.DateTimePicker8.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker7.Value.ToString("HH:mm:ss")
        ' The update runs in a SERIALIZABLE named transaction, and @@ERROR is added to @NUMERRORS
        ' right after it; the transaction rolls back when that sum is above zero and commits
        ' otherwise. TipoCxC is fixed at '25', so only rows of that type can match. NumeroD can be
        ' renamed because the match uses @NumDocA, the number shown in the grid.
        Dim Sql As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
    BEGIN TRANSACTION OPERACIONCXC
        SET DATEFORMAT YMD
            DECLARE @NUMERRORS INT
            DECLARE @TipoCxC  VARCHAR(2)
            DECLARE @NumDocN  VARCHAR(20)
            DECLARE @NroCtrol VARCHAR(20)
            DECLARE @Document VARCHAR(40)
            DECLARE @FechaE   VARCHAR(20)
            DECLARE @FechaI   VARCHAR(20)
            DECLARE @FechaV   VARCHAR(20)
            DECLARE @OrdenC   VARCHAR(20)
            DECLARE @CodOper  VARCHAR(10)
            DECLARE @CodVend  VARCHAR(10)
            DECLARE @CodUsua  VARCHAR(10)
            DECLARE @TipoAnul VARCHAR(10)
                SET @NUMERRORS=0
                SET @TipoCxC='25'
                SET @FechaE='" + FecE + "'
                SET @FechaI='" + FecI + "'
                SET @FechaV='" + FecV + "'
                SET @Document='" & CadSQL(Form9.TextBox3.Text) & "'
                SET @NumDocN=@P_NumDocN 
                SET @NroCtrol=@P_NroCtrol 
                SET @OrdenC=@P_OrdenC 
                SET @CodOper=@P_CodOper
                SET @CodVend=@P_CodVend 
                SET @CodUsua=@P_CodUsua 
                SET @TipoAnul=@P_TipoAnul
        UPDATE SAACXC SET 
                Document=@Document, NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaV=@FechaV, 
                CodOper=@CodOper, CodVend=@CodVend, CodUsua=@CodUsua, TipoAnul=@TipoAnul,
                Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10
            WHERE NumeroD=@NumDocA AND CodClie=@CodClie AND TipoCxC=@TipoCxC AND NroUnico=@NumReg
                SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCXC;
    ELSE
        COMMIT TRANSACTION OPERACIONCXC;"
        Dim cmd As SqlCommand = New SqlCommand(Sql, cnn)
        Try
            Dim Documento As DataGridViewRow = Form9.EdoCuenta.CurrentRow
            If Not Documento Is Nothing Then
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@P_NumDocN", Form9.TextBox4.Text)
                cmd.Parameters.AddWithValue("@P_NroCtrol", Form9.TextBox5.Text)
                cmd.Parameters.AddWithValue("@P_OrdenC", Form9.TextBox6.Text)
                cmd.Parameters.AddWithValue("@P_CodOper", Form9.TextBox7.Text)
                cmd.Parameters.AddWithValue("@P_CodVend", Form9.TextBox8.Text)
                cmd.Parameters.AddWithValue("@P_CodUsua", Form9.TextBox9.Text)
                cmd.Parameters.AddWithValue("@P_TipoAnul", Form9.TextBox10.Text)
                ' The WHERE keys come from the grid row's formatted cell values, not from the
                ' edited boxes, so they must still show the stored values; the ten note columns
                ' are written back with what the grid displays.
                cmd.Parameters.AddWithValue("@CodClie", CStr(Documento.Cells("CodClie").FormattedValue))
                cmd.Parameters.AddWithValue("@NumDocA", CStr(Documento.Cells("NumeroD").FormattedValue))
                cmd.Parameters.AddWithValue("@NumReg", CStr(Documento.Cells("NroUnico").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas1", CStr(Documento.Cells("Notas1").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas2", CStr(Documento.Cells("Notas2").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas3", CStr(Documento.Cells("Notas3").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas4", CStr(Documento.Cells("Notas4").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas5", CStr(Documento.Cells("Notas5").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas6", CStr(Documento.Cells("Notas6").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas7", CStr(Documento.Cells("Notas7").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas8", CStr(Documento.Cells("Notas8").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas9", CStr(Documento.Cells("Notas9").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas10", CStr(Documento.Cells("Notas10").FormattedValue))
                cmd.ExecuteNonQuery()
                ' Reached only after a successful execute; an exception skips both the balance
                ' recomputation and the success message.
                Call ActualizarSaldosCXC()
                MsgBox("Ajuste Modificado con Exito", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Walks every SAACXC row of one client in FechaE order with a cursor, keeping a running total
    ''' and writing it into SaldoAct wherever the stored value differs.
    ''' </summary>
    Sub ActualizarSaldosCXC()
        Conexion()
        ' The sign comes from the first digit of TipoCxC: 1, 2, 6 and 7 add the amount, while 3,
        ' 4, 5 and 8 subtract it. Types '50' and '25' leave the total unchanged but still receive
        ' it as their balance. For example, '10' for 100, then '41' for 30, then '25' for 50 gives
        ' balances 100, 70 and 70.
        Dim Sql As String = "SET DATEFORMAT YMD
DECLARE @TipoCxC  VARCHAR(20)
DECLARE @Monto    DECIMAL(28,4)
DECLARE @SaldoAnt DECIMAL(28,4)
DECLARE @SaldoAct DECIMAL(28,4)
DECLARE @FACTOR   SMALLINT
DECLARE @NroUnico INT
SET @SALDOANT=0
	DECLARE MCURSOR CURSOR FOR
		SELECT NroUnico,TipoCxC,Monto,SaldoAct FROM SAACxC WITH(NOLOCK) WHERE CodClie=@CodClie ORDER BY FechaE
	OPEN Mcursor
		FETCH NEXT FROM Mcursor INTO @NroUnico,@TipoCxC,@Monto,@SaldoAct
		WHILE @@FETCH_STATUS=0
			BEGIN
				SET @FACTOR=CASE SUBSTRING(@TIPOCxC,1,1)
								WHEN '1' THEN 1
								WHEN '2' THEN 1
								WHEN '3' THEN -1
								WHEN '4' THEN -1
								WHEN '5' THEN -1
								WHEN '6' THEN 1
								WHEN '7' THEN 1
								WHEN '8' THEN -1 
							END
						IF (@TIPOCxC not in ('50','25'))
							SET @SALDOANT=@SALDOANT+@FACTOR*@MONTO
						IF @SaldoAct<>@SALDOANT
							UPDATE SAACxC SET SALDOACT = @saldoant WHERE NroUnico = @NroUnico 
				FETCH NEXT FROM Mcursor INTO @NroUnico,@TipoCxC,@Monto,@SaldoAct
			END
	CLOSE MCursor
	DEALLOCATE MCursor"
        Dim cmd As SqlCommand = New SqlCommand(Sql, cnn)
        Try
            ' Parameters are cleared on each pass, so only the last selected row's CodClie is left
            ' when the batch runs once after the loop. With no selected rows, @CodClie is never
            ' added and the execute fails into the Catch.
            For c As Integer = 0 To Form9.EdoCuenta.SelectedRows.Count - 1
                Dim Documento As DataGridViewRow = Form9.EdoCuenta.SelectedRows(c)
                Form9.Panel1.Refresh()
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CodClie", Convert.ToString(Documento.Cells("CodClie").Value))
            Next
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al ActualizarSaldosCXC", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Clears NumeroR on the SAFACT invoices with TipoFac 'A' that match each selected grid row's
    ''' document number and client, one execute per row, then recomputes balances and reports
    ''' success once.
    ''' </summary>
    Sub LiberarFacturaNC()
        Conexion()
        Dim Sql As String = "UPDATE SAFACT SET NumeroR='' WHERE NumeroD=@NumDoc AND CodClie=@CodClie AND TipoFac='A'"
        Dim cmd As SqlCommand = New SqlCommand(Sql, cnn)
        Try
            For c As Integer = 0 To Form9.EdoCuenta.SelectedRows.Count - 1
                Dim Documento As DataGridViewRow = Form9.EdoCuenta.SelectedRows(c)
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@NumDoc", Convert.ToString(Documento.Cells("NumeroD").Value))
                cmd.Parameters.AddWithValue("@CodClie", Convert.ToString(Documento.Cells("CodClie").Value))
                cmd.ExecuteNonQuery()
            Next
            Call ActualizarSaldosCXC()
            MsgBox("Se libero factura con Exito", MsgBoxStyle.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Adelanto", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
End Module
