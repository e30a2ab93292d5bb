-- Prepares the staged sheet (dbTrabAcumuladosNomina) to replace the accumulated payroll: removes
-- from the monthly accumulated book (dbAcumuladosMensual, named as in
-- usp_RPT_IMPORTACUMULADOSNOMINA) every row of each staged worker (by key or RFC), company and
-- year, so that the import that follows leaves only the sheet's amounts.
-- Answers one row: Res = '1', or why not (nothing staged, or the text of the error).
IF OBJECT_ID(N'dbo.usp_RPT_VALIDAREVERTACUM', N'P') IS NOT NULL
    DROP PROCEDURE dbo.usp_RPT_VALIDAREVERTACUM
GO
CREATE PROCEDURE dbo.usp_RPT_VALIDAREVERTACUM
AS
BEGIN
    SET NOCOUNT ON;
    IF NOT EXISTS (SELECT 1 FROM dbTrabAcumuladosNomina)
    BEGIN
        SELECT 'No hay acumulados cargados para sustituir.' AS Res;
        RETURN;
    END
    BEGIN TRY
        BEGIN TRANSACTION;

        DELETE D FROM dbAcumuladosMensual D
        WHERE EXISTS (SELECT 1 FROM dbTrabAcumuladosNomina S
                      WHERE ((ISNULL(S.CLAVE_TRABAJADOR, '') <> '' AND S.CLAVE_TRABAJADOR = D.CLAVE_TRABAJADOR)
                             OR (ISNULL(S.RFC_TRABAJADOR, '') <> '' AND S.RFC_TRABAJADOR = D.RFC_TRABAJADOR))
                        AND S.EMPRESA = D.clave_empresa AND S.ANIO = D.ANIO);

        COMMIT TRANSACTION;
        SELECT '1' AS Res;
    END TRY
    BEGIN CATCH
        IF @@TRANCOUNT > 0 ROLLBACK TRANSACTION;
        SELECT ERROR_MESSAGE() AS Res;
    END CATCH
END
GO
