-- Totals of the company's payroll concepts from @Desde to @Hasta, each with its SAT key: the detail
-- of the SAT key totals and the report by payroll catalogue.
SELECT L.TipoMovimiento, L.ClaveSAT, L.ClaveNomina, L.DescripcionNomina,
       SUM(L.ImporteExento) AS ImporteExento, SUM(L.ImporteGravado) AS ImporteGravado,
       SUM(L.ImporteExento + L.ImporteGravado) AS TotalImporte
FROM ({LineasNomina}
) L
GROUP BY L.TipoMovimiento, L.ClaveSAT, L.ClaveNomina, L.DescripcionNomina
ORDER BY L.TipoMovimiento, L.ClaveSAT, L.ClaveNomina
