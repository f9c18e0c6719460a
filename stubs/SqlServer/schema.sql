-- Stand-in for SQL Server: SQLite schema of the accounting-system company tables and FULLEDITION tables (all in one file).
CREATE TABLE SACONF(CodSucu VARCHAR(60), Descrip VARCHAR(250), RIF VARCHAR(60), Direc1 VARCHAR(250), Direc2 VARCHAR(250), Telef VARCHAR(60), Email VARCHAR(60), Ciudad VARCHAR(60), Estado VARCHAR(60), Municipio VARCHAR(60), Pais VARCHAR(60), NroSerial VARCHAR(60), KeySerial VARCHAR(60), IdVersion INT, MesCurso VARCHAR(60), LlaveRNC VARCHAR(60), CodTaxs VARCHAR(60), AutoReten INT, CorrelUNC INT, IMailHost VARCHAR(60), IMailPort INT, IMailSSL INT, IMailUser VARCHAR(60), IMailPWD VARCHAR(60), IMailSender VARCHAR(60), IMailBody VARCHAR(4000), IMailEsBody VARCHAR(60), Factor DECIMAL(28,4), FactorM DECIMAL(28,4), UsaFactorM INT, SimbFac VARCHAR(60), EsMoneda INT, ImgFirma IMAGE, Imagen IMAGE);
CREATE TABLE SSUSRS(CodUsua VARCHAR(60), Descrip VARCHAR(250), SData1 VARCHAR(4000), SData2 VARCHAR(4000), SData3 VARCHAR(4000), Movil VARCHAR(60), Email VARCHAR(60), PinRes VARCHAR(60), PinPos VARCHAR(60), EsRes INT, EsPos INT, ImgFirma IMAGE, ImgUsua IMAGE, CodCargo VARCHAR(60), EmailPwd VARCHAR(60), EmailHost VARCHAR(60), EmailPort INT, EmailSSL INT, Activo INT, Level INT);
CREATE TABLE SSNIVL(CodNivl INT, Descrip VARCHAR(250));
CREATE TABLE SAVEND(CodVend VARCHAR(60), Descrip VARCHAR(250), CodUsua VARCHAR(60), Activo INT, Telef VARCHAR(60), Email VARCHAR(60));
CREATE TABLE SACLIE(CodClie VARCHAR(60), Descrip VARCHAR(250), ID3 VARCHAR(60), DescripExt VARCHAR(250), Represent VARCHAR(60), Direc1 VARCHAR(250), Direc2 VARCHAR(250), ZipCode VARCHAR(60), Telef VARCHAR(60), Movil VARCHAR(60), Email VARCHAR(60), Clase INT, TipoCli INT, TipoPVP INT, CodZona VARCHAR(60), CodVend VARCHAR(60), CodConv VARCHAR(60), CodAlte VARCHAR(60), Activo INT, EsCredito INT, LimiteCred DECIMAL(28,4), DiasCred INT, EsToleran INT, DiasTole INT, IntMora DECIMAL(28,4), Descto DECIMAL(28,4), EsMoneda INT, Saldo DECIMAL(28,4), PagosA VARCHAR(60), FechaE DATETIME, FechaUV DATETIME, FechaAct DATETIME, EsReten INT, Observa VARCHAR(250));
CREATE TABLE SAPROV(CodProv VARCHAR(60), Descrip VARCHAR(250), ID3 VARCHAR(60), Represent VARCHAR(60), Direc1 VARCHAR(250), Direc2 VARCHAR(250), ZipCode VARCHAR(60), Telef VARCHAR(60), Movil VARCHAR(60), Email VARCHAR(60), Clase INT, TipoPrv INT, Activo INT, DiasCred INT, EsMoneda INT, Saldo DECIMAL(28,4), PagosA VARCHAR(60), FechaE DATETIME, FechaAct DATETIME, EsReten INT, PorctRet DECIMAL(28,4), RetenISLR VARCHAR(60), Observa VARCHAR(250));
CREATE TABLE SAFACT(TipoFac VARCHAR(60), NumeroD VARCHAR(60), CodClie VARCHAR(60), Descrip VARCHAR(250), Document VARCHAR(60), NroCtrol VARCHAR(60), FechaE DATETIME, FechaI DATETIME, FechaV DATETIME, FechaT DATETIME, Monto DECIMAL(28,4), MtoTax DECIMAL(28,4), MtoTotal DECIMAL(28,4), Factor DECIMAL(28,4), Saldo DECIMAL(28,4), SaldoMEx DECIMAL(28,4), NumeroN VARCHAR(60), NroUnico INT, NroRegi INT, OrdenC VARCHAR(60), CodOper VARCHAR(60), CodUsua VARCHAR(60), CodSucu VARCHAR(60), CodEsta VARCHAR(60), Contado DECIMAL(28,4), Credito DECIMAL(28,4), TExento DECIMAL(28,4), TGravable DECIMAL(28,4), RetenIVA DECIMAL(28,4), CancelE DECIMAL(28,4), CancelC DECIMAL(28,4), CancelT DECIMAL(28,4), CancelI DECIMAL(28,4), CancelA DECIMAL(28,4), CancelG DECIMAL(28,4), Notas1 VARCHAR(250), Notas2 VARCHAR(250), Notas3 VARCHAR(250), Notas4 VARCHAR(250), Notas5 VARCHAR(250), Notas6 VARCHAR(250), Notas7 VARCHAR(250), Notas8 VARCHAR(250), Notas9 VARCHAR(250), Notas10 VARCHAR(250), ID3 VARCHAR(60), FromTran INT, EsReten INT, TipoAnul VARCHAR(60), FEC_Sync DATETIME, CodVend VARCHAR(60), NumeroR VARCHAR(60), NumeroF VARCHAR(60), Direc1 VARCHAR(250), Direc2 VARCHAR(250), Telef VARCHAR(60), ZipCode VARCHAR(60), EsUnPago INT, FacAfec VARCHAR(60), MtoPagos DECIMAL(28,4), MtoNCredito DECIMAL(28,4), MtoNDebito DECIMAL(28,4), Descto1 DECIMAL(28,4), Descto2 DECIMAL(28,4), Fletes DECIMAL(28,4), TotalPrd DECIMAL(28,4), TotalSrv DECIMAL(28,4), ImpuestoD DECIMAL(28,4), ONumero VARCHAR(60));
CREATE TABLE SACOMP(TipoCom VARCHAR(60), NumeroD VARCHAR(60), CodProv VARCHAR(60), Descrip VARCHAR(250), Document VARCHAR(60), NroCtrol VARCHAR(60), FechaE DATETIME, FechaI DATETIME, FechaV DATETIME, FechaT DATETIME, Monto DECIMAL(28,4), MtoTax DECIMAL(28,4), MtoTotal DECIMAL(28,4), Factor DECIMAL(28,4), Saldo DECIMAL(28,4), SaldoMEx DECIMAL(28,4), NumeroN VARCHAR(60), NroUnico INT, NroRegi INT, OrdenC VARCHAR(60), CodOper VARCHAR(60), CodUsua VARCHAR(60), CodSucu VARCHAR(60), CodEsta VARCHAR(60), Contado DECIMAL(28,4), Credito DECIMAL(28,4), TExento DECIMAL(28,4), TGravable DECIMAL(28,4), RetenIVA DECIMAL(28,4), CancelE DECIMAL(28,4), CancelC DECIMAL(28,4), CancelT DECIMAL(28,4), CancelI DECIMAL(28,4), CancelA DECIMAL(28,4), CancelG DECIMAL(28,4), Notas1 VARCHAR(250), Notas2 VARCHAR(250), Notas3 VARCHAR(250), Notas4 VARCHAR(250), Notas5 VARCHAR(250), Notas6 VARCHAR(250), Notas7 VARCHAR(250), Notas8 VARCHAR(250), Notas9 VARCHAR(250), Notas10 VARCHAR(250), ID3 VARCHAR(60), FromTran INT, EsReten INT, TipoAnul VARCHAR(60), FEC_Sync DATETIME, NumeroR VARCHAR(60), Direc1 VARCHAR(250), Direc2 VARCHAR(250), Telef VARCHAR(60), ZipCode VARCHAR(60), Descto1 DECIMAL(28,4), Descto2 DECIMAL(28,4), Fletes DECIMAL(28,4), TotalPrd DECIMAL(28,4), TotalSrv DECIMAL(28,4), FechaR DATETIME, FechaL DATETIME, TipoCxP INT, TipoTraE INT, ONumero VARCHAR(60));
CREATE TABLE SAACXC(NroUnico INT, NroRegi INT, CodClie VARCHAR(60), CodVend VARCHAR(60), CodOper VARCHAR(60), CodUsua VARCHAR(60), CodSucu VARCHAR(60), CodEsta VARCHAR(60), CodTarj VARCHAR(60), TipoCxc INT, NumeroD VARCHAR(60), NumeroN VARCHAR(60), NumeroR VARCHAR(60), NumeroT VARCHAR(60), Document VARCHAR(60), NroCtrol VARCHAR(60), OrdenC VARCHAR(60), FechaE DATETIME, FechaI DATETIME, FechaV DATETIME, FechaT DATETIME, Monto DECIMAL(28,4), MontoNeto DECIMAL(28,4), MontoMEx DECIMAL(28,4), MtoTax DECIMAL(28,4), MtoTotal DECIMAL(28,4), Factor DECIMAL(28,4), Saldo DECIMAL(28,4), SaldoMEx DECIMAL(28,4), SaldoAct DECIMAL(28,4), SaldoOrg DECIMAL(28,4), BaseImpo DECIMAL(28,4), TExento DECIMAL(28,4), TGravable DECIMAL(28,4), RetenIVA DECIMAL(28,4), CancelE DECIMAL(28,4), CancelC DECIMAL(28,4), CancelT DECIMAL(28,4), CancelI DECIMAL(28,4), CancelA DECIMAL(28,4), CancelG DECIMAL(28,4), EsReten INT, EsUnPago INT, FromTran INT, FacAfec VARCHAR(60), TipoFac VARCHAR(60), TipoAnul VARCHAR(60), ImpuestoD DECIMAL(28,4), Refere VARCHAR(60), Notas1 VARCHAR(250), Notas2 VARCHAR(250), Notas3 VARCHAR(250), Notas4 VARCHAR(250), Notas5 VARCHAR(250), Notas6 VARCHAR(250), Notas7 VARCHAR(250), Notas8 VARCHAR(250), Notas9 VARCHAR(250), Notas10 VARCHAR(250));
CREATE TABLE SAACXP(NroUnico INT, NroRegi INT, MontoNeto DECIMAL(28,4), EsUnPago INT, CodProv VARCHAR(60), CodOper VARCHAR(60), CodUsua VARCHAR(60), CodSucu VARCHAR(60), CodEsta VARCHAR(60), TipoCxP INT, TipoTraE INT, NumeroD VARCHAR(60), NumeroN VARCHAR(60), Document VARCHAR(60), NroCtrol VARCHAR(60), OrdenC VARCHAR(60), FechaE DATETIME, FechaI DATETIME, FechaV DATETIME, FechaT DATETIME, FechaR DATETIME, FechaO DATETIME, Monto DECIMAL(28,4), MontoMEx DECIMAL(28,4), MtoTax DECIMAL(28,4), MtoTotal DECIMAL(28,4), Factor DECIMAL(28,4), Saldo DECIMAL(28,4), SaldoMEx DECIMAL(28,4), SaldoAct DECIMAL(28,4), BaseImpo DECIMAL(28,4), TExento DECIMAL(28,4), RetenIVA DECIMAL(28,4), CancelE DECIMAL(28,4), CancelC DECIMAL(28,4), CancelT DECIMAL(28,4), CancelI DECIMAL(28,4), EsReten INT, FromTran INT, Notas1 VARCHAR(250), Notas2 VARCHAR(250), Notas3 VARCHAR(250), Notas4 VARCHAR(250), Notas5 VARCHAR(250), Notas6 VARCHAR(250), Notas7 VARCHAR(250), Notas8 VARCHAR(250), Notas9 VARCHAR(250), Notas10 VARCHAR(250));
CREATE TABLE SAESTA(CodEsta VARCHAR(60), Descrip VARCHAR(250), Activo INT);
CREATE TABLE SAOPER(CodOper VARCHAR(60), Descrip VARCHAR(250), Activo INT, EsReten INT);
CREATE TABLE SATARJ(CodTarj VARCHAR(60), Descrip VARCHAR(250), Clase INT, TipoIns INT, TipoTra INT, Activo INT, Impuesto DECIMAL(28,4), ImpuestoD DECIMAL(28,4), RetenIVA DECIMAL(28,4), Monto DECIMAL(28,4));
CREATE TABLE SACORRELSIS(CodSucu VARCHAR(60), FieldName VARCHAR(60), Descrip VARCHAR(250), Prefijo VARCHAR(60), ValueInt INT, ValueStr VARCHAR(60), LenCorrel INT, Desde INT, Hasta INT, ValHasta DATETIME);
CREATE TABLE SAZONA(CodZona VARCHAR(60), Descrip VARCHAR(250));
CREATE TABLE SACONV(CodConv VARCHAR(60), Descrip VARCHAR(250));
CREATE TABLE SATAXES(CodTaxs VARCHAR(60), Descrip VARCHAR(250), Activo INT, EsReten INT, EsPorct INT, EsFijo INT, EsLibroI INT, EsTaxVenta INT, EsTaxCompra INT, MtoTax DECIMAL(28,4), TipoIVA INT, CodFacE VARCHAR(60));
CREATE TABLE SBBANC(CodBanc VARCHAR(60), Descripcion VARCHAR(250), SaldoAct DECIMAL(28,4), NOpe INT, NOpe4 INT, Activo INT);
CREATE TABLE SBTRAN(NOpe INT, CodBanc VARCHAR(60), CodSucu VARCHAR(60), CodOper VARCHAR(60), CodUsua VARCHAR(60), CodEsta VARCHAR(60), CodBene VARCHAR(60), Descripcion VARCHAR(250), Documento VARCHAR(60), Fecha DATETIME, FechaLib DATETIME, FecConc DATETIME, NoConc VARCHAR(60), Estado VARCHAR(60), Monto DECIMAL(28,4), MontoE DECIMAL(28,4), MtoCr DECIMAL(28,4), MtoDb DECIMAL(28,4), NumeroT VARCHAR(60), NroComp VARCHAR(60), CDCD VARCHAR(60), AOD VARCHAR(60), OBCP VARCHAR(60), CRefer VARCHAR(60));
CREATE TABLE SBDTRN(NOpe INT, NLinea INT, CodBanc VARCHAR(60), CodCta VARCHAR(60), CodSucu VARCHAR(60), CodOper VARCHAR(60), CodUsua VARCHAR(60), CodEsta VARCHAR(60), Descripcion VARCHAR(250), Fecha DATETIME, Monto DECIMAL(28,4), MontoE DECIMAL(28,4), MtoCr DECIMAL(28,4), MtoDb DECIMAL(28,4), NumeroT VARCHAR(60), CDCD VARCHAR(60), EncOpe VARCHAR(60), SiTercero VARCHAR(60), CodTercero VARCHAR(60), Tercero VARCHAR(60));
CREATE TABLE FullMod(CodMod INT IDENTITY(1,1) PRIMARY KEY, Descrip VARCHAR(250), CodPadre INT);
CREATE TABLE FullPerMod(CodNivel INT, CodMod INT, Resp INT);
CREATE TABLE FullPreMod(CodNivel INT, CodMod INT, CodPre INT, Resp INT, Clave INT);
CREATE TABLE FullClavMod(CodNivel INT, CodMod INT, CodPre INT, CodNivAs INT);
CREATE TABLE FullCargos(CodCargo VARCHAR(60), Descrip VARCHAR(250));
CREATE TABLE DMXPARAM(App VARCHAR(60), Serial VARCHAR(60), IdVersion INT, FechaI DATETIME);
CREATE TABLE FullInstal(CodPC INT IDENTITY(1,1) PRIMARY KEY, Estacion VARCHAR(60), IP VARCHAR(60), EsServidor INT, Estatus INT);
CREATE TABLE FullAudi(NroCaso INT IDENTITY(1,1) PRIMARY KEY, Usuario VARCHAR(60), Estacion VARCHAR(60), FechaCaso DATETIME, Caso VARCHAR(4000), NroDocument VARCHAR(60), NroDocAfect VARCHAR(60), FechaDoc DATETIME, Modulo VARCHAR(60), Empresa VARCHAR(60));
CREATE TABLE FullRedSocial(CodRed INT IDENTITY(1,1) PRIMARY KEY, FaceBook VARCHAR(60), Twitter VARCHAR(60), Instagram VARCHAR(60), PagWeb VARCHAR(60));
CREATE TABLE FullConfWhatsApp(ApiID INT IDENTITY(1,1) PRIMARY KEY, ApiPhone VARCHAR(60), ApiToken VARCHAR(4000), ApiPlant VARCHAR(60), ApiParam1 INT, ApiParam2 INT, ApiParam3 INT, ApiParam4 INT, ApiParam5 INT, Activo INT);
CREATE TABLE FullEnviWhatsApp(EnvID INT IDENTITY(1,1) PRIMARY KEY, ApiID INT, CodEsta VARCHAR(60), CodUsua VARCHAR(60), Modulo VARCHAR(60), NumeroD VARCHAR(60), TipoDoc VARCHAR(60), NombArch VARCHAR(60), EnvPhone VARCHAR(60), EnvCodig VARCHAR(60), EnvNombr VARCHAR(60), EnvTabla VARCHAR(60), FechaE DATETIME);
CREATE TABLE FullTasasDia(CodTas INT IDENTITY(1,1) PRIMARY KEY, FechaTasa DATETIME, TasAnt DECIMAL(28,4), TasAct DECIMAL(28,4), CodUsua VARCHAR(60), CodEsta VARCHAR(60));
CREATE TABLE FullTipoAnul(TipoAnul VARCHAR(60), Descrip VARCHAR(250));
CREATE TABLE FullConexNom(Descrip VARCHAR(250), Rif VARCHAR(60), DesIstan VARCHAR(60), DesBD VARCHAR(60), Usuario VARCHAR(60), Pass VARCHAR(60), NivelAso VARCHAR(60), CodNivAso INT, DescripAso VARCHAR(250), CodCon VARCHAR(60), TipoNom VARCHAR(60), CadConexNom VARCHAR(250), CadConexAdm VARCHAR(250));
CREATE TABLE FullConfReport(CodRep INT IDENTITY(1,1) PRIMARY KEY, Descrip VARCHAR(250), CodEsta VARCHAR(60), Modulo VARCHAR(60), Ruta VARCHAR(250), EsSQL INT, TipoRep INT);
CREATE DATABASE FULLEDITION;
GO
CREATE VIEW VW_ADM_SAACXP_SOLDANEX_FE AS SELECT CASE WHEN A.TipoCxP = 10 THEN 'FAC' WHEN A.TipoCxP = 20 THEN 'AJU' WHEN A.TipoCxP = 21 AND A.EsReten = 1 THEN 'RetISLR' WHEN A.TipoCxP = 21 AND A.FromTran = 1 THEN 'N/D ADM' WHEN A.TipoCxP = 21 THEN 'N/D DEV' WHEN A.TipoCxP IN (30, 31, 35) THEN 'N/C' WHEN A.TipoCxP = 41 THEN 'PAG' WHEN A.TipoCxP = 50 THEN 'ADE' WHEN A.TipoCxP = 60 THEN 'GIR' WHEN A.TipoCxP = 70 THEN 'CUO' WHEN A.TipoCxP IN (81, 82) THEN 'RetIVA' ELSE 'OTR' END AS TipoDoc,
 A.NumeroD, A.Document, A.CodProv, C.Descrip AS DesProv, A.NroCtrol, A.FechaE, A.FechaI, A.FechaV, CAST(IFNULL(A.MontoNeto, 0) AS REAL) AS Monto, CAST(IFNULL(A.MtoTax, 0) AS REAL) AS MtoTax, CAST(IFNULL(A.Monto, 0) AS REAL) AS MtoTotal, CAST(IFNULL(A.Factor, 0) AS REAL) AS Factor, CAST(IFNULL(A.Saldo, 0) AS REAL) AS Saldo, CAST(IFNULL(A.SaldoMEx, 0) AS REAL) AS SaldoMEx,
 IFNULL(A.NumeroN, '') AS NumeroN, A.NroUnico, A.TipoCxP, A.TipoTraE, A.OrdenC, A.Notas1, A.Notas2, A.Notas3, A.Notas4, A.Notas5, A.Notas6, A.Notas7, A.Notas8, A.Notas9, A.Notas10, A.CodOper, B.Descrip AS DesOper, A.CodUsua, D.Descrip AS DesUsua
 FROM SAACXP A LEFT JOIN SAOPER B ON B.CodOper = A.CodOper LEFT JOIN SAPROV C ON C.CodProv = A.CodProv LEFT JOIN SSUSRS D ON D.CodUsua = A.CodUsua;
GO
CREATE VIEW VW_ADM_SAACXC_SOLDANEX_FE AS SELECT CASE WHEN A.TipoCxc = 10 THEN 'FAC' WHEN A.TipoCxc = 20 THEN 'N/D' WHEN A.TipoCxc = 31 AND A.EsReten = 1 THEN 'RetISLR' WHEN A.TipoCxc = 31 AND A.FromTran = 1 THEN 'N/C ADM' WHEN A.TipoCxc = 31 AND A.EsUnPago = 1 THEN 'N/C DEV' WHEN A.TipoCxc = 31 THEN 'RetISLR VTA' WHEN A.TipoCxc = 41 THEN 'PAG' WHEN A.TipoCxc = 50 THEN 'ADE' WHEN A.TipoCxc = 60 THEN 'GIR' WHEN A.TipoCxc = 70 THEN 'CUO' WHEN A.TipoCxc = 81 THEN 'RetIVA' ELSE 'OTR' END AS TipoDoc,
 A.NumeroD, A.Document, A.CodClie, C.Descrip AS DesClie, A.FechaE, A.FechaI, A.FechaV, CAST(IFNULL(A.MontoNeto, 0) AS REAL) AS Monto, CAST(IFNULL(A.MtoTax, 0) AS REAL) AS MtoTax, CAST(IFNULL(A.Monto, 0) AS REAL) AS MtoTotal, CAST(IFNULL(A.Factor, 0) AS REAL) AS Factor, CAST(IFNULL(A.Saldo, 0) AS REAL) AS Saldo, CAST(IFNULL(A.SaldoMEx, 0) AS REAL) AS SaldoMEx,
 IFNULL(A.NumeroN, '') AS NumeroN, IFNULL(A.NumeroR, '') AS NumeroR, A.NroUnico, A.NroCtrol, A.OrdenC, A.TipoCxc, A.FromTran, A.TipoFac, C.Email, A.Notas1, A.Notas2, A.Notas3, A.Notas4, A.Notas5, A.Notas6, A.Notas7, A.Notas8, A.Notas9, A.Notas10, A.CodOper, B.Descrip AS DesOper, A.CodUsua, D.Descrip AS DesUsua, A.CodVend, V.Descrip AS DesVend, A.TipoAnul, T.Descrip AS DescripAnul
 FROM SAACXC A LEFT JOIN SAOPER B ON B.CodOper = A.CodOper LEFT JOIN SACLIE C ON C.CodClie = A.CodClie LEFT JOIN SSUSRS D ON D.CodUsua = A.CodUsua LEFT JOIN SAVEND V ON V.CodVend = A.CodVend LEFT JOIN FullTipoAnul T ON T.TipoAnul = A.TipoAnul;
GO
CREATE VIEW VW_ADM_SAFACT_SOLDANEX_FE AS SELECT CASE A.TipoFac WHEN 'F' THEN 'PRE' WHEN 'E' THEN 'PED' WHEN 'C' THEN 'N/E' WHEN 'D' THEN 'DEV N/E' ELSE 'ESP' END AS TipoDoc,
 A.NumeroD, A.Document, A.CodClie, C.Descrip AS DesClie, A.NroCtrol, A.FechaE, A.FechaV, CAST(IFNULL(A.Monto, 0) AS REAL) AS Monto, CAST(IFNULL(A.MtoTax, 0) AS REAL) AS MtoTax, CAST(IFNULL(A.MtoTotal, 0) AS REAL) AS MtoTotal, CAST(IFNULL(A.Contado, 0) AS REAL) AS Contado, CAST(IFNULL(A.Credito, 0) AS REAL) AS Credito, A.TipoFac, IFNULL(A.NumeroR, '') AS NumeroR, A.NroUnico, A.OrdenC, A.Notas1, A.Notas2, A.Notas3, A.Notas4, A.Notas5, A.Notas6, A.Notas7, A.Notas8, A.Notas9, A.Notas10,
 A.CodOper, B.Descrip AS DesOper, A.CodUsua, D.Descrip AS DesUsua, A.CodVend, V.Descrip AS DesVend, A.ID3
 FROM SAFACT A LEFT JOIN SAOPER B ON B.CodOper = A.CodOper LEFT JOIN SACLIE C ON C.CodClie = A.CodClie LEFT JOIN SSUSRS D ON D.CodUsua = A.CodUsua LEFT JOIN SAVEND V ON V.CodVend = A.CodVend WHERE A.TipoFac IN ('F', 'E', 'C', 'D', 'G');
GO
CREATE VIEW VW_ADM_SACOMP_SOLDANEX_FE AS SELECT CASE A.TipoCom WHEN 'S' THEN 'COTZ' WHEN 'L' THEN 'O/C' WHEN 'J' THEN 'N/E' WHEN 'K' THEN 'DEV N/E' ELSE 'ESP' END AS TipoDoc,
 A.NumeroD, A.Document, A.CodProv, C.Descrip AS DesProv, A.NroCtrol, A.FechaE, A.FechaV, CAST(IFNULL(A.Monto, 0) AS REAL) AS Monto, CAST(IFNULL(A.MtoTax, 0) AS REAL) AS MtoTax, CAST(IFNULL(A.MtoTotal, 0) AS REAL) AS MtoTotal, CAST(IFNULL(A.Factor, 0) AS REAL) AS Factor, A.TipoCom, IFNULL(A.NumeroN, '') AS NumeroN, A.NroUnico, A.OrdenC, A.Notas1, A.Notas2, A.Notas3, A.Notas4, A.Notas5, A.Notas6, A.Notas7, A.Notas8, A.Notas9, A.Notas10,
 A.CodOper, B.Descrip AS DesOper, A.CodUsua, D.Descrip AS DesUsua, A.ID3
 FROM SACOMP A LEFT JOIN SAOPER B ON B.CodOper = A.CodOper LEFT JOIN SAPROV C ON C.CodProv = A.CodProv LEFT JOIN SSUSRS D ON D.CodUsua = A.CodUsua WHERE A.TipoCom IN ('S', 'L', 'J', 'K', 'M');
GO
CREATE PROCEDURE SP_FULLPERMOD 
@CodUsua VARCHAR(20),@CodMod INT
WITH ENCRYPTION AS
	SELECT 
		A.CodUsua,
        CONVERT(INT,CONCAT(SUBSTRING(A.SData2,193,1),SUBSTRING(A.SData1,77,1))) CodNivel,
		B.CodMod,
		C.Descrip,
		B.Resp
	FROM SSUSRS A
		INNER JOIN FullPerMod B ON B.CodNivel=CONVERT(INT,CONCAT(SUBSTRING(A.SData2,193,1),SUBSTRING(A.SData1,77,1)))
		INNER JOIN FullMod C ON C.CodMod=B.CodMod
	WHERE A.CodUsua=@CodUsua AND C.CodMod=@CodMod;
GO
CREATE PROCEDURE SP_FULLPREMOD 
@CodUsua VARCHAR(20), @CodMod INT, @CodPre INT
WITH ENCRYPTION AS
	SELECT 
		A.CodUsua,
		CONVERT(INT,CONCAT(SUBSTRING(A.SData2,193,1),SUBSTRING(A.SData1,77,1))) CodNivel,
		B.CodMod,
		B.CodPre,
		B.Resp,
		B.Clave
	FROM SSUSRS A
		INNER JOIN FullPreMod B ON B.CodNivel= CONVERT(INT,CONCAT(SUBSTRING(A.SData2,193,1),SUBSTRING(A.SData1,77,1)))
	WHERE A.CodUsua=@CodUsua AND B.CodMod=@CodMod AND B.CodPre=@CodPre;
GO
CREATE PROCEDURE SP_FULLCLAMOD 
@CodUsua VARCHAR(20), @CodMod INT, @CodPre INT, @CodNivlAs VARCHAR(20),@CodUsuaAs VARCHAR(20)
WITH ENCRYPTION AS
	SELECT 
		A.CodUsua,
		CONVERT(INT,CONCAT(SUBSTRING(A.SData2,193,1),SUBSTRING(A.SData1,77,1))) CodNivel,
		B.CodMod,
		B.CodPre,
		B.CodNivAs,
		C.CodUsua UserAs
	FROM SSUSRS A 
		INNER JOIN FullClavMod B ON B.CodNivel=CONVERT(INT,CONCAT(SUBSTRING(A.SData2,193,1),SUBSTRING(A.SData1,77,1)))
		INNER JOIN SSUSRS C ON B.CodNivAs=CONVERT(INT,CONCAT(SUBSTRING(C.SData2,193,1),SUBSTRING(C.SData1,77,1)))
	WHERE A.CodUsua=@CodUsua AND B.CodMod=@CodMod AND B.CodPre=@CodPre AND B.CodNivAs=@CodNivlAs AND C.CodUsua=@CodUsuaAs;
GO
-- Taxes (issue 8): the program's T-SQL views read by Form30 (607) and Form34 (IVA TXT), as SQLite views with the same column order.
GO
CREATE VIEW VW_ADM_607_SOLDANEX_FE AS SELECT replace(substr(B.ID3, -11), '-', '') AS RNC, CASE WHEN length(replace(B.ID3, '-', '')) = 9 THEN '1' ELSE '2' END AS TipoClie,
 CASE WHEN instr(A.NumeroD, 'B') > 0 THEN substr(A.NumeroD, instr(A.NumeroD, 'B'), 11) WHEN instr(A.NumeroD, 'E') > 0 THEN substr(A.NumeroD, instr(A.NumeroD, 'E'), 13) ELSE A.NumeroD END AS NCF,
 '' AS NCF_Modificado, '01 - Ingresos por Operaciones (No Financieros)' AS TipoIngreso, strftime('%Y%m%d', A.FechaE) AS FechaF, '' AS FechaRet,
 A.TGravable + A.TExento AS MontoFac, A.MtoTax AS ItbisFac, 0 AS RetItbis, '' AS ItbisPercibido, 0 AS Retencion_Renta, '' AS ISRPercibido, 0 AS ISC, 0 AS OtrosImp, A.Fletes AS Propina,
 A.CancelE AS Efectivo, A.CancelC AS ChTraDep, A.CancelT AS Tarjeta, A.Credito AS Credito, 0 AS Bono, A.CancelG AS Permuta, 0 AS OtrasFormas,
 A.FechaE, NULL AS FechaISR, NULL AS FechaITBIS, strftime('%Y%m', A.FechaE) AS Periodo, A.Descrip, A.Telef, IFNULL(A.Direc1, '') + IFNULL(A.Direc2, '') AS Direccion,
 CASE WHEN A.TipoFac = 'A' THEN 1 ELSE -1 END AS Signo, A.NroUnico, A.FEC_Sync, A.NumeroD, A.TipoFac, A.CodClie, B.Email, 1 AS EsValidoRNC, 1 AS EsValidoNCF,
 CASE WHEN instr(A.NumeroD, 'B') > 0 THEN substr(A.NumeroD, instr(A.NumeroD, 'B'), 3) WHEN instr(A.NumeroD, 'E') > 0 THEN substr(A.NumeroD, instr(A.NumeroD, 'E'), 3) ELSE substr(A.NumeroD, 1, 3) END AS Prefijo
 FROM SAFACT A LEFT JOIN SACLIE B ON B.CodClie = A.CodClie WHERE A.CodClie <> 'NULO' AND A.TipoFac IN ('A', 'B');
GO
CREATE VIEW VW_ADM_RETIVA_TXT_SOLDANEX_FE AS SELECT RETE.FechaE AS FechaR, PROV.ID3, PROV.Descrip, RETE.NumeroD AS NroReten, IFNULL(RETE.Monto, 0) AS MtoReten,
 round(IFNULL(RETE.Monto, 0) * 100.0 / CASE WHEN IFNULL(FACT.MtoTax, 0) = 0 THEN 1 ELSE FACT.MtoTax END, 2) AS AlicReten,
 CASE FACT.TipoCxP WHEN 10 THEN '01-FAC' WHEN 30 THEN '02-N/D' ELSE '03-N/C' END AS TipoDoc, FACT.NumeroD AS Doc, CASE WHEN FACT.TipoCxP = 21 THEN FACT.NumeroN ELSE '0' END AS DocAfect,
 IFNULL(FACT.NroCtrol, '') AS NroCtrol, FACT.BaseImpo, FACT.MtoTax AS Impuesto, FACT.TExento AS Exento, FACT.BaseImpo + FACT.TExento + FACT.MtoTax AS MtoTotal,
 round(FACT.MtoTax * 100.0 / CASE WHEN IFNULL(FACT.BaseImpo, 0) = 0 THEN 1 ELSE FACT.BaseImpo END, 2) AS AlicIVA,
 CASE WHEN length(RETE.NumeroD) > 8 THEN CAST(substr(RETE.NumeroD, 7, 8) AS INTEGER) ELSE RETE.NumeroD END AS Reten, strftime('%Y%m', RETE.FechaE) AS Periodo,
 RETE.NroUnico, RETE.CodProv, PROV.Email, CASE WHEN RETE.TipoCxP = 81 THEN 1 ELSE -1 END AS Signo
 FROM SAACXP RETE LEFT JOIN SAACXP FACT ON FACT.NroUnico = RETE.NroRegi LEFT JOIN SAPROV PROV ON PROV.CodProv = RETE.CodProv WHERE RETE.TipoCxP IN (81, 82);
GO
-- Supplier pictures and supplier extra data (Proveedores.MostrarProveedores / GuardarImagenProveedor / BorrarProveedor).
CREATE TABLE SAIPRV(CodProv VARCHAR(60), Imagen IMAGE);
CREATE TABLE SAEPRV(CodProv VARCHAR(60));
CREATE TABLE SAPAIS(Pais VARCHAR(60), Descrip VARCHAR(250));
CREATE TABLE SAESTADO(Estado VARCHAR(60), Descrip VARCHAR(250));
CREATE TABLE SACIUDAD(Ciudad VARCHAR(60), Descrip VARCHAR(250));
CREATE TABLE SAMUNICIPIO(Municipio VARCHAR(60), Descrip VARCHAR(250));
