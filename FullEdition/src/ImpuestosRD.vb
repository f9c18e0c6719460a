Imports FullEdition.Ventas
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Xml.XPath
Imports System.Xml.XPath.XPathExpression
''' <summary>
''' This module builds, drops and reads the SQL Server views behind the 606, 607 and 608 reports,
''' and seeds tax and operation codes. Each routine reports SQL errors in a message box instead of
''' raising them, so a caller cannot tell a failed step from one that succeeded.
''' </summary>
Module ImpuestosRD
    ''' <summary>
    ''' Public fields of a Module are process-wide state with one value each. The single As String
    ''' after Tipo607Adm also types Formato, so both are strings that start as Nothing.
    ''' </summary>
    Public Formato, Tipo607Adm As String
    ''' <summary>
    ''' One As clause covers every name in the list, so RNC, RNC_MOD and IDFISCAL are all String. As
    ''' module members they can be used across the project without qualifying the module name.
    ''' </summary>
    Public RNC, RNC_MOD, IDFISCAL As String

#Region "Funciones Modulo Facturacion Electronica"
    ''' <summary>
    ''' This routine neither drops the existing view nor builds the payments view that both variants
    ''' join, so BorrarVista_Formato_606 and CrearVista_Pagos_Formato_606 have to run before it.
    ''' When the CREATE fails anyway, the error stops at a message box and the seed call in the
    ''' chosen branch still runs.
    ''' </summary>
    Public Sub CrearVista_Formato_606()
        ' CInt raises on a non-numeric IdVersion outside any Try, and in that case nothing is
        ' saved or created.
        Dim VerSaint As Integer = CInt(VerCampoSACONF("IdVersion"))
        ' The test below is a strict less-than, so a VerSaint of exactly 9000306 already takes the
        ' TipoTraE branch, and 9000305 is the last version on the CodOper branch.
        Dim VersionConGrupoFacturas As Integer = 9000306
        ' The version is saved to settings before either branch because InsertarTiposOperacion
        ' reads My.Settings.VerSaint to choose its script. Moving this line below the calls would
        ' seed codes for the previously stored version.
        My.Settings.VerSaint = VerSaint : My.Settings.Save()
        ' Below 9000306, the purchase type comes from CodOper and SAOPER. From 9000306 on, it
        ' comes from TipoTraE. Both subs create the same view name, so only one form exists at a
        ' time.
        If VerSaint < VersionConGrupoFacturas Then
            ' This variant joins SAOPER with INNER JOIN. A view reads its tables each time it is
            ' queried, so the codes merged by the next call still count for this view even though
            ' they are added after the CREATE.
            CrearVista_Formato_606_1()
            ' With a version below 9000306, and so below 9000601, InsertarTiposOperacion always
            ' takes sql1 here. It seeds codes 01 to 11 and 99 along with the ISR codes.
            InsertarTiposOperacion()
        Else
            ' This variant has no SAOPER join, so purchases stay in the view whatever their
            ' CodOper. TipoTraE alone decides TipoCompra and the row filter.
            CrearVista_Formato_606_2()
            ' The seed call sits in both branches and runs even when the CREATE VIEW above only
            ' showed an error.
            InsertarTiposOperacion()
        End If
    End Sub
    ''' <summary>
    ''' Creates the CodOper-based form of VW_ADM_606_SOLDANEX_FE. SQL Server checks that the objects
    ''' a view names exist when it creates the view, so VW_ADM_606_PAGOS_FAC_SOLDANEX_FE from
    ''' CrearVista_Pagos_Formato_606 has to exist first, or this CREATE fails into the message box.
    ''' </summary>
    Public Sub CrearVista_Formato_606_1()
        ' Conexion runs outside the Try. An exception it throws goes to the caller instead of the
        ' message box, and the Finally that closes cnn is never entered.
        Conexion()
        ' In the view, RNC strips the dashes from the supplier's ID3 and keeps its last 11
        ' characters, and TipoProv is '1' when the dash-free text is 9 characters long. For
        ' example, '1-01-23456-7' becomes '101234567', length 9, so TipoProv is '1'. A purchase
        ' with no SAPROV row has a NULL ID3, so RNC is NULL and TipoProv falls to '2', because
        ' LEN(NULL)=9 is not true.
        Dim sql As String
        ' CREATE VIEW fails if the view already exists, so BorrarVista_Formato_606 has to run
        ' first. The error is only shown, never raised. WITH ENCRYPTION hides the stored
        ' definition, so this text is the only place to change it.
        sql = "CREATE VIEW [dbo].[VW_ADM_606_SOLDANEX_FE] WITH ENCRYPTION AS
	SELECT
		RIGHT(REPLACE(B.ID3, '-', ''), 11) RNC,
		IIF(LEN(REPLACE(B.ID3, '-', ''))=9, '1', '2') TipoProv,
		A.CodOper +'-'+ B.Descrip TipoCompra,
		A.NumeroD NCF,
		IIF(A.TipoCom='I', ISNULL(A.NumeroN,''), '') NFC_Modificado,
		FORMAT(A.FechaE,'yyyyMM') PeriodoFechaF,
		FORMAT(A.FechaE,'dd') DiaFechaF,
		ISNULL(FORMAT(CASE 
			WHEN PAG.FechaP IS NOT NULL AND RISR.FechaE IS NULL AND RITBIS.FechaE IS NULL THEN PAG.FechaP
			WHEN PAG.FechaP IS NULL AND RISR.FechaE IS NOT NULL AND RITBIS.FechaE IS NULL THEN RISR.FechaE
			WHEN PAG.FechaP IS NULL AND RISR.FechaE IS NULL AND RITBIS.FechaE IS NOT NULL THEN RITBIS.FechaE
		ELSE PAG.FechaP	END,'yyyyMM'),'') PeriodoFechaP,	
		ISNULL(FORMAT(CASE 
			WHEN PAG.FechaP IS NOT NULL AND RISR.FechaE IS NULL AND RITBIS.FechaE IS NULL THEN PAG.FechaP
			WHEN PAG.FechaP IS NULL AND RISR.FechaE IS NOT NULL AND RITBIS.FechaE IS NULL THEN RISR.FechaE
			WHEN PAG.FechaP IS NULL AND RISR.FechaE IS NULL AND RITBIS.FechaE IS NOT NULL THEN RITBIS.FechaE
		ELSE PAG.FechaP	END,'dd'),'') DiaFechaP,			
		-------------------------------------COMIENZA SERVICIOS---------------------------------------------------------
			IIF(A.TotalSrv>0, ISNULL((SELECT SUM(T.TotalItem) FROM SAITEMCOM T WITH (NOLOCK) 
											  WHERE (T.EsServ=1) AND 
													(T.NroLineaC=0) AND
													(T.CodProv=A.CodProv) AND 
													(T.TipoCom=A.TipoCom) AND 
													(T.CodSucu=A.CodSucu) AND 
													(T.NumeroD=A.NumeroD))-
				(SELECT  SUM(T.TotalItem) FROM SAITEMCOM T WITH (NOLOCK) 
				 WHERE  (T.EsServ=1) AND 
						(T.CodProv=A.CodProv) AND 
						(T.TipoCom=A.TipoCom) AND 
						(T.CodSucu=A.CodSucu) AND
						(T.NumeroD=A.NumeroD))*((((A.Descto1+A.Descto2)*100)/IIF(A.Monto=0, 1, A.Monto)/100)),0), 0) Total_Servicios,
		-------------------------------------COMIENZA PRODUCTOS---------------------------------------------------------
			IIF(A.TotalPrd>0, ISNULL((SELECT SUM(T.TotalItem) FROM SAITEMCOM T WITH (NOLOCK) 
											  WHERE (T.EsServ=0) AND 
													(T.NroLineaC=0) AND
													(T.CodProv=A.CodProv) AND 
													(T.TipoCom=A.TipoCom) AND 
													(T.CodSucu=A.CodSucu) AND 
													(T.NumeroD=A.NumeroD))-
			(SELECT SUM(T.TotalItem) FROM SAITEMCOM T WITH (NOLOCK) 
			 WHERE  (T.EsServ=0) AND 
					(T.CodProv=A.CodProv) AND 
					(T.TipoCom=A.TipoCom) AND 
					(T.CodSucu=A.CodSucu) AND
					(T.NumeroD=A.NumeroD))*((((A.Descto1+A.Descto2)*100)/IIF(A.Monto=0, 1, A.Monto)/100)),0),0) Total_Productos,
		--------------------------------------------------------------------------------------------------------------------------
		A.Monto-(A.Descto1+Descto2) Total_Compra,
		IIF(A.MtoTax>0, ISNULL((SELECT SUM(T.Monto) FROM SATAXCOM T WITH (NOLOCK) 
										WHERE	(T.CodTaxs LIKE 'IT%' OR T.CodTaxs LIKE 'I__SC') AND 
												(T.CodProv=A.CodProv) AND 
												(T.TipoCom=A.TipoCom) AND 
												(T.CodSucu=A.CodSucu) AND
												(T.NumeroD=A.NumeroD)),0), 0) Total_ITBIS, 
		-------------------------------------RETENCION ITBIS---------------------------------------------------------------------
		ISNULL(RITBIS.MontoITBIS,0) Ret_ITBIS,
		0 RetItbis_349,
		----------------------------------------------ITBIS---------------------------------------------------------------------
		IIF(A.MtoTax>0, ISNULL((SELECT SUM(T.Monto) FROM SATAXCOM T WITH (NOLOCK) 
										WHERE	(T.CodTaxs LIKE 'IT__C' OR T.CodTaxs LIKE 'I__SC') AND 
												(T.CodProv=A.CodProv) AND 
												(T.TipoCom=A.TipoCom) AND 
												(T.CodSucu=A.CodSucu) AND 
												(T.NumeroD=A.NumeroD)),0), 0) Itbis_Costo, 
		IIF(A.MtoTax>0, ISNULL((SELECT SUM(T.Monto) FROM SATAXCOM T WITH (NOLOCK) 
										WHERE	(T.CodTaxs LIKE 'IT%' OR T.CodTaxs LIKE 'I__SC') AND 
												(T.CodProv=A.CodProv) AND 
												(T.TipoCom=A.TipoCom) AND 
												(T.CodSucu=A.CodSucu) AND 
												(T.NumeroD=A.NumeroD)),0), 0) -
		IIF(A.MtoTax>0, ISNULL((SELECT SUM(T.Monto) FROM SATAXCOM T WITH (NOLOCK) 
										WHERE	(T.CodTaxs LIKE 'IT__C' OR T.CodTaxs LIKE 'I__SC') AND 
												(T.CodProv=A.CodProv) AND 
												(T.TipoCom=A.TipoCom) AND 
												(T.CodSucu=A.CodSucu) AND 
												(T.NumeroD=A.NumeroD)),0), 0) Itbis_Adelantado,
		'' Itbis_Percibido,
		----------------------------------------------ISLR---------------------------------------------------------------------
		ISNULL(RISR.DesRetISR,'') TipoISR,
		ISNULL(RISR.MontoISR,0) Retencion_Renta,
		'' ISLRPercibido,
		----------------------------------------------IMPUESTOS---------------------------------------------------------------------
		IIF(A.MtoTax>0, ISNULL((SELECT SUM(T.Monto) FROM  SATAXCOM T WITH (NOLOCK) 
										WHERE	(T.CodTaxs='ISC') AND 
												(T.CodProv=A.CodProv) AND 
												(T.TipoCom=A.TipoCom) AND 
												(T.CodSucu=A.CodSucu) AND 
												(T.NumeroD=A.NumeroD)),0), 0) Monto_ISC, 
		IIF(A.MtoTax>0, ISNULL((SELECT SUM(T.Monto) FROM  SATAXCOM T WITH (NOLOCK) 
										WHERE	(T.CodTaxs='CDT') AND 
												(T.CodProv=A.CodProv) AND 
												(T.TipoCom=A.TipoCom) AND 
												(T.CodSucu=A.CodSucu) AND 
												(T.NumeroD=A.NumeroD)),0), 0) Monto_CDT, 
		A.Fletes Propina,
		----------------------------------------------FORMAS DE PAGO---------------------------------------------------------------------
		ISNULL(PAG.FormPago,'') Forma_Pago,
		---------------------------------------------------------------------------------------------------------------------------------
		A.FechaE,
		RISR.FechaE FechaISR,
		RITBIS.FechaE FechaITBIS,
		FORMAT(A.FechaE,'yyyyMM') Periodo,
		A.Descrip,A.Telef,
		ISNULL(A.Direc1,'')+ISNULL(A.Direc2,'') Direccion,
		IIF(A.TipoCom='H',1,-1) Signo,
		A.NroUnico,A.FEC_Sync,
        A.NumeroD,
        A.TipoCom,
        A.CodProv,
        B.Email,
        1 EsValidoRNC,
        1 EsValidoNCF
	FROM SACOMP A
    LEFT  JOIN SAPROV B ON B.CodProv=A.CodProv
	---------------------------------------------------------------------------------------------------------------
	INNER JOIN SAOPER C	ON A.CodOper=C.CodOper
	---------------------------RETENCION ISLR----------------------------------------------------------------------
	LEFT JOIN (SELECT
					FAC.NumeroD,
					FAC.CodProv,
					MAX(RET.CodOper) CodOper,
					MAX(RET.CodRete) CodRete,
					MAX(ISNULL(SUBSTRING(ISNULL(RET.CodOper,''),1,2) +' - '+ OPE.Descrip,'')) DesRetISR,
					MAX(CAST(FLOOR(CAST(RET.FechaE AS FLOAT)) AS DATETIME)) FechaE,
					MAX(FORMAT(CAST(FLOOR(CAST(RET.FechaE AS FLOAT)) AS DATETIME),'yyyyMM')) PeriodoISR,
					MAX(FORMAT(CAST(FLOOR(CAST(RET.FechaE AS FLOAT)) AS DATETIME),'dd')) DiaRetISR,
					SUM(RET.Monto) MontoISR
				FROM SAACXP FAC 
					INNER JOIN SAPAGCXP RET ON FAC.NroUnico=RET.NroRegi
					LEFT JOIN  SAOPER   OPE ON OPE.CodOper=RET.CodOper
				WHERE RET.EsReten=1 AND ISNULL(CodRete,'')<>'' --AND RET.TipoCxP=21 AND
				GROUP BY FAC.NumeroD,FAC.CodProv
				) RISR 
				ON (RISR.NumeroD=A.NumeroD) AND (RISR.CodProv=A.CodProv) 
	---------------------------RETENCION ITBIS----------------------------------------------------------------------
	LEFT JOIN (SELECT
					FAC.NumeroD,
					FAC.CodProv,
					RET.CodOper,
					RET.CodRete,
					RET.Descrip  DesRetITBIS,
					MAX(CAST(FLOOR(CAST(RET.FechaE AS FLOAT)) AS DATETIME)) FechaE,
					MAX(FORMAT(CAST(FLOOR(CAST(RET.FechaE AS FLOAT)) AS DATETIME),'yyyyMM')) PeriodoITBIS,
					MAX(FORMAT(CAST(FLOOR(CAST(RET.FechaE AS FLOAT)) AS DATETIME),'dd')) DiaRetITBIS,
					SUM(RET.Monto) MontoITBIS
				FROM SAACXP FAC 
					INNER JOIN SAPAGCXP RET ON FAC.NroUnico=RET.NroRegi
				WHERE RET.EsReten=1 AND ISNULL(CodRete,'')=''
				GROUP BY FAC.NumeroD,FAC.CodProv,RET.CodOper,RET.CodRete,RET.Descrip
				) RITBIS 
				ON (RITBIS.NumeroD=A.NumeroD) AND (RITBIS.CodProv=A.CodProv)
	---------------------------PAGOS FACTURAS----------------------------------------------------------------------
	LEFT JOIN VW_ADM_606_PAGOS_FAC_SOLDANEX_FE PAG ON PAG.NumeroD=A.NumeroD AND PAG.TipoCom=A.TipoCom AND PAG.CodProv=A.CodProv
	------------------------------------------------------------------------------------------------------------------------------	
	WHERE (A.CodOper <> '99') AND (A.TipoCom IN('H','I')) AND (A.NumeroD LIKE'B%' OR A.NumeroD LIKE'E%');"
        ' In the view built here, Total_Servicios and Total_Productos take the NroLineaC=0 lines
        ' of each kind. From that they subtract all lines of that kind times the discount share
        ' (Descto1+Descto2)/Monto. For example, service lines of 1000, discounts of 100 and a
        ' Monto of 2000 give 100*100/2000/100 = 0.05, and 1000 - 1000*0.05 = 950. A Monto of 0 is
        ' divided as 1. A non-positive TotalSrv or TotalPrd, or no matching lines, gives 0.
        Dim cmd As New SqlCommand(sql, cnn)

        ' Total_ITBIS sums SATAXCOM codes LIKE 'IT%' or 'I__SC', Itbis_Costo sums those LIKE
        ' 'IT__C' or 'I__SC', and Itbis_Adelantado is the difference. With the codes from
        ' InsertarImpuestos_ITBIS, 180 under ITBIS plus 36 under IT18C gives Total_ITBIS 216,
        ' Itbis_Costo 36 and Itbis_Adelantado 180. I18SC amounts land in both sums and cancel out,
        ' and ISC and CDT fall outside all three. Every tax column is 0 when the purchase's MtoTax
        ' is not positive.
        Try
            ' PeriodoFechaP and DiaFechaP use a single source only when exactly one of these is
            ' present: the payment date, the ISR retention date or the ITBIS retention date. With
            ' two or more present, or none, the CASE falls to PAG.FechaP. So a purchase with both
            ' retentions but no payment gets '' in both columns, while one with a payment and a
            ' retention shows the payment's month and day.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' In this variant TipoCompra joins the purchase's CodOper, '-', and Descrip from alias
            ' B, which is SAPROV. With no SAPROV row that Descrip is NULL, and so is TipoCompra
            ' under default settings. SAOPER, alias C, only filters: purchases whose CodOper has
            ' no SAOPER row never reach the view.
            MessageBox.Show(ex.Message, "Error al CrearVista_Formato_606", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' In the view, Signo is 1 for TipoCom 'H' and -1 for 'I', the only two kinds the WHERE
            ' lets through. Propina is copied from Fletes, and EsValidoRNC and EsValidoNCF are the
            ' constant 1.
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Creates the TipoTraE-based form under the same view name. It has the same prerequisites as
    ''' CrearVista_Formato_606_1: the payments view must exist and the 606 view name must be free,
    ''' or CREATE VIEW fails into the message box.
    ''' </summary>
    Public Sub CrearVista_Formato_606_2()
        ' Conexion sits outside the Try here too, so a connection error reaches
        ' CrearVista_Formato_606 as an exception rather than a message.
        Conexion()
        ' TipoCompra zero-pads TipoTraE 1 to 9 to two digits and leaves 10 and 11 as they are. So
        ' TipoTraE 3 gives '03-ARRENDAMIENTOS' and 11 gives '11-GASTOS DE SEGUROS'. Any other
        ' value, NULL included, yields 'NO APLICA'. The label for 2 ends in a space, so an exact
        ' text comparison against it has to keep that space.
        Dim sql As String
        ' This view has the same columns and joins as CrearVista_Formato_606_1 except for
        ' TipoCompra and the WHERE. Both have to stay aligned, because MostrarVista_6062 lists
        ' these columns by position.
        sql = "CREATE VIEW [dbo].[VW_ADM_606_SOLDANEX_FE] WITH ENCRYPTION AS
	SELECT
		RIGHT(REPLACE(B.ID3, '-', ''), 11) RNC,
		IIF(LEN(REPLACE(B.ID3, '-', ''))=9, '1', '2') TipoProv,
		CASE 
			WHEN A.TipoTraE=1  THEN '0'+CONVERT(VARCHAR, TipoTraE)+'-GASTOS DE PERSONAL'
			WHEN A.TipoTraE=2  THEN '0'+CONVERT(VARCHAR, TipoTraE)+'-GASTOS POR TRABAJOS, SUMINISTROS Y SERVICIOS '
			WHEN A.TipoTraE=3  THEN '0'+CONVERT(VARCHAR, TipoTraE)+'-ARRENDAMIENTOS'
			WHEN A.TipoTraE=4  THEN '0'+CONVERT(VARCHAR, TipoTraE)+'-GASTOS DE ACTIVOS FIJO'
			WHEN A.TipoTraE=5  THEN '0'+CONVERT(VARCHAR, TipoTraE)+'-GASTOS DE REPRESENTACIÓN'
			WHEN A.TipoTraE=6  THEN '0'+CONVERT(VARCHAR, TipoTraE)+'-OTRAS DEDUCCIONES ADMITIDAS'
			WHEN A.TipoTraE=7  THEN '0'+CONVERT(VARCHAR, TipoTraE)+'-GASTOS FINANCIEROS'
			WHEN A.TipoTraE=8  THEN '0'+CONVERT(VARCHAR, TipoTraE)+'-GASTOS EXTRAORDINARIOS'
			WHEN A.TipoTraE=9  THEN '0'+CONVERT(VARCHAR, TipoTraE)+'-COMPRAS Y GASTOS DEL COSTO DE VENTA'
			WHEN A.TipoTraE=10 THEN     CONVERT(VARCHAR, TipoTraE)+'-ADQUISICIONES DE ACTIVOS'
			WHEN A.TipoTraE=11 THEN     CONVERT(VARCHAR, TipoTraE)+'-GASTOS DE SEGUROS'
		ELSE 'NO APLICA' END TipoCompra,
		A.NumeroD NCF,
		IIF(A.TipoCom='I', ISNULL(A.NumeroN,''), '') NFC_Modificado,
		FORMAT(A.FechaE,'yyyyMM') PeriodoFechaF,
		FORMAT(A.FechaE,'dd') DiaFechaF,
		ISNULL(FORMAT(CASE 
			WHEN PAG.FechaP IS NOT NULL AND RISR.FechaE IS NULL AND RITBIS.FechaE IS NULL THEN PAG.FechaP
			WHEN PAG.FechaP IS NULL AND RISR.FechaE IS NOT NULL AND RITBIS.FechaE IS NULL THEN RISR.FechaE
			WHEN PAG.FechaP IS NULL AND RISR.FechaE IS NULL AND RITBIS.FechaE IS NOT NULL THEN RITBIS.FechaE
		ELSE PAG.FechaP	END,'yyyyMM'),'') PeriodoFechaP,	
		ISNULL(FORMAT(CASE 
			WHEN PAG.FechaP IS NOT NULL AND RISR.FechaE IS NULL AND RITBIS.FechaE IS NULL THEN PAG.FechaP
			WHEN PAG.FechaP IS NULL AND RISR.FechaE IS NOT NULL AND RITBIS.FechaE IS NULL THEN RISR.FechaE
			WHEN PAG.FechaP IS NULL AND RISR.FechaE IS NULL AND RITBIS.FechaE IS NOT NULL THEN RITBIS.FechaE
		ELSE PAG.FechaP	END,'dd'),'') DiaFechaP,			
		-------------------------------------COMIENZA SERVICIOS---------------------------------------------------------
			IIF(A.TotalSrv>0, ISNULL((SELECT SUM(T.TotalItem) FROM SAITEMCOM T WITH (NOLOCK) 
											  WHERE (T.EsServ=1) AND 
													(T.NroLineaC=0) AND
													(T.CodProv=A.CodProv) AND 
													(T.TipoCom=A.TipoCom) AND 
													(T.CodSucu=A.CodSucu) AND 
													(T.NumeroD=A.NumeroD))-
				(SELECT  SUM(T.TotalItem) FROM SAITEMCOM T WITH (NOLOCK) 
				 WHERE  (T.EsServ=1) AND 
						(T.CodProv=A.CodProv) AND 
						(T.TipoCom=A.TipoCom) AND 
						(T.CodSucu=A.CodSucu) AND
						(T.NumeroD=A.NumeroD))*((((A.Descto1+A.Descto2)*100)/IIF(A.Monto=0, 1, A.Monto)/100)),0), 0) Total_Servicios,
		-------------------------------------COMIENZA PRODUCTOS---------------------------------------------------------
			IIF(A.TotalPrd>0, ISNULL((SELECT SUM(T.TotalItem) FROM SAITEMCOM T WITH (NOLOCK) 
											  WHERE (T.EsServ=0) AND 
													(T.NroLineaC=0) AND
													(T.CodProv=A.CodProv) AND 
													(T.TipoCom=A.TipoCom) AND 
													(T.CodSucu=A.CodSucu) AND 
													(T.NumeroD=A.NumeroD))-
			(SELECT SUM(T.TotalItem) FROM SAITEMCOM T WITH (NOLOCK) 
			 WHERE  (T.EsServ=0) AND 
					(T.CodProv=A.CodProv) AND 
					(T.TipoCom=A.TipoCom) AND 
					(T.CodSucu=A.CodSucu) AND
					(T.NumeroD=A.NumeroD))*((((A.Descto1+A.Descto2)*100)/IIF(A.Monto=0, 1, A.Monto)/100)),0),0) Total_Productos,
		--------------------------------------------------------------------------------------------------------------------------
		A.Monto-(A.Descto1+Descto2) Total_Compra,
		IIF(A.MtoTax>0, ISNULL((SELECT SUM(T.Monto) FROM SATAXCOM T WITH (NOLOCK) 
										WHERE	(T.CodTaxs LIKE 'IT%' OR T.CodTaxs LIKE 'I__SC') AND 
												(T.CodProv=A.CodProv) AND 
												(T.TipoCom=A.TipoCom) AND 
												(T.CodSucu=A.CodSucu) AND
												(T.NumeroD=A.NumeroD)),0), 0) Total_ITBIS, 
		-------------------------------------RETENCION ITBIS---------------------------------------------------------------------
		ISNULL(RITBIS.MontoITBIS,0) Ret_ITBIS,
		0 RetItbis_349,
		----------------------------------------------ITBIS---------------------------------------------------------------------
		IIF(A.MtoTax>0, ISNULL((SELECT SUM(T.Monto) FROM SATAXCOM T WITH (NOLOCK) 
										WHERE	(T.CodTaxs LIKE 'IT__C' OR T.CodTaxs LIKE 'I__SC') AND 
												(T.CodProv=A.CodProv) AND 
												(T.TipoCom=A.TipoCom) AND 
												(T.CodSucu=A.CodSucu) AND 
												(T.NumeroD=A.NumeroD)),0), 0) Itbis_Costo, 
		IIF(A.MtoTax>0, ISNULL((SELECT SUM(T.Monto) FROM SATAXCOM T WITH (NOLOCK) 
										WHERE	(T.CodTaxs LIKE 'IT%' OR T.CodTaxs LIKE 'I__SC') AND 
												(T.CodProv=A.CodProv) AND 
												(T.TipoCom=A.TipoCom) AND 
												(T.CodSucu=A.CodSucu) AND 
												(T.NumeroD=A.NumeroD)),0), 0) -
		IIF(A.MtoTax>0, ISNULL((SELECT SUM(T.Monto) FROM SATAXCOM T WITH (NOLOCK) 
										WHERE	(T.CodTaxs LIKE 'IT__C' OR T.CodTaxs LIKE 'I__SC') AND 
												(T.CodProv=A.CodProv) AND 
												(T.TipoCom=A.TipoCom) AND 
												(T.CodSucu=A.CodSucu) AND 
												(T.NumeroD=A.NumeroD)),0), 0) Itbis_Adelantado,
		'' Itbis_Percibido,
		----------------------------------------------ISLR--------------------------------------------------------------------------
		ISNULL(RISR.DesRetISR,'') TipoISR,
		ISNULL(RISR.MontoISR,0) Retencion_Renta,
		'' ISLRPercibido,
		----------------------------------------------IMPUESTOS---------------------------------------------------------------------
		IIF(A.MtoTax>0, ISNULL((SELECT SUM(T.Monto) FROM  SATAXCOM T WITH (NOLOCK) 
										WHERE	(T.CodTaxs='ISC') AND 
												(T.CodProv=A.CodProv) AND 
												(T.TipoCom=A.TipoCom) AND 
												(T.CodSucu=A.CodSucu) AND 
												(T.NumeroD=A.NumeroD)),0), 0) Monto_ISC, 
		IIF(A.MtoTax>0, ISNULL((SELECT SUM(T.Monto) FROM  SATAXCOM T WITH (NOLOCK) 
										WHERE	(T.CodTaxs='CDT') AND 
												(T.CodProv=A.CodProv) AND 
												(T.TipoCom=A.TipoCom) AND 
												(T.CodSucu=A.CodSucu) AND 
												(T.NumeroD=A.NumeroD)),0), 0) Monto_CDT, 
		A.Fletes Propina,
		----------------------------------------------FORMAS DE PAGO---------------------------------------------------------------------
		ISNULL(PAG.FormPago,'') Forma_Pago,
		---------------------------------------------------------------------------------------------------------------------------------
		A.FechaE,
		RISR.FechaE FechaISR,
		RITBIS.FechaE FechaITBIS,
		FORMAT(A.FechaE,'yyyyMM') Periodo,
		A.Descrip,A.Telef,
		ISNULL(A.Direc1,'')+ISNULL(A.Direc2,'') Direccion,
        IIF(A.TipoCom='H',1,-1) Signo,
		A.NroUnico,A.FEC_Sync,
        A.NumeroD,
        A.TipoCom,
        A.CodProv,
        B.Email,
        1 EsValidoRNC,
        1 EsValidoNCF
	FROM SACOMP A
    LEFT JOIN SAPROV B ON B.CodProv=A.CodProv
	---------------------------RETENCION ISLR----------------------------------------------------------------------
	LEFT JOIN (SELECT
					FAC.NumeroD,
					FAC.CodProv,
					MAX(RET.CodOper) CodOper,
					MAX(RET.CodRete) CodRete,
					MAX(ISNULL(SUBSTRING(ISNULL(RET.CodOper,''),1,2) +' - '+ OPE.Descrip,'')) DesRetISR,
					MAX(CAST(FLOOR(CAST(RET.FechaE AS FLOAT)) AS DATETIME)) FechaE,
					MAX(FORMAT(CAST(FLOOR(CAST(RET.FechaE AS FLOAT)) AS DATETIME),'yyyyMM')) PeriodoISR,
					MAX(FORMAT(CAST(FLOOR(CAST(RET.FechaE AS FLOAT)) AS DATETIME),'dd')) DiaRetISR,
					SUM(RET.Monto) MontoISR
				FROM SAACXP FAC 
					INNER JOIN SAPAGCXP RET ON FAC.NroUnico=RET.NroRegi
					LEFT JOIN  SAOPER   OPE ON OPE.CodOper=RET.CodOper
				WHERE RET.EsReten=1 AND ISNULL(CodRete,'')<>'' --AND RET.TipoCxP=21 AND
				GROUP BY FAC.NumeroD,FAC.CodProv
				) RISR 
				ON (RISR.NumeroD=A.NumeroD) AND (RISR.CodProv=A.CodProv) 
	---------------------------RETENCION ITBIS----------------------------------------------------------------------
	LEFT JOIN (SELECT
					FAC.NumeroD,
					FAC.CodProv,
					RET.CodOper,
					RET.CodRete,
					RET.Descrip  DesRetITBIS,
					MAX(CAST(FLOOR(CAST(RET.FechaE AS FLOAT)) AS DATETIME)) FechaE,
					MAX(FORMAT(CAST(FLOOR(CAST(RET.FechaE AS FLOAT)) AS DATETIME),'yyyyMM')) PeriodoITBIS,
					MAX(FORMAT(CAST(FLOOR(CAST(RET.FechaE AS FLOAT)) AS DATETIME),'dd')) DiaRetITBIS,
					SUM(RET.Monto) MontoITBIS
				FROM SAACXP FAC 
					INNER JOIN SAPAGCXP RET ON FAC.NroUnico=RET.NroRegi
				WHERE RET.EsReten=1 AND ISNULL(CodRete,'')=''
				GROUP BY FAC.NumeroD,FAC.CodProv,RET.CodOper,RET.CodRete,RET.Descrip
				) RITBIS 
				ON (RITBIS.NumeroD=A.NumeroD) AND (RITBIS.CodProv=A.CodProv)
	---------------------------PAGOS FACTURAS----------------------------------------------------------------------
	LEFT JOIN VW_ADM_606_PAGOS_FAC_SOLDANEX_FE PAG ON PAG.NumeroD=A.NumeroD AND PAG.TipoCom=A.TipoCom AND PAG.CodProv=A.CodProv
	------------------------------------------------------------------------------------------------------------------------------	
	WHERE (A.TipoTraE <> '12') AND (A.TipoCom IN('H','I')) AND (A.NumeroD LIKE'B%' OR A.NumeroD LIKE'E%');"
        Dim cmd As New SqlCommand(sql, cnn)

        Try
            ' The ITBIS retention subquery takes retention rows whose CodRete is empty or NULL and
            ' also groups them by CodOper, CodRete and Descrip. When a purchase's retention rows
            ' differ in those fields, the LEFT JOIN matches several groups and the purchase
            ' appears once per group.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' The error is reported under the same dialog title as in CrearVista_Formato_606_1,
            ' and CrearVista_Formato_606 goes on to the seed afterward.
            MessageBox.Show(ex.Message, "Error al CrearVista_Formato_606", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Creates VW_ADM_607_SOLDANEX_FE over sales. It unions SAFACT documents of TipoFac A or B with
    ''' SAACXC rows of TipoCxc 31 whose NumeroD has no SAFACT row of type B. CREATE VIEW fails while
    ''' the name is taken, so BorrarVista_Formato_607 runs first.
    ''' </summary>
    Public Sub CrearVista_Formato_607()
        Conexion()
        ' In the second branch of the union, each SAACXC row is labelled TipoFac 'B' and takes
        ' NumeroR from the linked SAPAGCXC NumeroD. TGravable is rebuilt as
        ' (Monto-TExento)-MtoTax: Monto 118, TExento 0 and MtoTax 18 give 100, so MontoFac is 100
        ' and ItbisFac 18. FEC_Sync, Fletes and Credito are 0. An SAACXC row with several SAPAGCXC
        ' rows under NroPpal appears once per such row.
        Dim sql As String
        ' NCF is cut from the first 'B' for 11 characters, or from the first 'E' for 13. For
        ' example, 'A-B0100000123' gives 'B0100000123'. When the letter is absent, CHARINDEX is 0
        ' and SUBSTRING(...,0,1) returns '', so the test fails and the next branch is tried.
        ' Prefijo applies the same rule with 3 characters and feeds the filters in
        ' MostrarVista_607.
        sql = "CREATE VIEW [dbo].[VW_ADM_607_SOLDANEX_FE] WITH ENCRYPTION AS
	SELECT 
		RIGHT(REPLACE(B.ID3, '-', ''), 11) RNC, 
		IIF(LEN(REPLACE(B.ID3, '-', ''))=9, '1', '2') TipoClie,
		CASE 
            WHEN SUBSTRING(A.NumeroD,CHARINDEX('B',A.NumeroD),1)='B' THEN SUBSTRING(A.NumeroD,CHARINDEX('B',A.NumeroD),11)
			WHEN SUBSTRING(A.NumeroD,CHARINDEX('E',A.NumeroD),1)='E' THEN SUBSTRING(A.NumeroD,CHARINDEX('E',A.NumeroD),13)
		ELSE A.NumeroD END NCF,
		ISNULL(NRODAFEC.NCF_Modificado,'') NCF_Modificado,
		'01 - Ingresos por Operaciones (No Financieros)' TipoIngreso,
		----------------------------------------------FECHAS------------------------------------------------------------------------
		FORMAT(A.FechaE,'yyyyMMdd') FechaF,
		ISNULL(FORMAT(RITBIS.FechaE,'yyyyMMdd'),'')FechaRet,
		----------------------------------------------MONTOS------------------------------------------------------------------------
		A.TGravable+A.TExento MontoFac,
		A.MtoTax ItbisFac,
		ISNULL(RITBIS.MontoITBIS,0) RetItbis,
		'' ItbisPercibido,
		----------------------------------------------ISLR--------------------------------------------------------------------------
		ISNULL(RISR.MontoISR,0) Retencion_Renta,
		'' ISRPercibido,
		----------------------------------------------IMPUESTOS---------------------------------------------------------------------
		IIF(A.MtoTax>0, ISNULL((SELECT SUM(T.Monto) FROM  SATAXVTA T WITH (NOLOCK) 
								WHERE	(T.CodTaxs='ISC') AND 
										(T.TipoFac=A.TipoFac) AND 
										(T.CodSucu=A.CodSucu) AND 
										(T.NumeroD=A.NumeroD)),0), 0) ISC, 
		IIF(A.MtoTax>0, ISNULL((SELECT SUM(T.Monto) FROM  SATAXVTA T WITH (NOLOCK) 
								WHERE	(T.CodTaxs='CDT') AND 
										(T.TipoFac=A.TipoFac) AND 
										(T.CodSucu=A.CodSucu) AND 
										(T.NumeroD=A.NumeroD)),0), 0) OtrosImp, 
		A.Fletes Propina,
		----------------------------------------------FORMAS DE PAGO---------------------------------------------------------------------
	    A.CancelE Efectivo,
	    A.CancelC ChTraDep,
	    A.CancelT Tarjeta,
	    A.Credito Credito,
		0 Bono,
		A.CancelG Permuta,
		0 OtrasFormas,
		---------------------------------------------------------------------------------------------------------------------------------
		A.FechaE,
		RISR.FechaE FechaISR,
		RITBIS.FechaE FechaITBIS,
		FORMAT(A.FechaE,'yyyyMM') Periodo,
		A.Descrip,A.Telef,
		ISNULL(A.Direc1,'')+ISNULL(A.Direc2,'') Direccion,
		IIF(A.TipoFac='A',1,-1) Signo,
		A.NroUnico,A.FEC_Sync,
        A.NumeroD,
        A.TipoFac,
        A.CodClie,
        B.Email,
        1 EsValidoRNC,
        1 EsValidoNCF,
		CASE 
            WHEN SUBSTRING(A.NumeroD,CHARINDEX('B',A.NumeroD),1)='B' THEN SUBSTRING(A.NumeroD,CHARINDEX('B',A.NumeroD),3)
			WHEN SUBSTRING(A.NumeroD,CHARINDEX('E',A.NumeroD),1)='E' THEN SUBSTRING(A.NumeroD,CHARINDEX('E',A.NumeroD),3)
		ELSE SUBSTRING(A.NumeroD,1,3) END Prefijo
	FROM( 
		SELECT 
			CodSucu,CodClie,Descrip,NroUnico,NumeroD,TipoFac,NumeroF,NumeroR,FechaE,Telef,Direc1,Direc2,FEC_Sync,
			TGravable,TExento,MtoTax,Fletes,Credito,Contado,CancelE,CancelC,CancelT,CancelG
		FROM SAFACT WITH (NOLOCK) WHERE (CodClie <> 'NULO') AND (TipoFac IN ('A','B'))
	UNION ALL
		SELECT 
			CC.CodSucu,CC.CodClie,CL.Descrip,CC.NroUnico,CC.NumeroD,'B'TipoFac,CC.NumeroF,CP.NumeroD,CC.FechaE,CL.Telef,CL.Direc1,CL.Direc2,0 FEC_Sync,
		   (CC.Monto-CC.TExento)-CC.MtoTax AS TGravable,CC.TExento,CC.MtoTax,0 Fletes,0 Credito,CC.Monto AS Contado,CC.CancelE,CC.CancelC,CC.CancelT,CC.CancelG
		FROM SAPAGCXC CP WITH (NOLOCK)
		INNER JOIN SAACXC CC WITH (NOLOCK) ON CC.NroUnico=CP.NroPpal
		LEFT JOIN  SACLIE CL WITH (NOLOCK) ON CL.CodClie=CC.CodClie
		WHERE CC.TipoCxc=31 AND CC.NumeroD NOT IN(SELECT NumeroD FROM SAFACT WITH (NOLOCK) WHERE TipoFac='B')
	) A 
    LEFT JOIN SACLIE B ON B.CodClie=A.CodClie
	---------------------------RETENCION ISLR----------------------------------------------------------------------
	LEFT JOIN (SELECT
					FAC.NumeroD,
					FAC.CodClie,
					MAX(RET.CodOper) CodOper,
					MAX(RET.CodRete) CodRete,
					MAX(ISNULL(SUBSTRING(ISNULL(RET.CodOper,''),1,2) +' - '+ OPE.Descrip,'')) DesRetISR,
					MAX(CAST(FLOOR(CAST(RET.FechaE AS FLOAT)) AS DATETIME)) FechaE,
					MAX(FORMAT(CAST(FLOOR(CAST(RET.FechaE AS FLOAT)) AS DATETIME),'yyyyMM')) PeriodoISR,
					MAX(FORMAT(CAST(FLOOR(CAST(RET.FechaE AS FLOAT)) AS DATETIME),'dd')) DiaRetISR,
					SUM(RET.Monto) MontoISR
				FROM SAACXC FAC WITH (NOLOCK)
					INNER JOIN SAPAGCXC RET ON FAC.NroUnico=RET.NroRegi
					LEFT JOIN  SAOPER   OPE ON OPE.CodOper=RET.CodOper
				WHERE RET.EsReten=1 AND ISNULL(CodRete,'')<>'' 
				GROUP BY FAC.NumeroD,FAC.CodClie
				) RISR 
				ON (RISR.NumeroD=A.NumeroD) AND (RISR.CodClie=A.CodClie) 
	---------------------------RETENCION ITBIS----------------------------------------------------------------------
	LEFT JOIN (SELECT
					FAC.NumeroD,
					FAC.CodClie,
					RET.CodOper,
					RET.CodRete,
					RET.Descrip  DesRetITBIS,
					MAX(CAST(FLOOR(CAST(RET.FechaE AS FLOAT)) AS DATETIME)) FechaE,
					MAX(FORMAT(CAST(FLOOR(CAST(RET.FechaE AS FLOAT)) AS DATETIME),'yyyyMM')) PeriodoITBIS,
					MAX(FORMAT(CAST(FLOOR(CAST(RET.FechaE AS FLOAT)) AS DATETIME),'dd')) DiaRetITBIS,
					SUM(RET.Monto) MontoITBIS
				FROM SAACXC FAC WITH (NOLOCK)
					INNER JOIN SAPAGCXC RET ON FAC.NroUnico=RET.NroRegi
				WHERE RET.EsReten=1 AND ISNULL(CodRete,'')=''
				GROUP BY FAC.NumeroD,FAC.CodClie,RET.CodOper,RET.CodRete,RET.Descrip
				) RITBIS
				ON (RITBIS.NumeroD=A.NumeroD) AND (RITBIS.CodClie=A.CodClie)
	---------------------------NCF MODIFICADO----------------------------------------------------------------------
	LEFT JOIN  (SELECT
					CASE 
						WHEN SUBSTRING(AF.NumeroD,CHARINDEX('B',AF.NumeroD),1)='B' THEN SUBSTRING(AF.NumeroD,CHARINDEX('B',AF.NumeroD),11)
						WHEN SUBSTRING(AF.NumeroD,CHARINDEX('E',AF.NumeroD),1)='E' THEN SUBSTRING(AF.NumeroD,CHARINDEX('E',AF.NumeroD),13)
					ELSE '' END NCF_Modificado,
					AF.NumeroD,
					AF.CodClie,
					AF.NumeroR,
					CAST(FLOOR(CAST(AF.FechaE AS FLOAT)) AS DATETIME) FechaE,
					FORMAT(CAST(FLOOR(CAST(AF.FechaE AS FLOAT)) AS DATETIME),'yyyyMM') PeriodoR
					FROM SAFACT AF WHERE AF.TipoFac IN('A','B')
				) NRODAFEC ON (NRODAFEC.NumeroD=A.NumeroR) AND (NRODAFEC.CodClie=A.CodClie) AND PeriodoR<=FORMAT(A.FechaE,'yyyyMM') 
	-------------------------------------------------------------------------------------------------------------------
	WHERE	(A.CodClie <> 'NULO') 
		AND (A.TipoFac IN ('A','B')) 
		AND (A.NumeroF NOT LIKE '%*ERROR IF*%' OR A.NumeroF IS NULL) 
		AND (A.NumeroD LIKE '%B%' OR A.NumeroD LIKE '%E%');"
        ' NCF_Modificado finds the SAFACT document whose NumeroD equals this row's NumeroR for the
        ' same client, and cuts its NCF the same way as the main column, with '' when it holds
        ' neither letter. The month test compares yyyyMM strings, which sort like the months, so a
        ' referenced document from a later month than this one is not joined and the column stays
        ' ''.
        Dim cmd As New SqlCommand(sql, cnn)

        ' ISC and OtrosImp sum SATAXVTA rows by TipoFac, CodSucu and NumeroD, guarded by MtoTax>0.
        ' Signo is 1 for TipoFac 'A' and -1 for 'B'. Every union row from SAACXC is 'B', so those
        ' rows carry -1 and look up their taxes under TipoFac 'B'.
        Try
            ' The final filter keeps clients other than 'NULO' and rows whose NumeroF is NULL or
            ' does not contain '*ERROR IF*'. In LIKE the asterisk is an ordinary character, so
            ' only text holding that exact marker is excluded, the same marker
            ' InsertarTipoAnulCampoErrorIF looks for.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' FechaRet comes only from the ITBIS retention join. A document with only an ISR
            ' retention has FechaRet '', although FechaISR still carries that date.
            MessageBox.Show(ex.Message, "Error al CrearVista_Formato_607", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Creates VW_ADM_608_SOLDANEX_FE from SAFACT rows whose CodClie is 'NULO', the rows the 607
    ''' view leaves out. They are limited to TipoFac A or B and to numbers containing a B or an E.
    ''' </summary>
    Public Sub CrearVista_Formato_608()
        Conexion()
        ' The NCF cut matches the 607 view. The ELSE branch is never reached here, because the
        ' WHERE requires a B or an E somewhere in NumeroD, and CHARINDEX then finds it.
        Dim sql As String
        ' FechaE is returned as a yyyyMMdd string under the same name, so the ORDER BY FECHAE in
        ' MostrarVista_608 sorts text, which in this format follows date order. A TipoAnul missing
        ' from FullTipoAnul makes the concatenated TipoAnul NULL.
        sql = "CREATE VIEW [dbo].[VW_ADM_608_SOLDANEX_FE] WITH ENCRYPTION AS
	SELECT 
		CASE 
            WHEN SUBSTRING(A.NumeroD,CHARINDEX('B',A.NumeroD),1)='B' THEN SUBSTRING(A.NumeroD,CHARINDEX('B',A.NumeroD),11)
			WHEN SUBSTRING(A.NumeroD,CHARINDEX('E',A.NumeroD),1)='E' THEN SUBSTRING(A.NumeroD,CHARINDEX('E',A.NumeroD),13)
		ELSE A.NumeroD END NCF,
		FORMAT(A.FechaE,'yyyyMMdd') FechaE, 
		A.TipoAnul +' '+ B.Descrip TipoAnul,
		FORMAT(A.FechaE,'yyyyMM') Periodo,
		A.Descrip,
		NroUnico,
		FEC_Sync
	FROM SAFACT A
		LEFT JOIN FullTipoAnul B ON B.TipoAnul=A.TipoAnul
	WHERE	(A.CodClie='NULO') 
		AND (A.TipoFac IN('A','B')) 
		AND (A.NumeroD LIKE '%B%' OR A.NumeroD LIKE '%E%')"
        ' The view itself has no ORDER BY. MostrarVista_608 applies the order when it reads the
        ' view.
        Dim cmd As New SqlCommand(sql, cnn)

        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Vista_Formato_608", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Creates VW_ADM_607_CANTNCF_SOLDANEX_FE, a per-month summary of sales documents by NCF
    ''' prefix, which MostrarVistaCnt_NFC reads. BorrarVista_FormatoCnt_607 has to run first while
    ''' the name is taken.
    ''' </summary>
    Public Sub CrearVista_FormatoCnt_607()
        Conexion()
        ' The group key is the three characters from the first 'B', the three from the first 'E',
        ' and the month. When a letter is absent, CHARINDEX gives 0 and SUBSTRING(x,0,3) returns
        ' the first two characters. So an 'E31' number gets a B key of 'E3', still lands in the
        ' E31 branch, and its Descrip reads 'CARGANDO COMPROBANTESE3'.
        Dim sql As String
        ' Rows are grouped per month by the three characters starting at the first 'B' and at the
        ' first 'E'. The '' in Cantidad's ELSE converts to 0 because COUNT returns int, so an
        ' unlisted prefix shows 0 documents and an empty TipoComprobante.
        sql = "CREATE VIEW [dbo].[VW_ADM_607_CANTNCF_SOLDANEX_FE] WITH ENCRYPTION AS
	SELECT 
        CASE 
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B01' THEN 'VALOR FISCAL (B01)' 
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B02' THEN 'CONSUMIDOR FINAL (B02)'
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B04' THEN 'NOTA DE CREDITO (B04)'
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B14' THEN 'REGIMEN ESPECIAL (B14)'
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B15' THEN 'GUBERNAMENTAL (B15)' 
			WHEN SUBSTRING(NumeroD,CHARINDEX('E',NumeroD),3)='E31' THEN 'ELECTRONICA (E31)' 
		ELSE '' END TipoComprobante, 
        CASE 
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B01' THEN COUNT(NumeroD) 
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B02' THEN COUNT(NumeroD)
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B04' THEN COUNT(NumeroD)
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B14' THEN COUNT(NumeroD)
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B15' THEN COUNT(NumeroD) 
			WHEN SUBSTRING(NumeroD,CHARINDEX('E',NumeroD),3)='E31' THEN COUNT(NumeroD) 
		ELSE '' END Cantidad,
        CASE
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B01' THEN SUM(CAST(TGravable+TExento AS DECIMAL(18,2))) 
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B02' THEN SUM(CAST(TGravable+TExento AS DECIMAL(18,2)))
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B04' THEN SUM(CAST(TGravable+TExento AS DECIMAL(18,2))) *-1
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B14' THEN SUM(CAST(TGravable+TExento AS DECIMAL(18,2)))
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B15' THEN SUM(CAST(TGravable+TExento AS DECIMAL(18,2))) 
			WHEN SUBSTRING(NumeroD,CHARINDEX('E',NumeroD),3)='E31' THEN SUM(CAST(TGravable+TExento AS DECIMAL(18,2))) 
		ELSE 0 END SubTotal,
        CASE
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B01' THEN SUM(CAST(MtoTax AS DECIMAL(18,2))) 
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B02' THEN SUM(CAST(MtoTax AS DECIMAL(18,2)))
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B04' THEN SUM(CAST(MtoTax AS DECIMAL(18,2)))*-1
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B14' THEN SUM(CAST(MtoTax AS DECIMAL(18,2)))
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B15' THEN SUM(CAST(MtoTax AS DECIMAL(18,2))) 
			WHEN SUBSTRING(NumeroD,CHARINDEX('E',NumeroD),3)='E31' THEN SUM(CAST(MtoTax AS DECIMAL(18,2))) 
		ELSE 0 END ITBIS,
        CASE
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B01' THEN CAST(SUM(TGravable+TExento)+SUM(MtoTax) AS DECIMAL(18,2))  
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B02' THEN CAST(SUM(TGravable+TExento)+SUM(MtoTax) AS DECIMAL(18,2)) 
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B04' THEN CAST(SUM(TGravable+TExento)*-1+SUM(MtoTax)*-1 AS DECIMAL(18,2))
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B14' THEN CAST(SUM(TGravable+TExento)+SUM(MtoTax) AS DECIMAL(18,2)) 
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B15' THEN CAST(SUM(TGravable+TExento)+SUM(MtoTax) AS DECIMAL(18,2)) 
			WHEN SUBSTRING(NumeroD,CHARINDEX('E',NumeroD),3)='E31' THEN CAST(SUM(TGravable+TExento)+SUM(MtoTax) AS DECIMAL(18,2))
		ELSE 0 END Total_Con_ITBIS, 
        CASE
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B01' THEN CAST(SUM(Fletes) AS DECIMAL(18,2))
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B02' THEN CAST(SUM(Fletes) AS DECIMAL(18,2))
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B04' THEN CAST(SUM(Fletes) AS DECIMAL(18,2))*-1
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B14' THEN CAST(SUM(Fletes) AS DECIMAL(18,2))
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B15' THEN CAST(SUM(Fletes) AS DECIMAL(18,2)) 
			WHEN SUBSTRING(NumeroD,CHARINDEX('E',NumeroD),3)='E31' THEN CAST(SUM(Fletes) AS DECIMAL(18,2))
		ELSE 0 END Propina, 
        CASE
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B01' THEN CAST(SUM(MtoTotal) AS DECIMAL(18,2))
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B02' THEN CAST(SUM(MtoTotal) AS DECIMAL(18,2))
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B04' THEN CAST(SUM(MtoTotal) AS DECIMAL(18,2))*-1
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B14' THEN CAST(SUM(MtoTotal) AS DECIMAL(18,2))
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B15' THEN CAST(SUM(MtoTotal) AS DECIMAL(18,2)) 
			WHEN SUBSTRING(NumeroD,CHARINDEX('E',NumeroD),3)='E31' THEN CAST(SUM(MtoTotal) AS DECIMAL(18,2)) 
		ELSE 0 END TotalG,  
        CASE
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B01' THEN CAST(SUM(CancelE) AS DECIMAL(18,2)) 
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B02' THEN CAST(SUM(CancelE) AS DECIMAL(18,2))
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B04' THEN CAST(SUM(CancelE) AS DECIMAL(18,2))*-1
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B14' THEN CAST(SUM(CancelE) AS DECIMAL(18,2))
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B15' THEN CAST(SUM(CancelE) AS DECIMAL(18,2)) 
			WHEN SUBSTRING(NumeroD,CHARINDEX('E',NumeroD),3)='E31' THEN CAST(SUM(CancelE) AS DECIMAL(18,2)) 
		ELSE 0 END TotalE,
        CASE
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B01' THEN CAST(SUM(CancelT) AS DECIMAL(18,2)) 
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B02' THEN CAST(SUM(CancelT) AS DECIMAL(18,2)) 
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B04' THEN CAST(SUM(CancelT) AS DECIMAL(18,2)) *-1
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B14' THEN CAST(SUM(CancelT) AS DECIMAL(18,2)) 
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B15' THEN CAST(SUM(CancelT) AS DECIMAL(18,2))  
			WHEN SUBSTRING(NumeroD,CHARINDEX('E',NumeroD),3)='E31' THEN CAST(SUM(CancelT) AS DECIMAL(18,2))  
		ELSE 0 END TotalT,
        CASE
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B01' THEN CAST(SUM(CancelC) AS DECIMAL(18,2)) 
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B02' THEN CAST(SUM(CancelC) AS DECIMAL(18,2))
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B04' THEN CAST(SUM(CancelC) AS DECIMAL(18,2))*-1
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B14' THEN CAST(SUM(CancelC) AS DECIMAL(18,2))
			WHEN SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3)='B15' THEN CAST(SUM(CancelC) AS DECIMAL(18,2)) 
			WHEN SUBSTRING(NumeroD,CHARINDEX('E',NumeroD),3)='E31' THEN CAST(SUM(CancelC) AS DECIMAL(18,2)) 
		ELSE 0 END TotalC,
        FORMAT(FechaE,'yyyyMM') Periodo,
		'CARGANDO COMPROBANTES' + SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3) Descrip
        FROM ( 
		SELECT CodSucu,NumeroD,TipoFac,NumeroF,FechaE,
			MtoTotal,TGravable,TExento,MtoTax,Fletes,Credito,Contado,CancelE,CancelC,CancelT,CancelG
		FROM SAFACT WITH (NOLOCK) WHERE (TipoFac IN ('A','B'))
	UNION ALL
		SELECT 
			CC.CodSucu,CC.NumeroD,'B'TipoFac,CC.NumeroF,CC.FechaE,
		    CC.Monto,(CC.Monto-CC.TExento)-CC.MtoTax AS TGravable,CC.TExento,CC.MtoTax,0 Fletes,0 Credito,CC.Monto AS Contado,CC.CancelE,CC.CancelC,CC.CancelT,CC.CancelG
		FROM SAACXC CC WITH (NOLOCK)
		WHERE CC.TipoCxc=31 AND CC.NumeroD NOT IN(SELECT NumeroD FROM SAFACT WITH (NOLOCK) WHERE TipoFac='B')
	) A 
        WHERE (TipoFac IN ('A', 'B')) 
			AND (NumeroF NOT LIKE '%ERROR IF%' OR NumeroF IS NULL) 
			AND (NumeroD LIKE '%B%' OR NumeroD LIKE '%E%')
        GROUP BY 
				SUBSTRING(NumeroD,CHARINDEX('B',NumeroD),3),
				SUBSTRING(NumeroD,CHARINDEX('E',NumeroD),3), 
				FORMAT(FechaE,'yyyyMM')"
        ' Each amount column is summed per group and made negative for B04. A B04 month with bases
        ' of 100 and tax of 18 shows SubTotal -100, ITBIS -18 and Total_Con_ITBIS -118. The B
        ' prefixes are tested before E31. Prefixes outside the six listed get 0 in every amount
        ' column.
        Dim cmd As New SqlCommand(sql, cnn)

        ' Unlike the 607 detail view, this summary keeps CodClie 'NULO' rows and does not join
        ' SAPAGCXC. Its NumeroF filter '%ERROR IF%' has no asterisks, so its counts and totals
        ' need not match the detail rows for the same month. The SAACXC Monto fills the MtoTotal
        ' slot of the union.
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al CrearVista_Formato_607", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Drops the 606 view so the next CrearVista_Formato_606 can create it. It leaves
    ''' VW_ADM_606_PAGOS_FAC_SOLDANEX_FE in place.
    ''' </summary>
    Public Sub BorrarVista_Formato_606()
        Conexion()
        ' An object of another kind carrying this name passes the test, and DROP VIEW on it then
        ' fails into the message box.
        Dim sql As String
        ' The IF EXISTS check looks up sysobjects by name only. Running it when the view is absent
        ' does nothing, and it has to run before CrearVista_Formato_606_1 or _2.
        sql = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_606_SOLDANEX_FE') 
                 BEGIN
                 DROP VIEW [dbo].[VW_ADM_606_SOLDANEX_FE]
                 END"
        Dim cmd As New SqlCommand(sql, cnn)

        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al BorrarVista_Formato_606", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Drops the 608 view ahead of CrearVista_Formato_608, whose CREATE VIEW fails while the name
    ''' is taken.
    ''' </summary>
    Public Sub BorrarVista_Formato_608()
        Conexion()
        Dim sql As String
        ' When no object has this name the batch does nothing, and ExecuteNonQuery raises no
        ' error.
        sql = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_608_SOLDANEX_FE') 
                 BEGIN
                 DROP VIEW [dbo].[VW_ADM_608_SOLDANEX_FE]
                 END"
        Dim cmd As New SqlCommand(sql, cnn)

        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Borrar Vista_Formato_608", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Drops the 607 detail view ahead of CrearVista_Formato_607. Within this module only
    ''' MostrarVista_607 reads it, and that function returns Nothing after a message until the view
    ''' is rebuilt.
    ''' </summary>
    Public Sub BorrarVista_Formato_607()
        Conexion()
        Dim sql As String
        ' The summary view VW_ADM_607_CANTNCF_SOLDANEX_FE reads SAFACT and SAACXC directly, so
        ' dropping this view does not affect it.
        sql = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_607_SOLDANEX_FE') 
                 BEGIN
                 DROP VIEW [dbo].[VW_ADM_607_SOLDANEX_FE]
                 END"
        Dim cmd As New SqlCommand(sql, cnn)

        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al BorrarVista_Formato_607", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Drops the per-prefix summary view. Within this module only MostrarVistaCnt_NFC reads it, and
    ''' that function reports an error while the view is absent.
    ''' </summary>
    Public Sub BorrarVista_FormatoCnt_607()
        Conexion()
        Dim sql As String
        sql = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_607_CANTNCF_SOLDANEX_FE') 
                 BEGIN
                 DROP VIEW [dbo].[VW_ADM_607_CANTNCF_SOLDANEX_FE]
                 END"
        Dim cmd As New SqlCommand(sql, cnn)

        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al BorrarVista_FormatoCnt_607", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns the 606 rows for one yyyyMM period, or Nothing after any error. Periodo is ByRef but
    ''' only read.
    ''' </summary>
    Public Function MostrarVista_606(ByRef Periodo As String) As DataTable
        Try
            ' Conexion is inside the Try here, unlike in the create and drop routines, so a
            ' connection failure becomes a message box and a Nothing result.
            Conexion()

            ' A row is returned once even when it meets more than one condition. The conditions
            ' are: the purchase month equals the period, or an ISR or ITBIS retention with a
            ' positive amount falls in that month. The period is a yyyyMM string like the view's
            ' Periodo. Nothing is sent as '' and matches no row.
            cmd = New SqlCommand("
DECLARE @PERIODO AS VARCHAR(10)
	SET @PERIODO=@PeriodoParam
        SELECT *,'' Observaciones FROM VW_ADM_606_SOLDANEX_FE WITH (NOLOCK)
        WHERE
            (Periodo=@PERIODO) 
                OR (FORMAT(FechaISR,'yyyyMM')=@PERIODO AND Retencion_Renta>0)
                OR (FORMAT(FechaITBIS,'yyyyMM')=@PERIODO AND Ret_ITBIS>0)
        ORDER BY FechaE;")
            ' If(Periodo, "") turns Nothing into ''. The batch copies the parameter into a
            ' VARCHAR(10) variable, so a longer string is cut to 10 characters before it is
            ' compared.
            cmd.Parameters.AddWithValue("@PeriodoParam", If(Periodo, ""))
            cmd.Connection = cnn
            TiempoQuerySQL()

            ' ExecuteNonQuery returns -1 for a SELECT, which converts to True, so the Else branch
            ' runs only on a zero result. The query executes once here and again inside Fill.
            If cmd.ExecuteNonQuery Then
                ' The Using block disposes DT as Return leaves it. A DataTable keeps its rows and
                ' columns after Dispose, so the caller still receives the filled table.
                Using DT As New DataTable
                    ' The adapter reuses cmd with its parameter. Because cnn is already open, Fill
                    ' leaves it open and the Finally closes it.
                    Using SqlAdap As New SqlDataAdapter(cmd)
                        SqlAdap.Fill(DT)
                        Return DT
                    End Using
                End Using
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ' Any error, a missing view included, ends here. The caller gets Nothing and has to
            ' test for it before binding the result.
            MessageBox.Show(ex.Message, "Error al MostrarVista_606!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns the purchases dated in the period, plus earlier purchases whose ISR or ITBIS
    ''' retention falls in it, each retention on a row of its own.
    ''' </summary>
    Public Function MostrarVista_6062(ByRef Periodo As String) As DataTable
        Try
            Conexion()

            ' The second and third selects list the view's columns by position, to line up with
            ' SELECT * plus Observaciones in the first. UNION ALL pairs columns by position, so a
            ' column added to or moved in VW_ADM_606_SOLDANEX_FE has to be placed at the same spot
            ' in both lists.
            cmd = New SqlCommand("
DECLARE @PERIODO AS VARCHAR(10)
	SET @PERIODO=@PeriodoParam
			SELECT *,'' Observaciones FROM VW_ADM_606_SOLDANEX_FE WHERE Periodo=@PERIODO 
		UNION ALL
			SELECT	RNC,TipoProv,TipoCompra,NCF,NFC_Modificado,PeriodoFechaF,DiaFechaF,
					FORMAT(FechaISR,'yyyyMM') PeriodoFechaP,
					FORMAT(FechaISR,'dd') DiaFechaP,
					Total_Servicios,Total_Productos,Total_Compra,
					Total_ITBIS,0 Ret_ITBIS,RetItbis_349,Itbis_Costo,Itbis_Adelantado,Itbis_Percibido,TipoISR,Retencion_Renta,ISLRPercibido,
					Monto_ISC,Monto_CDT,Propina,Forma_Pago,FechaE,FechaISR,FechaITBIS,Periodo,Descrip,Telef,Direccion,Signo,NroUnico,FEC_Sync,
                    NumeroD,TipoCom,CodProv,Email,EsValidoRNC,EsValidoNCF,'' Observaciones
					FROM VW_ADM_606_SOLDANEX_FE WHERE (FORMAT(FechaE,'yyyyMM')<@PERIODO AND FORMAT(FechaISR,'yyyyMM')=@PERIODO) AND Retencion_Renta>0
		UNION ALL
			SELECT	RNC,TipoProv,TipoCompra,NCF,NFC_Modificado,PeriodoFechaF,DiaFechaF,
					FORMAT(FechaITBIS,'yyyyMM') PeriodoFechaP,
					FORMAT(FechaITBIS,'dd') DiaFechaP,
					Total_Servicios,Total_Productos,Total_Compra,
					Total_ITBIS,Ret_ITBIS,RetItbis_349,Itbis_Costo,Itbis_Adelantado,Itbis_Percibido,'' TipoISR,0 Retencion_Renta,ISLRPercibido,
					Monto_ISC,Monto_CDT,Propina,Forma_Pago,FechaE,FechaISR,FechaITBIS,Periodo,Descrip,Telef,Direccion,Signo,NroUnico,FEC_Sync,
                    NumeroD,TipoCom,CodProv,Email,EsValidoRNC,EsValidoNCF,'' Observaciones
					FROM VW_ADM_606_SOLDANEX_FE WHERE (FORMAT(FechaE,'yyyyMM')<@PERIODO AND FORMAT(FechaITBIS,'yyyyMM')=@PERIODO) AND Ret_ITBIS>0
		ORDER BY FechaE;")
            ' In the ISR branch, PeriodoFechaP and DiaFechaP come from FechaISR and Ret_ITBIS is
            ' forced to 0. In the ITBIS branch they come from FechaITBIS, and TipoISR and
            ' Retencion_Renta are blanked. An earlier purchase with both retentions in the period
            ' therefore appears twice, each row carrying one retention amount.
            cmd.Parameters.AddWithValue("@PeriodoParam", If(Periodo, ""))
            ' Only purchases dated before the period enter the retention branches. A purchase of
            ' the period with a retention in the same month appears once, through the first
            ' select, with both amounts.
            cmd.Connection = cnn
            ' The ORDER BY FechaE applies to the whole UNION ALL result, so rows from the three
            ' selects interleave by purchase date.
            TiempoQuerySQL()

            ' FORMAT(...,'yyyyMM')<@PERIODO compares strings, which for six-digit yyyyMM values
            ' follow month order. A NULL FechaISR or FechaITBIS fails the equality and keeps that
            ' row out.
            If cmd.ExecuteNonQuery Then
                Using DT As New DataTable
                    Using SqlAdap As New SqlDataAdapter(cmd)
                        SqlAdap.Fill(DT)
                        Return DT
                    End Using
                End Using
            Else
                Return Nothing
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al MostrarVista_606!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns the 607 rows filtered by period and by document group. Periodo_F is ByRef but only
    ''' read.
    ''' </summary>
    Public Function MostrarVista_607(ByRef Periodo_F As String, ByVal Tipo607_F As String, ByVal Vacio_F As Boolean) As DataTable
        ' Both fragments start empty. With Periodo_F empty and a Tipo607_F other than the two
        ' known texts, the WHERE is only (1=1) and every row of the view comes back.
        Dim Periodo As String = ""
        Dim Tipo607 As String = ""
        ' Any other Tipo607_F text adds no prefix filter, so fiscal and consumer documents are
        ' both returned.
        If Tipo607_F = "Comprobantes Fiscales" Then
            ' Prefijo holds three characters, so these codes match exactly. E34, E44 and E45 are
            ' returned here, but the summary view has no branch for them and reports them with 0
            ' amounts and an empty TipoComprobante.
            Tipo607 = "AND Prefijo IN('B01','B04','B14','B15','E31','E34','E44','E45') "
        ElseIf Tipo607_F = "Comprobantes de Consumo" Then
            ' E32 is also missing from the summary view's list, so its documents appear here but
            ' are counted there with 0.
            Tipo607 = "AND Prefijo IN('B02','E32') "
        End If

        ' VB treats a Nothing string as equal to "", so a Nothing Periodo_F also skips the period
        ' filter, and the parameter below then carries ''.
        If Periodo_F <> "" Then
            Periodo = "AND Periodo=@Periodo "
        End If
        If Vacio_F = True Then
            ' Vacio_F replaces any period with '000000', which FORMAT(...,'yyyyMM') never
            ' produces. The caller therefore gets an empty table that still carries the view's
            ' columns.
            Periodo = "AND Periodo='000000' "
        End If

        Try
            Conexion()

            ' Only the fixed fragments built above are concatenated, and the period always travels
            ' in @Periodo. That parameter is added even when no fragment refers to it.
            cmd = New SqlCommand("SELECT *,'' Observaciones FROM VW_ADM_607_SOLDANEX_FE WITH (NOLOCK) WHERE (1=1) " & Periodo & Tipo607 & " ORDER BY FECHAE")
            ' AddWithValue sends the String as nvarchar, and FORMAT in the view also yields
            ' nvarchar, so comparing it with Periodo needs no conversion.
            cmd.Parameters.AddWithValue("@Periodo", If(Periodo_F, ""))
            cmd.Connection = cnn
            TiempoQuerySQL()

            If cmd.ExecuteNonQuery Then
                Using DT As New DataTable
                    Using SqlAdap As New SqlDataAdapter(cmd)
                        SqlAdap.Fill(DT)
                        Return DT
                    End Using
                End Using
            Else
                Return Nothing
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al MostrarVista_607!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns the rows of the 608 view, the CodClie 'NULO' documents, for one yyyyMM period. A
    ''' Nothing period is sent as '', which matches no row.
    ''' </summary>
    Public Function MostrarVista_608(ByRef Periodo As String) As DataTable
        Try
            Conexion()

            ' FechaE in this view is the yyyyMMdd text, so ORDER BY FECHAE puts the rows in day
            ' order within the month. An empty Observaciones column is appended to every row.
            cmd = New SqlCommand("SELECT *,'' Observaciones FROM VW_ADM_608_SOLDANEX_FE WHERE Periodo=@Periodo ORDER BY FECHAE")
            cmd.Parameters.AddWithValue("@Periodo", If(Periodo, ""))
            cmd.Connection = cnn
            TiempoQuerySQL()

            If cmd.ExecuteNonQuery Then
                Using DT As New DataTable
                    Using SqlAdap As New SqlDataAdapter(cmd)
                        SqlAdap.Fill(DT)
                        Return DT
                    End Using
                End Using
            Else
                Return Nothing
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al MostrarVista_608!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns the summary rows of one period: one row per group key, with an empty TipoComprobante
    ''' for prefixes outside the six the view names.
    ''' </summary>
    Public Function MostrarVistaCnt_NFC(ByRef Periodo As String) As DataTable
        Try
            Conexion()
            ' There is no ORDER BY, so the prefix rows come back in whatever order SQL Server
            ' produces.
            cmd = New SqlCommand("SELECT * FROM VW_ADM_607_CANTNCF_SOLDANEX_FE WHERE Periodo=@Periodo")
            cmd.Parameters.AddWithValue("@Periodo", If(Periodo, ""))
            cmd.Connection = cnn
            ' Unlike the other readers, no TiempoQuerySQL call precedes execution here.
            If cmd.ExecuteNonQuery Then

                Using DT As New DataTable
                    Using SqlAdap As New SqlDataAdapter(cmd)
                        SqlAdap.Fill(DT)
                        Return DT
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al MostrarVistaCnt_NFC!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Sets TipoAnul '03' on the SAFACT and SAACXC documents whose NumeroF is exactly '*ERROR IF*'.
    ''' </summary>
    Public Sub InsertarTipoAnulCampoErrorIF()
        Conexion()
        ' Both UPDATEs run in one batch without a transaction, so an error in the second leaves
        ' the first one applied.
        Dim sql As String
        ' This matches NumeroF exactly against '*ERROR IF*', the same numbers the 607 views
        ' exclude with LIKE. Repeating it only sets TipoAnul '03' again.
        sql = "UPDATE SAFACT SET TipoAnul='03' WHERE NumeroF='*ERROR IF*';
				  UPDATE SAACXC SET TipoAnul='03' WHERE NumeroF='*ERROR IF*';"
        Dim cmd As New SqlCommand(sql, cnn)

        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Insertar TipoOper Campo ErrorIF", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Creates VW_ADM_606_PAGOS_FAC_SOLDANEX_FE: one row per purchase of TipoCom H or I, with its
    ''' payment date, summed payment amounts and a FormPago label. The 606 views join it by NumeroD,
    ''' TipoCom and CodProv, so it has to exist before they are created.
    ''' </summary>
    Public Sub CrearVista_Pagos_Formato_606()
        ' Each Cancel column takes the SAACXP TipoCxP 41 total linked through NroPpal when there
        ' is one, and the purchase's own Cancel value otherwise. CancelN adds the SAPAGCXP amounts
        ' of TipoCxP 31. TotalCob adds A, E, C, T and N but not G.
        Conexion()
        ' FechaP is the latest payment date, raised to the purchase date when a payment is dated
        ' earlier. A purchase with no SAPAGCXP row gets NULL, because IIF with a NULL comparison
        ' takes its second branch, which is the NULL payment date. The 606 view then shows '' for
        ' its payment month and day unless a retention date takes their place.
        Dim sql As String
        ' The '05' label is built with ChrW(160), a non-breaking space, so any text comparison
        ' against '05 - PERMUTA' typed with an ordinary space does not match.
        sql = "CREATE VIEW [dbo].[VW_ADM_606_PAGOS_FAC_SOLDANEX_FE] WITH ENCRYPTION AS
WITH PAGOS AS(		
		SELECT FCOM.NroUnico,FCOM.CodProv,FCOM.NumeroD,FCOM.TipoCom,
			MAX(CAST(FLOOR(CAST(FCOM.FechaE AS FLOAT)) AS DATETIME)) FechaF,
			MAX(CAST(FLOOR(CAST(IIF(SPCXP.FechaE<FCOM.FECHAE,FCOM.FECHAE,SPCXP.FechaE) AS FLOAT)) AS DATETIME)) FechaP,
			MAX(FORMAT(IIF(SPCXP.FechaE<FCOM.FECHAE,FCOM.FECHAE,SPCXP.FechaE),'yyyyMM')) PeriodoPag,
			MAX(FORMAT(IIF(SPCXP.FechaE<FCOM.FECHAE,FCOM.FECHAE,SPCXP.FechaE),'dd')) DiaPag,
			SUM(ISNULL(FORPAG.CancelA,FCOM.CancelA))CancelA,
			SUM(ISNULL(FORPAG.CancelE,FCOM.CancelE))CancelE,
			SUM(ISNULL(FORPAG.CancelC,FCOM.CancelC))CancelC,
			SUM(ISNULL(FORPAG.CancelT,FCOM.CancelT))CancelT,
			SUM(ISNULL(FORPAG.CancelG,FCOM.CancelG))CancelG,
			SUM(ISNULL(IIF(SPCXP.TipoCxP=31,SPCXP.Monto,0),0)) CancelN,
			SUM(ISNULL(FORPAG.CancelA,FCOM.CancelA))+
			SUM(ISNULL(FORPAG.CancelE,FCOM.CancelE))+
			SUM(ISNULL(FORPAG.CancelC,FCOM.CancelC))+
			SUM(ISNULL(FORPAG.CancelT,FCOM.CancelT))+
			SUM(ISNULL(IIF(SPCXP.TipoCxP=31,SPCXP.Monto,0),0)) TotalCob,
			SUM(ISNULL(SPCXP.Monto,0))MontoP,
			SUM(ISNULL(FCOM.Credito,0))Credito,
			SUM(ISNULL(FCOM.Contado-FCOM.CancelI,0))Contado
		FROM SACOMP FCOM
			LEFT JOIN SAACXP   FPCXP ON FPCXP.NumeroD=FCOM.NumeroD AND FPCXP.CodProv=FCOM.CodProv AND FPCXP.TipoCxP=10
			LEFT JOIN SAPAGCXP SPCXP ON SPCXP.NroRegi=FPCXP.NroUnico AND SPCXP.EsReten=0 
			LEFT JOIN (SELECT 
							NroUnico,
							MAX(CAST(FLOOR(CAST(FechaE AS FLOAT)) AS DATETIME)) FechaP,
							SUM(CancelA) CancelA,SUM(CancelE) CancelE,SUM(CancelC) CancelC,SUM(CancelT) CancelT,SUM(CancelG) CancelG,
							SUM(CancelA)+SUM(CancelE)+SUM(CancelC)+SUM(CancelT)+SUM(CancelG) TotalCob
						FROM SAACXP WHERE TIPOCXP=41 GROUP BY NroUnico) FORPAG ON FORPAG.NroUnico=SPCXP.NroPpal 
		WHERE FCOM.TipoCom IN('H','I') GROUP BY FCOM.NroUnico,FCOM.CodProv,FCOM.NumeroD,FCOM.TipoCom)
		SELECT *, 
				CASE 
					WHEN PAGF.CancelE>0 AND PAGF.CancelC=0 AND PAGF.CancelT=0 AND PAGF.CancelA=0 AND PAGF.CancelG=0 THEN '01 - EFECTIVO' 
					WHEN PAGF.CancelE=0 AND PAGF.CancelC>0 AND PAGF.CancelT=0 AND PAGF.CancelA=0 AND PAGF.CancelG=0 THEN '02 - CHEQUES/TRANSFERENCIAS/DEPÓSITO' 
					WHEN PAGF.CancelE=0 AND PAGF.CancelC=0 AND PAGF.CancelT>0 AND PAGF.CancelA=0 AND PAGF.CancelG=0 THEN '03 - TARJETA CRÉDITO/DÉBITO' 
					WHEN PAGF.Credito>0 AND PAGF.MontoP= 0 THEN '04 - COMPRA A CREDITO'  
					WHEN PAGF.CancelE=0 AND PAGF.CancelC=0 AND PAGF.CancelT=0 AND PAGF.CancelA=0 AND PAGF.CancelG>0 THEN '05 -" & ChrW(160) & " PERMUTA'
					WHEN PAGF.CancelE=0 AND PAGF.CancelC=0 AND PAGF.CancelT=0 AND PAGF.CancelN>0 AND PAGF.CancelG=0 THEN '06 - NOTA DE CREDITO' 
					WHEN PAGF.CancelE>0 AND PAGF.CancelC=0 AND PAGF.CancelT>0 THEN '07 - MIXTO'  
					WHEN PAGF.CancelE>0 AND PAGF.CancelC>0 AND PAGF.CancelT>0 THEN '07 - MIXTO'  
					WHEN PAGF.CancelE=0 AND PAGF.CancelC>0 AND PAGF.CancelT>0 THEN '07 - MIXTO'  
				ELSE '07 - MIXTO' END FormPago
		FROM PAGOS PAGF;"
        ' FormPago takes the first WHEN that fits. CancelE 500 with the others at 0 gives '01 -
        ' EFECTIVO'. Credito 1000 with MontoP 0 and no cancel amounts gives '04 - COMPRA A
        ' CREDITO'. Positive CancelE and CancelT together give '07 - MIXTO'.
        Dim cmd As New SqlCommand(sql, cnn)

        ' The last three WHENs return the same text as the ELSE, so a purchase that matches none
        ' of the others, such as one with all amounts 0 and no credit, is labelled '07 - MIXTO' as
        ' well.
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear VW_ADM_PAGOS_FAC_606_SOLDANEX_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Drops the payments view. The 606 view stays defined, but queries on it fail until
    ''' CrearVista_Pagos_Formato_606 runs again, so that call has to come before MostrarVista_606 or
    ''' MostrarVista_6062.
    ''' </summary>
    Public Sub BorrarVista_Pagos_Formato_606()
        Conexion()
        Dim sql As String
        sql = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_606_PAGOS_FAC_SOLDANEX_FE') 
    BEGIN
        DROP VIEW [dbo].[VW_ADM_606_PAGOS_FAC_SOLDANEX_FE]
    END;"
        Dim cmd As New SqlCommand(sql, cnn)

        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Borrar Vista VW_ADM_606_PAGOS_FAC_SOLDANEX_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The UPDATE has no WHERE, so it overwrites LlaveRNC on every SACONF row. The column is
    ''' VARCHAR(100), added by ActualizarLlaveRNC, which has to run first. An encrypted value longer
    ''' than 100 characters makes the update fail into the message box. A Nothing result from
    ''' Encriptar is stored as ''.
    ''' </summary>
    Public Sub ModificarDatosLlaveRNC(ByRef LlaveRNC_F As String)
        Conexion()
        Dim sql As String
        ' The encrypted value travels as a parameter, so its characters need no quoting in the SQL
        ' text.
        sql = "UPDATE SACONF SET LlaveRNC=@LlaveRNC"
        Dim cmd As New SqlCommand(sql, cnn)
        ' Encriptar is called before the Try, so an exception from it reaches the caller and skips
        ' the Finally that closes cnn.
        cmd.Parameters.AddWithValue("@LlaveRNC", If(Encriptar(LlaveRNC_F), ""))

        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar llave RNC", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adds the nullable LlaveRNC column to SACONF. ModificarDatosLlaveRNC and
    ''' ActualizarDatosLlaveRNC fail into their message boxes until this has run.
    ''' </summary>
    Public Sub ActualizarLlaveRNC()
        Conexion()
        ' Existing SACONF rows get NULL in the new column, which is the state
        ' ActualizarDatosLlaveRNC fills.
        Dim sql As String
        ' The column is added only when INFORMATION_SCHEMA does not list it, so repeated runs
        ' leave the stored keys in place.
        sql = "IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='LlaveRNC' AND TABLE_NAME ='SACONF')
    BEGIN
        ALTER TABLE SACONF ADD LlaveRNC VARCHAR(100) NULL;
    END;"
        Dim cmd As New SqlCommand(sql, cnn)

        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar llave RNC", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fills empty LlaveRNC values with the encrypted ApiDGII.LlaveRNC. It depends on
    ''' ActualizarLlaveRNC having added the column.
    ''' </summary>
    Public Sub ActualizarDatosLlaveRNC()
        Conexion()
        ' ISNULL(LlaveRNC,'')='' covers both NULL and ''. Once the rows are filled, running this
        ' again changes nothing.
        Dim sql As String
        ' Only rows whose key is NULL or '' are filled, so a key stored through
        ' ModificarDatosLlaveRNC survives this call.
        sql = "UPDATE SACONF SET LlaveRNC=@LlaveRNC WHERE ISNULL(LlaveRNC,'')=''"
        Dim cmd As New SqlCommand(sql, cnn)
        ' As in ModificarDatosLlaveRNC, Encriptar runs outside the Try. When it returns Nothing,
        ' '' is stored, which the WHERE still counts as empty, so the next call fills the row
        ' again.
        cmd.Parameters.AddWithValue("@LlaveRNC", If(Encriptar(ApiDGII.LlaveRNC), ""))

        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar datos llave RNC", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The script is chosen from the version last saved in My.Settings.VerSaint. When this is
    ''' called outside CrearVista_Formato_606, it uses whatever that setting already holds.
    ''' </summary>
    Public Sub InsertarTiposOperacion()
        ' Conexion is outside any Try here as well. Apart from the choice between sql1 and sql2,
        ' nothing else depends on the version.
        Conexion()

        ' sql starts as '', but it is always replaced by sql1 or sql2 before the command is built.
        Dim sql As String = ""
        ' Each MERGE looks up one CodOper. When the row exists, it overwrites Descrip, Clase,
        ' TipoOpe, Rango and Activo, so changes made to these codes elsewhere are reset on every
        ' call. When the row is absent, it is inserted. Running the script twice leaves the same
        ' rows.
        Dim sql1, sql2 As String

        ' The inserts for 01 to 99 give values without a column list, so they depend on SAOPER
        ' having exactly these six columns in this order. The ISR inserts name their columns.
        sql1 = "MERGE SAOPER USING (SELECT '01' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
				  Descrip='GASTOS DE PERSONAL', Clase='IMP', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
                  INSERT VALUES ('01','GASTOS DE PERSONAL','IMP',0,'0100000010',1);
		 		  MERGE SAOPER USING (SELECT '02' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
				  Descrip='GASTOS POR TRABAJOS SUMINISTROS Y SERV', Clase='IMP', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
                  INSERT VALUES ('02','GASTOS POR TRABAJOS SUMINISTROS Y SERV','IMP',0,'0100000010',1);
				  MERGE SAOPER USING (SELECT '03' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
				  Descrip='ARRENDAMIENTOS', Clase='IMP', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
				  INSERT VALUES ('03','ARRENDAMIENTOS','IMP',0,'0100000010',1);
				  MERGE SAOPER USING (SELECT '04' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
				  Descrip='GASTOS DE ACTIVOS FIJO', Clase='IMP', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
                  INSERT VALUES ('04','GASTOS DE ACTIVOS FIJO','IMP',0,'0100000010',1);
				  MERGE SAOPER USING (SELECT '05' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
				  Descrip='GASTOS DE REPRESENTACIÓN', Clase='IMP', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
                  INSERT VALUES ('05','GASTOS DE REPRESENTACIÓN','IMP',0,'0100000010',1);
				  MERGE SAOPER USING (SELECT '06' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
				  Descrip='OTRAS DEDUCCIONES ADMITIDAS', Clase='IMP', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
                  INSERT VALUES ('06','OTRAS DEDUCCIONES ADMITIDAS','IMP',0,'0100000010',1);
				  MERGE SAOPER USING (SELECT '07' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
				  Descrip='GASTOS FINANCIEROS', Clase='IMP', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
                  INSERT VALUES ('07','GASTOS FINANCIEROS','IMP',0,'0100000010',1);
				  MERGE SAOPER USING (SELECT '08' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
				  Descrip='GASTOS EXTRAORDINARIOS', Clase='IMP', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
                  INSERT VALUES ('08','GASTOS EXTRAORDINARIOS','IMP',0,'0100000010',1);
				  MERGE SAOPER USING (SELECT '09' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
				  Descrip='COMPRAS Y GASTOS DEL COSTO DE VENTA', Clase='IMP', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
                  INSERT VALUES ('09','COMPRAS Y GASTOS DEL COSTO DE VENTA','IMP',0,'0100000010',1);
				  MERGE SAOPER USING (SELECT '10' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
				  Descrip='ADQUISICIONES DE ACTIVOS', Clase='IMP', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
				  INSERT VALUES ('10','ADQUISICIONES DE ACTIVOS','IMP',0,'0100000010',1);
				  MERGE SAOPER USING (SELECT '11' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
				  Descrip='GASTOS DE SEGUROS', Clase='IMP', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
                  INSERT VALUES ('11','GASTOS DE SEGUROS','IMP',0,'0100000010',1);
				  MERGE SAOPER USING (SELECT '99' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
				  Descrip='PROVEEDORES INFORMALES', Clase='IMP', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
                  INSERT VALUES ('99','PROVEEDORES INFORMALES','IMP',0,'0100000010',1);
MERGE SAOPER USING (SELECT '01-ISR' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
		Descrip='ALQUILERES', Clase='ISR', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
	INSERT (CodOper,Descrip,Clase,TipoOpe,Rango,Activo) VALUES ('01-ISR','ALQUILERES','ISR',0,'0100000010',1);
MERGE SAOPER USING (SELECT '02-ISR' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
		Descrip='HONORARIOS POR SERVICIOS', Clase='ISR', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
	INSERT (CodOper,Descrip,Clase,TipoOpe,Rango,Activo) VALUES ('02-ISR','HONORARIOS POR SERVICIOS','ISR',0,'0100000010',1);
MERGE SAOPER USING (SELECT '03-ISR' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
		Descrip='OTRAS RENTAS', Clase='ISR', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
	INSERT (CodOper,Descrip,Clase,TipoOpe,Rango,Activo) VALUES ('03-ISR','OTRAS RENTAS','ISR',0,'0100000010',1);
MERGE SAOPER USING (SELECT '04-ISR' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
		Descrip='OTRAS RENTAS (Rentas Presuntas)', Clase='ISR', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
	INSERT (CodOper,Descrip,Clase,TipoOpe,Rango,Activo) VALUES ('04-ISR','OTRAS RENTAS (Rentas Presuntas)','ISR',0,'0100000010',1);
MERGE SAOPER USING (SELECT '05-ISR' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
		Descrip='INTERES PAGADOS A PER. JURID. RESIDENTE', Clase='ISR', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
	INSERT (CodOper,Descrip,Clase,TipoOpe,Rango,Activo) VALUES ('05-ISR','INTERES PAGADOS A PER. JURID. RESIDENTE','ISR',0,'0100000010',1);
MERGE SAOPER USING (SELECT '06-ISR' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
		Descrip='INTERES PAGADOS A PER. FISICA RESIDENTE', Clase='ISR', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
	INSERT (CodOper,Descrip,Clase,TipoOpe,Rango,Activo) VALUES ('06-ISR','INTERES PAGADOS A PER. FISICA RESIDENTE','ISR',0,'0100000010',1);
MERGE SAOPER USING (SELECT '07-ISR' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
		Descrip='RETENCION POR PROVEEDORES DEL ESTADO', Clase='ISR', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
	INSERT (CodOper,Descrip,Clase,TipoOpe,Rango,Activo) VALUES ('07-ISR','RETENCION POR PROVEEDORES DEL ESTADO','ISR',0,'0100000010',1);
MERGE SAOPER USING (SELECT '08-ISR' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
		Descrip='JUEGOS TELEFONICOS', Clase='ISR', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
	INSERT (CodOper,Descrip,Clase,TipoOpe,Rango,Activo) VALUES ('08-ISR','JUEGOS TELEFONICOS','ISR',0,'0100000010',1);"
        ' sql2 repeats the ISR part of sql1 word for word, so a change to an ISR description or
        ' flag has to be made in both strings.
        sql2 = "
MERGE SAOPER USING (SELECT '01-ISR' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
		Descrip='ALQUILERES', Clase='ISR', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
	INSERT (CodOper,Descrip,Clase,TipoOpe,Rango,Activo) VALUES ('01-ISR','ALQUILERES','ISR',0,'0100000010',1);
MERGE SAOPER USING (SELECT '02-ISR' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
		Descrip='HONORARIOS POR SERVICIOS', Clase='ISR', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
	INSERT (CodOper,Descrip,Clase,TipoOpe,Rango,Activo) VALUES ('02-ISR','HONORARIOS POR SERVICIOS','ISR',0,'0100000010',1);
MERGE SAOPER USING (SELECT '03-ISR' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
		Descrip='OTRAS RENTAS', Clase='ISR', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
	INSERT (CodOper,Descrip,Clase,TipoOpe,Rango,Activo) VALUES ('03-ISR','OTRAS RENTAS','ISR',0,'0100000010',1);
MERGE SAOPER USING (SELECT '04-ISR' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
		Descrip='OTRAS RENTAS (Rentas Presuntas)', Clase='ISR', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
	INSERT (CodOper,Descrip,Clase,TipoOpe,Rango,Activo) VALUES ('04-ISR','OTRAS RENTAS (Rentas Presuntas)','ISR',0,'0100000010',1);
MERGE SAOPER USING (SELECT '05-ISR' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
		Descrip='INTERES PAGADOS A PER. JURID. RESIDENTE', Clase='ISR', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
	INSERT (CodOper,Descrip,Clase,TipoOpe,Rango,Activo) VALUES ('05-ISR','INTERES PAGADOS A PER. JURID. RESIDENTE','ISR',0,'0100000010',1);
MERGE SAOPER USING (SELECT '06-ISR' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
		Descrip='INTERES PAGADOS A PER. FISICA RESIDENTE', Clase='ISR', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
	INSERT (CodOper,Descrip,Clase,TipoOpe,Rango,Activo) VALUES ('06-ISR','INTERES PAGADOS A PER. FISICA RESIDENTE','ISR',0,'0100000010',1);
MERGE SAOPER USING (SELECT '07-ISR' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
		Descrip='RETENCION POR PROVEEDORES DEL ESTADO', Clase='ISR', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
	INSERT (CodOper,Descrip,Clase,TipoOpe,Rango,Activo) VALUES ('07-ISR','RETENCION POR PROVEEDORES DEL ESTADO','ISR',0,'0100000010',1);
MERGE SAOPER USING (SELECT '08-ISR' AS CodOper) AS SRC ON SRC.CodOper = SAOPER.CodOper WHEN MATCHED THEN UPDATE  SET  
		Descrip='JUEGOS TELEFONICOS', Clase='ISR', TipoOpe=0, Rango='0100000010', Activo=1 WHEN NOT MATCHED THEN
	INSERT (CodOper,Descrip,Clase,TipoOpe,Rango,Activo) VALUES ('08-ISR','JUEGOS TELEFONICOS','ISR',0,'0100000010',1);"

        ' Below 9000601, the purchase-type codes 01 to 11 and 99 are seeded along with the ISR
        ' codes. From 9000601 on, only the ISR codes are merged. A database between 9000306 and
        ' 9000600 therefore gets the TipoTraE view and still the CodOper seed.
        If My.Settings.VerSaint < 9000601 Then
            ' Code 99 is merged by sql1 like the others, yet the view from
            ' CrearVista_Formato_606_1 excludes purchases whose CodOper is '99'.
            sql = sql1
        Else
            ' The ISR codes merged by either script are what the 606 ISR subquery turns into
            ' labels such as '02 - HONORARIOS POR SERVICIOS'.
            sql = sql2
        End If
        Dim cmd As New SqlCommand(sql, cnn)

        Try
            ' All MERGE statements go to the server as one batch without a transaction, so a
            ' failure part-way keeps the codes merged before it.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al insertar Tipos de Operación", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Seeds the SATAXES codes that the 606 and 607 views match by name. The ITBIS codes feed the
    ''' ITBIS columns through their LIKE patterns, and ISC and CDT feed the exact-match columns.
    ''' </summary>
    Public Sub InsertarImpuestos_ITBIS()
        Conexion()
        ' Every code after the first block is inserted only when absent and never updated, so an
        ' existing code keeps its rate and flags even when they differ from these values. IT18C,
        ' IT16C, I18SC and I16SC match the 606 cost patterns 'IT__C' and 'I__SC'. ITBIS, IT18S,
        ' IT16 and IT16S count only toward Total_ITBIS, and so toward Itbis_Adelantado.
        Dim sql As String
        ' The first block runs only while 'ITBIS' is missing. It moves every non-retention tax off
        ' TipoIVA 1 before adding ITBIS with TipoIVA 1 and making it the SACONF tax, so at that
        ' point ITBIS is the only such tax.
        sql = "IF NOT EXISTS(SELECT * FROM SATAXES WHERE CodTaxs='ITBIS')
                BEGIN
                UPDATE SATAXES SET TipoIVA=0 WHERE TipoIVA=1 AND EsReten=0
                INSERT INTO SATAXES (CodTaxs,Descrip,MtoTax,EsPorct,EsFijo,TipoIVA,EsLibroI,Activo,EsTaxVenta,EsTaxCompra,CodFacE)
                VALUES('ITBIS','ITBIS 18%',18,1,1,1,1,1,1,1,'01');
                UPDATE SACONF SET CodTaxs='ITBIS'
                END
                IF NOT EXISTS(SELECT * FROM SATAXES WHERE CodTaxs='IT18S')
                INSERT INTO SATAXES (CodTaxs,Descrip,MtoTax,EsPorct,EsFijo,TipoIVA,EsLibroI,Activo,EsTaxVenta,EsTaxCompra,CodFacE)
                VALUES('IT18S','ITBIS 18% SERVICIOS',18,1,1,0,1,1,1,1,'01');
                IF NOT EXISTS(SELECT * FROM SATAXES WHERE CodTaxs='I18SC')
                INSERT INTO SATAXES (CodTaxs,Descrip,MtoTax,EsPorct,EsFijo,TipoIVA,EsLibroI,Activo,EsTaxVenta,EsTaxCompra,CodFacE)
                VALUES('I18SC','ITBIS 18% SERVICIOS AL COSTO',18,1,1,0,1,1,1,1,'01');
                IF NOT EXISTS(SELECT * FROM SATAXES WHERE CodTaxs='IT18C')
                INSERT INTO SATAXES (CodTaxs,Descrip,MtoTax,EsPorct,EsFijo,TipoIVA,EsLibroI,Activo,EsTaxVenta,EsTaxCompra,CodFacE)
                VALUES('IT18C','ITBIS 18% AL COSTO',18,1,1,0,1,1,1,1,'01');
                IF NOT EXISTS(SELECT * FROM SATAXES WHERE CodTaxs='IT16')
                INSERT INTO SATAXES (CodTaxs,Descrip,MtoTax,EsPorct,EsFijo,TipoIVA,EsLibroI,Activo,EsTaxVenta,EsTaxCompra,CodFacE)
                VALUES('IT16','ITBIS 16%',16,1,1,0,1,1,1,1,'01');
                IF NOT EXISTS(SELECT * FROM SATAXES WHERE CodTaxs='IT16S')
                INSERT INTO SATAXES (CodTaxs,Descrip,MtoTax,EsPorct,EsFijo,TipoIVA,EsLibroI,Activo,EsTaxVenta,EsTaxCompra,CodFacE)
                VALUES('IT16S','ITBIS 16% SERVICIOS',16,1,1,0,1,1,1,1,'01');
                IF NOT EXISTS(SELECT * FROM SATAXES WHERE CodTaxs='I16SC')
                INSERT INTO SATAXES (CodTaxs,Descrip,MtoTax,EsPorct,EsFijo,TipoIVA,EsLibroI,Activo,EsTaxVenta,EsTaxCompra,CodFacE)
                VALUES('I16SC','ITBIS 16% SERVICIOS AL COSTO',16,1,1,0,1,1,1,1,'01');
                IF NOT EXISTS(SELECT * FROM SATAXES WHERE CodTaxs='IT16C')
                INSERT INTO SATAXES (CodTaxs,Descrip,MtoTax,EsPorct,EsFijo,TipoIVA,EsLibroI,Activo,EsTaxVenta,EsTaxCompra,CodFacE)
                VALUES('IT16C','ITBIS 16% AL COSTO',16,1,1,0,1,1,1,1,'01');
                IF NOT EXISTS(SELECT * FROM SATAXES WHERE CodTaxs='ISC')
                INSERT INTO SATAXES (CodTaxs,Descrip,MtoTax,EsPorct,EsFijo,TipoIVA,EsLibroI,Activo,EsTaxVenta,EsTaxCompra,CodFacE)
                VALUES('ISC','IMPUESTO SELECTIVO AL CONSUMO 10%',10,1,1,0,1,1,1,1,'01');
                IF NOT EXISTS(SELECT * FROM SATAXES WHERE CodTaxs='CDT')
                INSERT INTO SATAXES (CodTaxs,Descrip,MtoTax,EsPorct,EsFijo,TipoIVA,EsLibroI,Activo,EsTaxVenta,EsTaxCompra,CodFacE)
                VALUES('CDT','CONTRIBUCION DESARROLLO TELECOM. 2%',2,1,1,0,1,1,1,1,'01');"
        ' The UPDATE SACONF in the first block has no WHERE, so every SACONF row gets CodTaxs
        ' 'ITBIS' when that block runs.
        Dim cmd As New SqlCommand(sql, cnn)

        Try
            ' The whole script is one batch. After an error the statements already run stay
            ' applied, and a later call skips every code that now exists.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al insertar impuestos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
#End Region
End Module
