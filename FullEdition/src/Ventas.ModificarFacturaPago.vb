' Edits a sales invoice or a payment chosen in Form9's EdoCuenta grid, rewriting its number,
' control number, dates, codes and notes across related SQL Server tables in one serializable
' transaction. Each routine calls Conexion and builds a T-SQL batch on the shared connection cnn.
' In that batch the three dates and the Document text are spliced in as literals, and the other
' values are passed as parameters. It then runs the batch, calls ActualizarSaldosCXC and closes
' cnn in Finally. The batch adds @@ERROR after every statement and rolls back if the sum is above
' zero, otherwise commits.
Imports System.Data.SqlClient

Partial Module Ventas

    ''' <summary>
    ''' Renames and updates the invoice (TipoFac 'A', TipoCxC '10') selected in EdoCuenta. The old
    ''' number comes from the grid row and the new one from TextBox4. Rows keyed by the old number
    ''' move to the new one, and so do rows that point at it through NumeroR, ONumero or NumeroN.
    ''' </summary>
    Public Sub ModificarFacVenta()
        Call Conexion()
        ' Each date joins the day of one picker with the time of another, as text shaped yyyyMMdd
        ' HH:mm:ss, which SET DATEFORMAT YMD in the batch reads year first. The pairs are pickers
        ' 3 and 5 for FechaE, 4 and 6 for FechaI, and 8 and 7 for FechaV.
        Dim FechaE As String = CDate(Form9.DateTimePicker3.Value).Date.ToString("yyyyMMdd") + " " + CDate(Form9.DateTimePicker5.Value).ToString("HH:mm:ss")
        Dim FechaI As String = CDate(Form9.DateTimePicker4.Value).Date.ToString("yyyyMMdd") + " " + CDate(Form9.DateTimePicker6.Value).ToString("HH:mm:ss")
        Dim FechaV As String = CDate(Form9.DateTimePicker8.Value).Date.ToString("yyyyMMdd") + " " + CDate(Form9.DateTimePicker7.Value).ToString("HH:mm:ss")
        ' The new number is chosen first. If no SAACXC row of type '10' already carries TextBox4's
        ' number, @NumDocN takes it. Otherwise @NumDocN falls back to the old number @NumDocA, so
        ' dates, codes and notes still save but the number stays. For example, old 100 and new 105
        ' with no 105 on file moves everything to 105; if 105 exists, rows stay at 100. The check
        ' spans every client, not only @CodClie.
        Dim StrSql As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
    BEGIN TRANSACTION OPERACIONCXC
        SET DATEFORMAT YMD
            DECLARE @NUMERRORS INT
            SET @NUMERRORS=0
            DECLARE @TipoFac  VARCHAR(1)
            DECLARE @TipoCxC  VARCHAR(2)
            DECLARE @NumDocN  VARCHAR(20)
            DECLARE @NumDocV  VARCHAR(20)
            DECLARE @NroCtrol VARCHAR(20)
            DECLARE @Document VARCHAR(40)
            DECLARE @FechaE   VARCHAR(20)
            DECLARE @FechaI   VARCHAR(20)
            DECLARE @FechaV   VARCHAR(20)
            DECLARE @FacAfec  VARCHAR(30)
            DECLARE @OrdenC   VARCHAR(20)
            DECLARE @CodOper  VARCHAR(10)
            DECLARE @CodVend  VARCHAR(10)
            DECLARE @CodUsua  VARCHAR(10)
            DECLARE @TipoAnul VARCHAR(10)
                  SET @TipoFac='A'
                  SET @TipoCxC='10'
                  SET @FechaE='" + FechaE + "'
                  SET @FechaI='" + FechaI + "'
                  SET @FechaV='" + FechaV + "'
                  SET @Document='" + Utilitarios.CadSQL(Form9.TextBox3.Text) + "'
                  SET @NumDocV=@pNumDocV 
                  SET @NroCtrol=@pNroCtrol 
                  SET @OrdenC=@pOrdenC 
                  SET @CodOper=@pCodOper
                  SET @CodVend=@pCodVend 
                  SET @CodUsua=@pCodUsua 
                  SET @TipoAnul=@pTipoAnul
    IF NOT EXISTS (Select * From SAACXC Where NumeroD=@NumDocV AND TipoCxC=@TipoCxC) 
        SET @NumDocN=@pNumDocV 
    ELSE
        SET @NumDocN=@NumDocA;
            UPDATE SAFACT SET 
                        NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaV=@FechaV,   
                        CodOper=@CodOper, CodVend=@CodVend, CodUsua=@CodUsua, OrdenC=@OrdenC, TipoAnul=@TipoAnul, 
                        Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10
            WHERE NumeroD=@NumDocA AND CodClie=@CodClie AND TipoFac=@TipoFac
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAITEMFAC SET 
                        NumeroD=@NumDocN, FechaE=@FechaE, FechaV=@FechaV, CodVend=@CodVend
            WHERE NumeroD=@NumDocA AND TipoFac=@TipoFac
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAFACT SET NumeroR=@NumDocN WHERE NumeroR=@NumDocA AND CodClie=@CodClie AND TipoFac='B'
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
	        UPDATE SAITEMFAC SET ONumero=@NumDocN WHERE ONumero=@NumDocA AND TipoFac='B'
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SATAXVTA SET NumeroD=@NumDocN WHERE NumeroD=@NumDocA AND TipoFac=@TipoFac
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
	        UPDATE SATAXITF SET NumeroD=@NumDocN WHERE NumeroD=@NumDocA AND TipoFac=@TipoFac
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
	        UPDATE SASEPRFAC SET NumeroD=@NumDocN WHERE NumeroD=@NumDocA AND TipoFac=@TipoFac
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAIPAVTA SET NumeroD=@NumDocN WHERE NumeroD=@NumDocA AND TipoFac=@TipoFac
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAACXC SET Document='RETEN IVA FACT:. ' + @NumDocN WHERE NumeroN=@NumDocA AND TipoCxC='81' AND CodClie=@CodClie
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
    SELECT @FacAfec = COALESCE(@FacAfec + ', ', '') + NumeroD FROM SAPAGCXC WHERE NroPpal=(SELECT TOP(1) NroUnico FROM SAACXC WHERE NumeroN=@NumDocA AND TipoCxC='41' AND CodClie=@CodClie) AND TipoCxc IN('10','20')
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAACXC SET Document='PAG FAC:.' + @FacAfec WHERE NumeroN=@NumDocA AND TipoCxC='41' AND CodClie=@CodClie
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
    SET @FacAfec=NULL
    SELECT @FacAfec = COALESCE(@FacAfec + ', ', '') + NumeroD FROM SAPAGCXC WHERE NroPpal IN(SELECT NroUnico FROM SAACXC WHERE NumeroN=@NumDocA AND TipoCxC='31' AND CodClie=@CodClie AND EsReten=1) AND TipoCxc IN('10') AND EsReten=1
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAACXC SET Document='RET ISLR:.' + @FacAfec WHERE NumeroN=@NumDocA AND TipoCxC='31' AND CodClie=@CodClie AND EsReten='1'
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAPAGCXC SET Descrip='PAGO FACTURA ' + @NumDocN,NumeroD=@NumDocN, FechaE=@FechaE,FechaO=@FechaE, CodOper=@CodOper WHERE NumeroD=@NumDocA AND TipoCxC=@TipoCxC
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAACXC SET 
                        Document=@Document, NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaV=@FechaV, 
                        CodOper=@CodOper, CodVend=@CodVend, CodUsua=@CodUsua, TipoAnul=@TipoAnul, 
                        Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10
            WHERE NumeroD=@NumDocA AND CodClie=@CodClie AND TipoCxC=@TipoCxC
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAACXC SET NumeroN=@NumDocN WHERE NumeroN=@NumDocA AND TipoCxC='41' AND CodClie=@CodClie
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAACXC SET NumeroN=@NumDocN WHERE NumeroN=@NumDocA AND CodClie=@CodClie
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCXC;
    ELSE
        COMMIT TRANSACTION OPERACIONCXC;"

        ' The batch rebuilds the Document of the '41' and '31' rows from SAPAGCXC while their
        ' NumeroN still equals the old number. The NumeroN relinks come last because they would
        ' stop those filters from matching. @FacAfec is reset to NULL between the two lists so
        ' COALESCE starts the second without a leading comma; numbers 7 and 9 give a text like '7,
        ' 9'. @FacAfec holds 30 characters, so a longer list is cut off.
        Dim Cmd As New SqlClient.SqlCommand(StrSql, cnn)

        Try
            ' When the grid has no current row, no command runs and no message appears, though
            ' Finally still closes cnn.
            Dim Row As DataGridViewRow = Form9.EdoCuenta.CurrentRow
            If Not Row Is Nothing Then
                Cmd.Parameters.Clear()
                ' @CodClie and @NumDocA, taken from the row's displayed cell text, decide which
                ' rows every UPDATE in the batch touches.
                Cmd.Parameters.AddWithValue("@CodClie", CStr(Row.Cells("CodClie").FormattedValue))
                Cmd.Parameters.AddWithValue("@NumDocA", CStr(Row.Cells("NumeroD").FormattedValue))
                Cmd.Parameters.AddWithValue("@NumReg", CStr(Row.Cells("NroUnico").FormattedValue))
                ' The ten notes are written back from the grid row, not from text boxes, so SAFACT
                ' and SAACXC receive whatever the row holds.
                Cmd.Parameters.AddWithValue("@Notas1", CStr(Row.Cells("Notas1").FormattedValue))
                Cmd.Parameters.AddWithValue("@Notas2", CStr(Row.Cells("Notas2").FormattedValue))
                Cmd.Parameters.AddWithValue("@Notas3", CStr(Row.Cells("Notas3").FormattedValue))
                Cmd.Parameters.AddWithValue("@Notas4", CStr(Row.Cells("Notas4").FormattedValue))
                Cmd.Parameters.AddWithValue("@Notas5", CStr(Row.Cells("Notas5").FormattedValue))
                Cmd.Parameters.AddWithValue("@Notas6", CStr(Row.Cells("Notas6").FormattedValue))
                Cmd.Parameters.AddWithValue("@Notas7", CStr(Row.Cells("Notas7").FormattedValue))
                Cmd.Parameters.AddWithValue("@Notas8", CStr(Row.Cells("Notas8").FormattedValue))
                Cmd.Parameters.AddWithValue("@Notas9", CStr(Row.Cells("Notas9").FormattedValue))
                Cmd.Parameters.AddWithValue("@Notas10", CStr(Row.Cells("Notas10").FormattedValue))
                ' TextBox4 to TextBox10 carry the new number, control number, order, operator,
                ' seller, user and TipoAnul into the batch's variables as parameters.
                Cmd.Parameters.AddWithValue("@pNumDocV", Form9.TextBox4.Text)
                Cmd.Parameters.AddWithValue("@pNroCtrol", Form9.TextBox5.Text)
                Cmd.Parameters.AddWithValue("@pOrdenC", Form9.TextBox6.Text)
                Cmd.Parameters.AddWithValue("@pCodOper", Form9.TextBox7.Text)
                Cmd.Parameters.AddWithValue("@pCodVend", Form9.TextBox8.Text)
                Cmd.Parameters.AddWithValue("@pCodUsua", Form9.TextBox9.Text)
                Cmd.Parameters.AddWithValue("@pTipoAnul", Form9.TextBox10.Text)

                ' Any exception from the run skips ActualizarSaldosCXC and the success message and
                ' goes to Catch.
                Cmd.ExecuteNonQuery()
                Call ActualizarSaldosCXC()
                MsgBox("Factura de Ventas Modificada con Exito", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' Runs after success, error or no selection alike, so this routine does not leave cnn
            ' open.
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Edits the payment row (TipoCxC '41') selected in EdoCuenta. It sets the row's number,
    ''' Document, dates and codes, relinks rows whose NumeroN holds the old number, and copies the
    ''' dates and operator onto the SAPAGCXC rows it applies. Pickers and text boxes map as in
    ''' ModificarFacVenta, except that TipoAnul is not sent.
    ''' </summary>
    Public Sub ModificarPagVenta()
        Call Conexion()
        ' Built the same way as in ModificarFacVenta, from the same picker pairs.
        Dim FechaE As String = CDate(Form9.DateTimePicker3.Value).Date.ToString("yyyyMMdd") + " " + CDate(Form9.DateTimePicker5.Value).ToString("HH:mm:ss")
        Dim FechaI As String = CDate(Form9.DateTimePicker4.Value).Date.ToString("yyyyMMdd") + " " + CDate(Form9.DateTimePicker6.Value).ToString("HH:mm:ss")
        Dim FechaV As String = CDate(Form9.DateTimePicker8.Value).Date.ToString("yyyyMMdd") + " " + CDate(Form9.DateTimePicker7.Value).ToString("HH:mm:ss")
        ' Unlike the invoice edit, the new number is used as entered, with no check that it
        ' already exists. If TextBox3 is empty, Document is rebuilt from the invoices this payment
        ' settles. The 10-character "PAGO FAC:." prefix leaves 30 of Document's 40 characters for
        ' that list, and SET cuts off anything longer. If no applied row matches, @FacAfec stays
        ' NULL, and the rebuilt Document is then 'PAGO FAC:.' alone.
        ' SAPAGCXC rows are found by NroPpal, not by number, so they take the new dates and
        ' operator without being renamed.
        Dim StrSql As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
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
            DECLARE @FacAfec  VARCHAR(40)
            DECLARE @OrdenC   VARCHAR(20)
            DECLARE @CodOper  VARCHAR(10)
            DECLARE @CodVend  VARCHAR(10)
            DECLARE @CodUsua  VARCHAR(10)
                SET @NUMERRORS=0
                SET @FechaE='" + FechaE + "'
                SET @FechaI='" + FechaI + "'
                SET @FechaV='" + FechaV + "'
                SET @Document='" + Utilitarios.CadSQL(Form9.TextBox3.Text) + "'
                SET @NumDocN=@pNumDocN 
                SET @NroCtrol=@pNroCtrol 
                SET @OrdenC=@pOrdenC 
                SET @CodOper=@pCodOper
                SET @CodVend=@pCodVend 
                SET @CodUsua=@pCodUsua 
                SET @TipoCxC='41'
    SELECT @FacAfec = COALESCE(@FacAfec + ', ', '') + NumeroD FROM SAPAGCXC WHERE NroPpal=@NumReg AND TipoCxc IN('10','20')
        IF  @Document = ''
            SET @Document='PAGO FAC:.' + COALESCE(@FacAfec, '')
        ELSE
            SET @Document='" + Utilitarios.CadSQL(Form9.TextBox3.Text) + "';

        UPDATE SAACXC SET 
                Document=@Document, NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaV=@FechaV, 
                CodOper=@CodOper, CodVend=@CodVend, CodUsua=@CodUsua, 
                Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10
            WHERE NumeroD=@NumDocA AND CodClie=@CodClie AND TipoCxC=@TipoCxC
                SET @NUMERRORS=@NUMERRORS+@@ERROR
        UPDATE SAACXC SET NumeroN=@NumDocN WHERE NumeroN=@NumDocA AND CodClie=@CodClie
                SET @NUMERRORS=@NUMERRORS+@@ERROR
        UPDATE SAPAGCXC SET FechaE=@FechaE,FechaO=@FechaE, CodOper=@CodOper WHERE NroPpal=@NumReg AND TipoCxC IN('10','20')
                SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCXC;
    ELSE
        COMMIT TRANSACTION OPERACIONCXC;"

        ' The batch fills @FacAfec before choosing Document. The list holds the NumeroD of
        ' SAPAGCXC rows of types '10' and '20' whose NroPpal equals @NumReg. The payment row is
        ' matched by old number, client and '41'. Then every SAACXC row of that client whose
        ' NumeroN equals the old number is relinked. Because FechaO is set from @FechaE, both
        ' dates of each applied row become the new emission date.
        Dim Cmd As New SqlClient.SqlCommand(StrSql, cnn)

        Try
            Dim Row As DataGridViewRow = Form9.EdoCuenta.CurrentRow
            If Not Row Is Nothing Then
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@CodClie", CStr(Row.Cells("CodClie").FormattedValue))
                Cmd.Parameters.AddWithValue("@NumDocA", CStr(Row.Cells("NumeroD").FormattedValue))
                ' NroUnico from the grid is the value SAPAGCXC rows hold in NroPpal, so it drives
                ' both the Document list and the date update.
                Cmd.Parameters.AddWithValue("@NumReg", CStr(Row.Cells("NroUnico").FormattedValue))
                Cmd.Parameters.AddWithValue("@Notas1", CStr(Row.Cells("Notas1").FormattedValue))
                Cmd.Parameters.AddWithValue("@Notas2", CStr(Row.Cells("Notas2").FormattedValue))
                Cmd.Parameters.AddWithValue("@Notas3", CStr(Row.Cells("Notas3").FormattedValue))
                Cmd.Parameters.AddWithValue("@Notas4", CStr(Row.Cells("Notas4").FormattedValue))
                Cmd.Parameters.AddWithValue("@Notas5", CStr(Row.Cells("Notas5").FormattedValue))
                Cmd.Parameters.AddWithValue("@Notas6", CStr(Row.Cells("Notas6").FormattedValue))
                Cmd.Parameters.AddWithValue("@Notas7", CStr(Row.Cells("Notas7").FormattedValue))
                Cmd.Parameters.AddWithValue("@Notas8", CStr(Row.Cells("Notas8").FormattedValue))
                Cmd.Parameters.AddWithValue("@Notas9", CStr(Row.Cells("Notas9").FormattedValue))
                Cmd.Parameters.AddWithValue("@Notas10", CStr(Row.Cells("Notas10").FormattedValue))
                ' Named @pNumDocN here to match SET @NumDocN=@pNumDocN in this batch.
                Cmd.Parameters.AddWithValue("@pNumDocN", Form9.TextBox4.Text)
                Cmd.Parameters.AddWithValue("@pNroCtrol", Form9.TextBox5.Text)
                Cmd.Parameters.AddWithValue("@pOrdenC", Form9.TextBox6.Text)
                Cmd.Parameters.AddWithValue("@pCodOper", Form9.TextBox7.Text)
                Cmd.Parameters.AddWithValue("@pCodVend", Form9.TextBox8.Text)
                Cmd.Parameters.AddWithValue("@pCodUsua", Form9.TextBox9.Text)

                ' As in the invoice edit, an exception skips ActualizarSaldosCXC and the message.
                Cmd.ExecuteNonQuery()
                Call ActualizarSaldosCXC()
                MsgBox("Pago de Factura Modificada con Exito", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' Closes cnn in every outcome, including when no row is selected.
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

End Module
