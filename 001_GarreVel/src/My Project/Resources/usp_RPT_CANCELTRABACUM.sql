-- Cancels the accumulated payroll of the staged sheet (dbTrabAcumuladosNomina): removes from the
-- monthly accumulated book (dbAcumuladosMensual, named as in usp_RPT_IMPORTACUMULADOSNOMINA) the
-- rows of each staged worker (by key or RFC), company, year, concept and type.
-- Answers one row: Res = '1', or the text of the error (nothing changes then).
IF OBJECT_ID(N'dbo.usp_RPT_CANCELTRABACUM', N'P') IS NOT NULL
    DROP PROCEDURE dbo.usp_RPT_CANCELTRABACUM
GO
CREATE PROCEDURE dbo.usp_RPT_CANCELTRABACUM
AS
BEGIN
    SET NOCOUNT ON;
    BEGIN TRY
        BEGIN TRANSACTION;

        DELETE D FROM dbAcumuladosMensual D
        WHERE EXISTS (SELECT 1 FROM dbTrabAcumuladosNomina S
                      WHERE ((ISNULL(S.CLAVE_TRABAJADOR, '') <> '' AND S.CLAVE_TRABAJADOR = D.CLAVE_TRABAJADOR)
                             OR (ISNULL(S.RFC_TRABAJADOR, '') <> '' AND S.RFC_TRABAJADOR = D.RFC_TRABAJADOR))
                        AND S.EMPRESA = D.clave_empresa AND S.ANIO = D.ANIO
                        AND S.CLAVE_CONCEPTO = D.CLAVE_CONCEPTO AND S.TIPO = D.TIPO);

        COMMIT TRANSACTION;
        SELECT '1' AS Res;
    END TRY
    BEGIN CATCH
        IF @@TRANCOUNT > 0 ROLLBACK TRANSACTION;
        SELECT ERROR_MESSAGE() AS Res;
    END CATCH
END
GO
