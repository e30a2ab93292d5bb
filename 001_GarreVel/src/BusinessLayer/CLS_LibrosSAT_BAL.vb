Imports GarreVel.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ' The books of the SAT concepts: the viewer's concepts and their catalogue, the concepts each
    ' regime admits, the viewer's concept rules and the payroll categories. The last three are
    ' reloaded from their catalogue workbooks on every install (InsertProcessDefault).

    Public Class CLS_ConceptosVisor_BAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "ConceptosVisor"
        Public Const BookNameCat As String = "CatConceptosVisor"
        Public Sub New()
            MyBase.New(BookName, "dbConceptosVisor", "dbConceptosVisorDet")
        End Sub

        Public Function GetBookStructureCat(ByVal AssemblyName As String) As CLS_BookStructure
            Return GetBookStructure(Me.GetType().Name, AssemblyName, BookNameCat, "dbCatConceptosVisor", "dbCatConceptosVisorDet", CamposClaveDescripcion)
        End Function
    End Class

    ''' <summary>The fields are CLS_RegimenDeduPerc_INFO.FieldNames.</summary>
    Public Class CLS_RegimenDeduPerc_BAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "RegimenDeduPerc"
        Public Sub New()
            MyBase.New(BookName, "dbRegimenDeduPerc", "dbRegimenDeduPercDet",
                       CLS_RegimenDeduPerc_INFO.FieldNames.Header.Clave & ",Clave,Texto,50,1,E",
                       CLS_RegimenDeduPerc_INFO.FieldNames.Header.Concepto & ",Concepto,Texto,500,0,E",
                       CLS_RegimenDeduPerc_INFO.FieldNames.Header.Tipo & ",Tipo,Texto,50,0,E",
                       CLS_RegimenDeduPerc_INFO.FieldNames.Header.Regimen & ",Régimen,Texto,50,0,E",
                       CLS_RegimenDeduPerc_INFO.FieldNames.Header.Descripcion & ",Descripción,Texto,500,2,E")
        End Sub

        Public Sub UpdateCatConceptVisorSAT()
            RecargaLibro(My.Resources.RegimenDeduPerc_REG)
        End Sub
    End Class

    Public Class ReglasConceptosVisor_BAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "ReglasConceptosVisor"
        Public Sub New()
            MyBase.New(BookName, "dbReglasConceptosVisor", "dbReglasConceptosVisorDet")
        End Sub

        Public Sub UpdateCatConceptVisorSAT()
            RecargaLibro(My.Resources.ReglasConceptosVisor_REG)
        End Sub
    End Class

    ''' <summary>
    ''' Named after its table, as CLS_ExtraBook_DAL.ValideExistBook and CopyEstructureData take the
    ''' table name for the book's.
    ''' </summary>
    Public Class CLS_dbCATEGORIASNOMINABAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "dbCATEGORIASNOMINA"
        Public Sub New()
            MyBase.New(BookName, BookName, "dbCATEGORIASNOMINADET")
        End Sub

        Public Sub UpdateConceptosSAT()
            RecargaLibro(My.Resources.dbCATEGORIASNOMINA_REG)
        End Sub
    End Class

End Namespace
