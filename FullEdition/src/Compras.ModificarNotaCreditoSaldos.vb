' Edits a supplier payables credit-note row in SAACXP chosen in Form7's EdoCuenta grid, then
' recomputes that supplier's running balances. ModificarNotaCreditoCompra builds an UPDATE inside
' a serializable transaction from Form7's date pickers and text boxes, adding the keys and notes
' of the grid's current row. After the update it calls ActualizarSaldosCXP. That procedure walks
' the supplier's SAACxP rows in FechaE order with a server-side cursor, keeps a signed running
' total and stores it in SaldoAct. Both procedures call Conexion() and then use the shared
' connection cnn, closing it in their Finally blocks.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Windows.Forms
Imports Newtonsoft.Json


''' <summary>
''' Neither procedure takes arguments; both read Form7's controls and grid selection directly, so
''' their results depend on what the form shows when they are called.
''' </summary>
Module Compras


    '/////////////////////////////////////CXP EDO DE CTA//////////////////////

    Sub ModificarNotaCreditoCompra()
        Conexion()
        ' Takes the date from one picker and the time from another and joins them as "yyyyMMdd
        ' HH:mm:ss", which the batch reads under SET DATEFORMAT YMD.
        Dim Emision As String = Form7.DateTimePicker3.Value.Date.ToString("yyyyMMdd") + " " + Form7.DateTimePicker6.Value.ToString("HH:mm:ss")
        Dim Recepcion As String = Form7.DateTimePicker4.Value.Date.ToString("yyyyMMdd") + " " + Form7.DateTimePicker5.Value.ToString("HH:mm:ss")
        ' The WHERE clause matches on the old document number @NumDocA together with supplier,
        ' type and NroUnico, so the row is still found when NumeroD itself is being changed.
        ' FechaT receives the emission date. @@ERROR is added after the UPDATE, and a nonzero
        ' total rolls the transaction back.
        Dim UpdateNC As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
     BEGIN TRANSACTION OPERACIONCXP
        SET DATEFORMAT YMD
        DECLARE @NUMERRORS INT
        DECLARE @Document VARCHAR(40)
        DECLARE @NumDocN  VARCHAR(20)
        DECLARE @NroCtrol VARCHAR(20)
        DECLARE @FechaE   VARCHAR(20)
        DECLARE @FechaI   VARCHAR(20)
        DECLARE @FacAfec  VARCHAR(40)
        DECLARE @CodOper  VARCHAR(10)
        DECLARE @CodUsua  VARCHAR(10)
        DECLARE @OrdenC   VARCHAR(20)
        DECLARE @TipoTraE VARCHAR(10)
            SET @NUMERRORS=0
            SET @FechaE='" & Emision & "'
            SET @FechaI='" & Recepcion & "'
            SET @Document='" & CadSQL(Form7.TextBox3.Text) & "' 
            SET @NumDocN=@ValNumDocN 
            SET @NroCtrol=@ValNroCtrol 
            SET @OrdenC=@ValOrdenC 
            SET @CodOper=@ValCodOper 
            SET @CodUsua=@ValCodUsua 
            SET @TipoTraE=@ValTipoTraE 
            UPDATE SAACXP SET 
                        Document=@Document, NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaT=@FechaE, 
                        CodOper=@CodOper, CodUsua=@CodUsua, TipoTraE=@TipoTraE, 
                        Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10 
                WHERE NumeroD=@NumDocA AND CodProv=@CodProv AND TipoCxP=@TipoCxP AND NroUnico=@NumReg
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCXP;
    ELSE
        COMMIT TRANSACTION OPERACIONCXP;"
        Dim Cmd As SqlCommand = New SqlCommand(UpdateNC, cnn)
        Try
            'FIltrar la filla que se va a modificar usando un datagridView
            Dim selectedRow As DataGridViewRow
            ' CurrentRow is the focused row only; when it is Nothing the procedure skips the
            ' update and shows no message.
            selectedRow = Form7.EdoCuenta.CurrentRow

            'Si es distinto de nulo
            If (Not selectedRow Is Nothing) Then
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@ValNumDocN", Form7.TextBox4.Text)
                Cmd.Parameters.AddWithValue("@ValNroCtrol", Form7.TextBox5.Text)
                Cmd.Parameters.AddWithValue("@ValOrdenC", Form7.TextBox6.Text)
                Cmd.Parameters.AddWithValue("@ValCodOper", Form7.TextBox7.Text)
                Cmd.Parameters.AddWithValue("@ValCodUsua", Form7.TextBox8.Text)
                Cmd.Parameters.AddWithValue("@ValTipoTraE", Form7.TextBox9.Text)
                ' The key values come from FormattedValue, the grid's display text, and are sent
                ' to SQL Server as strings.
                Cmd.Parameters.AddWithValue("@CodProv", CType(selectedRow.Cells("CodProv").FormattedValue, String))
                Cmd.Parameters.AddWithValue("@NumDocA", CType(selectedRow.Cells("NumeroD").FormattedValue, String))
                Cmd.Parameters.AddWithValue("@NumReg", CType(selectedRow.Cells("NroUnico").FormattedValue, String))
                Cmd.Parameters.AddWithValue("@TipoCxP", CType(selectedRow.Cells("TipoCxP").FormattedValue, String))
                'NOTAS EXTRAS
                Cmd.Parameters.AddWithValue("@Notas1", CType(selectedRow.Cells("Notas1").FormattedValue, String))
                ' The notes come from the grid row rather than from the form, so Notas1 to Notas10
                ' are written back with whatever the grid currently holds.
                Cmd.Parameters.AddWithValue("@Notas2", CType(selectedRow.Cells("Notas2").FormattedValue, String))
                Cmd.Parameters.AddWithValue("@Notas3", CType(selectedRow.Cells("Notas3").FormattedValue, String))
                Cmd.Parameters.AddWithValue("@Notas4", CType(selectedRow.Cells("Notas4").FormattedValue, String))
                Cmd.Parameters.AddWithValue("@Notas5", CType(selectedRow.Cells("Notas5").FormattedValue, String))
                Cmd.Parameters.AddWithValue("@Notas6", CType(selectedRow.Cells("Notas6").FormattedValue, String))
                Cmd.Parameters.AddWithValue("@Notas7", CType(selectedRow.Cells("Notas7").FormattedValue, String))
                Cmd.Parameters.AddWithValue("@Notas8", CType(selectedRow.Cells("Notas8").FormattedValue, String))
                Cmd.Parameters.AddWithValue("@Notas9", CType(selectedRow.Cells("Notas9").FormattedValue, String))
                Cmd.Parameters.AddWithValue("@Notas10", CType(selectedRow.Cells("Notas10").FormattedValue, String))
                Cmd.ExecuteNonQuery()
                ' Balances are recalculated only after the update has run without an exception.
                ' ActualizarSaldosCXP calls Conexion() again and closes cnn itself.
                Call ActualizarSaldosCXP()
                MsgBox("Nota de Credito Modificada Satisfactoriamente",
                       MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The check on the state lets this line run whether or not the nested call has already
            ' closed cnn.
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    Sub ActualizarSaldosCXP()
        Conexion()
        ' Each movement is signed by the first character of TipoCxP: 1, 3, 6 and 7 add, while 2,
        ' 4, 5 and 8 subtract. Types '50' and '35' leave the total unchanged but still receive it
        ' as their balance. For example, '10' for 100 gives 100, '31' for 50 gives 150, '20' for
        ' 30 gives 120, and '50' for 40 stays at 120. Only rows whose stored SaldoAct differs are
        ' updated.
        Dim SQLAmortizacion As String = "SET DATEFORMAT YMD
DECLARE @TipoCxP  VARCHAR(20)
DECLARE @Monto    DECIMAL(28,4)
DECLARE @SaldoAnt DECIMAL(28,4)
DECLARE @SaldoAct DECIMAL(28,4)
DECLARE @FACTOR   SMALLINT
DECLARE @NroUnico INT
SET @SALDOANT=0
	DECLARE MCURSOR CURSOR FOR
		SELECT NroUnico,TipoCxP,Monto,SaldoAct FROM SAACxP WITH(NOLOCK) WHERE CodProv=@CodProv ORDER BY FechaE
	OPEN Mcursor
		FETCH NEXT FROM Mcursor INTO @NroUnico,@TipoCxP,@Monto,@SaldoAct
		WHILE @@FETCH_STATUS=0
			BEGIN
				SET @FACTOR=CASE SUBSTRING(@TIPOCxP,1,1)
                                WHEN '1' THEN 1
                                WHEN '2' THEN -1
                                WHEN '3' THEN 1
                                WHEN '4' THEN -1
                                WHEN '5' THEN -1
                                WHEN '6' THEN 1
                                WHEN '7' THEN 1
                                WHEN '8' THEN -1
							END
						IF (@TIPOCxP NOT IN('50','35'))
							SET @SALDOANT=@SALDOANT+@FACTOR*@MONTO
						IF @SaldoAct<>@SALDOANT
							UPDATE SAACxP SET SALDOACT = @saldoant WHERE NroUnico = @NroUnico 
				FETCH NEXT FROM Mcursor INTO @NroUnico,@TipoCxP,@Monto,@SaldoAct
			END
	CLOSE MCursor
	DEALLOCATE MCursor"
        Dim Cmd As SqlCommand = New SqlCommand(SQLAmortizacion, cnn)
        Try
            ' Parameters are cleared on every pass, so only the CodProv of the last selected row
            ' reaches the single execution after the loop. With no rows selected, @CodProv is
            ' never added, the execution throws, and the Catch shows the message.
            For i As Integer = 0 To Form7.EdoCuenta.SelectedRows.Count - 1
                Dim selectedrow As DataGridViewRow
                selectedrow = Form7.EdoCuenta.SelectedRows(i)
                Cmd.Parameters.Clear()
                ' Convert.ToString turns a Nothing or DBNull cell into an empty string.
                Cmd.Parameters.AddWithValue("@CodProv", Convert.ToString(selectedrow.Cells("CodProv").Value))
            Next
            Cmd.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al ActualizarSaldosCXP", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
End Module
