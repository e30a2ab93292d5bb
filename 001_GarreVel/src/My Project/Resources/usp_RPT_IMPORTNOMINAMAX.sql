-- Moves the receipts that the XML import staged (dbReciboNomina and the rows linked to it) into
-- the imported receipts (the INV tables of the same books). Every row takes the next number of
-- its INV book, and the links (IdReciboNomina, IdComplementoNomina) follow the new numbers.
-- Answers one row: Res = '1', or the text of the error (nothing is moved then).
IF OBJECT_ID(N'dbo.usp_RPT_IMPORTNOMINAMAX', N'P') IS NOT NULL
    DROP PROCEDURE dbo.usp_RPT_IMPORTNOMINAMAX
GO
CREATE PROCEDURE dbo.usp_RPT_IMPORTNOMINAMAX
AS
BEGIN
    SET NOCOUNT ON;
    DECLARE @Base INT, @Bloque INT;
    BEGIN TRY
        BEGIN TRANSACTION;

        -- The new numbers of the receipts and complements, which the other rows point at.
        SELECT @Base = ISNULL(MAX(NUM_DOC), 0) FROM dbReciboNominaINV;
        SELECT NUM_DOC AS Anterior, @Base + ROW_NUMBER() OVER (ORDER BY NUM_DOC) AS Nuevo INTO #Recibos FROM dbReciboNomina;
        SELECT @Base = ISNULL(MAX(NUM_DOC), 0) FROM dbComplementoNominaINV;
        SELECT NUM_DOC AS Anterior, @Base + ROW_NUMBER() OVER (ORDER BY NUM_DOC) AS Nuevo INTO #Complementos FROM dbComplementoNomina;

        -- dbReciboNomina
        SELECT @Bloque = CVE_BLOQ FROM DBMAESTRA WHERE TAB_ENC = 'dbReciboNominaINV';
        INSERT INTO dbReciboNominaINV (
            CVE_BLOQ, NUM_DOC, FHA_ALTA, USUARIO, Version, Serie, Folio, Fecha, UUID, SATSello,
            NoCertificado, FechaTimbrado, Subtotal, Descuento, Total, Moneda, TipodeCambio,
            TipoComprobante, MetodoPago, LugarExpedicion, TipoRelacion, CfdiRelacionadoUUID,
            EmisorRFC, EmisorRazonSocial, RegimenFiscal, ReceptorRFC, Nombre, UsoCFDI, SNombre,
            ApellidoP, ApellidoM, ClaveProdServ, Cantidad, ClaveUnidad, Descripcion, ValorUnitario,
            Importe, Cancelado, FechaCancelacion)
        SELECT
            @Bloque, M.Nuevo, S.FHA_ALTA, S.USUARIO, S.Version, S.Serie, S.Folio, S.Fecha, S.UUID,
            S.SATSello, S.NoCertificado, S.FechaTimbrado, S.Subtotal, S.Descuento, S.Total,
            S.Moneda, S.TipodeCambio, S.TipoComprobante, S.MetodoPago, S.LugarExpedicion,
            S.TipoRelacion, S.CfdiRelacionadoUUID, S.EmisorRFC, S.EmisorRazonSocial,
            S.RegimenFiscal, S.ReceptorRFC, S.Nombre, S.UsoCFDI, S.SNombre, S.ApellidoP,
            S.ApellidoM, S.ClaveProdServ, S.Cantidad, S.ClaveUnidad, S.Descripcion,
            S.ValorUnitario, S.Importe, S.Cancelado, S.FechaCancelacion
        FROM dbReciboNomina S
        INNER JOIN #Recibos M ON M.Anterior = S.NUM_DOC;
        UPDATE DBCONF_BLOQ SET FOL_ACT = (SELECT ISNULL(MAX(NUM_DOC), 0) + 1 FROM dbReciboNominaINV) WHERE CVE_BLOQ = @Bloque;

        -- dbComplementoNomina
        SELECT @Bloque = CVE_BLOQ FROM DBMAESTRA WHERE TAB_ENC = 'dbComplementoNominaINV';
        INSERT INTO dbComplementoNominaINV (
            CVE_BLOQ, NUM_DOC, FHA_ALTA, USUARIO, IdReciboNomina, Version, TipoNomina, FechaPago,
            FechaInicialPago, FechaFinalPago, NumDiasPagados, TotalDeducciones, TotalPercepciones,
            TotalOtrosPagos, RegistroPatronal, Curp, NumSeguridadSocial, FechaInicioRelLaboral,
            Antiguedad, TipoContrato, Sindicalizado, TipoJornada, TipoRegimen, NumEmpleado,
            Departamento, Puesto, RiesgoPuesto, SalarioBaseCotApor, SalarioDiarioIntegrado,
            PeriodicidadPago, ClaveEntFed, Banco, CuentaBancaria)
        SELECT
            @Bloque, M.Nuevo, S.FHA_ALTA, S.USUARIO, P.Nuevo, S.Version, S.TipoNomina, S.FechaPago,
            S.FechaInicialPago, S.FechaFinalPago, S.NumDiasPagados, S.TotalDeducciones,
            S.TotalPercepciones, S.TotalOtrosPagos, S.RegistroPatronal, S.Curp,
            S.NumSeguridadSocial, S.FechaInicioRelLaboral, S.Antiguedad, S.TipoContrato,
            S.Sindicalizado, S.TipoJornada, S.TipoRegimen, S.NumEmpleado, S.Departamento, S.Puesto,
            S.RiesgoPuesto, S.SalarioBaseCotApor, S.SalarioDiarioIntegrado, S.PeriodicidadPago,
            S.ClaveEntFed, S.Banco, S.CuentaBancaria
        FROM dbComplementoNomina S
        INNER JOIN #Complementos M ON M.Anterior = S.NUM_DOC
        INNER JOIN #Recibos P ON P.Anterior = S.IdReciboNomina;
        UPDATE DBCONF_BLOQ SET FOL_ACT = (SELECT ISNULL(MAX(NUM_DOC), 0) + 1 FROM dbComplementoNominaINV) WHERE CVE_BLOQ = @Bloque;

        -- dbDeduccionesNomina
        SELECT @Base = ISNULL(MAX(NUM_DOC), 0) FROM dbDeduccionesNominaINV;
        SELECT @Bloque = CVE_BLOQ FROM DBMAESTRA WHERE TAB_ENC = 'dbDeduccionesNominaINV';
        INSERT INTO dbDeduccionesNominaINV (
            CVE_BLOQ, NUM_DOC, FHA_ALTA, USUARIO, IdComplementoNomina, TotalImpuestosRetenidos,
            TotalOtrasDeducciones, TipoDeduccion, Clave, Concepto, Importe)
        SELECT
            @Bloque, @Base + ROW_NUMBER() OVER (ORDER BY S.NUM_DOC), S.FHA_ALTA, S.USUARIO,
            P.Nuevo, S.TotalImpuestosRetenidos, S.TotalOtrasDeducciones, S.TipoDeduccion, S.Clave,
            S.Concepto, S.Importe
        FROM dbDeduccionesNomina S
        INNER JOIN #Complementos P ON P.Anterior = S.IdComplementoNomina;
        UPDATE DBCONF_BLOQ SET FOL_ACT = (SELECT ISNULL(MAX(NUM_DOC), 0) + 1 FROM dbDeduccionesNominaINV) WHERE CVE_BLOQ = @Bloque;

        -- dbPercepcionesNomina
        SELECT @Base = ISNULL(MAX(NUM_DOC), 0) FROM dbPercepcionesNominaINV;
        SELECT @Bloque = CVE_BLOQ FROM DBMAESTRA WHERE TAB_ENC = 'dbPercepcionesNominaINV';
        INSERT INTO dbPercepcionesNominaINV (
            CVE_BLOQ, NUM_DOC, FHA_ALTA, USUARIO, IdComplementoNomina, TotalSueldos, TotalGravado,
            TotalExento, TipoPercepcion, Clave, Concepto, ImporteGravado, ImporteExento)
        SELECT
            @Bloque, @Base + ROW_NUMBER() OVER (ORDER BY S.NUM_DOC), S.FHA_ALTA, S.USUARIO,
            P.Nuevo, S.TotalSueldos, S.TotalGravado, S.TotalExento, S.TipoPercepcion, S.Clave,
            S.Concepto, S.ImporteGravado, S.ImporteExento
        FROM dbPercepcionesNomina S
        INNER JOIN #Complementos P ON P.Anterior = S.IdComplementoNomina;
        UPDATE DBCONF_BLOQ SET FOL_ACT = (SELECT ISNULL(MAX(NUM_DOC), 0) + 1 FROM dbPercepcionesNominaINV) WHERE CVE_BLOQ = @Bloque;

        -- dbOtrosPagosNomina
        SELECT @Base = ISNULL(MAX(NUM_DOC), 0) FROM dbOtrosPagosNominaINV;
        SELECT @Bloque = CVE_BLOQ FROM DBMAESTRA WHERE TAB_ENC = 'dbOtrosPagosNominaINV';
        INSERT INTO dbOtrosPagosNominaINV (
            CVE_BLOQ, NUM_DOC, FHA_ALTA, USUARIO, IdComplementoNomina, TipoOtroPago, Clave,
            Concepto, Importe, SubsidioCausado)
        SELECT
            @Bloque, @Base + ROW_NUMBER() OVER (ORDER BY S.NUM_DOC), S.FHA_ALTA, S.USUARIO,
            P.Nuevo, S.TipoOtroPago, S.Clave, S.Concepto, S.Importe, S.SubsidioCausado
        FROM dbOtrosPagosNomina S
        INNER JOIN #Complementos P ON P.Anterior = S.IdComplementoNomina;
        UPDATE DBCONF_BLOQ SET FOL_ACT = (SELECT ISNULL(MAX(NUM_DOC), 0) + 1 FROM dbOtrosPagosNominaINV) WHERE CVE_BLOQ = @Bloque;

        -- dbIncapacidadesNomina
        SELECT @Base = ISNULL(MAX(NUM_DOC), 0) FROM dbIncapacidadesNominaINV;
        SELECT @Bloque = CVE_BLOQ FROM DBMAESTRA WHERE TAB_ENC = 'dbIncapacidadesNominaINV';
        INSERT INTO dbIncapacidadesNominaINV (
            CVE_BLOQ, NUM_DOC, FHA_ALTA, USUARIO, IdComplementoNomina, TipoIncapacidad,
            DiasIncapacidad, ImporteMonetario)
        SELECT
            @Bloque, @Base + ROW_NUMBER() OVER (ORDER BY S.NUM_DOC), S.FHA_ALTA, S.USUARIO,
            P.Nuevo, S.TipoIncapacidad, S.DiasIncapacidad, S.ImporteMonetario
        FROM dbIncapacidadesNomina S
        INNER JOIN #Complementos P ON P.Anterior = S.IdComplementoNomina;
        UPDATE DBCONF_BLOQ SET FOL_ACT = (SELECT ISNULL(MAX(NUM_DOC), 0) + 1 FROM dbIncapacidadesNominaINV) WHERE CVE_BLOQ = @Bloque;

        -- dbNominaXml
        SELECT @Base = ISNULL(MAX(NUM_DOC), 0) FROM dbNominaXmlINV;
        SELECT @Bloque = CVE_BLOQ FROM DBMAESTRA WHERE TAB_ENC = 'dbNominaXmlINV';
        INSERT INTO dbNominaXmlINV (
            CVE_BLOQ, NUM_DOC, FHA_ALTA, USUARIO, IdReciboNomina, EmisorRFC, UUID, XmlSat,
            Cancelado, FechaCancelacion)
        SELECT
            @Bloque, @Base + ROW_NUMBER() OVER (ORDER BY S.NUM_DOC), S.FHA_ALTA, S.USUARIO,
            P.Nuevo, S.EmisorRFC, S.UUID, S.XmlSat, S.Cancelado, S.FechaCancelacion
        FROM dbNominaXml S
        INNER JOIN #Recibos P ON P.Anterior = S.IdReciboNomina;
        UPDATE DBCONF_BLOQ SET FOL_ACT = (SELECT ISNULL(MAX(NUM_DOC), 0) + 1 FROM dbNominaXmlINV) WHERE CVE_BLOQ = @Bloque;

        COMMIT TRANSACTION;
        SELECT '1' AS Res;
    END TRY
    BEGIN CATCH
        IF @@TRANCOUNT > 0 ROLLBACK TRANSACTION;
        SELECT ERROR_MESSAGE() AS Res;
    END CATCH
END
GO
