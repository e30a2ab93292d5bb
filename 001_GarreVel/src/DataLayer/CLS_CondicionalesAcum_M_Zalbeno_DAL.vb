' Reads, inserts, updates and clears the records of one eBOOK book holding a single Condicional
' text field, always against the global system connection string. GetEntityObject finds the book's
' physical header table from BookName and loads one row by document number. Insert and Update hand
' the eBOOK book functions a field-value list and return whatever integer those functions return.
' TruncateBook empties the header table and resets the book's FOL_ACT counter. Each failure is
' rethrown as a new exception whose message is prefixed with the class and method name; all
' methods except TruncateBook also write that message to the console.
Imports System.Data.SqlClient
Imports GarreVel.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.Common.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer.ModEnums
Imports NASA.PROCNASA
Imports NASA.PROCNASA.DataAccess
Namespace DataLayer
Public Class CLS_CondicionalesAcum_M_Zalbeno_DAL

#Region "Properties"

    ''' <summary>
    ''' BookName is the key for every operation here: it resolves the header table, names the book
    ''' for InsertinBook and UpdateinBook, and is matched against DES_BLOQ in TruncateBook.
    ''' </summary>
    Public Const BookName As String = "Condicionales para consultar"
    Public Const SubSetName As String = "SubSet-Condicionales para consultar"
    Public Const HeaderTableName As String = "dbCondicionalAcum"
    Public Const DetailTableName As String = "dbCondicionalAcumDet"
#End Region

    Function GetEntityObject(ByVal Id As Integer) As CLS_CondicionalesAcum_M_Zalbeno_INFO
        Try

            ' The table name is resolved from BookName on every call.
            Dim HeaderName = NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName(BookName,
                                                                                                [GLOBAL].CONFIG.SystemConnectionString)
            ' Id is an Integer, so only digits can reach this query text.
            Dim selectstringH As String = String.Format("Select * from {0} where num_doc = {1}", HeaderName, Id)
            'Cargo la cabecera
            Dim dt_Header As DataTable = SqlHelper.ExecuteDatatable(selectstringH, [GLOBAL].CONFIG.SystemConnectionString)
            ' This object is returned even when no row matches, so callers get an empty object
            ' rather than Nothing.
            Dim entityHeader As CLS_CondicionalesAcum_M_Zalbeno_INFO = New CLS_CondicionalesAcum_M_Zalbeno_INFO

            If dt_Header IsNot Nothing AndAlso dt_Header.Rows.Count > 0 Then
                ' Only the first row is read, and a DBNull column falls back to an empty string.
                entityHeader.Id = IIf(IsDBNull(dt_Header.Rows(0)("Num_Doc")), "", dt_Header.Rows(0)("Num_Doc"))
                entityHeader.Condicional = IIf(IsDBNull(dt_Header.Rows(0)("Condicional")), "", dt_Header.Rows(0)("Condicional"))
            End If

            Return entityHeader
        Catch ex As Exception
            Dim message As String = "CLS_CondicionalesAcum_M_Zalbeno_DAL.GetEntityObject: " + ex.Message
            Console.WriteLine(message)
            Throw New Exception(message)
        End Try
    End Function

    Function Insert(ByVal EntityObject As CLS_CondicionalesAcum_M_Zalbeno_INFO) As Integer
        Try
            'Insertar o actualizar entities   
            If (Not EntityObject Is Nothing) Then
                '' Header
                Dim entityHeader As CLS_CondicionalesAcum_M_Zalbeno_INFO = EntityObject
                ' Condicional is the only field sent; the record number is not in the list.
                Dim hFields As New List(Of CLS_FieldValues)()
                With EntityObject
                    hFields.Add(New CLS_FieldValues("Condicional", .Condicional, FieldType.StringType))
                End With

                'retorna el Numero de movimiento
                Return NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook(BookName, hFields, Nothing,
                                                                                     [GLOBAL].CONFIG.SystemConnectionString)
            Else
                ' The outer Catch wraps this, so the caller sees
                ' "CLS_CondicionalesAcum_M_Zalbeno_DAL.Insert: " followed by this message.
                Throw New Exception("No recibí el parámetro de acumulador mensual.")
            End If
        Catch ex As Exception
            Dim message As String = "CLS_CondicionalesAcum_M_Zalbeno_DAL.Insert: " + ex.Message
            Console.WriteLine(message)
            Throw New Exception(message)
        End Try
    End Function
    Function Update(ByVal EntityObject As CLS_CondicionalesAcum_M_Zalbeno_INFO) As Integer
        Try
            'Insertar o actualizar entities   
            If (Not EntityObject Is Nothing) Then
                '' Header
                Dim entityHeader As CLS_CondicionalesAcum_M_Zalbeno_INFO = EntityObject
                Dim hFields As New List(Of CLS_FieldValues)()
                With EntityObject
                    hFields.Add(New CLS_FieldValues("Condicional", .Condicional, FieldType.StringType))
                End With
                'retorna el Numero de movimiento
                Return NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer.Functions.UpdateinBook(BookName, hFields, Nothing, EntityObject.Id,
                                                                                     [GLOBAL].CONFIG.SystemConnectionString)
            Else
                Throw New Exception("No recibí el parámetro de condcional acumulador mensual.")
            End If
        Catch ex As Exception
            Dim message As String = "CLS_CondicionalesAcum_M_Zalbeno_DAL.Update: " + ex.Message
            Console.WriteLine(message)
            Throw New Exception(message)
        End Try
    End Function
    Sub TruncateBook()
        Try
            'borrar book
            Dim cls_M As NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA = New NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA()
            ' The connection string is set before GetHeaderTableName is called on this instance.
            cls_M.ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
            Dim selectstring As String = String.Empty
            ' The trailing space separates this statement from the UPDATE appended next, so both
            ' run as one batch in a single ExecuteNonQuery call.
            selectstring += String.Format("TRUNCATE TABLE {0} ", cls_M.GetHeaderTableName(CLS_CondicionalesAcum_M_Zalbeno_DAL.BookName))
            ' This sets FOL_ACT to 1 only on the DBCONF_BLOQ row whose DES_BLOQ equals BookName.
            selectstring += String.Format("UPDATE DBCONF_BLOQ SET FOL_ACT= 1 WHERE DES_BLOQ IN ('{0}')", CLS_CondicionalesAcum_M_Zalbeno_DAL.BookName)
            SqlHelper.ExecuteNonQuery(selectstring, [GLOBAL].CONFIG.SystemConnectionString)

        Catch ex As Exception
            ' Unlike the other methods, this one skips the console write and joins the class name,
            ' method name and message with colons.
            Throw New Exception(String.Format("CLS_CondicionalesAcum_M_Zalbeno_DAL:TruncateBook:{0}", ex.Message))

        End Try

    End Sub
End Class
End Namespace
