' Turns embedded fixed-data workbooks into tables and holds private setup steps for permissions
' and catalog book numbers. GetDataFijo maps a trimmed name to a resource and writes that resource
' as an .xlsx file in the process's current directory. It then reads the file back with
' GetExcelDataXLSX, deletes it and returns the first table. VerifyZalbenoPermissions hands off to
' CLS_PermissionBAL, while ChangeBookId and ChangeBookHeaderTableName pass fixed name and number
' pairs to CLS_MAESTRA. GetDataFijo, ChangeBookId and ChangeBookHeaderTableName write any failure
' to the console and rethrow it as a new exception with a prefixed message.
Imports System.Data
Imports System.Data.SqlClient
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBOOK

Imports NASA.PROCNASA.BusinessLayer.CLS_Excel
Imports NASA.PROCNASA.BusinessLayer.CLS_FileAccess
Imports NASA.PROCNASA.BusinessLayer.CLS_ReadExcel

Namespace BusinessLayer
Partial Public Class CLS_PRILAZAVeltaRixBAL
    Inherits CLS_AssemblyStructure


    ''' <summary>
    ''' Archivo is trimmed here, outside the Try, so a Nothing argument throws a
    ''' NullReferenceException that escapes without the "GetDataFijo" wrapping. For example, "
    ''' dbUMA " becomes dbUMA.xlsx.
    ''' </summary>
    Public Function GetDataFijo(ByVal Archivo As String) As DataTable
        Dim sFileName As String = Archivo.Trim & ".xlsx"
        ' Environment.CurrentDirectory is the process's working directory, so the temporary file
        ' lands wherever that currently points. Two calls with the same name in the same directory
        ' use the same file.
        Dim sFileFullPath As String = IO.Path.Combine(Environment.CurrentDirectory, sFileName)
        Dim dsDatosFijos As DataSet

        Try

            ' Names are matched trimmed, as the file name uses them. An unmatched name writes
            ' nothing, so the read below depends on whatever file already sits at that path.
            Select Case Archivo.Trim
                ' Each case writes the embedded resource that matches the key to the temporary
                ' path, overwriting any earlier copy, before the shared read below.
                Case "dbCAMPOS_DEM" : WriteFile(sFileFullPath, My.Resources.dbCAMPOS_DEM_REG)
                Case "dbCAT_BANCOS" : WriteFile(sFileFullPath, My.Resources.dbCAT_BANCOS_REG)
                Case "dbCAT_BANCOS_SAT" : WriteFile(sFileFullPath, My.Resources.dbCAT_BANCOS_SAT_REG)
                Case "dbCATRESPALDOS" : WriteFile(sFileFullPath, My.Resources.dbCATRESPALDOS_REG)
                Case "dbCODIGOSPOSTALES" : WriteFile(sFileFullPath, My.Resources.dbCODIGOSPOSTALES_REG)
                Case "dbCON_CONFIG" : WriteFile(sFileFullPath, My.Resources.dbCON_CONFIG_REG)
                Case "dbDEMCONFIG" : WriteFile(sFileFullPath, My.Resources.dbDEMCONFIG_REG)
                Case "dbDEMRENGLON" : WriteFile(sFileFullPath, My.Resources.dbDEMRENGLON_REG)
                Case "dbFESTIVOS" : WriteFile(sFileFullPath, My.Resources.dbFESTIVOS_REG)
                Case "dbINSTITUCIONES" : WriteFile(sFileFullPath, My.Resources.dbINSTITUCIONES_REG)
                Case "dbMETODOPAGO" : WriteFile(sFileFullPath, My.Resources.dbMETODOPAGO_REG)
                Case "dbMODOOPERACION" : WriteFile(sFileFullPath, My.Resources.dbMODOOPERACION_REG)
                Case "dbORIGENRECURSOS" : WriteFile(sFileFullPath, My.Resources.dbORIGENRECURSOS_REG)
                Case "dbPERCDEDUSAT" : WriteFile(sFileFullPath, My.Resources.dbPERCDEDUSAT_REG)
                ' The key spelling differs from the resource name, so callers must use the key as
                ' written in this Case.
                Case "dbPOLIZA_Path" : WriteFile(sFileFullPath, My.Resources.dbPOLIZA_PATH_REG)
                Case "dbRECIBOS" : WriteFile(sFileFullPath, My.Resources.dbRECIBOS_REG)
                Case "dbREFUNICA" : WriteFile(sFileFullPath, My.Resources.dbREFUNICA_REG)
                Case "dbREGIMENCONTRATA" : WriteFile(sFileFullPath, My.Resources.dbREGIMENCONTRATA_REG)
                Case "dbREGIMENFISCALSAT" : WriteFile(sFileFullPath, My.Resources.dbREGIMENFISCALSAT_REG)
                Case "dbRESPALDOS" : WriteFile(sFileFullPath, My.Resources.dbRESPALDOS_REG)
                Case "dbSTPSOcupaciones" : WriteFile(sFileFullPath, My.Resources.dbSTPSOcupaciones_REG)
                Case "dbSTPSProbatorios" : WriteFile(sFileFullPath, My.Resources.dbSTPSPROBATORIOS_REG)
                Case "dbSTPSTematicas" : WriteFile(sFileFullPath, My.Resources.dbSTPSTEMATICAS_REG)
                Case "dbTABLASISR" : WriteFile(sFileFullPath, My.Resources.dbTABLASISR_REG)
                Case "dbTIPOSCONTRATOSSAT" : WriteFile(sFileFullPath, My.Resources.dbTIPOSCONTRATOSSAT_REG)
                Case "dbTIPOSJORNADAS" : WriteFile(sFileFullPath, My.Resources.dbTIPOSJORNADAS_REG)
                Case "dbTITULOSRE" : WriteFile(sFileFullPath, My.Resources.dbTITULOSRE_REG)
                Case "dbUMA" : WriteFile(sFileFullPath, My.Resources.dbUMA_REG)
                Case "dtCRITERIOSISR" : WriteFile(sFileFullPath, My.Resources.dtCRITERIOSISR_REG)
                Case "dtENC_ESCOLARIDAD" : WriteFile(sFileFullPath, My.Resources.dtENC_ESCOLARIDAD_REG)
                Case "dtDET_ESCOLARIDAD" : WriteFile(sFileFullPath, My.Resources.dtDET_ESCOLARIDAD_REG)
                Case "dtENTIDADES" : WriteFile(sFileFullPath, My.Resources.dtENTIDADES_REG)
                Case "dtRAMAIMSS" : WriteFile(sFileFullPath, My.Resources.dtRAMAIMSS_REG)
                Case "dtSECUELAS" : WriteFile(sFileFullPath, My.Resources.dtSECUELAS_REG)
                Case "dtTPoRIESGO" : WriteFile(sFileFullPath, My.Resources.dtTPORIESGO_REG)
                ' Several of these numeric suffixes, such as 63, 64, 194, 199 and 200, are also
                ' numbers passed to ChangeBookId below.
                Case "dbENC11" : WriteFile(sFileFullPath, My.Resources.dbENC11_REG)
                Case "dbENC14" : WriteFile(sFileFullPath, My.Resources.dbENC14_REG)
                Case "dbENC20" : WriteFile(sFileFullPath, My.Resources.dbENC20_REG)
                Case "dbENC47" : WriteFile(sFileFullPath, My.Resources.dbENC47_REG)
                Case "dbENC49" : WriteFile(sFileFullPath, My.Resources.dbENC49_REG)
                Case "dbENC63" : WriteFile(sFileFullPath, My.Resources.dbENC63_REG)
                Case "dbDET63" : WriteFile(sFileFullPath, My.Resources.dbDET63_REG)
                Case "dbENC64" : WriteFile(sFileFullPath, My.Resources.dbENC64_REG)
                Case "dbDET64" : WriteFile(sFileFullPath, My.Resources.dbDET64_REG)
                Case "dbENC65" : WriteFile(sFileFullPath, My.Resources.dbENC65_REG)
                Case "dbENC67" : WriteFile(sFileFullPath, My.Resources.dbENC67_REG)
                Case "dbENC69" : WriteFile(sFileFullPath, My.Resources.dbENC69_REG)
                Case "dbENC71" : WriteFile(sFileFullPath, My.Resources.dbENC71_REG)
                Case "dbENC83" : WriteFile(sFileFullPath, My.Resources.dbENC83_REG)
                Case "dbENC96" : WriteFile(sFileFullPath, My.Resources.dbENC96_REG)
                Case "dbENC167" : WriteFile(sFileFullPath, My.Resources.dbENC167_REG)
                Case "dbENC194" : WriteFile(sFileFullPath, My.Resources.dbENC194_REG)
                Case "dbDET194" : WriteFile(sFileFullPath, My.Resources.dbDET194_REG)
                Case "dbENC199" : WriteFile(sFileFullPath, My.Resources.dbENC199_REG)
                Case "dbENC200" : WriteFile(sFileFullPath, My.Resources.dbENC200_REG)
                Case "dbPERFILES" : WriteFile(sFileFullPath, My.Resources.dbPERFILES_REG)
                Case "dbPERFILES_USUARIO" : WriteFile(sFileFullPath, My.Resources.dbPERFILES_USUARIO_REG)
                Case "dbTIPOSPAGO" : WriteFile(sFileFullPath, My.Resources.dbTIPOSPAGO_REG)
            End Select

            ' The read always runs after the Select, whether or not a case matched. A missing file
            ' or a failed read goes to the Catch.
            dsDatosFijos = GetExcelDataXLSX(sFileFullPath)

            ' The delete happens only when the read succeeds. If the read throws, control jumps to
            ' the Catch and the file stays on disk, where a later call with an unmatched name
            ' could read it.
            If IO.File.Exists(sFileFullPath) Then IO.File.Delete(sFileFullPath)

            ' Only the first table of the DataSet is returned, so any other sheets are dropped. An
            ' empty or Nothing DataSet throws here, and that error is wrapped by the Catch.
            Return dsDatosFijos.Tables(0)
        Catch ex As Exception
            ' The message carries the full path so the file can be found. The new Exception does
            ' not attach ex as InnerException, so callers get only this text and lose the original
            ' type and stack trace.
            Dim Message As String = String.Format("GetDataFijo : {0} - Archivo : {1}", ex.Message, sFileFullPath)
            Console.WriteLine(Message)
            Throw New Exception(Message)
        End Try
    End Function

    ''' <summary>
    ''' Runs both checks in order on one CLS_PermissionBAL instance. There is no Catch, so if the
    ''' first check fails, the second is skipped and the error reaches the caller unchanged.
    ''' </summary>
    Private Sub VerifyZalbenoPermissions()
        Dim oPermissionBAL As New CLS_PermissionBAL

        oPermissionBAL.VerifyZalbenoPermissions()
        oPermissionBAL.VerifyEstuderPermissions()
    End Sub

    ''' <summary>
    ''' Each pair is sent as its own call in sequence. If one call fails, the rest are skipped, and
    ''' nothing here undoes the calls already made.
    ''' </summary>
    Private Sub ChangeBookId()
        Try
            Dim oMaestraDAL As New CLS_MAESTRA

            ' Names are passed exactly as written, with mixed case, so any edit to a string
            ' changes what is sent to CLS_MAESTRA.
            oMaestraDAL.ChangeBookId("Meses", 47)
            oMaestraDAL.ChangeBookId("centro de costos", 1)
            oMaestraDAL.ChangeBookId("departamentos", 2)
            oMaestraDAL.ChangeBookId("tipos de integracion", 4)
            oMaestraDAL.ChangeBookId("puestos", 5)
            oMaestraDAL.ChangeBookId("sucursal", 7)
            oMaestraDAL.ChangeBookId("tipos de bajas", 10)
            oMaestraDAL.ChangeBookId("historial de minimos", 11)
            oMaestraDAL.ChangeBookId("cuotas imss", 14)
            oMaestraDAL.ChangeBookId("Escolaridad", 20)
            oMaestraDAL.ChangeBookId("Tipo de Documento", 23)
            oMaestraDAL.ChangeBookId("parametros", 45)
            oMaestraDAL.ChangeBookId("tipo de nomina", 46)
            oMaestraDAL.ChangeBookId("Conceptos", 49)
            oMaestraDAL.ChangeBookId("Tablas Art. 113 y 115", 63)
            oMaestraDAL.ChangeBookId("Tabla Art. 114", 64)
            oMaestraDAL.ChangeBookId("Conceptos Excentos", 65)
            oMaestraDAL.ChangeBookId("Imss e Infonavit", 70)
            oMaestraDAL.ChangeBookId("Tipo de Pago", 71)
            oMaestraDAL.ChangeBookId("Datos de Nomina", 73)
            oMaestraDAL.ChangeBookId("Datos de Rec Humanos", 76)
            oMaestraDAL.ChangeBookId("ABC de Trabajadores", 77)
            oMaestraDAL.ChangeBookId("Datos Extras", 78)
            oMaestraDAL.ChangeBookId("Tipo de Movimiento", 83)
            oMaestraDAL.ChangeBookId("Clasificacion Baja", 84)
            oMaestraDAL.ChangeBookId("Mov Afiliatorios", 89)
            oMaestraDAL.ChangeBookId("Tipo de Incapacidad", 96)
            oMaestraDAL.ChangeBookId("Ausentismo Trabajador", 97)
            oMaestraDAL.ChangeBookId("Datos de Empresas", 102)
            oMaestraDAL.ChangeBookId("Causas de Cambio de Puesto", 105)
            oMaestraDAL.ChangeBookId("Hist Trab Sucursales", 121)
            oMaestraDAL.ChangeBookId("Hist Trab Puestos", 122)
            oMaestraDAL.ChangeBookId("Hist Trab Depto", 123)
            oMaestraDAL.ChangeBookId("registros patronales", 128)
            oMaestraDAL.ChangeBookId("Tipo de Ausentismo", 129)
            oMaestraDAL.ChangeBookId("Entidad Federativa", 194)
            oMaestraDAL.ChangeBookId("Horas Extra", 196)
            oMaestraDAL.ChangeBookId("Tipos de Finiquitos", 199)
            ' This name keeps its accented character, so it must stay spelled exactly this way.
            oMaestraDAL.ChangeBookId("Causas de separación", 200)
        Catch ex As Exception
            ' Same wrapping as GetDataFijo: the prefix names the method, and the original
            ' exception is not kept as an inner exception.
            Dim sMessage As String = String.Format("ChangeBookId: {0}", ex.Message)

            Console.WriteLine(sMessage)
            Throw New Exception(sMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Only one pair is sent, Meses with 47, and it is the same pair as the first ChangeBookId
    ''' call. Note that this calls RestoreBookHeaderTableName, not ChangeBookId.
    ''' </summary>
    Private Sub ChangeBookHeaderTableName()
        Try
            Dim oMaestraDAL As New CLS_MAESTRA

            oMaestraDAL.RestoreBookHeaderTableName("Meses", 47)

        Catch ex As Exception
            ' The prefix names this method so a failure here can be told apart from one in
            ' ChangeBookId on the console.
            Dim sMessage As String = String.Format("ChangeBookHeaderTableName: {0}", ex.Message)

            Console.WriteLine(sMessage)
            Throw New Exception(sMessage)
        End Try
    End Sub
End Class
End Namespace
