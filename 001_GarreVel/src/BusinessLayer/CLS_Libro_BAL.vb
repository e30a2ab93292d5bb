Imports GarreVel.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.EntityObjects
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
        Private ReadOnly m_DetailTableName As String
        Private ReadOnly m_Campos As String()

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

        Public Overridable Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            Return CLS_BookTemplate_BAL.GetTemplateFieldCollection(m_Campos.ToList())
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return GetBookStructure(Me.GetType().Name, AssemblyName, m_BookName, m_HeaderTableName, m_DetailTableName, GetTemplateFieldCollection())
        End Function

        ''' <summary>The structure of a book given whole; the book classes' variants come through here.</summary>
        Public Shared Function GetBookStructure(ByVal Clase As String, ByVal AssemblyName As String, ByVal BookName As String, ByVal HeaderTableName As String,
                                                ByVal DetailTableName As String, ByVal Campos As String()) As CLS_BookStructure
            Return GetBookStructure(Clase, AssemblyName, BookName, HeaderTableName, DetailTableName, CLS_BookTemplate_BAL.GetTemplateFieldCollection(Campos.ToList()))
        End Function

        Public Shared Function GetBookStructure(ByVal Clase As String, ByVal AssemblyName As String, ByVal BookName As String, ByVal HeaderTableName As String,
                                                ByVal DetailTableName As String, ByVal Fields As CLS_Template_Field_Collection) As CLS_BookStructure
            Try
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookName, HeaderTableName, DetailTableName, String.Format("Book para el registro de {0}", BookName),
                                                             TemplateVersion, Fields)
            Catch ex As Exception
                Throw New Exception(String.Format("{0}.GetBookStructure: {1}", Clase, ex.Message), ex)
            End Try
        End Function

        ''' <summary>
        ''' The id of the lookup help so described over two columns of a book's header table,
        ''' created on first use; 0 while the book is not installed.
        ''' </summary>
        Public Shared Function GetHelpId(ByVal Descripcion As String, ByVal BookName As String, ByVal Field1 As String, ByVal Field2 As String,
                                         ByVal Header1 As String, ByVal Header2 As String) As Integer
            Try
                Dim BInfo As CLS_BookInfo = New CLS_Book().GetBook(BookName)
                If BInfo Is Nothing OrElse BInfo.Id <= 0 Then Return 0
                Dim Ayuda As New CLS_HELP()
                Dim Tab As New CLS_TabEstInfo With {.Description = Descripcion}
                Dim Lista As List(Of CLS_TabEstInfo) = Ayuda.FindBy(Tab)
                If Lista IsNot Nothing AndAlso Lista.Count > 0 Then Return Lista(0).Id
                With Tab
                    .Field1 = Field1
                    .Field2 = Field2
                    .Header1 = Header1
                    .Header2 = Header2
                    .TableName = BInfo.HeaderTableName
                    .Code = "AF4-" & BInfo.Id.ToString()
                    .Status = CLS_TabEstInfo.eStatus.Activa
                End With
                Return Ayuda.Save(Tab)
            Catch ex As Exception
                Throw New Exception(String.Format("GetHelpId {0}: {1}", Descripcion, ex.Message))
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
