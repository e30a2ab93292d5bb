-- Yearly figures of the company's payroll from @Desde to @Hasta: the payroll total (all
-- perceptions), the ISR withheld (deductions of SAT key 002) and the workers paid.
SELECT T.TotalNomina, T.ISR, W.NumTrab
FROM (SELECT ISNULL(SUM(CASE WHEN L.TipoMovimiento = 'P' THEN L.ImporteExento + L.ImporteGravado END), 0) AS TotalNomina,
             ISNULL(SUM(CASE WHEN L.TipoMovimiento = 'D' AND L.ClaveSAT = '002' THEN L.ImporteGravado END), 0) AS ISR
      FROM ({LineasNomina}
      ) L) T
CROSS JOIN (SELECT COUNT(DISTINCT R.ReceptorRFC) AS NumTrab
            FROM {ReciboNominaINV} R
            INNER JOIN {ComplementoNominaINV} C ON C.IdReciboNomina = R.NUM_DOC
            WHERE R.EmisorRFC = @RFC AND CONVERT(DATE, C.FechaPago) BETWEEN @Desde AND @Hasta) W
