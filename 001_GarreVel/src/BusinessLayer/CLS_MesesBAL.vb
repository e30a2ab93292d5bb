Namespace BusinessLayer

    ''' <summary>The months' book (ChangeBookId 47; its fixed records are dbENC47) and the helps of months and years.</summary>
    Public Class CLS_MesesBAL
        Inherits CLS_Libro_BAL

        Public Const BookName As String = "Meses"

        Public Sub New()
            MyBase.New(BookName, 47)
        End Sub

        ''' <summary>The help of the months: key and description of this book.</summary>
        Public Function GetHelpIdMeses() As Integer
            Return GetHelpId("AYUDA-" & BookName, BookName, "Clave", "Descripcion", "Mes", "Descripcion")
        End Function

        ''' <summary>The help of the years: the year (ANIO) of the monthly accumulations, the book whose rows carry one.</summary>
        Public Function GetHelpIdAnio() As Integer
            Return GetHelpId("AYUDA-Anio", CLS_AcumuladosMensualBAL.BookName, "ANIO", "ANIO", "Año", "Año")
        End Function

    End Class

End Namespace
