Imports GarreVel.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer
Imports NASA.PROCNASA.[GLOBAL]

Namespace BusinessLayer

    ''' <summary>
    ''' The rows of one book staged in memory before they are inserted in bulk. Header rows (mode
    ''' 1) are numbered with the book's folio as they are added: Fol_Act is the number the next
    ''' added row takes.
    ''' </summary>
    Public Class CLS_StructureBook_BAL

        Private ReadOnly m_DAL As New CLS_StructureBook_DAL
        Private m_Mode As Integer
        Private m_IdLibro As Integer

        Public Property BookName As String
        Public Property Data As DataTable
        Public Property Fol_Act As Integer

        Public Sub New()
        End Sub

        Public Sub New(ByVal BookName As String, Optional ByVal Mode As Integer = 1)
            Try
                Me.BookName = BookName
                Me.m_Mode = Mode
                Me.Data = m_DAL.GetStructure(BookName, Mode)
                Me.Fol_Act = m_DAL.GetFolAct(BookName)
                Me.m_IdLibro = New CLS_MAESTRA With {.ConnectionString = CONFIG.SystemConnectionString}.GetBookIdbyTableName(Functions.GetHeaderTableName(BookName, CONFIG.SystemConnectionString))
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_StructureBook_BAL.New: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>Adds a row with the columns every book row carries; a header row takes the folio.</summary>
        Public Sub AddRow(ByVal Row As DataRow)
            Row("CVE_BLOQ") = m_IdLibro
            If m_Mode = 1 Then
                Row("NUM_DOC") = Fol_Act
                Fol_Act += 1
            End If
            Row("FHA_ALTA") = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
            Row("USUARIO") = gUsuario.Login
            Data.Rows.Add(Row)
        End Sub

        ''' <summary>Inserts the staged rows of each book, in the list's order, and moves each book's folio.</summary>
        Public Sub InsertBook(ByVal Books As List(Of CLS_StructureBook_BAL))
            Try
                For Each Book In Books
                    If Book.Data.Rows.Count = 0 Then Continue For
                    m_DAL.BulkIns(Book.Data.TableName, Book.Data)
                    If Book.m_Mode = 1 Then m_DAL.UpdateFolAct(Book.Data.TableName, Book.Data.Rows.Count)
                Next
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_StructureBook_BAL.InsertBook: {0}", ex.Message))
            End Try
        End Sub

    End Class

End Namespace
