-- Fixed tables of the module that no catalogue class creates: the install fills them from their
-- workbooks (SaveCatalogoFijo) and CLS_ProfileUser_DAL.GetBusiness reads them. Each is created
-- only when it does not exist.

-- The profiles: each row gives a profile access to one company (cve153 of "Datos de Empresas").
IF OBJECT_ID(N'dbo.dbPERFILES', N'U') IS NULL
CREATE TABLE dbo.dbPERFILES (
    CVE_PERFIL VARCHAR(10) NULL,
    DESCRIPCION VARCHAR(250) NULL,
    cve153 VARCHAR(50) NULL
)
GO

-- The profiles of each user of the platform (its login).
IF OBJECT_ID(N'dbo.dbPERFILES_USUARIO', N'U') IS NULL
CREATE TABLE dbo.dbPERFILES_USUARIO (
    CVE_PERFIL VARCHAR(10) NULL,
    USUARIO VARCHAR(50) NULL
)
GO
