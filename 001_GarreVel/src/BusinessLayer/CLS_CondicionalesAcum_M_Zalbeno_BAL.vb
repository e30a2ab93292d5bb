Imports GarreVel.DataLayer
Imports GarreVel.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' Book of the conditionals of the monthly accumulated query: the Zalbeno concept keys whose
    ''' accumulated amounts are consulted (the query reads the book as TRABACUM_M_CONSULT).
    ''' </summary>
    Public Class CLS_CondicionalesAcum_M_Zalbeno_BAL

        Public Const BookName As String = CLS_CondicionalesAcum_M_Zalbeno_DAL.BookName
        Public Const SubSetName As String = CLS_CondicionalesAcum_M_Zalbeno_DAL.SubSetName
        Public Const TemplateVersion As String = "1.0.0.0"

        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            Dim lstCampos As New List(Of String)()

            ' FieldName, Description, Type, Length, BaseField, Section
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "Condicional", "Condicional", "Texto", "50", "0", "E"))

            Return CLS_BookTemplate_BAL.GetTemplateFieldCollection(lstCampos)
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookName, CLS_CondicionalesAcum_M_Zalbeno_DAL.HeaderTableName, CLS_CondicionalesAcum_M_Zalbeno_DAL.DetailTableName,
                                                             "Book para el registro de Condicionales de Acumulados Mensuales", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_CondicionalesAcum_M_Zalbeno_BAL.GetBookStructure: {0}", ex.Message), ex)
            End Try
        End Function

        ''' <summary>
        ''' Reloads the book with the concepts that the concept rules map: the keys of the header
        ''' rows (those with no PADRE) of the rules sheet, once each, in sheet order.
        ''' </summary>
        Public Sub UpdateCondicionalZalbeno()
            Try
                Dim Hoja As DataTable = New CLS_ReglasConceptos_Zalbeno_BAL().GetData().Tables(0)
                Dim Claves As List(Of String) = Hoja.Rows.Cast(Of DataRow)().
                    Where(Function(r) String.IsNullOrEmpty(r("PADRE").ToString.Trim())).
                    Select(Function(r) r("CLAVE_CONCEPTO").ToString.Trim()).
                    Where(Function(c) c <> String.Empty).Distinct().ToList()

                Dim oDAL As New CLS_CondicionalesAcum_M_Zalbeno_DAL()
                oDAL.TruncateBook()
                For Each Clave As String In Claves
                    oDAL.Insert(New CLS_CondicionalesAcum_M_Zalbeno_INFO With {.Condicional = Clave})
                Next
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_CondicionalesAcum_M_Zalbeno_BAL.UpdateCondicinalZalbeno: {0}", ex.Message))
            End Try
        End Sub

    End Class

End Namespace
