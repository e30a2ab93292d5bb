Imports System.Globalization
Imports System.Threading
Imports GarreVel.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer
Imports NASA.PROCNASA.DataAccess

''' <summary>The concept rules loaded from their sheet, and the conditionals of the accumulated query.</summary>
Public Class ReglasConceptosTests

    Public Sub New()
        SqlHelper.Reset()
    End Sub

    ''' <summary>Runs with the given culture: the rules are stamped with today's date whatever its short date format.</summary>
    Private Shared Sub ConCultura(ByVal cultura As String, ByVal accion As Action)
        ' The culture is saved and restored in Finally, so a failing action does not leave later
        ' tests running under another culture.
        Dim anterior = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo(cultura)
        Try
            accion()
        Finally
            Thread.CurrentThread.CurrentCulture = anterior
        End Try
    End Sub

    ''' <summary>The rows bulk-copied into a table, as "NUM_DOC CLAVE_CONCEPTO".</summary>
    Private Shared Function Copiados(ByVal tabla As String) As List(Of String)
        ' Single throws unless the table was bulk-copied exactly once, so every call also asserts
        ' a single copy.
        Return SqlHelper.Calls.Single(Function(c) c.Kind = "BulkCopy" AndAlso c.Text = tabla).Rows.Rows.Cast(Of DataRow).
            Select(Function(r) r("NUM_DOC").ToString() & " " & r("CLAVE_CONCEPTO").ToString()).ToList()
    End Function

    ''' <summary>
    ''' Each fila supplies CLAVE_CONCEPTO, CONCEPTO, TIPO and PADRE. All other columns get fixed
    ''' values, for example EXISTECONCEPTO "1" and CONSERVARTODO "0".
    ''' </summary>
    Private Shared Function Hoja(ParamArray filas As String()()) As DataSet
        Dim dt As New DataTable()
        For Each columna In {"CLAVE_CONCEPTO", "CONCEPTO", "TIPO", "PADRE", "EXISTECONCEPTO", "EXCLUSIVO_TRABAJADOR", "DOBLE_REFERENCIA", "CONSERVARTODO", "OPERACION", "CONSERVAR", "EXISTCONCEPTO"}
            dt.Columns.Add(columna, GetType(Object))
        Next
        For Each fila In filas
            dt.Rows.Add(fila(0), fila(1), fila(2), fila(3), "1", "", "", "0", "1", "0", "")
        Next
        Dim ds As New DataSet()
        ds.Tables.Add(dt)
        Return ds
    End Function

    <Fact>
    Public Sub UpdateReglasConceptosZalbeno_NumbersHeadersInSheetOrderAndGivesChildrenTheirParentsNumber()
        ConCultura("en-US", Sub() Call New CLS_ReglasConceptos_Zalbeno_BAL().UpdateReglasConceptosZalbeno())

        ' Headers are numbered 1 and 2 in sheet order. The detail copy lists each header followed
        ' by its child, all carrying that header's number.
        Assert.Equal({"1 P001", "2 D001"}, Copiados("dbRulesConcepts"))
        Assert.Equal({"1 P001", "1 001", "2 D001", "2 002"}, Copiados("dbRulesConceptsDet"))
        Dim cabecera = SqlHelper.Calls.Single(Function(c) c.Text = "dbRulesConcepts").Rows.Rows(0)
        ' CVE_BLOQ must equal the book id that the master catalog returns for the table name.
        Assert.Equal(New CLS_MAESTRA().GetBookIdbyTableName("dbRulesConcepts"), cabecera("CVE_BLOQ"))
        ' The stored "1" arrives as Boolean True.
        Assert.Equal(True, cabecera("EXISTECONCEPTO"))
        ' Expected sequence: truncate, copy the headers, an UPDATE, copy the details, another
        ' UPDATE. Only the first word of each SQL text is compared.
        Assert.Equal({"NonQuery TRUNCATE", "BulkCopy dbRulesConcepts", "NonQuery UPDATE", "BulkCopy dbRulesConceptsDet", "NonQuery UPDATE"},
                     SqlHelper.Calls.Select(Function(c) c.Kind & " " & c.Text.Split(" "c)(0)))
    End Sub

    <Fact>
    Public Sub SaveRegla_FindsAParentBelowItsChildSkipsRowsWithoutKeyAndKeepsTheDefaultOfBlankYesNoCells()
        ' The child 001 comes first and names P001, then a keyless row, then P001 itself, so the
        ' parent must be found even though it appears later.
        Dim datos = Hoja({"001", "Sueldos", "P", "P001"}, {"", "sin clave", "P", ""}, {"P001", "Sueldo", "P", ""})
        For Each columna In {"EXISTECONCEPTO", "CONSERVARTODO", "OPERACION", "CONSERVAR"}
            ' These are the yes/no cells of the header row, left blank.
            datos.Tables(0).Rows(2)(columna) = DBNull.Value
        Next

        Call New CLS_ReglasConceptos_Zalbeno_BAL().SaveRegla(datos)

        ' The keyless row is dropped, and only P001 becomes a header, numbered 1.
        Assert.Equal({"1 P001"}, Copiados("dbRulesConcepts"))
        Assert.Equal({"1 001", "1 P001"}, Copiados("dbRulesConceptsDet"))
        ' A blank EXISTECONCEPTO stays DBNull instead of becoming False.
        Assert.Equal(DBNull.Value, SqlHelper.Calls.Single(Function(c) c.Text = "dbRulesConcepts").Rows.Rows(0)("EXISTECONCEPTO"))
    End Sub

    <Fact>
    Public Sub SaveRegla_KeepsTheStoredRulesWhenAChildHasNoParent()
        ' The child 002 names D001, which no row defines.
        Dim datos = Hoja({"P001", "Sueldo", "P", ""}, {"002", "ISR", "D", "D001"})

        Dim ex = Record.Exception(Sub() Call New CLS_ReglasConceptos_Zalbeno_BAL().SaveRegla(datos))

        Assert.StartsWith("CLS_ReglasConceptos_Zalbeno_BAL:", ex.Message)
        ' Nothing is truncated or copied, so the missing parent is caught before the stored rules
        ' are touched.
        Assert.DoesNotContain(SqlHelper.Calls, Function(c) c.Kind = "BulkCopy" OrElse c.Text.StartsWith("TRUNCATE"))
    End Sub

    <Fact>
    Public Sub UpdateCondicinalZalbeno_ReloadsTheBookWithTheConceptsTheRulesMap()
        Call New CLS_CondicionalesAcum_M_Zalbeno_BAL().UpdateCondicionalZalbeno()

        ' The truncation must be the very first call, before any insert.
        Assert.StartsWith("TRUNCATE TABLE dbCondicionalAcum ", SqlHelper.Calls(0).Text)
        Dim altas = SqlHelper.Calls.Skip(1).ToList()
        Assert.All(altas, Sub(c) Assert.Equal("InsertinBook " & CLS_CondicionalesAcum_M_Zalbeno_BAL.BookName, c.Kind & " " & c.Text))
        ' One insert for each conditional, P001 then D001, in that order.
        Assert.Equal({"P001", "D001"}, altas.Select(Function(c) c.Parameters("Condicional")))
    End Sub

End Class
