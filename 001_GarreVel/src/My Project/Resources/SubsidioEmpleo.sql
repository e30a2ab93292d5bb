-- Employment subsidy in the payroll receipts that the company @RFC paid in the year @Anio: one row
-- per other payment of SAT key 002 (subsidio para el empleo), with the receipt's month, payment
-- date, worker, regime and total.
SELECT YEAR(CONVERT(DATE, C.FechaPago)) AS Ejercicio, MONTH(CONVERT(DATE, C.FechaPago)) AS Periodo,
       CONVERT(DATE, C.FechaPago) AS FechaPago, R.EmisorRFC AS RFCEmisor, R.ReceptorRFC AS RFCReceptor,
       C.NumEmpleado, C.TipoRegimen, O.Concepto AS Descripcion,
       CONVERT(DECIMAL(18, 2), O.Importe) AS MontosPe, CONVERT(DECIMAL(18, 2), R.Total) AS Importe, R.UUID
FROM {ReciboNominaINV} R
INNER JOIN {ComplementoNominaINV} C ON C.IdReciboNomina = R.NUM_DOC
INNER JOIN {OtrosPagosNominaINV} O ON O.IdComplementoNomina = C.NUM_DOC
WHERE R.EmisorRFC = @RFC AND YEAR(CONVERT(DATE, C.FechaPago)) = @Anio AND O.TipoOtroPago = '002'
ORDER BY FechaPago, C.NumEmpleado
