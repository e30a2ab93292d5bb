Imports GarreVel.DataLayer

Namespace BusinessLayer

    Partial Public Class CLS_PRILAZAVeltaRixBAL

        ''' <summary>
        ''' Creates the payroll import's procedures (receipts, accumulated payroll and its temporary
        ''' copy, replace and cancel of accumulated) and its TIPO column, in that order.
        ''' </summary>
        Private Sub DefaultStored()
            Try
                Dim oImportNomina As New CLS_ImportNomina_BAL

                oImportNomina.StoredMigration()
                oImportNomina.StoredMigrationAcumuladosNomina()
                oImportNomina.StoreSustituir()
                oImportNomina.StoreCancelAcum()
                oImportNomina.AddColumnTipo()
            Catch ex As Exception
                Dim sMessage As String = String.Format("CLS_PRILAZAVeltaRixBAL.DefaultStored: {0}", ex.Message)

                Console.WriteLine(sMessage)
                Throw New Exception(sMessage)
            End Try
        End Sub

        ''' <summary>
        ''' GetDefaultBookStruct renamed a dbCATEGORIASNOMINA table that was not a book to
        ''' dbCATEGORIASNOMINA_TMP, so that the platform could create the book. Its rows and columns
        ''' move into the book here, numbered after the rows the install loaded into it, and the old
        ''' table becomes dbCATEGORIASNOMINA_TMPOLD. Nothing happens when there is no such table.
        ''' </summary>
        Friend Sub ChangeColumns()
            Try
                Dim oExtraBookDAL As New CLS_ExtraBook_DAL

                oExtraBookDAL.CopyEstructureData("dbCATEGORIASNOMINA", "(SELECT ISNULL(MAX(NUM_DOC), 0) FROM [dbCATEGORIASNOMINA]) + ROW_NUMBER() OVER (ORDER BY (SELECT NULL))")
            Catch ex As Exception
                Dim sMessage As String = String.Format("CLS_PRILAZAVeltaRixBAL.ChangeColumns: {0}", ex.Message)

                Console.WriteLine(sMessage)
                Throw New Exception(sMessage)
            End Try
        End Sub

    End Class

End Namespace
