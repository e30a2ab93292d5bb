-- Lines of the payroll receipts that the company @RFC issued with a payment date from @Desde to
-- @Hasta: every perception (P), deduction (D) and other payment (O) of their payroll complements,
-- with its SAT key, its payroll concept, the payment date and its exempt and taxed amounts.
-- A deduction counts whole as taxed and an other payment whole as exempt, so that exempt plus
-- taxed is always the line's amount.
SELECT 'P' AS TipoMovimiento, P.TipoPercepcion AS ClaveSAT, P.Clave AS ClaveNomina, P.Concepto AS DescripcionNomina,
       CONVERT(DATE, C.FechaPago) AS FechaPago,
       CONVERT(DECIMAL(18, 2), P.ImporteExento) AS ImporteExento, CONVERT(DECIMAL(18, 2), P.ImporteGravado) AS ImporteGravado
FROM {ReciboNominaINV} R
INNER JOIN {ComplementoNominaINV} C ON C.IdReciboNomina = R.NUM_DOC
INNER JOIN {PercepcionesNominaINV} P ON P.IdComplementoNomina = C.NUM_DOC
WHERE R.EmisorRFC = @RFC AND CONVERT(DATE, C.FechaPago) BETWEEN @Desde AND @Hasta
UNION ALL
SELECT 'D', D.TipoDeduccion, D.Clave, D.Concepto, CONVERT(DATE, C.FechaPago), 0, CONVERT(DECIMAL(18, 2), D.Importe)
FROM {ReciboNominaINV} R
INNER JOIN {ComplementoNominaINV} C ON C.IdReciboNomina = R.NUM_DOC
INNER JOIN {DeduccionesNominaINV} D ON D.IdComplementoNomina = C.NUM_DOC
WHERE R.EmisorRFC = @RFC AND CONVERT(DATE, C.FechaPago) BETWEEN @Desde AND @Hasta
UNION ALL
SELECT 'O', O.TipoOtroPago, O.Clave, O.Concepto, CONVERT(DATE, C.FechaPago), CONVERT(DECIMAL(18, 2), O.Importe), 0
FROM {ReciboNominaINV} R
INNER JOIN {ComplementoNominaINV} C ON C.IdReciboNomina = R.NUM_DOC
INNER JOIN {OtrosPagosNominaINV} O ON O.IdComplementoNomina = C.NUM_DOC
WHERE R.EmisorRFC = @RFC AND CONVERT(DATE, C.FechaPago) BETWEEN @Desde AND @Hasta
