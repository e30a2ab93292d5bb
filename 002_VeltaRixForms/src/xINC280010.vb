' Loads every import-log row from the business layer into the grid when the form opens, with a
' wait cursor shown meanwhile. A shared flag keeps the load handler from running again while a
' load is in progress, and load errors end up in a message box.
Imports GarreVel.BusinessLayer
Public Class xINC280010

    Sub LoadData()
        Try

            Dim BLL As New CLS_BitacoraImportacion_BAL
            Dim dt As DataTable = BLL.GetBitacoraALL

            ' An empty result leaves the grid's current data source in place.
            If dt.Rows.Count = 0 Then
                Return
            Else
                GridControlBitacora.DataSource = dt
            End If

        Catch ex As Exception
            Throw New Exception(String.Format("LoadData: {0}", ex.Message))
        End Try
    End Sub


    Private Sub xINC280010_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not bEnableEvents Then
            Exit Sub
        End If

        ' The flag is cleared so that any handler that checks it skips its work during the load.
        bEnableEvents = False

        Me.Cursor = Cursors.WaitCursor

        Try

            FormNameBarStaticItem.Caption = Me.Name
            LoadData()

        Catch ex As Exception
            MessageBox.Show(String.Format("xCNC290010_Load: {0}", ex.Message),
                "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Runs on success or failure, so the flag and the cursor are always restored.
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub

End Class
