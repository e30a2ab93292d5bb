-- Control figures of the company's payroll from @Desde to @Hasta for the Visor SAT book: one row
-- per SAT key (Dependencia = P, D or O) with each month's amount and the total. The rows the book
-- held for the company and year @Anio are replaced; new rows take the book's block and next folios.
DELETE FROM {VISORSATNOMINA} WHERE RFC = @RFC AND Periodo = @Anio;

DECLARE @CveBloq INT, @Folio INT, @Filas INT;
SELECT @CveBloq = CVE_BLOQ, @Folio = FOL_ACT FROM DBCONF_BLOQ WHERE DES_BLOQ = @Libro;
SET @Folio = ISNULL(@Folio, 1);

INSERT INTO {VISORSATNOMINA} (CVE_BLOQ, NUM_DOC, FHA_ALTA, USUARIO, RFC, Periodo, Dependencia, Clave, Concepto,
       Enero, Febrero, Marzo, Abril, Mayo, Junio, Julio, Agosto, Septiembre, Octubre, Noviembre, Diciembre, Total)
SELECT @CveBloq, @Folio + ROW_NUMBER() OVER (ORDER BY L.TipoMovimiento, L.ClaveSAT) - 1, GETDATE(), @Usuario, @RFC, @Anio,
       L.TipoMovimiento, L.ClaveSAT, MIN(L.DescripcionNomina),
       SUM(CASE WHEN MONTH(L.FechaPago) = 1 THEN L.ImporteExento + L.ImporteGravado ELSE 0 END),
       SUM(CASE WHEN MONTH(L.FechaPago) = 2 THEN L.ImporteExento + L.ImporteGravado ELSE 0 END),
       SUM(CASE WHEN MONTH(L.FechaPago) = 3 THEN L.ImporteExento + L.ImporteGravado ELSE 0 END),
       SUM(CASE WHEN MONTH(L.FechaPago) = 4 THEN L.ImporteExento + L.ImporteGravado ELSE 0 END),
       SUM(CASE WHEN MONTH(L.FechaPago) = 5 THEN L.ImporteExento + L.ImporteGravado ELSE 0 END),
       SUM(CASE WHEN MONTH(L.FechaPago) = 6 THEN L.ImporteExento + L.ImporteGravado ELSE 0 END),
       SUM(CASE WHEN MONTH(L.FechaPago) = 7 THEN L.ImporteExento + L.ImporteGravado ELSE 0 END),
       SUM(CASE WHEN MONTH(L.FechaPago) = 8 THEN L.ImporteExento + L.ImporteGravado ELSE 0 END),
       SUM(CASE WHEN MONTH(L.FechaPago) = 9 THEN L.ImporteExento + L.ImporteGravado ELSE 0 END),
       SUM(CASE WHEN MONTH(L.FechaPago) = 10 THEN L.ImporteExento + L.ImporteGravado ELSE 0 END),
       SUM(CASE WHEN MONTH(L.FechaPago) = 11 THEN L.ImporteExento + L.ImporteGravado ELSE 0 END),
       SUM(CASE WHEN MONTH(L.FechaPago) = 12 THEN L.ImporteExento + L.ImporteGravado ELSE 0 END),
       SUM(L.ImporteExento + L.ImporteGravado)
FROM ({LineasNomina}
) L
GROUP BY L.TipoMovimiento, L.ClaveSAT;
SET @Filas = @@ROWCOUNT;

UPDATE DBCONF_BLOQ SET FOL_ACT = @Folio + @Filas WHERE DES_BLOQ = @Libro;
