Imports NASA.PROCNASA.BackgroundTask

Namespace BusinessLayer

    ''' <summary>
    ''' Runs a report query on a screen's background thread and reports its steps to the screen:
    ''' INIT, LOADDATA with what the query gave, then FINISHED; ERROR with the message when it fails.
    ''' </summary>
    Friend NotInheritable Class CLS_ConsultaFondo_BAL

        Public Shared Sub Ejecuta(ByVal CallBack As CLS_BackgroundCallBack, ByVal Metodo As String, ByVal Consulta As Func(Of CLS_BackgroundResponseInfo))
            Try
                CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "INIT", .MssgGral = "Procesando", .MssgDet = "Consultando datos..."})
                Dim Respuesta As CLS_BackgroundResponseInfo = Consulta()
                Respuesta.StepCustom = "LOADDATA"
                CallBack.FireEvent(Respuesta)
                CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "FINISHED", .MssgGral = "Procesando", .MssgDet = "Consulta terminada"})
            Catch ex As Exception
                CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("{0}: {1}", Metodo, ex.Message)})
            End Try
        End Sub

    End Class

End Namespace
