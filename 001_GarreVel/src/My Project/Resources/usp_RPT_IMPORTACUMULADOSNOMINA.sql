-- Imports the accumulated payroll staged from a sheet (dbTrabAcumuladosNomina) into the monthly
-- accumulated book (dbAcumuladosMensual stands for its header table; the module puts the real
-- name in place when it creates the procedure). A worker is matched by RFC (@PorRFC = 1) or by
-- key (@PorRFC = 0): the months of a row that already exists for the worker, company, year,
-- concept and type add the staged amounts; the other rows are added with the book's next numbers.
-- Answers one row: Res = '1', or the text of the error (nothing changes then).
IF OBJECT_ID(N'dbo.usp_RPT_IMPORTACUMULADOSNOMINA', N'P') IS NOT NULL
    DROP PROCEDURE dbo.usp_RPT_IMPORTACUMULADOSNOMINA
GO
CREATE PROCEDURE dbo.usp_RPT_IMPORTACUMULADOSNOMINA
    @PorRFC BIT = 1
AS
BEGIN
    SET NOCOUNT ON;
    DECLARE @Base INT, @Bloque INT;
    BEGIN TRY
        BEGIN TRANSACTION;

        -- The staged lines of one worker, company, year, concept and type add up.
        SELECT CASE WHEN @PorRFC = 1 THEN RFC_TRABAJADOR ELSE CLAVE_TRABAJADOR END AS Trabajador,
            MAX(CLAVE_TRABAJADOR) AS CLAVE_TRABAJADOR, MAX(RFC_TRABAJADOR) AS RFC_TRABAJADOR, EMPRESA,
            CAST(ANIO AS INT) AS ANIO, CLAVE_CONCEPTO, TIPO, MAX(USUARIO) AS USUARIO,
            SUM(ENERO) AS ENERO, SUM(FEBRERO) AS FEBRERO, SUM(MARZO) AS MARZO, SUM(ABRIL) AS ABRIL,
            SUM(MAYO) AS MAYO, SUM(JUNIO) AS JUNIO, SUM(JULIO) AS JULIO, SUM(AGOSTO) AS AGOSTO,
            SUM(SEPTIEMBRE) AS SEPTIEMBRE, SUM(OCTUBRE) AS OCTUBRE, SUM(NOVIEMBRE) AS NOVIEMBRE,
            SUM(DICIEMBRE) AS DICIEMBRE
        INTO #Acumulados
        FROM dbTrabAcumuladosNomina
        GROUP BY CASE WHEN @PorRFC = 1 THEN RFC_TRABAJADOR ELSE CLAVE_TRABAJADOR END, EMPRESA, CAST(ANIO AS INT), CLAVE_CONCEPTO, TIPO;

        UPDATE D SET
            Enero = D.Enero + A.ENERO, Febrero = D.Febrero + A.FEBRERO, Marzo = D.Marzo + A.MARZO,
            Abril = D.Abril + A.ABRIL, Mayo = D.Mayo + A.MAYO, Junio = D.Junio + A.JUNIO,
            Julio = D.Julio + A.JULIO, Agosto = D.Agosto + A.AGOSTO,
            Septiembre = D.Septiembre + A.SEPTIEMBRE, Octubre = D.Octubre + A.OCTUBRE,
            Noviembre = D.Noviembre + A.NOVIEMBRE, Diciembre = D.Diciembre + A.DICIEMBRE
        FROM dbAcumuladosMensual D
        INNER JOIN #Acumulados A ON A.Trabajador = CASE WHEN @PorRFC = 1 THEN D.RFC_TRABAJADOR ELSE D.CLAVE_TRABAJADOR END
            AND A.EMPRESA = D.clave_empresa AND A.ANIO = D.ANIO AND A.CLAVE_CONCEPTO = D.CLAVE_CONCEPTO AND A.TIPO = D.TIPO;

        SELECT @Base = ISNULL(MAX(NUM_DOC), 0) FROM dbAcumuladosMensual;
        SELECT @Bloque = CVE_BLOQ FROM DBMAESTRA WHERE TAB_ENC = 'dbAcumuladosMensual';
        INSERT INTO dbAcumuladosMensual (
            CVE_BLOQ, NUM_DOC, FHA_ALTA, USUARIO, CLAVE_TRABAJADOR, RFC_TRABAJADOR, clave_empresa,
            RFC_EMPRESA, ANIO, CLAVE_CONCEPTO, TIPO, Enero, Febrero, Marzo, Abril, Mayo, Junio,
            Julio, Agosto, Septiembre, Octubre, Noviembre, Diciembre)
        SELECT
            @Bloque,
            @Base + ROW_NUMBER() OVER (ORDER BY A.Trabajador, A.EMPRESA, A.ANIO, A.CLAVE_CONCEPTO, A.TIPO),
            GETDATE(), A.USUARIO, A.CLAVE_TRABAJADOR, A.RFC_TRABAJADOR, A.EMPRESA, A.EMPRESA,
            A.ANIO, A.CLAVE_CONCEPTO, A.TIPO, A.ENERO, A.FEBRERO, A.MARZO, A.ABRIL, A.MAYO,
            A.JUNIO, A.JULIO, A.AGOSTO, A.SEPTIEMBRE, A.OCTUBRE, A.NOVIEMBRE, A.DICIEMBRE
        FROM #Acumulados A
        WHERE NOT EXISTS (SELECT 1 FROM dbAcumuladosMensual D WHERE A.Trabajador = CASE WHEN @PorRFC = 1 THEN D.RFC_TRABAJADOR ELSE D.CLAVE_TRABAJADOR END
            AND A.EMPRESA = D.clave_empresa AND A.ANIO = D.ANIO AND A.CLAVE_CONCEPTO = D.CLAVE_CONCEPTO AND A.TIPO = D.TIPO);
        UPDATE DBCONF_BLOQ SET FOL_ACT = (SELECT ISNULL(MAX(NUM_DOC), 0) + 1 FROM dbAcumuladosMensual) WHERE CVE_BLOQ = @Bloque;

        COMMIT TRANSACTION;
        SELECT '1' AS Res;
    END TRY
    BEGIN CATCH
        IF @@TRANCOUNT > 0 ROLLBACK TRANSACTION;
        SELECT ERROR_MESSAGE() AS Res;
    END CATCH
END
GO
