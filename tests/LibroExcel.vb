Imports System.IO.Compression
Imports System.Security

''' <summary>Writes a small .xlsx with one sheet (Hoja1) for the tests that read sheets.</summary>
Public Module LibroExcel

    ''' <summary>Each row's cells in order: text that reads as a number is written as a number.</summary>
    Public Sub Escribe(ByVal Ruta As String, ByVal Filas As IEnumerable(Of String()))
        ' Cells carry no cell reference, so a cell's column is given only by its order within the
        ' row.
        Dim Hoja As New Text.StringBuilder("<?xml version=""1.0"" encoding=""UTF-8""?><worksheet xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main""><sheetData>")
        For Each Fila In Filas
            Hoja.Append("<row>")
            For Each Celda In Fila
                Dim Numero As Double
                ' Parsing uses the invariant culture with Float style, so "2023" and "-100.5"
                ' become numeric cells while "RFCT1" becomes an inline string.
                If Double.TryParse(Celda, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, Numero) Then
                    ' The original text is written, not Numero, so the value keeps its spelling.
                    Hoja.AppendFormat("<c><v>{0}</v></c>", Celda)
                Else
                    ' SecurityElement.Escape replaces &, <, >, quotes and apostrophes, so any text
                    ' is valid inside the XML.
                    Hoja.AppendFormat("<c t=""inlineStr""><is><t>{0}</t></is></c>", SecurityElement.Escape(Celda))
                End If
            Next
            Hoja.Append("</row>")
        Next
        Hoja.Append("</sheetData></worksheet>")

        ' Create mode makes a new archive and fails if the file already exists; Hoja's GUID names
        ' avoid that.
        Using Archivo = ZipFile.Open(Ruta, ZipArchiveMode.Create)
            ' The minimal package: content types, a root relationship to the workbook, a workbook
            ' with one sheet Hoja1 as rId1, and the relationship from rId1 to sheet1.xml.
            Parte(Archivo, "[Content_Types].xml", "<?xml version=""1.0"" encoding=""UTF-8""?><Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/><Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/></Types>")
            Parte(Archivo, "_rels/.rels", "<?xml version=""1.0"" encoding=""UTF-8""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""xl/workbook.xml""/></Relationships>")
            Parte(Archivo, "xl/workbook.xml", "<?xml version=""1.0"" encoding=""UTF-8""?><workbook xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" xmlns:r=""http://schemas.openxmlformats.org/officeDocument/2006/relationships""><sheets><sheet name=""Hoja1"" sheetId=""1"" r:id=""rId1""/></sheets></workbook>")
            Parte(Archivo, "xl/_rels/workbook.xml.rels", "<?xml version=""1.0"" encoding=""UTF-8""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet"" Target=""worksheets/sheet1.xml""/></Relationships>")
            Parte(Archivo, "xl/worksheets/sheet1.xml", Hoja.ToString())
        End Using
    End Sub

    Private Sub Parte(ByVal Archivo As ZipArchive, ByVal Nombre As String, ByVal Texto As String)
        ' The StreamWriter writes UTF-8, matching the declared encoding. Disposing it closes the
        ' entry, which Create mode requires before the next CreateEntry.
        Using Escritor As New StreamWriter(Archivo.CreateEntry(Nombre).Open())
            Escritor.Write(Texto)
        End Using
    End Sub

End Module
