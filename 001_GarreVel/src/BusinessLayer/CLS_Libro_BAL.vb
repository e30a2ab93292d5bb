Imports GarreVel.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer
Imports NASA.PROCNASA.BusinessLayer
Imports NASA.PROCNASA.DataAccess
Imports NASA.PROCNASA.[GLOBAL]

Namespace BusinessLayer

    ''' <summary>
    ''' Base of the module's book classes: each class gives its book's name, tables and field list
    ''' once; the template fields and the book structure come from CLS_BookTemplate_BAL. A field
    ''' list entry is FieldName, Description, Type, Length, BaseField, Section.
    ''' </summary>
    Public MustInherit Class CLS_Libro_BAL

        Public Const TemplateVersion As String = "4.4.7.1"

        ''' <summary>The fields of a book whose columns the code names nowhere: a key and a description.</summary>
        Public Shared ReadOnly CamposClaveDescripcion As String() = {"Clave,Clave,Texto,50,1,E", "Descripcion,Descripcion,Texto,500,2,E"}

        ''' <summary>One amount a month, in columns named after the months (Enero to Diciembre).</summary>
        Public Shared ReadOnly CamposMeses As String() = {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"}.
            Select(Function(Mes) String.Format("{0},{0},Numero,0,0,E", Mes)).ToArray()

        Protected ReadOnly m_BookName As String
        Protected ReadOnly m_HeaderTableName As String
        Protected ReadOnly m_DetailTableName As String
        Protected ReadOnly m_Campos As String()

        ''' <summary>A book that ChangeBookId numbers: its tables are dbENC and dbDET with the number.</summary>
        Protected Sub New(ByVal BookName As String, ByVal Id As Integer, ByVal ParamArray Campos As String())
            Me.New(BookName, "dbENC" & Id, "dbDET" & Id, Campos)
        End Sub

        ''' <summary>Without Campos the book has CamposClaveDescripcion.</summary>
        Protected Sub New(ByVal BookName As String, ByVal HeaderTableName As String, ByVal DetailTableName As String, ByVal ParamArray Campos As String())
            m_BookName = BookName
            m_HeaderTableName = HeaderTableName
            m_DetailTableName = DetailTableName
            m_Campos = If(Campos.Length = 0, CamposClaveDescripcion, Campos)
        End Sub

        Public ReadOnly Property SubSetName As String
            Get
                Return "SubSet-" & m_BookName
            End Get
        End Property

        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            Return CLS_BookTemplate_BAL.GetTemplateFieldCollection(m_Campos.ToList())
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return GetBookStructure(Me.GetType().Name, AssemblyName, m_BookName, m_HeaderTableName, m_DetailTableName, m_Campos)
        End Function

        ''' <summary>The structure of a book given whole; the book classes' variants come through here.</summary>
        Public Shared Function GetBookStructure(ByVal Clase As String, ByVal AssemblyName As String, ByVal BookName As String, ByVal HeaderTableName As String,
                                                ByVal DetailTableName As String, ByVal Campos As String()) As CLS_BookStructure
            Try
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookName, HeaderTableName, DetailTableName, String.Format("Book para el registro de {0}", BookName),
                                                             TemplateVersion, CLS_BookTemplate_BAL.GetTemplateFieldCollection(Campos.ToList()))
            Catch ex As Exception
                Throw New Exception(String.Format("{0}.GetBookStructure: {1}", Clase, ex.Message), ex)
            End Try
        End Function

        ''' <summary>
        ''' Replaces the rows of the book's header table with those of the catalogue workbook (first
        ''' sheet, first row = the book's fields). The rows are numbered from 1 and the book's folio
        ''' moves past them.
        ''' </summary>
        Protected Sub RecargaLibro(ByVal Hoja As Byte())
            Dim sArchivo As String = IO.Path.Combine(Environment.CurrentDirectory, m_HeaderTableName & ".xlsx")
            Try
                CLS_FileAccess.WriteFile(sArchivo, Hoja)
                Dim dtHoja As DataTable = CLS_Excel.GetExcelData(sArchivo).Tables(0)
                IO.File.Delete(sArchivo)

                Dim dtLibro As New DataTable(m_HeaderTableName)
                For Each sColumna In CLS_StructureBook_DAL.ColumnasLibro
                    dtLibro.Columns.Add(sColumna)
                Next
                For Each oColumna As DataColumn In dtHoja.Columns
                    dtLibro.Columns.Add(oColumna.ColumnName)
                Next
                Dim iLibro As Integer = New CLS_MAESTRA With {.ConnectionString = CONFIG.SystemConnectionString}.GetBookIdbyTableName(m_HeaderTableName)
                For Each drHoja As DataRow In dtHoja.Rows
                    Dim drLibro As DataRow = dtLibro.Rows.Add(iLibro, dtLibro.Rows.Count + 1, Date.Now.ToString("yyyy-MM-dd HH:mm:ss"), gUsuario.Login)
                    For Each oColumna As DataColumn In dtHoja.Columns
                        drLibro(oColumna.ColumnName) = drHoja(oColumna)
                    Next
                Next

                Dim args As New Hashtable From {{"@Tabla", m_HeaderTableName}}
                SqlHelper.ExecuteNonQuery(String.Format("TRUNCATE TABLE [{0}]; UPDATE DBCONF_BLOQ SET FOL_ACT = 1 WHERE CVE_BLOQ IN (SELECT CVE_BLOQ FROM DBMAESTRA WHERE TAB_ENC = @Tabla)", m_HeaderTableName),
                                          args, CONFIG.SystemConnectionString)
                Dim oDAL As New CLS_StructureBook_DAL
                oDAL.BulkIns(m_HeaderTableName, dtLibro)
                oDAL.UpdateFolAct(m_HeaderTableName, dtLibro.Rows.Count)
            Catch ex As Exception
                Throw New Exception(String.Format("{0}.RecargaLibro: {1}", Me.GetType().Name, ex.Message))
            End Try
        End Sub

    End Class

End Namespace
