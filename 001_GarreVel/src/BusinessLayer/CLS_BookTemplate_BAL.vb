Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' The field list → template fields loop of the book classes, written once: each entry is
    ''' FieldName, Description, Type, Length, BaseField, Section, split on commas.
    ''' </summary>
    Public NotInheritable Class CLS_BookTemplate_BAL

        ''' <summary>
        ''' Each entry must split into at least six comma-separated parts, or indexing fails. A
        ''' description containing a comma shifts every later part. X and TAB are increased before
        ''' use, so the first field gets Y 25 and tab 5, and the second gets Y 45 and tab 10.
        ''' </summary>
        Public Shared Function GetTemplateFieldCollection(ByVal lstCampos As List(Of String)) As CLS_Template_Field_Collection
            Dim oTemplateFields As New CLS_Template_Field_Collection()
            Dim sRecord As String()
            Dim X As Double = 5
            Dim HeightSeparation As Double = 20
            Dim TAB As Double = 0
            Dim TABSeparation As Double = 5
            For Each sCampo As String In lstCampos
                Dim oTemplateField As New CLS_Template_Fields()

                ' The entry is split on every comma, with no quoting.
                sRecord = sCampo.Split(","c)
                X += HeightSeparation
                TAB += TABSeparation

                ' Every field gets the same X, so fields form one vertical column in list order.
                oTemplateField.Coord_X = 5
                oTemplateField.Coord_Y = X
                oTemplateField.TabIndex = TAB
                oTemplateField.Hide = False
                oTemplateField.isMandatory = False
                oTemplateField.FieldName = sRecord(0)
                oTemplateField.Description = sRecord(1)
                ' Type names are matched case-sensitively. An unlisted name such as "texto" leaves
                ' FieldType at its default.
                Select Case sRecord(2) 'Datatype
                    Case "Texto"
                        oTemplateField.FieldType = "TEXTO"
                    Case "Clave"
                        oTemplateField.FieldType = "CLAVE"
                    Case "Numero"
                        oTemplateField.FieldType = "NUMERO"
                        ' Only numeric fields also clear Letter.
                        oTemplateField.Letter = ""
                    Case "Fecha"
                        oTemplateField.FieldType = "FECHA"
                    Case "Archivo"
                        oTemplateField.FieldType = "ARCHIVO"
                    Case "SINO"
                        oTemplateField.FieldType = "SINO"
                End Select
                ' A length of "0" leaves Length at its default; any other text is assigned as
                ' given.
                If sRecord(3) <> "0" Then
                    oTemplateField.Length = sRecord(3) 'Length
                End If
                ' BaseField follows the same rule: "0" means none is set.
                If sRecord(4) <> "0" Then
                    oTemplateField.BaseField = sRecord(4)
                End If

                oTemplateField.Width = 112
                oTemplateField.Read_Only = False
                oTemplateField.DefaultValue = ""

                ' Only "E" and "D" set SectionType and ActualizaChecka. Any other letter leaves
                ' both at their defaults.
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
        ''' BookName fills the book's Name and Description and the template's Description. The
        ''' Description parameter goes only to the CLS_BookStructure constructor.
        ''' </summary>
        Public Shared Function GetBookStructure(ByVal AssemblyName As String, ByVal BookName As String, ByVal HeaderTableName As String, ByVal DetailTableName As String,
                                                ByVal Description As String, ByVal TemplateVersion As String, ByVal Fields As CLS_Template_Field_Collection) As CLS_BookStructure
            Dim oBookInfo As New CLS_BookInfo()
            With oBookInfo
                .Description = BookName
                .HeaderTableName = HeaderTableName
                .DetailTableName = DetailTableName
                .Name = BookName
                ' Each book is marked as belonging to a module whose name is the assembly name
                ' passed in.
                .IsForModule = True
                .ModuleName = AssemblyName
            End With

            Dim oTemplate As New CLS_Template()
            With oTemplate
                .Description = BookName
                .Fields = Fields
                .Version = TemplateVersion
            End With

            Return New CLS_BookStructure(AssemblyName, oBookInfo, Description, oTemplate)
        End Function

    End Class

End Namespace
