-- Breakdown of the SAT key @Clave (its number, e.g. 1 for 001) in the company's payroll from @Desde
-- to @Hasta: the payroll concepts that carry it.
SELECT L.TipoMovimiento AS TIPO, L.ClaveSAT AS CLAVESAT, L.DescripcionNomina AS DESCRIPCION,
       SUM(L.ImporteExento) AS EXENTO, SUM(L.ImporteGravado) AS GRAVADO,
       SUM(L.ImporteExento + L.ImporteGravado) AS IMPORTE
FROM ({LineasNomina}
) L
WHERE TRY_CONVERT(INT, L.ClaveSAT) = @Clave
GROUP BY L.TipoMovimiento, L.ClaveSAT, L.DescripcionNomina
ORDER BY L.TipoMovimiento, L.DescripcionNomina
