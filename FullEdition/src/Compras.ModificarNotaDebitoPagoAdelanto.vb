' Edits an existing accounts-payable document in SAACXP, chosen as the current row of
' Form7.EdoCuenta, using the header values typed into Form7's text boxes and date pickers. Each of
' the three procedures builds one T-SQL batch that runs its updates inside a serializable
' transaction named OPERACIONCXP. The batch adds @@ERROR to a running total after every statement
' and commits only when that total is still zero. They differ in the TipoCxP filter and in scope:
' the debit-note and payment versions also carry the new number into NumeroN references and the
' new date into SAPAGCXP, while the advance version touches only its own row. Each calls
' Conexion() first, shares the module-level cnn, calls ActualizarSaldosCXP once ExecuteNonQuery
' returns, and closes cnn in Finally.
Imports System.Data.SqlClient


Partial Module Compras

    ''' <summary>
    ''' Saves edits to a debit note. Unlike the other two procedures, its main UPDATE is matched by
    ''' NumeroD, CodProv and NroUnico only, and it can build a default Document text from the
    ''' related SAPAGCXP rows.
    ''' </summary>
    Public Sub ModificarNotaDebitoCompra()
        Conexion()

        Dim FechaE, FechaI, strConsulta As String
        ' Takes the date part from DateTimePicker3 and the time part from DateTimePicker6, giving
        ' an unseparated date, a space, then a time such as 14:05:00. That is 17 characters, so it
        ' fits the VARCHAR(20) variable it is spliced into.
        FechaE = Form7.DateTimePicker3.Value.Date.ToString("yyyyMMdd") + " " + Form7.DateTimePicker6.Value.ToString("HH:mm:ss")
        ' FechaI is built the same way, with its date from DateTimePicker4 and its time from
        ' DateTimePicker5.
        FechaI = Form7.DateTimePicker4.Value.Date.ToString("yyyyMMdd") + " " + Form7.DateTimePicker5.Value.ToString("HH:mm:ss")
        ' The two date strings and TextBox3 are spliced into the text, while the other values
        ' arrive as @Val* parameters and are copied into local variables. The SELECT appends each
        ' matching NumeroD with ", " between them, so rows A1 and A2 give "A1, A2". When TextBox3
        ' is empty, Document becomes "N/D FAC:." plus that list, or just the prefix if there are
        ' no rows. Either way it is silently cut to 40 characters by the VARCHAR(40) assignment.
        ' The second UPDATE renames references to the old number for the same provider, and the
        ' third moves the linked SAPAGCXP rows to the new date.
        strConsulta = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
    BEGIN TRANSACTION OPERACIONCXP
        SET DATEFORMAT YMD
        DECLARE @NUMERRORS INT
        DECLARE @TipoCxP  VARCHAR(2)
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
            SET @TipoCxP='21'  
            SET @FechaE='" + FechaE + "'
            SET @FechaI='" + FechaI + "'
            SET @Document='" + CadSQL(Form7.TextBox3.Text) + "' 
            SET @NumDocN=@ValNumDocN 
            SET @NroCtrol=@ValNroCtrol 
            SET @OrdenC=@ValOrdenC 
            SET @CodOper=@ValCodOper 
            SET @CodUsua=@ValCodUsua 
            SET @TipoTraE=@ValTipoTraE 
        SELECT @FacAfec = COALESCE(@FacAfec + ', ', '') + NumeroD FROM SAPAGCXP WHERE NroPpal=@NumReg AND TipoCxP IN('10','31')
            IF  @Document = ''
                SET @Document='N/D FAC:.' + COALESCE(@FacAfec, '')
            ELSE
                SET @Document='" + CadSQL(Form7.TextBox3.Text) + "';
            UPDATE SAACXP SET 
                        Document=@Document, NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaT=@FechaE, 
                        CodOper=@CodOper, CodUsua=@CodUsua, TipoTraE=@TipoTraE, 
                        Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10 
                WHERE NumeroD=@NumDocA AND CodProv=@CodProv AND NroUnico=@NumReg
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAACXP SET NumeroN=@NumDocN WHERE NumeroN=@NumDocA AND CodProv=@CodProv
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAPAGCXP SET FechaE=@FechaE, FechaO=@FechaE WHERE NroPpal=@NumReg
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCXP;
    ELSE
        COMMIT TRANSACTION OPERACIONCXP;"

        Dim cmd As SqlCommand
        ' The command is bound to the shared cnn that Conexion() prepares, and Finally closes it.
        cmd = New SqlCommand(strConsulta, cnn)
        Try
            Dim ROW As DataGridViewRow = Form7.EdoCuenta.CurrentRow
            ' With no current row, nothing is sent and no message appears, but Finally still runs.
            If Not ROW Is Nothing Then
                cmd.Parameters.Clear()
                ' Values from the text boxes go in as String parameters, which AddWithValue sends
                ' as nvarchar. The batch then assigns them to its sized VARCHAR locals.
                cmd.Parameters.AddWithValue("@ValNumDocN", Form7.TextBox4.Text)
                cmd.Parameters.AddWithValue("@ValNroCtrol", Form7.TextBox5.Text)
                cmd.Parameters.AddWithValue("@ValOrdenC", Form7.TextBox6.Text)
                cmd.Parameters.AddWithValue("@ValCodOper", Form7.TextBox7.Text)
                cmd.Parameters.AddWithValue("@ValCodUsua", Form7.TextBox8.Text)
                cmd.Parameters.AddWithValue("@ValTipoTraE", Form7.TextBox9.Text)
                ' The old key values are read as the grid's displayed text (FormattedValue). The
                ' WHERE clauses match only if that text equals the stored value.
                cmd.Parameters.AddWithValue("@CodProv", CStr(ROW.Cells("CodProv").FormattedValue))
                cmd.Parameters.AddWithValue("@NumDocA", CStr(ROW.Cells("NumeroD").FormattedValue))
                cmd.Parameters.AddWithValue("@NumReg", CStr(ROW.Cells("NroUnico").FormattedValue))
                ' Notes are taken from the grid row's current cells rather than from any text box,
                ' so each of the ten note columns is rewritten with whatever the row shows.
                cmd.Parameters.AddWithValue("@Notas1", CStr(ROW.Cells("Notas1").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas2", CStr(ROW.Cells("Notas2").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas3", CStr(ROW.Cells("Notas3").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas4", CStr(ROW.Cells("Notas4").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas5", CStr(ROW.Cells("Notas5").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas6", CStr(ROW.Cells("Notas6").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas7", CStr(ROW.Cells("Notas7").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas8", CStr(ROW.Cells("Notas8").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas9", CStr(ROW.Cells("Notas9").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas10", CStr(ROW.Cells("Notas10").FormattedValue))
                ' The whole batch, including its commit or rollback, runs in this single call.
                cmd.ExecuteNonQuery()
                ' Balances are recalculated only after the batch has returned without an
                ' exception.
                ActualizarSaldosCXP()
                MsgBox("Nota de Debito Modificada Satisfactoriamente", 64)
            End If
        Catch ex As Exception
            ' An exception from the grid lookups, the parameters or the batch skips the balance
            ' update and the success message.
            MessageBox.Show(ex.Message(), "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Closing only when the connection is Open avoids acting on a connection that
            ' Conexion() did not open.
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Saves edits to a payment document. The same pattern is used, but the main UPDATE also
    ''' requires TipoCxP to equal the batch's '41', and Document is taken from TextBox3 exactly as
    ''' typed, with no fallback.
    ''' </summary>
    Public Sub ModificarPagCompra()
        Conexion()

        Dim FechaE, FechaI, strConsulta As String
        ' The date and time parts come from the same four pickers as in the debit-note procedure,
        ' with the same 17-character result.
        FechaE = Form7.DateTimePicker3.Value.Date.ToString("yyyyMMdd") + " " + Form7.DateTimePicker6.Value.ToString("HH:mm:ss")
        FechaI = Form7.DateTimePicker4.Value.Date.ToString("yyyyMMdd") + " " + Form7.DateTimePicker5.Value.ToString("HH:mm:ss")
        ' If the selected row's TipoCxP is not '41', the first UPDATE changes no rows. The NumeroN
        ' and SAPAGCXP updates still run, because they filter only by provider and number or by
        ' NroUnico.
        strConsulta = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
     BEGIN TRANSACTION OPERACIONCXP
        SET DATEFORMAT YMD
        DECLARE @NUMERRORS INT
        DECLARE @TipoCxP  VARCHAR(2)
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
            SET @TipoCxP='41'  
            SET @FechaE='" + FechaE + "'
            SET @FechaI='" + FechaI + "'
            SET @Document='" + CadSQL(Form7.TextBox3.Text) + "' 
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
            UPDATE SAACXP SET NumeroN=@NumDocN WHERE NumeroN=@NumDocA AND CodProv=@CodProv
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAPAGCXP SET FechaE=@FechaE, FechaO=@FechaE WHERE NroPpal=@NumReg
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCXP;
    ELSE
        COMMIT TRANSACTION OPERACIONCXP;"

        Dim cmd As SqlCommand
        cmd = New SqlCommand(strConsulta, cnn)
        Try
            ' Parameters are filled from the current grid row and text boxes exactly as in the
            ' debit-note procedure.
            Dim ROW As DataGridViewRow = Form7.EdoCuenta.CurrentRow
            If Not ROW Is Nothing Then
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@ValNumDocN", Form7.TextBox4.Text)
                cmd.Parameters.AddWithValue("@ValNroCtrol", Form7.TextBox5.Text)
                cmd.Parameters.AddWithValue("@ValOrdenC", Form7.TextBox6.Text)
                cmd.Parameters.AddWithValue("@ValCodOper", Form7.TextBox7.Text)
                cmd.Parameters.AddWithValue("@ValCodUsua", Form7.TextBox8.Text)
                cmd.Parameters.AddWithValue("@ValTipoTraE", Form7.TextBox9.Text)
                cmd.Parameters.AddWithValue("@CodProv", CStr(ROW.Cells("CodProv").FormattedValue))
                cmd.Parameters.AddWithValue("@NumDocA", CStr(ROW.Cells("NumeroD").FormattedValue))
                cmd.Parameters.AddWithValue("@NumReg", CStr(ROW.Cells("NroUnico").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas1", CStr(ROW.Cells("Notas1").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas2", CStr(ROW.Cells("Notas2").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas3", CStr(ROW.Cells("Notas3").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas4", CStr(ROW.Cells("Notas4").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas5", CStr(ROW.Cells("Notas5").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas6", CStr(ROW.Cells("Notas6").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas7", CStr(ROW.Cells("Notas7").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas8", CStr(ROW.Cells("Notas8").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas9", CStr(ROW.Cells("Notas9").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas10", CStr(ROW.Cells("Notas10").FormattedValue))
                ' Execution, balance refresh and messages follow the same order as in the
                ' debit-note procedure.
                cmd.ExecuteNonQuery()
                ActualizarSaldosCXP()
                MsgBox("Pago de Factura Modificada Satisfactoriamente", 64)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Saves edits to an advance. Only the advance row itself is updated, filtered by TipoCxP '50'.
    ''' No NumeroN references and no SAPAGCXP dates are changed.
    ''' </summary>
    Public Sub ModificarAdeCompra()
        Conexion()

        Dim FechaE, FechaI, strConsulta As String
        ' Dates are built from the same pickers and in the same format as the other two
        ' procedures.
        FechaE = Form7.DateTimePicker3.Value.Date.ToString("yyyyMMdd") + " " + Form7.DateTimePicker6.Value.ToString("HH:mm:ss")
        FechaI = Form7.DateTimePicker4.Value.Date.ToString("yyyyMMdd") + " " + Form7.DateTimePicker5.Value.ToString("HH:mm:ss")
        ' With a single UPDATE, @NUMERRORS reflects only that statement. A row that does not match
        ' all four conditions leaves the table unchanged and still commits.
        strConsulta = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
     BEGIN TRANSACTION OPERACIONCXP
        SET DATEFORMAT YMD
        DECLARE @NUMERRORS INT
        DECLARE @TipoCxP  VARCHAR(2)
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
            SET @TipoCxP='50'  
            SET @FechaE='" + FechaE + "'
            SET @FechaI='" + FechaI + "'
            SET @Document='" + CadSQL(Form7.TextBox3.Text) + "' 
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

        Dim cmd As SqlCommand
        cmd = New SqlCommand(strConsulta, cnn)
        Try
            ' A missing current row skips the whole save, as in the other procedures.
            Dim ROW As DataGridViewRow = Form7.EdoCuenta.CurrentRow
            If Not ROW Is Nothing Then
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@ValNumDocN", Form7.TextBox4.Text)
                cmd.Parameters.AddWithValue("@ValNroCtrol", Form7.TextBox5.Text)
                cmd.Parameters.AddWithValue("@ValOrdenC", Form7.TextBox6.Text)
                cmd.Parameters.AddWithValue("@ValCodOper", Form7.TextBox7.Text)
                cmd.Parameters.AddWithValue("@ValCodUsua", Form7.TextBox8.Text)
                cmd.Parameters.AddWithValue("@ValTipoTraE", Form7.TextBox9.Text)
                cmd.Parameters.AddWithValue("@CodProv", CStr(ROW.Cells("CodProv").FormattedValue))
                cmd.Parameters.AddWithValue("@NumDocA", CStr(ROW.Cells("NumeroD").FormattedValue))
                cmd.Parameters.AddWithValue("@NumReg", CStr(ROW.Cells("NroUnico").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas1", CStr(ROW.Cells("Notas1").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas2", CStr(ROW.Cells("Notas2").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas3", CStr(ROW.Cells("Notas3").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas4", CStr(ROW.Cells("Notas4").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas5", CStr(ROW.Cells("Notas5").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas6", CStr(ROW.Cells("Notas6").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas7", CStr(ROW.Cells("Notas7").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas8", CStr(ROW.Cells("Notas8").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas9", CStr(ROW.Cells("Notas9").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas10", CStr(ROW.Cells("Notas10").FormattedValue))
                ' The batch runs in one call, and ActualizarSaldosCXP follows only if no exception
                ' is raised.
                cmd.ExecuteNonQuery()
                ActualizarSaldosCXP()
                MsgBox("Adelanto Modificado Satisfactoriamente", 64)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub


End Module
