Imports NASA.CONSOFT.CoreFoundation.eBook
Imports NASA.CONSOFT.CoreFoundation
Imports GarreVel.BusinessLayer
Imports MinetraLogic.StructureCode
Imports NASA.PROCNASA.DataAccess
Imports NASA.PROCNASA.GLOBAL
Imports NASA.PROCNASA.Clases
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer
Imports DevExpress.XtraSplashScreen
Imports System.Windows.Forms

Namespace BusinessLayer
    Partial Public Class CLS_PRILAZAVeltaRixBAL
        Inherits CLS_AssemblyStructure

#Region " Campos "

        Private Const m_Assembly As String = "VeltaRix"
        Private Const m_AssemblyName As String = "VeltaRix"
        Private Const m_AssemblyDescription As String = "Sistema de nómina Invert."
        Private Const m_AssemblyCode As String = "VeltaRix"
        Public ApplicationPath As String = ""
        Private Const m_InvertEXE As String = "VeltaRix.exe"

        ' CONSTANTE DE VERSION
        Public Const TemplateVersion As String = "1.0.0.0"

        ''' <summary>
        ''' Only the value 1 is tested, in GetDefaultBookStruct; any other value builds the full
        ''' list.
        ''' </summary>
        Public TypePRILAZA As Integer = 0 '0 Normal 1 Puebas

#End Region

#Region " Metodos "

        ''' <summary>
        ''' Installs this module's structures and default data as one unit of work. The order is:
        ''' open and publish the connections, run the base structure work, show the wait screen, run
        ''' the module's own steps, then commit once. It returns 1 on success; on failure it throws
        ''' and returns nothing.
        ''' </summary>
        Public Overrides Function ExecuteAssemblyBookStructure() As Integer
            Dim objConnections As CLS_PRILAZAConnections = Nothing
            Try
                objConnections = New CLS_PRILAZAConnections
                objConnections.StartConnectionsAndTransactions()
                ' This is published before the base call and before every step below. Any code
                ' that reads SqlHelper.PRILAZAConnections during this run therefore gets the same
                ' connections and transactions that are committed or rolled back at the end.
                SqlHelper.PRILAZAConnections = objConnections
                MyBase.ExecuteAssemblyBookStructure()

                ' The wait screen is shown only after the base structure work, so that part runs
                ' with no wait screen. The last argument, False, means an already open wait form
                ' raises no exception here. A new Form instance is passed as the parent.
                SplashScreenManager.ShowForm(New Form, GetType(WaitForm1), True, True, False)

                ' Default can still be Nothing after ShowForm, so the description is set only when
                ' a manager exists. ShowWaitForm is skipped when the form is already visible.
                If SplashScreenManager.Default IsNot Nothing Then
                    If Not SplashScreenManager.Default.IsSplashFormVisible Then SplashScreenManager.Default.ShowWaitForm()
                    SplashScreenManager.Default.SetWaitFormDescription("VeltaRix: Verificando estructuras...")
                End If

                ' These steps run in this order inside the transactions opened above, and none of
                ' them commits here. A throw from any of them, even the last one, ChangeColumns,
                ' goes to the Catch, which rolls back what was done through objConnections in this
                ' run.
                ChangeBookId()
                ChangeBookHeaderTableName()
                InsertaRegistrosDefault()
                InsertHelpDefault()
                InsertaSubSetDefault()
                InsertProcessDefault()
                VerifyZalbenoPermissions()
                DefaultStored()
                MenuInvert()
                VerifyInvertRibbon()
                InstallBackgroundImage()
                ChangeColumns()

                ' Cerrar conexiones y transacciones.
                objConnections.CloseWithCommit()

                ' Success is the only case that returns; every failure surfaces as an exception
                ' instead.
                Return 1
            Catch ex As Exception
                ' Rollback is attempted only when objConnections was created and
                ' SqlHelper.PRILAZAConnections is set. If the constructor itself threw, there is
                ' nothing from this run to roll back.
                If SqlHelper.PRILAZAConnections IsNot Nothing AndAlso objConnections IsNot Nothing Then
                    objConnections.CloseWithRollBack()
                End If

                ' The prefix reads CLS_PRILAZAZalbenoBAL, not this class's name, so search for that
                ' text when tracing this method in console output. The new exception carries only
                ' the message, so the original exception type and stack trace do not reach the
                ' caller.
                Dim message As String = String.Format("CLS_PRILAZAZalbenoBAL.ExecuteAssemblyBookStructure: {0}", ex.Message)
                Console.WriteLine(message)
                Throw New Exception(message)
            End Try
        End Function

        Public Overrides Function GetAssemblyDescription() As String

            Return m_AssemblyDescription

        End Function

        Public Overrides Function GetAssemblyIcon() As Drawing.Image
            Throw New Exception
        End Function

        Public Overrides Function GetAssemblyName() As String

            Return m_AssemblyName

        End Function

        Public Overrides Function GetAssemblyUrl() As String

            Return "http://www.payroll-core.example"

        End Function

        ''' <summary>
        ''' Builds the list of book structures this module installs. Entries come out in the order
        ''' they are added, with the InvertConfig structure always at index 0. Many tables add two
        ''' entries: the plain GetBookStructure and then a variant (INV, Inv, INVERT, Cat or
        ''' Nomina). Every pair here keeps the variant right after its base entry.
        ''' </summary>
        Public Overrides Function GetDefaultBookStruct() As List(Of CLS_BookStructure)
            Try
                Dim template As List(Of CLS_BookStructure) = New List(Of CLS_BookStructure)

                Dim objCLS_InvertConfig_BAL As CLS_InvertConfig_BAL = New CLS_InvertConfig_BAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_InvertConfig_BAL.GetBookStructure("VeltaRix"))

                ' Receipt tables add the base structure first, then the INV variant. The
                ' complement, deduction, perception, other-payment and disability blocks below
                ' follow the same pairing.
                Dim objCLS_ReciboNomina_BAL As CLS_ReciboNomina_BAL = New CLS_ReciboNomina_BAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_ReciboNomina_BAL.GetBookStructure("VeltaRix"))
                template.Add(objCLS_ReciboNomina_BAL.GetBookStructureINV("VeltaRix"))

                Dim objCLS_ComplementoNomina_BAL As CLS_ComplementoNomina_BAL = New CLS_ComplementoNomina_BAL
                template.Add(objCLS_ComplementoNomina_BAL.GetBookStructure("VeltaRix"))
                template.Add(objCLS_ComplementoNomina_BAL.GetBookStructureInv("VeltaRix"))

                Dim objCLS_DeduccionesNomina_BAL As CLS_DeduccionesNomina_BAL = New CLS_DeduccionesNomina_BAL
                template.Add(objCLS_DeduccionesNomina_BAL.GetBookStructure("VeltaRix"))
                template.Add(objCLS_DeduccionesNomina_BAL.GetBookStructureINV("VeltaRix"))

                Dim objCLS_PercepcionesNomina_BAL As CLS_PercepcionesNomina_BAL = New CLS_PercepcionesNomina_BAL
                template.Add(objCLS_PercepcionesNomina_BAL.GetBookStructure("VeltaRix"))
                template.Add(objCLS_PercepcionesNomina_BAL.GetBookStructureINV("VeltaRix"))

                Dim objCLS_OtrosPagosNomina_BAL As CLS_OtrosPagosNomina_BAL = New CLS_OtrosPagosNomina_BAL
                template.Add(objCLS_OtrosPagosNomina_BAL.GetBookStructure("VeltaRix"))
                template.Add(objCLS_OtrosPagosNomina_BAL.GetBookStructureINV("VeltaRix"))

                Dim objCLS_IncapacidadesNomina_BAL As CLS_IncapacidadesNomina_BAL = New CLS_IncapacidadesNomina_BAL
                template.Add(objCLS_IncapacidadesNomina_BAL.GetBookStructure("VeltaRix"))
                template.Add(objCLS_IncapacidadesNomina_BAL.GetBookStructureINV("VeltaRix"))

                Dim objCLS_LogsErrorNomina_BAL As CLS_LogsErrorNomina_BAL = New CLS_LogsErrorNomina_BAL
                template.Add(objCLS_LogsErrorNomina_BAL.GetBookStructure("VeltaRix"))

                Dim objCLS_BitacoraImportacion_BAL As CLS_BitacoraImportacion_BAL = New CLS_BitacoraImportacion_BAL
                template.Add(objCLS_BitacoraImportacion_BAL.GetBookStructure("VeltaRix"))

                Dim objCLS_TrabAcumuladosNomina_BAL As CLS_TrabAcumuladosNomina_BAL = New CLS_TrabAcumuladosNomina_BAL
                template.Add(objCLS_TrabAcumuladosNomina_BAL.GetBookStructure("VeltaRix"))

                Dim objCLS_ComplementosError_BAL As CLS_ComplementosError_BAL = New CLS_ComplementosError_BAL
                template.Add(objCLS_ComplementosError_BAL.GetBookStructure("VeltaRix"))

                Dim objCLS_ConceptosVisor_BAL As CLS_ConceptosVisor_BAL = New CLS_ConceptosVisor_BAL
                template.Add(objCLS_ConceptosVisor_BAL.GetBookStructure("VeltaRix"))
                template.Add(objCLS_ConceptosVisor_BAL.GetBookStructureCat("VeltaRix"))

                Dim objCLS_VISORSATNOMINA_BAL As CLS_VISORSATNOMINA_BAL = New CLS_VISORSATNOMINA_BAL
                template.Add(objCLS_VISORSATNOMINA_BAL.GetBookStructure("VeltaRix"))
                template.Add(objCLS_VISORSATNOMINA_BAL.GetBookStructureNomina("VeltaRix"))

                Dim objRegimenDeduPerc_BAL As CLS_RegimenDeduPerc_BAL = New CLS_RegimenDeduPerc_BAL
                template.Add(objRegimenDeduPerc_BAL.GetBookStructure("VeltaRix"))

                Dim objReglasConceptosVisor_BAL As ReglasConceptosVisor_BAL = New ReglasConceptosVisor_BAL
                template.Add(objReglasConceptosVisor_BAL.GetBookStructure("VeltaRix"))

                Dim objCLS_EmpleadosSubsidio_BAL As CLS_EmpleadosSubsidio_BAL = New CLS_EmpleadosSubsidio_BAL
                template.Add(objCLS_EmpleadosSubsidio_BAL.GetBookStructure("VeltaRix"))


                ' This is test mode. With TypePRILAZA = 1 the list stops here and holds only the
                ' configuration, receipt, SAT complement, detail, log, import, accumulation,
                ' viewer, regime-rule and subsidy structures added above. Everything below,
                ' including the categories book check, is added only in normal mode.
                If TypePRILAZA = 1 Then
                    Return template
                End If




                Dim objCLS_TipoCalculoBAL As CLS_TipoCalculoBAL = New CLS_TipoCalculoBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_TipoCalculoBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_ConceptosCalculoBAL As CLS_ConceptosCalculoBAL = New CLS_ConceptosCalculoBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_ConceptosCalculoBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_TrabajadoresCalculoBAL As CLS_TrabajadoresCalculoBAL = New CLS_TrabajadoresCalculoBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_TrabajadoresCalculoBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_TiposNominaBAL As CLS_TiposNominaBAL = New CLS_TiposNominaBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_TiposNominaBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_ConceptosBAL As CLS_ConceptosBAL = New CLS_ConceptosBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_ConceptosBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_Departamentos_BAL As CLS_Departamentos_BAL = New CLS_Departamentos_BAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_Departamentos_BAL.GetBookStructure("VeltaRix"))

                Dim objCLS_TiposintegracionBAL As CLS_TiposintegracionBAL = New CLS_TiposintegracionBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_TiposintegracionBAL.GetBookStructure("VeltaRix"))

                ' La estructura de la tabla siempre va en primer lugar.
                Dim objCLS_HistorialMinimosBAL As CLS_HistorialMinimosBAL = New CLS_HistorialMinimosBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_HistorialMinimosBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_TipoIncapacidadBAL As CLS_TipoIncapacidadBAL = New CLS_TipoIncapacidadBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_TipoIncapacidadBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_HistTrabTurnosBAL As CLS_HistTrabTurnosBAL = New CLS_HistTrabTurnosBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_HistTrabTurnosBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_EscolaridadBAL As CLS_EscolaridadBAL = New CLS_EscolaridadBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_EscolaridadBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_CatalogoContratosBAL As CLS_CatalogoContratosBAL = New CLS_CatalogoContratosBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_CatalogoContratosBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_ParametrosBAL As CLS_ParametrosBAL = New CLS_ParametrosBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_ParametrosBAL.GetBookStructure("VeltaRix"))


                Dim objCLS_TablaArt114BAL As CLS_TablaArt114BAL = New CLS_TablaArt114BAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_TablaArt114BAL.GetBookStructure("VeltaRix"))

                Dim objCLS_ImssEInfonavitBAL As CLS_ImssEInfonavitBAL = New CLS_ImssEInfonavitBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_ImssEInfonavitBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_DatosRecHumanosBAL As CLS_DatosRecHumanosBAL = New CLS_DatosRecHumanosBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_DatosRecHumanosBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_DatosNominaBAL As CLS_DatosNominaBAL = New CLS_DatosNominaBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_DatosNominaBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_DatosExtrasBAL As CLS_DatosExtrasBAL = New CLS_DatosExtrasBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_DatosExtrasBAL.GetBookStructure("VeltaRix"))


                Dim objCLS_ClasificacionBajaBAL As CLS_ClasificacionBajaBAL = New CLS_ClasificacionBajaBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_ClasificacionBajaBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_MovAfiliatoriosBAL As CLS_MovAfiliatoriosBAL = New CLS_MovAfiliatoriosBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_MovAfiliatoriosBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_HistTrabSucursalesBAL As CLS_HistTrabSucursalesBAL = New CLS_HistTrabSucursalesBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_HistTrabSucursalesBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_HistTrabDeptoBAL As CLS_HistTrabDeptoBAL = New CLS_HistTrabDeptoBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_HistTrabDeptoBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_TipoAusentismoBAL As CLS_TipoAusentismoBAL = New CLS_TipoAusentismoBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_TipoAusentismoBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_TipoDocumentoBAL As CLS_TipoDocumentoBAL = New CLS_TipoDocumentoBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_TipoDocumentoBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_EntidadFederativaBAL As CLS_EntidadFederativaBAL = New CLS_EntidadFederativaBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_EntidadFederativaBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_HorasExtraBAL As CLS_HorasExtraBAL = New CLS_HorasExtraBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_HorasExtraBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_TiposFiniquitosBAL As CLS_TiposFiniquitosBAL = New CLS_TiposFiniquitosBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_TiposFiniquitosBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_CentroCostosBAL As CLS_CentroCostosBAL = New CLS_CentroCostosBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_CentroCostosBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_PuestosBAL As CLS_PuestosBAL = New CLS_PuestosBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_PuestosBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_SucursalBAL As CLS_SucursalBAL = New CLS_SucursalBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_SucursalBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_TiposBajasBAL As CLS_TiposBajasBAL = New CLS_TiposBajasBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_TiposBajasBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_CuotasImssBAL As CLS_CuotasImssBAL = New CLS_CuotasImssBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_CuotasImssBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_MesesBAL As CLS_MesesBAL = New CLS_MesesBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_MesesBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_TablasArt113Y115BAL As CLS_TablasArt113Y115BAL = New CLS_TablasArt113Y115BAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_TablasArt113Y115BAL.GetBookStructure("VeltaRix"))

                Dim objCLS_ConceptosExcentosBAL As CLS_ConceptosExcentosBAL = New CLS_ConceptosExcentosBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_ConceptosExcentosBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_TipoPagoBAL As CLS_TipoPagoBAL = New CLS_TipoPagoBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_TipoPagoBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_ABCTrabajadoresBAL As CLS_ABCTrabajadoresBAL = New CLS_ABCTrabajadoresBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_ABCTrabajadoresBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_TipoMovimientoBAL As CLS_TipoMovimientoBAL = New CLS_TipoMovimientoBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_TipoMovimientoBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_AusentismoTrabajadorBAL As CLS_AusentismoTrabajadorBAL = New CLS_AusentismoTrabajadorBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_AusentismoTrabajadorBAL.GetBookStructure("VeltaRix"))


                Dim objCLS_DatosEmpresasBAL As CLS_DatosEmpresasBAL = New CLS_DatosEmpresasBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_DatosEmpresasBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_CausaCambioPuestoBAL As CLS_CausaCambioPuestoBAL = New CLS_CausaCambioPuestoBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_CausaCambioPuestoBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_PeriodosBAL As CLS_PeriodosBAL = New CLS_PeriodosBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_PeriodosBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_HistTrabPuestosBAL As CLS_HistTrabPuestosBAL = New CLS_HistTrabPuestosBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_HistTrabPuestosBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_RegistrosPatronalesBAL As CLS_RegistrosPatronalesBAL = New CLS_RegistrosPatronalesBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_RegistrosPatronalesBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_CausasSeparacionBAL As CLS_CausasSeparacionBAL = New CLS_CausasSeparacionBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_CausasSeparacionBAL.GetBookStructure("VeltaRix"))

                Dim objCLS_AcumuladosMensualBAL As CLS_AcumuladosMensualBAL = New CLS_AcumuladosMensualBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_AcumuladosMensualBAL.GetBookStructure("VeltaRix"))
                ' Each accumulation table (monthly, bimonthly, annual) adds its INVERT variant
                ' right after its base structure.
                template.Add(objCLS_AcumuladosMensualBAL.GetBookStructureINVERT("VeltaRix"))

                Dim objCLS_AcomuladosBimestralBAL As CLS_AcomuladosBimestralBAL = New CLS_AcomuladosBimestralBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_AcomuladosBimestralBAL.GetBookStructure("VeltaRix"))
                template.Add(objCLS_AcomuladosBimestralBAL.GetBookStructureINVERT("VeltaRix"))


                Dim objCLS_AcumuladosAnualBAL As CLS_AcumuladosAnualBAL = New CLS_AcumuladosAnualBAL
                ' La estructura de la tabla siempre va en primer lugar.
                template.Add(objCLS_AcumuladosAnualBAL.GetBookStructure("VeltaRix"))
                template.Add(objCLS_AcumuladosAnualBAL.GetBookStructureINVERT("VeltaRix"))

                Dim objCLS_ExtraBook_DAL As Global.GarreVel.DataLayer.CLS_ExtraBook_DAL = New Global.GarreVel.DataLayer.CLS_ExtraBook_DAL

                ' Categorias de nominas
                Dim objCLS_dbCATEGORIASNOMINABAL As CLS_dbCATEGORIASNOMINABAL = New CLS_dbCATEGORIASNOMINABAL

                '---Validar que el libro exista
                objCLS_ExtraBook_DAL.ValideExistBook("dbCATEGORIASNOMINA")
                ' This is the only entry built from m_Assembly; every other call passes the
                ' literal "VeltaRix". The two are equal now, but changing m_Assembly alone
                ' would change only this entry.
                template.Add(objCLS_dbCATEGORIASNOMINABAL.GetBookStructure(m_Assembly))

                Dim objCLS_Acum_M_Zalbeno_BAL As CLS_Acum_M_Zalbeno_BAL = New CLS_Acum_M_Zalbeno_BAL
                template.Add(objCLS_Acum_M_Zalbeno_BAL.GetBookStructure("VeltaRix"))

                Dim objCLS_CondicionalesAcum_M_Zalbeno_BAL As CLS_CondicionalesAcum_M_Zalbeno_BAL = New CLS_CondicionalesAcum_M_Zalbeno_BAL
                template.Add(objCLS_CondicionalesAcum_M_Zalbeno_BAL.GetBookStructure("VeltaRix"))

                Dim objCLS_ReglasConceptos_Zalbeno_BAL As CLS_ReglasConceptos_Zalbeno_BAL = New CLS_ReglasConceptos_Zalbeno_BAL
                template.Add(objCLS_ReglasConceptos_Zalbeno_BAL.GetBookStructure("VeltaRix"))

                Dim objCLS_NominaXmlInvert_BAL As CLS_NominaXmlInvert_BAL = New CLS_NominaXmlInvert_BAL
                template.Add(objCLS_NominaXmlInvert_BAL.GetBookStructure("VeltaRix"))
                template.Add(objCLS_NominaXmlInvert_BAL.GetBookStructureINV("VeltaRix"))

                '---Retornar estructura
                Return template
            Catch ex As Exception
                ' This uses the same CLS_PRILAZAZalbenoBAL prefix as above, followed by the method
                ' name. Only the message text of the original exception is kept.
                Dim message As String = String.Format("CLS_PRILAZAZalbenoBAL.GetDefaultBookStruct: {0}", ex.Message)
                Console.WriteLine(message)
                Throw New Exception(message)
            End Try
        End Function

#End Region

#Region " Métodos privados "


        ''' <summary>
        ''' Loads default help: concept help first, then month and year help from CLS_MesesBAL. It
        ''' is called from ExecuteAssemblyBookStructure after InsertaRegistrosDefault, so a throw
        ''' here rolls back the whole run.
        ''' </summary>
        Private Sub InsertHelpDefault()

            Dim objCNBal As CLS_ConceptosCalculoBAL = New CLS_ConceptosCalculoBAL
            objCNBal.SetHelpDefault()

            Dim objCLS_MesesBAL As CLS_MesesBAL = New CLS_MesesBAL

            ' The return values of these two calls are not used here.
            objCLS_MesesBAL.GetHelpIdMeses()
            objCLS_MesesBAL.GetHelpIdAnio()

        End Sub

#End Region

    End Class
End Namespace
