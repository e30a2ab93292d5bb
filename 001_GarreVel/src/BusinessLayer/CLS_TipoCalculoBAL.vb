Imports NASA.CONSOFT.CoreFoundation.Common.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports NASA.CONSOFT.CoreFoundation.eBook.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer.ModEnums
Imports NASA.PROCNASA.[GLOBAL]
Imports NASA.PROCNASA.DataAccess

Namespace BusinessLayer

    ''' <summary>
    ''' Book of the calculation types (a numeric key and its description). The TipoCalculo field of
    ''' the calculation concepts takes its key through this book's help.
    ''' </summary>
    Public Class CLS_TipoCalculoBAL

        Public Const BookName As String = "Nom_TipoCalculo"
        Public Const SubSetName As String = "SubSet-Nom_TipoCalculo"
        Public Const TemplateVersion As String = "1.0.0.0"

        ''' <summary>The calculation types every installation has: the payroll and the settlement.</summary>
        Private Shared ReadOnly TiposDefault As New Dictionary(Of Integer, String) From {{1, "Nómina"}, {2, "Finiquito"}}

        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            Dim lstCampos As New List(Of String)()

            ' FieldName, Description, Type, Length, BaseField, Section
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "Clave", "Clave", "Numero", "0", "1", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "Descripcion", "Descripcion", "Texto", "100", "2", "E"))

            Return CLS_BookTemplate_BAL.GetTemplateFieldCollection(lstCampos)
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookName, "Nom_TipoCalculoENC", "Nom_TipoCalculoDET",
                                                             "Book para el registro de Tipos de Calculo de Nomina", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_TipoCalculoBAL.GetBookStructure: {0}", ex.Message), ex)
            End Try
        End Function

        ''' <summary>
        ''' The id of this book's lookup help (Clave, Descripcion), created on first use; 0 while the
        ''' book is not installed.
        ''' </summary>
        Public Function GetHelpId() As Integer
            Return CLS_Libro_BAL.GetHelpId(String.Format("AYUDA-{0}", BookName), BookName, "Clave", "Descripcion", "Clave", "Descripcion")
        End Function

        ''' <summary>
        ''' The stored subset of the book, created (editable, with no filter) when there is none;
        ''' Nothing while the book is not installed.
        ''' </summary>
        Public Function GetOrCreateDefaultSubset() As CLS_SubsetInfo
            Try
                Dim SubSetBal As New CLS_SubSet()
                Dim SubSetInfo As CLS_SubsetInfo = SubSetBal.GetSubSetConfiguration(SubSetName)
                If SubSetInfo Is Nothing Then
                    Dim HeaderId As Integer = New CLS_Book().GetId(BookName)
                    If HeaderId > 0 Then
                        SubSetInfo = New CLS_SubsetInfo With {
                            .AllowEdit = True,
                            .AllowNew = True,
                            .Code = SubSetName,
                            .DisplayEmailButton = False,
                            .DisplayExcelButton = True,
                            .DisplayPreviewButton = True,
                            .SourceId = HeaderId,
                            .SourceType = CLS_SubsetInfo.eSubSetSourceType.Libro,
                            .Title = "Tipos de Calculo"}
                        SubSetInfo.Id = SubSetBal.Save(SubSetInfo)
                    End If
                End If
                Return SubSetInfo
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_TipoCalculoBAL.GetOrCreateDefaultSubset: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>Adds to the book the default calculation types that it does not have yet.</summary>
        Public Sub InsertaRegistrosDefault()
            Try
                Dim sql As String = String.Format("SELECT Clave FROM {0}", Functions.GetHeaderTableName(BookName, CONFIG.SystemConnectionString))
                Dim Existentes As List(Of Integer) = SqlHelper.ExecuteDatatable(sql, New Hashtable, CONFIG.SystemConnectionString).
                    Rows.Cast(Of DataRow)().Select(Function(r) Convert.ToInt32(r("Clave"))).ToList()
                For Each Tipo In TiposDefault.Where(Function(t) Not Existentes.Contains(t.Key))
                    Dim Campos As New List(Of CLS_FieldValues) From {
                        New CLS_FieldValues("Clave", Tipo.Key, FieldType.Number),
                        New CLS_FieldValues("Descripcion", Tipo.Value, FieldType.Text)}
                    Functions.InsertinBook(BookName, Campos, Nothing, CONFIG.SystemConnectionString)
                Next
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_TipoCalculoBAL.InsertaRegistrosDefault: {0}", ex.Message))
            End Try
        End Sub

    End Class

End Namespace
