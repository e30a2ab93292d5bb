Imports NASA.PROCNASA.[GLOBAL]
Imports NASA.PROCNASA.DataAccess

Namespace DataLayer

    ''' <summary>
    ''' The module's fixed catalogue tables: their columns (each "NAME TYPE", in the order of the
    ''' workbook that fills the table), their creation when missing, the columns added to tables
    ''' that an older install created, and the folio of a numbered book whose rows were reloaded.
    ''' </summary>
    Public Class CLS_PRILAZAZalbenoDAL

        Private Const Clave As String = "CLAVE VARCHAR(10)"
        Private Const Descripcion As String = "DESCRIPCION VARCHAR(250)"
        Private Const Ruta As String = "RUTA VARCHAR(500)"

        Public Shared ReadOnly TablasFijas As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase) From {
            {"dbCATRESPALDOS", {Clave, Descripcion}},
            {"dbFESTIVOS", {Clave, Descripcion}},
            {"dbINSTITUCIONES", {Clave, Descripcion}},
            {"dbPOLIZA_Path", {Clave, Descripcion, Ruta}},
            {"dbRECIBOS", {Clave, Descripcion}},
            {"dbREFUNICA", {Clave, Descripcion}},
            {"dbRESPALDOS", {Clave, Descripcion, Ruta}},
            {"dbTABLASISR", {"PERIODO VARCHAR(20)", "LIMITE_INFERIOR DECIMAL(18,2)", "LIMITE_SUPERIOR DECIMAL(18,2)", "CUOTA_FIJA DECIMAL(18,2)", "PORCENTAJE DECIMAL(18,4)"}},
            {"dbTITULOSRE", {Clave, Descripcion}},
            {"dtENTIDADES", {Clave, Descripcion, "CLAVE_SAT VARCHAR(3)"}},
            {"dbCON_CONFIG", {Clave, Descripcion, Ruta}},
            {"dbCAT_BANCOS", {Clave, Descripcion}},
            {"dtENC_ESCOLARIDAD", {Clave, Descripcion}},
            {"dtDET_ESCOLARIDAD", {"CLAVE_ESCOLARIDAD VARCHAR(10)", Clave, Descripcion}},
            {"dbCAMPOS_DEM", {Clave, Descripcion}},
            {"dbDEMCONFIG", {Clave, Descripcion}},
            {"dbDEMRENGLON", {Clave, Descripcion}},
            {"dbCAT_BANCOS_SAT", {Clave, Descripcion}},
            {"dbCODIGOSPOSTALES", {Clave, Descripcion, "ESTADO VARCHAR(3)"}},
            {"dbMETODOPAGO", {Clave, Descripcion}},
            {"dbMODOOPERACION", {Clave, Descripcion}},
            {"dbORIGENRECURSOS", {Clave, Descripcion}},
            {"dbPERCDEDUSAT", {"TIPO VARCHAR(1)", Clave, Descripcion}},
            {"dbREGIMENCONTRATA", {Clave, Descripcion}},
            {"dbREGIMENFISCALSAT", {Clave, Descripcion}},
            {"dbSTPSOcupaciones", {Clave, Descripcion}},
            {"dbSTPSProbatorios", {Clave, Descripcion}},
            {"dbSTPSTematicas", {Clave, Descripcion}},
            {"dbTIPOSCONTRATOSSAT", {Clave, Descripcion}},
            {"dbTIPOSJORNADAS", {Clave, Descripcion}},
            {"dbUMA", {"ANIO INT", "DIARIO DECIMAL(18,2)", "MENSUAL DECIMAL(18,2)", "ANUAL DECIMAL(18,2)"}},
            {"dtCRITERIOSISR", {Clave, Descripcion}},
            {"dtRAMAIMSS", {Clave, Descripcion}},
            {"dtSECUELAS", {Clave, Descripcion}},
            {"dtTPoRIESGO", {Clave, Descripcion}},
            {"dbTIPOSPAGO", {Clave, Descripcion}}
        }

        ''' <summary>Creates the fixed table with its columns when it does not exist.</summary>
        Public Sub CreaTabla(ByVal Tabla As String)
            Try
                Dim args As New Hashtable From {{"@Tabla", Tabla}}
                Dim sColumnas As String = String.Join(", ", TablasFijas(Tabla).Select(AddressOf DefineColumna))
                SqlHelper.ExecuteNonQuery(String.Format("IF OBJECT_ID(@Tabla, N'U') IS NULL CREATE TABLE {0} ({1})", CLS_ExtraBook_DAL.QuoteName(Tabla), sColumnas), args, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_PRILAZAZalbenoDAL.CreaTabla: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>Adds to each fixed table the columns it lacks, as an older install created it.</summary>
        Public Sub ActualizaTablasCamposZalbeno()
            Try
                For Each oTabla In TablasFijas
                    For Each sColumna As String In oTabla.Value
                        Dim args As New Hashtable From {{"@Tabla", oTabla.Key}, {"@Columna", sColumna.Split(" "c)(0)}}
                        SqlHelper.ExecuteNonQuery(String.Format("IF COL_LENGTH(@Tabla, @Columna) IS NULL ALTER TABLE {0} ADD {1}", CLS_ExtraBook_DAL.QuoteName(oTabla.Key), DefineColumna(sColumna)), args, CONFIG.SystemConnectionString)
                    Next
                Next
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_PRILAZAZalbenoDAL.ActualizaTablasCamposZalbeno: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Sets the folio of the book whose header table is TableName past the highest NUM_DOC that
        ''' the table holds (1 when it is empty), after its rows were reloaded.
        ''' </summary>
        Public Sub ActualizaFolAct(ByVal TableName As String)
            Try
                Dim args As New Hashtable From {{"@Tabla", TableName}}
                SqlHelper.ExecuteNonQuery(String.Format("UPDATE DBCONF_BLOQ SET FOL_ACT = (SELECT ISNULL(MAX(NUM_DOC), 0) + 1 FROM {0}) WHERE CVE_BLOQ IN (SELECT CVE_BLOQ FROM DBMAESTRA WHERE TAB_ENC = @Tabla)", CLS_ExtraBook_DAL.QuoteName(TableName)), args, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_PRILAZAZalbenoDAL.ActualizaFolAct: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>"CLAVE VARCHAR(10)" gives "[CLAVE] VARCHAR(10) NULL".</summary>
        Private Shared Function DefineColumna(ByVal Columna As String) As String
            Dim iEspacio As Integer = Columna.IndexOf(" "c)
            Return String.Format("{0}{1} NULL", CLS_ExtraBook_DAL.QuoteName(Columna.Substring(0, iEspacio)), Columna.Substring(iEspacio))
        End Function

    End Class

End Namespace
