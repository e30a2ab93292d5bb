Imports GarreVel.DataLayer
Imports GarreVel.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer
Imports NASA.PROCNASA.DataAccess

Public Class DataLayerTests

    ''' <summary>
    ''' xUnit builds a new instance for every test, so this constructor clears SqlHelper's shared
    ''' record first; the Calls.Last() and Calls.Single() checks below depend on starting from an
    ''' empty list.
    ''' </summary>
    Public Sub New()
        SqlHelper.Reset()
    End Sub

    <Fact>
    Public Sub GetAcumZalbeno_BuildsItsQueryFromTheResourceWithCompanyYearAndMonths()
        Dim dal As New CLS_Acum_M_Zalbeno_DAL()
        ' The company key is given with surrounding spaces and a single quote. The assertions
        ' expect it trimmed and the quote doubled ('RFC''01'), and they expect no @ markers, so
        ' every value is written into the SQL text itself.
        dal.GetAcumZalbeno(" RFC'01 ", 2023, "1,2,3", "DETALLE")

        Dim sql = SqlHelper.Calls.Last().Text
        Assert.Contains("A.clave_empresa = 'RFC''01'", sql)
        Assert.Contains("A.ANIO = 2023", sql)
        Assert.Contains("M.MES IN (1,2,3)", sql)
        Assert.Contains("D.CLAVE_CONCEPTO", sql)
        Assert.DoesNotContain("@", sql)

        ' The rules tables go by the names the platform gives the book, the header's included.
        Dim reglas = CLS_Book.Find(GarreVel.BusinessLayer.CLS_ReglasConceptos_Zalbeno_BAL.BookName)
        ' The header name is swapped on the platform's book object and restored in Finally, so a
        ' failing call cannot leave "dbENC55" in place for later tests.
        Dim cabecera = reglas.HeaderTableName
        reglas.HeaderTableName = "dbENC55"
        Try
            dal.GetAcumZalbeno("RFC01", 2023, "1", "DETALLE")
        Finally
            reglas.HeaderTableName = cabecera
        End Try
        sql = SqlHelper.Calls.Last().Text
        Assert.Contains("LEFT JOIN dbENC55 R ", sql)
        ' Only the header name was changed, so the detail join must still use the book's own
        ' detail table.
        Assert.Contains("LEFT JOIN " & reglas.DetailTableName & " D ", sql)
    End Sub

    <Fact>
    Public Sub GetAcumZalbeno_ForTheSatCatalogueGroupsBySatKey()
        Dim dal As New CLS_Acum_M_Zalbeno_DAL()
        ' " catalogosat " has spaces and is in lower case, yet it still selects the SAT branch.
        ' The choice is therefore matched after trimming and without regard to case.
        dal.GetAcumZalbeno("RFC01", 2022, "12", " catalogosat ")

        Dim sql = SqlHelper.Calls.Last().Text
        Assert.Contains("A.REFERENCIA_SAT AS CLAVE_CONCEPTO", sql)
        Assert.Contains("M.MES IN (12)", sql)
        ' That branch groups by the SAT reference and does not join the rules detail table.
        Assert.DoesNotContain("dbRulesConcepts", sql)
    End Sub

    <Fact>
    Public Sub CondicionalesUpdate_UpdatesTheRecordInsteadOfAddingOne()
        Dim dal As New CLS_CondicionalesAcum_M_Zalbeno_DAL()
        ' Only Id and Condicional are set. The single recorded call must be an UpdateinBook, with
        ' Id passed on as NUM_DOC.
        dal.Update(New CLS_CondicionalesAcum_M_Zalbeno_INFO With {.Id = 7, .Condicional = "P001"})

        Dim oCall = SqlHelper.Calls.Single()
        Assert.Equal("UpdateinBook", oCall.Kind)
        Assert.Equal(7, oCall.Parameters("NUM_DOC"))
        Assert.Equal("P001", oCall.Parameters("Condicional"))
    End Sub

    <Fact>
    Public Sub ValideExistBook_RenamesATableThatIsNotABook()
        Dim existe As New DataTable()
        existe.Columns.Add("TABLE_NAME")
        existe.Rows.Add("dbCATEGORIASNOMINA")
        ' There is no answer row from dbmaestra, but the table does appear in
        ' information_schema.tables: the table exists without being registered as a book, which is
        ' the case ValideExistBook renames.
        SqlHelper.Answers("dbmaestra") = New DataTable()
        SqlHelper.Answers("information_schema.tables") = existe
        SqlHelper.Answers("dbCATEGORIASNOMINA") = existe

        Dim dal As New CLS_ExtraBook_DAL()
        dal.ValideExistBook("dbCATEGORIASNOMINA")

        ' The rename statement is compared as exact text, including its trailing semicolon and
        ' space.
        Assert.Contains(SqlHelper.Calls, Function(c) c.Kind = "NonQuery" AndAlso c.Text = "EXEC sp_rename 'dbCATEGORIASNOMINA', 'dbCATEGORIASNOMINA_TMP'; ")
    End Sub

End Class
