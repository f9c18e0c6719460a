' Edits a purchase-side record chosen in Form7's EdoCuenta grid, writing the header values typed
' into Form7's text boxes and date pickers back to the database. Each of the three routines builds
' one T-SQL batch. The batch runs under a serializable transaction, adds @@ERROR to a counter
' after every UPDATE, and rolls back if the counter is above zero; otherwise it commits. The
' routines differ in the fixed type code they match and in which tables they change, and the
' devolution routine updates SACOMP and SAACXP together. Each one calls Conexion before using cnn,
' runs ActualizarSaldosCXP after the batch, and closes cnn in its Finally block.
Option Strict Off
Imports System.Data.SqlClient
Imports System.Math

Partial Module Compras


    ''' <summary>
    ''' These are shared Public fields of the module. The list ends in a single As String, so VB
    ''' gives every name in it the String type, not only Notas10.
    ''' </summary>
    Public CodProv, TipoCxP, NroUnico, NumeroD, Notas1, Notas2, Notas3, Notas4, Notas5, Notas6, Notas7,
        Notas8, Notas9, Notas10 As String

    ''' <summary>
    ''' Rewrites the SAACXP row with type '60' that matches the selected grid row's provider,
    ''' document number and NroUnico. The new values come from Form7's TextBox3 to TextBox9 and its
    ''' date pickers. The ten notes are read back from the grid row's own cells, so the notes
    ''' written are whatever the row currently shows.
    ''' </summary>
    Sub ModificarGiroCompra()
        Conexion()

        Dim cmd As SqlCommand
        Dim strInsert, FechaE, FechaI As String
        ' FechaE joins the date part of DateTimePicker3 with the time of DateTimePicker6 as
        ' "yyyyMMdd HH:mm:ss": eight digits, a space, then a 24-hour time. FechaI does the same
        ' with pickers 4 and 5. Both strings are spliced into the SQL text as literals, and FechaE
        ' is also stored as FechaT.
        FechaE = Form7.DateTimePicker3.Value.Date.ToString("yyyyMMdd") & " " & Form7.DateTimePicker6.Value.ToString("HH:mm:ss")
        FechaI = Form7.DateTimePicker4.Value.Date.ToString("yyyyMMdd") & " " & Form7.DateTimePicker5.Value.ToString("HH:mm:ss")
        ' The batch copies the @Val parameters into locals and runs one UPDATE. @Document is the
        ' only edited value placed into the text itself, after passing through CadSQL; the other
        ' values travel as parameters. The WHERE uses @NumDocA, the row's current number, while
        ' SET writes @NumDocN, so a document can be renumbered. An UPDATE that matches no rows
        ' raises no error, so @NUMERRORS stays 0 and the transaction commits with nothing changed.
        strInsert = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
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
            SET @TipoCxP='60'  
            SET @FechaE='" & FechaE & "'
            SET @FechaI='" & FechaI & "'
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
        ' The command is built outside the Try, so only the steps from the grid lookup onward are
        ' covered by the Catch and by the closing Finally.
        cmd = New SqlCommand(strInsert, cnn)

        Try

            ' If there is no current row, nothing is sent and no message appears, but the Finally
            ' still closes cnn.
            Dim dgwr As DataGridViewRow = Form7.EdoCuenta.CurrentRow
            If dgwr IsNot Nothing Then
                ' After Clear, the command holds only the parameters added next. Each name must
                ' match an @ identifier used in the batch text, or the server rejects the batch
                ' because the variable is undeclared.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@ValNumDocN", Form7.TextBox4.Text)
                cmd.Parameters.AddWithValue("@ValNroCtrol", Form7.TextBox5.Text)
                cmd.Parameters.AddWithValue("@ValOrdenC", Form7.TextBox6.Text)
                cmd.Parameters.AddWithValue("@ValCodOper", Form7.TextBox7.Text)
                cmd.Parameters.AddWithValue("@ValCodUsua", Form7.TextBox8.Text)
                cmd.Parameters.AddWithValue("@ValTipoTraE", Form7.TextBox9.Text)
                ' CodProv, NumeroD and NroUnico from the selected row form the match key.
                ' FormattedValue is the cell's display text, converted with CStr, so the key is
                ' compared exactly as the grid shows it.
                cmd.Parameters.AddWithValue("@CodProv", CStr(dgwr.Cells("CodProv").FormattedValue))
                cmd.Parameters.AddWithValue("@NumDocA", CStr(dgwr.Cells("NumeroD").FormattedValue))
                cmd.Parameters.AddWithValue("@NumReg", CStr(dgwr.Cells("NroUnico").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas1", CStr(dgwr.Cells("Notas1").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas2", CStr(dgwr.Cells("Notas2").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas3", CStr(dgwr.Cells("Notas3").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas4", CStr(dgwr.Cells("Notas4").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas5", CStr(dgwr.Cells("Notas5").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas6", CStr(dgwr.Cells("Notas6").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas7", CStr(dgwr.Cells("Notas7").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas8", CStr(dgwr.Cells("Notas8").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas9", CStr(dgwr.Cells("Notas9").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas10", CStr(dgwr.Cells("Notas10").FormattedValue))
                ' Sends the whole batch in one round trip; the commit or rollback is decided
                ' inside the batch, not by this code.
                cmd.ExecuteNonQuery()
                ' Runs only after the batch returns without an exception. If it throws, the
                ' success message is skipped and the Catch shows the error, even though the UPDATE
                ' has already been committed or rolled back.
                ActualizarSaldosCXP()
                MsgBox("Giro Modificado Satisfactoriamente", vbInformation)
            End If

        Catch ex As Exception
            ' Any exception from adding parameters, from the batch or from the balance update ends
            ' here with its message. Nothing is rethrown, so the caller gets no signal of failure.
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' Closes cnn on every path through the Try, including the case with no selected row.
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as ModificarGiroCompra and differs only in the type code '70' and the
    ''' success message. A change to one routine's SQL or parameter list normally has to be repeated
    ''' in the others.
    ''' </summary>
    Sub ModificarCuotaCompra()
        Conexion()

        Dim cmd As SqlCommand
        Dim strInsert, FechaE, FechaI As String
        FechaE = Form7.DateTimePicker3.Value.Date.ToString("yyyyMMdd") & " " & Form7.DateTimePicker6.Value.ToString("HH:mm:ss")
        FechaI = Form7.DateTimePicker4.Value.Date.ToString("yyyyMMdd") & " " & Form7.DateTimePicker5.Value.ToString("HH:mm:ss")
        ' This batch text matches the giro version except for @TipoCxP, so it matches only SAACXP
        ' rows with code '70' and the selected NroUnico.
        strInsert = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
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
            SET @TipoCxP='70'  
            SET @FechaE='" & FechaE & "'
            SET @FechaI='" & FechaI & "'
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
        ' Uses the same shared cnn as the other routines; the Finally below closes it again after
        ' this call.
        cmd = New SqlCommand(strInsert, cnn)

        Try

            ' As in the giro routine, an empty selection skips the update without any message.
            Dim dgwr As DataGridViewRow = Form7.EdoCuenta.CurrentRow
            If dgwr IsNot Nothing Then
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@ValNumDocN", Form7.TextBox4.Text)
                cmd.Parameters.AddWithValue("@ValNroCtrol", Form7.TextBox5.Text)
                cmd.Parameters.AddWithValue("@ValOrdenC", Form7.TextBox6.Text)
                cmd.Parameters.AddWithValue("@ValCodOper", Form7.TextBox7.Text)
                cmd.Parameters.AddWithValue("@ValCodUsua", Form7.TextBox8.Text)
                cmd.Parameters.AddWithValue("@ValTipoTraE", Form7.TextBox9.Text)
                ' The key values come from the same grid columns as in the giro routine, so the
                ' selected row must belong to this type for the WHERE clause to match.
                cmd.Parameters.AddWithValue("@CodProv", CStr(dgwr.Cells("CodProv").FormattedValue))
                cmd.Parameters.AddWithValue("@NumDocA", CStr(dgwr.Cells("NumeroD").FormattedValue))
                cmd.Parameters.AddWithValue("@NumReg", CStr(dgwr.Cells("NroUnico").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas1", CStr(dgwr.Cells("Notas1").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas2", CStr(dgwr.Cells("Notas2").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas3", CStr(dgwr.Cells("Notas3").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas4", CStr(dgwr.Cells("Notas4").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas5", CStr(dgwr.Cells("Notas5").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas6", CStr(dgwr.Cells("Notas6").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas7", CStr(dgwr.Cells("Notas7").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas8", CStr(dgwr.Cells("Notas8").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas9", CStr(dgwr.Cells("Notas9").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas10", CStr(dgwr.Cells("Notas10").FormattedValue))
                cmd.ExecuteNonQuery()
                ' Balances are refreshed whether the batch committed or rolled back, because the
                ' outcome is not reported back to this code.
                ActualizarSaldosCXP()
                MsgBox("Cuota Modificada Satisfactoriamente", vbInformation)
            End If

        Catch ex As Exception
            ' The title is the same for all three routines, so only ex.Message tells which
            ' operation failed.
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Edits a devolution in two tables at once: the SACOMP row with TipoCom 'I' and the SAACXP
    ''' rows with TipoCxP '21'. Both UPDATEs share one transaction and one error counter, so an
    ''' error in either rolls both back.
    ''' </summary>
    Sub ModificarDEVCompra()
        Conexion()

        Dim cmd As SqlCommand
        Dim strInsert, FechaE, FechaI As String
        FechaE = Form7.DateTimePicker3.Value.Date.ToString("yyyyMMdd") & " " & Form7.DateTimePicker6.Value.ToString("HH:mm:ss")
        FechaI = Form7.DateTimePicker4.Value.Date.ToString("yyyyMMdd") & " " & Form7.DateTimePicker5.Value.ToString("HH:mm:ss")
        ' Only the SACOMP update matches on NroUnico, and only it writes OrdenC. The SAACXP update
        ' writes Document and copies the new number into NumeroN as well as NumeroD. Its WHERE has
        ' no NroUnico term, so every SAACXP row with the old number, this provider and type '21'
        ' is changed. Both WHERE clauses use the old number @NumDocA. Renumbering SACOMP first
        ' does not change which SAACXP rows match, because they are separate tables.
        strInsert = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
    BEGIN TRANSACTION OPERACIONCXP
        SET DATEFORMAT YMD
        DECLARE @NUMERRORS INT
        DECLARE @TipoCxP  VARCHAR(2)
        DECLARE @TipoCom  VARCHAR(2)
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
            SET @TipoCom='I'
            SET @TipoCxP='21'  
            SET @FechaE='" & FechaE & "'
            SET @FechaI='" & FechaI & "'
            SET @Document='" & CadSQL(Form7.TextBox3.Text) & "' 
            SET @NumDocN=@ValNumDocN 
            SET @NroCtrol=@ValNroCtrol 
            SET @OrdenC=@ValOrdenC 
            SET @CodOper=@ValCodOper 
            SET @CodUsua=@ValCodUsua 
            SET @TipoTraE=@ValTipoTraE 
            UPDATE SACOMP SET 
                        NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaT=@FechaE, 
                        CodOper=@CodOper, CodUsua=@CodUsua, TipoTraE=@TipoTraE, OrdenC=@OrdenC,
                        Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10
                WHERE NumeroD=@NumDocA AND CodProv=@CodProv AND TipoCom=@TipoCom AND NroUnico=@NumReg
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAACXP SET 
                        Document=@Document, NumeroD=@NumDocN, NumeroN=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaT=@FechaE, 
                        CodOper=@CodOper, CodUsua=@CodUsua, TipoTraE=@TipoTraE,
                        Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10
                WHERE NumeroD=@NumDocA AND CodProv=@CodProv AND TipoCxP=@TipoCxP 
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCXP;
    ELSE
        COMMIT TRANSACTION OPERACIONCXP;"
        cmd = New SqlCommand(strInsert, cnn)

        Try

            ' The selected row supplies the keys for both tables, so it must carry the NroUnico of
            ' the SACOMP record.
            Dim dgwr As DataGridViewRow = Form7.EdoCuenta.CurrentRow
            If dgwr IsNot Nothing Then
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@ValNumDocN", Form7.TextBox4.Text)
                cmd.Parameters.AddWithValue("@ValNroCtrol", Form7.TextBox5.Text)
                cmd.Parameters.AddWithValue("@ValOrdenC", Form7.TextBox6.Text)
                cmd.Parameters.AddWithValue("@ValCodOper", Form7.TextBox7.Text)
                cmd.Parameters.AddWithValue("@ValCodUsua", Form7.TextBox8.Text)
                cmd.Parameters.AddWithValue("@ValTipoTraE", Form7.TextBox9.Text)
                ' @NumReg only limits the SACOMP update; the SAACXP update ignores it.
                cmd.Parameters.AddWithValue("@CodProv", CStr(dgwr.Cells("CodProv").FormattedValue))
                cmd.Parameters.AddWithValue("@NumDocA", CStr(dgwr.Cells("NumeroD").FormattedValue))
                cmd.Parameters.AddWithValue("@NumReg", CStr(dgwr.Cells("NroUnico").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas1", CStr(dgwr.Cells("Notas1").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas2", CStr(dgwr.Cells("Notas2").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas3", CStr(dgwr.Cells("Notas3").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas4", CStr(dgwr.Cells("Notas4").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas5", CStr(dgwr.Cells("Notas5").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas6", CStr(dgwr.Cells("Notas6").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas7", CStr(dgwr.Cells("Notas7").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas8", CStr(dgwr.Cells("Notas8").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas9", CStr(dgwr.Cells("Notas9").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas10", CStr(dgwr.Cells("Notas10").FormattedValue))
                ' One call runs both UPDATEs, so a failure in either step leaves neither table
                ' changed.
                cmd.ExecuteNonQuery()
                ' As in the other routines, this runs after either outcome of the transaction.
                ActualizarSaldosCXP()
                MsgBox("Devolución Modificada Satisfactoriamente", vbInformation)
            End If

        Catch ex As Exception
            ' Errors from either table update or from the balance refresh all arrive here with the
            ' same title.
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' Closes cnn whichever path was taken, matching the cleanup in the other two routines.
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub


End Module
