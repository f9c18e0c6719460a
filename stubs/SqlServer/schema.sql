-- Stand-in for the SQL Server database of the accounting system (SQLite DDL, read by stubs/SqlServer).
-- Sales (Form9, Form10, Form48, Form41): tables with the columns the code names; the two views the program
-- creates with CREATE VIEW (Ventas.CrearVistaEdoCtasCxC, DocumentosVentas.CrearVistaDocumentVentas) as SQLite views.
CREATE TABLE IF NOT EXISTS SACLIE(CodClie VARCHAR(15) PRIMARY KEY, Descrip VARCHAR(60), Email VARCHAR(60), LimiteCred DECIMAL(28,4),
  Telef VARCHAR(30), Movil VARCHAR(30), ID3 VARCHAR(15), Direc1 VARCHAR(60), Direc2 VARCHAR(60), ZipCode VARCHAR(20), TipoPVP INT,
  TipoCli INT, FechaUV DATETIME, Saldo DECIMAL(28,4), PagosA DECIMAL(28,4));
CREATE TABLE IF NOT EXISTS SAACXC(NroUnico INTEGER PRIMARY KEY AUTOINCREMENT, CodSucu VARCHAR(5), CodClie VARCHAR(15), TipoCxc VARCHAR(2),
  NumeroD VARCHAR(20), NumeroN VARCHAR(20), Document VARCHAR(40), NroCtrol VARCHAR(20), FechaE DATETIME, FechaI DATETIME, FechaV DATETIME,
  Monto DECIMAL(28,4), MontoNeto DECIMAL(28,4), MtoTax DECIMAL(28,4), Factor DECIMAL(28,4), Saldo DECIMAL(28,4), SaldoMEx DECIMAL(28,4),
  SaldoAct DECIMAL(28,4), FromTran SMALLINT DEFAULT 0, EsUnPago SMALLINT DEFAULT 0, EsReten SMALLINT DEFAULT 0,
  CancelE DECIMAL(28,4), CancelC DECIMAL(28,4), CancelT DECIMAL(28,4), Notas1 VARCHAR(60), Notas2 VARCHAR(60), Notas3 VARCHAR(60),
  Notas4 VARCHAR(60), Notas5 VARCHAR(60), Notas6 VARCHAR(60), Notas7 VARCHAR(60), Notas8 VARCHAR(60), Notas9 VARCHAR(60),
  Notas10 VARCHAR(60), CodOper VARCHAR(10), CodUsua VARCHAR(10), CodVend VARCHAR(10), TipoAnul VARCHAR(10));
CREATE TABLE IF NOT EXISTS SAFACT(NroUnico INTEGER PRIMARY KEY AUTOINCREMENT, CodSucu VARCHAR(5), TipoFac VARCHAR(1), NumeroD VARCHAR(20),
  NumeroF VARCHAR(20), NumeroR VARCHAR(20), NroCtrol VARCHAR(20), OrdenC VARCHAR(20), CodClie VARCHAR(15), Descrip VARCHAR(60),
  ID3 VARCHAR(15), Direc1 VARCHAR(60), Direc2 VARCHAR(60), FechaE DATETIME, FechaI DATETIME, FechaV DATETIME, Monto DECIMAL(28,4),
  MtoTax DECIMAL(28,4), MtoTotal DECIMAL(28,4), Factor DECIMAL(28,4), Contado DECIMAL(28,4), Credito DECIMAL(28,4),
  CancelA DECIMAL(28,4) DEFAULT 0, CancelE DECIMAL(28,4) DEFAULT 0, CancelC DECIMAL(28,4) DEFAULT 0, CancelT DECIMAL(28,4) DEFAULT 0,
  CancelG DECIMAL(28,4) DEFAULT 0, CancelI DECIMAL(28,4) DEFAULT 0, RetenIVA DECIMAL(28,4) DEFAULT 0, ImpuestoD DECIMAL(28,4),
  FromTran SMALLINT DEFAULT 1, Notas1 VARCHAR(60), Notas2 VARCHAR(60), Notas3 VARCHAR(60), Notas4 VARCHAR(60), Notas5 VARCHAR(60),
  Notas6 VARCHAR(60), Notas7 VARCHAR(60), Notas8 VARCHAR(60), Notas9 VARCHAR(60), Notas10 VARCHAR(60), CodOper VARCHAR(10),
  CodUsua VARCHAR(10), CodVend VARCHAR(10), TipoAnul VARCHAR(10));
CREATE TABLE IF NOT EXISTS SSUSRS(CodUsua VARCHAR(10) PRIMARY KEY, Descrip VARCHAR(40), SData1 TEXT, SData2 TEXT);
CREATE TABLE IF NOT EXISTS FullPreMod(CodNivel INT, CodMod INT, CodPre INT, Resp INT, Clave INT);
CREATE TABLE IF NOT EXISTS SAVEND(CodVend VARCHAR(10) PRIMARY KEY, Descrip VARCHAR(40));
CREATE TABLE IF NOT EXISTS SAOPER(CodOper VARCHAR(10) PRIMARY KEY, Descrip VARCHAR(40));
CREATE TABLE IF NOT EXISTS SAZONA(CodZona VARCHAR(10) PRIMARY KEY, Descrip VARCHAR(40));
CREATE TABLE IF NOT EXISTS SACONV(CodConv VARCHAR(10) PRIMARY KEY, Descrip VARCHAR(40));
CREATE TABLE IF NOT EXISTS SACORRELSIS(CodSucu VARCHAR(5), FieldName VARCHAR(20), Prefijo VARCHAR(10), ValueInt INT);
CREATE TABLE IF NOT EXISTS FullTipoAnul(TipoAnul VARCHAR(10) PRIMARY KEY, Descrip VARCHAR(60));
INSERT OR IGNORE INTO FullTipoAnul VALUES('01','DETERIORO DE FACTURA PREIMPRESA'),('02','ERRORES DE IMPRESIÓN FACTURA PREIMPRESA'),
  ('03','IMPRESIÓN DEFECTUOSA'),('04','DUPLICIDAD DE FACTURA'),('05','CORRECIÓN DE LA INFORMACIÓN'),('06','CAMBIO DE PRODUCTOS'),
  ('07','DEVOLUCIÓN DE PRODUCTOS'),('08','OMISIÓN DE PRODUCTOS'),('09','ERRORES EN SECUENCIA DE NCF');
CREATE VIEW IF NOT EXISTS VW_ADM_SAACXC_SOLDANEX_FE AS
  SELECT CASE WHEN A.TipoCxc=10 THEN 'FAC' WHEN A.TipoCxc=41 THEN 'PAG'
    WHEN A.TipoCxc=31 AND A.FromTran=0 AND A.EsUnPago=1 AND A.EsReten=0 THEN 'N/C DEV'
    WHEN A.TipoCxc=31 AND A.FromTran=1 AND A.EsUnPago=0 AND A.EsReten=0 THEN 'N/C ADM'
    WHEN A.TipoCxc=31 AND A.FromTran=0 AND A.EsUnPago=0 AND A.EsReten=0 THEN 'RetISLR VTA'
    WHEN A.TipoCxc=31 AND A.EsReten=1 THEN 'RetISLR' WHEN A.TipoCxc=81 THEN 'RetIVA' WHEN A.TipoCxc=82 THEN 'DevRetIVA'
    WHEN A.TipoCxc=20 THEN 'N/D' WHEN A.TipoCxc=21 AND A.EsUnPago=1 THEN 'N/D' WHEN A.TipoCxc=25 THEN 'AJU' WHEN A.TipoCxc=50 THEN 'ADE'
    WHEN A.TipoCxc=70 THEN 'CUO' WHEN A.TipoCxc=60 THEN 'GIR' ELSE 'OTR' END AS TipoDoc,
    A.NumeroD, A.Document, A.CodClie, C.Descrip DesClie, A.FechaE, A.FechaI, A.FechaV, A.MontoNeto AS Monto, A.MtoTax, A.Monto AS MtoTotal,
    IFNULL(A.Factor,0) Factor, IFNULL(A.Saldo,0) Saldo, IFNULL(A.SaldoMEx,0) SaldoMEx, IFNULL(A.NumeroN,'') NumeroN,
    IFNULL(B.NumeroR,'') NumeroR, A.NroUnico, A.NroCtrol, B.OrdenC, A.TipoCxc, A.FromTran,
    CASE WHEN A.TipoCxc=10 AND A.FromTran=0 THEN 'A' ELSE '' END AS TipoFac, C.Email,
    A.Notas1, A.Notas2, A.Notas3, A.Notas4, A.Notas5, A.Notas6, A.Notas7, A.Notas8, A.Notas9, A.Notas10,
    A.CodOper, F.Descrip DesOper, A.CodUsua, D.Descrip DesUsua, A.CodVend, E.Descrip DesVend, A.TipoAnul, G.Descrip DescripAnul
  FROM SAACXC A LEFT JOIN SAFACT B ON B.NumeroD=A.NumeroD AND B.CodClie=A.CodClie AND B.TipoFac='A'
    LEFT JOIN SACLIE C ON C.CodClie=A.CodClie LEFT JOIN SSUSRS D ON D.CodUsua=A.CodUsua LEFT JOIN SAVEND E ON E.CodVend=A.CodVend
    LEFT JOIN SAOPER F ON F.CodOper=A.CodOper LEFT JOIN FullTipoAnul G ON G.TipoAnul=A.TipoAnul
  UNION ALL
  SELECT CASE A.TipoFac WHEN 'A' THEN 'FAC' ELSE 'DEV' END, A.NumeroD, A.NumeroD, A.CodClie, C.Descrip, A.FechaE, A.FechaI, A.FechaV,
    A.Monto, A.MtoTax, A.MtoTotal, IFNULL(A.Factor,0), 0, 0, CASE A.TipoFac WHEN 'A' THEN '' ELSE IFNULL(A.NumeroR,'') END,
    IFNULL(A.NumeroR,''), A.NroUnico, A.NroCtrol, A.OrdenC, CASE A.TipoFac WHEN 'A' THEN '10' ELSE A.TipoFac END, A.FromTran, A.TipoFac, C.Email,
    A.Notas1, A.Notas2, A.Notas3, A.Notas4, A.Notas5, A.Notas6, A.Notas7, A.Notas8, A.Notas9, A.Notas10,
    A.CodOper, F.Descrip, A.CodUsua, D.Descrip, A.CodVend, E.Descrip, A.TipoAnul, G.Descrip
  FROM SAFACT A LEFT JOIN SACLIE C ON C.CodClie=A.CodClie LEFT JOIN SSUSRS D ON D.CodUsua=A.CodUsua
    LEFT JOIN SAVEND E ON E.CodVend=A.CodVend LEFT JOIN SAOPER F ON F.CodOper=A.CodOper LEFT JOIN FullTipoAnul G ON G.TipoAnul=A.TipoAnul
  WHERE (A.FromTran=1 AND A.TipoFac='A') OR A.TipoFac='B';
CREATE VIEW IF NOT EXISTS VW_ADM_SAFACT_SOLDANEX_FE AS
  SELECT CASE A.TipoFac WHEN 'F' THEN 'PRE' WHEN 'E' THEN 'PED' WHEN 'C' THEN 'N/E' WHEN 'D' THEN 'DEV N/E' ELSE 'ESP' END AS TipoDoc,
    A.NumeroD, CASE A.TipoFac WHEN 'F' THEN 'PRESUPUESTO Nº  ' WHEN 'E' THEN 'PEDIDO Nº  ' WHEN 'C' THEN 'NOTA ENTREGA Nº  '
      WHEN 'D' THEN 'DEVOLUCION DE NOTA DE ENTREGA Nº  ' ELSE 'DOCUMENTO EN ESPERA Nº  ' END || A.NumeroD AS Document,
    A.CodClie, C.Descrip DesClie, A.NroCtrol, A.FechaE, IFNULL(A.FechaV,A.FechaE) FechaV, IFNULL(A.Monto,0) Monto, IFNULL(A.MtoTax,0) MtoTax,
    IFNULL(A.MtoTotal,0) MtoTotal, IFNULL(A.Contado,0) Contado, IFNULL(A.Credito,0) Credito, A.TipoFac, A.NumeroR, A.NroUnico, A.OrdenC,
    A.Notas1, A.Notas2, A.Notas3, A.Notas4, A.Notas5, A.Notas6, A.Notas7, A.Notas8, A.Notas9, A.Notas10,
    A.CodOper, B.Descrip DesOper, A.CodUsua, D.Descrip DesUsua, A.CodVend, E.Descrip DesVend, C.ID3
  FROM SAFACT A LEFT JOIN SAOPER B ON B.CodOper=A.CodOper LEFT JOIN SACLIE C ON C.CodClie=A.CodClie
    LEFT JOIN SSUSRS D ON D.CodUsua=A.CodUsua LEFT JOIN SAVEND E ON E.CodVend=A.CodVend
  WHERE A.TipoFac IN ('F','E','C','D','G');
