-- Drops the module's own procedures, which sp_Create_Store_Procedures1 creates again.
IF OBJECT_ID(N'dbo.usp_RPT_VALIDAXMLREGIMEN', N'P') IS NOT NULL DROP PROCEDURE dbo.usp_RPT_VALIDAXMLREGIMEN
GO
