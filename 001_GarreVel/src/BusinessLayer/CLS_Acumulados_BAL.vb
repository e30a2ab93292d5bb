Imports GarreVel.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' The accumulation books (monthly, bimonthly, annual): the payroll's book, in dbTrabAcum_ with
    ''' the period's letter, and its INVERT variant named with " TMP Nomina" (as
    ''' CLS_Acum_M_Zalbeno_DAL.BookNameNomina), in the same tables with "_Nomina". The monthly
    ''' "_TMP" book is CLS_Acum_M_Zalbeno_BAL's.
    ''' </summary>
    Public MustInherit Class CLS_Acumulados_BAL
        Inherits CLS_Libro_BAL

        Private ReadOnly m_Letra As String

        Protected Sub New(ByVal BookName As String, ByVal Letra As String, ByVal ParamArray Campos As String())
            MyBase.New(BookName, "dbTrabAcum_" & Letra, "dbTrabAcum_" & Letra & "_det", Campos)
            m_Letra = Letra
        End Sub

        Public Function GetBookStructureINVERT(ByVal AssemblyName As String) As CLS_BookStructure
            Return GetBookStructure(Me.GetType().Name, AssemblyName, m_BookName & " TMP Nomina", String.Format("dbTrabAcum_{0}_Nomina", m_Letra),
                                    String.Format("dbTrabAcum_{0}_det_Nomina", m_Letra), GetTemplateFieldCollection())
        End Function

    End Class

    ''' <summary>
    ''' The book CLS_Acum_M_Zalbeno_DAL writes; its fields are those of the Zalbeno book
    ''' (CLS_Acum_M_Zalbeno_BAL).
    ''' </summary>
    Public Class CLS_AcumuladosMensualBAL
        Inherits CLS_Acumulados_BAL
        Public Const BookName As String = CLS_Acum_M_Zalbeno_DAL.BookName
        Public Sub New()
            MyBase.New(BookName, "M")
        End Sub

        Public Overrides Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            Return New CLS_Acum_M_Zalbeno_BAL().GetTemplateFieldCollection()
        End Function
    End Class

    Public Class CLS_AcomuladosBimestralBAL
        Inherits CLS_Acumulados_BAL
        Public Const BookName As String = "Acumulados Bimestral"
        Public Sub New()
            MyBase.New(BookName, "B")
        End Sub
    End Class

    Public Class CLS_AcumuladosAnualBAL
        Inherits CLS_Acumulados_BAL
        Public Const BookName As String = "Acumulados Anual"
        Public Sub New()
            MyBase.New(BookName, "A")
        End Sub
    End Class

End Namespace
