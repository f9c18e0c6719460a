' Edits a supplier document already posted: an ISLR withholding, an IVA withholding or a purchase
' invoice. The user picks it in Form7's EdoCuenta grid, and the code renames it and rewrites its
' dates, operator, user, notes and description in every table that refers to its number. Each
' procedure follows the same path. It calls Conexion, builds two date-time strings from Form7
' pickers and composes one T-SQL batch. It then binds the old identifying values from the current
' grid row and the new values from Form7 text boxes, runs the batch, and calls ActualizarSaldosCXP
' before showing a confirmation. Each batch runs inside one named SERIALIZABLE transaction, and
' the Finally block closes the shared cnn connection.
Imports System.Data.SqlClient
Partial Module Compras
    ''' <summary>
    ''' Renames the ISLR withholding row (TipoCxP '21', EsReten 1) in SAACXP and re-dates the
    ''' payment lines filed under its register in SAPAGCXP. It also points each SAACXP row of the
    ''' same provider whose NumeroN held the old number at the new one. Every match also requires
    ''' CodProv, so a document with the same number belonging to another provider is left alone.
    ''' </summary>
    Public Sub ModificarRetISLRCompra()
        Conexion()
        ' The calendar date comes from DateTimePicker3 and the 24-hour time of day from
        ' DateTimePicker6, giving a 17-character yyyyMMdd HH:mm:ss text that fits the VARCHAR(20)
        ' variables it fills. FechaI is built the same way from pickers 4 and 5. Both are spliced
        ' into the batch as quoted literals, not sent as parameters.
        Dim FechaE As String = Form7.DateTimePicker3.Value.Date.ToString("yyyyMMdd") + " " + Form7.DateTimePicker6.Value.ToString("HH:mm:ss")
        Dim FechaI As String = Form7.DateTimePicker4.Value.Date.ToString("yyyyMMdd") + " " + Form7.DateTimePicker5.Value.ToString("HH:mm:ss")
        ' @Document and @FacAfec are declared VARCHAR(40), and T-SQL cuts longer text to 40
        ' characters when it is assigned. A register that pays many documents therefore ends up
        ' with a shortened list and a shortened description.
        Dim Cadena As String
        ' All WHERE clauses match on the number the document had before editing (@NumDocA, read
        ' from the grid row); the new number comes from @ParNumDocN. @@ERROR is added right after
        ' each statement because the next statement resets it, and any nonzero total rolls back
        ' every change in the batch. When TextBox3 is empty, the description becomes 'ISLR DOC:.'
        ' plus NumeroN, a comma and every NumeroD paid under this register. The COALESCE step
        ' joins two rows A1 and A2 as "A1, A2". If no payment row matches, @FacAfec stays NULL,
        ' and the composed text ends after the comma.
        Cadena = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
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
            SET @NumDocN=@ParNumDocN 
            SET @NroCtrol=@ParNroCtrol 
            SET @OrdenC=@ParOrdenC 
            SET @CodOper=@ParCodOper 
            SET @CodUsua=@ParCodUsua 
            SET @TipoTraE=@ParTipoTraE 
        SELECT @FacAfec = COALESCE(@FacAfec + ', ', '') + NumeroD FROM SAPAGCXP WHERE NroPpal=@NumReg AND TipoCxP IN('10','31','21') AND EsReten=1
            IF  @Document = ''
                SET @Document='ISLR DOC:.' + @NumeroN +','+ COALESCE(@FacAfec, '')
            ELSE
                SET @Document='" + CadSQL(Form7.TextBox3.Text) + "';
            UPDATE SAACXP SET 
                        Document=@Document, NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI,FechaT=@FechaE, 
                        CodOper=@CodOper, CodUsua=@CodUsua, TipoTraE=@TipoTraE,
                        Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10
                WHERE NumeroD=@NumDocA AND CodProv=@CodProv AND TipoCxP=@TipoCxP And EsReten=1
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAPAGCXP SET FechaE=@FechaE, FechaO=@FechaE,CodOper=@CodOper WHERE NroPpal=@NumReg AND EsReten=1
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAACXP SET NumeroN=@NumDocN WHERE NumeroN=@NumDocA AND CodProv=@CodProv
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCXP;
    ELSE
        COMMIT TRANSACTION OPERACIONCXP;"

        ' The batch goes to the server as one command text. Dates and TextBox3 text are embedded
        ' in it, and all other values arrive as @ parameters that the batch copies into its local
        ' variables before any UPDATE runs.
        Dim cmd As New SqlCommand(Cadena, cnn)
        Try
            ' Old identifying values are read from the grid's current row rather than the edit
            ' fields, so the WHERE clauses find the record as it was stored before the user
            ' changed anything. With no current row nothing is sent and no message appears, and
            ' Finally still runs.
            Dim row As DataGridViewRow = Form7.EdoCuenta.CurrentRow
            If row IsNot Nothing Then
                cmd.Parameters.Clear()
                ' FormattedValue is the text displayed in each cell, so these parameters carry the
                ' same strings the user sees in the grid.
                cmd.Parameters.AddWithValue("@CodProv", CType(row.Cells("CodProv").FormattedValue, String))
                cmd.Parameters.AddWithValue("@NumDocA", CType(row.Cells("NumeroD").FormattedValue, String))
                ' The row's NroUnico is bound as @NumReg and compared with SAPAGCXP.NroPpal. This
                ' is how the batch finds the payment lines recorded under this withholding, both
                ' for the @FacAfec list and for the date update.
                cmd.Parameters.AddWithValue("@NumReg", CType(row.Cells("NroUnico").FormattedValue, String))
                cmd.Parameters.AddWithValue("@NumeroN", CType(row.Cells("NumeroN").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas1", CType(row.Cells("Notas1").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas2", CType(row.Cells("Notas2").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas3", CType(row.Cells("Notas3").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas4", CType(row.Cells("Notas4").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas5", CType(row.Cells("Notas5").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas6", CType(row.Cells("Notas6").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas7", CType(row.Cells("Notas7").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas8", CType(row.Cells("Notas8").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas9", CType(row.Cells("Notas9").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas10", CType(row.Cells("Notas10").FormattedValue, String))
                ' New values come from the edit fields: TextBox4 gives the new document number,
                ' TextBox5 the control number, TextBox6 OrdenC, TextBox7 the operator, TextBox8
                ' the user and TextBox9 TipoTraE.
                cmd.Parameters.AddWithValue("@ParNumDocN", Form7.TextBox4.Text)
                cmd.Parameters.AddWithValue("@ParNroCtrol", Form7.TextBox5.Text)
                cmd.Parameters.AddWithValue("@ParOrdenC", Form7.TextBox6.Text)
                cmd.Parameters.AddWithValue("@ParCodOper", Form7.TextBox7.Text)
                cmd.Parameters.AddWithValue("@ParCodUsua", Form7.TextBox8.Text)
                cmd.Parameters.AddWithValue("@ParTipoTraE", Form7.TextBox9.Text)
                ' The balance refresh and the success message run whenever ExecuteNonQuery returns
                ' without throwing. Any exception skips both and goes straight to the error box.
                cmd.ExecuteNonQuery()
                ' ActualizarSaldosCXP is called only after the whole batch has finished on the
                ' server, so it sees the data as the batch left it.
                ActualizarSaldosCXP()
                MsgBox("Retención de ISLR Modificado Satisfactoriamente", vbInformation)
            End If
        Catch ex As Exception
            ' The exception is shown and not rethrown, so the caller carries on as if the
            ' procedure had returned normally.
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Checking State first avoids calling Close on a connection that is not open. This
            ' runs on every exit from the Try: success, error or no selected row.
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Edits an IVA withholding (TipoCxP 81 or 82). First, SACOMP rows holding the old withholding
    ''' number in NumeroR get the new number and FechaR. Next, FechaR is stamped on the invoice row
    ''' (TipoCxP 10) whose NumeroD equals the withholding's NumeroN. Finally the withholding row
    ''' itself is updated, narrowed by NroUnico so only the selected record changes. Unlike the ISLR
    ''' version, Document is always TextBox3's text, with no composed fallback when it is empty, and
    ''' NumeroN references elsewhere are not renamed.
    ''' </summary>
    Public Sub ModificarRetIVACompra()
        Conexion()
        ' The same date shape as the ISLR procedure. Here FechaE also becomes FechaR on the
        ' purchase and invoice rows, and FechaE on the SAPAGCXP payment lines.
        Dim FechaE As String = Form7.DateTimePicker3.Value.Date.ToString("yyyyMMdd") + " " + Form7.DateTimePicker6.Value.ToString("HH:mm:ss")
        Dim FechaI As String = Form7.DateTimePicker4.Value.Date.ToString("yyyyMMdd") + " " + Form7.DateTimePicker5.Value.ToString("HH:mm:ss")
        Dim Cadena As String
        ' Example: the grid row holds NumeroD R-5 and NumeroN F-9, and TextBox4 holds R-6. SACOMP
        ' rows with NumeroR R-5 become R-6, the SAACXP invoice F-9 of type 10 receives the new
        ' FechaR, and the SAACXP row R-5 of type 81/82 with this NroUnico becomes R-6. Every
        ' lookup uses grid values, so the statement order does not affect which rows match.
        Cadena = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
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
            SET @TipoCxP='81,82'  
            SET @FechaE='" + FechaE + "'
            SET @FechaI='" + FechaI + "'
            SET @Document='" + CadSQL(Form7.TextBox3.Text) + "' 
            SET @NumDocN=@ParNumDocN 
            SET @NroCtrol=@ParNroCtrol 
            SET @OrdenC=@ParOrdenC 
            SET @CodOper=@ParCodOper 
            SET @CodUsua=@ParCodUsua 
            SET @TipoTraE=@ParTipoTraE 
            UPDATE SACOMP SET 
                    NumeroR=@NumDocN,FechaR=@FechaE 
                WHERE NumeroR=@NumDocA AND CodProv=@CodProv
                    SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAACXP SET FechaR=@FechaE WHERE NumeroD=@NumeroN AND CodProv=@CodProv AND TipoCxP=10
                    SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAACXP SET 
                        Document=@Document, NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaT=@FechaE, 
                        CodOper=@CodOper, CodUsua=@CodUsua, TipoTraE=@TipoTraE,
                        Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10
                WHERE NumeroD=@NumDocA AND CodProv=@CodProv AND TipoCxP in (81,82) AND NroUnico=@NumReg
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAPAGCXP SET FechaE=@FechaE,CodOper=@CodOper WHERE NroPpal=@NumReg AND EsReten=1
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCXP;
    ELSE
        COMMIT TRANSACTION OPERACIONCXP;"

        Dim cmd As New SqlCommand(Cadena, cnn)
        Try
            Dim row As DataGridViewRow = Form7.EdoCuenta.CurrentRow
            If row IsNot Nothing Then
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CodProv", CType(row.Cells("CodProv").FormattedValue, String))
                ' @NumDocA, the withholding's old number, serves twice: as SACOMP.NumeroR and as
                ' the NumeroD of the withholding row in SAACXP.
                cmd.Parameters.AddWithValue("@NumDocA", CType(row.Cells("NumeroD").FormattedValue, String))
                cmd.Parameters.AddWithValue("@NumReg", CType(row.Cells("NroUnico").FormattedValue, String))
                ' @NumeroN is the number of the invoice the withholding belongs to. Here it only
                ' selects the TipoCxP 10 row that receives the new FechaR.
                cmd.Parameters.AddWithValue("@NumeroN", CType(row.Cells("NumeroN").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas1", CType(row.Cells("Notas1").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas2", CType(row.Cells("Notas2").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas3", CType(row.Cells("Notas3").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas4", CType(row.Cells("Notas4").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas5", CType(row.Cells("Notas5").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas6", CType(row.Cells("Notas6").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas7", CType(row.Cells("Notas7").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas8", CType(row.Cells("Notas8").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas9", CType(row.Cells("Notas9").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas10", CType(row.Cells("Notas10").FormattedValue, String))
                cmd.Parameters.AddWithValue("@ParNumDocN", Form7.TextBox4.Text)
                cmd.Parameters.AddWithValue("@ParNroCtrol", Form7.TextBox5.Text)
                cmd.Parameters.AddWithValue("@ParOrdenC", Form7.TextBox6.Text)
                cmd.Parameters.AddWithValue("@ParCodOper", Form7.TextBox7.Text)
                cmd.Parameters.AddWithValue("@ParCodUsua", Form7.TextBox8.Text)
                cmd.Parameters.AddWithValue("@ParTipoTraE", Form7.TextBox9.Text)
                cmd.ExecuteNonQuery()
                ActualizarSaldosCXP()
                MsgBox("Retención de IVA Modificado Satisfactoriamente", vbInformation)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Renames a purchase invoice, meaning the SACOMP row of TipoCom 'H' and the SAACXP row of
    ''' TipoCxP '10'. The new number is carried into item lines (SAITEMCOM), tax rows (SATAXCOM,
    ''' SATAXITC), payment lines, and 'I' rows that point at the invoice through NumeroN or ONumero.
    ''' The descriptions of withholding and payment rows tied to the invoice are also rebuilt.
    ''' </summary>
    Public Sub ModificarFacCompra()
        Conexion()
        ' FechaE fills FechaE, FechaT, FechaO and the item lines' FechaL, while FechaI fills only
        ' the FechaI columns.
        Dim FechaE As String = Form7.DateTimePicker3.Value.Date.ToString("yyyyMMdd") + " " + Form7.DateTimePicker6.Value.ToString("HH:mm:ss")
        Dim FechaI As String = Form7.DateTimePicker4.Value.Date.ToString("yyyyMMdd") + " " + Form7.DateTimePicker5.Value.ToString("HH:mm:ss")
        Dim Cadena As String
        ' The three Document rewrites for types 81/82, 21 (EsReten 1) and 41 select their rows by
        ' NumeroN=@NumDocA. The final statement changes every such NumeroN to the new number, so
        ' those rewrites must stay ahead of it or they match nothing. Example: renaming 00123 to
        ' 00124 yields 'RET. IVA DOC.: 00124', 'RET. ISLR. DOC.: 00124' and 'PAGO FACT. DOC.:
        ' 00124', and SAPAGCXP.Descrip becomes 'PAGO FACTURA NRO.00124'.
        Cadena = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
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
            SET @TipoCom='H'
            SET @TipoCxP='10'  
            SET @FechaE='" + FechaE + "'
            SET @FechaI='" + FechaI + "'
            SET @Document='" + CadSQL(Form7.TextBox3.Text) + "' 
            SET @NumDocN=@ParNumDocN 
            SET @NroCtrol=@ParNroCtrol 
            SET @OrdenC=@ParOrdenC 
            SET @CodOper=@ParCodOper 
            SET @CodUsua=@ParCodUsua 
            SET @TipoTraE=@ParTipoTraE 
            UPDATE SACOMP SET 
                        NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaT=@FechaE, 
                        CodOper=@CodOper, CodUsua=@CodUsua, TipoTraE=@TipoTraE, OrdenC=@OrdenC,
                        Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10
                WHERE NumeroD=@NumDocA AND CodProv=@CodProv AND TipoCom=@TipoCom
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SACOMP SET NumeroN=@NumDocN WHERE NumeroN=@NumDocA AND CodProv=@CodProv AND TipoCom='I'
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAITEMCOM SET ONumero=@NumDocN WHERE ONumero=@NumDocA AND CodProv=@CodProv AND TipoCom='I'
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAITEMCOM SET NumeroD=@NumDocN, FechaE=@FechaE, FechaL=@FechaE WHERE NumeroD=@NumDocA AND TipoCom=@TipoCom AND CodProv=@CodProv
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SATAXCOM SET NumeroD=@NumDocN WHERE NumeroD=@NumDocA AND TipoCom=@TipoCom AND CodProv=@CodProv
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SATAXITC SET NumeroD=@NumDocN WHERE NumeroD=@NumDocA AND TipoCom=@TipoCom AND CodProv=@CodProv
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAPAGCXP SET Descrip='PAGO FACTURA NRO.' + @NumDocN,NumeroD=@NumDocN, FechaE=@FechaE,FechaO=@FechaE, CodOper=@CodOper WHERE NumeroD=@NumDocA AND TipoCxP=@TipoCxP AND NroRegi=@NroUnico
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAACXP SET Document='RET. IVA DOC.: ' + @NumDocN WHERE NumeroN=@NumDocA AND TipoCxP IN('81','82') AND CodProv=@CodProv
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAACXP SET Document='RET. ISLR. DOC.: ' + @NumDocN where NumeroN=@NumDocA AND TipoCxP='21' AND CodProv=@CodProv AND EsReten='1'
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAACXP SET Document='PAGO FACT. DOC.: ' + @NumDocN where NumeroN=@NumDocA AND TipoCxP='41' AND CodProv=@CodProv 
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAACXP SET 
                        Document=@Document, NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaI=@FechaI, FechaT=@FechaE, 
                        CodOper=@CodOper, CodUsua=@CodUsua, TipoTraE=@TipoTraE,  
                        Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10 
                WHERE NumeroD=@NumDocA AND CodProv=@CodProv AND TipoCxP=@TipoCxP
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAACXP SET NumeroN=@NumDocN WHERE NumeroN=@NumDocA AND CodProv=@CodProv
				        SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCXP;
    ELSE
        COMMIT TRANSACTION OPERACIONCXP;"


        Dim cmd As New SqlCommand(Cadena, cnn)
        Try
            Dim row As DataGridViewRow = Form7.EdoCuenta.CurrentRow
            If row IsNot Nothing Then
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CodProv", CType(row.Cells("CodProv").FormattedValue, String))
                cmd.Parameters.AddWithValue("@NumDocA", CType(row.Cells("NumeroD").FormattedValue, String))
                ' In this procedure NroUnico is bound as @NroUnico and used only against
                ' SAPAGCXP.NroRegi, so only payment lines registered against this invoice record
                ' are renamed.
                cmd.Parameters.AddWithValue("@NroUnico", CType(row.Cells("NroUnico").FormattedValue, String))
                cmd.Parameters.AddWithValue("@NumeroN", CType(row.Cells("NumeroN").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas1", CType(row.Cells("Notas1").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas2", CType(row.Cells("Notas2").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas3", CType(row.Cells("Notas3").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas4", CType(row.Cells("Notas4").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas5", CType(row.Cells("Notas5").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas6", CType(row.Cells("Notas6").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas7", CType(row.Cells("Notas7").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas8", CType(row.Cells("Notas8").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas9", CType(row.Cells("Notas9").FormattedValue, String))
                cmd.Parameters.AddWithValue("@Notas10", CType(row.Cells("Notas10").FormattedValue, String))
                ' TextBox4 is the new invoice number. It replaces NumeroD in SACOMP, SAITEMCOM,
                ' SATAXCOM, SATAXITC, SAPAGCXP and SAACXP, and replaces NumeroN and ONumero
                ' wherever they held the old number.
                cmd.Parameters.AddWithValue("@ParNumDocN", Form7.TextBox4.Text)
                cmd.Parameters.AddWithValue("@ParNroCtrol", Form7.TextBox5.Text)
                cmd.Parameters.AddWithValue("@ParOrdenC", Form7.TextBox6.Text)
                cmd.Parameters.AddWithValue("@ParCodOper", Form7.TextBox7.Text)
                cmd.Parameters.AddWithValue("@ParCodUsua", Form7.TextBox8.Text)
                cmd.Parameters.AddWithValue("@ParTipoTraE", Form7.TextBox9.Text)
                ' All of these renames commit together or roll back together as one transaction. A
                ' partial failure cannot leave item or tax rows carrying a number the invoice no
                ' longer has.
                cmd.ExecuteNonQuery()
                ActualizarSaldosCXP()
                MsgBox("Factura de compra Modificada Satisfactoriamente", vbInformation)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
End Module
