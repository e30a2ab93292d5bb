Imports GarreVel.DataLayer
Imports GarreVel.EntityObjects

Namespace BusinessLayer

    ''' <summary>
    ''' The workers' book (ChangeBookId 77): a key and a description in the header, the rows of
    ''' CLS_ABCTrabajadoresDETInfo in the detail, and the worker's photo in the header table.
    ''' </summary>
    Public Class CLS_ABCTrabajadoresBAL
        Inherits CLS_Libro_BAL

        Public Const BookName As String = CLS_ABCTrabajadoresDAL.BookName
        Public Const ColumnaFoto As String = "FOTO"

        Public Sub New()
            MyBase.New(BookName, 77, CamposClaveDescripcion.Concat({
                       CLS_ABCTrabajadoresDETInfo.FieldNames.Fecha & ",Fecha,Fecha,0,0,D",
                       CLS_ABCTrabajadoresDETInfo.FieldNames.Observaciones & ",Observaciones,Texto,500,0,D",
                       CLS_ABCTrabajadoresDETInfo.FieldNames.Percepciones & ",Percepciones,Numero,0,0,D",
                       CLS_ABCTrabajadoresDETInfo.FieldNames.DatosBase & ",Datos base,Numero,0,0,D",
                       CLS_ABCTrabajadoresDETInfo.FieldNames.Periodo & ",Periodo,Clave,50,0,D"}).ToArray())
        End Sub

        ''' <summary>Adds the photo column (an image) to the header table when it lacks one.</summary>
        Public Sub CreaFoto()
            Try
                Dim oDAL As New CLS_ExtraBook_DAL
                oDAL.AddColumnImage(ColumnaFoto, m_HeaderTableName)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ABCTrabajadoresBAL.CreaFoto: {0}", ex.Message))
            End Try
        End Sub

    End Class

End Namespace
