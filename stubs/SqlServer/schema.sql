-- Taxes (issue 8): the program's T-SQL views read by Form30 (607) and Form34 (IVA TXT), as SQLite views with the same column order.
CREATE VIEW VW_ADM_607_SOLDANEX_FE AS SELECT replace(substr(B.ID3, -11), '-', '') AS RNC, CASE WHEN length(replace(B.ID3, '-', '')) = 9 THEN '1' ELSE '2' END AS TipoClie,
 CASE WHEN instr(A.NumeroD, 'B') > 0 THEN substr(A.NumeroD, instr(A.NumeroD, 'B'), 11) WHEN instr(A.NumeroD, 'E') > 0 THEN substr(A.NumeroD, instr(A.NumeroD, 'E'), 13) ELSE A.NumeroD END AS NCF,
 '' AS NCF_Modificado, '01 - Ingresos por Operaciones (No Financieros)' AS TipoIngreso, strftime('%Y%m%d', A.FechaE) AS FechaF, '' AS FechaRet,
 A.TGravable + A.TExento AS MontoFac, A.MtoTax AS ItbisFac, 0 AS RetItbis, '' AS ItbisPercibido, 0 AS Retencion_Renta, '' AS ISRPercibido, 0 AS ISC, 0 AS OtrosImp, A.Fletes AS Propina,
 A.CancelE AS Efectivo, A.CancelC AS ChTraDep, A.CancelT AS Tarjeta, A.Credito AS Credito, 0 AS Bono, A.CancelG AS Permuta, 0 AS OtrasFormas,
 A.FechaE, NULL AS FechaISR, NULL AS FechaITBIS, strftime('%Y%m', A.FechaE) AS Periodo, A.Descrip, A.Telef, IFNULL(A.Direc1, '') || IFNULL(A.Direc2, '') AS Direccion,
 CASE WHEN A.TipoFac = 'A' THEN 1 ELSE -1 END AS Signo, A.NroUnico, A.FEC_Sync, A.NumeroD, A.TipoFac, A.CodClie, B.Email, 1 AS EsValidoRNC, 1 AS EsValidoNCF,
 CASE WHEN instr(A.NumeroD, 'B') > 0 THEN substr(A.NumeroD, instr(A.NumeroD, 'B'), 3) WHEN instr(A.NumeroD, 'E') > 0 THEN substr(A.NumeroD, instr(A.NumeroD, 'E'), 3) ELSE substr(A.NumeroD, 1, 3) END AS Prefijo
 FROM SAFACT A LEFT JOIN SACLIE B ON B.CodClie = A.CodClie WHERE A.CodClie <> 'NULO' AND A.TipoFac IN ('A', 'B');
CREATE VIEW VW_ADM_RETIVA_TXT_SOLDANEX_FE AS SELECT RETE.FechaE AS FechaR, PROV.ID3, PROV.Descrip, RETE.NumeroD AS NroReten, IFNULL(RETE.Monto, 0) AS MtoReten,
 round(IFNULL(RETE.Monto, 0) * 100.0 / CASE WHEN IFNULL(FACT.MtoTax, 0) = 0 THEN 1 ELSE FACT.MtoTax END, 2) AS AlicReten,
 CASE FACT.TipoCxP WHEN 10 THEN '01-FAC' WHEN 30 THEN '02-N/D' ELSE '03-N/C' END AS TipoDoc, FACT.NumeroD AS Doc, CASE WHEN FACT.TipoCxP = 21 THEN FACT.NumeroN ELSE '0' END AS DocAfect,
 IFNULL(FACT.NroCtrol, '') AS NroCtrol, FACT.BaseImpo, FACT.MtoTax AS Impuesto, FACT.TExento AS Exento, FACT.BaseImpo + FACT.TExento + FACT.MtoTax AS MtoTotal,
 round(FACT.MtoTax * 100.0 / CASE WHEN IFNULL(FACT.BaseImpo, 0) = 0 THEN 1 ELSE FACT.BaseImpo END, 2) AS AlicIVA,
 CASE WHEN length(RETE.NumeroD) > 8 THEN CAST(substr(RETE.NumeroD, 7, 8) AS INTEGER) ELSE RETE.NumeroD END AS Reten, strftime('%Y%m', RETE.FechaE) AS Periodo,
 RETE.NroUnico, RETE.CodProv, PROV.Email, CASE WHEN RETE.TipoCxP = 81 THEN 1 ELSE -1 END AS Signo
 FROM SAACXP RETE LEFT JOIN SAACXP FACT ON FACT.NroUnico = RETE.NroRegi LEFT JOIN SAPROV PROV ON PROV.CodProv = RETE.CodProv WHERE RETE.TipoCxP IN (81, 82);
