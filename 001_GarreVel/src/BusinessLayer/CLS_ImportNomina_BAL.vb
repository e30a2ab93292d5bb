' Imports payroll CFDI receipts into staging books and then drives the stored procedures that
' migrate, summarize and clean them. ImportXMl scans the configured input folder into a table of
' file names and XML text and passes it to GetRecibos, which can also take a caller's own table
' when Origin is not "XML". GetRecibos clears the books, turns each version 3.3 payroll receipt
' into a receipt row, its payroll complements and their disabilities, deductions, perceptions and
' other payments, logs rejected files, and inserts the books every 2000 receipts and at the end.
' Progress and outcome reach the caller only as CLS_BackgroundCallBack events keyed by StepCustom.
' The configuration read in the constructor selects the XML source, whether processed files are
' moved, and whether errors are rethrown or reported as events.
Imports System.Collections.Generic
Imports GarreVel.DataLayer
Imports System.Linq
Imports System.IO
Imports System.Data
Imports System.Windows.Forms
Imports NASA.PROCNASA.BackgroundTask
Imports NASA.CONSOFT.Satelites.Facturak.Business
Imports NASA.CONSOFT.Satelites.Facturak.EntityObjects.cfdv3_3
Imports NASA.CONSOFT.Satelites.Facturak.Reportes.Entities
Imports NASA.CONSOFT.Satelites.Facturak.BusinessLayer.Interfaces
Imports NASA.CONSOFT.Satelites.Facturak.DataLayer.EntityObjects
Imports GarreVel.EntityObjects

Namespace BusinessLayer

    Public Class CLS_ImportNomina_BAL

        ''' <summary>
        ''' Data access object shared by every method here; each public wrapper below forwards one
        ''' call to it.
        ''' </summary>
        Dim ImportNominaDal As New CLS_ImportINomina_DAL

        ''' <summary>
        ''' Read once in the constructor; Origin, ProcessAutomatic, MoveFile, InputPath and
        ''' OutputPath are read from this copy, so configuration changes made after construction are
        ''' not seen by this instance.
        ''' </summary>
        Dim ConfigInvertInfo As CLS_InvertConfig_INFO

        ''' <summary>
        ''' Loads the import configuration before any method runs; GetRecibos and ImportXMl
        ''' dereference ConfigInvertInfo without a null check.
        ''' </summary>
        Sub New()
            Dim ConfigInvertBAL As New CLS_InvertConfig_BAL
            ConfigInvertInfo = ConfigInvertBAL.GetConfig
        End Sub
        ''' <summary>
        ''' Empties the staging books; GetRecibos calls it before building rows and
        ''' ExecStoredMigration calls it after a successful migration.
        ''' </summary>
        Public Sub TruncateBooks()
            ImportNominaDal.TruncateBooks()
        End Sub

        Public Sub ValidaReciboUNICO()
            ImportNominaDal.ValidaReciboUNICO()
        End Sub
        ''' <summary>
        ''' Expects dtFiles to have Name, XML, FullName, CANCELADO and FECHACANCELADO columns;
        ''' column lookup in a DataTable is case-insensitive, so the upper-case names ImportXMl
        ''' creates also match.
        ''' </summary>
        Public Sub GetRecibos(CallBack As CLS_BackgroundCallBack, dtFiles As DataTable)
            Try
                Dim StrSxml As String
                Dim dsxml As DataSet
                Dim Recibo As CLS_ReciboBAL
                Dim ImportRecibos As CLS_StructureBook_BAL
                Dim ImportComplementoN As CLS_StructureBook_BAL
                Dim ImportDeducciones As CLS_StructureBook_BAL
                Dim Percepciones As CLS_StructureBook_BAL
                Dim OtrosPagos As CLS_StructureBook_BAL
                Dim Incapacidades As CLS_StructureBook_BAL
                Dim dbLogsErrorNomina As CLS_StructureBook_BAL
                Dim NominaXml As CLS_StructureBook_BAL
                Dim newrow As DataRow
                Dim BooksName As New List(Of CLS_StructureBook_BAL)
                Dim CfdiR As String

                Dim ImportBal As New CLS_StructureBook_BAL
                ' Staging data from any earlier run is cleared first, so each call replaces rather
                ' than adds to what was staged.
                TruncateBooks()
                Recibo = New CLS_ReciboBAL

                ' When the XML comes from the table rather than from files, this event is fired
                ' here; ImportXMl fires the same step itself after its folder scan.
                If Not ConfigInvertInfo.Origin.Equals("XML") Then
                    CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "LoadXMLBASEHIDE", .MssgGral = "Importando Recibos.", .MssgDet = "Este proceso puede demorar varios minutos ..."})
                End If

                ' One book per staging table; each receipt adds rows to several books, and
                ' InsertBook writes the whole list together.
                BooksName.Add(New CLS_StructureBook_BAL("ReciboNomina", 1))
                BooksName.Add(New CLS_StructureBook_BAL("ComplementoNomina", 1))
                BooksName.Add(New CLS_StructureBook_BAL("DeduccionesNomina", 1))
                BooksName.Add(New CLS_StructureBook_BAL("PercepcionesNomina", 1))
                BooksName.Add(New CLS_StructureBook_BAL("OtrosPagosNomina", 1))
                BooksName.Add(New CLS_StructureBook_BAL("IncapacidadesNomina", 1))
                BooksName.Add(New CLS_StructureBook_BAL("dbLogsErrorNomina", 1))
                BooksName.Add(New CLS_StructureBook_BAL("NominaXml", 1))

                ' Local references into BooksName; they must be rebound whenever the list is
                ' rebuilt after a batch insert, or rows would go to books that were already
                ' inserted.
                ImportRecibos = BooksName.Find(Function(item) item.BookName = "ReciboNomina")
                ImportComplementoN = BooksName.Find(Function(item) item.BookName = "ComplementoNomina")
                ImportDeducciones = BooksName.Find(Function(item) item.BookName = "DeduccionesNomina")
                Percepciones = BooksName.Find(Function(item) item.BookName = "PercepcionesNomina")
                OtrosPagos = BooksName.Find(Function(item) item.BookName = "OtrosPagosNomina")
                Incapacidades = BooksName.Find(Function(item) item.BookName = "IncapacidadesNomina")
                dbLogsErrorNomina = BooksName.Find(Function(item) item.BookName = "dbLogsErrorNomina")
                NominaXml = BooksName.Find(Function(item) item.BookName = "NominaXml")

                ' IntValue carries the total file count so the receiver can size its progress
                ' display before the per-file Process events arrive.
                CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "Init", .IntValue = dtFiles.Rows.Count, .MssgGral = "Procesando", .MssgDet = "Cargando..."})
                ' With no rows, FIN is fired right away; the books were already truncated, and
                ' neither InsertBook nor DropDuplicates runs.
                If dtFiles.Rows.Count = 0 Then
                    CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FIN", .BoolValue = ConfigInvertInfo.ProcessAutomatic, .MssgGral = "Procesando", .MssgDet = "Cargando..."})
                    Exit Sub
                End If
                For i = 0 To dtFiles.Rows.Count - 1

                    ' IntValue is the 1-based position, so the last event for three files carries
                    ' 3.
                    CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "Process", .StrValue = dtFiles.Rows(i)("Name"), .IntValue = i + 1})
                    ' Rows without XML text are skipped without an error-log row and, for file
                    ' origin, without being moved.
                    If dtFiles.Rows(i)("XML") Is DBNull.Value Then Continue For

                    StrSxml = String.Empty
                    ' For file origin the XML is read again from disk through FullName, not taken
                    ' from the XML column; both paths replace the two-character sequences that
                    ' appear when UTF-8 ü and Ü are read as single-byte text.
                    If ConfigInvertInfo.Origin.Equals("XML") Then
                        StrSxml = CLS_ImportCFDBAL.ReadTextFile(dtFiles.Rows(i)("FullName"), Nothing).Replace("Ã¼", "ü").Replace("Ãœ", "Ü")
                    Else
                        StrSxml = dtFiles.Rows(i)("XML").Replace("Ã¼", "ü").Replace("Ãœ", "Ü")
                    End If
                    ' Plain text match on the attribute written with double quotes; a receipt that
                    ' is not of type N gets an error-log row with Causa TipoComprobante, is
                    ' skipped, and is not moved to OutputPath.
                    If Not StrSxml.Contains("TipoDeComprobante=""N""") Then

                        newrow = dbLogsErrorNomina.Data.NewRow
                        newrow("Fecha") = DateTime.Now
                        newrow("UsuarioError") = NASA.PROCNASA.GLOBAL.gUsuario.Login
                        newrow("NombreArchivo") = dtFiles.Rows(i)("Name")
                        newrow("Causa") = "TipoComprobante"
                        dbLogsErrorNomina.AddRow(newrow)

                        Continue For
                    End If
                    ' ReadXml flattens the CFDI into tables named after its elements, so
                    ' Comprobante and TimbreFiscalDigital are read as tables; if either is
                    ' missing, the table lookup throws and the whole run falls into the Catch.
                    Using sr As New StringReader(StrSxml)
                        dsxml = New DataSet
                        dsxml.ReadXml(sr)

                        If dsxml.Tables("Comprobante").Rows(0)("Version").ToString = "2.2" Then

                        End If
                        If dsxml.Tables("Comprobante").Rows(0)("Version").ToString = "3.2" Then

                        End If
                        ' Only version 3.3 builds rows. Other versions are logged with Causa
                        ' "Version" and skipped, so the file stays in InputPath.
                        If dsxml.Tables("Comprobante").Rows(0)("Version").ToString = "3.3" Then
                            ' The typed Comprobante supplies the header fields, while the dataset
                            ' is kept for the stamp UUID and date and for building the payroll
                            ' complements.
                            Dim Cfd3_3 As New Comprobante
                            If ConfigInvertInfo.Origin.Equals("XML") Then
                                Cfd3_3 = Comprobante.LoadFromFile(dtFiles.Rows(i)("FullName"))
                            Else
                                Cfd3_3 = Comprobante.Deserialize(dtFiles.Rows(i)("XML"))
                            End If
                            ' An issuer name containing _PRUEBA_ is logged and skipped like an
                            ' invalid type, so test receipts never reach the receipt book and stay
                            ' in the input folder.
                            If Cfd3_3.Emisor.Nombre.ToString.Contains("_PRUEBA_") Then

                                newrow = dbLogsErrorNomina.Data.NewRow
                                newrow("Fecha") = DateTime.Now
                                newrow("UsuarioError") = NASA.PROCNASA.GLOBAL.gUsuario.Login
                                newrow("NombreArchivo") = dtFiles.Rows(i)("Name")
                                newrow("Causa") = "Recino modo Prueba"
                                dbLogsErrorNomina.AddRow(newrow)

                                Continue For
                            End If
                            ' This receipt row stays unattached until every complement and detail
                            ' row below has been added, because those rows take their parent id
                            ' from the books' Fol_Act values.
                            newrow = ImportRecibos.Data.NewRow()

                            newrow("Version") = Cfd3_3.Version
                            newrow("Serie") = Cfd3_3.Serie
                            newrow("Folio") = Cfd3_3.Folio
                            newrow("Fecha") = Cfd3_3.Fecha
                            ' Only the first TimbreFiscalDigital row is read; the same UUID is
                            ' written again into the NominaXml row.
                            newrow("UUID") = dsxml.Tables("TimbreFiscalDigital").Rows(0)("UUID").ToString
                            newrow("SATSello") = Cfd3_3.Sello
                            newrow("NoCertificado") = Cfd3_3.NoCertificado
                            newrow("FechaTimbrado") = dsxml.Tables("TimbreFiscalDigital").Rows(0)("FechaTimbrado").ToString
                            newrow("Subtotal") = Cfd3_3.SubTotal
                            newrow("Descuento") = Cfd3_3.Descuento
                            newrow("Total") = Cfd3_3.Total
                            newrow("Moneda") = Cfd3_3.Moneda
                            newrow("TipodeCambio") = Cfd3_3.TipoCambio
                            newrow("TipoComprobante") = Cfd3_3.TipoDeComprobante
                            newrow("MetodoPago") = Cfd3_3.MetodoPago
                            newrow("LugarExpedicion") = Cfd3_3.LugarExpedicion
                            ' Relation columns stay unset when the receipt has no related CFDI.
                            If Not Cfd3_3.CfdiRelacionados Is Nothing Then
                                newrow("TipoRelacion") = Cfd3_3.CfdiRelacionados.TipoRelacion
                                CfdiR = String.Empty
                                For Each item As ComprobanteCfdiRelacionadosCfdiRelacionado In Cfd3_3.CfdiRelacionados.CfdiRelacionado
                                    ' Joins the related UUIDs with commas and no spaces; with
                                    ' related UUIDs A and B the column receives A,B.
                                    CfdiR += IIf(CfdiR.Length > 0, ",", "") & item.UUID
                                Next
                                newrow("CfdiRelacionadoUUID") = CfdiR
                            End If
                            newrow("EmisorRFC") = Cfd3_3.Emisor.Rfc
                            newrow("EmisorRazonSocial") = Cfd3_3.Emisor.Nombre
                            newrow("RegimenFiscal") = Cfd3_3.Emisor.RegimenFiscal
                            newrow("ReceptorRFC") = Cfd3_3.Receptor.Rfc
                            newrow("Nombre") = Cfd3_3.Receptor.Nombre
                            newrow("UsoCFDI") = Cfd3_3.Receptor.UsoCFDI
                            ' Splits the receiver name by its spaces; for JUAREZ LOPEZ ANA, P
                            ' gives JUAREZ, M gives LOPEZ and N gives ANA.
                            newrow("SNombre") = SeparaNombre(Cfd3_3.Receptor.Nombre, "N")
                            newrow("ApellidoP") = SeparaNombre(Cfd3_3.Receptor.Nombre, "P")
                            newrow("ApellidoM") = SeparaNombre(Cfd3_3.Receptor.Nombre, "M")
                            ' All concepts write the same columns of the one receipt row, so with
                            ' several concepts only the values of the last one remain.
                            For Each item As ComprobanteConcepto In Cfd3_3.Conceptos
                                newrow("ClaveProdServ") = item.ClaveProdServ
                                newrow("Cantidad") = item.Cantidad
                                newrow("ClaveUnidad") = item.ClaveUnidad
                                newrow("Descripcion") = item.Descripcion
                                newrow("ValorUnitario") = item.ValorUnitario
                                newrow("Importe") = item.Importe
                            Next

                            Dim ListNomina12 As List(Of CFDLib.Entities.Complementos.Nomina12.NominaEntity)
                            ' One complement row is written per entry in this list, and every
                            ' entry links to the same receipt through ImportRecibos.Fol_Act.
                            ListNomina12 = Recibo.CreateNomina12Object3_3_List(dsxml, Cfd3_3)

                            For Each itemNomina In ListNomina12
                                Dim newRowComplemento = ImportComplementoN.Data.NewRow

                                ' Complement rows take ImportRecibos.Fol_Act while the receipt row is
                                ' still not added. The receipt row is added only at 293, after all
                                ' of its complements and their detail rows, so keep that order if
                                ' the AddRow calls move.
                                newRowComplemento("IdReciboNomina") = ImportRecibos.Fol_Act
                                newRowComplemento("Version") = itemNomina.Version
                                newRowComplemento("TipoNomina") = itemNomina.TipoNomina
                                newRowComplemento("FechaPago") = itemNomina.FechaPago.ToString("yyyy-MM-dd")
                                newRowComplemento("FechaInicialPago") = itemNomina.FechaInicialPago.ToString("yyyy-MM-dd")
                                newRowComplemento("FechaFinalPago") = itemNomina.FechaFinalPago.ToString("yyyy-MM-dd")
                                newRowComplemento("NumDiasPagados") = itemNomina.NumDiasPagados
                                newRowComplemento("TotalDeducciones") = itemNomina.TotalDeducciones
                                newRowComplemento("TotalPercepciones") = itemNomina.TotalPercepciones
                                newRowComplemento("TotalOtrosPagos") = itemNomina.TotalOtrosPagos
                                ' Complement emitter and receiver are optional, so their columns
                                ' stay unset when the element is absent.
                                If Not itemNomina.Emisor Is Nothing Then
                                    newRowComplemento("RegistroPatronal") = itemNomina.Emisor.RegistroPatronal
                                End If
                                If Not itemNomina.Receptor Is Nothing Then
                                    newRowComplemento("Curp") = itemNomina.Receptor.Curp
                                    newRowComplemento("NumSeguridadSocial") = itemNomina.Receptor.NumSeguridadSocial
                                    ' Dates are stored as yyyy-MM-dd text, for example 2020-01-15,
                                    ' dropping any time part.
                                    newRowComplemento("FechaInicioRelLaboral") = itemNomina.Receptor.FechaInicioRelLaboral.ToString("yyyy-MM-dd")
                                    newRowComplemento("Antiguedad") = itemNomina.Receptor.Antigüedad
                                    newRowComplemento("TipoContrato") = itemNomina.Receptor.TipoContrato
                                    newRowComplemento("Sindicalizado") = itemNomina.Receptor.Sindicalizado
                                    newRowComplemento("TipoJornada") = itemNomina.Receptor.TipoJornada
                                    newRowComplemento("TipoRegimen") = itemNomina.Receptor.TipoRegimen
                                    newRowComplemento("NumEmpleado") = itemNomina.Receptor.NumEmpleado
                                    newRowComplemento("Departamento") = itemNomina.Receptor.Departamento
                                    newRowComplemento("Puesto") = itemNomina.Receptor.Puesto
                                    If Not itemNomina.Receptor.RiesgoPuesto Is Nothing Then
                                        newRowComplemento("RiesgoPuesto") = itemNomina.Receptor.RiesgoPuesto
                                    End If
                                    newRowComplemento("SalarioBaseCotApor") = itemNomina.Receptor.SalarioBaseCotApor
                                    newRowComplemento("SalarioDiarioIntegrado") = itemNomina.Receptor.SalarioDiarioIntegrado
                                    newRowComplemento("PeriodicidadPago") = itemNomina.Receptor.PeriodicidadPago
                                    newRowComplemento("ClaveEntFed") = itemNomina.Receptor.ClaveEntFed
                                    newRowComplemento("Banco") = itemNomina.Receptor.Banco
                                    newRowComplemento("CuentaBancaria") = itemNomina.Receptor.CuentaBancaria
                                End If

                                'Incapacidades
                                If Not itemNomina.Incapacidades Is Nothing Then
                                    ' Detail rows take ImportComplementoN.Fol_Act while their
                                    ' complement row is not yet added; the complement AddRow after
                                    ' these loops must stay last for them to share the same id.
                                    For Each itemIncapacidades In itemNomina.Incapacidades
                                        Dim newIncapacidades = Incapacidades.Data.NewRow
                                        newIncapacidades("IdComplementoNomina") = ImportComplementoN.Fol_Act
                                        newIncapacidades("TipoIncapacidad") = itemIncapacidades.TipoIncapacidad
                                        newIncapacidades("DiasIncapacidad") = itemIncapacidades.DiasIncapacidad
                                        newIncapacidades("ImporteMonetario") = itemIncapacidades.ImporteMonetario
                                        Incapacidades.AddRow(newIncapacidades)
                                    Next
                                End If

                                'Deduccion
                                If Not itemNomina.Deducciones Is Nothing Then
                                    For Each itemDeduccion In itemNomina.Deducciones.Deducciones
                                        Dim newRowDeduccion = ImportDeducciones.Data.NewRow
                                        newRowDeduccion("IdComplementoNomina") = ImportComplementoN.Fol_Act
                                        ' The deduction section totals are repeated on every
                                        ' deduction row of the complement rather than stored once.
                                        newRowDeduccion("TotalImpuestosRetenidos") = itemNomina.Deducciones.TotalImpuestosRetenidos
                                        newRowDeduccion("TotalOtrasDeducciones") = itemNomina.Deducciones.TotalOtrasDeducciones
                                        newRowDeduccion("TipoDeduccion") = itemDeduccion.TipoDeduccion
                                        newRowDeduccion("Clave") = itemDeduccion.Clave
                                        newRowDeduccion("Concepto") = itemDeduccion.Concepto
                                        newRowDeduccion("Importe") = itemDeduccion.Importe
                                        ImportDeducciones.AddRow(newRowDeduccion)
                                    Next
                                End If
                                'Percepciones
                                If Not itemNomina.Percepciones Is Nothing Then
                                    ' As with deductions, TotalSueldos, TotalGravado and
                                    ' TotalExento are copied onto each perception row.
                                    For Each itemPercepcion In itemNomina.Percepciones.Percepciones
                                        Dim newRowPercepcion = Percepciones.Data.NewRow
                                        newRowPercepcion("IdComplementoNomina") = ImportComplementoN.Fol_Act
                                        newRowPercepcion("TotalSueldos") = itemNomina.Percepciones.TotalSueldos
                                        newRowPercepcion("TotalGravado") = itemNomina.Percepciones.TotalGravado
                                        newRowPercepcion("TotalExento") = itemNomina.Percepciones.TotalExento
                                        newRowPercepcion("TipoPercepcion") = itemPercepcion.TipoPercepcion
                                        newRowPercepcion("Clave") = itemPercepcion.Clave
                                        newRowPercepcion("Concepto") = itemPercepcion.Concepto
                                        newRowPercepcion("ImporteGravado") = itemPercepcion.ImporteGravado
                                        newRowPercepcion("ImporteExento") = itemPercepcion.ImporteExento
                                        Percepciones.AddRow(newRowPercepcion)
                                    Next
                                End If

                                'OtrosPagos
                                If Not itemNomina.OtrosPagos Is Nothing Then
                                    ' Each other-payment row is added separately; SubsidioCausado
                                    ' is filled only for entries that carry an employment subsidy.
                                    For Each itemOtrosPagos In itemNomina.OtrosPagos
                                        Dim newRowOtrosPagos = OtrosPagos.Data.NewRow
                                        newRowOtrosPagos("IdComplementoNomina") = ImportComplementoN.Fol_Act
                                        newRowOtrosPagos("TipoOtroPago") = itemOtrosPagos.TipoOtroPago
                                        newRowOtrosPagos("Clave") = itemOtrosPagos.Clave
                                        newRowOtrosPagos("Concepto") = itemOtrosPagos.Concepto
                                        newRowOtrosPagos("Importe") = itemOtrosPagos.Importe
                                        If Not itemOtrosPagos.SubsidioAlEmpleo Is Nothing Then
                                            newRowOtrosPagos("SubsidioCausado") = itemOtrosPagos.SubsidioAlEmpleo.SubsidioCausado
                                        End If

                                        OtrosPagos.AddRow(newRowOtrosPagos)
                                    Next
                                End If

                                ' Added only after all detail rows so that Fol_Act still named
                                ' this complement while they were built.
                                ImportComplementoN.AddRow(newRowComplemento)
                            Next

                            ' Cancellation data comes from the input table; ImportXMl always
                            ' supplies 0 and an empty date, so file imports never set
                            ' FechaCancelacion.
                            newrow("Cancelado") = dtFiles.Rows(i)("CANCELADO")
                            If Not String.IsNullOrWhiteSpace(dtFiles.Rows(i)("FECHACANCELADO").ToString()) Then
                                Dim FechaCancelada As DateTime = DateTime.Now
                                ' If the text does not parse, TryParse sets FechaCancelada to
                                ' DateTime.MinValue, so the column receives 0001-01-01 00:00
                                ' rather than the current time.
                                DateTime.TryParse(dtFiles.Rows(i)("FECHACANCELADO"), FechaCancelada)
                                newrow("FechaCancelacion") = FechaCancelada.ToString("yyyy-MM-dd HH:mm")
                            End If

                            ' The receipt row is added after its complements, as the Fol_Act
                            ' comments above require.
                            ImportRecibos.AddRow(newrow)

                            Dim newrowXml = NominaXml.Data.NewRow

                            ' NUM_DOC is read from the receipt row only after ImportRecibos.AddRow
                            ' has run on it, and becomes the parent id of the stored XML.
                            newrowXml("IdReciboNomina") = newrow("NUM_DOC")
                            newrowXml("EmisorRFC") = Cfd3_3.Emisor.Rfc
                            newrowXml("UUID") = dsxml.Tables("TimbreFiscalDigital").Rows(0)("UUID").ToString
                            ' The original XML text is kept as given, before the ü/Ü replacements
                            ' applied to StrSxml.
                            newrowXml("XmlSat") = dtFiles.Rows(i)("XML")
                            newrowXml("Cancelado") = dtFiles.Rows(i)("CANCELADO")
                            If Not String.IsNullOrWhiteSpace(dtFiles.Rows(i)("FECHACANCELADO").ToString()) Then
                                Dim FechaCancelada As DateTime = DateTime.Now
                                DateTime.TryParse(dtFiles.Rows(i)("FECHACANCELADO"), FechaCancelada)
                                newrowXml("FechaCancelacion") = FechaCancelada.ToString("yyyy-MM-dd HH:mm")
                            End If
                            NominaXml.AddRow(newrowXml)

                        Else
                            newrow = dbLogsErrorNomina.Data.NewRow
                            newrow("Fecha") = DateTime.Now
                            newrow("UsuarioError") = NASA.PROCNASA.GLOBAL.gUsuario.Login
                            newrow("NombreArchivo") = dtFiles.Rows(i)("Name")
                            newrow("Causa") = "Version"
                            dbLogsErrorNomina.AddRow(newrow)
                            Continue For
                        End If


                        ' Checked once per accepted receipt, so the count passes 2000 exactly and
                        ' the equality test fires; error-log rows of skipped files wait in their
                        ' book until this flush or the final insert.
                        If ImportRecibos.Data.Rows.Count = 2000 Then
                            ImportBal.InsertBook(BooksName)
                            ' Fresh book objects replace the inserted ones, and every local
                            ' reference is rebound to them below.
                            BooksName.Clear()
                            BooksName.Add(New CLS_StructureBook_BAL("ReciboNomina", 1))
                            BooksName.Add(New CLS_StructureBook_BAL("ComplementoNomina", 1))
                            BooksName.Add(New CLS_StructureBook_BAL("DeduccionesNomina", 1))
                            BooksName.Add(New CLS_StructureBook_BAL("PercepcionesNomina", 1))
                            BooksName.Add(New CLS_StructureBook_BAL("OtrosPagosNomina", 1))
                            BooksName.Add(New CLS_StructureBook_BAL("IncapacidadesNomina", 1))
                            BooksName.Add(New CLS_StructureBook_BAL("dbLogsErrorNomina", 1))
                            BooksName.Add(New CLS_StructureBook_BAL("NominaXml", 1))

                            ImportRecibos = BooksName.Find(Function(item) item.BookName = "ReciboNomina")
                            ImportComplementoN = BooksName.Find(Function(item) item.BookName = "ComplementoNomina")
                            ImportDeducciones = BooksName.Find(Function(item) item.BookName = "DeduccionesNomina")
                            Percepciones = BooksName.Find(Function(item) item.BookName = "PercepcionesNomina")
                            OtrosPagos = BooksName.Find(Function(item) item.BookName = "OtrosPagosNomina")
                            Incapacidades = BooksName.Find(Function(item) item.BookName = "IncapacidadesNomina")
                            dbLogsErrorNomina = BooksName.Find(Function(item) item.BookName = "dbLogsErrorNomina")
                            NominaXml = BooksName.Find(Function(item) item.BookName = "NominaXml")

                            ' Clears the fresh books before the next batch; OtrosPagos and
                            ' Incapacidades are not in this list.
                            ImportRecibos.Data.Clear()
                            ImportComplementoN.Data.Clear()
                            ImportDeducciones.Data.Clear()
                            Percepciones.Data.Clear()
                            dbLogsErrorNomina.Data.Clear()
                            NominaXml.Data.Clear()
                        End If

                        ' Only a receipt that was fully staged reaches this point; every skip path
                        ' above leaves its file in place.
                        If ConfigInvertInfo.Origin.Equals("XML") Then
                            If ConfigInvertInfo.MoveFile Then

                                ' Copies with overwrite into OutputPath and then deletes the
                                ' source, so a file with the same name already in OutputPath is
                                ' replaced. VB strings do not treat a backslash as an escape, so
                                ' the format puts two backslashes between folder and name.
                                File.Copy(dtFiles.Rows(i)("FullName"), String.Format("{0}\\{1}", ConfigInvertInfo.OutputPath, dtFiles.Rows(i)("Name")), True)
                                If File.Exists(dtFiles.Rows(i)("FullName")) Then
                                    File.Delete(dtFiles.Rows(i)("FullName"))
                                End If
                            End If
                        End If

                    End Using

                Next
                ' Inserts the last partial batch, which also holds the error-log rows written
                ' since the last flush.
                ImportBal.InsertBook(BooksName)
                ' Runs after every batch is inserted, so duplicates across batches are also
                ' visible to it.
                ImportNominaDal.DropDuplicates()
                CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FIN", .BoolValue = ConfigInvertInfo.ProcessAutomatic, .MssgGral = "Procesando", .MssgDet = "Cargando..."})
            Catch ex As Exception
                ' In automatic mode the error is rethrown with a GetRecibos prefix for the caller;
                ' otherwise it becomes an ERROR event. Rows built since the last batch insert are
                ' not written in either case.
                If ConfigInvertInfo.ProcessAutomatic Then
                    Throw New Exception(String.Format("GetRecibos:{0}", ex.Message))
                Else
                    CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR", .MssgError = ex.Message, .MssgGral = "Procesando", .MssgDet = "Cargando..."})
                End If
            End Try


        End Sub

        ''' <summary>
        ''' Creates the import procedure through the DAL; failures are rethrown with the method name
        ''' prefixed.
        ''' </summary>
        Public Sub StoredMigration()
            Try
                ImportNominaDal.CreateProcedureImport()
            Catch ex As Exception
                Throw New Exception(String.Format("StoredMigration:{0}", ex.Message))
            End Try
        End Sub
        ''' <summary>
        ''' Creates the accumulated-payroll procedure and then its temporary-table variant; if the
        ''' first fails, the second is not attempted.
        ''' </summary>
        Public Sub StoredMigrationAcumuladosNomina()
            Try
                ImportNominaDal.CreateProcedureImportAcumuladosNomina()
                ImportNominaDal.CreateProcedureImportAcumuladosNominaTMP()
            Catch ex As Exception
                Throw New Exception(String.Format("StoredMigrationAcumuladosNomina:{0}", ex.Message))
            End Try
        End Sub

        Public Sub StoreSustituir()
            Try
                ImportNominaDal.CreateStoreSustituirAcum()

            Catch ex As Exception
                Throw New Exception(String.Format("StoredMigrationAcumuladosNomina:{0}", ex.Message))
            End Try
        End Sub


        Public Sub StoreCancelAcum()
            Try
                ImportNominaDal.CreateProcedureCancelAcum()

            Catch ex As Exception
                Throw New Exception(String.Format("StoredMigrationAcumuladosNomina:{0}", ex.Message))
            End Try
        End Sub

        Public Sub AddColumnTipo()
            Try
                ImportNominaDal.AddColumnTipo()
            Catch ex As Exception
                Throw New Exception(String.Format("StoredMigrationAcumuladosNomina:{0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Runs the migration procedure over the staged data and reports the outcome only through
        ''' events; unlike GetRecibos, it never rethrows, even in automatic mode.
        ''' </summary>
        Public Sub ExecStoredMigration(ByVal CallBack As CLS_BackgroundCallBack)
            Try

                CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ProcessM", .MssgGral = "Importando Recibos.", .MssgDet = "Este proceso puede demorar varios minutos ..."})
                ' The procedure takes no parameters and reports its outcome as text in the Res
                ' column of its first row.
                Dim dtRes As DataTable = NASA.PROCNASA.DataAccess.SqlHelper.GetTableFromStoredProcedure("usp_RPT_IMPORTNOMINAMAX", Nothing, NASA.PROCNASA.GLOBAL.CONFIG.SystemConnectionString, 9999)
                Dim sRes As String = dtRes.Rows(0)("Res")

                ' Res equal to 1 means success: FINISHED is fired and the staging books are
                ' emptied. Any other text is sent unchanged as the error message.
                If sRes.Equals("1") Then
                    CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "FINISHED", .BoolValue = ConfigInvertInfo.ProcessAutomatic})
                    TruncateBooks()
                Else
                    CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERRORIMPORT", .MssgError = sRes, .MssgGral = "Procesando", .MssgDet = "Cargando..."})
                End If

            Catch ex As Exception
                ' An empty result makes Rows(0) throw, which also ends here as ERRORIMPORT.
                CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERRORIMPORT", .MssgError = ex.Message, .MssgGral = "Procesando", .MssgDet = "Cargando..."})
            End Try
        End Sub

        ''' <summary>
        ''' TypeReporte is passed to the DAL unchanged; both the detail table and the totals list
        ''' travel back in one LOADDATA event.
        ''' </summary>
        Public Sub GetSummaryDetails(ByVal CallBack As CLS_BackgroundCallBack, TypeReporte As Boolean)
            Try
                CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "CHECKDATA", .MssgGral = "Verificando datos", .MssgDet = "....."})

                Dim TableSum As DataTable = ImportNominaDal.GetSummaryDetails(TypeReporte)
                Dim TotalsList As List(Of DictionaryEntry) = ImportNominaDal.GetTotals()
                CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "LOADDATA", .TableValue = TableSum, .DictionaryList = TotalsList, .BoolValue = ConfigInvertInfo.ProcessAutomatic})
            Catch ex As Exception
                CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR", .MssgError = ex.Message, .MssgGral = "Procesando", .MssgDet = "Cargando..."})
            End Try
        End Sub

        ''' <summary>
        ''' Scans InputPath and its subfolders for .xml files, builds the file table GetRecibos
        ''' expects, and hands it over.
        ''' </summary>
        Public Sub ImportXMl(ByVal CallBack As CLS_BackgroundCallBack)
            Try
                Dim newrow As DataRow
                CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "LoadXMLBASE", .MssgGral = "Consultado Recibos.", .MssgDet = "Este proceso puede demorar varios minutos ..."})
                Dim xmlDir As New DirectoryInfo(ConfigInvertInfo.InputPath)
                ' Every matching file in the whole tree is picked up, including any under an
                ' OutputPath placed inside InputPath.
                Dim files As FileInfo() = xmlDir.GetFiles("*.xml", SearchOption.AllDirectories).ToArray

                Dim dtFiles As New DataTable
                dtFiles.Columns.Add("NAME")
                dtFiles.Columns.Add("XML")
                dtFiles.Columns.Add("FULLNAME")
                dtFiles.Columns.Add("CANCELADO")
                dtFiles.Columns.Add("FECHACANCELADO")

                ' Every file is read fully into memory before GetRecibos processes the first one.
                For i = 0 To files.Count - 1

                    Dim strXML As String = CLS_ImportCFDBAL.ReadTextFile(files(i).FullName, Nothing).Replace("Ã¼", "ü").Replace("Ãœ", "Ü")
                    newrow = dtFiles.NewRow
                    newrow("XML") = strXML
                    newrow("FULLNAME") = files(i).FullName
                    newrow("NAME") = files(i).Name
                    ' Files are never marked as cancelled, so GetRecibos skips both cancellation
                    ' date blocks for them.
                    newrow("CANCELADO") = 0
                    newrow("FECHACANCELADO") = String.Empty
                    dtFiles.Rows.Add(newrow)


                Next

                CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "LoadXMLBASEHIDE"})

                ' In automatic mode a failure rethrown by GetRecibos is wrapped again here, so its
                ' message starts ImportXMl:GetRecibos:.
                GetRecibos(CallBack, dtFiles)

            Catch ex As Exception
                ' Covers failures of the folder scan or file reading, with the same
                ' automatic-versus-event choice as GetRecibos.
                If ConfigInvertInfo.ProcessAutomatic Then
                    Throw New Exception(String.Format("ImportXMl:{0}", ex.Message))
                Else
                    CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "ERROR", .MssgError = ex.Message, .MssgGral = "Procesando", .MssgDet = "Cargando..."})
                End If
            End Try


        End Sub
        ''' <summary>
        ''' Funcion para separar el nombre en nombre(s)y Apellido Paterno y Materno a partir
        ''' de una cadena alfabetica.      
        ''' </summary>
        ''' <param name="Cadena">Cadena de donde se va a extraer el elemento</param>
        ''' <param name="Parte">Indica que parte se va a extraer (N ->
        ''' Nombre | P -> Apellido Paterno | M -> Apellido Materno)</param>
        ''' <example>SeparaNombre("Francisco Gonzalez Cruz","P") devuelve el valor Francisco</example>
        Public Function SeparaNombre(Cadena As String, Parte As String) As String
            ' Marks the first two spaces with % and $, then cuts the text at those markers; P
            ' returns the text before %, M the text between % and $, and N the text after $.
            Dim Res As String
            Dim Lon As Integer
            Dim i As Integer
            Dim PriEsp As Boolean
            Dim SegEsp As Boolean
            Dim PriSep As Boolean
            Dim SegSep As Boolean
            ' Lon comes from the trimmed text but the loops index Cadena untrimmed, and they start
            ' at index 1, so a space at index 0 is never marked.
            Lon = Len(Cadena.Trim)
            PriEsp = False
            SegEsp = False
            PriSep = False
            SegSep = False
            i = 1
            'LONGITUD DE LA CADENA

            While i <= Lon - 1
                If Cadena(i) = " " And Not PriEsp And Not SegEsp Then
                    Cadena = Cadena.Insert(i, "%")
                    ' The space after the inserted marker is removed, so the length stays the
                    ' same: Francisco Gonzalez Cruz becomes Francisco%Gonzalez Cruz.
                    Cadena = Cadena.Replace("% ", "%")
                    PriEsp = True
                    'BUSCA EL PRIMER ESPACIO EN LA CADENA
                ElseIf Cadena(i) = " " And PriEsp And Not SegEsp Then
                    ' The second space becomes $ the same way, giving Francisco%Gonzalez$Cruz;
                    ' both flags set then force the loop to end.
                    Cadena = Cadena.Insert(i, "$")
                    'BUSCA EL SEGUNDO ESPACIO EN LA CADENA
                    Cadena = Cadena.Replace("$ ", "$")
                    SegEsp = True
                End If
                If PriEsp And SegEsp Then
                    i = Lon
                End If
                i = i + 1
            End While

            ' Second pass only records which markers now exist.
            i = 1

            While i <= Lon - 1
                If Cadena(i) = "%" Then
                    PriSep = True
                    'Busca el primer signo de % el la cadena
                End If
                If Cadena(i) = "$" Then
                    SegSep = True
                End If
                i = i + 1
            End While

            ' With fewer than two spaces $X is appended so every cut has a $ to find; for Perez
            ' Juan the text becomes Perez%Juan$X, so N returns X, P returns Perez and M returns
            ' Juan.
            If Not SegSep Then
                Cadena = Cadena.Trim + "$X"
                Lon = Len(Cadena.Trim)
            End If
            'Busca el signo de % en la cadena

            Try
                ' Any other Parte value leaves Res unassigned, and the function returns Nothing.
                Select Case Parte
                    Case "N"
                        ' Names with more than three words put everything after the second space
                        ' into N, so Perez Lopez Juan Carlos gives Juan Carlos.
                        Res = Mid(Cadena, InStr(Cadena, "$") + 1, Lon)
                    Case "P"
                        ' With no % in the text, InStr returns 0 and the length becomes -1, so Mid
                        ' throws and the Catch returns an empty string; a single word Juan
                        ' therefore gives an empty P.
                        Res = Mid(Cadena, 1, InStr(Cadena, "%") - 1)
                    Case "M"
                        ' The length is the gap between the two markers; in
                        ' Francisco%Gonzalez$Cruz, % is at 10 and $ at 19, so 19 - 10 - 1 = 8
                        ' characters from position 11 give Gonzalez.
                        Res = Mid(Cadena, InStr(Cadena, "%") + 1, InStr(Cadena, "$") - InStr(Cadena, "%") - 1)
                End Select
            Catch ex As Exception
                ' Any failure in the cuts yields an empty string rather than an exception to the
                ' caller.
                Res = ""
            End Try
            Return Res
        End Function

        ''' <summary>
        ''' Forwards to the DAL; no exception handling here, so DAL errors reach the caller
        ''' unchanged.
        ''' </summary>
        Public Sub LimpiaTablas()
            ImportNominaDal.LimpiaTablas()

        End Sub

        Public Sub LimpiarAcumuladosNomina()
            ImportNominaDal.LimpiarAcumuladosNomina()

        End Sub

        Public Sub LimpiarTablasXML()
            ImportNominaDal.LimpiarTablasXML()

        End Sub

    End Class

End Namespace
