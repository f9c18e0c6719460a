' Builds and queries the SQL Server objects behind the ISLR withholding export. These are a table
' of payroll-connection settings, a table of manually entered withholding rows, and three views
' whose rows share one column layout: period, withheld party's tax ID, invoice and control
' numbers, concept, amount, percentage, subtrahend and sign. The administrative view reads
' withholding documents. The payroll view is generated from a DataTable as a UNION ALL of queries
' against payroll databases, reached by four-part names through a linked server that
' VincularBaseDatos registers, and the combined view unions both. Every method runs its command on
' the shared cnn after calling Conexion and closes it in Finally, so each call leaves that
' connection closed for the next one. A view must be dropped before it is recreated, and the
' combined view needs the other two to exist.
Imports System.Data.SqlClient
Module ImpuestosVZLA_ISLR
    ''' <summary>
    ''' Used as the linked-server name, the first part of the four-part names in MostrarTiposNomina,
    ''' MostrarConceptos and MostrarNivelesNom.
    ''' </summary>
    Public Instancia As String
    ''' <summary>
    ''' Read from My.Settings.InstAct when the module is initialized, not on each use.
    ''' </summary>
    Public ConxSQLNOM As String = My.Settings.InstAct
    Public RIFN As String
    Public EmpresaN As String
    Public ConexNom As Boolean
    ''' <summary>
    ''' CrearVista_ISLR_NOM declares a local CodCon of the same name, so that method neither reads
    ''' nor writes this field.
    ''' </summary>
    Public CodCon As String
    Public TipoNom As String
    Public CodTip As String
    ''' <summary>
    ''' Tests a connection string by opening a throwaway connection that the Using block closes
    ''' again. Returns True only if Open succeeds; any failure is shown and gives False. The ByRef
    ''' argument is never changed.
    ''' </summary>
    Public Function ConexionNom(ByRef CadenaConex_F As String) As Boolean
        Try
            Using sCon = New SqlConnection(CadenaConex_F)
                sCon.Open()
                ConexionNom = True
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al conectar a la nomina", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ConexionNom = False
        End Try
    End Function
    Public Sub CrearTablaConexNom()
        Conexion()
        ' USE FullEdition switches the connection to that database before the DDL, so the table
        ' lands there whatever database cnn started in.
        Dim Query As String = "USE FullEdition 
    IF OBJECT_ID (N'dbo.FullConexNom', N'U') IS NULL
        BEGIN
            CREATE TABLE FullConexNom(
            Descrip varchar(120),
            Rif varchar(20),
            DesIstan varchar(40), 
            DesBD varchar(40),
            Usuario varchar(40),
            Pass varchar(40),
            NivelAso varchar(10),
            CodNivAso varchar(20),
            DescripAso varchar(60),
            CodCon varchar(20),
            TipoNom varchar(150),
            CadConexNom varchar(150),
            CadConexAdm varchar(150) Primary Key)
        END;
    ELSE
        ALTER TABLE FullConexNom ALTER COLUMN DescripAso VARCHAR(60) NULL;"

        Dim Cmst As New SqlCommand(Query, cnn)

        Try
            Cmst.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Tabla FullConexNom", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Creates FullManualXML only when missing; with no ELSE branch an existing table is left as it
    ''' is. With no USE, it goes into the database cnn is on. The 'NA' defaults for invoice and
    ''' control number match the literals the payroll view emits.
    ''' </summary>
    Public Sub CrearTabla_XML_Manual()
        Conexion()
        Dim Query As String
        Query = "
    IF OBJECT_ID (N'dbo.FullManualXML', N'U') IS NULL
        BEGIN
            CREATE TABLE FullManualXML(
            NroUnico            INT IDENTITY(1,1) PRIMARY KEY,
            RifRetenido         VARCHAR(20),
            NumeroFactura       VARCHAR(20)   DEFAULT(('NA')) NOT NULL,
            NumeroControl       VARCHAR(20)   DEFAULT(('NA')) NOT NULL,
            CodigoConcepto      VARCHAR(20),
            MontoOperacion      DECIMAL(28,2) DEFAULT((0)) NOT NULL,
            PorcentajeRetencion DECIMAL(28,2) DEFAULT((0)) NOT NULL,
            Sustraendo          DECIMAL(28,2) DEFAULT((0)) NOT NULL,
            EsEmpleado          INT           DEFAULT((0)) NOT NULL)
        END;"

        Dim Cmst As New SqlCommand(Query, cnn)

        Try
            Cmst.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Tabla FullManualXML", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' CrearVista_ISLR_ADM does not drop its view, and CREATE VIEW fails when the name already
    ''' exists, so this must run before it.
    ''' </summary>
    Public Sub BorrarVista_ISLR_ADM()
        Conexion()
        Dim Query As String
        Query = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_ISLR_XML_DMX_FE') 
        BEGIN
            DROP VIEW [dbo].[VW_ADM_ISLR_XML_DMX_FE]
        END"

        Dim Cmst As New SqlCommand(Query, cnn)

        Try
            Cmst.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Borrar Vista VW_ADM_ISLR_XML_DMX_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Also called at the start of CrearVista_ISLR_NOM, so a payroll view is always removed before
    ''' being regenerated.
    ''' </summary>
    Public Sub BorrarVista_ISLR_NOM()
        Conexion()
        Dim Query As String
        Query = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_NOM_ISLR_XML_DMX_FE') 
        BEGIN
            DROP VIEW [dbo].[VW_NOM_ISLR_XML_DMX_FE]
        END"

        Dim Cmst As New SqlCommand(Query, cnn)

        Try
            Cmst.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Borrar Vista VW_NOM_ISLR_XML_DMX_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Called by CrearVista_ISLR_ADM_NOM before it recreates the combined view.
    ''' </summary>
    Public Sub BorrarVista_ISLR_ADM_NOM()
        Conexion()
        Dim Query As String
        Query = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_NOM_ISLR_XML_DMX_FE') 
        BEGIN
            DROP VIEW [dbo].[VW_ADM_NOM_ISLR_XML_DMX_FE]
        END"

        Dim Cmst As New SqlCommand(Query, cnn)

        Try
            Cmst.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Borrar Vista VW_ADM_NOM_ISLR_XML_DMX_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Defines the administrative view with one row per withholding line. RETE is a document with
    ''' EsReten=1, DOCR are its lines joined by NroPpal, FACT is the invoice each line points to
    ''' through NroRegi, PROV is the supplier, and GRET is the rate row with NroUnico=2 for the
    ''' line's CodRete. Lines without a CodRete are filtered out.
    ''' </summary>
    Public Sub CrearVista_ISLR_ADM()
        Conexion()
        ' Periodo is FORMAT 'yyyyMM', FechaOperacion uses style 103 (dd/mm/yyyy), and hyphens are
        ' removed from the RIF. When the rate table gives 0, the percentage is computed as
        ' DOCR.Monto*100/BaseReten: Monto 30 on BaseReten 1000 gives 3.00. A zero or NULL base
        ' divides by 1 instead of failing.
        Dim Query As String

        ' Signo is 1 only when the invoice's TipoCxP is 10; any other type, or no matching invoice
        ' (NULL from the LEFT JOIN), gives -1.
        Query = "CREATE VIEW [dbo].[VW_ADM_ISLR_XML_DMX_FE] WITH ENCRYPTION AS
        SELECT 
			FORMAT(RETE.FechaE,'yyyyMM') Periodo,
			REPLACE(PROV.ID3, '-', '') AS RifRetenido, 
			FACT.NumeroD AS NumeroFactura, 
			FACT.NroCtrol AS NumeroControl, 
			CONVERT(VARCHAR, RETE.FechaE, 103) AS FechaOperacion,
			DOCR.CodRete AS CodigoConcepto, 
			CAST(DOCR.BaseReten AS decimal (16,2)) AS MontoOperacion, 
			CASE 
                WHEN CAST(ISNULL(GRET.Monto,0) AS decimal (16,2))=0 THEN 
                CAST(ISNULL(DOCR.Monto,0)*100/IIF(ISNULL(DOCR.BaseReten,0)=0,1,DOCR.BaseReten) AS DECIMAL(28,2))
            ELSE CAST(ISNULL(GRET.Monto,0) AS decimal (16,2)) END AS PorcentajeRetencion, 
			CAST(DOCR.Sustraendo AS decimal (16,2)) AS Sustraendo,
			DOCR.CodOper,
			RETE.NroUnico,
			PROV.CodProv,
			PROV.Descrip,
			PROV.Email,
			RETE.TipoCxP,
			IIF(FACT.TipoCxP=10,1,-1) Signo
        FROM SAACXP RETE
			LEFT JOIN SAPAGCXP DOCR ON DOCR.NroPpal=RETE.NroUnico
			LEFT JOIN SAACXP   FACT ON FACT.NroUnico=DOCR.NroRegi
			LEFT JOIN SAPROV   PROV ON PROV.CodProv=RETE.CodProv
			LEFT JOIN SACOMP   COMP ON COMP.NumeroD=FACT.NumeroD AND COMP.CodProv=FACT.CodProv AND COMP.TipoCom IN('H','I')
			LEFT JOIN SARGORET GRET ON DOCR.CodRete=GRET.CodTaxs AND GRET.NroUnico=2
        WHERE RETE.EsReten=1 AND ISNULL(DOCR.CodRete,'')<>'';"

        Dim Cmst As New SqlCommand(Query, cnn)

        Try
            Cmst.ExecuteNonQuery()
            ' Runs only after CREATE VIEW succeeded. The view reads GRET.Monto each time it is
            ' queried, so rates copied afterwards still show up in PorcentajeRetencion. This call
            ' opens and closes cnn itself.
            ActualizarPorcentajeRetISLR()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Vista VW_ADM_ISLR_XML_DMX_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Regenerates the payroll view from DT_F, whose rows must carry INSTANCIA, TIPONOM, CODCON,
    ''' CODNIVL and TABLA. Each row becomes one SELECT against the database TIPONOM on the linked
    ''' server INSTANCIA.
    ''' </summary>
    Public Sub CrearVista_ISLR_NOM(ByVal DT_F As DataTable)
        BorrarVista_ISLR_NOM()
        Conexion()
        Dim Query As String = ""
        Dim QueryAux As String = ""
        Dim QueryResult As String = ""

        Try
            For ih As Integer = 0 To DT_F.Rows.Count - 1
                Dim Fila = DT_F.Rows(ih)
                Dim InstanciaNom As String = Fila("INSTANCIA").ToString
                Dim TipoNomina As String = Fila("TIPONOM").ToString
                ' These two values go inside single-quoted literals, so their quotes are doubled.
                ' Instance and database names are bracketed by NombreObjetoSQL instead.
                Dim CodCon As String = TextoLiteralSQL(Fila("CODCON").ToString)
                Dim CodNivl As String = TextoLiteralSQL(Fila("CODNIVL").ToString)
                Dim Tabla As String = Fila("TABLA").ToString

                ' TABLA picks which SWNOMPER column restricts employees to the chosen level. Any
                ' other value leaves no level filter, and then every employee with the concept is
                ' included. The five names are the Tabla values MostrarNivelesNom returns.
                Dim CodNivelesNomina As String = ""
                If Tabla = "SWNOMSUC" Then
                    CodNivelesNomina = "AND B.CODSUC='" & CodNivl & "' "
                End If

                If Tabla = "SWNOMDIR" Then
                    CodNivelesNomina = "AND B.CODDIR='" & CodNivl & "' "
                End If

                If Tabla = "SWNOMVIP" Then
                    CodNivelesNomina = "AND B.CODVIP='" & CodNivl & "' "
                End If

                If Tabla = "SWNOMGER" Then
                    CodNivelesNomina = "AND B.CODGER='" & CodNivl & "' "
                End If

                If Tabla = "SWNOMDEP" Then
                    CodNivelesNomina = "AND B.CODDEP='" & CodNivl & "' "
                End If
                ' Periodo joins the year with a two-digit month: MESA 3 becomes '03' through
                ' RIGHT('0'+'3',2), and MESA 11 stays '11'. Payroll rows use fixed values ('NA'
                ' invoice and control numbers, concept '001', subtrahend 0, TipoCxP 0, Signo 1)
                ' and take the percentage from A.REFER. Only COD_TAC 'CON' lines of the chosen
                ' concept are read. Every part ends in " UNION ALL" so the parts can be chained.
                QueryAux = "      SELECT 
            CONVERT(VARCHAR, A.ANIOA)+RIGHT('0' + Ltrim(Rtrim(A.MESA)),2) AS Periodo, 
            REPLACE(B.Doc_Fiscal, '-', '') AS RifRetenido, 
            'NA' AS NumeroFactura, 'NA' AS NumeroControl, 
            CONVERT(VARCHAR, A.DFECHA, 103) AS FechaOperacion, 
            '001' AS CodigoConcepto, 
            A.MontoBase AS MontoOperacion, 
            CAST(A.REFER AS Decimal (16,2)) AS PorcentajeRetencion, 
            0 as Sustraendo,
            '' CodOper,
			0 NroUnico,
			B.FICHA CodProv,
			B.APENOM Descrip,
			B.EMAIL,
			0 TipoCxP,
			1 Signo
        FROM " & NombreObjetoSQL(InstanciaNom) & "." & NombreObjetoSQL(TipoNomina) & ".dbo.SWNOMPTA A
            INNER JOIN " & NombreObjetoSQL(InstanciaNom) & "." & NombreObjetoSQL(TipoNomina) & ".dbo.SWNOMPER B ON A.Ficha=B.Ficha
        WHERE A.CODCON='" & CodCon & "' AND A.COD_TAC='CON' " & CodNivelesNomina & " UNION ALL"

                QueryResult = QueryResult & vbNewLine & QueryAux

            Next

            ' Cuts the last 10 characters, the trailing " UNION ALL", from the chain. With no rows
            ' in DT_F the length goes negative, Mid throws, and the Catch reports it without
            ' creating the view.
            QueryResult = Mid(Trim(QueryResult), 1, Len(Trim(QueryResult)) - 10)

            Query = "CREATE VIEW VW_NOM_ISLR_XML_DMX_FE WITH ENCRYPTION As" & QueryResult

            Dim Cmst As New SqlCommand(Query, cnn)
            Cmst.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Vista VW_NOM_ISLR_XML_DMX_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Both source views must already exist, and their SELECTs must list the same columns in the
    ''' same order for UNION ALL. COLLATE DATABASE_DEFAULT puts every text column in the current
    ''' database's collation, so payroll text from databases with another collation can be combined
    ''' with the administrative rows.
    ''' </summary>
    Public Sub CrearVista_ISLR_ADM_NOM()
        BorrarVista_ISLR_ADM_NOM()
        Conexion()
        Dim Query As String

        Query = "CREATE VIEW [dbo].[VW_ADM_NOM_ISLR_XML_DMX_FE] WITH ENCRYPTION AS
        SELECT 
			Periodo             COLLATE DATABASE_DEFAULT Periodo,
			RifRetenido         COLLATE DATABASE_DEFAULT RifRetenido,
			NumeroFactura       COLLATE DATABASE_DEFAULT NumeroFactura,
			NumeroControl       COLLATE DATABASE_DEFAULT NumeroControl,
			FechaOperacion      COLLATE DATABASE_DEFAULT FechaOperacion,
			CodigoConcepto      COLLATE DATABASE_DEFAULT CodigoConcepto,
			MontoOperacion,
			PorcentajeRetencion,
			Sustraendo,
			CodOper	            COLLATE DATABASE_DEFAULT CodOper,
			NroUnico,
			CodProv             COLLATE DATABASE_DEFAULT CodProv,
			Descrip             COLLATE DATABASE_DEFAULT Descrip,
			Email               COLLATE DATABASE_DEFAULT Email,
			TipoCxP,
			Signo
		FROM VW_ADM_ISLR_XML_DMX_FE 
    UNION ALL
        SELECT 
			Periodo             COLLATE DATABASE_DEFAULT Periodo,
			RifRetenido         COLLATE DATABASE_DEFAULT RifRetenido,
			NumeroFactura       COLLATE DATABASE_DEFAULT NumeroFactura,
			NumeroControl       COLLATE DATABASE_DEFAULT NumeroControl,
			FechaOperacion      COLLATE DATABASE_DEFAULT FechaOperacion,
			CodigoConcepto      COLLATE DATABASE_DEFAULT CodigoConcepto,
			MontoOperacion,
			PorcentajeRetencion,
			Sustraendo,
			CodOper	            COLLATE DATABASE_DEFAULT CodOper,
			NroUnico,
			CodProv             COLLATE DATABASE_DEFAULT CodProv,
			Descrip             COLLATE DATABASE_DEFAULT Descrip,
			Email               COLLATE DATABASE_DEFAULT Email,
			TipoCxP,
			Signo
		FROM VW_NOM_ISLR_XML_DMX_FE"

        Dim Cmst As New SqlCommand(Query, cnn)

        Try
            Cmst.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Vista VW_ADM_NOM_ISLR_XML_DMX_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns the rows of one period, given as six characters of year then month, from the
    ''' combined view when it exists, otherwise from the administrative view alone. With a CodOper,
    ''' rows with that CodOper or an empty one pass, so payroll rows, whose CodOper is always '',
    ''' are never filtered out.
    ''' </summary>
    Public Function MostrarVista_ISLR(ByRef Periodo_F As String, ByVal CodOper_F As String) As DataTable

        Dim FiltroISLR As String = ""
        If CodOper_F <> "" Then
            FiltroISLR = "AND (ISNULL(CodOper,'')='' OR ISNULL(CodOper,'')IN(@CODOPER)) "
        End If

        Try
            Conexion()
            cmd = New SqlCommand("IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_NOM_ISLR_XML_DMX_FE') 
    SELECT * FROM VW_ADM_NOM_ISLR_XML_DMX_FE WITH (NOLOCK) WHERE (Periodo=@PERIODO) " & FiltroISLR & " 
ELSE 
    SELECT * FROM VW_ADM_ISLR_XML_DMX_FE WITH (NOLOCK) WHERE (Periodo=@PERIODO) " & FiltroISLR)
            ' Both parameters are added even when the filter text is absent; Nothing is sent as an
            ' empty string.
            cmd.Parameters.AddWithValue("@PERIODO", If(Periodo_F, ""))
            cmd.Parameters.AddWithValue("@CODOPER", If(CodOper_F, ""))

            cmd.Connection = cnn

            ' The timeout is in seconds, so 1800 allows thirty minutes.
            Dim pComTime As Integer = 1800
            With cmd
                .CommandType = System.Data.CommandType.Text
                .CommandTimeout = pComTime
            End With

            ' For a SELECT, ExecuteNonQuery returns -1, which converts to True, so the Fill branch
            ' runs. Fill then executes the query again to read the rows.
            If cmd.ExecuteNonQuery Then
                Using dt As New DataTable
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dt)
                        Return dt
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al MostrarVista_ISLR!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try


    End Function

    ''' <summary>
    ''' Returns every row of FullManualXML. It uses the same execute-then-Fill pattern and
    ''' thirty-minute timeout as MostrarVista_ISLR.
    ''' </summary>
    Public Function MostrarManualXML() As DataTable
        Try
            Conexion()
            cmd = New SqlCommand("SELECT * FROM FullManualXML")

            cmd.Connection = cnn

            Dim pComTime As Integer = 1800
            With cmd
                .CommandType = System.Data.CommandType.Text
                .CommandTimeout = pComTime
            End With

            If cmd.ExecuteNonQuery Then
                Using dt As New DataTable
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dt)
                        Return dt
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar FullManualXML!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Copies a nonzero Monto from any SARGORET row with the same CodTaxs into the rows whose
    ''' NroUnico is 2. For example, rows NroUnico 1 Monto 3 and NroUnico 2 Monto 0 for one code
    ''' leave the second at 3. Codes with no nonzero Monto stay at 0, and for them the
    ''' administrative view computes the percentage from the amounts.
    ''' </summary>
    Public Sub ActualizarPorcentajeRetISLR()
        Conexion()
        Dim Query As String = "UPDATE A
                 SET A.Monto = B.Monto
                 FROM SARGORET A
                 INNER JOIN SARGORET B ON A.CodTaxs = B.CodTaxs AND B.Monto<>0 AND A.NroUnico=2"
        Dim Cmst As New SqlCommand(Query, cnn)
        Try
            Cmst.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al actualizar SARGORET ISLR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    'Nomina:
    Public Function MostrarConeXActivaNOM() As DataTable
        ' Returns the FullConexNom row for the current administrative connection string ConxSQL.
        ' There is at most one, since CadConexAdm is the key. Errors show a fixed message without
        ' the exception text.
        Try
            Conexion()
            cmd = New SqlCommand("USE FullEdition 
                                  SELECT * FROM FullConexNom WHERE CadConexAdm=@CADADM")
            cmd.Parameters.AddWithValue("@CADADM", If(ConxSQL, ""))
            cmd.Connection = cnn

            If cmd.ExecuteNonQuery Then
                Using dt As New DataTable
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dt)
                        Return dt
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Error al ejecutar Query Mostrar Conexion Activa!", vbExclamation, "Alerta de comando")
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Renames every row whose DesIstan equals Form27.TextBox1, the same box InsertarRegConexNOM
    ''' stores as DesIstan. The success message appears even when no row matched, since the affected
    ''' count is not checked.
    ''' </summary>
    Public Sub ModificarEmpConexNOM()
        Conexion()
        Dim Query As String = "USE FullEdition
                  Update FullConexNom set Descrip=@DESCRIP where DesIstan=@DESISTAN"
        Dim Cmst As New SqlCommand(Query, cnn)
        Cmst.Parameters.AddWithValue("@DESCRIP", Form27.TextBox5.Text)
        Cmst.Parameters.AddWithValue("@DESISTAN", Form27.TextBox1.Text)

        Try
            Cmst.ExecuteNonQuery()

            MsgBox("Nombre de conexión Modificado")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar Nombre de conexion de nomina", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the settings row for the current ConxSQL; nothing is shown on success.
    ''' </summary>
    Public Sub ResetConexNOM()
        Conexion()
        Dim Query As String = "USE FullEdition
                  DELETE FROM FullConexNom WHERE CadConexAdm=@CADADM"
        Dim Cmst As New SqlCommand(Query, cnn)
        Cmst.Parameters.AddWithValue("@CADADM", If(ConxSQL, ""))

        Try
            Cmst.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al hacer reset a conexión de nomina", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Upserts the settings row keyed by ConxSQL: the existing row is updated, otherwise one is
    ''' inserted. Only connection columns are written; NivelAso, CodNivAso, DescripAso, CodCon and
    ''' TipoNom keep their values on update and stay NULL on insert until ModificarConfigConexNom
    ''' sets them.
    ''' </summary>
    Public Sub InsertarRegConexNOM()
        Conexion()
        Dim Query As String = "USE FullEdition
    MERGE FullConexNom
        USING (SELECT @CADADM AS CadConexAdm) AS SRC ON SRC.CadConexAdm = FullConexNom.CadConexAdm
            WHEN MATCHED THEN
                UPDATE SET 
                        Descrip = @DESCRIP,
                        RIF= @RIF ,
                        DesIstan = @DESISTAN, 
                        DesBD = @DESBD, 
                        Usuario = @USUARIO,
				        Pass = @PASS, 
                        CadConexNom =  @CADNOM,
				        CadConexAdm = @CADADM
            WHEN NOT MATCHED THEN
                INSERT (Descrip,RIF,DesIstan,DesBD,Usuario,Pass,CadConexNom,CadConexAdm) 
				    VALUES (
				        @DESCRIP,
                        @RIF,
                        @DESISTAN,
                        @DESBD,
                        @USUARIO,
                        @PASS,
                        @CADNOM,
                        @CADADM);"
        Dim Cmst As New SqlCommand(Query, cnn)
        Cmst.Parameters.AddWithValue("@CADADM", If(ConxSQL, ""))
        Cmst.Parameters.AddWithValue("@DESCRIP", If(EmpresaN, ""))
        Cmst.Parameters.AddWithValue("@RIF", If(RIFN, ""))
        Cmst.Parameters.AddWithValue("@DESISTAN", Form27.TextBox1.Text)
        Cmst.Parameters.AddWithValue("@DESBD", Form27.TextBox2.Text)
        Cmst.Parameters.AddWithValue("@USUARIO", Form27.TextBox3.Text)
        Cmst.Parameters.AddWithValue("@PASS", Form27.TextBox4.Text)
        ' Built from the same four boxes, e.g. server S, database D, user U and password P give
        ' "Data Source=S; initial catalog = D; user id =U; password =P".
        Cmst.Parameters.AddWithValue("@CADNOM", "Data Source=" + (Form27.TextBox1.Text) + "; initial catalog = " + (Form27.TextBox2.Text) + "; user id =" + (Form27.TextBox3.Text) + "; password =" + (Form27.TextBox4.Text))

        Try
            Cmst.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Insertar Conexión de Nomina", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Stores the chosen level, level code, description, concept and payroll type on the row for
    ''' ConxSQL. If InsertarRegConexNOM has not created that row, the UPDATE changes nothing and no
    ''' error is raised. DesEmp_F lands in DescripAso, a VARCHAR(60) column.
    ''' </summary>
    Public Sub ModificarConfigConexNom(ByRef DesEmp_F As String, ByVal NivlAso_F As String, ByVal CodNivl_F As String, ByVal CodCon_F As String, ByVal TipoNom_F As String)
        Conexion()
        Dim Query As String
        Query = "USE FullEdition
    UPDATE FullConexNom SET 
                        NivelAso=@NIVELASO,
                        CodNivAso=@CODNIVASO,
                        DescripAso=@DESCRIPASO,
                        CodCon=@CODCON,TipoNom=@TIPONOM Where CadConexAdm=@CADADM"

        Dim Cmst As New SqlCommand(Query, cnn)
        Cmst.Parameters.AddWithValue("@NIVELASO", If(NivlAso_F, ""))
        Cmst.Parameters.AddWithValue("@CODNIVASO", If(CodNivl_F, ""))
        Cmst.Parameters.AddWithValue("@DESCRIPASO", If(DesEmp_F, ""))
        Cmst.Parameters.AddWithValue("@CODCON", If(CodCon_F, ""))
        Cmst.Parameters.AddWithValue("@TIPONOM", If(TipoNom_F, ""))
        Cmst.Parameters.AddWithValue("@CADADM", If(ConxSQL, ""))
        Try
            Cmst.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al ModificarConfigConexNom", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Registers the server named in Form27.TextBox1 as a linked server in master. Any existing one
    ''' of that name is dropped first, with 'droplogins' removing its login mappings, so repeated
    ''' calls replace the registration. The login mapping ties the local login of the same name as
    ''' the remote user to the remote credentials, with useself off.
    ''' </summary>
    Public Sub VincularBaseDatos()
        Conexion()
        Dim Query As String = "USE [master]
    IF EXISTS(SELECT * FROM sys.servers WHERE name=@SERVIDOR) 
        BEGIN
            EXEC sp_dropserver @SERVIDOR, 'droplogins';
        END;  
    EXEC master.dbo.sp_addlinkedserver   
        @server = @SERVIDOR,   
        @srvproduct=N'SQL Server' ;  
        EXEC master.dbo.sp_addlinkedsrvlogin   
        @rmtsrvname = @SERVIDOR,  
        @rmtuser = @USUARIO,
        @rmtpassword = @PASS, 
        @locallogin = @USUARIO,   
        @useself = 'False';"
        Dim Cmst As New SqlCommand(Query, cnn)
        Cmst.Parameters.AddWithValue("@SERVIDOR", Form27.TextBox1.Text)
        Cmst.Parameters.AddWithValue("@USUARIO", Form27.TextBox3.Text)
        Cmst.Parameters.AddWithValue("@PASS", Form27.TextBox4.Text)

        Try
            Cmst.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Vincular BaseDatos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Lists payroll types only when the linked server has a SWNOMMSSQL database; otherwise the
    ''' batch returns no result set and no table is filled. TIPONOM pads CODTIP to six digits after
    ''' the prefix, e.g. '12' gives 'SWNOMMSSQL000012'. CrearVista_ISLR_NOM uses a TIPONOM value as
    ''' a database name. Code '999999' is excluded.
    ''' </summary>
    Public Function MostrarTiposNomina() As DataTable
        Try
            Conexion()
            cmd = New SqlCommand("If EXISTS (Select name FROM " & NombreObjetoSQL(Instancia) & ".master.sys.databases where name = 'SWNOMMSSQL')
                                  SELECT 
                                  DESCRIP,'SWNOMMSSQL' + RIGHT('000000' + Ltrim(Rtrim(CODTIP)),6) TIPONOM,CODTIP 
                                  FROM " & NombreObjetoSQL(Instancia) & ".SWNOMMSSQL.dbo.swnomtip WHERE CODTIP <> '999999'")
            cmd.Connection = cnn

            If cmd.ExecuteNonQuery Then
                Using dt As New DataTable
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dt)
                        Return dt
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al MostrarTiposNomina!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Only concepts with IMPDET='S' are listed. DESCRIP joins code, two spaces and description for
    ''' display, while CODCON stays available as the bare code.
    ''' </summary>
    Public Function MostrarConceptos() As DataTable
        Try
            Conexion()
            cmd = New SqlCommand("SELECT CODCON,CONVERT(VARCHAR(10),CODCON,10) + '  ' + DESCRIP DESCRIP FROM " & NombreObjetoSQL(Instancia) & ".SWNOMMSSQL.dbo.swnomcon WHERE IMPDET='S'")
            cmd.Connection = cnn

            If cmd.ExecuteNonQuery Then
                Using dt As New DataTable
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dt)
                        Return dt
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al MostrarConceptos!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns one row per level enabled in SWNOMPAR, with codes '1' to '5' and the level name. The
    ''' Tabla column names the table holding that level's entries and is the value
    ''' CrearVista_ISLR_NOM matches.
    ''' </summary>
    Public Function MostrarNivelesNom() As DataTable
        Try
            Conexion()
            Dim Query As String
            Query = "SET DATEFORMAT YMD;
        SELECT '1' CodNivl,NOMNIV1 Niveles,'SWNOMSUC' Tabla FROM " & NombreObjetoSQL(Instancia) & ".SWNOMMSSQL.dbo.SWNOMPAR WHERE SUCURSAL=1 
    UNION ALL
        SELECT '2' CodNivl,NOMNIV2 Niveles,'SWNOMDIR' Tabla FROM " & NombreObjetoSQL(Instancia) & ".SWNOMMSSQL.dbo.SWNOMPAR WHERE DIRECCION=1
    UNION ALL
        SELECT '3' CodNivl,NOMNIV3 Niveles,'SWNOMVIP' Tabla FROM " & NombreObjetoSQL(Instancia) & ".SWNOMMSSQL.dbo.SWNOMPAR WHERE VICEPRE=1
    UNION ALL
        SELECT '4' CodNivl,NOMNIV4 Niveles,'SWNOMGER' Tabla FROM " & NombreObjetoSQL(Instancia) & ".SWNOMMSSQL.dbo.SWNOMPAR WHERE GERENCIAS=1
    UNION ALL
        SELECT '5' CodNivl,NOMNIV5 Niveles,'SWNOMDEP' Tabla FROM " & NombreObjetoSQL(Instancia) & ".SWNOMMSSQL.dbo.SWNOMPAR WHERE DEPARTAMENTOS=1"
            cmd = New SqlCommand(Query)
            cmd.Connection = cnn

            If cmd.ExecuteNonQuery Then
                Using dt As New DataTable
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dt)
                        Return dt
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al MostrarNivelesNom!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole level table Tabla_F from SWNOMMSSQL on Instancia_F. Both names are
    ''' bracketed, so each is taken only as an identifier.
    ''' </summary>
    Public Function MostrarDetalleNivelesNom(ByVal Instancia_F As String, ByVal Tabla_F As String) As DataTable
        Try
            Conexion()
            cmd = New SqlCommand("SELECT * FROM " & NombreObjetoSQL(Instancia_F) & ".SWNOMMSSQL.dbo." & NombreObjetoSQL(Tabla_F))
            cmd.Connection = cnn

            If cmd.ExecuteNonQuery Then
                Using dt As New DataTable
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dt)
                        Return dt
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al MostrarDetalleNivelesNom!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns an empty string on success or an error text, so callers test for "". DELETE empties
    ''' the table but, as usual in SQL Server, does not reset the NroUnico identity.
    ''' </summary>
    Public Function BorrarFormatoManualXML() As String
        Conexion()
        Dim Query As String
        Query = "DELETE FROM FullManualXML;"
        Dim Cmst As New SqlCommand(Query, cnn)
        Try
            Cmst.ExecuteNonQuery()
            BorrarFormatoManualXML = ""
        Catch ex As Exception
            BorrarFormatoManualXML = "Error eliminando registros" + vbCrLf + ex.Message
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Inserts one row per grid row, reading cells by column name, so the grid must have all eight
    ''' named columns. One command is reused, with Parameters.Clear before each row. Without a
    ''' transaction, rows inserted before a failure stay, and the error text is returned.
    ''' Convert.ToString turns empty cells into ""; a DBNull amount fails in Convert.ToDecimal and
    ''' stops the loop.
    ''' </summary>
    Public Function GuardarFormatoManualXML(ByRef DGV As DataGridView) As String
        Conexion()
        Dim Query As String = ""
        Query = "SET DATEFORMAT YMD;
    INSERT INTO FullManualXML(RifRetenido,NumeroFactura,NumeroControl,CodigoConcepto,MontoOperacion,PorcentajeRetencion,Sustraendo,EsEmpleado) 
				      VALUES (@IDFISCAL,@NROFACT,@NROCONTROL,@CODRETEN,@MONTO,@PORCEN,@SUSTRA,@ESEMPL);"

        Dim Cmst As New SqlCommand(Query, cnn)

        Try
            For ih As Integer = 0 To DGV.Rows.Count - 1
                Dim Fila = DGV.Rows(ih)

                Cmst.Parameters.Clear()
                Cmst.Parameters.AddWithValue("@IDFISCAL", Convert.ToString(Fila.Cells("RifRetenido").Value))
                Cmst.Parameters.AddWithValue("@NROFACT", Convert.ToString(Fila.Cells("NumeroFactura").Value))
                Cmst.Parameters.AddWithValue("@NROCONTROL", Convert.ToString(Fila.Cells("NumeroControl").Value))

                Cmst.Parameters.AddWithValue("@CODRETEN", Convert.ToString(Fila.Cells("CodigoConcepto").Value))

                Cmst.Parameters.AddWithValue("@MONTO", Convert.ToDecimal(Fila.Cells("MontoOperacion").Value))
                Cmst.Parameters.AddWithValue("@PORCEN", Convert.ToDecimal(Fila.Cells("PorcentajeRetencion").Value))

                Cmst.Parameters.AddWithValue("@SUSTRA", Convert.ToDecimal(Fila.Cells("Sustraendo").Value))
                Cmst.Parameters.AddWithValue("@ESEMPL", Convert.ToString(Fila.Cells("EsEmpleado").Value))
                Cmst.ExecuteNonQuery()
            Next
            GuardarFormatoManualXML = ""
        Catch ex As Exception
            GuardarFormatoManualXML = "Error guardando registros" + vbCrLf + ex.Message
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Quotes an identifier in brackets and doubles any closing bracket, e.g. a]b gives [a]]b];
    ''' Nothing gives [].
    ''' </summary>
    Private Function NombreObjetoSQL(ByVal Nombre As String) As String
        Return "[" & If(Nombre, "").Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Doubles single quotes for text placed inside a '...' literal, e.g. a'b gives a''b; Nothing
    ''' gives an empty string.
    ''' </summary>
    Private Function TextoLiteralSQL(ByVal Valor As String) As String
        Return If(Valor, "").Replace("'", "''")
    End Function
End Module
