' Rewrites the editable header fields of one receivable row in SAACXC: the row selected in Form9's
' EdoCuenta grid, using the values typed on Form9. The three methods build the same serializable
' T-SQL batch. They differ only in the TipoCxC literal that the WHERE clause must match ('50',
' '70' or '60') and in the success text. Each calls Conexion, fills the command's parameters from
' the current grid row and from Form9's text boxes, runs the batch, and then calls
' ActualizarSaldosCXC. They share the module-level connection cnn, which each method closes in its
' Finally block whatever the outcome.
Imports System.Data.SqlClient
Imports Newtonsoft.Json.Linq

Partial Module Ventas

    ''' <summary>
    ''' Updates the selected row only when its TipoCxC is '50'. The row is found by the old NumeroD,
    ''' CodClie and NroUnico read from the grid, so the new NumeroD typed in TextBox4 can replace
    ''' the old one in the same statement. If the grid has no current row, nothing is sent and no
    ''' message appears.
    ''' </summary>
    Sub ModificarAdeVenta()
        ' ExecuteNonQuery needs cnn open, so this call has to come before the command runs below;
        ' the Finally block is what closes cnn again.
        Conexion()

        'INCIO DE SCRIPT DE ACTUALIZACION cxc
        Dim FechaEmi As String = Form9.DateTimePicker3.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker5.Value.ToString("HH:mm:ss")
        ' Each timestamp joins the day from one picker with the time from another. DateTimePicker3
        ' gives the yyyyMMdd part of FechaEmi and DateTimePicker5 its HH:mm:ss part, which makes 8
        ' + 1 + 8 = 17 characters and fits the VARCHAR(20) locals. FechaIng pairs pickers 4 and 6,
        ' and FechaVen pairs pickers 8 and 7. The batch sets DATEFORMAT YMD so the server reads
        ' the digits as year, month, day.
        Dim FechaIng As String = Form9.DateTimePicker4.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker6.Value.ToString("HH:mm:ss")
        Dim FechaVen As String = Form9.DateTimePicker8.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker7.Value.ToString("HH:mm:ss")
        ' The dates and Document are spliced into the text as literals. All other values arrive as
        ' @p or key parameters, and the @p ones are copied into locals. @@ERROR is read directly
        ' after the UPDATE because any later statement would reset it. A nonzero count rolls the
        ' transaction back; otherwise it commits. An UPDATE that matches no row raises no error,
        ' so it still commits.
        Dim SQLACXC As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE" & vbNewLine &
                                        "    BEGIN TRANSACTION OPERACIONCXC" & vbNewLine &
                                        "        SET DATEFORMAT YMD" & vbNewLine &
                                        "            DECLARE @NUMERRORS INT" & vbNewLine &
                                        "            DECLARE @TipoCxC  VARCHAR(2)" & vbNewLine &
                                        "            DECLARE @NumDocN  VARCHAR(20)" & vbNewLine &
                                        "            DECLARE @NroCtrol VARCHAR(20)" & vbNewLine &
                                        "            DECLARE @Document VARCHAR(40)" & vbNewLine &
                                        "            DECLARE @FechaE   VARCHAR(20)" & vbNewLine &
                                        "            DECLARE @FechaI   VARCHAR(20)" & vbNewLine &
                                        "            DECLARE @FechaV   VARCHAR(20)" & vbNewLine &
                                        "            DECLARE @OrdenC   VARCHAR(20)" & vbNewLine &
                                        "            DECLARE @CodOper  VARCHAR(10)" & vbNewLine &
                                        "            DECLARE @CodVend  VARCHAR(10)" & vbNewLine &
                                        "            DECLARE @CodUsua  VARCHAR(10)" & vbNewLine &
                                        "            DECLARE @TipoAnul VARCHAR(10)" & vbNewLine &
                                        "                SET @NUMERRORS=0" & vbNewLine &
                                        "                SET @TipoCxC='50'" & vbNewLine &
                                        "                SET @FechaE='" + FechaEmi + "'" & vbNewLine &
                                        "                SET @FechaI='" + FechaIng + "'" & vbNewLine &
                                        "                SET @FechaV='" + FechaVen + "'" & vbNewLine &
                                        "                SET @Document='" + CadSQL(Form9.TextBox3.Text) + "'" & vbNewLine &
                                        "                SET @NumDocN=@pNumDocN " & vbNewLine &
                                        "                SET @NroCtrol=@pNroCtrol " & vbNewLine &
                                        "                SET @OrdenC=@pOrdenC " & vbNewLine &
                                        "                SET @CodOper=@pCodOper" & vbNewLine &
                                        "                SET @CodVend=@pCodVend " & vbNewLine &
                                        "                SET @CodUsua=@pCodUsua " & vbNewLine &
                                        "                SET @TipoAnul=@pTipoAnul" & vbNewLine &
                                        "        UPDATE SAACXC SET " & vbNewLine &
                                        "                Document=@Document, NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaV=@FechaV, " & vbNewLine &
                                        "                CodOper=@CodOper, CodVend=@CodVend, CodUsua=@CodUsua, TipoAnul=@TipoAnul," & vbNewLine &
                                        "                Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10" & vbNewLine &
                                        "            WHERE NumeroD=@NumDocA AND CodClie=@CodClie AND TipoCxC=@TipoCxC AND NroUnico=@NumReg" & vbNewLine &
                                        "                SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbNewLine &
                                        "    IF @NUMERRORS>0" & vbNewLine &
                                        "        ROLLBACK TRANSACTION OPERACIONCXC;" & vbNewLine &
                                        "    ELSE" & vbNewLine &
                                        "        COMMIT TRANSACTION OPERACIONCXC;"

        'FIN DE SCRIPT DE ACTUALIZACION cxc
        Dim comandoACXC As New SqlCommand(SQLACXC, cnn)
        ' An exception from reading the grid cells, running the batch or ActualizarSaldosCXC jumps
        ' straight to the Catch and skips every later step in this block.
        Try
            ' CurrentRow is the row that holds the grid's current cell. It supplies both the key
            ' of the record to change and the note texts written back.
            Dim row As DataGridViewRow = Form9.EdoCuenta.CurrentRow
            ' When no row is current, the method ends silently; Finally still closes cnn.
            If row IsNot Nothing Then
                comandoACXC.Parameters.Clear()
                ' Together with the TipoCxC literal, these three cells form the lookup key. They
                ' are sent as the grid's display text (FormattedValue converted by CStr), so any
                ' display format on these columns changes the value compared in the WHERE clause.
                comandoACXC.Parameters.AddWithValue("@CodClie", CStr(row.Cells("CodClie").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@NumDocA", CStr(row.Cells("NumeroD").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@NumReg", CStr(row.Cells("NroUnico").FormattedValue))
                ' Notas1 to Notas10 come from the grid's own cells, not from Form9. The UPDATE
                ' therefore writes back the notes exactly as they currently appear in the row.
                comandoACXC.Parameters.AddWithValue("@Notas1", CStr(row.Cells("Notas1").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas2", CStr(row.Cells("Notas2").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas3", CStr(row.Cells("Notas3").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas4", CStr(row.Cells("Notas4").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas5", CStr(row.Cells("Notas5").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas6", CStr(row.Cells("Notas6").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas7", CStr(row.Cells("Notas7").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas8", CStr(row.Cells("Notas8").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas9", CStr(row.Cells("Notas9").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas10", CStr(row.Cells("Notas10").FormattedValue))
                ' TextBox4 to TextBox10 supply the new values. Assigning them to the VARCHAR
                ' locals cuts text longer than each declared size: 20 for NumDocN, NroCtrol and
                ' OrdenC, and 10 for the codes and TipoAnul.
                comandoACXC.Parameters.AddWithValue("@pNumDocN", Form9.TextBox4.Text)
                comandoACXC.Parameters.AddWithValue("@pNroCtrol", Form9.TextBox5.Text)
                comandoACXC.Parameters.AddWithValue("@pOrdenC", Form9.TextBox6.Text)
                comandoACXC.Parameters.AddWithValue("@pCodOper", Form9.TextBox7.Text)
                comandoACXC.Parameters.AddWithValue("@pCodVend", Form9.TextBox8.Text)
                comandoACXC.Parameters.AddWithValue("@pCodUsua", Form9.TextBox9.Text)
                comandoACXC.Parameters.AddWithValue("@pTipoAnul", Form9.TextBox10.Text)
                ' Runs the whole batch in one round trip. An error the server reports surfaces
                ' here as an exception, which skips the balance refresh and the success message.
                comandoACXC.ExecuteNonQuery()
                ' Reached only when ExecuteNonQuery returned without throwing, so
                ' ActualizarSaldosCXC runs after the batch has finished.
                ActualizarSaldosCXC()
                ' Shown even when no row matched, because the affected-row count from
                ' ExecuteNonQuery is not checked.
                MsgBox("Adelanto Modificado Satisfactoriamente", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            ' The exception text is the only feedback: the method neither retries nor passes the
            ' failure on to its caller.
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on every path, including the no-row case and after an exception, so cnn is left
            ' closed whichever branch ran.
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as ModificarAdeVenta, but the WHERE clause matches TipoCxC '70'. If the selected
    ''' row has another type, nothing is updated, yet the success message is still shown.
    ''' </summary>
    Sub ModificarCuotasVenta()
        ' As in ModificarAdeVenta, cnn must be open before ExecuteNonQuery below.
        Conexion()

        'INCIO DE SCRIPT DE ACTUALIZACION cxc
        Dim FechaEmi As String = Form9.DateTimePicker3.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker5.Value.ToString("HH:mm:ss")
        ' Timestamps are built exactly as in ModificarAdeVenta: yyyyMMdd plus HH:mm:ss, 17
        ' characters, with the date and time taken from separate pickers.
        Dim FechaIng As String = Form9.DateTimePicker4.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker6.Value.ToString("HH:mm:ss")
        Dim FechaVen As String = Form9.DateTimePicker8.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker7.Value.ToString("HH:mm:ss")
        ' Identical to the batch in ModificarAdeVenta except for SET @TipoCxC='70'. A change to
        ' the columns or the key must be repeated in all three methods.
        Dim SQLACXC As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE" & vbNewLine &
                                        "    BEGIN TRANSACTION OPERACIONCXC" & vbNewLine &
                                        "        SET DATEFORMAT YMD" & vbNewLine &
                                        "            DECLARE @NUMERRORS INT" & vbNewLine &
                                        "            DECLARE @TipoCxC  VARCHAR(2)" & vbNewLine &
                                        "            DECLARE @NumDocN  VARCHAR(20)" & vbNewLine &
                                        "            DECLARE @NroCtrol VARCHAR(20)" & vbNewLine &
                                        "            DECLARE @Document VARCHAR(40)" & vbNewLine &
                                        "            DECLARE @FechaE   VARCHAR(20)" & vbNewLine &
                                        "            DECLARE @FechaI   VARCHAR(20)" & vbNewLine &
                                        "            DECLARE @FechaV   VARCHAR(20)" & vbNewLine &
                                        "            DECLARE @OrdenC   VARCHAR(20)" & vbNewLine &
                                        "            DECLARE @CodOper  VARCHAR(10)" & vbNewLine &
                                        "            DECLARE @CodVend  VARCHAR(10)" & vbNewLine &
                                        "            DECLARE @CodUsua  VARCHAR(10)" & vbNewLine &
                                        "            DECLARE @TipoAnul VARCHAR(10)" & vbNewLine &
                                        "                SET @NUMERRORS=0" & vbNewLine &
                                        "                SET @TipoCxC='70'" & vbNewLine &
                                        "                SET @FechaE='" + FechaEmi + "'" & vbNewLine &
                                        "                SET @FechaI='" + FechaIng + "'" & vbNewLine &
                                        "                SET @FechaV='" + FechaVen + "'" & vbNewLine &
                                        "                SET @Document='" + CadSQL(Form9.TextBox3.Text) + "'" & vbNewLine &
                                        "                SET @NumDocN=@pNumDocN " & vbNewLine &
                                        "                SET @NroCtrol=@pNroCtrol " & vbNewLine &
                                        "                SET @OrdenC=@pOrdenC " & vbNewLine &
                                        "                SET @CodOper=@pCodOper" & vbNewLine &
                                        "                SET @CodVend=@pCodVend " & vbNewLine &
                                        "                SET @CodUsua=@pCodUsua " & vbNewLine &
                                        "                SET @TipoAnul=@pTipoAnul" & vbNewLine &
                                        "        UPDATE SAACXC SET " & vbNewLine &
                                        "                Document=@Document, NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaV=@FechaV, " & vbNewLine &
                                        "                CodOper=@CodOper, CodVend=@CodVend, CodUsua=@CodUsua, TipoAnul=@TipoAnul," & vbNewLine &
                                        "                Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10" & vbNewLine &
                                        "            WHERE NumeroD=@NumDocA AND CodClie=@CodClie AND TipoCxC=@TipoCxC AND NroUnico=@NumReg" & vbNewLine &
                                        "                SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbNewLine &
                                        "    IF @NUMERRORS>0" & vbNewLine &
                                        "        ROLLBACK TRANSACTION OPERACIONCXC;" & vbNewLine &
                                        "    ELSE" & vbNewLine &
                                        "        COMMIT TRANSACTION OPERACIONCXC;"

        'FIN DE SCRIPT DE ACTUALIZACION cxc
        Dim comandoACXC As New SqlCommand(SQLACXC, cnn)
        ' Failures from the grid, the batch or ActualizarSaldosCXC all land in the Catch below.
        Try
            ' The key and the notes come from the grid row, while the new header values come from
            ' Form9's text boxes.
            Dim row As DataGridViewRow = Form9.EdoCuenta.CurrentRow
            ' With no current row nothing is sent and no message appears.
            If row IsNot Nothing Then
                comandoACXC.Parameters.Clear()
                ' NumeroD and NroUnico are passed as display text, so the grid's format for them
                ' must match the stored values or no row matches.
                comandoACXC.Parameters.AddWithValue("@CodClie", CStr(row.Cells("CodClie").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@NumDocA", CStr(row.Cells("NumeroD").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@NumReg", CStr(row.Cells("NroUnico").FormattedValue))
                ' The notes are written back unchanged from the grid cells.
                comandoACXC.Parameters.AddWithValue("@Notas1", CStr(row.Cells("Notas1").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas2", CStr(row.Cells("Notas2").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas3", CStr(row.Cells("Notas3").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas4", CStr(row.Cells("Notas4").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas5", CStr(row.Cells("Notas5").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas6", CStr(row.Cells("Notas6").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas7", CStr(row.Cells("Notas7").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas8", CStr(row.Cells("Notas8").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas9", CStr(row.Cells("Notas9").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas10", CStr(row.Cells("Notas10").FormattedValue))
                ' Values longer than the locals' declared sizes are cut when copied inside the
                ' batch.
                comandoACXC.Parameters.AddWithValue("@pNumDocN", Form9.TextBox4.Text)
                comandoACXC.Parameters.AddWithValue("@pNroCtrol", Form9.TextBox5.Text)
                comandoACXC.Parameters.AddWithValue("@pOrdenC", Form9.TextBox6.Text)
                comandoACXC.Parameters.AddWithValue("@pCodOper", Form9.TextBox7.Text)
                comandoACXC.Parameters.AddWithValue("@pCodVend", Form9.TextBox8.Text)
                comandoACXC.Parameters.AddWithValue("@pCodUsua", Form9.TextBox9.Text)
                comandoACXC.Parameters.AddWithValue("@pTipoAnul", Form9.TextBox10.Text)
                ' A zero-row update is not an error here; only exceptions stop the flow.
                comandoACXC.ExecuteNonQuery()
                ' Runs only after the batch finished without an exception.
                ActualizarSaldosCXC()
                ' Displayed whether or not a row was actually changed.
                MsgBox("Cuota Modificada con Exito", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            ' The message is the only report of failure.
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Closes cnn on every path, including when no row was current.
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as ModificarAdeVenta, with the WHERE clause matching TipoCxC '60'. A selected row
    ''' of another type is left unchanged, although the success message still appears.
    ''' </summary>
    Sub ModificarGirosVenta()
        ' Must run before the command executes, since ExecuteNonQuery needs cnn open.
        Conexion()

        'INCIO DE SCRIPT DE ACTUALIZACION cxc
        Dim FechaEmi As String = Form9.DateTimePicker3.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker5.Value.ToString("HH:mm:ss")
        ' The timestamp pairing is the same as in the other two methods: the day from one picker
        ' and the time from a second.
        Dim FechaIng As String = Form9.DateTimePicker4.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker6.Value.ToString("HH:mm:ss")
        Dim FechaVen As String = Form9.DateTimePicker8.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker7.Value.ToString("HH:mm:ss")
        ' The batch text repeats the other two methods except for SET @TipoCxC='60', so any change
        ' to the UPDATE has to be copied to all three.
        Dim SQLACXC As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE" & vbNewLine &
                                        "    BEGIN TRANSACTION OPERACIONCXC" & vbNewLine &
                                        "        SET DATEFORMAT YMD" & vbNewLine &
                                        "            DECLARE @NUMERRORS INT" & vbNewLine &
                                        "            DECLARE @TipoCxC  VARCHAR(2)" & vbNewLine &
                                        "            DECLARE @NumDocN  VARCHAR(20)" & vbNewLine &
                                        "            DECLARE @NroCtrol VARCHAR(20)" & vbNewLine &
                                        "            DECLARE @Document VARCHAR(40)" & vbNewLine &
                                        "            DECLARE @FechaE   VARCHAR(20)" & vbNewLine &
                                        "            DECLARE @FechaI   VARCHAR(20)" & vbNewLine &
                                        "            DECLARE @FechaV   VARCHAR(20)" & vbNewLine &
                                        "            DECLARE @OrdenC   VARCHAR(20)" & vbNewLine &
                                        "            DECLARE @CodOper  VARCHAR(10)" & vbNewLine &
                                        "            DECLARE @CodVend  VARCHAR(10)" & vbNewLine &
                                        "            DECLARE @CodUsua  VARCHAR(10)" & vbNewLine &
                                        "            DECLARE @TipoAnul VARCHAR(10)" & vbNewLine &
                                        "                SET @NUMERRORS=0" & vbNewLine &
                                        "                SET @TipoCxC='60'" & vbNewLine &
                                        "                SET @FechaE='" + FechaEmi + "'" & vbNewLine &
                                        "                SET @FechaI='" + FechaIng + "'" & vbNewLine &
                                        "                SET @FechaV='" + FechaVen + "'" & vbNewLine &
                                        "                SET @Document='" + CadSQL(Form9.TextBox3.Text) + "'" & vbNewLine &
                                        "                SET @NumDocN=@pNumDocN " & vbNewLine &
                                        "                SET @NroCtrol=@pNroCtrol " & vbNewLine &
                                        "                SET @OrdenC=@pOrdenC " & vbNewLine &
                                        "                SET @CodOper=@pCodOper" & vbNewLine &
                                        "                SET @CodVend=@pCodVend " & vbNewLine &
                                        "                SET @CodUsua=@pCodUsua " & vbNewLine &
                                        "                SET @TipoAnul=@pTipoAnul" & vbNewLine &
                                        "        UPDATE SAACXC SET " & vbNewLine &
                                        "                Document=@Document, NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaV=@FechaV, " & vbNewLine &
                                        "                CodOper=@CodOper, CodVend=@CodVend, CodUsua=@CodUsua, TipoAnul=@TipoAnul," & vbNewLine &
                                        "                Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10" & vbNewLine &
                                        "            WHERE NumeroD=@NumDocA AND CodClie=@CodClie AND TipoCxC=@TipoCxC AND NroUnico=@NumReg" & vbNewLine &
                                        "                SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbNewLine &
                                        "    IF @NUMERRORS>0" & vbNewLine &
                                        "        ROLLBACK TRANSACTION OPERACIONCXC;" & vbNewLine &
                                        "    ELSE" & vbNewLine &
                                        "        COMMIT TRANSACTION OPERACIONCXC;"

        'FIN DE SCRIPT DE ACTUALIZACION cxc
        Dim comandoACXC As New SqlCommand(SQLACXC, cnn)
        ' Everything from reading the grid to the success message is guarded; an exception skips
        ' the rest.
        Try
            ' The current grid row supplies the key and the notes; Form9 supplies the new values.
            Dim row As DataGridViewRow = Form9.EdoCuenta.CurrentRow
            ' When no row is current the method does nothing and shows nothing.
            If row IsNot Nothing Then
                comandoACXC.Parameters.Clear()
                ' CodClie, NumeroD and NroUnico go in as formatted display text and must equal the
                ' stored values for the WHERE clause to match.
                comandoACXC.Parameters.AddWithValue("@CodClie", CStr(row.Cells("CodClie").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@NumDocA", CStr(row.Cells("NumeroD").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@NumReg", CStr(row.Cells("NroUnico").FormattedValue))
                ' The notes are written back as they already appear in the grid.
                comandoACXC.Parameters.AddWithValue("@Notas1", CStr(row.Cells("Notas1").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas2", CStr(row.Cells("Notas2").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas3", CStr(row.Cells("Notas3").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas4", CStr(row.Cells("Notas4").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas5", CStr(row.Cells("Notas5").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas6", CStr(row.Cells("Notas6").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas7", CStr(row.Cells("Notas7").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas8", CStr(row.Cells("Notas8").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas9", CStr(row.Cells("Notas9").FormattedValue))
                comandoACXC.Parameters.AddWithValue("@Notas10", CStr(row.Cells("Notas10").FormattedValue))
                ' The header values from the text boxes are copied into sized locals, which cut
                ' overlong input.
                comandoACXC.Parameters.AddWithValue("@pNumDocN", Form9.TextBox4.Text)
                comandoACXC.Parameters.AddWithValue("@pNroCtrol", Form9.TextBox5.Text)
                comandoACXC.Parameters.AddWithValue("@pOrdenC", Form9.TextBox6.Text)
                comandoACXC.Parameters.AddWithValue("@pCodOper", Form9.TextBox7.Text)
                comandoACXC.Parameters.AddWithValue("@pCodVend", Form9.TextBox8.Text)
                comandoACXC.Parameters.AddWithValue("@pCodUsua", Form9.TextBox9.Text)
                comandoACXC.Parameters.AddWithValue("@pTipoAnul", Form9.TextBox10.Text)
                ' Server errors raised by the batch become exceptions here.
                comandoACXC.ExecuteNonQuery()
                ' Skipped whenever ExecuteNonQuery throws.
                ActualizarSaldosCXC()
                ' Appears even when the UPDATE matched no row.
                MsgBox("Giro Modificado con Exito", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            ' Reports the exception text and then falls through to Finally.
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Leaves cnn closed after success, failure or the no-row case.
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

End Module
