Imports System.Text.RegularExpressions
Imports GarreVel.BusinessLayer
Imports GarreVel.DataLayer
Imports NASA.PROCNASA.DataAccess

''' <summary>
''' Checks that each fixed catalogue builds its table with a guarded CREATE TABLE, and that
''' ActualizaTablasCamposZalbeno later adds exactly the same columns with guarded ALTER statements.
''' Catalogos drives both tests: CreaTodas creates every listed class by name and calls
''' CreaEstructura, while SqlHelper.Calls captures each statement's text, kind and parameters. The
''' second test turns the captured CREATE statements into a table.column list and compares it, in
''' order, with the ALTER calls.
''' </summary>
Public Class TablasFijasTests

    ' Each catalogue class of InsertProcessDefault with the table that SaveCatalogoFijo fills right after.
    Private Shared ReadOnly Catalogos As String(,) = {
        {"CLS_dbCATRESPALDOSBAL", "dbCATRESPALDOS"}, {"CLS_dbFESTIVOSBAL", "dbFESTIVOS"}, {"CLS_dbINSTITUCIONESBAL", "dbINSTITUCIONES"},
        {"CLS_dbPOLIZA_PATHBAL", "dbPOLIZA_Path"}, {"CLS_dbRECIBOSBAL", "dbRECIBOS"}, {"CLS_dbREFUNICABAL", "dbREFUNICA"},
        {"CLS_dbRESPALDOSBAL", "dbRESPALDOS"}, {"CLS_dbTABLASISRBAL", "dbTABLASISR"}, {"CLS_dbTITULOSREBAL", "dbTITULOSRE"},
        {"CLS_dtENTIDADESBAL", "dtENTIDADES"}, {"CLS_dbCON_CONFIGBAL", "dbCON_CONFIG"}, {"CLS_dbCAT_BANCOSBAL", "dbCAT_BANCOS"},
        {"CLS_dtENC_ESCOLARIDADBAL", "dtENC_ESCOLARIDAD"}, {"CLS_dbCAMPOS_DEMBAL", "dbCAMPOS_DEM"}, {"CLS_dbDEMCONFIGBAL", "dbDEMCONFIG"},
        {"CLS_dbDEMRENGLONBAL", "dbDEMRENGLON"}, {"CLS_dbCAT_BANCOS_SATBAL", "dbCAT_BANCOS_SAT"}, {"CLS_dbCODIGOSPOSTALESBAL", "dbCODIGOSPOSTALES"},
        {"CLS_dbMETODOPAGOBAL", "dbMETODOPAGO"}, {"CLS_dbMODOOPERACIONBAL", "dbMODOOPERACION"}, {"CLS_dbORIGENRECURSOSBAL", "dbORIGENRECURSOS"},
        {"CLS_dbPERCDEDUSATBAL", "dbPERCDEDUSAT"}, {"CLS_dbREGIMENCONTRATABAL", "dbREGIMENCONTRATA"}, {"CLS_dbREGIMENFISCALSATBAL", "dbREGIMENFISCALSAT"},
        {"CLS_dbSTPSOCUPACIONESBAL", "dbSTPSOcupaciones"}, {"CLS_dbSTPSOPROBATORIOSBAL", "dbSTPSProbatorios"}, {"CLS_dbSTPSTEMATICASBAL", "dbSTPSTematicas"},
        {"CLS_dbTIPOSCONTRATOSSATBAL", "dbTIPOSCONTRATOSSAT"}, {"CLS_dbTIPOSJORNADASBAL", "dbTIPOSJORNADAS"}, {"CLS_dbUMABAL", "dbUMA"},
        {"CLS_dtCRITERIOSISRBAL", "dtCRITERIOSISR"}, {"CLS_dtRAMAIMSSBAL", "dtRAMAIMSS"}, {"CLS_dtSECUELASBAL", "dtSECUELAS"},
        {"CLS_dtTPORIESGOBAL", "dtTPoRIESGO"}, {"CLS_dbTIPOPAGOBAL", "dbTIPOSPAGO"}}

    ''' <summary>
    ''' Clears what SqlHelper has recorded, so each test asserts only on the statements it triggers
    ''' itself.
    ''' </summary>
    Public Sub New()
        SqlHelper.Reset()
    End Sub

    Private Shared Sub CreaTodas()
        For i As Integer = 0 To Catalogos.GetLength(0) - 1
            ' The type is looked up by name with throwOnError True, so a misspelled entry in
            ' Catalogos throws instead of being skipped. The cast requires each class to derive
            ' from CLS_CatalogoFijo_BAL.
            Dim oCatalogo = CType(Activator.CreateInstance(GetType(CLS_CatalogoFijo_BAL).Assembly.GetType("GarreVel.BusinessLayer." & Catalogos(i, 0), True)), CLS_CatalogoFijo_BAL)
            oCatalogo.CreaEstructura()
        Next
    End Sub

    <Fact>
    Public Sub CreaEstructura_CreaLaTablaDeCadaCatalogoSoloCuandoNoExiste()
        CreaTodas()

        Dim creadas = SqlHelper.Calls.Select(Function(c) CStr(c.Parameters("@Tabla"))).ToList()
        Dim esperadas = Enumerable.Range(0, Catalogos.GetLength(0)).Select(Function(i) Catalogos(i, 1)).ToList()
        ' Creating dtENC_ESCOLARIDAD also creates dtDET_ESCOLARIDAD right after it, so that table
        ' is inserted at the next position.
        esperadas.Insert(esperadas.IndexOf("dtENC_ESCOLARIDAD") + 1, "dtDET_ESCOLARIDAD")
        Assert.Equal(esperadas, creadas)
        For Each oCall In SqlHelper.Calls
            Assert.Equal("NonQuery", oCall.Kind)
            ' The table name is placed into the pattern unescaped, which works only because these
            ' names hold nothing but word characters.
            Assert.Matches("^IF OBJECT_ID\(@Tabla, N'U'\) IS NULL CREATE TABLE \[" & CStr(oCall.Parameters("@Tabla")) & "\] \(\[\w+\] [^)]+", oCall.Text)
        Next
        ' dbUMA's column types are checked literally here, beyond the general shape that the
        ' pattern above checks.
        Assert.Contains("[ANIO] INT NULL, [DIARIO] DECIMAL(18,2) NULL", SqlHelper.Calls.Single(Function(c) CStr(c.Parameters("@Tabla")) = "dbUMA").Text)
    End Sub

    <Fact>
    Public Sub ActualizaTablasCamposZalbeno_AgregaCadaColumnaDeLasTablasFijasSoloSiFalta()
        CreaTodas()
        ' The search starts at " ([", which skips the bracketed table name. For dbUMA it yields
        ' dbUMA.ANIO and dbUMA.DIARIO, because type text such as DECIMAL(18,2) has no brackets.
        Dim columnasCreadas = SqlHelper.Calls.SelectMany(Function(c) Regex.Matches(c.Text.Substring(c.Text.IndexOf(" ([")), "\[(\w+)\]").Cast(Of Match)().
                                                              Select(Function(m) CStr(c.Parameters("@Tabla")) & "." & m.Groups(1).Value)).ToList()
        SqlHelper.Reset()

        Dim oDAL As New CLS_PRILAZAZalbenoDAL
        oDAL.ActualizaTablasCamposZalbeno()

        ' Comparing ordered lists requires exactly one ALTER per created column, with tables and
        ' columns in the same order.
        Assert.Equal(columnasCreadas, SqlHelper.Calls.Select(Function(c) CStr(c.Parameters("@Tabla")) & "." & CStr(c.Parameters("@Columna"))).ToList())
        Assert.Contains(SqlHelper.Calls, Function(c) c.Text = "IF COL_LENGTH(@Tabla, @Columna) IS NULL ALTER TABLE [dbPERCDEDUSAT] ADD [TIPO] VARCHAR(1) NULL")
    End Sub

End Class
