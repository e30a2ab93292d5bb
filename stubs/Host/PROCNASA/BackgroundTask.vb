' Stand-in for the host platform's background tasks (NASA.PROCNASA.BackgroundTask): a screen
' runs work on a thread and the work reports its steps through FireEvent, which raises
' GralCallBack on the thread that created the callback (the screen's), in order.
Imports System.Threading

Namespace NASA.PROCNASA.BackgroundTask

    Public Class CLS_BackgroundResponseInfo
        Public Property StepCustom As String
        Public Property MssgGral As String
        Public Property MssgDet As String
        Public Property MssgError As String
        Public Property TableValue As DataTable
        Public Property Obj As Object
        Public Property DictionaryList As List(Of DictionaryEntry)
        Public Property BoolValue As Boolean
        Public Property IntValue As Integer
        Public Property StrValue As String
    End Class

    Public Class CLS_BackgroundResponse
        Inherits EventArgs

        Public Sub New(response As CLS_BackgroundResponseInfo)
            Me.Response = response
        End Sub

        Public ReadOnly Property Response As CLS_BackgroundResponseInfo
    End Class

    Public Class CLS_BackgroundCallBack

        Private ReadOnly m_Context As SynchronizationContext = SynchronizationContext.Current
        Private ReadOnly m_Hilo As Thread = Thread.CurrentThread
        Private m_Cancelado As Boolean

        Public Event GralCallBack(sender As Object, e As CLS_BackgroundResponse)

        Public ReadOnly Property ThreadToRun As Thread

        Public ReadOnly Property CancellationPending As Boolean
            Get
                Return m_Cancelado
            End Get
        End Property

        ''' <summary>Starts the work on its thread, which does not keep the program alive; a new run is not cancelled.</summary>
        Public Sub RunMethod(t As Thread)
            m_Cancelado = False
            _ThreadToRun = t
            t.IsBackground = True
            t.Start()
        End Sub

        ''' <summary>
        ''' Raises GralCallBack on the callback's thread and waits for the handler. Work ended with the
        ''' program (its screen closed, the thread aborted) reports nothing.
        ''' </summary>
        Public Sub FireEvent(info As CLS_BackgroundResponseInfo)
            If (Thread.CurrentThread.ThreadState And ThreadState.AbortRequested) <> 0 Then Return
            Dim args As New CLS_BackgroundResponse(info)
            If m_Context Is Nothing OrElse Thread.CurrentThread Is m_Hilo Then
                RaiseEvent GralCallBack(Me, args)
            Else
                m_Context.Send(Sub(state) RaiseEvent GralCallBack(Me, args), Nothing)
            End If
        End Sub

        ''' <summary>Asks the work to stop; it sees CancellationPending.</summary>
        Public Sub CancelTask()
            m_Cancelado = True
        End Sub

        ''' <summary>Ends the task: the work stops at its next check of CancellationPending.</summary>
        Public Sub Abort()
            m_Cancelado = True
        End Sub

    End Class

End Namespace
