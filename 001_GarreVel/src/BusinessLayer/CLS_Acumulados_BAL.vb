Imports GarreVel.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' The accumulation books (monthly, bimonthly, annual): the payroll's book, in dbTrabAcum_ with
    ''' the period's letter, and the module's copy of it (the INVERT variant, named with "_TMP"),
    ''' which the monthly migration query reads as dbAcum_ with the letter and "_Zalbeno".
    ''' </summary>
    Public MustInherit Class CLS_Acumulados_BAL
        Inherits CLS_Libro_BAL

        Private ReadOnly m_Letra As String

        Protected Sub New(ByVal BookName As String, ByVal Letra As String, ByVal ParamArray Campos As String())
            MyBase.New(BookName, "dbTrabAcum_" & Letra, "dbTrabAcum_" & Letra & "_det", Campos)
            m_Letra = Letra
        End Sub

        Public Function GetBookStructureINVERT(ByVal AssemblyName As String) As CLS_BookStructure
            Return GetBookStructure(Me.GetType().Name, AssemblyName, m_BookName & "_TMP", String.Format("dbAcum_{0}_Zalbeno", m_Letra),
                                    String.Format("dbAcum_{0}_Zalbeno_det", m_Letra), m_Campos)
        End Function

    End Class

    ''' <summary>The fields are those CLS_Acum_M_Zalbeno_DAL writes in the book.</summary>
    Public Class CLS_AcumuladosMensualBAL
        Inherits CLS_Acumulados_BAL
        Public Const BookName As String = CLS_Acum_M_Zalbeno_DAL.BookName
        Public Sub New()
            MyBase.New(BookName, "M", {"CLAVE_TRABAJADOR,Clave trabajador,Clave,50,0,E", "CLAVE_CONCEPTO,Clave concepto,Clave,50,0,E", "ANIO,Año,Numero,0,0,E"}.
                       Concat(CamposMeses).
                       Concat({"clave_empresa,Clave empresa,Texto,50,0,E", "DESCRIPCION,Descripción,Texto,500,0,E", "TIPO,Tipo,Texto,50,0,E",
                               "RFC_EMPRESA,RFC empresa,Texto,13,0,E", "RFC_TRABAJADOR,RFC trabajador,Texto,13,0,E", "REFERENCIA_SAT,Referencia SAT,Texto,50,0,E"}).ToArray())
        End Sub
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
