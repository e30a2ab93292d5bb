''' <summary>
''' Shows the XML of a payroll receipt: Data holds one row with its UUID and XML, set before the
''' dialog is shown.
''' </summary>
Public Class xINV100010

    Public Property Data As DataTable

    Private Sub xINV100010_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Data Is Nothing OrElse Data.Rows.Count = 0 Then Exit Sub
        Dim Recibo As DataRow = Data.Rows(0)
        LabelUUID.Text = String.Format("UUID: {0}", Recibo("UUID"))
        TextBoxXml.Text = Indenta(Convert.ToString(Recibo("XML")))
    End Sub

    ''' <summary>The XML one element a line, indented; text that is not XML stays as it is.</summary>
    Private Shared Function Indenta(ByVal Xml As String) As String
        Try
            Dim Documento As XDocument = XDocument.Parse(Xml)
            Return If(Documento.Declaration Is Nothing, "", Documento.Declaration.ToString() & vbCrLf) & Documento.ToString()
        Catch ex As Xml.XmlException
            Return Xml
        End Try
    End Function

End Class
