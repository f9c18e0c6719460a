' Rewrites the identifying fields of a sales return or credit note that is already posted. The new
' values come from Form9 and from the row selected in its EdoCuenta grid. Each routine builds one
' T-SQL batch that runs under SERIALIZABLE isolation inside a named transaction, adds @@ERROR
' after every UPDATE and commits only when that sum is zero. Form9 text boxes 4 to 10 feed query
' parameters, while the three date-time strings and the Document text are spliced into the batch
' text itself. After the batch returns, ActualizarSaldosCXC is called, and the shared connection
' cnn is closed in Finally if it is still open.
Imports System.Data.SqlClient

Partial Module Ventas


    ''' <summary>
    ''' Renames a return document (TipoFac 'B' in SAFACT, TipoCxC '31' in SAACXC) from the grid's
    ''' NumeroD to TextBox4's number. The rename covers SAFACT, SAITEMFAC, SATAXVTA, SATAXITF,
    ''' SASEPRFAC, SAPAGCXC and SAACXC, and every NumeroN and NumeroR reference is repointed to the
    ''' new number. Unlike the two credit note routines, it looks up the receivable row itself
    ''' instead of reading NroUnico from the grid.
    ''' </summary>
    Sub ModificarDEVVenta()
        Call Conexion()
        ' Each timestamp joins the date of one picker with the time of another, in the form
        ' yyyyMMdd, a space, then HH:mm:ss. For example, a time of 2:05 PM becomes "14:05:00", and
        ' the whole string is 17 characters, which fits the VARCHAR(20) variables it is pasted
        ' into. The picker pairs are 3 and 5 for FechaE, 4 and 6 for FechaI, and 8 and 7 for
        ' FechaV.
        Dim FechaE = Form9.DateTimePicker3.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker5.Value.ToString("HH:mm:ss")
        Dim FechaI = Form9.DateTimePicker4.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker6.Value.ToString("HH:mm:ss")
        Dim FechaV = Form9.DateTimePicker8.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker7.Value.ToString("HH:mm:ss")
        ' @NumReg must be read before SAACXC is renamed, because its lookup matches the old number
        ' @NumDocA. If no row matches, it stays NULL and the SAPAGCXC update, which filters on
        ' NroPpal=@NumReg, changes nothing. @@ERROR holds only the status of the statement just
        ' run, so it is added right after each UPDATE, and any nonzero sum rolls back every
        ' change. The SAACXC rename touches only rows with FromTran=0, EsUnPago=1 and EsReten=0.
        Dim sql As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
    BEGIN TRANSACTION OPERACIONCXC
        SET DATEFORMAT YMD
            DECLARE @NUMERRORS INT
            DECLARE @TipoFac  VARCHAR(1)
            DECLARE @TipoCxC  VARCHAR(2)
            DECLARE @NumDocN  VARCHAR(20)
            DECLARE @NroCtrol VARCHAR(20)
            DECLARE @Document VARCHAR(40)
            DECLARE @FechaE   VARCHAR(20)
            DECLARE @FechaI   VARCHAR(20)
            DECLARE @FechaV   VARCHAR(20)
            DECLARE @NumReg   VARCHAR(20) 
            DECLARE @OrdenC   VARCHAR(20)
            DECLARE @CodOper  VARCHAR(10)
            DECLARE @CodVend  VARCHAR(10)
            DECLARE @CodUsua  VARCHAR(10)
            DECLARE @TipoAnul VARCHAR(10)
                SET @NUMERRORS=0
                SET @TipoFac='B'
                SET @TipoCxC='31'
                SET @FechaE='" & FechaE & "'
                SET @FechaI='" & FechaI & "'
                SET @FechaV='" & FechaV & "'
                SET @Document='" & Utilitarios.CadSQL(Form9.TextBox3.Text) & "'
                SET @NumDocN=@pNumDocN 
                SET @NroCtrol=@pNroCtrol 
                SET @OrdenC=@pOrdenC 
                SET @CodOper=@pCodOper
                SET @CodVend=@pCodVend 
                SET @CodUsua=@pCodUsua 
                SET @TipoAnul=@pTipoAnul
                SET @NumReg=(SELECT TOP (1) NroUnico FROM SAACXC WHERE NumeroD=@NumDocA AND CodClie=@CodClie AND TipoCxC=@TipoCXC)
        UPDATE SAFACT SET 
                NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaV=@FechaV, 
                CodOper=@CodOper, CodVend=@CodVend, CodUsua=@CodUsua, OrdenC=@OrdenC, TipoAnul=@TipoAnul,
                Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10
            WHERE NumeroD=@NumDocA AND CodClie=@CodClie AND TipoFac=@TipoFac
                SET @NUMERRORS=@NUMERRORS+@@ERROR
        UPDATE SAITEMFAC SET NumeroD=@NumDocN, FechaE=@FechaE, FechaV=@FechaV, CodVend=@CodVend WHERE NumeroD=@NumDocA AND TipoFac=@TipoFac
                SET @NUMERRORS=@NUMERRORS+@@ERROR
        UPDATE SATAXVTA SET NumeroD=@NumDocN WHERE NumeroD=@NumDocA AND TipoFac=@TipoFac
                SET @NUMERRORS=@NUMERRORS+@@ERROR
        UPDATE SATAXITF SET NumeroD=@NumDocN WHERE NumeroD=@NumDocA AND TipoFac=@TipoFac
                SET @NUMERRORS=@NUMERRORS+@@ERROR
        UPDATE SASEPRFAC SET NumeroD=@NumDocN WHERE NumeroD=@NumDocA AND TipoFac=@TipoFac
                SET @NUMERRORS=@NUMERRORS+@@ERROR
        UPDATE SAPAGCXC SET Descrip='DEV DE FAC ' + @NumDocN,NumeroD=@NumDocN, FechaE=@FechaE,FechaO=@FechaE, CodOper=@CodOper WHERE NroPpal=@NumReg AND TipoCxC=@TipoCxC AND NumeroD=@NumDocA
                SET @NUMERRORS=@NUMERRORS+@@ERROR
        UPDATE SAACXC SET 
                Document=@Document, NumeroD=@NumDocN, NumeroN=@NumeroN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaV=@FechaV, 
                CodOper=@CodOper, CodVend=@CodVend, CodUsua=@CodUsua, TipoAnul=@TipoAnul,
                Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10 
            WHERE NumeroD=@NumDocA AND CodClie=@CodClie AND TipoCxC=@TipoCxC  And FromTran=0 And EsUnPago=1 And EsReten=0
                SET @NUMERRORS=@NUMERRORS+@@ERROR
        UPDATE SAACXC SET NumeroN=@NumDocN WHERE NumeroN=@NumDocA AND CodClie=@CodClie
                SET @NUMERRORS=@NUMERRORS+@@ERROR
        UPDATE SAFACT SET NumeroR=@NumDocN WHERE NumeroR=@NumDocA AND CodClie=@CodClie
                SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCXC;
    ELSE
        COMMIT TRANSACTION OPERACIONCXC;"
        ' Every @ name the batch reads but does not declare (@CodClie, @NumDocA, @NumeroN, @Notas1
        ' to @Notas10 and the seven @p values) must be added as a parameter below before
        ' execution. Otherwise SQL Server rejects the batch for using an undeclared variable.
        Dim cms As New SqlCommand(sql, cnn)
        Try
            ' With no current row the routine runs nothing and shows no message, and the
            ' connection is still closed in Finally.
            Dim row As DataGridViewRow = Form9.EdoCuenta.CurrentRow
            If (Not row Is Nothing) Then
                cms.Parameters.Clear()
                ' Grid values are read through FormattedValue, the text as displayed, so the keys
                ' sent are the grid's formatted strings rather than the raw cell values.
                cms.Parameters.AddWithValue("@CodClie", CStr(row.Cells("CodClie").FormattedValue))
                ' @NumDocA is the number the document has now, and every WHERE clause matches on
                ' it. @pNumDocN from TextBox4 is the number it gets. If both are equal, the
                ' updates rewrite the other fields and leave the number as it is.
                cms.Parameters.AddWithValue("@NumDocA", CStr(row.Cells("NumeroD").FormattedValue))
                ' @NumeroN is copied from the grid unchanged, so the renamed SAACXC row keeps its
                ' own NumeroN. Only rows of the same client whose NumeroN equals the old number
                ' are repointed.
                cms.Parameters.AddWithValue("@NumeroN", CStr(row.Cells("NumeroN").FormattedValue))
                cms.Parameters.AddWithValue("@Notas1", CStr(row.Cells("Notas1").FormattedValue))
                cms.Parameters.AddWithValue("@Notas2", CStr(row.Cells("Notas2").FormattedValue))
                cms.Parameters.AddWithValue("@Notas3", CStr(row.Cells("Notas3").FormattedValue))
                cms.Parameters.AddWithValue("@Notas4", CStr(row.Cells("Notas4").FormattedValue))
                cms.Parameters.AddWithValue("@Notas5", CStr(row.Cells("Notas5").FormattedValue))
                cms.Parameters.AddWithValue("@Notas6", CStr(row.Cells("Notas6").FormattedValue))
                cms.Parameters.AddWithValue("@Notas7", CStr(row.Cells("Notas7").FormattedValue))
                cms.Parameters.AddWithValue("@Notas8", CStr(row.Cells("Notas8").FormattedValue))
                cms.Parameters.AddWithValue("@Notas9", CStr(row.Cells("Notas9").FormattedValue))
                cms.Parameters.AddWithValue("@Notas10", CStr(row.Cells("Notas10").FormattedValue))
                ' The seven @p values are copied into local variables at the top of the batch.
                ' TextBox4 gives NumeroD, TextBox5 NroCtrol, TextBox6 OrdenC, TextBox7 to TextBox9
                ' CodOper, CodVend and CodUsua, and TextBox10 TipoAnul. Text longer than a
                ' variable's declared size, such as 10 for the codes, is cut on assignment.
                cms.Parameters.AddWithValue("@pNumDocN", Form9.TextBox4.Text)
                cms.Parameters.AddWithValue("@pNroCtrol", Form9.TextBox5.Text)
                cms.Parameters.AddWithValue("@pOrdenC", Form9.TextBox6.Text)
                cms.Parameters.AddWithValue("@pCodOper", Form9.TextBox7.Text)
                cms.Parameters.AddWithValue("@pCodVend", Form9.TextBox8.Text)
                cms.Parameters.AddWithValue("@pCodUsua", Form9.TextBox9.Text)
                cms.Parameters.AddWithValue("@pTipoAnul", Form9.TextBox10.Text)
                ' Errors that SQL Server raises as exceptions jump straight to Catch, which skips
                ' the balance refresh and the success message.
                cms.ExecuteNonQuery()
                ' The balance refresh runs only after the batch has returned, so when the
                ' transaction committed it sees the renamed rows.
                Call ActualizarSaldosCXC()
                MsgBox("Devolución Modificada con Exito", vbInformation)
            End If
        Catch ex As Exception
            ' The exception text is shown in a message box and not rethrown, so errors from the
            ' batch end here.
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Closing here runs on success, on failure and when there is no row, so each routine
            ' leaves cnn closed for the next call to Conexion.
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Renames a credit note in SAACXC only. The row is picked by the grid's NroUnico together with
    ''' the old number, the client, TipoCxC '31', FromTran=1, EsUnPago=0 and EsReten=0. Then NumeroN
    ''' references to the old number are repointed for the same client. When the Document box is
    ''' blank, the batch builds Document from the payments linked through NroPpal. Unlike
    ''' ModificarDEVVenta, it leaves the invoice-side tables and NumeroR as they are.
    ''' </summary>
    Sub ModificarNotaCreditoAdminVenta()
        Call Conexion()
        ' The date-time layout is the same as in ModificarDEVVenta, so all three routines write
        ' identical timestamps for the same form values.
        Dim FechaE = Form9.DateTimePicker3.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker5.Value.ToString("HH:mm:ss")
        Dim FechaI = Form9.DateTimePicker4.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker6.Value.ToString("HH:mm:ss")
        Dim FechaV = Form9.DateTimePicker8.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker7.Value.ToString("HH:mm:ss")
        ' @FacAfec joins, with ", ", the NumeroD of every payment row under @NumReg whose TipoCxc
        ' is '10' or '20'. For example, rows A1 and A2 give "A1, A2", and the result is cut to 40
        ' characters. When the Document box is blank, Document becomes 'N/C FAC:.' followed by
        ' that list. If no rows match, @FacAfec stays NULL, and the Document is the prefix
        ' alone. The ELSE branch assigns the same value already set
        ' above.
        Dim sql As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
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
                SET @FechaE='" & FechaE & "'
                SET @FechaI='" & FechaI & "'
                SET @FechaV='" & FechaV & "'
                SET @Document='" & Utilitarios.CadSQL(Form9.TextBox3.Text) & "'
                SET @NumDocN=@pNumDocN 
                SET @NroCtrol=@pNroCtrol 
                SET @OrdenC=@pOrdenC 
                SET @CodOper=@pCodOper
                SET @CodVend=@pCodVend 
                SET @CodUsua=@pCodUsua 
                SET @TipoAnul=@pTipoAnul
    SELECT @FacAfec = COALESCE(@FacAfec + ', ', '') + NumeroD FROM SAPAGCXC WHERE NroPpal=@NumReg AND TipoCxc IN('10','20')
        IF  @Document = ''
            SET @Document='N/C FAC:.' + COALESCE(@FacAfec, '')
        ELSE
            SET @Document='" & Utilitarios.CadSQL(Form9.TextBox3.Text) & "';
        UPDATE SAACXC SET 
                Document=@Document, NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaV=@FechaV, 
                CodOper=@CodOper, CodVend=@CodVend, CodUsua=@CodUsua, TipoAnul=@TipoAnul,
                Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10 
            WHERE NumeroD=@NumDocA AND CodClie=@CodClie AND TipoCxC=@TipoCxC And FromTran=1 And EsUnPago=0 AND EsReten=0 AND NroUnico=@NumReg
                SET @NUMERRORS=@NUMERRORS+@@ERROR
        UPDATE SAACXC SET NumeroN=@NumDocN WHERE NumeroN=@NumDocA AND CodClie=@CodClie
                SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCXC;
    ELSE
        COMMIT TRANSACTION OPERACIONCXC;"
        ' The parameter set matches ModificarDEVVenta, except that @NumReg comes from the grid and
        ' @NumeroN is not sent, because this batch never reads it.
        Dim cms As New SqlCommand(sql, cnn)
        Try
            Dim row As DataGridViewRow = Form9.EdoCuenta.CurrentRow
            If (Not row Is Nothing) Then
                cms.Parameters.Clear()
                cms.Parameters.AddWithValue("@CodClie", CStr(row.Cells("CodClie").FormattedValue))
                cms.Parameters.AddWithValue("@NumDocA", CStr(row.Cells("NumeroD").FormattedValue))
                ' @NumReg limits both the @FacAfec lookup and the UPDATE. The receivable row
                ' changed is therefore the one selected in the grid, even when several rows share
                ' the old number.
                cms.Parameters.AddWithValue("@NumReg", CStr(row.Cells("NroUnico").FormattedValue))
                cms.Parameters.AddWithValue("@Notas1", CStr(row.Cells("Notas1").FormattedValue))
                cms.Parameters.AddWithValue("@Notas2", CStr(row.Cells("Notas2").FormattedValue))
                cms.Parameters.AddWithValue("@Notas3", CStr(row.Cells("Notas3").FormattedValue))
                cms.Parameters.AddWithValue("@Notas4", CStr(row.Cells("Notas4").FormattedValue))
                cms.Parameters.AddWithValue("@Notas5", CStr(row.Cells("Notas5").FormattedValue))
                cms.Parameters.AddWithValue("@Notas6", CStr(row.Cells("Notas6").FormattedValue))
                cms.Parameters.AddWithValue("@Notas7", CStr(row.Cells("Notas7").FormattedValue))
                cms.Parameters.AddWithValue("@Notas8", CStr(row.Cells("Notas8").FormattedValue))
                cms.Parameters.AddWithValue("@Notas9", CStr(row.Cells("Notas9").FormattedValue))
                cms.Parameters.AddWithValue("@Notas10", CStr(row.Cells("Notas10").FormattedValue))
                cms.Parameters.AddWithValue("@pNumDocN", Form9.TextBox4.Text)
                cms.Parameters.AddWithValue("@pNroCtrol", Form9.TextBox5.Text)
                cms.Parameters.AddWithValue("@pOrdenC", Form9.TextBox6.Text)
                cms.Parameters.AddWithValue("@pCodOper", Form9.TextBox7.Text)
                cms.Parameters.AddWithValue("@pCodVend", Form9.TextBox8.Text)
                cms.Parameters.AddWithValue("@pCodUsua", Form9.TextBox9.Text)
                cms.Parameters.AddWithValue("@pTipoAnul", Form9.TextBox10.Text)
                cms.ExecuteNonQuery()
                Call ActualizarSaldosCXC()
                MsgBox("Nota de Credito Modificada con Exito", vbInformation)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Renames a credit note tied to a return. It has the same shape as
    ''' ModificarNotaCreditoAdminVenta, with three differences. It matches SAACXC rows with
    ''' FromTran=0 and EsUnPago=1. It builds the blank-Document text from linked payments of TipoCxc
    ''' '31' rather than '10' and '20'. It does not repoint NumeroN references in other rows.
    ''' </summary>
    Sub ModificarNotaCreditoDevVenta()
        Call Conexion()
        Dim FechaE = Form9.DateTimePicker3.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker5.Value.ToString("HH:mm:ss")
        Dim FechaI = Form9.DateTimePicker4.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker6.Value.ToString("HH:mm:ss")
        Dim FechaV = Form9.DateTimePicker8.Value.Date.ToString("yyyyMMdd") + " " + Form9.DateTimePicker7.Value.ToString("HH:mm:ss")
        ' @Document and @FacAfec are VARCHAR(40), so typed text or a generated string longer than
        ' 40 characters is cut on assignment. For example, linked payments B7 and B9 give 'N/C
        ' FAC:.B7, B9', which is 15 characters and stays whole.
        Dim sql As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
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
                SET @FechaE='" & FechaE & "'
                SET @FechaI='" & FechaI & "'
                SET @FechaV='" & FechaV & "'
                SET @Document='" & Utilitarios.CadSQL(Form9.TextBox3.Text) & "'
                SET @NumDocN=@pNumDocN 
                SET @NroCtrol=@pNroCtrol 
                SET @OrdenC=@pOrdenC 
                SET @CodOper=@pCodOper
                SET @CodVend=@pCodVend 
                SET @CodUsua=@pCodUsua 
                SET @TipoAnul=@pTipoAnul
    SELECT @FacAfec = COALESCE(@FacAfec + ', ', '') + NumeroD FROM SAPAGCXC WHERE NroPpal=@NumReg AND TipoCxc IN('31')
        IF  @Document = ''
            SET @Document='N/C FAC:.' + COALESCE(@FacAfec, '')
        ELSE
            SET @Document='" & Utilitarios.CadSQL(Form9.TextBox3.Text) & "';
        UPDATE SAACXC SET 
                Document=@Document, NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaV=@FechaV, 
                CodOper=@CodOper, CodVend=@CodVend, CodUsua=@CodUsua, TipoAnul=@TipoAnul,
                Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10 
            WHERE NumeroD=@NumDocA AND CodClie=@CodClie AND TipoCxC=@TipoCxC AND FromTran=0 And EsUnPago=1 AND EsReten=0 AND NroUnico=@NumReg
                SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCXC;
    ELSE
        COMMIT TRANSACTION OPERACIONCXC;"
        ' Only one UPDATE runs here, so @NUMERRORS is either 0 or that statement's error number,
        ' and the transaction commits or rolls back that single change.
        Dim cms As New SqlCommand(sql, cnn)
        Try
            Dim row As DataGridViewRow = Form9.EdoCuenta.CurrentRow
            If (Not row Is Nothing) Then
                cms.Parameters.Clear()
                cms.Parameters.AddWithValue("@CodClie", CStr(row.Cells("CodClie").FormattedValue))
                cms.Parameters.AddWithValue("@NumDocA", CStr(row.Cells("NumeroD").FormattedValue))
                ' The grid's NroUnico becomes @NumReg. Both the payment lookup and the UPDATE
                ' filter on it, so the row is chosen by that key plus the old number and the
                ' client.
                cms.Parameters.AddWithValue("@NumReg", CStr(row.Cells("NroUnico").FormattedValue))
                cms.Parameters.AddWithValue("@Notas1", CStr(row.Cells("Notas1").FormattedValue))
                cms.Parameters.AddWithValue("@Notas2", CStr(row.Cells("Notas2").FormattedValue))
                cms.Parameters.AddWithValue("@Notas3", CStr(row.Cells("Notas3").FormattedValue))
                cms.Parameters.AddWithValue("@Notas4", CStr(row.Cells("Notas4").FormattedValue))
                cms.Parameters.AddWithValue("@Notas5", CStr(row.Cells("Notas5").FormattedValue))
                cms.Parameters.AddWithValue("@Notas6", CStr(row.Cells("Notas6").FormattedValue))
                cms.Parameters.AddWithValue("@Notas7", CStr(row.Cells("Notas7").FormattedValue))
                cms.Parameters.AddWithValue("@Notas8", CStr(row.Cells("Notas8").FormattedValue))
                cms.Parameters.AddWithValue("@Notas9", CStr(row.Cells("Notas9").FormattedValue))
                cms.Parameters.AddWithValue("@Notas10", CStr(row.Cells("Notas10").FormattedValue))
                cms.Parameters.AddWithValue("@pNumDocN", Form9.TextBox4.Text)
                cms.Parameters.AddWithValue("@pNroCtrol", Form9.TextBox5.Text)
                cms.Parameters.AddWithValue("@pOrdenC", Form9.TextBox6.Text)
                cms.Parameters.AddWithValue("@pCodOper", Form9.TextBox7.Text)
                cms.Parameters.AddWithValue("@pCodVend", Form9.TextBox8.Text)
                cms.Parameters.AddWithValue("@pCodUsua", Form9.TextBox9.Text)
                cms.Parameters.AddWithValue("@pTipoAnul", Form9.TextBox10.Text)
                ' Error handling, balance refresh and connection closing work the same as in the
                ' other two routines.
                cms.ExecuteNonQuery()
                Call ActualizarSaldosCXC()
                MsgBox("Nota de Credito Modificada con Exito", vbInformation)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

End Module
