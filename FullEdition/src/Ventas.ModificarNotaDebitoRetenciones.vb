' Edits an existing receivables entry for the client row selected in Form9.EdoCuenta. There are
' three variants: a debit note, a VAT withholding and an income-tax withholding. Each method reads
' the new number, control number, three date-time values, codes and document text from Form9. It
' takes the old number, client, unique record number and ten note cells from the selected grid
' row. It then runs one T-SQL batch under a serializable transaction, calls ActualizarSaldosCXC
' and closes cnn in Finally. Each batch adds @@ERROR after every UPDATE and rolls back all of its
' changes if the total is above zero.
Partial Module Ventas

    ''' <summary>
    ''' Renumbers and re-dates the SAACXC entry of type '20' that matches the old number, client and
    ''' unique record number, and repoints any SAACXC row whose NumeroN held the old number.
    ''' </summary>
    Public Sub ModificarNotaDVenta()
        ' Conexion runs before the command is built on cnn, and the Finally block closes cnn only
        ' if it is still open.
        Conexion()
        ' Each value joins the date part of one picker with the time part of another as yyyyMMdd,
        ' a space and 24-hour HH:mm:ss. Day 05 of month 03 at 14:30:05 gives four year digits,
        ' then 0305, a space and 14:30:05, and SET DATEFORMAT YMD in the batch reads it in that
        ' order.
        Dim FchAuxE As String = Form9.DateTimePicker3.Value.Date.ToString("yyyyMMdd") & " " & Form9.DateTimePicker5.Value.ToString("HH:mm:ss")
        Dim FchAuxI As String = Form9.DateTimePicker4.Value.Date.ToString("yyyyMMdd") & " " & Form9.DateTimePicker6.Value.ToString("HH:mm:ss")
        Dim FchAuxV As String = Form9.DateTimePicker8.Value.Date.ToString("yyyyMMdd") & " " & Form9.DateTimePicker7.Value.ToString("HH:mm:ss")
        ' The three dates and the document text are spliced into the SQL text, and the other
        ' values arrive as parameters. @NumDocA is the number before the edit and @NumDocN the
        ' number after it. The first UPDATE must find the row by the old number, and the second
        ' then changes NumeroN from old to new for the same client, so rows that referred to this
        ' note follow the rename. Because both run in one transaction, a counted error in either
        ' leaves both unchanged.
        Dim strSQL As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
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
                SET @TipoCxC='20'
                SET @FechaE='" & FchAuxE & "'
                SET @FechaI='" & FchAuxI & "'
                SET @FechaV='" & FchAuxV & "'
                SET @Document='" & Utilitarios.CadSQL(Form9.TextBox3.Text) & "'
                SET @NumDocN=@pNumDocN 
                SET @NroCtrol=@pNroCtrol 
                SET @OrdenC=@pOrdenC 
                SET @CodOper=@pCodOper
                SET @CodVend=@pCodVend 
                SET @CodUsua=@pCodUsua 
                SET @TipoAnul=@pTipoAnul
        UPDATE SAACXC SET 
                Document=@Document, NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaV=@FechaV, 
                CodOper=@CodOper, CodVend=@CodVend, CodUsua=@CodUsua, TipoAnul=@TipoAnul,
                Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10 
            WHERE NumeroD=@NumDocA AND CodClie=@CodClie AND TipoCxC=@TipoCxC AND NroUnico=@NumReg
                SET @NUMERRORS=@NUMERRORS+@@ERROR
        UPDATE SAACXC SET NumeroN=@NumDocN WHERE NumeroN=@NumDocA AND CodClie=@CodClie
                SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCXC;
    ELSE
        COMMIT TRANSACTION OPERACIONCXC;"
        ' One command object carries the whole batch, so the transaction begins and ends inside
        ' the single ExecuteNonQuery call below.
        Dim comand As New SqlClient.SqlCommand(strSQL, cnn)
        Try
            ' With no current row no SQL runs and no message is shown, but Finally still closes
            ' cnn.
            Dim Fila As DataGridViewRow = Form9.EdoCuenta.CurrentRow
            If Not Fila Is Nothing Then
                comand.Parameters.Clear()
                comand.Parameters.AddWithValue("@pNumDocN", Form9.TextBox4.Text)
                comand.Parameters.AddWithValue("@pNroCtrol", Form9.TextBox5.Text)
                comand.Parameters.AddWithValue("@pOrdenC", Form9.TextBox6.Text)
                comand.Parameters.AddWithValue("@pCodOper", Form9.TextBox7.Text)
                comand.Parameters.AddWithValue("@pCodVend", Form9.TextBox8.Text)
                comand.Parameters.AddWithValue("@pCodUsua", Form9.TextBox9.Text)
                comand.Parameters.AddWithValue("@pTipoAnul", Form9.TextBox10.Text)
                ' The client, old number and NroUnico are the displayed text of the row's cells,
                ' converted with CStr, and they select the rows in the WHERE clauses.
                comand.Parameters.AddWithValue("@CodClie", CStr(Fila.Cells("CodClie").FormattedValue))
                comand.Parameters.AddWithValue("@NumDocA", CStr(Fila.Cells("NumeroD").FormattedValue))
                comand.Parameters.AddWithValue("@NumReg", CStr(Fila.Cells("NroUnico").FormattedValue))
                ' The ten note columns are written back from the grid cells, so note edits made in
                ' the grid are saved together with the header fields.
                comand.Parameters.AddWithValue("@Notas1", CStr(Fila.Cells("Notas1").FormattedValue))
                comand.Parameters.AddWithValue("@Notas2", CStr(Fila.Cells("Notas2").FormattedValue))
                comand.Parameters.AddWithValue("@Notas3", CStr(Fila.Cells("Notas3").FormattedValue))
                comand.Parameters.AddWithValue("@Notas4", CStr(Fila.Cells("Notas4").FormattedValue))
                comand.Parameters.AddWithValue("@Notas5", CStr(Fila.Cells("Notas5").FormattedValue))
                comand.Parameters.AddWithValue("@Notas6", CStr(Fila.Cells("Notas6").FormattedValue))
                comand.Parameters.AddWithValue("@Notas7", CStr(Fila.Cells("Notas7").FormattedValue))
                comand.Parameters.AddWithValue("@Notas8", CStr(Fila.Cells("Notas8").FormattedValue))
                comand.Parameters.AddWithValue("@Notas9", CStr(Fila.Cells("Notas9").FormattedValue))
                comand.Parameters.AddWithValue("@Notas10", CStr(Fila.Cells("Notas10").FormattedValue))
                comand.ExecuteNonQuery()
                ' ActualizarSaldosCXC and the message run only when ExecuteNonQuery returned
                ' without an exception.
                ActualizarSaldosCXC()
                MsgBox("Nota de Debito Modificada con Exito", vbInformation)
            End If
        Catch ex As Exception
            ' An exception from the parameters, the batch or the balance update is shown with its
            ' message and not rethrown.
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as ModificarNotaDVenta for a VAT withholding, but the batch also carries the new
    ''' number into SAFACT and SAPAGCXC.
    ''' </summary>
    Public Sub ModificarRetIVAVenta()
        Conexion()
        Dim FchAuxE As String = Form9.DateTimePicker3.Value.Date.ToString("yyyyMMdd") & " " & Form9.DateTimePicker5.Value.ToString("HH:mm:ss")
        Dim FchAuxI As String = Form9.DateTimePicker4.Value.Date.ToString("yyyyMMdd") & " " & Form9.DateTimePicker6.Value.ToString("HH:mm:ss")
        Dim FchAuxV As String = Form9.DateTimePicker8.Value.Date.ToString("yyyyMMdd") & " " & Form9.DateTimePicker7.Value.ToString("HH:mm:ss")
        ' First, SAFACT rows whose NumeroR holds the old number for this client get the new one.
        ' Next, the SAACXC entry of type '81' or '82' with the matching NroUnico is rewritten.
        ' Then the SAPAGCXC rows whose NroPpal equals that NroUnico and whose NumeroD is the old
        ' number get the new number, with FechaO set equal to FechaE. Finally, NumeroN references
        ' are repointed. Every UPDATE matches on @NumDocA, the old number, which no statement
        ' changes.
        Dim strSQL As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
    BEGIN TRANSACTION OPERACIONCXC
        SET DATEFORMAT YMD
            DECLARE @NUMERRORS INT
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
                SET @FechaE='" & FchAuxE & "'
                SET @FechaI='" & FchAuxI & "'
                SET @FechaV='" & FchAuxV & "'
                SET @Document='" & Utilitarios.CadSQL(Form9.TextBox3.Text) & "'
                SET @NumDocN=@pNumDocN 
                SET @NroCtrol=@pNroCtrol 
                SET @OrdenC=@pOrdenC 
                SET @CodOper=@pCodOper
                SET @CodVend=@pCodVend 
                SET @CodUsua=@pCodUsua 
                SET @TipoAnul=@pTipoAnul
        UPDATE SAFACT SET 
                NumeroR=@NumDocN
            WHERE NumeroR=@NumDocA AND CodClie=@CodClie
                SET @NUMERRORS=@NUMERRORS+@@ERROR
        UPDATE SAACXC SET 
                Document=@Document, NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaV=@FechaV, 
                CodOper=@CodOper, CodVend=@CodVend, CodUsua=@CodUsua, TipoAnul=@TipoAnul,
                Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10
            WHERE NumeroD=@NumDocA AND CodClie=@CodClie AND TipoCxC IN('81','82') AND NroUnico=@NumReg
                SET @NUMERRORS=@NUMERRORS+@@ERROR
        UPDATE SAPAGCXC SET NumeroD=@NumDocN, FechaE=@FechaE, FechaO=@FechaE WHERE NroPpal=@NumReg AND NumeroD=@NumDocA
                SET @NUMERRORS=@NUMERRORS+@@ERROR
        UPDATE SAACXC SET NumeroN=@NumDocN WHERE NumeroN=@NumDocA AND CodClie=@CodClie
                SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCXC;
    ELSE
        COMMIT TRANSACTION OPERACIONCXC;"
        ' Built on the same cnn that Finally closes.
        Dim comand As New SqlClient.SqlCommand(strSQL, cnn)
        Try
            ' A missing current row skips everything except closing cnn.
            Dim Fila As DataGridViewRow = Form9.EdoCuenta.CurrentRow
            If Not Fila Is Nothing Then
                comand.Parameters.Clear()
                comand.Parameters.AddWithValue("@pNumDocN", Form9.TextBox4.Text)
                comand.Parameters.AddWithValue("@pNroCtrol", Form9.TextBox5.Text)
                comand.Parameters.AddWithValue("@pOrdenC", Form9.TextBox6.Text)
                comand.Parameters.AddWithValue("@pCodOper", Form9.TextBox7.Text)
                comand.Parameters.AddWithValue("@pCodVend", Form9.TextBox8.Text)
                comand.Parameters.AddWithValue("@pCodUsua", Form9.TextBox9.Text)
                comand.Parameters.AddWithValue("@pTipoAnul", Form9.TextBox10.Text)
                comand.Parameters.AddWithValue("@CodClie", CStr(Fila.Cells("CodClie").FormattedValue))
                comand.Parameters.AddWithValue("@NumDocA", CStr(Fila.Cells("NumeroD").FormattedValue))
                ' This value is both the NroUnico of the SAACXC entry and the NroPpal that selects
                ' its SAPAGCXC rows.
                comand.Parameters.AddWithValue("@NumReg", CStr(Fila.Cells("NroUnico").FormattedValue))
                comand.Parameters.AddWithValue("@Notas1", CStr(Fila.Cells("Notas1").FormattedValue))
                comand.Parameters.AddWithValue("@Notas2", CStr(Fila.Cells("Notas2").FormattedValue))
                comand.Parameters.AddWithValue("@Notas3", CStr(Fila.Cells("Notas3").FormattedValue))
                comand.Parameters.AddWithValue("@Notas4", CStr(Fila.Cells("Notas4").FormattedValue))
                comand.Parameters.AddWithValue("@Notas5", CStr(Fila.Cells("Notas5").FormattedValue))
                comand.Parameters.AddWithValue("@Notas6", CStr(Fila.Cells("Notas6").FormattedValue))
                comand.Parameters.AddWithValue("@Notas7", CStr(Fila.Cells("Notas7").FormattedValue))
                comand.Parameters.AddWithValue("@Notas8", CStr(Fila.Cells("Notas8").FormattedValue))
                comand.Parameters.AddWithValue("@Notas9", CStr(Fila.Cells("Notas9").FormattedValue))
                comand.Parameters.AddWithValue("@Notas10", CStr(Fila.Cells("Notas10").FormattedValue))
                ' All four UPDATEs and the commit or rollback run in this one call.
                comand.ExecuteNonQuery()
                ' Balances are recomputed only after the batch returned without an exception.
                ActualizarSaldosCXC()
                MsgBox("Retención de IVA Modificado con Exito", vbInformation)
            End If
        Catch ex As Exception
            ' Errors are reported with their message and swallowed, so the caller gets no signal
            ' beyond the dialog.
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Variant for an income-tax withholding entry of type '31'. It also builds a default document
    ''' text from the affected documents when the text box is empty.
    ''' </summary>
    Public Sub ModificarRetISLRVenta()
        Conexion()
        Dim FchAuxE As String = Form9.DateTimePicker3.Value.Date.ToString("yyyyMMdd") & " " & Form9.DateTimePicker5.Value.ToString("HH:mm:ss")
        Dim FchAuxI As String = Form9.DateTimePicker4.Value.Date.ToString("yyyyMMdd") & " " & Form9.DateTimePicker6.Value.ToString("HH:mm:ss")
        Dim FchAuxV As String = Form9.DateTimePicker8.Value.Date.ToString("yyyyMMdd") & " " & Form9.DateTimePicker7.Value.ToString("HH:mm:ss")
        ' Unlike the VAT variant, the SAACXC entry is found by old number, client, type '31' and
        ' EsReten=1 rather than by NroUnico. The SAPAGCXC rows under NroPpal get only new dates,
        ' not a new number. The SELECT joins the NumeroD of every SAPAGCXC row with
        ' NroPpal=@NumReg, TipoCxc '10' and EsReten=1. For rows A1 and A2, @FacAfec becomes 'A1,
        ' A2', and an empty document text turns into 'RET ISLR:.A1, A2'. With no such rows,
        ' COALESCE gives 'RET ISLR:.' rather than NULL.
        Dim strSQL As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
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
            DECLARE @FacAfec  VARCHAR(40)
            DECLARE @CodOper  VARCHAR(10)
            DECLARE @CodVend  VARCHAR(10)
            DECLARE @CodUsua  VARCHAR(10)
            DECLARE @TipoAnul VARCHAR(10)
                SET @NUMERRORS=0
                SET @TipoCxC='31'
                SET @FechaE='" & FchAuxE & "'
                SET @FechaI='" & FchAuxI & "'
                SET @FechaV='" & FchAuxV & "'
                SET @Document='" & Utilitarios.CadSQL(Form9.TextBox3.Text) & "'
                SET @NumDocN=@pNumDocN 
                SET @NroCtrol=@pNroCtrol 
                SET @OrdenC=@pOrdenC 
                SET @CodOper=@pCodOper
                SET @CodVend=@pCodVend 
                SET @CodUsua=@pCodUsua 
                SET @TipoAnul=@pTipoAnul
    SELECT @FacAfec = COALESCE(@FacAfec + ', ', '') + NumeroD FROM SAPAGCXC WHERE NroPpal=@NumReg AND TipoCxc IN('10') AND EsReten=1
        IF  @Document = ''
            SET @Document='RET ISLR:.' + COALESCE(@FacAfec, '')
        ELSE
            SET @Document='" & Utilitarios.CadSQL(Form9.TextBox3.Text) & "';
        UPDATE SAACXC SET 
                Document=@Document, NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaV=@FechaV, 
                CodOper=@CodOper, CodVend=@CodVend, CodUsua=@CodUsua, TipoAnul=@TipoAnul,
                Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10
            WHERE NumeroD=@NumDocA AND CodClie=@CodClie AND TipoCxC=@TipoCxC AND EsReten=1
                SET @NUMERRORS=@NUMERRORS+@@ERROR
        UPDATE SAPAGCXC SET FechaE=@FechaE, FechaO=@FechaE WHERE NroPpal=@NumReg
                SET @NUMERRORS=@NUMERRORS+@@ERROR
        UPDATE SAACXC SET NumeroN=@NumDocN WHERE NumeroN=@NumDocA AND CodClie=@CodClie
                SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCXC;
    ELSE
        COMMIT TRANSACTION OPERACIONCXC;"
        ' Shares cnn with the other variants, so the Finally below is what leaves the connection
        ' closed after this method.
        Dim comand As New SqlClient.SqlCommand(strSQL, cnn)
        Try
            ' No selected row means no SQL, no balance update and no message.
            Dim Fila As DataGridViewRow = Form9.EdoCuenta.CurrentRow
            If Not Fila Is Nothing Then
                comand.Parameters.Clear()
                comand.Parameters.AddWithValue("@pNumDocN", Form9.TextBox4.Text)
                comand.Parameters.AddWithValue("@pNroCtrol", Form9.TextBox5.Text)
                comand.Parameters.AddWithValue("@pOrdenC", Form9.TextBox6.Text)
                comand.Parameters.AddWithValue("@pCodOper", Form9.TextBox7.Text)
                comand.Parameters.AddWithValue("@pCodVend", Form9.TextBox8.Text)
                comand.Parameters.AddWithValue("@pCodUsua", Form9.TextBox9.Text)
                comand.Parameters.AddWithValue("@pTipoAnul", Form9.TextBox10.Text)
                comand.Parameters.AddWithValue("@CodClie", CStr(Fila.Cells("CodClie").FormattedValue))
                comand.Parameters.AddWithValue("@NumDocA", CStr(Fila.Cells("NumeroD").FormattedValue))
                ' NroUnico is used in this variant only as the SAPAGCXC NroPpal, both for
                ' collecting affected documents and for re-dating.
                comand.Parameters.AddWithValue("@NumReg", CStr(Fila.Cells("NroUnico").FormattedValue))
                comand.Parameters.AddWithValue("@Notas1", CStr(Fila.Cells("Notas1").FormattedValue))
                comand.Parameters.AddWithValue("@Notas2", CStr(Fila.Cells("Notas2").FormattedValue))
                comand.Parameters.AddWithValue("@Notas3", CStr(Fila.Cells("Notas3").FormattedValue))
                comand.Parameters.AddWithValue("@Notas4", CStr(Fila.Cells("Notas4").FormattedValue))
                comand.Parameters.AddWithValue("@Notas5", CStr(Fila.Cells("Notas5").FormattedValue))
                comand.Parameters.AddWithValue("@Notas6", CStr(Fila.Cells("Notas6").FormattedValue))
                comand.Parameters.AddWithValue("@Notas7", CStr(Fila.Cells("Notas7").FormattedValue))
                comand.Parameters.AddWithValue("@Notas8", CStr(Fila.Cells("Notas8").FormattedValue))
                comand.Parameters.AddWithValue("@Notas9", CStr(Fila.Cells("Notas9").FormattedValue))
                comand.Parameters.AddWithValue("@Notas10", CStr(Fila.Cells("Notas10").FormattedValue))
                ' The document-text default is decided inside this same batch, after the
                ' parameters below are bound.
                comand.ExecuteNonQuery()
                ' Balances are recomputed only when the batch returned without an exception.
                ActualizarSaldosCXC()
                MsgBox("Retención de ISLR Modificado con Exito", vbInformation)
            End If
        Catch ex As Exception
            ' Shown with the same caption as the other variants, so the dialog does not say which
            ' kind of document failed.
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success, on error and when no row was selected.
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

End Module
