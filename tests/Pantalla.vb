Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs screen code on one thread with a message loop, as the program does, and answers every
''' message box that appears (keeping its text) so that no test waits for a click.
''' </summary>
Public NotInheritable Class Pantalla

    Private Shared ReadOnly m_Trabajos As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private Shared m_Hilo As Thread

    ''' <summary>The texts of the message boxes answered since the last Reset.</summary>
    Public Shared ReadOnly Property Mensajes As New List(Of String)

    Public Shared Sub Ejecuta(ByVal accion As Action)
        SyncLock m_Trabajos
            If m_Hilo Is Nothing Then
                m_Hilo = New Thread(AddressOf Bucle) With {.IsBackground = True}
                m_Hilo.SetApartmentState(ApartmentState.STA)
                m_Hilo.Start()
            End If
        End SyncLock
        Dim fallo As Exception = Nothing
        Using hecho As New ManualResetEventSlim(False)
            m_Trabajos.Add(Sub()
                               Try
                                   accion()
                               Catch ex As Exception
                                   fallo = ex
                               Finally
                                   hecho.Set()
                               End Try
                           End Sub)
            If Not hecho.Wait(TimeSpan.FromSeconds(60)) Then Throw New TimeoutException("La pantalla no respondió.")
        End Using
        If fallo IsNot Nothing Then Throw New Exception(fallo.Message, fallo)
    End Sub

    ''' <summary>Opens the screen of the code as the start does, runs the action on it and closes it.</summary>
    Public Shared Sub Abre(ByVal codigo As String, ByVal accion As Action(Of Form), ParamArray argumentos As String())
        Ejecuta(Sub()
                    Dim forma = VeltaRix.Forms.ModMain.GetScreen(codigo, argumentos)
                    Try
                        forma.Show()
                        Procesa()
                        accion(forma)
                    Finally
                        forma.Close()
                        forma.Dispose()
                    End Try
                End Sub)
    End Sub

    ''' <summary>Lets the screen work (its background query included) until the condition holds.</summary>
    Public Shared Sub Espera(ByVal condicion As Func(Of Boolean))
        Dim fin = DateTime.Now.AddSeconds(20)
        Do Until condicion() OrElse DateTime.Now > fin
            Procesa(50)
        Loop
        Assert.True(condicion(), "La pantalla no terminó su consulta.")
    End Sub

    ''' <summary>Lets the screen handle its pending events.</summary>
    Public Shared Sub Procesa(Optional ByVal milisegundos As Integer = 200)
        Dim fin = DateTime.Now.AddMilliseconds(milisegundos)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While DateTime.Now < fin
    End Sub

    Private Shared Sub Bucle()
        Dim reloj As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler reloj.Tick, AddressOf CierraMensajes
        reloj.Start()
        For Each trabajo In m_Trabajos.GetConsumingEnumerable()
            trabajo()
        Next
    End Sub

    Private Shared Sub CierraMensajes(sender As Object, e As EventArgs)
        For Each forma In Application.OpenForms.Cast(Of Form)().ToList()
            If forma.GetType().Name.Contains("MessageBox") Then
                Dim campo = forma.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                SyncLock Mensajes
                    Mensajes.Add(If(campo Is Nothing, forma.Text, CStr(campo.GetValue(forma))))
                End SyncLock
                forma.Close()
            End If
        Next
    End Sub

End Class
