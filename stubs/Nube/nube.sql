-- Stands in for the cloud MySQL database of ConexNube.vb (registry of clients and installed products).
-- MariaDB DDL with only the columns ConexNube.vb names; load it with: mysql -u <user> -p<pass> <db> < nube.sql
CREATE TABLE IF NOT EXISTS DMXCLIENT (
  ID_Client VARCHAR(30) NOT NULL PRIMARY KEY,
  IdFiscal  VARCHAR(30),
  Descrip   VARCHAR(150),
  Direc     VARCHAR(300),
  Telf      VARCHAR(60),
  TelCel    VARCHAR(60),
  Email     VARCHAR(150),
  Ciudad    VARCHAR(60),
  Estado    VARCHAR(60),
  Pais      VARCHAR(60),
  Represent VARCHAR(60),
  FechaAct  DATETIME,
  EsCanal   INT NOT NULL DEFAULT 0,
  Status    INT NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS DMXREGPROD (
  ID         INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ID_Canal   VARCHAR(30),
  ID_Client  VARCHAR(30),
  Producto   VARCHAR(30),
  VersProd   VARCHAR(20),
  SeriProd   VARCHAR(60),
  FechaInst  DATETIME,
  FechaIni   DATETIME,
  FechaFin   DATETIME,
  DiasLic    INT NOT NULL DEFAULT 0,
  LicenSaint VARCHAR(60),
  KeySaint   VARCHAR(60),
  MesCurso   VARCHAR(10),
  BaseDatos  VARCHAR(60),
  Estacion   VARCHAR(60),
  Consultor  VARCHAR(100),
  UltValidac DATETIME
);
