' Sets up and upgrades this class's database. InsertProcessDefault runs a fixed sequence of steps:
' catalog updates, table creation and catalog saving through per-table business objects. It then
' executes embedded SQL resources for fixed tables, XML migration, and dropping and then creating
' stored procedures, with a DevExpress wait form naming each stage. SplitGO cuts every resource
' into batches at each CRLF followed by GO, and each non-blank batch is sent on its own over the
' system connection string. The ScriptId local is reassigned before each step so a failure names
' that step in the rethrown message. VerifyInvertRibbon and VerifyZalbeno_RecursosHumanos_Ribbon
' build ribbon rows as a three-level tree of tab, group and item.
Imports MinetraCore.v5._1._0._29.DataLayer.DAOSql.AdoNetDAO
Imports MinetraLogic.v5._1._0._29.DataLayer
Imports MinetraCore.v5._1._0._29
Imports MinetraLogic.v5._1._0._29
Imports NASA.PROCNASA.DataAccess

Namespace BusinessLayer
    Partial Public Class CLS_PRILAZAVeltaRixBAL
        Inherits NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer.CLS_AssemblyStructure

        ''' <summary>
        ''' Runs every setup step in the order written, all inside one Try. The first exception
        ''' stops the remaining steps, and work already done by earlier steps is not undone by this
        ''' method.
        ''' </summary>
        Private Sub InsertProcessDefault()


            ' Read only by the Catch, to name where a failure happened. Until the first step sets
            ' it, it is Nothing, so a failure in the five update calls leaves the text between the
            ' dashes empty.
            Dim ScriptId As String
            Try

                '************** UPDATE *******************
                Dim bCondicionalZalbeno_BAL As New CLS_CondicionalesAcum_M_Zalbeno_BAL
                ' The five update calls run before the wait form is shown and before any ScriptId
                ' is set.
                bCondicionalZalbeno_BAL.UpdateCondicionalZalbeno()

                Dim bReglasConceptosZalbeno_BAL As New CLS_ReglasConceptos_Zalbeno_BAL
                bReglasConceptosZalbeno_BAL.UpdateReglasConceptosZalbeno()

                Dim bReglasConceptosVisor_BAL As New ReglasConceptosVisor_BAL
                bReglasConceptosVisor_BAL.UpdateCatConceptVisorSAT()

                Dim bCategoriasNomina_BAL As New CLS_dbCATEGORIASNOMINABAL
                bCategoriasNomina_BAL.UpdateConceptosSAT()

                Dim bRegimenDeduPerc As New CLS_RegimenDeduPerc_BAL
                bRegimenDeduPerc.UpdateCatConceptVisorSAT()

                '********** PROCREA ******************

                DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(New Windows.Forms.Form, GetType(NASA.CONSOFT.CoreFoundation.WaitForm1), True, True, False)
                ' One wait form stays open through every stage below. Each stage only changes its
                ' description, and the form is closed once at the end or in the Catch.
                DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("VeltaRix Tablas Fijas con Registros.")

                ' CreaFoto is the only step in this group with no SaveCatalogoFijo call after it.
                ScriptId = "CreaFoto"
                Dim oABC_TrabajadoresBAL As New CLS_ABCTrabajadoresBAL
                oABC_TrabajadoresBAL.CreaFoto()

                ' Each block below follows one pattern: set ScriptId, have the table's business
                ' object create its structure, then call SaveCatalogoFijo with the same string as
                ' ScriptId and "NO". The structure is always created before the catalog call of
                ' the same pair.
                ScriptId = "dbCATRESPALDOS"
                Dim oCATRESPALDOS_BAL As New CLS_dbCATRESPALDOSBAL
                oCATRESPALDOS_BAL.CreaEstructura()
                SaveCatalogoFijo("dbCATRESPALDOS", "NO")

                ScriptId = "dbFESTIVOS"
                Dim oFESTIVOS_BAL As New CLS_dbFESTIVOSBAL
                oFESTIVOS_BAL.CreaEstructura()
                SaveCatalogoFijo("dbFESTIVOS", "NO")

                ScriptId = "dbINSTITUCIONES"
                Dim oInstituciones_BAL As New CLS_dbINSTITUCIONESBAL
                oInstituciones_BAL.CreaEstructura()
                SaveCatalogoFijo("dbINSTITUCIONES", "NO")

                ScriptId = "dbPOLIZA_Path"
                Dim oPolizaPath_BAL As New CLS_dbPOLIZA_PATHBAL
                oPolizaPath_BAL.CreaEstructura()
                SaveCatalogoFijo("dbPOLIZA_Path", "NO")

                ScriptId = "dbRECIBOS"
                Dim oRECIBOS_BAL As New CLS_dbRECIBOSBAL
                oRECIBOS_BAL.CreaEstructura()
                SaveCatalogoFijo("dbRECIBOS", "NO")

                ScriptId = "dbREFUNICA"
                Dim oREFUNICA_BAL As New CLS_dbREFUNICABAL
                oREFUNICA_BAL.CreaEstructura()
                SaveCatalogoFijo("dbREFUNICA", "NO")

                ScriptId = "dbRESPALDOS"
                Dim oRespaldos_BAL As New CLS_dbRESPALDOSBAL
                oRespaldos_BAL.CreaEstructura()
                SaveCatalogoFijo("dbRESPALDOS", "NO")

                ScriptId = "dbTABLASISR"
                Dim oTABLASISr_BAL As New CLS_dbTABLASISRBAL
                oTABLASISr_BAL.CreaEstructura()
                SaveCatalogoFijo("dbTABLASISR", "NO")

                ScriptId = "dbTITULOSRE"
                Dim oTITULOSRE_BAL As New CLS_dbTITULOSREBAL
                oTITULOSRE_BAL.CreaEstructura()
                SaveCatalogoFijo("dbTITULOSRE", "NO")

                ScriptId = "dtENTIDADES"
                Dim oENTIDADES_BAL As New CLS_dtENTIDADESBAL
                oENTIDADES_BAL.CreaEstructura()
                SaveCatalogoFijo("dtENTIDADES", "NO")

                ScriptId = "dbCON_CONFIG"
                Dim oRutasConfig_BAL As New CLS_dbCON_CONFIGBAL
                oRutasConfig_BAL.CreaEstructura()
                SaveCatalogoFijo("dbCON_CONFIG", "NO")

                ScriptId = "dbCAT_BANCOS"
                Dim oBancos_BAL As New CLS_dbCAT_BANCOSBAL
                oBancos_BAL.CreaEstructura()
                SaveCatalogoFijo("dbCAT_BANCOS", "NO")

                '************ CON REGISTROS ****************************

                ScriptId = "dtENC_ESCOLARIDAD"
                ' Same pattern as the blocks above, but every table from here through dbTIPOSPAGO
                ' passes "SI" as the second argument. How that flag is used is decided inside
                ' SaveCatalogoFijo.
                Dim oEscolaridad_BAL As New CLS_dtENC_ESCOLARIDADBAL
                oEscolaridad_BAL.CreaEstructura()
                SaveCatalogoFijo("dtENC_ESCOLARIDAD", "SI")

                ScriptId = "dbCAMPOS_DEM"
                Dim oCAMPOS_DEM_BAL As New CLS_dbCAMPOS_DEMBAL
                oCAMPOS_DEM_BAL.CreaEstructura()
                SaveCatalogoFijo("dbCAMPOS_DEM", "SI")

                ScriptId = "dbDEMCONFIG"
                Dim oDEMCONFIG_BAL As New CLS_dbDEMCONFIGBAL
                oDEMCONFIG_BAL.CreaEstructura()
                SaveCatalogoFijo("dbDEMCONFIG", "SI")

                ScriptId = "dbDEMRENGLON"
                Dim oDEMRENGLON_BAL As New CLS_dbDEMRENGLONBAL
                oDEMRENGLON_BAL.CreaEstructura()
                SaveCatalogoFijo("dbDEMRENGLON", "SI")

                ScriptId = "dbCAT_BANCOS_SAT"
                Dim oCAT_BANCOS_SAT_BAL As New CLS_dbCAT_BANCOS_SATBAL
                oCAT_BANCOS_SAT_BAL.CreaEstructura()
                SaveCatalogoFijo("dbCAT_BANCOS_SAT", "SI")

                ScriptId = "dbCODIGOSPOSTALES"
                Dim oCODIGOSPOSTALES_BAL As New CLS_dbCODIGOSPOSTALESBAL
                oCODIGOSPOSTALES_BAL.CreaEstructura()
                SaveCatalogoFijo("dbCODIGOSPOSTALES", "SI")

                ScriptId = "dbMETODOPAGO"
                Dim oMETODOPAGO_BAL As New CLS_dbMETODOPAGOBAL
                oMETODOPAGO_BAL.CreaEstructura()
                SaveCatalogoFijo("dbMETODOPAGO", "SI")

                ScriptId = "dbMODOOPERACION"
                Dim oMODOOPERACION_BAL As New CLS_dbMODOOPERACIONBAL
                oMODOOPERACION_BAL.CreaEstructura()
                SaveCatalogoFijo("dbMODOOPERACION", "SI")

                ScriptId = "dbORIGENRECURSOS"
                Dim oORIGENRECURSOS_BAL As New CLS_dbORIGENRECURSOSBAL
                oORIGENRECURSOS_BAL.CreaEstructura()
                SaveCatalogoFijo("dbORIGENRECURSOS", "SI")

                ScriptId = "dbPERCDEDUSAT"
                Dim oPUENTEPERCDEDU_BAL As New CLS_dbPERCDEDUSATBAL
                oPUENTEPERCDEDU_BAL.CreaEstructura()
                SaveCatalogoFijo("dbPERCDEDUSAT", "SI")

                ScriptId = "dbREGIMENCONTRATA"
                Dim oREGIMENCONTRATACION_BAL As New CLS_dbREGIMENCONTRATABAL
                oREGIMENCONTRATACION_BAL.CreaEstructura()
                SaveCatalogoFijo("dbREGIMENCONTRATA", "SI")

                ScriptId = "dbREGIMENFISCALSAT"
                Dim oREGIMENFISCALSAT_BAL As New CLS_dbREGIMENFISCALSATBAL
                oREGIMENFISCALSAT_BAL.CreaEstructura()
                SaveCatalogoFijo("dbREGIMENFISCALSAT", "SI")

                ScriptId = "dbSTPSOcupaciones"
                Dim oSTPSOCUPACIONES_BAL As New CLS_dbSTPSOCUPACIONESBAL
                oSTPSOCUPACIONES_BAL.CreaEstructura()
                SaveCatalogoFijo("dbSTPSOcupaciones", "SI")

                ScriptId = "dbSTPSProbatorios"
                Dim oSTPSOPROBATORIOS_BAL As New CLS_dbSTPSOPROBATORIOSBAL
                oSTPSOPROBATORIOS_BAL.CreaEstructura()
                SaveCatalogoFijo("dbSTPSProbatorios", "SI")

                ScriptId = "dbSTPSTematicas"
                Dim oSTPSTEMATICAS_BAL As New CLS_dbSTPSTEMATICASBAL
                oSTPSTEMATICAS_BAL.CreaEstructura()
                SaveCatalogoFijo("dbSTPSTematicas", "SI")

                ScriptId = "dbTIPOSCONTRATOSSAT"
                Dim oTIPOSCONTRATOSSAT_BAL As New CLS_dbTIPOSCONTRATOSSATBAL
                oTIPOSCONTRATOSSAT_BAL.CreaEstructura()
                SaveCatalogoFijo("dbTIPOSCONTRATOSSAT", "SI")

                ScriptId = "dbTIPOSJORNADAS"
                Dim oTIPOSJORNADAS_BAL As New CLS_dbTIPOSJORNADASBAL
                oTIPOSJORNADAS_BAL.CreaEstructura()
                SaveCatalogoFijo("dbTIPOSJORNADAS", "SI")

                ScriptId = "dbUMA"
                Dim oUMA_BAL As New CLS_dbUMABAL
                oUMA_BAL.CreaEstructura()
                SaveCatalogoFijo("dbUMA", "SI")

                ScriptId = "dtCRITERIOSISR"
                Dim oCRITERIOSISR_BAL As New CLS_dtCRITERIOSISRBAL
                oCRITERIOSISR_BAL.CreaEstructura()
                SaveCatalogoFijo("dtCRITERIOSISR", "SI")

                ScriptId = "dtRAMAIMSS"
                Dim oRAMAIMSS_BAL As New CLS_dtRAMAIMSSBAL
                oRAMAIMSS_BAL.CreaEstructura()
                SaveCatalogoFijo("dtRAMAIMSS", "SI")

                ScriptId = "dtSECUELAS"
                Dim oSECUELAS_BAL As New CLS_dtSECUELASBAL
                oSECUELAS_BAL.CreaEstructura()
                SaveCatalogoFijo("dtSECUELAS", "SI")

                ScriptId = "dtTPoRIESGO"
                Dim oTPoRIESGO_BAL As New CLS_dtTPORIESGOBAL
                oTPoRIESGO_BAL.CreaEstructura()
                SaveCatalogoFijo("dtTPoRIESGO", "SI")

                ScriptId = "dbTIPOSPAGO"
                Dim oTIPOPAGO_BAL As New CLS_dbTIPOPAGOBAL
                oTIPOPAGO_BAL.CreaEstructura()
                SaveCatalogoFijo("dbTIPOSPAGO", "SI")

                ' From here on, most steps run embedded SQL text instead of calling business
                ' objects.
                DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("VeltaRix Creacion de Tablas Fijas.")
                ScriptId = "tablas fijas"
                Dim oScripSql As New List(Of String)
                ' SplitGO appends to the list it is given and returns that same instance, so this
                ' assignment keeps the list just created.
                oScripSql = SplitGO(My.Resources.Resources.sp_Create_Scrips_Tablas_Fijas_, oScripSql)

                ' GO is a batch separator read by SQL tools, not by SQL Server itself, so each
                ' batch between GO lines is sent as its own command. Blank batches, such as the
                ' text left after a final GO, are skipped; non-blank ones are executed untrimmed.
                For Each oScript In oScripSql
                    If oScript.Trim <> String.Empty Then
                        ' Each batch is a separate call on the system connection. If one fails,
                        ' batches already executed stay applied, and the rest of the resource is
                        ' not run.
                        SqlHelper.ExecuteNonQuery(oScript, NASA.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                    End If
                Next

                '************** CAMPOS **********************************************
                DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("INVERT Creacion de Campos Nuevos.")
                ScriptId = "campos nuevos en tablas fijas existentes"
                ' Runs after the fixed-table script and before the XML migration. Any failure
                ' inside is reported as "campos nuevos en tablas fijas existentes".
                ActualizaTablasCamposZalbeno()

                '************** MIGRA XML *******************************************
                DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("INVERT Migracion de XML.")
                ScriptId = "migracion de xml"
                Dim oListMigraXML As New List(Of String)
                ' Same split-and-execute loop as the fixed-table script, applied to the XML
                ' migration resource.
                oListMigraXML = SplitGO(My.Resources.Resources.sps_MigraXML_AuditaNET_Zalbeno, oListMigraXML)

                For Each oScript In oListMigraXML
                    If oScript.Trim <> String.Empty Then
                        SqlHelper.ExecuteNonQuery(oScript, NASA.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                    End If
                Next
                '************ FIJOS *********************************************
                DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("VeltaRix Registros Fijos.")
                ' These tables get only the SaveCatalogoFijo call with "NO"; this method creates
                ' no structure for them.
                ScriptId = "Registros Fijos, Actualizar : NO"
                SaveCatalogoFijo("dbENC20", "NO")
                SaveCatalogoFijo("dbENC63", "NO")
                SaveCatalogoFijo("dbDET63", "NO")
                SaveCatalogoFijo("dbENC64", "NO")
                SaveCatalogoFijo("dbDET64", "NO")
                SaveCatalogoFijo("dbENC199", "NO")
                SaveCatalogoFijo("dbENC200", "NO")
                SaveCatalogoFijo("dbPERFILES", "NO")
                SaveCatalogoFijo("dbPERFILES_USUARIO", "NO")
                SaveCatalogoFijo("dtDET_ESCOLARIDAD", "NO")

                ' Same as the group above but with "SI"; the ScriptId text labels this flag as
                ' "Actualizar".
                ScriptId = "Registros Fijos, Actualizar : SI"
                SaveCatalogoFijo("dbENC11", "SI")
                SaveCatalogoFijo("dbENC14", "SI")
                SaveCatalogoFijo("dbENC47", "SI")
                SaveCatalogoFijo("dbENC65", "SI")
                SaveCatalogoFijo("dbENC71", "SI")
                SaveCatalogoFijo("dbENC83", "SI")
                SaveCatalogoFijo("dbENC96", "SI")
                SaveCatalogoFijo("dbENC167", "SI")
                SaveCatalogoFijo("dbENC194", "SI")

                '****************** DROP stored procedures ******************************
                DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("VeltaRix BORRAR Store Procedures.")
                ' The two drop resources run before the five create resources. Each resource is
                ' split and executed the same way as the fixed-table script.
                ScriptId = "BORRAR Store Procedures 1/2"
                Dim oScripDropSql1 As New List(Of String)
                oScripDropSql1 = SplitGO(My.Resources.Resources.sp_Drop_Store_Procedures1, oScripDropSql1)
                For Each oScript In oScripDropSql1
                    If oScript.Trim <> String.Empty Then
                        SqlHelper.ExecuteNonQuery(oScript, NASA.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                    End If
                Next

                ScriptId = "BORRAR Store Procedures 2/2"
                Dim oScripDropSql2 As New List(Of String)
                oScripDropSql2 = SplitGO(My.Resources.Resources.sp_Drop_Store_Procedures2, oScripDropSql2)
                For Each oScript In oScripDropSql2
                    If oScript.Trim <> String.Empty Then
                        SqlHelper.ExecuteNonQuery(oScript, NASA.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                    End If
                Next

                '********************************************************************************************
                '******************************* CREA Store Procedures ******************************
                '********************************************************************************************

                DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("VeltaRix CREA Store Procedures (1/5).")

                ' The creation script is spread over five resources run in numeric order. Each
                ' part has its own wait-form text and ScriptId, so a failure names the part.
                ScriptId = "GarreVel... PARTE 1 / 5"
                Dim oListScriptSql1 As New List(Of String)
                oListScriptSql1 = SplitGO(My.Resources.Resources.sp_Create_Store_Procedures1, oListScriptSql1)

                For Each oScript In oListScriptSql1
                    If oScript.Trim <> String.Empty Then
                        SqlHelper.ExecuteNonQuery(oScript, NASA.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                    End If
                Next

                DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("VeltaRix CREA Store Procedures (2/5).")
                ScriptId = "GarreVel... PARTE 2 / 5"
                Dim oListScriptSql2 As New List(Of String)
                oListScriptSql2 = SplitGO(My.Resources.Resources.sp_Create_Store_Procedures2, oListScriptSql2)

                For Each oScript In oListScriptSql2
                    If oScript.Trim <> String.Empty Then
                        SqlHelper.ExecuteNonQuery(oScript, NASA.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                    End If
                Next

                DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("VeltaRix CREA Store Procedures (3/5).")
                ScriptId = "GarreVel... PARTE 3 / 5"
                Dim oListScriptSql3 As New List(Of String)
                oListScriptSql3 = SplitGO(My.Resources.Resources.sp_Create_Store_Procedures3, oListScriptSql3)

                For Each oScript In oListScriptSql3
                    If oScript.Trim <> String.Empty Then
                        SqlHelper.ExecuteNonQuery(oScript, NASA.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                    End If
                Next

                DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("VeltaRix CREA Store Procedures (4/5).")
                ScriptId = "GarreVel... PARTE 4 / 5"
                Dim oListScriptSql4 As New List(Of String)
                oListScriptSql4 = SplitGO(My.Resources.Resources.sp_Create_Store_Procedures4, oListScriptSql4)

                For Each oScript In oListScriptSql4
                    If oScript.Trim <> String.Empty Then
                        SqlHelper.ExecuteNonQuery(oScript, NASA.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                    End If
                Next

                DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("VeltaRix CREA Store Procedures (5/5).")
                ScriptId = "GarreVel... PARTE 5 / 5"
                Dim oListScriptSql5 As New List(Of String)
                oListScriptSql5 = SplitGO(My.Resources.Resources.sp_Create_Store_Procedures5, oListScriptSql5)

                For Each oScript In oListScriptSql5
                    If oScript.Trim <> String.Empty Then
                        SqlHelper.ExecuteNonQuery(oScript, NASA.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                    End If
                Next

                ''**************** Historicos DT ***************************************
                DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("VeltaRix Historicos DT.")

                ''**************** Integra Indices *************************************
                DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("VeltaRix Integra Indices.")
                ScriptId = "Integra Indices"


                ' ************** Integra Valores ************

                DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("VeltaRix Integra Valores.")
                ScriptId = "Integra Valores"

                ' Creacion del menu
                DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("VeltaRix Creando Menu Estandar.")
                ScriptId = "Menu Estadar"

                ScriptId = "Menu Ribbon"

                ' Reached only when every step before it succeeded.
                DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()

            Catch ex As Exception
                ' Example message: "CLS_PRILAZAZalbenoBAL.InsertProcessDefault: -- dbUMA -- <error
                ' text>". Only the text is carried into the new exception.
                Dim msg As String = $"CLS_PRILAZAZalbenoBAL.InsertProcessDefault: -- {ScriptId} -- {ex.Message}"
                Console.WriteLine(msg)
                ' The wait form is closed before rethrowing so it does not stay on screen while
                ' the caller handles the error.
                DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm(False)
                Throw New Exception(msg)
            End Try
        End Sub

        ''' <summary>
        ''' Cuts oScript into batches at each CRLF immediately followed by GO, appending them to
        ''' Scripts and returning that same list. InStr is 1-based: for "A\r\nGO\r\nB" it returns 2,
        ''' Substring(0, 1) gives "A", and Substring(2 + 3) skips the CR, LF, G and O to leave
        ''' "\r\nB". That remainder has no further match and is added whole. The match is
        ''' case-sensitive (CompareMethod.Binary), so a lowercase go does not split, and a GO on the
        ''' script's first line has no CRLF before it.
        ''' </summary>
        Private Function SplitGO(ByVal oScript As String, ByVal Scripts As List(Of String)) As List(Of String)
            Dim cadena As String
            If InStr(oScript, String.Format("{0}GO", vbCrLf), CompareMethod.Binary) <> 0 Then
                Dim position As Integer = InStr(oScript, String.Format("{0}GO", vbCrLf), CompareMethod.Binary)
                If position > 0 Then
                    ' Text before the separator is trimmed. A chunk that is empty after trimming
                    ' is still added, and callers skip it.
                    cadena = oScript.Substring(0, position - 1).Trim
                    Scripts.Add(cadena)
                End If
                ' Recursion goes one level deeper per separator. The returned list is ignored
                ' because every level fills the same Scripts instance.
                SplitGO(oScript.Substring(position + 3), Scripts)
            Else
                ' The last piece, or the whole script when no separator is found, is added without
                ' trimming.
                Scripts.Add(oScript)
            End If
            Return Scripts
        End Function

        ''' <summary>
        ''' Calls GetOrCreateDefaultSubset on CLS_TipoCalculoBAL first, then on
        ''' CLS_ConceptosCalculoBAL. An exception from either propagates to the caller.
        ''' </summary>
        Private Sub InsertaSubSetDefault()
            Dim oTipoCalculoBAL As New CLS_TipoCalculoBAL
            oTipoCalculoBAL.GetOrCreateDefaultSubset()

            Dim oConceptosCalculoBAL As New CLS_ConceptosCalculoBAL
            oConceptosCalculoBAL.GetOrCreateDefaultSubset()

        End Sub

        ''' <summary>
        ''' Delegates entirely to CLS_TipoCalculoBAL.InsertaRegistrosDefault; any exception
        ''' propagates to the caller.
        ''' </summary>
        Private Sub InsertaRegistrosDefault()
            Dim oTipoCalculoBAL As New CLS_TipoCalculoBAL
            oTipoCalculoBAL.InsertaRegistrosDefault()
        End Sub


        Private Sub VerifyZalbenoMenu()
        End Sub
        ''' <summary>
        ''' Adds the ribbon sections only when the configuration table has no row with ProgramCode
        ''' 'Zalbeno'. A single such row skips all seven sections.
        ''' </summary>
        Friend Sub VerifyInvertRibbon()
            Dim oInsert As Boolean = False

            Dim oRibbonBAL As New NASA.CONSOFT.CoreFoundation.Estuder.BusinessLayer.CLS_RibbonConfiguration
            ' The whole configuration table is loaded, then filtered in memory with
            ' DataTable.Select.
            Dim dtConfig As DataTable = oRibbonBAL.GetSimpleTable()
            Dim dtTest As Array = dtConfig.Select("ProgramCode = 'Zalbeno'")

            ' IIf returns Object, which is converted to Boolean here. oInsert ends True only when
            ' no row matched the filter.
            oInsert = IIf(dtTest.Length > 0, False, True)

            If oInsert = True Then
                VerifyZalbeno_RecursosHumanos_Ribbon()
                VerifyZalbeno_Incidencias_Ribbon()
                VerifyZalbeno_Nomina_Ribbon()
                VerifyZalbeno_Finiquitos_Ribbon()
                VerifyZalbeno_SeguroSocial_Ribbon()
                VerifyZalbeno_Fiscales_Ribbon()
                VerifyZalbeno_Utileria_Ribbon()
            End If

        End Sub
        ''' <summary>
        ''' Adds the 'Recursos Humanos' tab (ItemType 0, ParentId 0), two groups under it (ItemType
        ''' 1) and their items (ItemType 2). The id returned by each insert becomes the ParentId of
        ''' the next level. Failures inside the Try are shown in a message box and not rethrown, so
        ''' VerifyInvertRibbon goes on to the next section.
        ''' </summary>
        Private Sub VerifyZalbeno_RecursosHumanos_Ribbon()
            Dim oListMenuChildItem As New List(Of String)
            Dim oGrupo As Integer

            Dim Myribboninfo As NASA.CONSOFT.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo 'Entidades
            Dim Myribbonbal As New NASA.CONSOFT.CoreFoundation.Estuder.BusinessLayer.CLS_RibbonConfiguration  'Bussines
            Dim oOptionMenu As DataTable

            ' Loaded outside the Try, so a failure reading this table propagates to the caller
            ' instead of reaching the message box.
            Dim dtConfig As DataTable = Myribbonbal.GetSimpleTable()
            Try
                ' Skips the whole section when a 'Recursos Humanos' row for 'Zalbeno' already
                ' exists.
                Dim dtTest As Array = dtConfig.Select("Description = 'Recursos Humanos' and ProgramCode = 'Zalbeno'")
                If dtTest.Length <= 0 Then

                    Dim oNew As Integer
                    Myribboninfo = New NASA.CONSOFT.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo
                    With Myribboninfo
                        .Descripcion = "Recursos Humanos"
                        .ParentId = 0
                        .Order = 0
                        .ItemType = 0
                        .ProgramCode = "VELTARIX"
                    End With
                    ' InsertParent returns the new row's id. It is kept in oNew as the parent of
                    ' both groups below.
                    oNew = Myribbonbal.InsertParent(Myribboninfo)

                    Myribboninfo = New NASA.CONSOFT.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo
                    With Myribboninfo
                        .Descripcion = "Administracion de Personal"
                        .ParentId = oNew
                        .Order = 0
                        .ItemType = 1
                        .ProgramCode = "VELTARIX"
                    End With
                    ' oGrupo is the parent for the items that follow; it is reassigned when the
                    ' second group is inserted.
                    oGrupo = Myribbonbal.InsertParent(Myribboninfo)


                    ' Each entry is an Opcion text that must exactly match a row of the option
                    ' menu table.
                    oListMenuChildItem.Clear()
                    oListMenuChildItem.Add("ABC de Trabajadores")
                    oListMenuChildItem.Add("Relación Empleados")

                    ' The option table is read again for each group.
                    oOptionMenu = Myribbonbal.GetOptionMenu()
                    For Each itmChild In oListMenuChildItem
                        Myribboninfo = New NASA.CONSOFT.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo

                        ' GetValue(0) takes the first matching row. When no row has that Opcion,
                        ' the array is empty and GetValue throws. The Catch then reports the
                        ' error, and rows inserted by earlier calls are left as they are.
                        Dim oRow As DataRow = oOptionMenu.Select(String.Format("Opcion = '{0}'", itmChild)).GetValue(0)
                        ' Column 0 of the option row becomes MenuOptionId and column 1 becomes
                        ' Descripcion. The shown text therefore comes from the option table, not
                        ' from the list.
                        Dim oOption As Integer = oRow.Item(0)
                        Dim oRepString As String = oRow.Item(1)

                        With Myribboninfo
                            .Descripcion = oRepString
                            .ItemType = 2
                            .MenuOptionId = oOption
                            .Order = 0
                            .ParentId = oGrupo
                            .ProgramCode = "VELTARIX"
                        End With
                        ' Items go through InsertChild, while the tab and groups go through
                        ' InsertParent. The return value of InsertChild is not kept.
                        Myribbonbal.InsertChild(Myribboninfo)
                    Next

                    Myribboninfo = New NASA.CONSOFT.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo
                    With Myribboninfo
                        .Descripcion = "Contratos"
                        ' The second group hangs off the same tab id, oNew, not off the first
                        ' group.
                        .ParentId = oNew
                        .Order = 0
                        .ItemType = 1
                        .ProgramCode = "VELTARIX"
                    End With
                    oGrupo = Myribbonbal.InsertParent(Myribboninfo)


                    oListMenuChildItem.Clear()
                    oListMenuChildItem.Add("Tipos de Documentos")
                    oListMenuChildItem.Add("Documentos Varios")
                    oListMenuChildItem.Add("Contratos")
                    oListMenuChildItem.Add("Contratos Masivos")

                    oOptionMenu = Myribbonbal.GetOptionMenu()
                    For Each itmChild In oListMenuChildItem
                        Myribboninfo = New NASA.CONSOFT.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo

                        Dim oRow As DataRow = oOptionMenu.Select(String.Format("Opcion = '{0}'", itmChild)).GetValue(0)
                        Dim oOption As Integer = oRow.Item(0)
                        Dim oRepString As String = oRow.Item(1)

                        With Myribboninfo
                            .Descripcion = oRepString
                            .ItemType = 2
                            .MenuOptionId = oOption
                            .Order = 0
                            .ParentId = oGrupo
                            .ProgramCode = "VELTARIX"
                        End With
                        Myribbonbal.InsertChild(Myribboninfo)
                    Next

                End If

            Catch ex As Exception
                ' Shows the error with the Information icon and swallows it, so the method returns
                ' normally.
                MessageBox.Show(ex.Message, "VerifyZalbeno_RecursosHumanos_Ribbon : ", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub
    End Class

End Namespace
