' Imports payroll accumulation data from an Excel workbook into a staging book, then validates it
' and migrates it through stored procedures. Prepare is the entry point for loading. It reads the
' sheet with GetDataToExcel, checks its columns, and passes the rows to InsertAcumMasivo, which
' empties the staging table and writes it in batches. ValidaData then returns the validation
' result. ExecStoredMigration runs later to apply or cancel the staged data and truncates staging
' on success. Progress and results reach the caller only through CallBack.FireEvent, with
' StepCustom values "OPENSPLASIMA", "PROCESS", "FINISHED", "ERROR" and "ERRORIMPORT".
Imports NASA.PROCNASA.BusinessLayer
Imports NASA.PROCNASA.DataAccess
Imports NASA.PROCNASA.BackgroundTask
Imports GarreVel.DataLayer
Imports System.IO

Namespace BusinessLayer
Public Class CLS_ImportCatalogoNomina_BAL

    ''' <summary>
    ''' A single data-access instance shared by truncation, cleanup, validation and the revert
    ''' check, so all of them go through the same DAL object.
    ''' </summary>
    Private ImportNominaDal As New CLS_ImportINomina_DAL()


    ''' <summary>
    ''' Loads the workbook and looks for a sheet named exactly "Hoja1". A missing sheet, or any
    ''' exception while loading, is reported as an "ERROR" event instead of being thrown. When the
    ''' sheet exists, no further event is fired.
    ''' </summary>
    Sub VerificaHoja(ByVal CallBack As CLS_BackgroundCallBack, ByVal Path As String)
        Try
            Dim DTNext As New CLS_BackgroundResponseInfo
            DTNext.StepCustom = "OPENSPLASIMA"
            DTNext.MssgGral = "Cargando Excel"
            DTNext.MssgDet = "Este proceso puede demorar varios minutos."
            CallBack.FireEvent(DTNext)

            ' Loading can take long, which is why the "OPENSPLASIMA" event is fired before this
            ' call.
            Dim dsExcel As DataSet = Me.GetDataToExcel(Path)
            Dim DTable As DataTable
            If dsExcel.Tables.Contains("Hoja1") Then
                DTable = dsExcel.Tables("Hoja1")
            Else
                Dim DT As New CLS_BackgroundResponseInfo
                DT.StepCustom = "ERROR"
                DT.MssgError = "no existe hoja"
                CallBack.FireEvent(DT)
                Return
            End If


        Catch ex As Exception
            Dim DTNext As New CLS_BackgroundResponseInfo
            DTNext.StepCustom = "ERROR"
            DTNext.MssgError = ex.Message
            CallBack.FireEvent(DTNext)
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Turns a cell value into an amount rounded to 2 decimals, for example "1234.567" gives
    ''' 1234.57. The "{0:n}" format does not apply to string arguments, so the text passes through
    ''' unchanged. The number then comes from Visual Basic's implicit String-to-Double conversion,
    ''' and text that cannot convert throws. That error is rethrown with only its message kept.
    ''' </summary>
    Function ConvertValue(ByVal dato As String) As Decimal
        Try
            Dim valor As Double = String.Format("{0:n}", dato)
            ' Math.Round on a Double uses round-half-to-even by default; the rounded Double is
            ' then widened implicitly to Decimal on return.
            Dim redondeado As Decimal = Math.Round(valor, 2)
            Return redondeado

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Picks the reader by file extension. Only an exact, case-sensitive ".xls" goes to
    ''' GetExcelData, and every other extension, including ".XLS" and ".xlsx", goes to
    ''' GetDataOfExcel. Failures are rethrown with a "GetDataToExcel:" prefix.
    ''' </summary>
    Function GetDataToExcel(ByVal Path As String) As DataSet
        Try
            Dim info As New FileInfo(Path)
            If info.Extension.Equals(".xls") Then
                Return CLS_Excel.GetExcelData(Path)
            Else
                Return CLS_Excel.GetDataOfExcel(Path)
            End If
        Catch ex As Exception
            Throw New Exception($"GetDataToExcel:  {ex.Message}")
        End Try
    End Function

    ''' <summary>
    ''' Runs in two modes. When Data is Nothing, the first table of the workbook at Path is loaded
    ''' and validated. When Data is given, Path is ignored and the rows are used as they are. Both
    ''' modes then stage the rows, run validation by RFC or not according to ByRFC, and fire
    ''' "FINISHED" with the validation table.
    ''' </summary>
    Sub Prepare(ByVal CallBack As CLS_BackgroundCallBack, ByVal Path As String, ByVal ByRFC As Boolean, ByVal Data As DataTable)
        ' CodTrab is assigned only when InsertAcumMasivo returns. An error raised inside that
        ' insert loop therefore reports 0 in the message, and only a later failure such as in
        ' ValidaData shows the last row index.
        Dim CodTrab As Integer
        Try
            Dim dt As DataTable
            If Data Is Nothing Then
                Dim DTNext As New CLS_BackgroundResponseInfo
                DTNext.StepCustom = "OPENSPLASIMA"
                DTNext.MssgGral = "Cargando Excel"
                DTNext.MssgDet = "Este proceso puede demorar varios minutos."
                CallBack.FireEvent(DTNext)

                Dim dts = Me.GetDataToExcel(Path)
                Data = dts.Tables(0)

                ' The count check comes first and the name check second, so the sheet must have
                ' exactly these 18 columns, no extra ones.
                If Not Data.Columns.Count = 18 Then
                    Throw New Exception($"La estructura de la hoja no es correcta")
                End If

                Dim Cols() As String = {
                "CLAVE_TRABAJADOR",
                "RFC_TRABAJADOR",
                "EMPRESA",
                "ANIO",
                "CLAVE_CONCEPTO",
                "TIPO",
                "ENERO",
                "FEBRERO",
                "MARZO",
                "ABRIL",
                "MAYO",
                "JUNIO",
                "JULIO",
                "AGOSTO",
                "SEPTIEMBRE",
                "OCTUBRE",
                "NOVIEMBRE",
                "DICIEMBRE"}

                For Each colName As String In Cols
                    If Not Data.Columns.Contains(colName) Then
                        Throw New Exception($"La estructura de la hoja no es correcta: Columna {colName}")
                    End If
                Next

                ' Keeps only rows whose CLAVE_TRABAJADOR is not the empty string. If nothing
                ' matches, CopyToDataTable throws, and that ends in the "ERROR" event below.
                Dim rows = Data.Select($"[CLAVE_TRABAJADOR] <> ''")
                Data = rows. _
                        CopyToDataTable()
            Else
                ' Caller-supplied data skips the column checks, so InsertAcumMasivo must tolerate
                ' a missing TIPO column, which it does by defaulting to "N".
                Dim DTNext As New CLS_BackgroundResponseInfo
                DTNext.StepCustom = "OPENSPLASIMA"
                DTNext.MssgGral = "Validando registros"
                DTNext.MssgDet = "Este proceso puede demorar varios minutos."
                CallBack.FireEvent(DTNext)
            End If

            ' Staging must finish before validation, because ValidaData reads what
            ' InsertAcumMasivo wrote.
            CodTrab = InsertAcumMasivo(CallBack, Data)
            dt = ValidaData(ByRFC)

            Dim DT2 As New CLS_BackgroundResponseInfo
            DT2.StepCustom = "FINISHED"
            DT2.TableValue = dt
            DT2.MssgDet = "Preparación terminada"
            CallBack.FireEvent(DT2)

        Catch ex As Exception

            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = $"Error el Recorrido {CodTrab}:{ex.Message}"})
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Empties the staging book, then turns each source row into one main row, plus a counterpart
    ''' row when any month is negative. Rows are written in batches. It fires a "PROCESS" event with
    ''' the 1-based row number for every row, skipped ones included, and returns the 0-based index
    ''' of the last row visited (0 for an empty table).
    ''' </summary>
    Function InsertAcumMasivo(ByVal CallBack As CLS_BackgroundCallBack, ByVal Data As DataTable) As Integer
        Try
            Dim ultimaLinea As Integer = 0
            TruncateBookAcum()
            Dim ImportBal = New CLS_StructureBook_BAL()

            Dim StructureBook As New List(Of CLS_StructureBook_BAL)
            ' A single book named "TrabAcumuladosNomina" is the only entry, so the Find calls
            ' below always resolve to this same object.
            StructureBook.Add(New CLS_StructureBook_BAL("TrabAcumuladosNomina", 1))

            Dim AcumDataToImportStructure As CLS_StructureBook_BAL = StructureBook.Find(Function(item) item.BookName = "TrabAcumuladosNomina")

            Dim Renglon As DataRow
            Dim Contrapartida As DataRow
            Dim ContNegativos As Integer = 0
            Dim importe As Decimal = 0.0
            Dim ColValue As String
            Dim Codconc As String
            ColValue = String.Empty
            Codconc = String.Empty

            For i As Integer = 0 To Data.Rows.Count - 1
                ultimaLinea = i
                CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "PROCESS", .IntValue = i + 1})

                ' A row is skipped only when all five key fields are blank. If any one of them has
                ' a value, the row is staged with zeroed months wherever amounts are missing.
                If String.IsNullOrWhiteSpace(Data.Rows(i)("CLAVE_TRABAJADOR")) AndAlso
                    String.IsNullOrWhiteSpace(Data.Rows(i)("RFC_TRABAJADOR")) AndAlso
                    String.IsNullOrWhiteSpace(Data.Rows(i)("EMPRESA")) AndAlso
                    String.IsNullOrWhiteSpace(Data.Rows(i)("CLAVE_CONCEPTO")) AndAlso
                    String.IsNullOrWhiteSpace(Data.Rows(i)("ANIO")) Then
                    Continue For
                End If

                ContNegativos = 0
                'DDC
                Renglon = AcumDataToImportStructure.Data.NewRow
                ' The counterpart is built for every row but is added only when ContNegativos is
                ' above 0, which can happen only for TIPO values other than "C".
                Contrapartida = AcumDataToImportStructure.Data.NewRow

                If Data.Columns.Contains("TIPO") Then
                    Renglon("TIPO") = Data.Rows(i)("TIPO").ToString.Trim.ToUpper
                Else
                    Renglon("TIPO") = "N"
                End If

                ' ColValue drives every month below. "C" keeps the absolute value on the main row.
                ' Any other TIPO splits amounts by sign between the main row and the counterpart.
                ColValue = Renglon("TIPO")

                Codconc = String.Empty
                Codconc = Data.Rows(i)("CLAVE_CONCEPTO").ToString.Trim
                ' Only 2-character concept codes are padded, so "15" becomes "015". Codes of 1, 3
                ' or more characters are stored as read.
                If Codconc.ToString.Trim.Length = 2 Then
                    Codconc = Codconc.Trim.PadLeft(3, "0")
                End If
                Renglon("CLAVE_TRABAJADOR") = Data.Rows(i)("CLAVE_TRABAJADOR").ToString.Trim.ToUpper
                Renglon("RFC_TRABAJADOR") = Data.Rows(i)("RFC_TRABAJADOR").ToString.Trim.ToUpper
                Renglon("EMPRESA") = Data.Rows(i)("EMPRESA").ToString.Trim.ToUpper
                Renglon("ANIO") = Data.Rows(i)("ANIO").ToString.Trim.ToUpper
                Renglon("CLAVE_CONCEPTO") = Codconc
                ' Months start at 0 because, for types other than "C", each month is filled on
                ' only one of the two rows. The other row must keep 0 for that month.
                Renglon("ENERO") = 0
                Renglon("FEBRERO") = 0
                Renglon("MARZO") = 0
                Renglon("ABRIL") = 0
                Renglon("MAYO") = 0
                Renglon("JUNIO") = 0
                Renglon("JULIO") = 0
                Renglon("AGOSTO") = 0
                Renglon("SEPTIEMBRE") = 0
                Renglon("OCTUBRE") = 0
                Renglon("NOVIEMBRE") = 0
                Renglon("DICIEMBRE") = 0

                If Not ColValue.Equals("C") Then

                    ' The counterpart takes the opposite type: "P" becomes "D", and any other
                    ' value, including "D" and "N", becomes "P".
                    Contrapartida("TIPO") = IIf(ColValue.Equals("P"), "D", "P")
                    Contrapartida("CLAVE_TRABAJADOR") = Data.Rows(i)("CLAVE_TRABAJADOR").ToString.Trim.ToUpper
                    Contrapartida("RFC_TRABAJADOR") = Data.Rows(i)("RFC_TRABAJADOR").ToString.Trim.ToUpper
                    Contrapartida("EMPRESA") = Data.Rows(i)("EMPRESA").ToString.Trim.ToUpper
                    Contrapartida("ANIO") = Data.Rows(i)("ANIO").ToString.Trim.ToUpper
                    Contrapartida("CLAVE_CONCEPTO") = Codconc
                    Contrapartida("ENERO") = 0
                    Contrapartida("FEBRERO") = 0
                    Contrapartida("MARZO") = 0
                    Contrapartida("ABRIL") = 0
                    Contrapartida("MAYO") = 0
                    Contrapartida("JUNIO") = 0
                    Contrapartida("JULIO") = 0
                    Contrapartida("AGOSTO") = 0
                    Contrapartida("SEPTIEMBRE") = 0
                    Contrapartida("OCTUBRE") = 0
                    Contrapartida("NOVIEMBRE") = 0
                    Contrapartida("DICIEMBRE") = 0

                End If

                ' Example for TIPO "P" with ENERO -100.5 and FEBRERO 200. The main row gets ENERO
                ' 0 and FEBRERO 200. The counterpart "D" gets ENERO 100.5 and FEBRERO 0, and it is
                ' added because ContNegativos is 1.
                importe = ConvertValue(Data.Rows(i)("ENERO"))
                If Not ColValue.Equals("C") Then

                    If importe < 0 Then
                        ContNegativos += 1
                        Contrapartida("ENERO") = importe * (-1)
                    Else
                        Renglon("ENERO") = importe
                    End If
                Else
                    Renglon("ENERO") = importe
                    If importe < 0 Then
                        Renglon("ENERO") = importe * (-1)
                    End If
                End If

                importe = ConvertValue(Data.Rows(i)("FEBRERO"))
                If Not ColValue.Equals("C") Then
                    If importe < 0 Then
                        ContNegativos += 1
                        Contrapartida("FEBRERO") = importe * (-1)
                    Else
                        Renglon("FEBRERO") = importe
                    End If
                Else
                    Renglon("FEBRERO") = importe

                    If importe < 0 Then
                        Renglon("FEBRERO") = importe * (-1)
                    End If

                End If

                importe = ConvertValue(Data.Rows(i)("MARZO"))
                If Not ColValue.Equals("C") Then
                    If importe < 0 Then
                        ContNegativos += 1
                        Contrapartida("MARZO") = importe * (-1)
                    Else
                        Renglon("MARZO") = importe
                    End If
                Else
                    If importe < 0 Then
                        Renglon("MARZO") = importe * (-1)
                    Else
                        Renglon("MARZO") = importe
                    End If
                End If

                importe = ConvertValue(Data.Rows(i)("ABRIL"))
                If Not ColValue.Equals("C") Then
                    If importe < 0 Then
                        ContNegativos += 1
                        Contrapartida("ABRIL") = importe * (-1)
                    Else
                        Renglon("ABRIL") = importe
                    End If
                Else
                    ' The same absolute-value rule as the months above, written with Math.Abs.
                    Renglon("ABRIL") = Math.Abs(importe)
                End If

                importe = ConvertValue(Data.Rows(i)("MAYO"))
                If Not ColValue.Equals("C") Then
                    If importe < 0 Then
                        ContNegativos += 1
                        Contrapartida("MAYO") = importe * (-1)
                    Else
                        Renglon("MAYO") = importe
                    End If
                Else
                    Renglon("MAYO") = Math.Abs(importe)
                End If

                importe = ConvertValue(Data.Rows(i)("JUNIO"))
                If Not ColValue.Equals("C") Then
                    If importe < 0 Then
                        ContNegativos += 1
                        Contrapartida("JUNIO") = importe * (-1)
                    Else
                        Renglon("JUNIO") = importe
                    End If
                Else
                    Renglon("JUNIO") = Math.Abs(importe)
                End If

                importe = ConvertValue(Data.Rows(i)("JULIO"))
                If Not ColValue.Equals("C") Then
                    If importe < 0 Then
                        ContNegativos += 1
                        Contrapartida("JULIO") = importe * (-1)
                    Else
                        Renglon("JULIO") = importe
                    End If
                Else
                    Renglon("JULIO") = Math.Abs(importe)
                End If

                importe = ConvertValue(Data.Rows(i)("AGOSTO"))
                If Not ColValue.Equals("C") Then
                    If importe < 0 Then
                        ContNegativos += 1
                        Contrapartida("AGOSTO") = importe * (-1)
                    Else
                        Renglon("AGOSTO") = importe
                    End If
                Else
                    Renglon("AGOSTO") = Math.Abs(importe)
                End If


                importe = ConvertValue(Data.Rows(i)("SEPTIEMBRE"))
                If Not ColValue.Equals("C") Then
                    If importe < 0 Then
                        ContNegativos += 1
                        Contrapartida("SEPTIEMBRE") = importe * (-1)
                    Else
                        Renglon("SEPTIEMBRE") = importe
                    End If
                Else
                    Renglon("SEPTIEMBRE") = Math.Abs(importe)
                End If

                importe = ConvertValue(Data.Rows(i)("OCTUBRE"))
                If Not ColValue.Equals("C") Then
                    If importe < 0 Then
                        ContNegativos += 1
                        Contrapartida("OCTUBRE") = importe * (-1)
                    Else
                        Renglon("OCTUBRE") = importe
                    End If
                Else
                    Renglon("OCTUBRE") = Math.Abs(importe)
                End If

                importe = ConvertValue(Data.Rows(i)("NOVIEMBRE"))
                If Not ColValue.Equals("C") Then
                    If importe < 0 Then
                        ContNegativos += 1
                        Contrapartida("NOVIEMBRE") = importe * (-1)
                    Else
                        Renglon("NOVIEMBRE") = importe
                    End If
                Else
                    Renglon("NOVIEMBRE") = Math.Abs(importe)
                End If

                importe = ConvertValue(Data.Rows(i)("DICIEMBRE"))
                If Not ColValue.Equals("C") Then
                    If importe < 0 Then
                        ContNegativos += 1
                        Contrapartida("DICIEMBRE") = importe * (-1)
                    Else
                        Renglon("DICIEMBRE") = importe
                    End If
                Else
                    Renglon("DICIEMBRE") = Math.Abs(importe)
                End If


                ' The main row is always added, even when all twelve months are 0.
                AcumDataToImportStructure.AddRow(Renglon)
                If ContNegativos > 0 Then
                    AcumDataToImportStructure.AddRow(Contrapartida)
                End If


                ' When the book's Data table holds exactly 1000 rows, it is written and cleared,
                ' so staging memory stays bounded. The row count is checked only after both rows
                ' of a pair have been added.
                If AcumDataToImportStructure.Data.Rows.Count = 1000 Then
                    ImportBal.InsertBook(StructureBook)
                    ' The book is looked up again by name, which gives back the same entry, and it
                    ' is cleared so the next batch starts empty.
                    AcumDataToImportStructure = StructureBook.Find(Function(it) it.BookName = "TrabAcumuladosNomina")
                    AcumDataToImportStructure.Data.Clear()

                End If

            Next
            ' Writes whatever remains after the last full batch. With an empty input this still
            ' runs on the freshly created book.
            ImportBal.InsertBook(StructureBook)
            Return ultimaLinea
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Runs one of three stored procedures. When CancelAcum is set, the cancel procedure runs.
    ''' Otherwise the import runs, with or without RFC according to ByRFC. The procedure's first-row
    ''' "Res" value decides the outcome: "1" fires "FINISHED" and truncates staging. Any other text
    ''' is sent unchanged as an "ERRORIMPORT" message.
    ''' </summary>
    Sub ExecStoredMigration(ByVal CallBack As CLS_BackgroundCallBack, ByVal ByRFC As Boolean, ByVal CancelAcum As Boolean)
        Try
            Dim DTNext As New CLS_BackgroundResponseInfo
            DTNext.StepCustom = "OPENSPLASIMA"
            DTNext.MssgGral = "Importando Acumulados Nomina"
            DTNext.MssgDet = "Este proceso puede demorar varios minutos."
            CallBack.FireEvent(DTNext)

            Dim DataTable As DataTable
            If Not CancelAcum Then

                If ByRFC Then
                    DataTable = SqlHelper.GetTableFromStoredProcedure("usp_RPT_IMPORTACUMULADOSNOMINA", Nothing,
                                                                  NASA.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 9999)
                Else

                    DataTable = SqlHelper.GetTableFromStoredProcedure("usp_RPT_IMPORTACUMULADOSNOMINASINRFC", Nothing,
                                                                  NASA.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 9999)
                End If

            Else

                DataTable = SqlHelper.GetTableFromStoredProcedure("usp_RPT_CANCELTRABACUM", Nothing,
                                                              NASA.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 9999)
            End If

            ' An empty result set makes Rows(0) throw, and that reaches the caller as
            ' "ERRORIMPORT" through the catch below.
            Dim Res As String = DataTable.Rows(0)("Res")


            If Res.Equals("1") Then
                Dim DTNext2 As New CLS_BackgroundResponseInfo
                DTNext2.StepCustom = "FINISHED"
                DTNext2.TableValue = Nothing
                ' "FINISHED" is fired before the truncate. If the truncate then fails, the caller
                ' receives a later "ERRORIMPORT" event after "FINISHED".
                CallBack.FireEvent(DTNext2)
                TruncateBookAcum()

            Else

                CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERRORIMPORT", .MssgError = Res})
                Return
            End If
        Catch ex As Exception
            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERRORIMPORT", .MssgError = ex.Message})
            Return
        End Try
    End Sub


    ''' <summary>
    ''' Empties the staging table used by InsertAcumMasivo. It is called both before staging and
    ''' after a successful migration, and errors are rethrown with only their message kept.
    ''' </summary>
    Sub TruncateBookAcum()
        Try
            ImportNominaDal.TruncateBooksAcumuladosNOMINA()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Unlike the other DAL wrappers, this call is not wrapped, so any exception reaches the caller
    ''' with its original type.
    ''' </summary>
    Sub LimpiarAcumuladosNomina()
        ImportNominaDal.LimpiarAcumuladosNomina()
    End Sub

    ''' <summary>
    ''' Returns the DAL's validation table for the staged rows, with or without RFC according to
    ''' ByRFc. Prepare sends this table to the caller in the "FINISHED" event.
    ''' </summary>
    Function ValidaData(ByVal ByRFc As Boolean) As DataTable
        Try
            Dim Arbol As DataTable = ImportNominaDal.ValidaAcumuladosNomina(ByRFc)
            Return Arbol
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the first row's "Res" is "1" and throws with the "Res" text otherwise.
    ''' When the table has no rows, the function ends without a Return, so Visual Basic returns the
    ''' default value False.
    ''' </summary>
    Function SustituirAcum() As Boolean
        Try
            Dim Dt = ImportNominaDal.GetValidaRevertAcum
            If Dt.Rows.Count > 0 Then
                If Dt.Rows(0)("Res").ToString.Equals("1") Then
                    Return True
                Else
                    Throw New Exception(Dt.Rows(0)("Res").ToString)
                End If
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

End Class
End Namespace
