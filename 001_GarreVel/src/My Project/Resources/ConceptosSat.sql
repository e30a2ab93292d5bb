-- Totals of the company's payroll from @Desde to @Hasta by SAT key (Tipo P, D or O). The receipts
-- carry no SAT description, so the key's first payroll concept names it.
SELECT L.TipoMovimiento AS Tipo, L.ClaveSAT AS ClaveSat, MIN(L.DescripcionNomina) AS DescripcionSat,
       SUM(L.ImporteExento) AS ImporteExento, SUM(L.ImporteGravado) AS ImporteGravado,
       SUM(L.ImporteExento + L.ImporteGravado) AS TotalImporte
FROM ({LineasNomina}
) L
GROUP BY L.TipoMovimiento, L.ClaveSAT
ORDER BY L.TipoMovimiento, L.ClaveSAT
