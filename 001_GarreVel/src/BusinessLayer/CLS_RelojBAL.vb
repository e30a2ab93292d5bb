' Defines the "Reloj" book over the dbENC80 header and dbDET80 detail tables, and stores its
' records. GetBookStructure combines that book description with the template from
' GetTemplateFieldCollection, stamped with TemplateVersion. Save and GetEntityObject pass single
' CLS_RelojInfo records to CLS_RelojDAL. The class has only a parameterless constructor, so its
' DAL is built without a connection string.
Imports GarreVel.DataLayer
Imports GarreVel.EntityObjects

Imports NASA.CONSOFT.CoreFoundation.eBook
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.EntityObjects

Namespace BusinessLayer

    Public Class CLS_RelojBAL

        Public Const BookName As String = "Reloj"
        Public Const SubSetName As String = "SubSet-Reloj"
        ''' <summary>
        ''' Created once by the constructor and used by Save. GetEntityObject builds a separate
        ''' CLS_RelojDAL on each call.
        ''' </summary>
        Private m_EntityObjectDAL As CLS_RelojDAL
        ''' <summary>
        ''' Passed to the template as its Version by GetBookStructure.
        ''' </summary>
        Public Const TemplateVersion As String = "4.4.7.1"

        Public Sub New()
            Me.m_EntityObjectDAL = New CLS_RelojDAL
        End Sub

        ''' <summary>
        ''' Builds seven fields, all in section E, so the template has no detail-section fields even
        ''' though the book names a detail table. Each spec gives name, description, datatype,
        ''' length, base field and section; txt161 is Texto, and the rest are Clave of length 50.
        ''' </summary>
        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            Dim lstCampos As New List(Of String)()

            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "txt161", "Jefe Del Trabajador", "Texto", "50", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "cve122", "Permitir Checar", "Clave", "50", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "cve123", "Requiere Checar", "Clave", "50", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "cve124", "Pago Horas Extras", "Clave", "50", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "cve125", "Horario Flexible", "Clave", "50", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "cve126", "Prima Dominical", "Clave", "50", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "cve127", "Festivos Trabajados", "Clave", "50", "0", "E"))

            '''''Crear la colección de TemplateFields '''''
            Dim oTemplateFields As New CLS_Template_Field_Collection()
            ' Uses the same stacking as the rules book, with Y and tab index growing before each
            ' field. txt161 gets Y=25 and TabIndex=5, and cve127 gets Y=145 and TabIndex=35.
            Dim sRecord As String()
            Dim X As Double = 5
            Dim HeightSeparation As Double = 20
            Dim TAB As Double = 0
            Dim TABSeparation As Double = 5
            For Each sCampo As String In lstCampos
                Dim oTemplateField As New CLS_Template_Fields()

                ' Descriptions must not contain commas, or the later columns shift out of place.
                sRecord = sCampo.Split(","c)
                X += HeightSeparation
                TAB += TABSeparation

                oTemplateField.Coord_X = 5
                oTemplateField.Coord_Y = X
                oTemplateField.TabIndex = TAB
                oTemplateField.Hide = False
                oTemplateField.isMandatory = False
                oTemplateField.FieldName = sRecord(0)
                oTemplateField.Description = sRecord(1)
                ' An unlisted datatype leaves FieldType unset; only Numero also clears Letter.
                Select Case sRecord(2) 'Datatype
                    Case "Texto"
                        oTemplateField.FieldType = "TEXTO"
                    Case "Clave"
                        oTemplateField.FieldType = "CLAVE"
                    Case "Numero"
                        oTemplateField.FieldType = "NUMERO"
                        oTemplateField.Letter = "" 'mientras
                    Case "Fecha"
                        oTemplateField.FieldType = "FECHA"
                    Case "Archivo"
                        oTemplateField.FieldType = "ARCHIVO"
                    Case "SINO"
                        oTemplateField.FieldType = "SINO"
                End Select
                ' A "0" leaves Length or BaseField at its default; every spec here has base field
                ' 0, so BaseField is never set.
                If sRecord(3) <> "0" Then
                    oTemplateField.Length = sRecord(3) 'Length
                End If
                If sRecord(4) <> "0" Then
                    oTemplateField.BaseField = sRecord(4)
                End If

                oTemplateField.Width = 112
                oTemplateField.Read_Only = False
                oTemplateField.DefaultValue = ""

                ' Every spec here is E; any other code would leave SectionType and ActualizaChecka
                ' unset.
                If sRecord(5) = "E" Then
                    oTemplateField.SectionType = "E"c
                    oTemplateField.ActualizaChecka = True
                ElseIf sRecord(5) = "D" Then
                    oTemplateField.SectionType = "D"c
                    oTemplateField.ActualizaChecka = True
                End If

                oTemplateFields.Add(oTemplateField)
            Next

            Return oTemplateFields
        End Function


        ''' <summary>
        ''' Errors come back wrapped with the method name and keep the original as the inner
        ''' exception.
        ''' </summary>
        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure

            Dim oBookStructure As CLS_BookStructure = Nothing
            Try

                '''''''Creando el BookInfo del Libro '''''''
                Dim oBookInfo As New CLS_BookInfo()
                With oBookInfo
                    .Description = BookName
                    .HeaderTableName = "dbENC80"
                    .DetailTableName = "dbDET80"
                    .Name = BookName
                    .IsForModule = True
                    .ModuleName = AssemblyName
                End With

                '''''''Creando el Template de los Campos'''''''
                Dim oTemplate As New CLS_Template()
                With oTemplate
                    .Description = BookName
                    .Fields = GetTemplateFieldCollection()
                    .Version = TemplateVersion
                End With

                '''''''Creando el Book Structure '''''''
                oBookStructure = New CLS_BookStructure(AssemblyName, oBookInfo, "Book para el registro de Reloj", oTemplate)

            Catch ex As Exception
                Dim Descripcion As String = String.Format("CLS_RelojBAL.GetBookStructure: {0}", ex.Message)
                Throw New Exception(Descripcion, ex)
            End Try
            Return oBookStructure

        End Function


        ''' <summary>
        ''' Failures are printed to the console and rethrown with the message text only, without the
        ''' original as the inner exception.
        ''' </summary>
        Public Function GetEntityObject(ByVal Id As Integer) As CLS_RelojInfo
            Try
                Dim oDAL As New CLS_RelojDAL
                Return oDAL.GetEntityObject(Id)
            Catch ex As Exception
                Dim Descripcion As String = String.Format("CLS_RelojBAL.GetEntityObject: {0}", ex.Message)
                Console.WriteLine(Descripcion)
                Throw New Exception(Descripcion)
            End Try
        End Function

        Public Function Save(ByVal EntityObject As CLS_RelojInfo) As Integer
            Dim Id As Integer = 0
            Try
                If Not EntityObject Is Nothing Then
                    With EntityObject
                        ' An Id of 0 inserts and returns the Id the DAL gives back; any other Id
                        ' updates and returns that Id unchanged.
                        If EntityObject.Id = 0 Then
                            Id = m_EntityObjectDAL.Insert(EntityObject)

                        Else
                            m_EntityObjectDAL.Update(EntityObject)
                            Id = .Id
                        End If
                    End With
                    Return Id
                Else
                    ' Caught by the Catch below, so the caller sees "CLS_RelojBAL.Save: " before
                    ' this message.
                    Throw New Exception("No recibí el parámetro correcto para guardar los datos.")
                End If
            Catch ex As Exception
                Dim Descripcion As String = String.Format("CLS_RelojBAL.Save: {0}", ex.Message)
                Console.WriteLine(Descripcion)
                Throw New Exception(Descripcion)
            End Try
        End Function

    End Class

End Namespace
