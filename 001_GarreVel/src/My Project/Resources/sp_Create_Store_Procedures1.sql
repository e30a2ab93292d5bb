-- The XML receipts that the company @RFC issued with a payment date in @ANIO, validated against
-- the SAT concepts that each regime admits (book RegimenDeduPerc, table dbRegimenDeduPerc): one
-- row per perception (P), deduction (D) or other payment (O) whose SAT key the worker's regime
-- (TipoRegimen of the payroll complement) does not admit, with the descriptions of the regime
-- (dbREGIMENCONTRATA) and of the SAT key (dbPERCDEDUSAT). No row means every receipt is valid.
CREATE PROCEDURE dbo.usp_RPT_VALIDAXMLREGIMEN
    @RFC VARCHAR(13),
    @ANIO INT
AS
BEGIN
    SET NOCOUNT ON;

    SELECT R.UUID, R.ReceptorRFC, C.NumEmpleado, CONVERT(DATE, C.FechaPago) AS FechaPago,
           C.TipoRegimen, ISNULL(RC.DESCRIPCION, '') AS DescripcionRegimen,
           L.Tipo, L.ClaveSAT, ISNULL(S.DESCRIPCION, '') AS DescripcionSAT, L.Clave, L.Concepto,
           CONVERT(DECIMAL(18, 2), L.Importe) AS Importe
    FROM dbo.dbReciboNominaINV R
    INNER JOIN dbo.dbComplementoNominaINV C ON C.IdReciboNomina = R.NUM_DOC
    INNER JOIN (
        SELECT 'P' AS Tipo, P.IdComplementoNomina, P.TipoPercepcion AS ClaveSAT, P.Clave, P.Concepto,
               P.ImporteGravado + P.ImporteExento AS Importe
        FROM dbo.dbPercepcionesNominaINV P
        UNION ALL
        SELECT 'D', D.IdComplementoNomina, D.TipoDeduccion, D.Clave, D.Concepto, D.Importe
        FROM dbo.dbDeduccionesNominaINV D
        UNION ALL
        SELECT 'O', O.IdComplementoNomina, O.TipoOtroPago, O.Clave, O.Concepto, O.Importe
        FROM dbo.dbOtrosPagosNominaINV O
    ) L ON L.IdComplementoNomina = C.NUM_DOC
    LEFT JOIN dbo.dbREGIMENCONTRATA RC ON RC.CLAVE = C.TipoRegimen
    LEFT JOIN dbo.dbPERCDEDUSAT S ON S.TIPO = L.Tipo AND S.CLAVE = L.ClaveSAT
    WHERE R.EmisorRFC = @RFC
      AND YEAR(C.FechaPago) = @ANIO
      AND NOT EXISTS (SELECT 1 FROM dbo.dbRegimenDeduPerc V
                      WHERE V.Tipo = L.Tipo AND V.Clave = L.ClaveSAT AND V.Regimen = C.TipoRegimen)
    ORDER BY R.ReceptorRFC, CONVERT(DATE, C.FechaPago), L.Tipo, L.ClaveSAT;
END
GO
