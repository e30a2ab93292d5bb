Imports GarreVel.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

''' <summary>The books of the calculation concepts, Reloj, concept rules and conditionals as the platform installs them.</summary>
Public Class LibrosTests

    ''' <summary>
    ''' Each row pairs a book structure built for the same program key with the header table it must
    ''' name and its expected fields. The fields are written as section letter, colon and field
    ''' name, separated by spaces in template order.
    ''' </summary>
    Public Shared ReadOnly Property Libros As New TheoryData(Of CLS_BookStructure, String, String) From {
        {New CLS_TipoCalculoBAL().GetBookStructure("VeltaRix"), "Nom_TipoCalculoENC", "E:Clave E:Descripcion"},
        {New CLS_ConceptosCalculoBAL().GetBookStructure("VeltaRix"), "Nom_ConceptosCalculoENC", "E:Clave E:Descripcion E:Orden E:TipoCalculo E:IdProcedimiento E:Cap1 E:Cap2 E:Cap3 E:Total E:Exento E:Grabado"},
        {New CLS_RelojBAL().GetBookStructure("VeltaRix"), "dbENC80", "E:txt161 E:cve122 E:cve123 E:cve124 E:cve125 E:cve126 E:cve127"},
        {New CLS_Acum_M_Zalbeno_BAL().GetBookStructure("VeltaRix"), "dbTrabAcum_M_TMP", "E:CLAVE_TRABAJADOR E:CLAVE_CONCEPTO E:ANIO E:Enero E:Febrero E:Marzo E:Abril E:Mayo E:Junio E:Julio E:Agosto E:Septiembre E:Octubre E:Noviembre E:Diciembre E:clave_empresa E:DESCRIPCION E:TIPO E:RFC_EMPRESA E:RFC_TRABAJADOR E:REFERENCIA_SAT"},
        {New CLS_CondicionalesAcum_M_Zalbeno_BAL().GetBookStructure("VeltaRix"), "dbCondicionalAcum", "E:Condicional"},
        {New CLS_ReglasConceptos_Zalbeno_BAL().GetBookStructure("VeltaRix"), "dbRulesConcepts", "E:CLAVE_CONCEPTO E:CONCEPTO E:TIPO E:EXISTECONCEPTO E:EXCLUSIVO_TRABAJADOR E:DOBLE_REFERENCIA E:CONSERVARTODO D:CLAVE_CONCEPTO D:CONCEPTO D:TIPO D:OPERACION D:CONSERVAR D:EXISTCONCEPTO"}}

    <Theory>
    <MemberData(NameOf(Libros))>
    Public Sub GetBookStructure_GivesTheFieldsInOrderOneBelowTheOther(ByVal libro As CLS_BookStructure, ByVal encabezado As String, ByVal campos As String)
        Assert.Equal(encabezado, libro.BookInfo.HeaderTableName)
        Dim plantilla = libro.Template.Fields
        ' Both the names and their order must match, so a template that only reorders the same
        ' fields still fails.
        Assert.Equal(campos, String.Join(" ", plantilla.Select(Function(f) f.SectionType & ":" & f.FieldName)))
        ' The layout rule places the field at position i at X 5, Y 25 + 20*i and tab index 5 +
        ' 5*i, so the third field (i = 2) expects "5,65,15". The three values are compared as one
        ' string so that a failure shows them together.
        Assert.Equal(Enumerable.Range(0, plantilla.Count).Select(Function(i) String.Format("5,{0},{1}", 25 + 20 * i, 5 + 5 * i)),
                     plantilla.Select(Function(f) String.Format("{0},{1},{2}", f.Coord_X, f.Coord_Y, f.TabIndex)))
    End Sub

End Class
