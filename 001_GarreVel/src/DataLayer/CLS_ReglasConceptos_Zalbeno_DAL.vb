Imports GarreVel.EntityObjects
Imports Campos = GarreVel.EntityObjects.CLS_ReglasConceptos_Zalbeno_INFO.FieldNames
Imports NASA.CONSOFT.CoreFoundation.Common.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer.ModEnums
Imports NASA.PROCNASA.[GLOBAL]
Imports NASA.PROCNASA.DataAccess

Namespace DataLayer

    ''' <summary>
    ''' Writes the concept rules book: a header row per Zalbeno concept (dbRulesConcepts) and the
    ''' concepts it maps to as detail rows (dbRulesConceptsDet) carrying the header's NUM_DOC.
    ''' </summary>
    Public Class CLS_ReglasConceptos_Zalbeno_DAL

        ''' <summary>
        ''' It is taken from the business layer's constant, so both layers name the same book.
        ''' </summary>
        Public Const BookName As String = BusinessLayer.CLS_ReglasConceptos_Zalbeno_BAL.BookName
        Public Const HeaderTableName As String = "dbRulesConcepts"
        Public Const DetailTableName As String = "dbRulesConceptsDet"

        ''' <summary>
        ''' The constructor sets it once, and Insert, Update and TruncateBook all run against it.
        ''' </summary>
        Private m_ConnectionString As String

        ''' <summary>
        ''' Uses the system connection, as the other data classes here do.
        ''' </summary>
        Public Sub New()
            Me.m_ConnectionString = CONFIG.SystemConnectionString
        End Sub

        ''' <summary>
        ''' Lets the caller point every operation at another connection string.
        ''' </summary>
        Public Sub New(ByVal Connection As String)
            Me.m_ConnectionString = Connection
        End Sub

        ''' <summary>
        ''' Returns the header table constant for callers that hold an instance.
        ''' </summary>
        Public Function GetNameTableHeader() As String
            Return HeaderTableName
        End Function

        Public Function GetNameTableDet() As String
            Return DetailTableName
        End Function

        ''' <summary>
        ''' Adds one header row from GetFields, and the integer returned is what InsertinBook
        ''' reports.
        ''' </summary>
        Public Function Insert(ByVal EntityObject As CLS_ReglasConceptos_Zalbeno_INFO) As Integer
            Try
                Return Functions.InsertinBook(BookName, GetFields(EntityObject), Nothing, m_ConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ReglasConceptos_Zalbeno_DAL.Insert: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Overwrites the record with EntityObject.Id; unlike Insert, it discards the library's
        ''' return value.
        ''' </summary>
        Public Sub Update(ByVal EntityObject As CLS_ReglasConceptos_Zalbeno_INFO)
            Try
                Functions.UpdateinBook(BookName, GetFields(EntityObject), Nothing, EntityObject.Id, m_ConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ReglasConceptos_Zalbeno_DAL.Update: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Id is not a field because Update passes it separately, and EXISTECONCEPTO and
        ''' CONSERVARTODO are stored as 1 or 0.
        ''' </summary>
        Private Function GetFields(ByVal EntityObject As CLS_ReglasConceptos_Zalbeno_INFO) As List(Of CLS_FieldValues)
            Dim ListFields As New List(Of CLS_FieldValues)()
            With EntityObject
                ListFields.Add(New CLS_FieldValues(Campos.CLAVE_CONCEPTO, .CLAVE_CONCEPTO, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.CONCEPTO, .CONCEPTO, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.TIPO, .TIPO, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.EXISTECONCEPTO, If(.EXISTECONCEPTO, 1, 0), FieldType.Number))
                ListFields.Add(New CLS_FieldValues(Campos.EXCLUSIVO_TRABAJADOR, .EXCLUSIVO_TRABAJADOR, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.DOBLE_REFERENCIA, .DOBLE_REFERENCIA, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.CONSERVARTODO, If(.CONSERVARTODO, 1, 0), FieldType.Number))
            End With
            Return ListFields
        End Function

        ''' <summary>Empties both tables of the book and starts its numbering again at 1.</summary>
        Public Sub TruncateBook()
            Try
                ' The numbering row in DBCONF_BLOQ is found by DES_BLOQ equal to BookName, not
                ' through DBMAESTRA as CLS_ImportINomina_DAL does; both truncations and the reset
                ' go in one batch, so the next record gets folio 1 again.
                Dim sql As String = String.Format("TRUNCATE TABLE {0}; TRUNCATE TABLE {1}; UPDATE DBCONF_BLOQ SET FOL_ACT = 1 WHERE DES_BLOQ = @Libro", HeaderTableName, DetailTableName)
                SqlHelper.ExecuteNonQuery(sql, New Hashtable From {{"@Libro", BookName}}, m_ConnectionString)
            Catch ex As Exception
                ' Any failure in the batch is reported with only its message, with this method's
                ' name in front of it.
                Throw New Exception(String.Format("CLS_ReglasConceptos_Zalbeno_DAL.TruncateBook: {0}", ex.Message))
            End Try
        End Sub

    End Class

End Namespace
