Namespace BusinessLayer

    ''' <summary>The months' book (ChangeBookId 47; its fixed records are dbENC47).</summary>
    Public Class CLS_MesesBAL
        Inherits CLS_Libro_BAL

        Public Const BookName As String = "Meses"

        Public Sub New()
            MyBase.New(BookName, 47)
        End Sub

    End Class

End Namespace
